Partial Class frmINP001
    Inherits PelreFen.frmBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmINP001))
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.treItemList = New System.Windows.Forms.TreeView
        Me.icoGroupNm = New ISJ.Win.Controls.ComboEx
        Me.btnGroupNm = New System.Windows.Forms.Button
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.imaDetail5Value = New ISJ.Win.Controls.MaskEx
        Me.imaDetail4Value = New ISJ.Win.Controls.MaskEx
        Me.imaDetail3Value = New ISJ.Win.Controls.MaskEx
        Me.imaDetail2Value = New ISJ.Win.Controls.MaskEx
        Me.imaDetail1Value = New ISJ.Win.Controls.MaskEx
        Me.lblQuantityUnit = New ISJ.Win.Controls.LabelEx
        Me.inuUnitCost = New ISJ.Win.Controls.NumberEx
        Me.lblUnitCost = New ISJ.Win.Controls.LabelEx
        Me.lblUnitPrice = New ISJ.Win.Controls.LabelEx
        Me.inuUnitPrice = New ISJ.Win.Controls.NumberEx
        Me.inuQuantityValue = New ISJ.Win.Controls.NumberEx
        Me.lblDetail3Title = New ISJ.Win.Controls.LabelEx
        Me.lblDetail5Title = New ISJ.Win.Controls.LabelEx
        Me.lblDetail4Title = New ISJ.Win.Controls.LabelEx
        Me.lblDetail2Title = New ISJ.Win.Controls.LabelEx
        Me.lblDetail1Title = New ISJ.Win.Controls.LabelEx
        Me.lblQuantityTitle = New ISJ.Win.Controls.LabelEx
        Me.inuDetail5Value = New ISJ.Win.Controls.NumberEx
        Me.inuDetail4Value = New ISJ.Win.Controls.NumberEx
        Me.inuDetail3Value = New ISJ.Win.Controls.NumberEx
        Me.inuDetail2Value = New ISJ.Win.Controls.NumberEx
        Me.inuDetail1Value = New ISJ.Win.Controls.NumberEx
        Me.iedDetail4Value = New ISJ.Win.Controls.EditEx
        Me.icoDetail4Value = New ISJ.Win.Controls.ComboEx
        Me.iedDetail5Value = New ISJ.Win.Controls.EditEx
        Me.icoDetail5Value = New ISJ.Win.Controls.ComboEx
        Me.iedDetail3Value = New ISJ.Win.Controls.EditEx
        Me.icoDetail3Value = New ISJ.Win.Controls.ComboEx
        Me.iedDetail2Value = New ISJ.Win.Controls.EditEx
        Me.icoDetail2Value = New ISJ.Win.Controls.ComboEx
        Me.iedDetail1Value = New ISJ.Win.Controls.EditEx
        Me.icoDetail1Value = New ISJ.Win.Controls.ComboEx
        Me.lblGroupNm = New ISJ.Win.Controls.LabelEx
        Me.grpSub = New System.Windows.Forms.GroupBox
        Me.lblDetailMemo = New ISJ.Win.Controls.LabelEx
        Me.iedDetailMemo = New ISJ.Win.Controls.EditEx
        Me.lblTaxFlg = New ISJ.Win.Controls.LabelEx
        Me.chkTaxFlg = New ISJ.Win.Controls.CheckBoxEx
        Me.lblSalesCostFlg = New ISJ.Win.Controls.LabelEx
        Me.chkSalesCostFlg = New ISJ.Win.Controls.CheckBoxEx
        Me.lblItemsCd = New ISJ.Win.Controls.LabelEx
        Me.iedItemsCd = New ISJ.Win.Controls.EditEx
        Me.lblItemsNm = New ISJ.Win.Controls.LabelEx
        Me.pnlRunButton.SuspendLayout()
        CType(Me.icoGroupNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetail.SuspendLayout()
        CType(Me.imaDetail5Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imaDetail4Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imaDetail3Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imaDetail2Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imaDetail1Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuUnitCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuQuantityValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuDetail5Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuDetail4Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuDetail3Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuDetail2Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inuDetail1Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedDetail4Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoDetail4Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedDetail5Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoDetail5Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedDetail3Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoDetail3Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedDetail2Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoDetail2Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedDetail1Value, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoDetail1Value, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSub.SuspendLayout()
        CType(Me.iedDetailMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedItemsCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnClear)
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 441)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(783, 24)
        Me.pnlRunButton.TabIndex = 6
        Me.pnlRunButton.Tag = "3"
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.Location = New System.Drawing.Point(703, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 5
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "戻　る"
        Me.btnBack.UseVisualStyleBackColor = False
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
        Me.btnClear.TabIndex = 3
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
        Me.btnOk.Location = New System.Drawing.Point(623, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'treItemList
        '
        Me.treItemList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treItemList.HideSelection = False
        Me.treItemList.Location = New System.Drawing.Point(8, 40)
        Me.treItemList.Name = "treItemList"
        Me.treItemList.Size = New System.Drawing.Size(368, 296)
        Me.treItemList.TabIndex = 3
        Me.treItemList.TabStop = False
        '
        'icoGroupNm
        '
        Me.icoGroupNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoGroupNm.IntegralHeight = False
        Me.icoGroupNm.LengthAsByte = False
        Me.icoGroupNm.Location = New System.Drawing.Point(152, 32)
        Me.icoGroupNm.MaxLength = 0
        Me.icoGroupNm.Name = "icoGroupNm"
        Me.icoGroupNm.Size = New System.Drawing.Size(152, 20)
        Me.icoGroupNm.TabIndex = 1
        Me.icoGroupNm.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoGroupNm.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoGroupNm.Value = ""
        '
        'btnGroupNm
        '
        Me.btnGroupNm.BackColor = System.Drawing.Color.Green
        Me.btnGroupNm.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnGroupNm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnGroupNm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGroupNm.ForeColor = System.Drawing.Color.White
        Me.btnGroupNm.Location = New System.Drawing.Point(19, 30)
        Me.btnGroupNm.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGroupNm.Name = "btnGroupNm"
        Me.btnGroupNm.Size = New System.Drawing.Size(88, 24)
        Me.btnGroupNm.TabIndex = 0
        Me.btnGroupNm.Tag = "1"
        Me.btnGroupNm.Text = "グループ名"
        Me.btnGroupNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupNm.UseVisualStyleBackColor = False
        '
        'grpDetail
        '
        Me.grpDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDetail.Controls.Add(Me.imaDetail5Value)
        Me.grpDetail.Controls.Add(Me.imaDetail4Value)
        Me.grpDetail.Controls.Add(Me.imaDetail3Value)
        Me.grpDetail.Controls.Add(Me.imaDetail2Value)
        Me.grpDetail.Controls.Add(Me.imaDetail1Value)
        Me.grpDetail.Controls.Add(Me.lblQuantityUnit)
        Me.grpDetail.Controls.Add(Me.icoGroupNm)
        Me.grpDetail.Controls.Add(Me.inuUnitCost)
        Me.grpDetail.Controls.Add(Me.lblUnitCost)
        Me.grpDetail.Controls.Add(Me.lblUnitPrice)
        Me.grpDetail.Controls.Add(Me.inuUnitPrice)
        Me.grpDetail.Controls.Add(Me.inuQuantityValue)
        Me.grpDetail.Controls.Add(Me.lblDetail3Title)
        Me.grpDetail.Controls.Add(Me.lblDetail5Title)
        Me.grpDetail.Controls.Add(Me.lblDetail4Title)
        Me.grpDetail.Controls.Add(Me.lblDetail2Title)
        Me.grpDetail.Controls.Add(Me.lblDetail1Title)
        Me.grpDetail.Controls.Add(Me.lblQuantityTitle)
        Me.grpDetail.Controls.Add(Me.inuDetail5Value)
        Me.grpDetail.Controls.Add(Me.inuDetail4Value)
        Me.grpDetail.Controls.Add(Me.inuDetail3Value)
        Me.grpDetail.Controls.Add(Me.inuDetail2Value)
        Me.grpDetail.Controls.Add(Me.inuDetail1Value)
        Me.grpDetail.Controls.Add(Me.iedDetail4Value)
        Me.grpDetail.Controls.Add(Me.icoDetail4Value)
        Me.grpDetail.Controls.Add(Me.iedDetail5Value)
        Me.grpDetail.Controls.Add(Me.icoDetail5Value)
        Me.grpDetail.Controls.Add(Me.iedDetail3Value)
        Me.grpDetail.Controls.Add(Me.icoDetail3Value)
        Me.grpDetail.Controls.Add(Me.iedDetail2Value)
        Me.grpDetail.Controls.Add(Me.icoDetail2Value)
        Me.grpDetail.Controls.Add(Me.iedDetail1Value)
        Me.grpDetail.Controls.Add(Me.icoDetail1Value)
        Me.grpDetail.Controls.Add(Me.btnGroupNm)
        Me.grpDetail.Controls.Add(Me.lblGroupNm)
        Me.grpDetail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpDetail.Location = New System.Drawing.Point(384, 32)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(384, 304)
        Me.grpDetail.TabIndex = 4
        Me.grpDetail.TabStop = False
        '
        'imaDetail5Value
        '
        Me.imaDetail5Value.Format = New GrapeCity.Win.Input.MaskFormat("\(\D{2}\C/\D{2}\C\)×\D{2}台", "", "")
        Me.imaDetail5Value.HighlightText = GrapeCity.Win.Input.HighlightText.Field
        Me.imaDetail5Value.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imaDetail5Value.Location = New System.Drawing.Point(152, 192)
        Me.imaDetail5Value.Name = "imaDetail5Value"
        Me.imaDetail5Value.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.imaDetail5Value.Size = New System.Drawing.Size(192, 20)
        Me.imaDetail5Value.TabAction = GrapeCity.Win.Input.TabAction.Field
        Me.imaDetail5Value.TabIndex = 23
        Me.imaDetail5Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.imaDetail5Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.imaDetail5Value.Value = ""
        '
        'imaDetail4Value
        '
        Me.imaDetail4Value.Format = New GrapeCity.Win.Input.MaskFormat("\(\D{2}\C/\D{2}\C\)×\D{2}台", "", "")
        Me.imaDetail4Value.HighlightText = GrapeCity.Win.Input.HighlightText.Field
        Me.imaDetail4Value.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imaDetail4Value.Location = New System.Drawing.Point(152, 168)
        Me.imaDetail4Value.Name = "imaDetail4Value"
        Me.imaDetail4Value.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.imaDetail4Value.Size = New System.Drawing.Size(192, 20)
        Me.imaDetail4Value.TabAction = GrapeCity.Win.Input.TabAction.Field
        Me.imaDetail4Value.TabIndex = 19
        Me.imaDetail4Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.imaDetail4Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.imaDetail4Value.Value = ""
        '
        'imaDetail3Value
        '
        Me.imaDetail3Value.Format = New GrapeCity.Win.Input.MaskFormat("\(\D{2}\C/\D{2}\C\)×\D{2}台", "", "")
        Me.imaDetail3Value.HighlightText = GrapeCity.Win.Input.HighlightText.Field
        Me.imaDetail3Value.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imaDetail3Value.Location = New System.Drawing.Point(152, 144)
        Me.imaDetail3Value.Name = "imaDetail3Value"
        Me.imaDetail3Value.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.imaDetail3Value.Size = New System.Drawing.Size(192, 20)
        Me.imaDetail3Value.TabAction = GrapeCity.Win.Input.TabAction.Field
        Me.imaDetail3Value.TabIndex = 15
        Me.imaDetail3Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.imaDetail3Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.imaDetail3Value.Value = ""
        '
        'imaDetail2Value
        '
        Me.imaDetail2Value.Format = New GrapeCity.Win.Input.MaskFormat("\(\D{2}\C/\D{2}\C\)×\D{2}台", "", "")
        Me.imaDetail2Value.HighlightText = GrapeCity.Win.Input.HighlightText.Field
        Me.imaDetail2Value.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imaDetail2Value.Location = New System.Drawing.Point(152, 120)
        Me.imaDetail2Value.Name = "imaDetail2Value"
        Me.imaDetail2Value.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.imaDetail2Value.Size = New System.Drawing.Size(192, 20)
        Me.imaDetail2Value.TabAction = GrapeCity.Win.Input.TabAction.Field
        Me.imaDetail2Value.TabIndex = 11
        Me.imaDetail2Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.imaDetail2Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.imaDetail2Value.Value = ""
        '
        'imaDetail1Value
        '
        Me.imaDetail1Value.Format = New GrapeCity.Win.Input.MaskFormat("\(\D{2}\C/\D{2}\C\)×\D{2}台", "", "")
        Me.imaDetail1Value.HighlightText = GrapeCity.Win.Input.HighlightText.Field
        Me.imaDetail1Value.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imaDetail1Value.Location = New System.Drawing.Point(152, 96)
        Me.imaDetail1Value.Name = "imaDetail1Value"
        Me.imaDetail1Value.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.imaDetail1Value.Size = New System.Drawing.Size(192, 20)
        Me.imaDetail1Value.TabAction = GrapeCity.Win.Input.TabAction.Field
        Me.imaDetail1Value.TabIndex = 7
        Me.imaDetail1Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.imaDetail1Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.imaDetail1Value.Value = ""
        '
        'lblQuantityUnit
        '
        Me.lblQuantityUnit.AutoSize = True
        Me.lblQuantityUnit.Location = New System.Drawing.Point(260, 76)
        Me.lblQuantityUnit.Name = "lblQuantityUnit"
        Me.lblQuantityUnit.Size = New System.Drawing.Size(29, 12)
        Me.lblQuantityUnit.TabIndex = 4
        Me.lblQuantityUnit.Tag = "QUANTITY_UNIT"
        Me.lblQuantityUnit.Text = "ＮＮ"
        Me.lblQuantityUnit.UseMnemonic = False
        '
        'inuUnitCost
        '
        Me.inuUnitCost.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0.000", "", "", "-", "", "", "")
        Me.inuUnitCost.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuUnitCost.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0.000", "", "", "-", "", "", "")
        Me.inuUnitCost.HighlightText = True
        Me.inuUnitCost.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuUnitCost.Location = New System.Drawing.Point(152, 264)
        Me.inuUnitCost.MaxValue = New Decimal(New Integer() {-727379969, 232, 0, 196608})
        Me.inuUnitCost.MinValue = New Decimal(New Integer() {-727379969, 232, 0, -2147287040})
        Me.inuUnitCost.Name = "inuUnitCost"
        Me.inuUnitCost.Size = New System.Drawing.Size(104, 20)
        Me.inuUnitCost.TabIndex = 31
        Me.inuUnitCost.Tag = ""
        Me.inuUnitCost.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuUnitCost.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuUnitCost.Value = New Decimal(New Integer() {-727379969, 232, 0, -2147287040})
        '
        'lblUnitCost
        '
        Me.lblUnitCost.AutoSize = True
        Me.lblUnitCost.Location = New System.Drawing.Point(96, 268)
        Me.lblUnitCost.Name = "lblUnitCost"
        Me.lblUnitCost.Size = New System.Drawing.Size(53, 12)
        Me.lblUnitCost.TabIndex = 30
        Me.lblUnitCost.Tag = ""
        Me.lblUnitCost.Text = "原価単価"
        Me.lblUnitCost.UseMnemonic = False
        '
        'lblUnitPrice
        '
        Me.lblUnitPrice.AutoSize = True
        Me.lblUnitPrice.Location = New System.Drawing.Point(96, 236)
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Size = New System.Drawing.Size(53, 12)
        Me.lblUnitPrice.TabIndex = 27
        Me.lblUnitPrice.Tag = ""
        Me.lblUnitPrice.Text = "売価単価"
        Me.lblUnitPrice.UseMnemonic = False
        '
        'inuUnitPrice
        '
        Me.inuUnitPrice.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0.000", "", "", "-", "", "", "")
        Me.inuUnitPrice.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuUnitPrice.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0.000", "", "", "-", "", "", "")
        Me.inuUnitPrice.HighlightText = True
        Me.inuUnitPrice.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuUnitPrice.Location = New System.Drawing.Point(152, 232)
        Me.inuUnitPrice.MaxValue = New Decimal(New Integer() {-727379969, 232, 0, 196608})
        Me.inuUnitPrice.MinValue = New Decimal(New Integer() {-727379969, 232, 0, -2147287040})
        Me.inuUnitPrice.Name = "inuUnitPrice"
        Me.inuUnitPrice.Size = New System.Drawing.Size(104, 20)
        Me.inuUnitPrice.TabIndex = 28
        Me.inuUnitPrice.Tag = ""
        Me.inuUnitPrice.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuUnitPrice.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuUnitPrice.Value = New Decimal(New Integer() {-727379969, 232, 0, -2147287040})
        '
        'inuQuantityValue
        '
        Me.inuQuantityValue.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuQuantityValue.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuQuantityValue.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuQuantityValue.HighlightText = True
        Me.inuQuantityValue.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuQuantityValue.Location = New System.Drawing.Point(152, 72)
        Me.inuQuantityValue.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.inuQuantityValue.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.inuQuantityValue.Name = "inuQuantityValue"
        Me.inuQuantityValue.Size = New System.Drawing.Size(104, 20)
        Me.inuQuantityValue.TabIndex = 3
        Me.inuQuantityValue.Tag = ""
        Me.inuQuantityValue.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuQuantityValue.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuQuantityValue.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'lblDetail3Title
        '
        Me.lblDetail3Title.AutoSize = True
        Me.lblDetail3Title.Location = New System.Drawing.Point(24, 148)
        Me.lblDetail3Title.Name = "lblDetail3Title"
        Me.lblDetail3Title.Size = New System.Drawing.Size(125, 12)
        Me.lblDetail3Title.TabIndex = 13
        Me.lblDetail3Title.Tag = "DETAIL3_TITLE"
        Me.lblDetail3Title.Text = "品目詳細３ータイトル"
        Me.lblDetail3Title.UseMnemonic = False
        '
        'lblDetail5Title
        '
        Me.lblDetail5Title.AutoSize = True
        Me.lblDetail5Title.Location = New System.Drawing.Point(24, 196)
        Me.lblDetail5Title.Name = "lblDetail5Title"
        Me.lblDetail5Title.Size = New System.Drawing.Size(125, 12)
        Me.lblDetail5Title.TabIndex = 21
        Me.lblDetail5Title.Tag = "DETAIL5_TITLE"
        Me.lblDetail5Title.Text = "品目詳細５ータイトル"
        Me.lblDetail5Title.UseMnemonic = False
        '
        'lblDetail4Title
        '
        Me.lblDetail4Title.AutoSize = True
        Me.lblDetail4Title.Location = New System.Drawing.Point(24, 172)
        Me.lblDetail4Title.Name = "lblDetail4Title"
        Me.lblDetail4Title.Size = New System.Drawing.Size(125, 12)
        Me.lblDetail4Title.TabIndex = 17
        Me.lblDetail4Title.Tag = "DETAIL4_TITLE"
        Me.lblDetail4Title.Text = "品目詳細４ータイトル"
        Me.lblDetail4Title.UseMnemonic = False
        '
        'lblDetail2Title
        '
        Me.lblDetail2Title.AutoSize = True
        Me.lblDetail2Title.Location = New System.Drawing.Point(24, 124)
        Me.lblDetail2Title.Name = "lblDetail2Title"
        Me.lblDetail2Title.Size = New System.Drawing.Size(125, 12)
        Me.lblDetail2Title.TabIndex = 9
        Me.lblDetail2Title.Tag = "DETAIL2_TITLE"
        Me.lblDetail2Title.Text = "品目詳細２ータイトル"
        Me.lblDetail2Title.UseMnemonic = False
        '
        'lblDetail1Title
        '
        Me.lblDetail1Title.AutoSize = True
        Me.lblDetail1Title.Location = New System.Drawing.Point(24, 100)
        Me.lblDetail1Title.Name = "lblDetail1Title"
        Me.lblDetail1Title.Size = New System.Drawing.Size(125, 12)
        Me.lblDetail1Title.TabIndex = 5
        Me.lblDetail1Title.Tag = "DETAIL1_TITLE"
        Me.lblDetail1Title.Text = "品目詳細１ータイトル"
        Me.lblDetail1Title.UseMnemonic = False
        '
        'lblQuantityTitle
        '
        Me.lblQuantityTitle.AutoSize = True
        Me.lblQuantityTitle.Location = New System.Drawing.Point(24, 76)
        Me.lblQuantityTitle.Name = "lblQuantityTitle"
        Me.lblQuantityTitle.Size = New System.Drawing.Size(125, 12)
        Me.lblQuantityTitle.TabIndex = 2
        Me.lblQuantityTitle.Tag = "QUANTITY_TITLE"
        Me.lblQuantityTitle.Text = "数量タイトル--------"
        Me.lblQuantityTitle.UseMnemonic = False
        '
        'inuDetail5Value
        '
        Me.inuDetail5Value.ClearAction = GrapeCity.Win.Input.ClearAction.Reset
        Me.inuDetail5Value.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail5Value.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuDetail5Value.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail5Value.HighlightText = True
        Me.inuDetail5Value.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuDetail5Value.Location = New System.Drawing.Point(152, 192)
        Me.inuDetail5Value.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.inuDetail5Value.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.inuDetail5Value.Name = "inuDetail5Value"
        Me.inuDetail5Value.Size = New System.Drawing.Size(104, 20)
        Me.inuDetail5Value.TabIndex = 24
        Me.inuDetail5Value.Tag = ""
        Me.inuDetail5Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuDetail5Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuDetail5Value.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'inuDetail4Value
        '
        Me.inuDetail4Value.ClearAction = GrapeCity.Win.Input.ClearAction.Reset
        Me.inuDetail4Value.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail4Value.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuDetail4Value.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail4Value.HighlightText = True
        Me.inuDetail4Value.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuDetail4Value.Location = New System.Drawing.Point(152, 168)
        Me.inuDetail4Value.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.inuDetail4Value.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.inuDetail4Value.Name = "inuDetail4Value"
        Me.inuDetail4Value.Size = New System.Drawing.Size(104, 20)
        Me.inuDetail4Value.TabIndex = 20
        Me.inuDetail4Value.Tag = ""
        Me.inuDetail4Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuDetail4Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuDetail4Value.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'inuDetail3Value
        '
        Me.inuDetail3Value.ClearAction = GrapeCity.Win.Input.ClearAction.Reset
        Me.inuDetail3Value.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail3Value.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuDetail3Value.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail3Value.HighlightText = True
        Me.inuDetail3Value.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuDetail3Value.Location = New System.Drawing.Point(152, 144)
        Me.inuDetail3Value.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.inuDetail3Value.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.inuDetail3Value.Name = "inuDetail3Value"
        Me.inuDetail3Value.Size = New System.Drawing.Size(104, 20)
        Me.inuDetail3Value.TabIndex = 16
        Me.inuDetail3Value.Tag = ""
        Me.inuDetail3Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuDetail3Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuDetail3Value.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'inuDetail2Value
        '
        Me.inuDetail2Value.ClearAction = GrapeCity.Win.Input.ClearAction.Reset
        Me.inuDetail2Value.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail2Value.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuDetail2Value.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail2Value.HighlightText = True
        Me.inuDetail2Value.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuDetail2Value.Location = New System.Drawing.Point(152, 120)
        Me.inuDetail2Value.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.inuDetail2Value.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.inuDetail2Value.Name = "inuDetail2Value"
        Me.inuDetail2Value.Size = New System.Drawing.Size(104, 20)
        Me.inuDetail2Value.TabIndex = 12
        Me.inuDetail2Value.Tag = ""
        Me.inuDetail2Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuDetail2Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuDetail2Value.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'inuDetail1Value
        '
        Me.inuDetail1Value.ClearAction = GrapeCity.Win.Input.ClearAction.Reset
        Me.inuDetail1Value.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail1Value.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.inuDetail1Value.Format = New GrapeCity.Win.Input.NumberFormat("###,###,##0", "", "", "-", "", "", "")
        Me.inuDetail1Value.HighlightText = True
        Me.inuDetail1Value.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.inuDetail1Value.Location = New System.Drawing.Point(152, 96)
        Me.inuDetail1Value.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.inuDetail1Value.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.inuDetail1Value.Name = "inuDetail1Value"
        Me.inuDetail1Value.Size = New System.Drawing.Size(104, 20)
        Me.inuDetail1Value.TabIndex = 8
        Me.inuDetail1Value.Tag = ""
        Me.inuDetail1Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.inuDetail1Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.inuDetail1Value.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'iedDetail4Value
        '
        Me.iedDetail4Value.AutoPad = False
        Me.iedDetail4Value.HighlightText = True
        Me.iedDetail4Value.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedDetail4Value.LengthAsByte = True
        Me.iedDetail4Value.Location = New System.Drawing.Point(152, 168)
        Me.iedDetail4Value.MaxLength = 30
        Me.iedDetail4Value.Name = "iedDetail4Value"
        Me.iedDetail4Value.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedDetail4Value.Size = New System.Drawing.Size(192, 20)
        Me.iedDetail4Value.TabIndex = 18
        Me.iedDetail4Value.Tag = ""
        Me.iedDetail4Value.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedDetail4Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedDetail4Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'icoDetail4Value
        '
        Me.icoDetail4Value.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoDetail4Value.IntegralHeight = False
        Me.icoDetail4Value.LengthAsByte = True
        Me.icoDetail4Value.Location = New System.Drawing.Point(152, 168)
        Me.icoDetail4Value.MaxLength = 0
        Me.icoDetail4Value.Name = "icoDetail4Value"
        Me.icoDetail4Value.Size = New System.Drawing.Size(208, 20)
        Me.icoDetail4Value.TabIndex = 19
        Me.icoDetail4Value.Tag = ""
        Me.icoDetail4Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoDetail4Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoDetail4Value.Value = ""
        '
        'iedDetail5Value
        '
        Me.iedDetail5Value.AutoPad = False
        Me.iedDetail5Value.HighlightText = True
        Me.iedDetail5Value.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedDetail5Value.LengthAsByte = True
        Me.iedDetail5Value.Location = New System.Drawing.Point(152, 192)
        Me.iedDetail5Value.MaxLength = 30
        Me.iedDetail5Value.Name = "iedDetail5Value"
        Me.iedDetail5Value.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedDetail5Value.Size = New System.Drawing.Size(192, 20)
        Me.iedDetail5Value.TabIndex = 22
        Me.iedDetail5Value.Tag = ""
        Me.iedDetail5Value.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedDetail5Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedDetail5Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'icoDetail5Value
        '
        Me.icoDetail5Value.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoDetail5Value.IntegralHeight = False
        Me.icoDetail5Value.LengthAsByte = True
        Me.icoDetail5Value.Location = New System.Drawing.Point(152, 192)
        Me.icoDetail5Value.MaxLength = 0
        Me.icoDetail5Value.Name = "icoDetail5Value"
        Me.icoDetail5Value.Size = New System.Drawing.Size(208, 20)
        Me.icoDetail5Value.TabIndex = 23
        Me.icoDetail5Value.Tag = ""
        Me.icoDetail5Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoDetail5Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoDetail5Value.Value = ""
        '
        'iedDetail3Value
        '
        Me.iedDetail3Value.AutoPad = False
        Me.iedDetail3Value.HighlightText = True
        Me.iedDetail3Value.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedDetail3Value.LengthAsByte = True
        Me.iedDetail3Value.Location = New System.Drawing.Point(152, 144)
        Me.iedDetail3Value.MaxLength = 30
        Me.iedDetail3Value.Name = "iedDetail3Value"
        Me.iedDetail3Value.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedDetail3Value.Size = New System.Drawing.Size(192, 20)
        Me.iedDetail3Value.TabIndex = 14
        Me.iedDetail3Value.Tag = ""
        Me.iedDetail3Value.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedDetail3Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedDetail3Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'icoDetail3Value
        '
        Me.icoDetail3Value.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoDetail3Value.IntegralHeight = False
        Me.icoDetail3Value.LengthAsByte = True
        Me.icoDetail3Value.Location = New System.Drawing.Point(152, 144)
        Me.icoDetail3Value.MaxLength = 0
        Me.icoDetail3Value.Name = "icoDetail3Value"
        Me.icoDetail3Value.Size = New System.Drawing.Size(208, 20)
        Me.icoDetail3Value.TabIndex = 15
        Me.icoDetail3Value.Tag = ""
        Me.icoDetail3Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoDetail3Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoDetail3Value.Value = ""
        '
        'iedDetail2Value
        '
        Me.iedDetail2Value.AutoPad = False
        Me.iedDetail2Value.HighlightText = True
        Me.iedDetail2Value.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedDetail2Value.LengthAsByte = True
        Me.iedDetail2Value.Location = New System.Drawing.Point(152, 120)
        Me.iedDetail2Value.MaxLength = 30
        Me.iedDetail2Value.Name = "iedDetail2Value"
        Me.iedDetail2Value.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedDetail2Value.Size = New System.Drawing.Size(192, 20)
        Me.iedDetail2Value.TabIndex = 10
        Me.iedDetail2Value.Tag = ""
        Me.iedDetail2Value.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedDetail2Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedDetail2Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'icoDetail2Value
        '
        Me.icoDetail2Value.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoDetail2Value.IntegralHeight = False
        Me.icoDetail2Value.LengthAsByte = True
        Me.icoDetail2Value.Location = New System.Drawing.Point(152, 120)
        Me.icoDetail2Value.MaxLength = 0
        Me.icoDetail2Value.Name = "icoDetail2Value"
        Me.icoDetail2Value.Size = New System.Drawing.Size(208, 20)
        Me.icoDetail2Value.TabIndex = 11
        Me.icoDetail2Value.Tag = ""
        Me.icoDetail2Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoDetail2Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoDetail2Value.Value = ""
        '
        'iedDetail1Value
        '
        Me.iedDetail1Value.AutoPad = False
        Me.iedDetail1Value.HighlightText = True
        Me.iedDetail1Value.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedDetail1Value.LengthAsByte = True
        Me.iedDetail1Value.Location = New System.Drawing.Point(152, 96)
        Me.iedDetail1Value.MaxLength = 30
        Me.iedDetail1Value.Name = "iedDetail1Value"
        Me.iedDetail1Value.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedDetail1Value.Size = New System.Drawing.Size(192, 20)
        Me.iedDetail1Value.TabIndex = 6
        Me.iedDetail1Value.Tag = ""
        Me.iedDetail1Value.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.iedDetail1Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedDetail1Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'icoDetail1Value
        '
        Me.icoDetail1Value.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoDetail1Value.IntegralHeight = False
        Me.icoDetail1Value.LengthAsByte = True
        Me.icoDetail1Value.Location = New System.Drawing.Point(152, 96)
        Me.icoDetail1Value.MaxLength = 0
        Me.icoDetail1Value.Name = "icoDetail1Value"
        Me.icoDetail1Value.Size = New System.Drawing.Size(208, 20)
        Me.icoDetail1Value.TabIndex = 7
        Me.icoDetail1Value.Tag = ""
        Me.icoDetail1Value.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoDetail1Value.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoDetail1Value.Value = ""
        '
        'lblGroupNm
        '
        Me.lblGroupNm.AutoSize = True
        Me.lblGroupNm.BackColor = System.Drawing.Color.Transparent
        Me.lblGroupNm.Location = New System.Drawing.Point(24, 36)
        Me.lblGroupNm.Name = "lblGroupNm"
        Me.lblGroupNm.Size = New System.Drawing.Size(65, 12)
        Me.lblGroupNm.TabIndex = 0
        Me.lblGroupNm.Tag = ""
        Me.lblGroupNm.Text = "グループ名"
        Me.lblGroupNm.UseMnemonic = False
        '
        'grpSub
        '
        Me.grpSub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSub.Controls.Add(Me.lblDetailMemo)
        Me.grpSub.Controls.Add(Me.iedDetailMemo)
        Me.grpSub.Controls.Add(Me.lblTaxFlg)
        Me.grpSub.Controls.Add(Me.chkTaxFlg)
        Me.grpSub.Controls.Add(Me.lblSalesCostFlg)
        Me.grpSub.Controls.Add(Me.chkSalesCostFlg)
        Me.grpSub.Location = New System.Drawing.Point(8, 336)
        Me.grpSub.Name = "grpSub"
        Me.grpSub.Size = New System.Drawing.Size(760, 96)
        Me.grpSub.TabIndex = 5
        Me.grpSub.TabStop = False
        '
        'lblDetailMemo
        '
        Me.lblDetailMemo.AutoSize = True
        Me.lblDetailMemo.Location = New System.Drawing.Point(24, 60)
        Me.lblDetailMemo.Name = "lblDetailMemo"
        Me.lblDetailMemo.Size = New System.Drawing.Size(29, 12)
        Me.lblDetailMemo.TabIndex = 11
        Me.lblDetailMemo.Text = "備考"
        Me.lblDetailMemo.UseMnemonic = False
        '
        'iedDetailMemo
        '
        Me.iedDetailMemo.AutoPad = False
        Me.iedDetailMemo.HighlightText = True
        Me.iedDetailMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedDetailMemo.LengthAsByte = True
        Me.iedDetailMemo.Location = New System.Drawing.Point(64, 56)
        Me.iedDetailMemo.MaxLength = 100
        Me.iedDetailMemo.Name = "iedDetailMemo"
        Me.iedDetailMemo.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedDetailMemo.Size = New System.Drawing.Size(616, 20)
        Me.iedDetailMemo.TabIndex = 12
        Me.iedDetailMemo.Text = "ああああああああああああああああああああああああああああああああああああああああああああああああああ"
        Me.iedDetailMemo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedDetailMemo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblTaxFlg
        '
        Me.lblTaxFlg.AutoSize = True
        Me.lblTaxFlg.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxFlg.Location = New System.Drawing.Point(160, 24)
        Me.lblTaxFlg.Name = "lblTaxFlg"
        Me.lblTaxFlg.Size = New System.Drawing.Size(65, 12)
        Me.lblTaxFlg.TabIndex = 4
        Me.lblTaxFlg.Tag = ""
        Me.lblTaxFlg.Text = "消費税課税"
        Me.lblTaxFlg.UseMnemonic = False
        '
        'chkTaxFlg
        '
        Me.chkTaxFlg.AutoSize = True
        Me.chkTaxFlg.Location = New System.Drawing.Point(144, 23)
        Me.chkTaxFlg.Modified = False
        Me.chkTaxFlg.Name = "chkTaxFlg"
        Me.chkTaxFlg.Size = New System.Drawing.Size(84, 16)
        Me.chkTaxFlg.TabIndex = 4
        Me.chkTaxFlg.Text = "消費税課税"
        Me.chkTaxFlg.UseVisualStyleBackColor = True
        '
        'lblSalesCostFlg
        '
        Me.lblSalesCostFlg.AutoSize = True
        Me.lblSalesCostFlg.BackColor = System.Drawing.Color.Transparent
        Me.lblSalesCostFlg.Location = New System.Drawing.Point(40, 24)
        Me.lblSalesCostFlg.Name = "lblSalesCostFlg"
        Me.lblSalesCostFlg.Size = New System.Drawing.Size(77, 12)
        Me.lblSalesCostFlg.TabIndex = 3
        Me.lblSalesCostFlg.Tag = ""
        Me.lblSalesCostFlg.Text = "営業経費対象"
        Me.lblSalesCostFlg.UseMnemonic = False
        '
        'chkSalesCostFlg
        '
        Me.chkSalesCostFlg.AutoSize = True
        Me.chkSalesCostFlg.Location = New System.Drawing.Point(24, 23)
        Me.chkSalesCostFlg.Modified = False
        Me.chkSalesCostFlg.Name = "chkSalesCostFlg"
        Me.chkSalesCostFlg.Size = New System.Drawing.Size(96, 16)
        Me.chkSalesCostFlg.TabIndex = 3
        Me.chkSalesCostFlg.Text = "営業経費対象"
        Me.chkSalesCostFlg.UseVisualStyleBackColor = True
        '
        'lblItemsCd
        '
        Me.lblItemsCd.AutoSize = True
        Me.lblItemsCd.Location = New System.Drawing.Point(16, 12)
        Me.lblItemsCd.Name = "lblItemsCd"
        Me.lblItemsCd.Size = New System.Drawing.Size(29, 12)
        Me.lblItemsCd.TabIndex = 0
        Me.lblItemsCd.Text = "品目"
        Me.lblItemsCd.UseMnemonic = False
        '
        'iedItemsCd
        '
        Me.iedItemsCd.AutoPad = False
        Me.iedItemsCd.HighlightText = True
        Me.iedItemsCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedItemsCd.LengthAsByte = True
        Me.iedItemsCd.Location = New System.Drawing.Point(56, 8)
        Me.iedItemsCd.MaxLength = 15
        Me.iedItemsCd.Name = "iedItemsCd"
        Me.iedItemsCd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedItemsCd.Size = New System.Drawing.Size(72, 20)
        Me.iedItemsCd.TabIndex = 1
        Me.iedItemsCd.Tag = "ITEMS_CD"
        Me.iedItemsCd.Text = "123456789012345"
        Me.iedItemsCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedItemsCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblItemsNm
        '
        Me.lblItemsNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblItemsNm.Location = New System.Drawing.Point(136, 8)
        Me.lblItemsNm.Name = "lblItemsNm"
        Me.lblItemsNm.Size = New System.Drawing.Size(456, 20)
        Me.lblItemsNm.TabIndex = 2
        Me.lblItemsNm.Tag = "ITEMS_CD"
        Me.lblItemsNm.Text = "ＮＮＮＮＮＮＮＮＮＮ　ＮＮＮＮＮＮＮＮＮＮ　ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.lblItemsNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblItemsNm.UseMnemonic = False
        '
        'frmINP001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(777, 465)
        Me.Controls.Add(Me.lblItemsCd)
        Me.Controls.Add(Me.iedItemsCd)
        Me.Controls.Add(Me.lblItemsNm)
        Me.Controls.Add(Me.grpDetail)
        Me.Controls.Add(Me.treItemList)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.grpSub)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmINP001"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "品目入力"
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.icoGroupNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetail.ResumeLayout(False)
        Me.grpDetail.PerformLayout()
        CType(Me.imaDetail5Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imaDetail4Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imaDetail3Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imaDetail2Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imaDetail1Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuUnitCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuUnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuQuantityValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuDetail5Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuDetail4Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuDetail3Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuDetail2Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inuDetail1Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedDetail4Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoDetail4Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedDetail5Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoDetail5Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedDetail3Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoDetail3Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedDetail2Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoDetail2Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedDetail1Value, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoDetail1Value, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSub.ResumeLayout(False)
        Me.grpSub.PerformLayout()
        CType(Me.iedDetailMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedItemsCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
