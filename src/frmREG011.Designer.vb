Partial Class frmREG011
    Inherits PelreFen.frmBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREG011))
        Me.lblTargetSalesCost = New TORVAVIK.Win.Controls.LabelEx
        Me.lblGrossMarginRate = New TORVAVIK.Win.Controls.LabelEx
        Me.lblGrossMarginRateTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblGrossMargin = New TORVAVIK.Win.Controls.LabelEx
        Me.lblCostSumTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblEstSumTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblDiscount = New TORVAVIK.Win.Controls.LabelEx
        Me.inuDiscount = New TORVAVIK.Win.Controls.NumberEx
        Me.lblCostSum = New TORVAVIK.Win.Controls.LabelEx
        Me.lblGrossMarginTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblEqual = New TORVAVIK.Win.Controls.LabelEx
        Me.lblSubTotal = New TORVAVIK.Win.Controls.LabelEx
        Me.icoSalesCostRate = New TORVAVIK.Win.Controls.ComboEx
        Me.lblPlus = New TORVAVIK.Win.Controls.LabelEx
        Me.lblPriceSum = New TORVAVIK.Win.Controls.LabelEx
        Me.lblEstSum = New TORVAVIK.Win.Controls.LabelEx
        Me.lblSubTotalTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.inuSalesCost = New TORVAVIK.Win.Controls.NumberEx
        Me.lblPriceSumTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.btnDetailClear = New System.Windows.Forms.Button
        Me.btnDetailDel = New System.Windows.Forms.Button
        Me.btnDetailAdd = New System.Windows.Forms.Button
        Me.lblPriceRankCd = New TORVAVIK.Win.Controls.LabelEx
        Me.btnSort = New System.Windows.Forms.Button
        Me.btnDetailSelAdd = New System.Windows.Forms.Button
        Me.lblPriceRankCdTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.iedCustCharge = New TORVAVIK.Win.Controls.EditEx
        Me.lblCustCharge = New TORVAVIK.Win.Controls.LabelEx
        Me.btnReplacePrice = New System.Windows.Forms.Button
        Me.lblSalesCostRate = New TORVAVIK.Win.Controls.LabelEx
        Me.lblPer = New TORVAVIK.Win.Controls.LabelEx
        Me.lblPer2 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblSalesCost = New TORVAVIK.Win.Controls.LabelEx
        Me.btnDetailUpd = New System.Windows.Forms.Button
        Me.icoSrcKindDivision = New TORVAVIK.Win.Controls.ComboEx
        Me.grpParent = New System.Windows.Forms.GroupBox
        Me.btnCustHonorific = New System.Windows.Forms.Button
        Me.idaParReserveDt1Time = New TORVAVIK.Win.Controls.DateEx
        Me.idaParReserveDt1 = New TORVAVIK.Win.Controls.DateEx
        Me.lblParReserveDt1Name = New TORVAVIK.Win.Controls.LabelEx
        Me.iedFormalNm1 = New TORVAVIK.Win.Controls.EditEx
        Me.iedBrandNm = New TORVAVIK.Win.Controls.EditEx
        Me.lblBrandNm = New TORVAVIK.Win.Controls.LabelEx
        Me.iedCustCd = New TORVAVIK.Win.Controls.EditEx
        Me.icoCustHonorific = New TORVAVIK.Win.Controls.ComboEx
        Me.lblCustHonorific = New TORVAVIK.Win.Controls.LabelEx
        Me.lblCustNm = New TORVAVIK.Win.Controls.LabelEx
        Me.btnCustCd = New System.Windows.Forms.Button
        Me.btnFormalNm = New System.Windows.Forms.Button
        Me.lblCust = New TORVAVIK.Win.Controls.LabelEx
        Me.lblFormalNm = New TORVAVIK.Win.Controls.LabelEx
        Me.grpTabDetail = New System.Windows.Forms.GroupBox
        Me.btnSalesCostRate = New System.Windows.Forms.Button
        Me.btnDetailCopyAdd = New System.Windows.Forms.Button
        Me.eshDetail = New PelreFen.eshDetailSheet(Me.components)
        Me.pnlTabButton = New System.Windows.Forms.Panel
        Me.btnTabBasic = New System.Windows.Forms.Button
        Me.btnTabDetail = New System.Windows.Forms.Button
        Me.btnDisp = New System.Windows.Forms.Button
        Me.iedEstNo1 = New TORVAVIK.Win.Controls.EditEx
        Me.iedEstNo2 = New TORVAVIK.Win.Controls.EditEx
        Me.lblEst = New TORVAVIK.Win.Controls.LabelEx
        Me.lblKindDivision = New TORVAVIK.Win.Controls.LabelEx
        Me.icoKindDivision = New TORVAVIK.Win.Controls.ComboEx
        Me.icoDeliveryPlace = New TORVAVIK.Win.Controls.ComboEx
        Me.btnEstNo = New System.Windows.Forms.Button
        Me.grpTabBasic = New System.Windows.Forms.GroupBox
        Me.btnCondMemo = New System.Windows.Forms.Button
        Me.btnDeliveryPlace = New System.Windows.Forms.Button
        Me.btnSubtitle = New System.Windows.Forms.Button
        Me.icoKind = New TORVAVIK.Win.Controls.ComboEx
        Me.icoSubtitle = New TORVAVIK.Win.Controls.ComboEx
        Me.lblValidDt = New TORVAVIK.Win.Controls.LabelEx
        Me.idaValidDt = New TORVAVIK.Win.Controls.DateEx
        Me.lblEstDt = New TORVAVIK.Win.Controls.LabelEx
        Me.idaEstDt = New TORVAVIK.Win.Controls.DateEx
        Me.lblEstMemo = New TORVAVIK.Win.Controls.LabelEx
        Me.iedEstMemo = New TORVAVIK.Win.Controls.EditEx
        Me.lblMemo = New TORVAVIK.Win.Controls.LabelEx
        Me.iedMemo = New TORVAVIK.Win.Controls.EditEx
        Me.iedStaffCd = New TORVAVIK.Win.Controls.EditEx
        Me.icoCondMemo = New TORVAVIK.Win.Controls.ComboEx
        Me.lblCondMemo = New TORVAVIK.Win.Controls.LabelEx
        Me.lblStaffNm = New TORVAVIK.Win.Controls.LabelEx
        Me.lblSubtitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblDeliveryPlace = New TORVAVIK.Win.Controls.LabelEx
        Me.btnStaffCd = New System.Windows.Forms.Button
        Me.lblStaffCd = New TORVAVIK.Win.Controls.LabelEx
        Me.lblEstNo = New TORVAVIK.Win.Controls.LabelEx
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.lblUpdtDtTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblUpdtUserNmTitle = New TORVAVIK.Win.Controls.LabelEx
        Me.lblUpdtDt = New TORVAVIK.Win.Controls.LabelEx
        Me.lblUpdtUserNm = New TORVAVIK.Win.Controls.LabelEx
        CType(Me.inuDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoSalesCostRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuSalesCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedCustCharge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoSrcKindDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpParent.SuspendLayout()
        CType(Me.idaParReserveDt1Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaParReserveDt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedFormalNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedBrandNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedCustCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoCustHonorific, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTabDetail.SuspendLayout()
        CType(Me.eshDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTabButton.SuspendLayout()
        CType(Me.iedEstNo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedEstNo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoKindDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoDeliveryPlace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTabBasic.SuspendLayout()
        CType(Me.icoKind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoSubtitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaValidDt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaEstDt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedEstMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedStaffCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoCondMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTargetSalesCost
        '
        Me.lblTargetSalesCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTargetSalesCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTargetSalesCost.Location = New System.Drawing.Point(272, 316)
        Me.lblTargetSalesCost.Name = "lblTargetSalesCost"
        Me.lblTargetSalesCost.Size = New System.Drawing.Size(96, 20)
        Me.lblTargetSalesCost.TabIndex = 9
        Me.lblTargetSalesCost.Tag = ""
        Me.lblTargetSalesCost.Text = "9,999,999,999"
        Me.lblTargetSalesCost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTargetSalesCost.UseMnemonic = False
        Me.lblTargetSalesCost.Visible = False
        '
        'lblGrossMarginRate
        '
        Me.lblGrossMarginRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrossMarginRate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrossMarginRate.Location = New System.Drawing.Point(624, 364)
        Me.lblGrossMarginRate.Name = "lblGrossMarginRate"
        Me.lblGrossMarginRate.Size = New System.Drawing.Size(48, 20)
        Me.lblGrossMarginRate.TabIndex = 37
        Me.lblGrossMarginRate.Tag = ""
        Me.lblGrossMarginRate.Text = "-999"
        Me.lblGrossMarginRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGrossMarginRate.UseMnemonic = False
        '
        'lblGrossMarginRateTitle
        '
        Me.lblGrossMarginRateTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrossMarginRateTitle.AutoSize = True
        Me.lblGrossMarginRateTitle.Location = New System.Drawing.Point(568, 368)
        Me.lblGrossMarginRateTitle.Name = "lblGrossMarginRateTitle"
        Me.lblGrossMarginRateTitle.Size = New System.Drawing.Size(53, 12)
        Me.lblGrossMarginRateTitle.TabIndex = 36
        Me.lblGrossMarginRateTitle.Tag = ""
        Me.lblGrossMarginRateTitle.Text = "粗利益率"
        Me.lblGrossMarginRateTitle.UseMnemonic = False
        '
        'lblGrossMargin
        '
        Me.lblGrossMargin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrossMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrossMargin.Location = New System.Drawing.Point(456, 364)
        Me.lblGrossMargin.Name = "lblGrossMargin"
        Me.lblGrossMargin.Size = New System.Drawing.Size(98, 20)
        Me.lblGrossMargin.TabIndex = 35
        Me.lblGrossMargin.Tag = ""
        Me.lblGrossMargin.Text = "999,999,999,999"
        Me.lblGrossMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGrossMargin.UseMnemonic = False
        '
        'lblCostSumTitle
        '
        Me.lblCostSumTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCostSumTitle.AutoSize = True
        Me.lblCostSumTitle.Location = New System.Drawing.Point(200, 368)
        Me.lblCostSumTitle.Name = "lblCostSumTitle"
        Me.lblCostSumTitle.Size = New System.Drawing.Size(65, 12)
        Me.lblCostSumTitle.TabIndex = 21
        Me.lblCostSumTitle.Tag = ""
        Me.lblCostSumTitle.Text = "原価金額計"
        Me.lblCostSumTitle.UseMnemonic = False
        '
        'lblEstSumTitle
        '
        Me.lblEstSumTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEstSumTitle.AutoSize = True
        Me.lblEstSumTitle.Location = New System.Drawing.Point(742, 392)
        Me.lblEstSumTitle.Name = "lblEstSumTitle"
        Me.lblEstSumTitle.Size = New System.Drawing.Size(77, 12)
        Me.lblEstSumTitle.TabIndex = 39
        Me.lblEstSumTitle.Tag = ""
        Me.lblEstSumTitle.Text = "見積金額合計"
        Me.lblEstSumTitle.UseMnemonic = False
        '
        'lblDiscount
        '
        Me.lblDiscount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDiscount.AutoSize = True
        Me.lblDiscount.Location = New System.Drawing.Point(742, 368)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.Size = New System.Drawing.Size(29, 12)
        Me.lblDiscount.TabIndex = 27
        Me.lblDiscount.Tag = ""
        Me.lblDiscount.Text = "値引"
        Me.lblDiscount.UseMnemonic = False
        '
        'inuDiscount
        '
        Me.inuDiscount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.inuDiscount.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,###,##0", "", "", "-", "", "", "")
        Me.inuDiscount.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.inuDiscount.Enabled = False
        Me.inuDiscount.ForeColor = System.Drawing.Color.Red
        Me.inuDiscount.Format = New GrapeCity.Win.Input.NumberFormat("###,###,###,##0", "", "", "-", "", "", "")
        Me.inuDiscount.HighlightText = True
        Me.inuDiscount.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuDiscount.Location = New System.Drawing.Point(830, 364)
        Me.inuDiscount.MaxValue = 999999999999D
        Me.inuDiscount.MinValue = 0D
        Me.inuDiscount.Name = "inuDiscount"
        Me.inuDiscount.Size = New System.Drawing.Size(98, 20)
        Me.inuDiscount.TabIndex = 28
        Me.inuDiscount.Tag = ""
        Me.inuDiscount.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuDiscount.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuDiscount.Value = 999999999999D
        '
        'lblCostSum
        '
        Me.lblCostSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCostSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCostSum.Location = New System.Drawing.Point(272, 364)
        Me.lblCostSum.Name = "lblCostSum"
        Me.lblCostSum.Size = New System.Drawing.Size(98, 20)
        Me.lblCostSum.TabIndex = 22
        Me.lblCostSum.Tag = ""
        Me.lblCostSum.Text = "999,999,999,999"
        Me.lblCostSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCostSum.UseMnemonic = False
        '
        'lblGrossMarginTitle
        '
        Me.lblGrossMarginTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrossMarginTitle.AutoSize = True
        Me.lblGrossMarginTitle.Location = New System.Drawing.Point(400, 368)
        Me.lblGrossMarginTitle.Name = "lblGrossMarginTitle"
        Me.lblGrossMarginTitle.Size = New System.Drawing.Size(41, 12)
        Me.lblGrossMarginTitle.TabIndex = 34
        Me.lblGrossMarginTitle.Tag = ""
        Me.lblGrossMarginTitle.Text = "粗利益"
        Me.lblGrossMarginTitle.UseMnemonic = False
        '
        'lblEqual
        '
        Me.lblEqual.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEqual.AutoSize = True
        Me.lblEqual.Location = New System.Drawing.Point(724, 344)
        Me.lblEqual.Name = "lblEqual"
        Me.lblEqual.Size = New System.Drawing.Size(17, 12)
        Me.lblEqual.TabIndex = 18
        Me.lblEqual.Tag = ""
        Me.lblEqual.Text = "＝"
        Me.lblEqual.UseMnemonic = False
        '
        'lblSubTotal
        '
        Me.lblSubTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubTotal.Location = New System.Drawing.Point(830, 340)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(98, 20)
        Me.lblSubTotal.TabIndex = 20
        Me.lblSubTotal.Tag = ""
        Me.lblSubTotal.Text = "999,999,999,999"
        Me.lblSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubTotal.UseMnemonic = False
        '
        'icoSalesCostRate
        '
        Me.icoSalesCostRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.icoSalesCostRate.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.icoSalesCostRate.IntegralHeight = False
        Me.icoSalesCostRate.LengthAsByte = False
        Me.icoSalesCostRate.Location = New System.Drawing.Point(468, 340)
        Me.icoSalesCostRate.MaxLength = 0
        Me.icoSalesCostRate.Name = "icoSalesCostRate"
        Me.icoSalesCostRate.Size = New System.Drawing.Size(48, 20)
        Me.icoSalesCostRate.TabIndex = 14
        Me.icoSalesCostRate.Tag = "SALES_COST_RATE"
        Me.icoSalesCostRate.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoSalesCostRate.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoSalesCostRate.Value = "ＮＮ"
        '
        'lblPlus
        '
        Me.lblPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPlus.AutoSize = True
        Me.lblPlus.Location = New System.Drawing.Point(376, 344)
        Me.lblPlus.Name = "lblPlus"
        Me.lblPlus.Size = New System.Drawing.Size(89, 12)
        Me.lblPlus.TabIndex = 12
        Me.lblPlus.Tag = ""
        Me.lblPlus.Text = "＋（営業経費率"
        Me.lblPlus.UseMnemonic = False
        '
        'lblPriceSum
        '
        Me.lblPriceSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPriceSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPriceSum.Location = New System.Drawing.Point(272, 340)
        Me.lblPriceSum.Name = "lblPriceSum"
        Me.lblPriceSum.Size = New System.Drawing.Size(98, 20)
        Me.lblPriceSum.TabIndex = 11
        Me.lblPriceSum.Tag = ""
        Me.lblPriceSum.Text = "999,999,999,999"
        Me.lblPriceSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPriceSum.UseMnemonic = False
        '
        'lblEstSum
        '
        Me.lblEstSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEstSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEstSum.Location = New System.Drawing.Point(830, 388)
        Me.lblEstSum.Name = "lblEstSum"
        Me.lblEstSum.Size = New System.Drawing.Size(98, 20)
        Me.lblEstSum.TabIndex = 40
        Me.lblEstSum.Tag = ""
        Me.lblEstSum.Text = "999,999,999,999"
        Me.lblEstSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEstSum.UseMnemonic = False
        '
        'lblSubTotalTitle
        '
        Me.lblSubTotalTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubTotalTitle.AutoSize = True
        Me.lblSubTotalTitle.Location = New System.Drawing.Point(742, 344)
        Me.lblSubTotalTitle.Name = "lblSubTotalTitle"
        Me.lblSubTotalTitle.Size = New System.Drawing.Size(29, 12)
        Me.lblSubTotalTitle.TabIndex = 19
        Me.lblSubTotalTitle.Tag = ""
        Me.lblSubTotalTitle.Text = "小計"
        Me.lblSubTotalTitle.UseMnemonic = False
        '
        'inuSalesCost
        '
        Me.inuSalesCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.inuSalesCost.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,###,##0", "", "", "-", "", "", "")
        Me.inuSalesCost.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.inuSalesCost.Format = New GrapeCity.Win.Input.NumberFormat("###,###,###,##0", "", "", "-", "", "", "")
        Me.inuSalesCost.HighlightText = True
        Me.inuSalesCost.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuSalesCost.Location = New System.Drawing.Point(624, 340)
        Me.inuSalesCost.MaxValue = 999999999999D
        Me.inuSalesCost.MinValue = 0D
        Me.inuSalesCost.Name = "inuSalesCost"
        Me.inuSalesCost.Size = New System.Drawing.Size(98, 20)
        Me.inuSalesCost.TabIndex = 17
        Me.inuSalesCost.Tag = ""
        Me.inuSalesCost.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuSalesCost.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.inuSalesCost.Value = 999999999999D
        '
        'lblPriceSumTitle
        '
        Me.lblPriceSumTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPriceSumTitle.AutoSize = True
        Me.lblPriceSumTitle.Location = New System.Drawing.Point(200, 344)
        Me.lblPriceSumTitle.Name = "lblPriceSumTitle"
        Me.lblPriceSumTitle.Size = New System.Drawing.Size(65, 12)
        Me.lblPriceSumTitle.TabIndex = 10
        Me.lblPriceSumTitle.Tag = ""
        Me.lblPriceSumTitle.Text = "売価金額計"
        Me.lblPriceSumTitle.UseMnemonic = False
        '
        'btnDetailClear
        '
        Me.btnDetailClear.Location = New System.Drawing.Point(448, 16)
        Me.btnDetailClear.Name = "btnDetailClear"
        Me.btnDetailClear.Size = New System.Drawing.Size(80, 24)
        Me.btnDetailClear.TabIndex = 5
        Me.btnDetailClear.Text = "全削除"
        Me.btnDetailClear.UseVisualStyleBackColor = True
        '
        'btnDetailDel
        '
        Me.btnDetailDel.Location = New System.Drawing.Point(360, 16)
        Me.btnDetailDel.Name = "btnDetailDel"
        Me.btnDetailDel.Size = New System.Drawing.Size(80, 24)
        Me.btnDetailDel.TabIndex = 4
        Me.btnDetailDel.Text = "削　除"
        Me.btnDetailDel.UseVisualStyleBackColor = True
        '
        'btnDetailAdd
        '
        Me.btnDetailAdd.Location = New System.Drawing.Point(8, 16)
        Me.btnDetailAdd.Name = "btnDetailAdd"
        Me.btnDetailAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnDetailAdd.TabIndex = 0
        Me.btnDetailAdd.Text = "追　加"
        Me.btnDetailAdd.UseVisualStyleBackColor = True
        '
        'lblPriceRankCd
        '
        Me.lblPriceRankCd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPriceRankCd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPriceRankCd.Location = New System.Drawing.Point(768, 18)
        Me.lblPriceRankCd.Name = "lblPriceRankCd"
        Me.lblPriceRankCd.Size = New System.Drawing.Size(24, 20)
        Me.lblPriceRankCd.TabIndex = 7
        Me.lblPriceRankCd.Tag = "NOT_CONFIG"
        Me.lblPriceRankCd.Text = "XX"
        Me.lblPriceRankCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPriceRankCd.UseMnemonic = False
        '
        'btnSort
        '
        Me.btnSort.Location = New System.Drawing.Point(536, 16)
        Me.btnSort.Name = "btnSort"
        Me.btnSort.Size = New System.Drawing.Size(80, 24)
        Me.btnSort.TabIndex = 6
        Me.btnSort.Text = "ソート"
        Me.btnSort.UseVisualStyleBackColor = True
        '
        'btnDetailSelAdd
        '
        Me.btnDetailSelAdd.Location = New System.Drawing.Point(96, 16)
        Me.btnDetailSelAdd.Name = "btnDetailSelAdd"
        Me.btnDetailSelAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnDetailSelAdd.TabIndex = 1
        Me.btnDetailSelAdd.Text = "選択追加"
        Me.btnDetailSelAdd.UseVisualStyleBackColor = True
        '
        'lblPriceRankCdTitle
        '
        Me.lblPriceRankCdTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPriceRankCdTitle.AutoSize = True
        Me.lblPriceRankCdTitle.Location = New System.Drawing.Point(696, 22)
        Me.lblPriceRankCdTitle.Name = "lblPriceRankCdTitle"
        Me.lblPriceRankCdTitle.Size = New System.Drawing.Size(65, 12)
        Me.lblPriceRankCdTitle.TabIndex = 7
        Me.lblPriceRankCdTitle.Tag = ""
        Me.lblPriceRankCdTitle.Text = "価格ランク"
        Me.lblPriceRankCdTitle.UseMnemonic = False
        '
        'iedCustCharge
        '
        Me.iedCustCharge.AutoPad = False
        Me.iedCustCharge.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedCustCharge.HighlightText = True
        Me.iedCustCharge.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedCustCharge.LengthAsByte = True
        Me.iedCustCharge.Location = New System.Drawing.Point(720, 76)
        Me.iedCustCharge.MaxLength = 20
        Me.iedCustCharge.Name = "iedCustCharge"
        Me.iedCustCharge.PadString = "0"c
        Me.iedCustCharge.Size = New System.Drawing.Size(128, 20)
        Me.iedCustCharge.TabIndex = 16
        Me.iedCustCharge.Tag = ""
        Me.iedCustCharge.Text = "ＮＮＮＮＮＮＮＮＮＮ"
        Me.iedCustCharge.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedCustCharge.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblCustCharge
        '
        Me.lblCustCharge.AutoSize = True
        Me.lblCustCharge.Location = New System.Drawing.Point(640, 80)
        Me.lblCustCharge.Name = "lblCustCharge"
        Me.lblCustCharge.Size = New System.Drawing.Size(77, 12)
        Me.lblCustCharge.TabIndex = 15
        Me.lblCustCharge.Tag = ""
        Me.lblCustCharge.Text = "得意先担当者"
        Me.lblCustCharge.UseMnemonic = False
        '
        'btnReplacePrice
        '
        Me.btnReplacePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReplacePrice.Location = New System.Drawing.Point(800, 16)
        Me.btnReplacePrice.Name = "btnReplacePrice"
        Me.btnReplacePrice.Size = New System.Drawing.Size(128, 24)
        Me.btnReplacePrice.TabIndex = 8
        Me.btnReplacePrice.Tag = ""
        Me.btnReplacePrice.Text = "価格マスタ再取得"
        Me.btnReplacePrice.UseVisualStyleBackColor = True
        '
        'lblSalesCostRate
        '
        Me.lblSalesCostRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSalesCostRate.AutoSize = True
        Me.lblSalesCostRate.Location = New System.Drawing.Point(388, 344)
        Me.lblSalesCostRate.Name = "lblSalesCostRate"
        Me.lblSalesCostRate.Size = New System.Drawing.Size(65, 12)
        Me.lblSalesCostRate.TabIndex = 13
        Me.lblSalesCostRate.Tag = ""
        Me.lblSalesCostRate.Text = "営業経費率"
        Me.lblSalesCostRate.UseMnemonic = False
        Me.lblSalesCostRate.Visible = False
        '
        'lblPer
        '
        Me.lblPer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPer.AutoSize = True
        Me.lblPer.Location = New System.Drawing.Point(520, 344)
        Me.lblPer.Name = "lblPer"
        Me.lblPer.Size = New System.Drawing.Size(23, 12)
        Me.lblPer.TabIndex = 15
        Me.lblPer.Tag = ""
        Me.lblPer.Text = "%）"
        Me.lblPer.UseMnemonic = False
        '
        'lblPer2
        '
        Me.lblPer2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPer2.AutoSize = True
        Me.lblPer2.Location = New System.Drawing.Point(676, 368)
        Me.lblPer2.Name = "lblPer2"
        Me.lblPer2.Size = New System.Drawing.Size(11, 12)
        Me.lblPer2.TabIndex = 38
        Me.lblPer2.Tag = ""
        Me.lblPer2.Text = "%"
        Me.lblPer2.UseMnemonic = False
        '
        'lblSalesCost
        '
        Me.lblSalesCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSalesCost.AutoSize = True
        Me.lblSalesCost.Location = New System.Drawing.Point(568, 344)
        Me.lblSalesCost.Name = "lblSalesCost"
        Me.lblSalesCost.Size = New System.Drawing.Size(53, 12)
        Me.lblSalesCost.TabIndex = 16
        Me.lblSalesCost.Tag = ""
        Me.lblSalesCost.Text = "営業経費"
        Me.lblSalesCost.UseMnemonic = False
        '
        'btnDetailUpd
        '
        Me.btnDetailUpd.Location = New System.Drawing.Point(272, 16)
        Me.btnDetailUpd.Name = "btnDetailUpd"
        Me.btnDetailUpd.Size = New System.Drawing.Size(80, 24)
        Me.btnDetailUpd.TabIndex = 3
        Me.btnDetailUpd.Text = "変　更"
        Me.btnDetailUpd.UseVisualStyleBackColor = True
        '
        'icoSrcKindDivision
        '
        Me.icoSrcKindDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoSrcKindDivision.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoSrcKindDivision.IntegralHeight = False
        Me.icoSrcKindDivision.LengthAsByte = False
        Me.icoSrcKindDivision.Location = New System.Drawing.Point(232, 10)
        Me.icoSrcKindDivision.MaxLength = 0
        Me.icoSrcKindDivision.Name = "icoSrcKindDivision"
        Me.icoSrcKindDivision.Size = New System.Drawing.Size(40, 20)
        Me.icoSrcKindDivision.TabIndex = 12
        Me.icoSrcKindDivision.Tag = "EST_NO2"
        Me.icoSrcKindDivision.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoSrcKindDivision.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoSrcKindDivision.Value = ""
        '
        'grpParent
        '
        Me.grpParent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpParent.Controls.Add(Me.btnCustHonorific)
        Me.grpParent.Controls.Add(Me.idaParReserveDt1Time)
        Me.grpParent.Controls.Add(Me.idaParReserveDt1)
        Me.grpParent.Controls.Add(Me.lblParReserveDt1Name)
        Me.grpParent.Controls.Add(Me.iedCustCharge)
        Me.grpParent.Controls.Add(Me.lblCustCharge)
        Me.grpParent.Controls.Add(Me.iedFormalNm1)
        Me.grpParent.Controls.Add(Me.iedBrandNm)
        Me.grpParent.Controls.Add(Me.lblBrandNm)
        Me.grpParent.Controls.Add(Me.iedCustCd)
        Me.grpParent.Controls.Add(Me.icoCustHonorific)
        Me.grpParent.Controls.Add(Me.lblCustHonorific)
        Me.grpParent.Controls.Add(Me.lblCustNm)
        Me.grpParent.Controls.Add(Me.btnCustCd)
        Me.grpParent.Controls.Add(Me.btnFormalNm)
        Me.grpParent.Controls.Add(Me.lblCust)
        Me.grpParent.Controls.Add(Me.lblFormalNm)
        Me.grpParent.Location = New System.Drawing.Point(8, 32)
        Me.grpParent.Name = "grpParent"
        Me.grpParent.Size = New System.Drawing.Size(936, 112)
        Me.grpParent.TabIndex = 20
        Me.grpParent.TabStop = False
        '
        'btnCustHonorific
        '
        Me.btnCustHonorific.FlatAppearance.BorderSize = 0
        Me.btnCustHonorific.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustHonorific.Image = CType(resources.GetObject("btnCustHonorific.Image"), System.Drawing.Image)
        Me.btnCustHonorific.Location = New System.Drawing.Point(808, 44)
        Me.btnCustHonorific.Name = "btnCustHonorific"
        Me.btnCustHonorific.Size = New System.Drawing.Size(28, 28)
        Me.btnCustHonorific.TabIndex = 99
        Me.btnCustHonorific.TabStop = False
        Me.btnCustHonorific.Tag = "1"
        Me.btnCustHonorific.UseVisualStyleBackColor = True
        '
        'idaParReserveDt1Time
        '
        Me.idaParReserveDt1Time.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("HH:mm", "", "")
        Me.idaParReserveDt1Time.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.idaParReserveDt1Time.Format = New GrapeCity.Win.Input.DateFormat("HH:mm", "", "")
        Me.idaParReserveDt1Time.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.idaParReserveDt1Time.Location = New System.Drawing.Point(816, 20)
        Me.idaParReserveDt1Time.Name = "idaParReserveDt1Time"
        Me.idaParReserveDt1Time.Size = New System.Drawing.Size(40, 20)
        Me.idaParReserveDt1Time.TabIndex = 6
        Me.idaParReserveDt1Time.Tag = ""
        Me.idaParReserveDt1Time.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaParReserveDt1Time.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.idaParReserveDt1Time.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'idaParReserveDt1
        '
        Me.idaParReserveDt1.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaParReserveDt1.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaParReserveDt1.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.idaParReserveDt1.Location = New System.Drawing.Point(720, 20)
        Me.idaParReserveDt1.Name = "idaParReserveDt1"
        Me.idaParReserveDt1.Size = New System.Drawing.Size(88, 20)
        Me.idaParReserveDt1.TabIndex = 5
        Me.idaParReserveDt1.Tag = ""
        Me.idaParReserveDt1.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaParReserveDt1.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.idaParReserveDt1.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'lblParReserveDt1Name
        '
        Me.lblParReserveDt1Name.AutoSize = True
        Me.lblParReserveDt1Name.Location = New System.Drawing.Point(640, 24)
        Me.lblParReserveDt1Name.Name = "lblParReserveDt1Name"
        Me.lblParReserveDt1Name.Size = New System.Drawing.Size(29, 12)
        Me.lblParReserveDt1Name.TabIndex = 4
        Me.lblParReserveDt1Name.Tag = ""
        Me.lblParReserveDt1Name.Text = "納期"
        Me.lblParReserveDt1Name.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblParReserveDt1Name.UseMnemonic = False
        '
        'iedFormalNm1
        '
        Me.iedFormalNm1.AutoPad = False
        Me.iedFormalNm1.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedFormalNm1.HighlightText = True
        Me.iedFormalNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedFormalNm1.LengthAsByte = True
        Me.iedFormalNm1.Location = New System.Drawing.Point(136, 48)
        Me.iedFormalNm1.MaxLength = 60
        Me.iedFormalNm1.Name = "iedFormalNm1"
        Me.iedFormalNm1.PadString = "0"c
        Me.iedFormalNm1.Size = New System.Drawing.Size(376, 20)
        Me.iedFormalNm1.TabIndex = 9
        Me.iedFormalNm1.Tag = ""
        Me.iedFormalNm1.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedFormalNm1.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedFormalNm1.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'iedBrandNm
        '
        Me.iedBrandNm.AutoPad = False
        Me.iedBrandNm.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedBrandNm.HighlightText = True
        Me.iedBrandNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedBrandNm.LengthAsByte = True
        Me.iedBrandNm.Location = New System.Drawing.Point(136, 76)
        Me.iedBrandNm.MaxLength = 50
        Me.iedBrandNm.Name = "iedBrandNm"
        Me.iedBrandNm.PadString = "0"c
        Me.iedBrandNm.Size = New System.Drawing.Size(312, 20)
        Me.iedBrandNm.TabIndex = 13
        Me.iedBrandNm.Tag = ""
        Me.iedBrandNm.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedBrandNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedBrandNm.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblBrandNm
        '
        Me.lblBrandNm.AutoSize = True
        Me.lblBrandNm.Location = New System.Drawing.Point(56, 80)
        Me.lblBrandNm.Name = "lblBrandNm"
        Me.lblBrandNm.Size = New System.Drawing.Size(41, 12)
        Me.lblBrandNm.TabIndex = 12
        Me.lblBrandNm.Tag = ""
        Me.lblBrandNm.Text = "商品名"
        Me.lblBrandNm.UseMnemonic = False
        '
        'iedCustCd
        '
        Me.iedCustCd.AllowSpace = GrapeCity.Win.Input.AllowSpace.None
        Me.iedCustCd.AutoPad = True
        Me.iedCustCd.Format = "A9"
        Me.iedCustCd.HighlightText = True
        Me.iedCustCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedCustCd.LengthAsByte = True
        Me.iedCustCd.Location = New System.Drawing.Point(136, 20)
        Me.iedCustCd.MaxLength = 10
        Me.iedCustCd.Name = "iedCustCd"
        Me.iedCustCd.PadString = "0"c
        Me.iedCustCd.Size = New System.Drawing.Size(72, 20)
        Me.iedCustCd.TabIndex = 2
        Me.iedCustCd.Tag = "CUST_CD"
        Me.iedCustCd.Text = "XXXXXXXXXX"
        Me.iedCustCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedCustCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'icoCustHonorific
        '
        Me.icoCustHonorific.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.icoCustHonorific.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoCustHonorific.IntegralHeight = False
        Me.icoCustHonorific.LengthAsByte = True
        Me.icoCustHonorific.Location = New System.Drawing.Point(720, 48)
        Me.icoCustHonorific.MaxLength = 10
        Me.icoCustHonorific.Name = "icoCustHonorific"
        Me.icoCustHonorific.Size = New System.Drawing.Size(88, 20)
        Me.icoCustHonorific.TabIndex = 11
        Me.icoCustHonorific.Tag = "HONORIFIC"
        Me.icoCustHonorific.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoCustHonorific.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoCustHonorific.Value = "ＮＮＮＮＮ"
        '
        'lblCustHonorific
        '
        Me.lblCustHonorific.AutoSize = True
        Me.lblCustHonorific.Location = New System.Drawing.Point(640, 52)
        Me.lblCustHonorific.Name = "lblCustHonorific"
        Me.lblCustHonorific.Size = New System.Drawing.Size(29, 12)
        Me.lblCustHonorific.TabIndex = 10
        Me.lblCustHonorific.Tag = ""
        Me.lblCustHonorific.Text = "敬称"
        Me.lblCustHonorific.UseMnemonic = False
        '
        'lblCustNm
        '
        Me.lblCustNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCustNm.Location = New System.Drawing.Point(216, 20)
        Me.lblCustNm.Name = "lblCustNm"
        Me.lblCustNm.Size = New System.Drawing.Size(376, 20)
        Me.lblCustNm.TabIndex = 3
        Me.lblCustNm.Tag = "CUST_CD"
        Me.lblCustNm.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.lblCustNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCustNm.UseMnemonic = False
        '
        'btnCustCd
        '
        Me.btnCustCd.AutoSize = True
        Me.btnCustCd.BackColor = System.Drawing.Color.Green
        Me.btnCustCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnCustCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnCustCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustCd.ForeColor = System.Drawing.Color.White
        Me.btnCustCd.Location = New System.Drawing.Point(51, 18)
        Me.btnCustCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCustCd.Name = "btnCustCd"
        Me.btnCustCd.Size = New System.Drawing.Size(53, 24)
        Me.btnCustCd.TabIndex = 0
        Me.btnCustCd.Tag = "1"
        Me.btnCustCd.Text = "得意先"
        Me.btnCustCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCustCd.UseVisualStyleBackColor = False
        '
        'btnFormalNm
        '
        Me.btnFormalNm.AutoSize = True
        Me.btnFormalNm.BackColor = System.Drawing.Color.Green
        Me.btnFormalNm.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnFormalNm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnFormalNm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFormalNm.ForeColor = System.Drawing.Color.White
        Me.btnFormalNm.Location = New System.Drawing.Point(51, 46)
        Me.btnFormalNm.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFormalNm.Name = "btnFormalNm"
        Me.btnFormalNm.Size = New System.Drawing.Size(53, 24)
        Me.btnFormalNm.TabIndex = 7
        Me.btnFormalNm.Tag = "1"
        Me.btnFormalNm.Text = "正式名"
        Me.btnFormalNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFormalNm.UseVisualStyleBackColor = False
        '
        'lblCust
        '
        Me.lblCust.AutoSize = True
        Me.lblCust.Location = New System.Drawing.Point(56, 24)
        Me.lblCust.Name = "lblCust"
        Me.lblCust.Size = New System.Drawing.Size(41, 12)
        Me.lblCust.TabIndex = 1
        Me.lblCust.Text = "得意先"
        Me.lblCust.UseMnemonic = False
        '
        'lblFormalNm
        '
        Me.lblFormalNm.AutoSize = True
        Me.lblFormalNm.Location = New System.Drawing.Point(56, 52)
        Me.lblFormalNm.Name = "lblFormalNm"
        Me.lblFormalNm.Size = New System.Drawing.Size(41, 12)
        Me.lblFormalNm.TabIndex = 8
        Me.lblFormalNm.Text = "正式名"
        Me.lblFormalNm.UseMnemonic = False
        '
        'grpTabDetail
        '
        Me.grpTabDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTabDetail.Controls.Add(Me.lblGrossMargin)
        Me.grpTabDetail.Controls.Add(Me.btnSalesCostRate)
        Me.grpTabDetail.Controls.Add(Me.btnDetailCopyAdd)
        Me.grpTabDetail.Controls.Add(Me.btnDetailSelAdd)
        Me.grpTabDetail.Controls.Add(Me.lblPriceRankCd)
        Me.grpTabDetail.Controls.Add(Me.btnSort)
        Me.grpTabDetail.Controls.Add(Me.lblPriceRankCdTitle)
        Me.grpTabDetail.Controls.Add(Me.btnReplacePrice)
        Me.grpTabDetail.Controls.Add(Me.lblPer2)
        Me.grpTabDetail.Controls.Add(Me.lblSalesCost)
        Me.grpTabDetail.Controls.Add(Me.lblPer)
        Me.grpTabDetail.Controls.Add(Me.btnDetailUpd)
        Me.grpTabDetail.Controls.Add(Me.lblTargetSalesCost)
        Me.grpTabDetail.Controls.Add(Me.lblGrossMarginRate)
        Me.grpTabDetail.Controls.Add(Me.lblGrossMarginRateTitle)
        Me.grpTabDetail.Controls.Add(Me.lblGrossMarginTitle)
        Me.grpTabDetail.Controls.Add(Me.lblCostSum)
        Me.grpTabDetail.Controls.Add(Me.lblCostSumTitle)
        Me.grpTabDetail.Controls.Add(Me.lblDiscount)
        Me.grpTabDetail.Controls.Add(Me.inuDiscount)
        Me.grpTabDetail.Controls.Add(Me.lblEqual)
        Me.grpTabDetail.Controls.Add(Me.lblSubTotal)
        Me.grpTabDetail.Controls.Add(Me.icoSalesCostRate)
        Me.grpTabDetail.Controls.Add(Me.lblPriceSum)
        Me.grpTabDetail.Controls.Add(Me.lblEstSum)
        Me.grpTabDetail.Controls.Add(Me.lblSubTotalTitle)
        Me.grpTabDetail.Controls.Add(Me.inuSalesCost)
        Me.grpTabDetail.Controls.Add(Me.lblPriceSumTitle)
        Me.grpTabDetail.Controls.Add(Me.btnDetailClear)
        Me.grpTabDetail.Controls.Add(Me.btnDetailDel)
        Me.grpTabDetail.Controls.Add(Me.btnDetailAdd)
        Me.grpTabDetail.Controls.Add(Me.lblEstSumTitle)
        Me.grpTabDetail.Controls.Add(Me.lblPlus)
        Me.grpTabDetail.Controls.Add(Me.lblSalesCostRate)
        Me.grpTabDetail.Location = New System.Drawing.Point(8, 176)
        Me.grpTabDetail.Name = "grpTabDetail"
        Me.grpTabDetail.Size = New System.Drawing.Size(936, 420)
        Me.grpTabDetail.TabIndex = 24
        Me.grpTabDetail.TabStop = False
        '
        'btnSalesCostRate
        '
        Me.btnSalesCostRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalesCostRate.FlatAppearance.BorderSize = 0
        Me.btnSalesCostRate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalesCostRate.Image = CType(resources.GetObject("btnSalesCostRate.Image"), System.Drawing.Image)
        Me.btnSalesCostRate.Location = New System.Drawing.Point(536, 336)
        Me.btnSalesCostRate.Name = "btnSalesCostRate"
        Me.btnSalesCostRate.Size = New System.Drawing.Size(28, 28)
        Me.btnSalesCostRate.TabIndex = 99
        Me.btnSalesCostRate.TabStop = False
        Me.btnSalesCostRate.Tag = "1"
        Me.btnSalesCostRate.UseVisualStyleBackColor = True
        '
        'btnDetailCopyAdd
        '
        Me.btnDetailCopyAdd.Location = New System.Drawing.Point(184, 16)
        Me.btnDetailCopyAdd.Name = "btnDetailCopyAdd"
        Me.btnDetailCopyAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnDetailCopyAdd.TabIndex = 2
        Me.btnDetailCopyAdd.Text = "コピー追加"
        Me.btnDetailCopyAdd.UseVisualStyleBackColor = True
        '
        'eshDetail
        '
        Me.eshDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshDetail.AutoSort = False
        Me.eshDetail.Data = CType(resources.GetObject("eshDetail.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshDetail.Location = New System.Drawing.Point(16, 224)
        Me.eshDetail.Name = "eshDetail"
        Me.eshDetail.Size = New System.Drawing.Size(920, 284)
        Me.eshDetail.SortAscString = "▲"
        Me.eshDetail.SortDescString = "▼"
        Me.eshDetail.SrotString = TORVAVIK.Win.Controls.SheetEx.SrotStrings.Unicode
        Me.eshDetail.TabIndex = 23
        '
        'pnlTabButton
        '
        Me.pnlTabButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTabButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnlTabButton.Controls.Add(Me.btnTabBasic)
        Me.pnlTabButton.Controls.Add(Me.btnTabDetail)
        Me.pnlTabButton.Location = New System.Drawing.Point(8, 152)
        Me.pnlTabButton.Name = "pnlTabButton"
        Me.pnlTabButton.Size = New System.Drawing.Size(936, 24)
        Me.pnlTabButton.TabIndex = 21
        Me.pnlTabButton.Tag = "2"
        '
        'btnTabBasic
        '
        Me.btnTabBasic.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnTabBasic.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnTabBasic.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnTabBasic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTabBasic.ForeColor = System.Drawing.Color.Black
        Me.btnTabBasic.Location = New System.Drawing.Point(0, 0)
        Me.btnTabBasic.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTabBasic.Name = "btnTabBasic"
        Me.btnTabBasic.Size = New System.Drawing.Size(80, 24)
        Me.btnTabBasic.TabIndex = 0
        Me.btnTabBasic.Tag = "2"
        Me.btnTabBasic.Text = "基本情報"
        Me.btnTabBasic.UseVisualStyleBackColor = False
        '
        'btnTabDetail
        '
        Me.btnTabDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnTabDetail.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnTabDetail.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnTabDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTabDetail.ForeColor = System.Drawing.Color.Black
        Me.btnTabDetail.Location = New System.Drawing.Point(80, 0)
        Me.btnTabDetail.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTabDetail.Name = "btnTabDetail"
        Me.btnTabDetail.Size = New System.Drawing.Size(80, 24)
        Me.btnTabDetail.TabIndex = 1
        Me.btnTabDetail.Tag = "2"
        Me.btnTabDetail.Text = "明細"
        Me.btnTabDetail.UseVisualStyleBackColor = False
        '
        'btnDisp
        '
        Me.btnDisp.Location = New System.Drawing.Point(360, 8)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(80, 24)
        Me.btnDisp.TabIndex = 19
        Me.btnDisp.Text = "表　示"
        Me.btnDisp.UseVisualStyleBackColor = True
        '
        'iedEstNo1
        '
        Me.iedEstNo1.AutoPad = True
        Me.iedEstNo1.HighlightText = True
        Me.iedEstNo1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedEstNo1.LengthAsByte = True
        Me.iedEstNo1.Location = New System.Drawing.Point(144, 10)
        Me.iedEstNo1.MaxLength = 10
        Me.iedEstNo1.Name = "iedEstNo1"
        Me.iedEstNo1.PadString = "0"c
        Me.iedEstNo1.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo1.TabIndex = 10
        Me.iedEstNo1.Tag = "EST_NO1"
        Me.iedEstNo1.Text = "9999999999"
        Me.iedEstNo1.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstNo1.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'iedEstNo2
        '
        Me.iedEstNo2.AutoPad = True
        Me.iedEstNo2.HighlightText = True
        Me.iedEstNo2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedEstNo2.LengthAsByte = True
        Me.iedEstNo2.Location = New System.Drawing.Point(232, 10)
        Me.iedEstNo2.MaxLength = 10
        Me.iedEstNo2.Name = "iedEstNo2"
        Me.iedEstNo2.PadString = "0"c
        Me.iedEstNo2.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo2.TabIndex = 13
        Me.iedEstNo2.Tag = "EST_NO2"
        Me.iedEstNo2.Text = "9999999999"
        Me.iedEstNo2.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstNo2.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblEst
        '
        Me.lblEst.AutoSize = True
        Me.lblEst.Location = New System.Drawing.Point(216, 14)
        Me.lblEst.Name = "lblEst"
        Me.lblEst.Size = New System.Drawing.Size(17, 12)
        Me.lblEst.TabIndex = 11
        Me.lblEst.Tag = "EST_HYPHEN"
        Me.lblEst.Text = "－"
        Me.lblEst.UseMnemonic = False
        '
        'lblKindDivision
        '
        Me.lblKindDivision.AutoSize = True
        Me.lblKindDivision.Location = New System.Drawing.Point(56, 36)
        Me.lblKindDivision.Name = "lblKindDivision"
        Me.lblKindDivision.Size = New System.Drawing.Size(65, 12)
        Me.lblKindDivision.TabIndex = 0
        Me.lblKindDivision.Tag = ""
        Me.lblKindDivision.Text = "構成品種別"
        Me.lblKindDivision.UseMnemonic = False
        '
        'icoKindDivision
        '
        Me.icoKindDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoKindDivision.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoKindDivision.IntegralHeight = False
        Me.icoKindDivision.LengthAsByte = False
        Me.icoKindDivision.Location = New System.Drawing.Point(296, 32)
        Me.icoKindDivision.MaxDropDownItems = 10
        Me.icoKindDivision.MaxLength = 0
        Me.icoKindDivision.Name = "icoKindDivision"
        Me.icoKindDivision.Size = New System.Drawing.Size(48, 20)
        Me.icoKindDivision.TabIndex = 1
        Me.icoKindDivision.Tag = ""
        Me.icoKindDivision.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoKindDivision.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoKindDivision.Value = ""
        '
        'icoDeliveryPlace
        '
        Me.icoDeliveryPlace.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.icoDeliveryPlace.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoDeliveryPlace.IntegralHeight = False
        Me.icoDeliveryPlace.LengthAsByte = True
        Me.icoDeliveryPlace.Location = New System.Drawing.Point(160, 232)
        Me.icoDeliveryPlace.MaxLength = 40
        Me.icoDeliveryPlace.Name = "icoDeliveryPlace"
        Me.icoDeliveryPlace.Size = New System.Drawing.Size(264, 20)
        Me.icoDeliveryPlace.TabIndex = 36
        Me.icoDeliveryPlace.Tag = "DELIVERY"
        Me.icoDeliveryPlace.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoDeliveryPlace.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoDeliveryPlace.Value = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        '
        'btnEstNo
        '
        Me.btnEstNo.AutoSize = True
        Me.btnEstNo.BackColor = System.Drawing.Color.Green
        Me.btnEstNo.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnEstNo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnEstNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEstNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEstNo.ForeColor = System.Drawing.Color.White
        Me.btnEstNo.Location = New System.Drawing.Point(59, 8)
        Me.btnEstNo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEstNo.Name = "btnEstNo"
        Me.btnEstNo.Size = New System.Drawing.Size(57, 24)
        Me.btnEstNo.TabIndex = 8
        Me.btnEstNo.Tag = "1"
        Me.btnEstNo.Text = "見積No"
        Me.btnEstNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEstNo.UseVisualStyleBackColor = False
        '
        'grpTabBasic
        '
        Me.grpTabBasic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTabBasic.Controls.Add(Me.btnCondMemo)
        Me.grpTabBasic.Controls.Add(Me.btnDeliveryPlace)
        Me.grpTabBasic.Controls.Add(Me.btnSubtitle)
        Me.grpTabBasic.Controls.Add(Me.icoKind)
        Me.grpTabBasic.Controls.Add(Me.icoSubtitle)
        Me.grpTabBasic.Controls.Add(Me.lblValidDt)
        Me.grpTabBasic.Controls.Add(Me.idaValidDt)
        Me.grpTabBasic.Controls.Add(Me.lblEstDt)
        Me.grpTabBasic.Controls.Add(Me.idaEstDt)
        Me.grpTabBasic.Controls.Add(Me.lblKindDivision)
        Me.grpTabBasic.Controls.Add(Me.icoKindDivision)
        Me.grpTabBasic.Controls.Add(Me.icoDeliveryPlace)
        Me.grpTabBasic.Controls.Add(Me.lblEstMemo)
        Me.grpTabBasic.Controls.Add(Me.iedEstMemo)
        Me.grpTabBasic.Controls.Add(Me.lblMemo)
        Me.grpTabBasic.Controls.Add(Me.iedMemo)
        Me.grpTabBasic.Controls.Add(Me.iedStaffCd)
        Me.grpTabBasic.Controls.Add(Me.icoCondMemo)
        Me.grpTabBasic.Controls.Add(Me.lblCondMemo)
        Me.grpTabBasic.Controls.Add(Me.lblStaffNm)
        Me.grpTabBasic.Controls.Add(Me.lblSubtitle)
        Me.grpTabBasic.Controls.Add(Me.lblDeliveryPlace)
        Me.grpTabBasic.Controls.Add(Me.btnStaffCd)
        Me.grpTabBasic.Controls.Add(Me.lblStaffCd)
        Me.grpTabBasic.Location = New System.Drawing.Point(8, 176)
        Me.grpTabBasic.Name = "grpTabBasic"
        Me.grpTabBasic.Size = New System.Drawing.Size(936, 420)
        Me.grpTabBasic.TabIndex = 22
        Me.grpTabBasic.TabStop = False
        '
        'btnCondMemo
        '
        Me.btnCondMemo.FlatAppearance.BorderSize = 0
        Me.btnCondMemo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCondMemo.Image = CType(resources.GetObject("btnCondMemo.Image"), System.Drawing.Image)
        Me.btnCondMemo.Location = New System.Drawing.Point(424, 268)
        Me.btnCondMemo.Name = "btnCondMemo"
        Me.btnCondMemo.Size = New System.Drawing.Size(28, 28)
        Me.btnCondMemo.TabIndex = 99
        Me.btnCondMemo.TabStop = False
        Me.btnCondMemo.Tag = "1"
        Me.btnCondMemo.UseVisualStyleBackColor = True
        '
        'btnDeliveryPlace
        '
        Me.btnDeliveryPlace.FlatAppearance.BorderSize = 0
        Me.btnDeliveryPlace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeliveryPlace.Image = CType(resources.GetObject("btnDeliveryPlace.Image"), System.Drawing.Image)
        Me.btnDeliveryPlace.Location = New System.Drawing.Point(424, 228)
        Me.btnDeliveryPlace.Name = "btnDeliveryPlace"
        Me.btnDeliveryPlace.Size = New System.Drawing.Size(28, 28)
        Me.btnDeliveryPlace.TabIndex = 99
        Me.btnDeliveryPlace.TabStop = False
        Me.btnDeliveryPlace.Tag = "1"
        Me.btnDeliveryPlace.UseVisualStyleBackColor = True
        '
        'btnSubtitle
        '
        Me.btnSubtitle.FlatAppearance.BorderSize = 0
        Me.btnSubtitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSubtitle.Image = CType(resources.GetObject("btnSubtitle.Image"), System.Drawing.Image)
        Me.btnSubtitle.Location = New System.Drawing.Point(488, 108)
        Me.btnSubtitle.Name = "btnSubtitle"
        Me.btnSubtitle.Size = New System.Drawing.Size(28, 28)
        Me.btnSubtitle.TabIndex = 99
        Me.btnSubtitle.TabStop = False
        Me.btnSubtitle.Tag = "1"
        Me.btnSubtitle.UseVisualStyleBackColor = True
        '
        'icoKind
        '
        Me.icoKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoKind.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoKind.IntegralHeight = False
        Me.icoKind.LengthAsByte = False
        Me.icoKind.Location = New System.Drawing.Point(160, 32)
        Me.icoKind.MaxLength = 0
        Me.icoKind.Name = "icoKind"
        Me.icoKind.Size = New System.Drawing.Size(128, 20)
        Me.icoKind.TabIndex = 0
        Me.icoKind.Tag = ""
        Me.icoKind.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoKind.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoKind.Value = ""
        '
        'icoSubtitle
        '
        Me.icoSubtitle.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.icoSubtitle.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoSubtitle.IntegralHeight = False
        Me.icoSubtitle.LengthAsByte = True
        Me.icoSubtitle.Location = New System.Drawing.Point(160, 112)
        Me.icoSubtitle.MaxLength = 50
        Me.icoSubtitle.Name = "icoSubtitle"
        Me.icoSubtitle.Size = New System.Drawing.Size(328, 20)
        Me.icoSubtitle.TabIndex = 9
        Me.icoSubtitle.Tag = "SUBTITLE"
        Me.icoSubtitle.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoSubtitle.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoSubtitle.Value = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        '
        'lblValidDt
        '
        Me.lblValidDt.AutoSize = True
        Me.lblValidDt.Location = New System.Drawing.Point(56, 196)
        Me.lblValidDt.Name = "lblValidDt"
        Me.lblValidDt.Size = New System.Drawing.Size(77, 12)
        Me.lblValidDt.TabIndex = 14
        Me.lblValidDt.Tag = ""
        Me.lblValidDt.Text = "見積有効期限"
        Me.lblValidDt.UseMnemonic = False
        '
        'idaValidDt
        '
        Me.idaValidDt.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaValidDt.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaValidDt.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.idaValidDt.Location = New System.Drawing.Point(160, 192)
        Me.idaValidDt.Name = "idaValidDt"
        Me.idaValidDt.Size = New System.Drawing.Size(88, 20)
        Me.idaValidDt.TabIndex = 15
        Me.idaValidDt.Tag = ""
        Me.idaValidDt.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaValidDt.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.idaValidDt.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'lblEstDt
        '
        Me.lblEstDt.AutoSize = True
        Me.lblEstDt.Location = New System.Drawing.Point(56, 156)
        Me.lblEstDt.Name = "lblEstDt"
        Me.lblEstDt.Size = New System.Drawing.Size(65, 12)
        Me.lblEstDt.TabIndex = 12
        Me.lblEstDt.Tag = ""
        Me.lblEstDt.Text = "見積作成日"
        Me.lblEstDt.UseMnemonic = False
        '
        'idaEstDt
        '
        Me.idaEstDt.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaEstDt.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaEstDt.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.idaEstDt.Location = New System.Drawing.Point(160, 152)
        Me.idaEstDt.Name = "idaEstDt"
        Me.idaEstDt.Size = New System.Drawing.Size(88, 20)
        Me.idaEstDt.TabIndex = 13
        Me.idaEstDt.Tag = ""
        Me.idaEstDt.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaEstDt.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.idaEstDt.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'lblEstMemo
        '
        Me.lblEstMemo.AutoSize = True
        Me.lblEstMemo.Location = New System.Drawing.Point(56, 316)
        Me.lblEstMemo.Name = "lblEstMemo"
        Me.lblEstMemo.Size = New System.Drawing.Size(65, 12)
        Me.lblEstMemo.TabIndex = 40
        Me.lblEstMemo.Tag = ""
        Me.lblEstMemo.Text = "見積書備考"
        Me.lblEstMemo.UseMnemonic = False
        '
        'iedEstMemo
        '
        Me.iedEstMemo.AutoPad = False
        Me.iedEstMemo.HighlightText = True
        Me.iedEstMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedEstMemo.LengthAsByte = True
        Me.iedEstMemo.Location = New System.Drawing.Point(160, 312)
        Me.iedEstMemo.MaxLength = 100
        Me.iedEstMemo.Name = "iedEstMemo"
        Me.iedEstMemo.PadString = "0"c
        Me.iedEstMemo.Size = New System.Drawing.Size(616, 20)
        Me.iedEstMemo.TabIndex = 41
        Me.iedEstMemo.Tag = ""
        Me.iedEstMemo.Text = "ああああああああああああああああああああああああああああああああああああああああああああああああああ"
        Me.iedEstMemo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstMemo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.Location = New System.Drawing.Point(56, 356)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(29, 12)
        Me.lblMemo.TabIndex = 42
        Me.lblMemo.Tag = ""
        Me.lblMemo.Text = "備考"
        Me.lblMemo.UseMnemonic = False
        '
        'iedMemo
        '
        Me.iedMemo.AutoPad = False
        Me.iedMemo.HighlightText = True
        Me.iedMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedMemo.LengthAsByte = True
        Me.iedMemo.Location = New System.Drawing.Point(160, 352)
        Me.iedMemo.MaxLength = 100
        Me.iedMemo.Name = "iedMemo"
        Me.iedMemo.PadString = "0"c
        Me.iedMemo.Size = New System.Drawing.Size(616, 20)
        Me.iedMemo.TabIndex = 43
        Me.iedMemo.Tag = ""
        Me.iedMemo.Text = "ああああああああああああああああああああああああああああああああああああああああああああああああああ"
        Me.iedMemo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedMemo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'iedStaffCd
        '
        Me.iedStaffCd.AutoPad = True
        Me.iedStaffCd.HighlightText = True
        Me.iedStaffCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedStaffCd.LengthAsByte = True
        Me.iedStaffCd.Location = New System.Drawing.Point(160, 72)
        Me.iedStaffCd.MaxLength = 10
        Me.iedStaffCd.Name = "iedStaffCd"
        Me.iedStaffCd.PadString = "0"c
        Me.iedStaffCd.Size = New System.Drawing.Size(72, 20)
        Me.iedStaffCd.TabIndex = 6
        Me.iedStaffCd.Tag = "USER_CD"
        Me.iedStaffCd.Text = "XXXXXXXXXX"
        Me.iedStaffCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedStaffCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        '
        'icoCondMemo
        '
        Me.icoCondMemo.HighlightText = GrapeCity.Win.Input.HighlightText.Always
        Me.icoCondMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoCondMemo.IntegralHeight = False
        Me.icoCondMemo.LengthAsByte = True
        Me.icoCondMemo.Location = New System.Drawing.Point(160, 272)
        Me.icoCondMemo.MaxLength = 40
        Me.icoCondMemo.Name = "icoCondMemo"
        Me.icoCondMemo.Size = New System.Drawing.Size(264, 20)
        Me.icoCondMemo.TabIndex = 39
        Me.icoCondMemo.Tag = "CONDMEMO"
        Me.icoCondMemo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoCondMemo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center
        Me.icoCondMemo.Value = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        '
        'lblCondMemo
        '
        Me.lblCondMemo.AutoSize = True
        Me.lblCondMemo.Location = New System.Drawing.Point(56, 276)
        Me.lblCondMemo.Name = "lblCondMemo"
        Me.lblCondMemo.Size = New System.Drawing.Size(77, 12)
        Me.lblCondMemo.TabIndex = 38
        Me.lblCondMemo.Tag = ""
        Me.lblCondMemo.Text = "支払条件内容"
        Me.lblCondMemo.UseMnemonic = False
        '
        'lblStaffNm
        '
        Me.lblStaffNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStaffNm.Location = New System.Drawing.Point(240, 72)
        Me.lblStaffNm.Name = "lblStaffNm"
        Me.lblStaffNm.Size = New System.Drawing.Size(128, 20)
        Me.lblStaffNm.TabIndex = 7
        Me.lblStaffNm.Tag = "USER_CD"
        Me.lblStaffNm.Text = "ああああああああああ"
        Me.lblStaffNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStaffNm.UseMnemonic = False
        '
        'lblSubtitle
        '
        Me.lblSubtitle.AutoSize = True
        Me.lblSubtitle.Location = New System.Drawing.Point(56, 116)
        Me.lblSubtitle.Name = "lblSubtitle"
        Me.lblSubtitle.Size = New System.Drawing.Size(77, 12)
        Me.lblSubtitle.TabIndex = 8
        Me.lblSubtitle.Tag = ""
        Me.lblSubtitle.Text = "サブタイトル"
        Me.lblSubtitle.UseMnemonic = False
        '
        'lblDeliveryPlace
        '
        Me.lblDeliveryPlace.AutoSize = True
        Me.lblDeliveryPlace.Location = New System.Drawing.Point(56, 236)
        Me.lblDeliveryPlace.Name = "lblDeliveryPlace"
        Me.lblDeliveryPlace.Size = New System.Drawing.Size(53, 12)
        Me.lblDeliveryPlace.TabIndex = 34
        Me.lblDeliveryPlace.Text = "納入場所"
        Me.lblDeliveryPlace.UseMnemonic = False
        '
        'btnStaffCd
        '
        Me.btnStaffCd.AutoSize = True
        Me.btnStaffCd.BackColor = System.Drawing.Color.Green
        Me.btnStaffCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnStaffCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnStaffCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStaffCd.ForeColor = System.Drawing.Color.White
        Me.btnStaffCd.Location = New System.Drawing.Point(51, 70)
        Me.btnStaffCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnStaffCd.Name = "btnStaffCd"
        Me.btnStaffCd.Size = New System.Drawing.Size(65, 24)
        Me.btnStaffCd.TabIndex = 5
        Me.btnStaffCd.Tag = "1"
        Me.btnStaffCd.Text = "担当営業"
        Me.btnStaffCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStaffCd.UseVisualStyleBackColor = False
        '
        'lblStaffCd
        '
        Me.lblStaffCd.AutoSize = True
        Me.lblStaffCd.Location = New System.Drawing.Point(56, 76)
        Me.lblStaffCd.Name = "lblStaffCd"
        Me.lblStaffCd.Size = New System.Drawing.Size(53, 12)
        Me.lblStaffCd.TabIndex = 4
        Me.lblStaffCd.Text = "担当営業"
        Me.lblStaffCd.UseMnemonic = False
        '
        'lblEstNo
        '
        Me.lblEstNo.AutoSize = True
        Me.lblEstNo.Location = New System.Drawing.Point(64, 14)
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Size = New System.Drawing.Size(41, 12)
        Me.lblEstNo.TabIndex = 9
        Me.lblEstNo.Text = "見積No"
        Me.lblEstNo.UseMnemonic = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnPrint)
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Controls.Add(Me.btnClear)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 604)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(960, 24)
        Me.pnlRunButton.TabIndex = 27
        Me.pnlRunButton.Tag = "3"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColor = System.Drawing.Color.Navy
        Me.btnPrint.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(0, 0)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Tag = "3"
        Me.btnPrint.Text = "見積書発行"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Navy
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(880, 0)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Tag = "3"
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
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
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.BackColor = System.Drawing.Color.Navy
        Me.btnReg.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReg.ForeColor = System.Drawing.Color.White
        Me.btnReg.Location = New System.Drawing.Point(720, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 9
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        '
        'lblUpdtDtTitle
        '
        Me.lblUpdtDtTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUpdtDtTitle.AutoSize = True
        Me.lblUpdtDtTitle.Location = New System.Drawing.Point(752, 14)
        Me.lblUpdtDtTitle.Name = "lblUpdtDtTitle"
        Me.lblUpdtDtTitle.Size = New System.Drawing.Size(77, 12)
        Me.lblUpdtDtTitle.TabIndex = 50
        Me.lblUpdtDtTitle.Tag = ""
        Me.lblUpdtDtTitle.Text = "最終更新日時"
        Me.lblUpdtDtTitle.UseMnemonic = False
        '
        'lblUpdtUserNmTitle
        '
        Me.lblUpdtUserNmTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUpdtUserNmTitle.AutoSize = True
        Me.lblUpdtUserNmTitle.Location = New System.Drawing.Point(536, 14)
        Me.lblUpdtUserNmTitle.Name = "lblUpdtUserNmTitle"
        Me.lblUpdtUserNmTitle.Size = New System.Drawing.Size(65, 12)
        Me.lblUpdtUserNmTitle.TabIndex = 50
        Me.lblUpdtUserNmTitle.Tag = ""
        Me.lblUpdtUserNmTitle.Text = "最終更新者"
        Me.lblUpdtUserNmTitle.UseMnemonic = False
        '
        'lblUpdtDt
        '
        Me.lblUpdtDt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUpdtDt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUpdtDt.Location = New System.Drawing.Point(832, 10)
        Me.lblUpdtDt.Name = "lblUpdtDt"
        Me.lblUpdtDt.Size = New System.Drawing.Size(112, 20)
        Me.lblUpdtDt.TabIndex = 50
        Me.lblUpdtDt.Tag = "UPD"
        Me.lblUpdtDt.Text = "9999/99/99 99:99"
        Me.lblUpdtDt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUpdtDt.UseMnemonic = False
        '
        'lblUpdtUserNm
        '
        Me.lblUpdtUserNm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUpdtUserNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUpdtUserNm.Location = New System.Drawing.Point(608, 10)
        Me.lblUpdtUserNm.Name = "lblUpdtUserNm"
        Me.lblUpdtUserNm.Size = New System.Drawing.Size(128, 20)
        Me.lblUpdtUserNm.TabIndex = 50
        Me.lblUpdtUserNm.Tag = "UPD"
        Me.lblUpdtUserNm.Text = "ああああああああああ"
        Me.lblUpdtUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUpdtUserNm.UseMnemonic = False
        '
        'frmREG011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(954, 628)
        Me.Controls.Add(Me.lblUpdtDtTitle)
        Me.Controls.Add(Me.lblUpdtUserNmTitle)
        Me.Controls.Add(Me.lblUpdtDt)
        Me.Controls.Add(Me.lblUpdtUserNm)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.icoSrcKindDivision)
        Me.Controls.Add(Me.pnlTabButton)
        Me.Controls.Add(Me.btnDisp)
        Me.Controls.Add(Me.iedEstNo1)
        Me.Controls.Add(Me.iedEstNo2)
        Me.Controls.Add(Me.lblEst)
        Me.Controls.Add(Me.grpParent)
        Me.Controls.Add(Me.btnEstNo)
        Me.Controls.Add(Me.lblEstNo)
        Me.Controls.Add(Me.grpTabBasic)
        Me.Controls.Add(Me.eshDetail)
        Me.Controls.Add(Me.grpTabDetail)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmREG011"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "見積書作成"
        CType(Me.inuDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoSalesCostRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuSalesCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedCustCharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoSrcKindDivision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpParent.ResumeLayout(False)
        Me.grpParent.PerformLayout()
        CType(Me.idaParReserveDt1Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaParReserveDt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedFormalNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedBrandNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedCustCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoCustHonorific, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTabDetail.ResumeLayout(False)
        Me.grpTabDetail.PerformLayout()
        CType(Me.eshDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTabButton.ResumeLayout(False)
        CType(Me.iedEstNo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedEstNo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoKindDivision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoDeliveryPlace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTabBasic.ResumeLayout(False)
        Me.grpTabBasic.PerformLayout()
        CType(Me.icoKind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoSubtitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaValidDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaEstDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedEstMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedStaffCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoCondMemo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
