<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSYS004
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
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSYS004))
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.grpPswd = New System.Windows.Forms.GroupBox
        Me.lblPswd2 = New TORVAVIK.Win.Controls.LabelEx
        Me.iedPswd2 = New TORVAVIK.Win.Controls.EditEx
        Me.lblPswd1 = New TORVAVIK.Win.Controls.LabelEx
        Me.iedPswd1 = New TORVAVIK.Win.Controls.EditEx
        Me.pnlRunButton.SuspendLayout()
        Me.grpPswd.SuspendLayout()
        CType(Me.iedPswd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedPswd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Navy
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(214, 0)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Tag = "3"
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.BackColor = System.Drawing.Color.Navy
        Me.btnReg.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReg.ForeColor = System.Drawing.Color.White
        Me.btnReg.Location = New System.Drawing.Point(134, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 0
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 160)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(300, 24)
        Me.pnlRunButton.TabIndex = 1
        Me.pnlRunButton.Tag = "3"
        '
        'grpPswd
        '
        Me.grpPswd.Controls.Add(Me.lblPswd2)
        Me.grpPswd.Controls.Add(Me.iedPswd2)
        Me.grpPswd.Controls.Add(Me.lblPswd1)
        Me.grpPswd.Controls.Add(Me.iedPswd1)
        Me.grpPswd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpPswd.Location = New System.Drawing.Point(8, 0)
        Me.grpPswd.Name = "grpPswd"
        Me.grpPswd.Size = New System.Drawing.Size(280, 152)
        Me.grpPswd.TabIndex = 0
        Me.grpPswd.TabStop = False
        '
        'lblPswd2
        '
        Me.lblPswd2.AutoSize = True
        Me.lblPswd2.Location = New System.Drawing.Point(24, 92)
        Me.lblPswd2.Name = "lblPswd2"
        Me.lblPswd2.Size = New System.Drawing.Size(53, 12)
        Me.lblPswd2.TabIndex = 2
        Me.lblPswd2.Text = "確認入力"
        Me.lblPswd2.UseMnemonic = False
        '
        'iedPswd2
        '
        Me.iedPswd2.AutoPad = False
        Me.iedPswd2.HighlightText = True
        Me.iedPswd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedPswd2.LengthAsByte = True
        Me.iedPswd2.Location = New System.Drawing.Point(112, 88)
        Me.iedPswd2.MaxLength = 20
        Me.iedPswd2.Name = "iedPswd2"
        Me.iedPswd2.PadString = CType("0", Char)
        Me.iedPswd2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.iedPswd2.Size = New System.Drawing.Size(128, 20)
        Me.iedPswd2.TabIndex = 3
        Me.iedPswd2.Text = "12345678901234567890"
        Me.iedPswd2.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedPswd2.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblPswd1
        '
        Me.lblPswd1.AutoSize = True
        Me.lblPswd1.Location = New System.Drawing.Point(24, 44)
        Me.lblPswd1.Name = "lblPswd1"
        Me.lblPswd1.Size = New System.Drawing.Size(77, 12)
        Me.lblPswd1.TabIndex = 0
        Me.lblPswd1.Text = "新パスワード"
        Me.lblPswd1.UseMnemonic = False
        '
        'iedPswd1
        '
        Me.iedPswd1.AutoPad = False
        Me.iedPswd1.HighlightText = True
        Me.iedPswd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedPswd1.LengthAsByte = True
        Me.iedPswd1.Location = New System.Drawing.Point(112, 40)
        Me.iedPswd1.MaxLength = 20
        Me.iedPswd1.Name = "iedPswd1"
        Me.iedPswd1.PadString = CType("0", Char)
        Me.iedPswd1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.iedPswd1.Size = New System.Drawing.Size(128, 20)
        Me.iedPswd1.TabIndex = 1
        Me.iedPswd1.Text = "12345678901234567890"
        Me.iedPswd1.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedPswd1.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'frmSYS004
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(294, 184)
        Me.Controls.Add(Me.grpPswd)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmSYS004"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "パスワード変更"
        Me.pnlRunButton.ResumeLayout(False)
        Me.grpPswd.ResumeLayout(False)
        Me.grpPswd.PerformLayout()
        CType(Me.iedPswd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedPswd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents grpPswd As System.Windows.Forms.GroupBox
    Friend WithEvents lblPswd2 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedPswd2 As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblPswd1 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedPswd1 As TORVAVIK.Win.Controls.EditEx
End Class
