<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG011_01
    Inherits frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREG011_01))
        Me.btnBack = New System.Windows.Forms.Button
        Me.grpTab = New System.Windows.Forms.GroupBox
        Me.lblLockOuttypFlg = New TORVAVIK.Win.Controls.LabelEx
        Me.chkDetail = New TORVAVIK.Win.Controls.CheckBoxEx
        Me.lblCombo = New TORVAVIK.Win.Controls.LabelEx
        Me.icoOuttypFlg = New TORVAVIK.Win.Controls.ComboEx
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblDetail = New TORVAVIK.Win.Controls.LabelEx
        Me.grpTab.SuspendLayout()
        CType(Me.icoOuttypFlg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.Location = New System.Drawing.Point(280, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "戻　る"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'grpTab
        '
        Me.grpTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpTab.Controls.Add(Me.lblDetail)
        Me.grpTab.Controls.Add(Me.lblLockOuttypFlg)
        Me.grpTab.Controls.Add(Me.chkDetail)
        Me.grpTab.Controls.Add(Me.lblCombo)
        Me.grpTab.Controls.Add(Me.icoOuttypFlg)
        Me.grpTab.Location = New System.Drawing.Point(8, 0)
        Me.grpTab.Name = "grpTab"
        Me.grpTab.Size = New System.Drawing.Size(345, 167)
        Me.grpTab.TabIndex = 0
        Me.grpTab.TabStop = False
        '
        'lblLockOuttypFlg
        '
        Me.lblLockOuttypFlg.AutoSize = True
        Me.lblLockOuttypFlg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLockOuttypFlg.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblLockOuttypFlg.Location = New System.Drawing.Point(32, 124)
        Me.lblLockOuttypFlg.Name = "lblLockOuttypFlg"
        Me.lblLockOuttypFlg.Size = New System.Drawing.Size(278, 12)
        Me.lblLockOuttypFlg.TabIndex = 99
        Me.lblLockOuttypFlg.Text = "※営業経費のあるものは明細は出力できません"
        '
        'chkDetail
        '
        Me.chkDetail.AutoSize = True
        Me.chkDetail.Location = New System.Drawing.Point(32, 104)
        Me.chkDetail.Modified = False
        Me.chkDetail.Name = "chkDetail"
        Me.chkDetail.Size = New System.Drawing.Size(84, 16)
        Me.chkDetail.TabIndex = 5
        Me.chkDetail.Text = "明細書出力"
        Me.chkDetail.UseVisualStyleBackColor = True
        '
        'lblCombo
        '
        Me.lblCombo.AutoSize = True
        Me.lblCombo.Location = New System.Drawing.Point(32, 52)
        Me.lblCombo.Name = "lblCombo"
        Me.lblCombo.Size = New System.Drawing.Size(89, 12)
        Me.lblCombo.TabIndex = 3
        Me.lblCombo.Text = "帳票出力タイプ"
        '
        'icoOuttypFlg
        '
        Me.icoOuttypFlg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoOuttypFlg.IntegralHeight = False
        Me.icoOuttypFlg.LengthAsByte = False
        Me.icoOuttypFlg.Location = New System.Drawing.Point(128, 48)
        Me.icoOuttypFlg.MaxLength = 0
        Me.icoOuttypFlg.Name = "icoOuttypFlg"
        Me.icoOuttypFlg.Size = New System.Drawing.Size(168, 20)
        Me.icoOuttypFlg.TabIndex = 4
        Me.icoOuttypFlg.TextHAlign = CType(0, GrapeCity.Win.Input.AlignHorizontal)
        Me.icoOuttypFlg.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        Me.icoOuttypFlg.Value = ""
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 176)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(368, 24)
        Me.pnlRunButton.TabIndex = 1
        Me.pnlRunButton.Tag = "3"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.Navy
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(200, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblDetail
        '
        Me.lblDetail.AutoSize = True
        Me.lblDetail.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetail.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblDetail.Location = New System.Drawing.Point(32, 76)
        Me.lblDetail.Name = "lblDetail"
        Me.lblDetail.Size = New System.Drawing.Size(304, 12)
        Me.lblDetail.TabIndex = 99
        Me.lblDetail.Text = "品目内容に品目と詳細項目の１つ目のみ表示します"
        '
        'frmREG011_01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(362, 200)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.grpTab)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmREG011_01"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "見積書発行"
        Me.grpTab.ResumeLayout(False)
        Me.grpTab.PerformLayout()
        CType(Me.icoOuttypFlg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents grpTab As System.Windows.Forms.GroupBox
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents lblCombo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents icoOuttypFlg As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents chkDetail As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblLockOuttypFlg As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDetail As TORVAVIK.Win.Controls.LabelEx
End Class
