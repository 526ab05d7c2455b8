<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSRC011
    Inherits frmBase

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSRC011))
        Me.iedCustNm = New TORVAVIK.Win.Controls.EditEx()
        Me.btnCustCd = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx()
        Me.pnlRunButton = New System.Windows.Forms.Panel()
        Me.btnExcelOutput = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblEstNo = New TORVAVIK.Win.Controls.LabelEx()
        Me.iedEstNo1 = New TORVAVIK.Win.Controls.EditEx()
        Me.lblCount = New TORVAVIK.Win.Controls.LabelEx()
        Me.lblCustNm = New TORVAVIK.Win.Controls.LabelEx()
        Me.btnDisp = New System.Windows.Forms.Button()
        Me.iedCustCd = New TORVAVIK.Win.Controls.EditEx()
        Me.iedBrandNm = New TORVAVIK.Win.Controls.EditEx()
        Me.lblBrandNm = New TORVAVIK.Win.Controls.LabelEx()
        Me.grpTab = New System.Windows.Forms.GroupBox()
        CType(Me.iedCustNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        CType(Me.iedEstNo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedCustCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedBrandNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'iedCustNm
        '
        Me.iedCustNm.AutoPad = False
        Me.iedCustNm.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedCustNm.HighlightText = True
        Me.iedCustNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedCustNm.LengthAsByte = True
        Me.iedCustNm.Location = New System.Drawing.Point(448, 56)
        Me.iedCustNm.MaxLength = 60
        Me.iedCustNm.Name = "iedCustNm"
        Me.iedCustNm.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedCustNm.Size = New System.Drawing.Size(376, 20)
        Me.iedCustNm.TabIndex = 5
        Me.iedCustNm.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedCustNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedCustNm.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'btnCustCd
        '
        Me.btnCustCd.BackColor = System.Drawing.Color.Green
        Me.btnCustCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnCustCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnCustCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustCd.ForeColor = System.Drawing.Color.White
        Me.btnCustCd.Location = New System.Drawing.Point(19, 54)
        Me.btnCustCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCustCd.Name = "btnCustCd"
        Me.btnCustCd.Size = New System.Drawing.Size(96, 24)
        Me.btnCustCd.TabIndex = 2
        Me.btnCustCd.Tag = "1"
        Me.btnCustCd.Text = "得意先コード"
        Me.btnCustCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCustCd.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.Location = New System.Drawing.Point(800, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 10
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "戻　る"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'eshList
        '
        Me.eshList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = True
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(8, 136)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(936, 460)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SrotString = TORVAVIK.Win.Controls.SheetEx.SrotStrings.UseTriangle
        Me.eshList.TabIndex = 1
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnExcelOutput)
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnClear)
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 604)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(960, 24)
        Me.pnlRunButton.TabIndex = 2
        Me.pnlRunButton.Tag = "3"
        '
        'btnExcelOutput
        '
        Me.btnExcelOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcelOutput.BackColor = System.Drawing.Color.Navy
        Me.btnExcelOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnExcelOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnExcelOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcelOutput.ForeColor = System.Drawing.Color.White
        Me.btnExcelOutput.Location = New System.Drawing.Point(160, 0)
        Me.btnExcelOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExcelOutput.Name = "btnExcelOutput"
        Me.btnExcelOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnExcelOutput.TabIndex = 2
        Me.btnExcelOutput.Tag = "3"
        Me.btnExcelOutput.Text = "Excel出力"
        Me.btnExcelOutput.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.Navy
        Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.ForeColor = System.Drawing.Color.White
        Me.btnClear.Location = New System.Drawing.Point(320, 0)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(80, 24)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Tag = "3"
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.Navy
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(640, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblEstNo
        '
        Me.lblEstNo.AutoSize = True
        Me.lblEstNo.Location = New System.Drawing.Point(24, 28)
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Size = New System.Drawing.Size(89, 12)
        Me.lblEstNo.TabIndex = 0
        Me.lblEstNo.Text = "見積No(主番号)"
        Me.lblEstNo.UseMnemonic = False
        '
        'iedEstNo1
        '
        Me.iedEstNo1.AutoPad = False
        Me.iedEstNo1.HighlightText = True
        Me.iedEstNo1.LengthAsByte = True
        Me.iedEstNo1.Location = New System.Drawing.Point(136, 24)
        Me.iedEstNo1.MaxLength = 10
        Me.iedEstNo1.Name = "iedEstNo1"
        Me.iedEstNo1.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedEstNo1.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo1.TabIndex = 1
        Me.iedEstNo1.Tag = "EST_NO1"
        Me.iedEstNo1.Text = "9999999999"
        Me.iedEstNo1.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstNo1.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(720, 100)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(101, 12)
        Me.lblCount.TabIndex = 12
        Me.lblCount.Text = "対象件数 9,999件"
        Me.lblCount.UseMnemonic = False
        '
        'lblCustNm
        '
        Me.lblCustNm.AutoSize = True
        Me.lblCustNm.Location = New System.Drawing.Point(360, 60)
        Me.lblCustNm.Name = "lblCustNm"
        Me.lblCustNm.Size = New System.Drawing.Size(53, 12)
        Me.lblCustNm.TabIndex = 4
        Me.lblCustNm.Text = "得意先名"
        Me.lblCustNm.UseMnemonic = False
        '
        'btnDisp
        '
        Me.btnDisp.Location = New System.Drawing.Point(840, 94)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(80, 24)
        Me.btnDisp.TabIndex = 13
        Me.btnDisp.Text = "表　示"
        Me.btnDisp.UseVisualStyleBackColor = True
        '
        'iedCustCd
        '
        Me.iedCustCd.AllowSpace = GrapeCity.Win.Input.AllowSpace.Byte
        Me.iedCustCd.AutoPad = False
        Me.iedCustCd.Format = "A9"
        Me.iedCustCd.HighlightText = True
        Me.iedCustCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedCustCd.LengthAsByte = True
        Me.iedCustCd.Location = New System.Drawing.Point(136, 56)
        Me.iedCustCd.MaxLength = 10
        Me.iedCustCd.Name = "iedCustCd"
        Me.iedCustCd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedCustCd.Size = New System.Drawing.Size(72, 20)
        Me.iedCustCd.TabIndex = 3
        Me.iedCustCd.Tag = "CUST_CD"
        Me.iedCustCd.Text = "XXXXXXXXXX"
        Me.iedCustCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedCustCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'iedBrandNm
        '
        Me.iedBrandNm.AutoPad = False
        Me.iedBrandNm.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedBrandNm.HighlightText = True
        Me.iedBrandNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedBrandNm.LengthAsByte = True
        Me.iedBrandNm.Location = New System.Drawing.Point(136, 88)
        Me.iedBrandNm.MaxLength = 50
        Me.iedBrandNm.Name = "iedBrandNm"
        Me.iedBrandNm.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedBrandNm.Size = New System.Drawing.Size(312, 20)
        Me.iedBrandNm.TabIndex = 11
        Me.iedBrandNm.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedBrandNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedBrandNm.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblBrandNm
        '
        Me.lblBrandNm.AutoSize = True
        Me.lblBrandNm.Location = New System.Drawing.Point(24, 92)
        Me.lblBrandNm.Name = "lblBrandNm"
        Me.lblBrandNm.Size = New System.Drawing.Size(41, 12)
        Me.lblBrandNm.TabIndex = 10
        Me.lblBrandNm.Text = "商品名"
        Me.lblBrandNm.UseMnemonic = False
        '
        'grpTab
        '
        Me.grpTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTab.Controls.Add(Me.iedEstNo1)
        Me.grpTab.Controls.Add(Me.lblCount)
        Me.grpTab.Controls.Add(Me.lblCustNm)
        Me.grpTab.Controls.Add(Me.btnDisp)
        Me.grpTab.Controls.Add(Me.iedCustCd)
        Me.grpTab.Controls.Add(Me.iedBrandNm)
        Me.grpTab.Controls.Add(Me.lblBrandNm)
        Me.grpTab.Controls.Add(Me.iedCustNm)
        Me.grpTab.Controls.Add(Me.btnCustCd)
        Me.grpTab.Controls.Add(Me.lblEstNo)
        Me.grpTab.Location = New System.Drawing.Point(8, 0)
        Me.grpTab.Name = "grpTab"
        Me.grpTab.Size = New System.Drawing.Size(936, 128)
        Me.grpTab.TabIndex = 0
        Me.grpTab.TabStop = False
        '
        'frmSRC011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(954, 628)
        Me.Controls.Add(Me.eshList)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.grpTab)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmSRC011"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "見積情報親検索"
        CType(Me.iedCustNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.iedEstNo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedCustCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedBrandNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTab.ResumeLayout(False)
        Me.grpTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents iedCustNm As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnCustCd As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblEstNo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedEstNo1 As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblCount As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblCustNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents iedCustCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedBrandNm As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblBrandNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents grpTab As System.Windows.Forms.GroupBox
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents btnExcelOutput As System.Windows.Forms.Button
End Class
