<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmINP003
    Inherits PelreFen.frmBase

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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlRunButton = New System.Windows.Forms.Panel()
        Me.btnDisplay = New System.Windows.Forms.Button()
        Me.iedGroupNm = New TORVAVIK.Win.Controls.EditEx()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnGroupDown2 = New System.Windows.Forms.Button()
        Me.btnGroupDown1 = New System.Windows.Forms.Button()
        Me.btnGroupUp2 = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnGroupUp1 = New System.Windows.Forms.Button()
        Me.iliGroup = New TORVAVIK.Win.Controls.ListEx()
        Me.pnlRunButton.SuspendLayout()
        CType(Me.iedGroupNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iliGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.Navy
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(176, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnDisplay)
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 225)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(263, 24)
        Me.pnlRunButton.TabIndex = 9
        Me.pnlRunButton.Tag = "3"
        '
        'btnDisplay
        '
        Me.btnDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplay.BackColor = System.Drawing.Color.Navy
        Me.btnDisplay.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplay.ForeColor = System.Drawing.Color.White
        Me.btnDisplay.Location = New System.Drawing.Point(0, 0)
        Me.btnDisplay.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(80, 24)
        Me.btnDisplay.TabIndex = 0
        Me.btnDisplay.Tag = "3"
        Me.btnDisplay.Text = "再表示"
        Me.btnDisplay.UseVisualStyleBackColor = False
        '
        'iedGroupNm
        '
        Me.iedGroupNm.AutoPad = False
        Me.iedGroupNm.HighlightText = True
        Me.iedGroupNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedGroupNm.LengthAsByte = True
        Me.iedGroupNm.Location = New System.Drawing.Point(8, 10)
        Me.iedGroupNm.MaxLength = 20
        Me.iedGroupNm.Name = "iedGroupNm"
        Me.iedGroupNm.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedGroupNm.Size = New System.Drawing.Size(127, 20)
        Me.iedGroupNm.TabIndex = 0
        Me.iedGroupNm.Text = "ＮＮＮＮＮＮＮＮＮＮ"
        Me.iedGroupNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedGroupNm.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(200, 8)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 24)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "上書"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(144, 8)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(48, 24)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnGroupDown2
        '
        Me.btnGroupDown2.Location = New System.Drawing.Point(224, 112)
        Me.btnGroupDown2.Name = "btnGroupDown2"
        Me.btnGroupDown2.Size = New System.Drawing.Size(24, 32)
        Me.btnGroupDown2.TabIndex = 6
        Me.btnGroupDown2.Text = "∨"
        Me.btnGroupDown2.UseVisualStyleBackColor = True
        '
        'btnGroupDown1
        '
        Me.btnGroupDown1.Location = New System.Drawing.Point(224, 144)
        Me.btnGroupDown1.Name = "btnGroupDown1"
        Me.btnGroupDown1.Size = New System.Drawing.Size(24, 40)
        Me.btnGroupDown1.TabIndex = 7
        Me.btnGroupDown1.Text = "∨∨"
        Me.btnGroupDown1.UseVisualStyleBackColor = True
        '
        'btnGroupUp2
        '
        Me.btnGroupUp2.Location = New System.Drawing.Point(224, 80)
        Me.btnGroupUp2.Name = "btnGroupUp2"
        Me.btnGroupUp2.Size = New System.Drawing.Size(24, 32)
        Me.btnGroupUp2.TabIndex = 5
        Me.btnGroupUp2.Text = "∧"
        Me.btnGroupUp2.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Location = New System.Drawing.Point(8, 192)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(64, 24)
        Me.btnDel.TabIndex = 8
        Me.btnDel.Text = "削　除"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnGroupUp1
        '
        Me.btnGroupUp1.Location = New System.Drawing.Point(224, 40)
        Me.btnGroupUp1.Name = "btnGroupUp1"
        Me.btnGroupUp1.Size = New System.Drawing.Size(24, 40)
        Me.btnGroupUp1.TabIndex = 4
        Me.btnGroupUp1.Text = "∧∧"
        Me.btnGroupUp1.UseVisualStyleBackColor = True
        '
        'iliGroup
        '
        Me.iliGroup.ContentAutoFit = False
        Me.iliGroup.ContentWidth = 128
        Me.iliGroup.IntegralHeight = False
        Me.iliGroup.ListBoxStyle = CType(4, GrapeCity.Win.Input.ListBoxStyle)
        Me.iliGroup.Location = New System.Drawing.Point(8, 40)
        Me.iliGroup.Name = "iliGroup"
        Me.iliGroup.ScrollBarMode = CType(0, GrapeCity.Win.Input.ScrollBarMode)
        Me.iliGroup.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.iliGroup.Size = New System.Drawing.Size(216, 144)
        Me.iliGroup.TabIndex = 3
        '
        'frmINP003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(257, 249)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnGroupDown2)
        Me.Controls.Add(Me.btnGroupDown1)
        Me.Controls.Add(Me.btnGroupUp2)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnGroupUp1)
        Me.Controls.Add(Me.iliGroup)
        Me.Controls.Add(Me.iedGroupNm)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmINP003"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "グループ編集"
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.iedGroupNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iliGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents iedGroupNm As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnGroupDown2 As System.Windows.Forms.Button
    Friend WithEvents btnGroupDown1 As System.Windows.Forms.Button
    Friend WithEvents btnGroupUp2 As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnGroupUp1 As System.Windows.Forms.Button
    Friend WithEvents iliGroup As TORVAVIK.Win.Controls.ListEx
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
End Class
