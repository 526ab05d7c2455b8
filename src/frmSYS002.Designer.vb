<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSYS002
    Inherits PelreFen.frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSYS002))
        Me.lblPswd = New TORVAVIK.Win.Controls.LabelEx
        Me.lblUserCd = New TORVAVIK.Win.Controls.LabelEx
        Me.iedPswd = New TORVAVIK.Win.Controls.EditEx
        Me.iedUserCd = New TORVAVIK.Win.Controls.EditEx
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.picTitle = New System.Windows.Forms.PictureBox
        Me.pnlRunButton = New System.Windows.Forms.Panel
        CType(Me.iedPswd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPswd
        '
        Me.lblPswd.AutoSize = True
        Me.lblPswd.Location = New System.Drawing.Point(32, 124)
        Me.lblPswd.Name = "lblPswd"
        Me.lblPswd.Size = New System.Drawing.Size(65, 12)
        Me.lblPswd.TabIndex = 2
        Me.lblPswd.Text = "パスワード"
        Me.lblPswd.UseMnemonic = False
        '
        'lblUserCd
        '
        Me.lblUserCd.AutoSize = True
        Me.lblUserCd.Location = New System.Drawing.Point(32, 84)
        Me.lblUserCd.Name = "lblUserCd"
        Me.lblUserCd.Size = New System.Drawing.Size(65, 12)
        Me.lblUserCd.TabIndex = 0
        Me.lblUserCd.Text = "氏名コード"
        Me.lblUserCd.UseMnemonic = False
        '
        'iedPswd
        '
        Me.iedPswd.AutoPad = False
        Me.iedPswd.HighlightText = True
        Me.iedPswd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedPswd.LengthAsByte = True
        Me.iedPswd.Location = New System.Drawing.Point(104, 120)
        Me.iedPswd.MaxLength = 20
        Me.iedPswd.Name = "iedPswd"
        Me.iedPswd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedPswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.iedPswd.Size = New System.Drawing.Size(128, 20)
        Me.iedPswd.TabIndex = 3
        Me.iedPswd.Text = "12345678901234567890"
        Me.iedPswd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedPswd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'iedUserCd
        '
        Me.iedUserCd.AutoPad = True
        Me.iedUserCd.Format = "A9"
        Me.iedUserCd.HighlightText = True
        Me.iedUserCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedUserCd.LengthAsByte = True
        Me.iedUserCd.Location = New System.Drawing.Point(104, 80)
        Me.iedUserCd.MaxLength = 10
        Me.iedUserCd.Name = "iedUserCd"
        Me.iedUserCd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedUserCd.Size = New System.Drawing.Size(72, 20)
        Me.iedUserCd.TabIndex = 1
        Me.iedUserCd.Tag = "USER_CD"
        Me.iedUserCd.Text = "9999999999"
        Me.iedUserCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedUserCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.Navy
        Me.btnEnd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnEnd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnd.ForeColor = System.Drawing.Color.White
        Me.btnEnd.Location = New System.Drawing.Point(216, 0)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(80, 24)
        Me.btnEnd.TabIndex = 1
        Me.btnEnd.Tag = "3"
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.Navy
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(0, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'picTitle
        '
        Me.picTitle.Image = My.Resources.Resources.PelreFen_LOGO
        Me.picTitle.Location = New System.Drawing.Point(8, 8)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(280, 56)
        Me.picTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTitle.TabIndex = 42
        Me.picTitle.TabStop = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnEnd)
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 160)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(296, 24)
        Me.pnlRunButton.TabIndex = 4
        Me.pnlRunButton.Tag = "3"
        '
        'frmSYS002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 184)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.picTitle)
        Me.Controls.Add(Me.lblPswd)
        Me.Controls.Add(Me.lblUserCd)
        Me.Controls.Add(Me.iedPswd)
        Me.Controls.Add(Me.iedUserCd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmSYS002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ログイン"
        CType(Me.iedPswd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPswd As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblUserCd As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedPswd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedUserCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents picTitle As System.Windows.Forms.PictureBox
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
End Class
