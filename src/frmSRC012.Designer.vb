<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSRC012
    Inherits frmBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSRC012))
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.grpTab = New System.Windows.Forms.GroupBox
        Me.lblCount = New TORVAVIK.Win.Controls.LabelEx
        Me.lblCustNm = New TORVAVIK.Win.Controls.LabelEx
        Me.btnDisp = New System.Windows.Forms.Button
        Me.iedCustCd = New TORVAVIK.Win.Controls.EditEx
        Me.icoSubtitle = New TORVAVIK.Win.Controls.ComboEx
        Me.lblSubtitle = New TORVAVIK.Win.Controls.LabelEx
        Me.iedBrandNm = New TORVAVIK.Win.Controls.EditEx
        Me.lblBrandNm = New TORVAVIK.Win.Controls.LabelEx
        Me.iedCustNm = New TORVAVIK.Win.Controls.EditEx
        Me.btnCustCd = New System.Windows.Forms.Button
        Me.idaEstDtTo = New TORVAVIK.Win.Controls.DateEx
        Me.lblEstDtFrom = New TORVAVIK.Win.Controls.LabelEx
        Me.lblEstDt = New TORVAVIK.Win.Controls.LabelEx
        Me.idaEstDtFrom = New TORVAVIK.Win.Controls.DateEx
        Me.iedStaffCd = New TORVAVIK.Win.Controls.EditEx
        Me.lblStaffNm = New TORVAVIK.Win.Controls.LabelEx
        Me.btnStaffCd = New System.Windows.Forms.Button
        Me.lblEstNo = New TORVAVIK.Win.Controls.LabelEx
        Me.iedEstNo1 = New TORVAVIK.Win.Controls.EditEx
        Me.iedEstNo2 = New TORVAVIK.Win.Controls.EditEx
        Me.lblEstNo2 = New TORVAVIK.Win.Controls.LabelEx
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnExcelOutput = New System.Windows.Forms.Button
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx
        Me.grpTab.SuspendLayout()
        CType(Me.iedCustCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoSubtitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedBrandNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedCustNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaEstDtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaEstDtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedStaffCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedEstNo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedEstNo2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'grpTab
        '
        Me.grpTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTab.Controls.Add(Me.lblCount)
        Me.grpTab.Controls.Add(Me.lblCustNm)
        Me.grpTab.Controls.Add(Me.btnDisp)
        Me.grpTab.Controls.Add(Me.iedCustCd)
        Me.grpTab.Controls.Add(Me.icoSubtitle)
        Me.grpTab.Controls.Add(Me.lblSubtitle)
        Me.grpTab.Controls.Add(Me.iedBrandNm)
        Me.grpTab.Controls.Add(Me.lblBrandNm)
        Me.grpTab.Controls.Add(Me.iedCustNm)
        Me.grpTab.Controls.Add(Me.btnCustCd)
        Me.grpTab.Controls.Add(Me.idaEstDtTo)
        Me.grpTab.Controls.Add(Me.lblEstDtFrom)
        Me.grpTab.Controls.Add(Me.lblEstDt)
        Me.grpTab.Controls.Add(Me.idaEstDtFrom)
        Me.grpTab.Controls.Add(Me.iedStaffCd)
        Me.grpTab.Controls.Add(Me.lblStaffNm)
        Me.grpTab.Controls.Add(Me.btnStaffCd)
        Me.grpTab.Controls.Add(Me.lblEstNo)
        Me.grpTab.Controls.Add(Me.iedEstNo1)
        Me.grpTab.Controls.Add(Me.iedEstNo2)
        Me.grpTab.Controls.Add(Me.lblEstNo2)
        Me.grpTab.Location = New System.Drawing.Point(8, 0)
        Me.grpTab.Name = "grpTab"
        Me.grpTab.Size = New System.Drawing.Size(936, 160)
        Me.grpTab.TabIndex = 0
        Me.grpTab.TabStop = False
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(720, 132)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(101, 12)
        Me.lblCount.TabIndex = 19
        Me.lblCount.Text = "対象件数 9,999件"
        Me.lblCount.UseMnemonic = False
        '
        'lblCustNm
        '
        Me.lblCustNm.AutoSize = True
        Me.lblCustNm.Location = New System.Drawing.Point(480, 60)
        Me.lblCustNm.Name = "lblCustNm"
        Me.lblCustNm.Size = New System.Drawing.Size(53, 12)
        Me.lblCustNm.TabIndex = 9
        Me.lblCustNm.Text = "得意先名"
        Me.lblCustNm.UseMnemonic = False
        '
        'btnDisp
        '
        Me.btnDisp.Location = New System.Drawing.Point(840, 126)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(80, 24)
        Me.btnDisp.TabIndex = 20
        Me.btnDisp.Text = "表　示"
        Me.btnDisp.UseVisualStyleBackColor = True
        '
        'iedCustCd
        '
        Me.iedCustCd.AllowSpace = GrapeCity.Win.Input.AllowSpace.Disable
        Me.iedCustCd.AutoPad = False
        Me.iedCustCd.Format = "A9"
        Me.iedCustCd.HighlightText = True
        Me.iedCustCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedCustCd.LengthAsByte = True
        Me.iedCustCd.Location = New System.Drawing.Point(112, 56)
        Me.iedCustCd.MaxLength = 10
        Me.iedCustCd.Name = "iedCustCd"
        Me.iedCustCd.PadString = "0"c
        Me.iedCustCd.Size = New System.Drawing.Size(72, 20)
        Me.iedCustCd.TabIndex = 8
        Me.iedCustCd.Tag = "CUST_CD"
        Me.iedCustCd.Text = "XXXXXXXXXX"
        Me.iedCustCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedCustCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'icoSubtitle
        '
        Me.icoSubtitle.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.icoSubtitle.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoSubtitle.IntegralHeight = False
        Me.icoSubtitle.LengthAsByte = True
        Me.icoSubtitle.Location = New System.Drawing.Point(544, 88)
        Me.icoSubtitle.MaxLength = 50
        Me.icoSubtitle.Name = "icoSubtitle"
        Me.icoSubtitle.Size = New System.Drawing.Size(328, 20)
        Me.icoSubtitle.TabIndex = 14
        Me.icoSubtitle.Tag = "SUBTITLE"
        Me.icoSubtitle.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.icoSubtitle.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoSubtitle.Value = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        '
        'lblSubtitle
        '
        Me.lblSubtitle.AutoSize = True
        Me.lblSubtitle.Location = New System.Drawing.Point(456, 92)
        Me.lblSubtitle.Name = "lblSubtitle"
        Me.lblSubtitle.Size = New System.Drawing.Size(77, 12)
        Me.lblSubtitle.TabIndex = 13
        Me.lblSubtitle.Text = "サブタイトル"
        Me.lblSubtitle.UseMnemonic = False
        '
        'iedBrandNm
        '
        Me.iedBrandNm.AutoPad = False
        Me.iedBrandNm.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedBrandNm.HighlightText = True
        Me.iedBrandNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedBrandNm.LengthAsByte = True
        Me.iedBrandNm.Location = New System.Drawing.Point(112, 88)
        Me.iedBrandNm.MaxLength = 50
        Me.iedBrandNm.Name = "iedBrandNm"
        Me.iedBrandNm.PadString = "0"c
        Me.iedBrandNm.Size = New System.Drawing.Size(312, 20)
        Me.iedBrandNm.TabIndex = 12
        Me.iedBrandNm.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedBrandNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedBrandNm.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblBrandNm
        '
        Me.lblBrandNm.AutoSize = True
        Me.lblBrandNm.Location = New System.Drawing.Point(24, 92)
        Me.lblBrandNm.Name = "lblBrandNm"
        Me.lblBrandNm.Size = New System.Drawing.Size(41, 12)
        Me.lblBrandNm.TabIndex = 11
        Me.lblBrandNm.Text = "商品名"
        Me.lblBrandNm.UseMnemonic = False
        '
        'iedCustNm
        '
        Me.iedCustNm.AutoPad = False
        Me.iedCustNm.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedCustNm.HighlightText = True
        Me.iedCustNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedCustNm.LengthAsByte = True
        Me.iedCustNm.Location = New System.Drawing.Point(544, 56)
        Me.iedCustNm.MaxLength = 60
        Me.iedCustNm.Name = "iedCustNm"
        Me.iedCustNm.PadString = "0"c
        Me.iedCustNm.Size = New System.Drawing.Size(376, 20)
        Me.iedCustNm.TabIndex = 10
        Me.iedCustNm.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedCustNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedCustNm.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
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
        Me.btnCustCd.TabIndex = 7
        Me.btnCustCd.Tag = "1"
        Me.btnCustCd.Text = "得意先コード"
        Me.btnCustCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCustCd.UseVisualStyleBackColor = False
        '
        'idaEstDtTo
        '
        Me.idaEstDtTo.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtTo.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtTo.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.idaEstDtTo.Location = New System.Drawing.Point(232, 120)
        Me.idaEstDtTo.Name = "idaEstDtTo"
        Me.idaEstDtTo.Size = New System.Drawing.Size(88, 20)
        Me.idaEstDtTo.TabIndex = 18
        Me.idaEstDtTo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.idaEstDtTo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaEstDtTo.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'lblEstDtFrom
        '
        Me.lblEstDtFrom.AutoSize = True
        Me.lblEstDtFrom.Location = New System.Drawing.Point(208, 124)
        Me.lblEstDtFrom.Name = "lblEstDtFrom"
        Me.lblEstDtFrom.Size = New System.Drawing.Size(17, 12)
        Me.lblEstDtFrom.TabIndex = 17
        Me.lblEstDtFrom.Text = "～"
        Me.lblEstDtFrom.UseMnemonic = False
        '
        'lblEstDt
        '
        Me.lblEstDt.AutoSize = True
        Me.lblEstDt.Location = New System.Drawing.Point(24, 124)
        Me.lblEstDt.Name = "lblEstDt"
        Me.lblEstDt.Size = New System.Drawing.Size(65, 12)
        Me.lblEstDt.TabIndex = 15
        Me.lblEstDt.Text = "見積作成日"
        Me.lblEstDt.UseMnemonic = False
        '
        'idaEstDtFrom
        '
        Me.idaEstDtFrom.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtFrom.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtFrom.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.idaEstDtFrom.Location = New System.Drawing.Point(112, 120)
        Me.idaEstDtFrom.Name = "idaEstDtFrom"
        Me.idaEstDtFrom.Size = New System.Drawing.Size(88, 20)
        Me.idaEstDtFrom.TabIndex = 16
        Me.idaEstDtFrom.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.idaEstDtFrom.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaEstDtFrom.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'iedStaffCd
        '
        Me.iedStaffCd.AutoPad = False
        Me.iedStaffCd.HighlightText = True
        Me.iedStaffCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedStaffCd.LengthAsByte = True
        Me.iedStaffCd.Location = New System.Drawing.Point(544, 24)
        Me.iedStaffCd.MaxLength = 10
        Me.iedStaffCd.Name = "iedStaffCd"
        Me.iedStaffCd.PadString = "0"c
        Me.iedStaffCd.Size = New System.Drawing.Size(72, 20)
        Me.iedStaffCd.TabIndex = 5
        Me.iedStaffCd.Tag = "USER_CD"
        Me.iedStaffCd.Text = "XXXXXXXXXX"
        Me.iedStaffCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedStaffCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblStaffNm
        '
        Me.lblStaffNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStaffNm.Location = New System.Drawing.Point(624, 24)
        Me.lblStaffNm.Name = "lblStaffNm"
        Me.lblStaffNm.Size = New System.Drawing.Size(128, 20)
        Me.lblStaffNm.TabIndex = 6
        Me.lblStaffNm.Tag = "USER_CD"
        Me.lblStaffNm.Text = "ああああああああああ"
        Me.lblStaffNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStaffNm.UseMnemonic = False
        '
        'btnStaffCd
        '
        Me.btnStaffCd.BackColor = System.Drawing.Color.Green
        Me.btnStaffCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnStaffCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnStaffCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStaffCd.ForeColor = System.Drawing.Color.White
        Me.btnStaffCd.Location = New System.Drawing.Point(475, 22)
        Me.btnStaffCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnStaffCd.Name = "btnStaffCd"
        Me.btnStaffCd.Size = New System.Drawing.Size(72, 24)
        Me.btnStaffCd.TabIndex = 4
        Me.btnStaffCd.Tag = "1"
        Me.btnStaffCd.Text = "担当営業"
        Me.btnStaffCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStaffCd.UseVisualStyleBackColor = False
        '
        'lblEstNo
        '
        Me.lblEstNo.AutoSize = True
        Me.lblEstNo.Location = New System.Drawing.Point(24, 28)
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Size = New System.Drawing.Size(41, 12)
        Me.lblEstNo.TabIndex = 0
        Me.lblEstNo.Text = "見積No"
        Me.lblEstNo.UseMnemonic = False
        '
        'iedEstNo1
        '
        Me.iedEstNo1.AutoPad = False
        Me.iedEstNo1.HighlightText = True
        Me.iedEstNo1.LengthAsByte = True
        Me.iedEstNo1.Location = New System.Drawing.Point(112, 24)
        Me.iedEstNo1.MaxLength = 10
        Me.iedEstNo1.Name = "iedEstNo1"
        Me.iedEstNo1.PadString = "0"c
        Me.iedEstNo1.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo1.TabIndex = 1
        Me.iedEstNo1.Tag = "EST_NO1"
        Me.iedEstNo1.Text = "9999999999"
        Me.iedEstNo1.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedEstNo1.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'iedEstNo2
        '
        Me.iedEstNo2.AutoPad = False
        Me.iedEstNo2.HighlightText = True
        Me.iedEstNo2.LengthAsByte = True
        Me.iedEstNo2.Location = New System.Drawing.Point(200, 24)
        Me.iedEstNo2.MaxLength = 10
        Me.iedEstNo2.Name = "iedEstNo2"
        Me.iedEstNo2.PadString = "0"c
        Me.iedEstNo2.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo2.TabIndex = 3
        Me.iedEstNo2.Tag = "EST_NO2"
        Me.iedEstNo2.Text = "9999999999"
        Me.iedEstNo2.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Near
        Me.iedEstNo2.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblEstNo2
        '
        Me.lblEstNo2.AutoSize = True
        Me.lblEstNo2.Location = New System.Drawing.Point(184, 28)
        Me.lblEstNo2.Name = "lblEstNo2"
        Me.lblEstNo2.Size = New System.Drawing.Size(17, 12)
        Me.lblEstNo2.TabIndex = 2
        Me.lblEstNo2.Tag = "EST_HYPHEN"
        Me.lblEstNo2.Text = "－"
        Me.lblEstNo2.UseMnemonic = False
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
        'eshList
        '
        Me.eshList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = True
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(8, 168)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(936, 428)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SrotString = TORVAVIK.Win.Controls.SheetEx.SrotStrings.Arrows
        Me.eshList.TabIndex = 1
        '
        'frmSRC012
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
        Me.Name = "frmSRC012"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "見積情報検索"
        Me.grpTab.ResumeLayout(False)
        Me.grpTab.PerformLayout()
        CType(Me.iedCustCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoSubtitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedBrandNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedCustNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaEstDtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaEstDtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedStaffCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedEstNo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedEstNo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents grpTab As System.Windows.Forms.GroupBox
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents lblEstNo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedEstNo1 As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedEstNo2 As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblEstNo2 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedStaffCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblStaffNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnStaffCd As System.Windows.Forms.Button
    Friend WithEvents lblEstDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents idaEstDtFrom As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents idaEstDtTo As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents lblEstDtFrom As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedCustNm As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedCustCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnCustCd As System.Windows.Forms.Button
    Friend WithEvents iedBrandNm As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblBrandNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblSubtitle As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents lblCustNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblCount As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents icoSubtitle As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents btnExcelOutput As System.Windows.Forms.Button
End Class
