<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMST015
    Inherits PelreFen.frmBaseMaster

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMST015))
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx()
        Me.pnlRunButton = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnReg = New System.Windows.Forms.Button()
        Me.btnDown2 = New System.Windows.Forms.Button()
        Me.btnDown1 = New System.Windows.Forms.Button()
        Me.btnUp2 = New System.Windows.Forms.Button()
        Me.btnUp1 = New System.Windows.Forms.Button()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'eshList
        '
        Me.eshList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = True
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(8, 8)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(408, 328)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SrotString = TORVAVIK.Win.Controls.SheetEx.SrotStrings.Arrow
        Me.eshList.TabIndex = 0
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 344)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(455, 24)
        Me.pnlRunButton.TabIndex = 5
        Me.pnlRunButton.Tag = "3"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Navy
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(368, 0)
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
        Me.btnReg.Location = New System.Drawing.Point(288, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 0
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        '
        'btnDown2
        '
        Me.btnDown2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown2.Location = New System.Drawing.Point(416, 256)
        Me.btnDown2.Name = "btnDown2"
        Me.btnDown2.Size = New System.Drawing.Size(24, 32)
        Me.btnDown2.TabIndex = 3
        Me.btnDown2.Text = "∨"
        Me.btnDown2.UseVisualStyleBackColor = True
        '
        'btnDown1
        '
        Me.btnDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown1.Location = New System.Drawing.Point(416, 288)
        Me.btnDown1.Name = "btnDown1"
        Me.btnDown1.Size = New System.Drawing.Size(24, 48)
        Me.btnDown1.TabIndex = 4
        Me.btnDown1.Text = "∨∨"
        Me.btnDown1.UseVisualStyleBackColor = True
        '
        'btnUp2
        '
        Me.btnUp2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp2.Location = New System.Drawing.Point(416, 56)
        Me.btnUp2.Name = "btnUp2"
        Me.btnUp2.Size = New System.Drawing.Size(24, 32)
        Me.btnUp2.TabIndex = 2
        Me.btnUp2.Text = "∧"
        Me.btnUp2.UseVisualStyleBackColor = True
        '
        'btnUp1
        '
        Me.btnUp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp1.Location = New System.Drawing.Point(416, 8)
        Me.btnUp1.Name = "btnUp1"
        Me.btnUp1.Size = New System.Drawing.Size(24, 48)
        Me.btnUp1.TabIndex = 1
        Me.btnUp1.Text = "∧∧"
        Me.btnUp1.UseVisualStyleBackColor = True
        '
        'frmMST015
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(449, 368)
        Me.Controls.Add(Me.btnDown2)
        Me.Controls.Add(Me.btnDown1)
        Me.Controls.Add(Me.btnUp2)
        Me.Controls.Add(Me.btnUp1)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.eshList)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMST015"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "コンボマスタメンテナンス"
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents btnDown2 As System.Windows.Forms.Button
    Friend WithEvents btnDown1 As System.Windows.Forms.Button
    Friend WithEvents btnUp2 As System.Windows.Forms.Button
    Friend WithEvents btnUp1 As System.Windows.Forms.Button
End Class
