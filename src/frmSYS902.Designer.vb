<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSYS902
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSYS902))
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.grpMaster = New System.Windows.Forms.GroupBox
        Me.btnMstAllCancel = New System.Windows.Forms.Button
        Me.btnMstAllSelect = New System.Windows.Forms.Button
        Me.chkBmt111 = New System.Windows.Forms.CheckBox
        Me.chkBmt024 = New System.Windows.Forms.CheckBox
        Me.chkBmt023 = New System.Windows.Forms.CheckBox
        Me.chkBmt022 = New System.Windows.Forms.CheckBox
        Me.chkBmt015 = New System.Windows.Forms.CheckBox
        Me.chkBmt011 = New System.Windows.Forms.CheckBox
        Me.chkBmt003 = New System.Windows.Forms.CheckBox
        Me.chkBmt002 = New System.Windows.Forms.CheckBox
        Me.chkBmt001 = New System.Windows.Forms.CheckBox
        Me.btnMstExecution = New System.Windows.Forms.Button
        Me.grpEst = New System.Windows.Forms.GroupBox
        Me.iedEstNo1To = New TORVAVIK.Win.Controls.EditEx
        Me.iedEstNo2To = New TORVAVIK.Win.Controls.EditEx
        Me.lblEstNo2To = New TORVAVIK.Win.Controls.LabelEx
        Me.iedEstNo1From = New TORVAVIK.Win.Controls.EditEx
        Me.iedEstNo2From = New TORVAVIK.Win.Controls.EditEx
        Me.lblEstNo2From = New TORVAVIK.Win.Controls.LabelEx
        Me.btnEstAllCancel = New System.Windows.Forms.Button
        Me.btnEstAllSelect = New System.Windows.Forms.Button
        Me.btnDisp = New System.Windows.Forms.Button
        Me.btnEstExecution = New System.Windows.Forms.Button
        Me.eshEstList = New TORVAVIK.Win.Controls.SheetEx
        Me.lblEstNo2 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblEstNo = New TORVAVIK.Win.Controls.LabelEx
        Me.idaEstDtTo = New TORVAVIK.Win.Controls.DateEx
        Me.lblEstDtFrom = New TORVAVIK.Win.Controls.LabelEx
        Me.lblEstDt = New TORVAVIK.Win.Controls.LabelEx
        Me.idaEstDtFrom = New TORVAVIK.Win.Controls.DateEx
        Me.radDownload = New System.Windows.Forms.RadioButton
        Me.radUpload = New System.Windows.Forms.RadioButton
        Me.grpMasterConfig = New System.Windows.Forms.GroupBox
        Me.btnReg = New System.Windows.Forms.Button
        Me.chkMstAuto = New System.Windows.Forms.CheckBox
        Me.pnlRunButton.SuspendLayout()
        Me.grpMaster.SuspendLayout()
        Me.grpEst.SuspendLayout()
        CType(Me.iedEstNo1To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedEstNo2To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedEstNo1From, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedEstNo2From, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eshEstList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaEstDtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaEstDtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMasterConfig.SuspendLayout()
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
        Me.btnClose.Location = New System.Drawing.Point(874, 0)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Tag = "3"
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 564)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(960, 24)
        Me.pnlRunButton.TabIndex = 3
        Me.pnlRunButton.Tag = "3"
        '
        'grpMaster
        '
        Me.grpMaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMaster.Controls.Add(Me.btnMstAllCancel)
        Me.grpMaster.Controls.Add(Me.btnMstAllSelect)
        Me.grpMaster.Controls.Add(Me.chkBmt111)
        Me.grpMaster.Controls.Add(Me.chkBmt024)
        Me.grpMaster.Controls.Add(Me.chkBmt023)
        Me.grpMaster.Controls.Add(Me.chkBmt022)
        Me.grpMaster.Controls.Add(Me.chkBmt015)
        Me.grpMaster.Controls.Add(Me.chkBmt011)
        Me.grpMaster.Controls.Add(Me.chkBmt003)
        Me.grpMaster.Controls.Add(Me.chkBmt002)
        Me.grpMaster.Controls.Add(Me.chkBmt001)
        Me.grpMaster.Controls.Add(Me.btnMstExecution)
        Me.grpMaster.Location = New System.Drawing.Point(552, 72)
        Me.grpMaster.Name = "grpMaster"
        Me.grpMaster.Size = New System.Drawing.Size(392, 480)
        Me.grpMaster.TabIndex = 2
        Me.grpMaster.TabStop = False
        Me.grpMaster.Text = "マスタデータダウンロード"
        '
        'btnMstAllCancel
        '
        Me.btnMstAllCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMstAllCancel.Location = New System.Drawing.Point(96, 448)
        Me.btnMstAllCancel.Name = "btnMstAllCancel"
        Me.btnMstAllCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnMstAllCancel.TabIndex = 10
        Me.btnMstAllCancel.Text = "全解除"
        Me.btnMstAllCancel.UseVisualStyleBackColor = True
        '
        'btnMstAllSelect
        '
        Me.btnMstAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMstAllSelect.Location = New System.Drawing.Point(8, 448)
        Me.btnMstAllSelect.Name = "btnMstAllSelect"
        Me.btnMstAllSelect.Size = New System.Drawing.Size(80, 24)
        Me.btnMstAllSelect.TabIndex = 9
        Me.btnMstAllSelect.Text = "全選択"
        Me.btnMstAllSelect.UseVisualStyleBackColor = True
        '
        'chkBmt111
        '
        Me.chkBmt111.AutoSize = True
        Me.chkBmt111.Location = New System.Drawing.Point(32, 360)
        Me.chkBmt111.Name = "chkBmt111"
        Me.chkBmt111.Size = New System.Drawing.Size(120, 16)
        Me.chkBmt111.TabIndex = 8
        Me.chkBmt111.Text = "構成品種別マスタ"
        Me.chkBmt111.UseVisualStyleBackColor = True
        '
        'chkBmt024
        '
        Me.chkBmt024.AutoSize = True
        Me.chkBmt024.Location = New System.Drawing.Point(32, 320)
        Me.chkBmt024.Name = "chkBmt024"
        Me.chkBmt024.Size = New System.Drawing.Size(108, 16)
        Me.chkBmt024.TabIndex = 7
        Me.chkBmt024.Text = "品目価格マスタ"
        Me.chkBmt024.UseVisualStyleBackColor = True
        '
        'chkBmt023
        '
        Me.chkBmt023.AutoSize = True
        Me.chkBmt023.Location = New System.Drawing.Point(32, 280)
        Me.chkBmt023.Name = "chkBmt023"
        Me.chkBmt023.Size = New System.Drawing.Size(132, 16)
        Me.chkBmt023.TabIndex = 6
        Me.chkBmt023.Text = "品目詳細設定マスタ"
        Me.chkBmt023.UseVisualStyleBackColor = True
        '
        'chkBmt022
        '
        Me.chkBmt022.AutoSize = True
        Me.chkBmt022.Location = New System.Drawing.Point(32, 240)
        Me.chkBmt022.Name = "chkBmt022"
        Me.chkBmt022.Size = New System.Drawing.Size(84, 16)
        Me.chkBmt022.TabIndex = 5
        Me.chkBmt022.Text = "品目マスタ"
        Me.chkBmt022.UseVisualStyleBackColor = True
        '
        'chkBmt015
        '
        Me.chkBmt015.AutoSize = True
        Me.chkBmt015.Location = New System.Drawing.Point(32, 200)
        Me.chkBmt015.Name = "chkBmt015"
        Me.chkBmt015.Size = New System.Drawing.Size(96, 16)
        Me.chkBmt015.TabIndex = 4
        Me.chkBmt015.Text = "コンボマスタ"
        Me.chkBmt015.UseVisualStyleBackColor = True
        '
        'chkBmt011
        '
        Me.chkBmt011.AutoSize = True
        Me.chkBmt011.Location = New System.Drawing.Point(32, 40)
        Me.chkBmt011.Name = "chkBmt011"
        Me.chkBmt011.Size = New System.Drawing.Size(72, 16)
        Me.chkBmt011.TabIndex = 0
        Me.chkBmt011.Text = "基本情報"
        Me.chkBmt011.UseVisualStyleBackColor = True
        '
        'chkBmt003
        '
        Me.chkBmt003.AutoSize = True
        Me.chkBmt003.Location = New System.Drawing.Point(32, 160)
        Me.chkBmt003.Name = "chkBmt003"
        Me.chkBmt003.Size = New System.Drawing.Size(96, 16)
        Me.chkBmt003.TabIndex = 3
        Me.chkBmt003.Text = "得意先マスタ"
        Me.chkBmt003.UseVisualStyleBackColor = True
        '
        'chkBmt002
        '
        Me.chkBmt002.AutoSize = True
        Me.chkBmt002.Location = New System.Drawing.Point(32, 120)
        Me.chkBmt002.Name = "chkBmt002"
        Me.chkBmt002.Size = New System.Drawing.Size(84, 16)
        Me.chkBmt002.TabIndex = 2
        Me.chkBmt002.Text = "部門マスタ"
        Me.chkBmt002.UseVisualStyleBackColor = True
        '
        'chkBmt001
        '
        Me.chkBmt001.AutoSize = True
        Me.chkBmt001.Location = New System.Drawing.Point(32, 80)
        Me.chkBmt001.Name = "chkBmt001"
        Me.chkBmt001.Size = New System.Drawing.Size(84, 16)
        Me.chkBmt001.TabIndex = 1
        Me.chkBmt001.Text = "氏名マスタ"
        Me.chkBmt001.UseVisualStyleBackColor = True
        '
        'btnMstExecution
        '
        Me.btnMstExecution.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMstExecution.Location = New System.Drawing.Point(304, 448)
        Me.btnMstExecution.Name = "btnMstExecution"
        Me.btnMstExecution.Size = New System.Drawing.Size(80, 24)
        Me.btnMstExecution.TabIndex = 11
        Me.btnMstExecution.Text = "実　行"
        Me.btnMstExecution.UseVisualStyleBackColor = True
        '
        'grpEst
        '
        Me.grpEst.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEst.Controls.Add(Me.iedEstNo1To)
        Me.grpEst.Controls.Add(Me.iedEstNo2To)
        Me.grpEst.Controls.Add(Me.lblEstNo2To)
        Me.grpEst.Controls.Add(Me.iedEstNo1From)
        Me.grpEst.Controls.Add(Me.iedEstNo2From)
        Me.grpEst.Controls.Add(Me.lblEstNo2From)
        Me.grpEst.Controls.Add(Me.btnEstAllCancel)
        Me.grpEst.Controls.Add(Me.btnEstAllSelect)
        Me.grpEst.Controls.Add(Me.btnDisp)
        Me.grpEst.Controls.Add(Me.btnEstExecution)
        Me.grpEst.Controls.Add(Me.eshEstList)
        Me.grpEst.Controls.Add(Me.lblEstNo2)
        Me.grpEst.Controls.Add(Me.lblEstNo)
        Me.grpEst.Controls.Add(Me.idaEstDtTo)
        Me.grpEst.Controls.Add(Me.lblEstDtFrom)
        Me.grpEst.Controls.Add(Me.lblEstDt)
        Me.grpEst.Controls.Add(Me.idaEstDtFrom)
        Me.grpEst.Controls.Add(Me.radDownload)
        Me.grpEst.Controls.Add(Me.radUpload)
        Me.grpEst.Location = New System.Drawing.Point(8, 8)
        Me.grpEst.Name = "grpEst"
        Me.grpEst.Size = New System.Drawing.Size(536, 544)
        Me.grpEst.TabIndex = 0
        Me.grpEst.TabStop = False
        Me.grpEst.Text = "見積書データアップロード／ダウンロード"
        '
        'iedEstNo1To
        '
        Me.iedEstNo1To.AutoPad = False
        Me.iedEstNo1To.HighlightText = True
        Me.iedEstNo1To.LengthAsByte = True
        Me.iedEstNo1To.Location = New System.Drawing.Point(296, 64)
        Me.iedEstNo1To.MaxLength = 10
        Me.iedEstNo1To.Name = "iedEstNo1To"
        Me.iedEstNo1To.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedEstNo1To.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo1To.TabIndex = 7
        Me.iedEstNo1To.Tag = "EST_NO1"
        Me.iedEstNo1To.Text = "9999999999"
        Me.iedEstNo1To.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstNo1To.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'iedEstNo2To
        '
        Me.iedEstNo2To.AutoPad = False
        Me.iedEstNo2To.HighlightText = True
        Me.iedEstNo2To.LengthAsByte = True
        Me.iedEstNo2To.Location = New System.Drawing.Point(384, 64)
        Me.iedEstNo2To.MaxLength = 10
        Me.iedEstNo2To.Name = "iedEstNo2To"
        Me.iedEstNo2To.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedEstNo2To.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo2To.TabIndex = 9
        Me.iedEstNo2To.Tag = "EST_NO2"
        Me.iedEstNo2To.Text = "9999999999"
        Me.iedEstNo2To.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstNo2To.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblEstNo2To
        '
        Me.lblEstNo2To.AutoSize = True
        Me.lblEstNo2To.Location = New System.Drawing.Point(368, 68)
        Me.lblEstNo2To.Name = "lblEstNo2To"
        Me.lblEstNo2To.Size = New System.Drawing.Size(17, 12)
        Me.lblEstNo2To.TabIndex = 8
        Me.lblEstNo2To.Tag = "EST_HYPHEN"
        Me.lblEstNo2To.Text = "－"
        Me.lblEstNo2To.UseMnemonic = False
        '
        'iedEstNo1From
        '
        Me.iedEstNo1From.AutoPad = False
        Me.iedEstNo1From.HighlightText = True
        Me.iedEstNo1From.LengthAsByte = True
        Me.iedEstNo1From.Location = New System.Drawing.Point(104, 64)
        Me.iedEstNo1From.MaxLength = 10
        Me.iedEstNo1From.Name = "iedEstNo1From"
        Me.iedEstNo1From.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedEstNo1From.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo1From.TabIndex = 3
        Me.iedEstNo1From.Tag = "EST_NO1"
        Me.iedEstNo1From.Text = "9999999999"
        Me.iedEstNo1From.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstNo1From.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'iedEstNo2From
        '
        Me.iedEstNo2From.AutoPad = False
        Me.iedEstNo2From.HighlightText = True
        Me.iedEstNo2From.LengthAsByte = True
        Me.iedEstNo2From.Location = New System.Drawing.Point(192, 64)
        Me.iedEstNo2From.MaxLength = 10
        Me.iedEstNo2From.Name = "iedEstNo2From"
        Me.iedEstNo2From.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedEstNo2From.Size = New System.Drawing.Size(72, 20)
        Me.iedEstNo2From.TabIndex = 5
        Me.iedEstNo2From.Tag = "EST_NO2"
        Me.iedEstNo2From.Text = "9999999999"
        Me.iedEstNo2From.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedEstNo2From.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblEstNo2From
        '
        Me.lblEstNo2From.AutoSize = True
        Me.lblEstNo2From.Location = New System.Drawing.Point(176, 68)
        Me.lblEstNo2From.Name = "lblEstNo2From"
        Me.lblEstNo2From.Size = New System.Drawing.Size(17, 12)
        Me.lblEstNo2From.TabIndex = 4
        Me.lblEstNo2From.Tag = "EST_HYPHEN"
        Me.lblEstNo2From.Text = "－"
        Me.lblEstNo2From.UseMnemonic = False
        '
        'btnEstAllCancel
        '
        Me.btnEstAllCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEstAllCancel.Location = New System.Drawing.Point(96, 512)
        Me.btnEstAllCancel.Name = "btnEstAllCancel"
        Me.btnEstAllCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnEstAllCancel.TabIndex = 17
        Me.btnEstAllCancel.Text = "全解除"
        Me.btnEstAllCancel.UseVisualStyleBackColor = True
        '
        'btnEstAllSelect
        '
        Me.btnEstAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEstAllSelect.Location = New System.Drawing.Point(8, 512)
        Me.btnEstAllSelect.Name = "btnEstAllSelect"
        Me.btnEstAllSelect.Size = New System.Drawing.Size(80, 24)
        Me.btnEstAllSelect.TabIndex = 16
        Me.btnEstAllSelect.Text = "全選択"
        Me.btnEstAllSelect.UseVisualStyleBackColor = True
        '
        'btnDisp
        '
        Me.btnDisp.Location = New System.Drawing.Point(448, 96)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(80, 24)
        Me.btnDisp.TabIndex = 14
        Me.btnDisp.Text = "表　示"
        Me.btnDisp.UseVisualStyleBackColor = True
        '
        'btnEstExecution
        '
        Me.btnEstExecution.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEstExecution.Location = New System.Drawing.Point(448, 512)
        Me.btnEstExecution.Name = "btnEstExecution"
        Me.btnEstExecution.Size = New System.Drawing.Size(80, 24)
        Me.btnEstExecution.TabIndex = 18
        Me.btnEstExecution.Text = "実　行"
        Me.btnEstExecution.UseVisualStyleBackColor = True
        '
        'eshEstList
        '
        Me.eshEstList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshEstList.AutoSort = True
        Me.eshEstList.Data = CType(resources.GetObject("eshEstList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshEstList.Location = New System.Drawing.Point(8, 128)
        Me.eshEstList.Name = "eshEstList"
        Me.eshEstList.Size = New System.Drawing.Size(520, 376)
        Me.eshEstList.SortAscString = "▲"
        Me.eshEstList.SortDescString = "▼"
        Me.eshEstList.SrotString = TORVAVIK.Win.Controls.SheetEx.SrotStrings.Mixed
        Me.eshEstList.TabIndex = 15
        '
        'lblEstNo2
        '
        Me.lblEstNo2.AutoSize = True
        Me.lblEstNo2.Location = New System.Drawing.Point(272, 68)
        Me.lblEstNo2.Name = "lblEstNo2"
        Me.lblEstNo2.Size = New System.Drawing.Size(17, 12)
        Me.lblEstNo2.TabIndex = 6
        Me.lblEstNo2.Text = "～"
        Me.lblEstNo2.UseMnemonic = False
        '
        'lblEstNo
        '
        Me.lblEstNo.AutoSize = True
        Me.lblEstNo.Location = New System.Drawing.Point(24, 68)
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Size = New System.Drawing.Size(41, 12)
        Me.lblEstNo.TabIndex = 2
        Me.lblEstNo.Text = "見積No"
        Me.lblEstNo.UseMnemonic = False
        '
        'idaEstDtTo
        '
        Me.idaEstDtTo.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtTo.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtTo.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaEstDtTo.Location = New System.Drawing.Point(224, 96)
        Me.idaEstDtTo.Name = "idaEstDtTo"
        Me.idaEstDtTo.Size = New System.Drawing.Size(88, 20)
        Me.idaEstDtTo.TabIndex = 13
        Me.idaEstDtTo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaEstDtTo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaEstDtTo.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'lblEstDtFrom
        '
        Me.lblEstDtFrom.AutoSize = True
        Me.lblEstDtFrom.Location = New System.Drawing.Point(200, 100)
        Me.lblEstDtFrom.Name = "lblEstDtFrom"
        Me.lblEstDtFrom.Size = New System.Drawing.Size(17, 12)
        Me.lblEstDtFrom.TabIndex = 12
        Me.lblEstDtFrom.Text = "～"
        Me.lblEstDtFrom.UseMnemonic = False
        '
        'lblEstDt
        '
        Me.lblEstDt.AutoSize = True
        Me.lblEstDt.Location = New System.Drawing.Point(24, 100)
        Me.lblEstDt.Name = "lblEstDt"
        Me.lblEstDt.Size = New System.Drawing.Size(65, 12)
        Me.lblEstDt.TabIndex = 10
        Me.lblEstDt.Text = "見積作成日"
        Me.lblEstDt.UseMnemonic = False
        '
        'idaEstDtFrom
        '
        Me.idaEstDtFrom.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtFrom.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaEstDtFrom.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaEstDtFrom.Location = New System.Drawing.Point(104, 96)
        Me.idaEstDtFrom.Name = "idaEstDtFrom"
        Me.idaEstDtFrom.Size = New System.Drawing.Size(88, 20)
        Me.idaEstDtFrom.TabIndex = 11
        Me.idaEstDtFrom.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaEstDtFrom.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaEstDtFrom.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'radDownload
        '
        Me.radDownload.AutoSize = True
        Me.radDownload.Location = New System.Drawing.Point(144, 32)
        Me.radDownload.Name = "radDownload"
        Me.radDownload.Size = New System.Drawing.Size(95, 16)
        Me.radDownload.TabIndex = 1
        Me.radDownload.TabStop = True
        Me.radDownload.Text = "ダウンロード"
        Me.radDownload.UseVisualStyleBackColor = True
        '
        'radUpload
        '
        Me.radUpload.AutoSize = True
        Me.radUpload.Location = New System.Drawing.Point(24, 32)
        Me.radUpload.Name = "radUpload"
        Me.radUpload.Size = New System.Drawing.Size(95, 16)
        Me.radUpload.TabIndex = 0
        Me.radUpload.TabStop = True
        Me.radUpload.Text = "アップロード"
        Me.radUpload.UseVisualStyleBackColor = True
        '
        'grpMasterConfig
        '
        Me.grpMasterConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMasterConfig.Controls.Add(Me.btnReg)
        Me.grpMasterConfig.Controls.Add(Me.chkMstAuto)
        Me.grpMasterConfig.Location = New System.Drawing.Point(552, 8)
        Me.grpMasterConfig.Name = "grpMasterConfig"
        Me.grpMasterConfig.Size = New System.Drawing.Size(392, 56)
        Me.grpMasterConfig.TabIndex = 1
        Me.grpMasterConfig.TabStop = False
        Me.grpMasterConfig.Text = "マスタデータ設定"
        '
        'btnReg
        '
        Me.btnReg.Location = New System.Drawing.Point(304, 18)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 1
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = True
        '
        'chkMstAuto
        '
        Me.chkMstAuto.AutoSize = True
        Me.chkMstAuto.Location = New System.Drawing.Point(32, 24)
        Me.chkMstAuto.Name = "chkMstAuto"
        Me.chkMstAuto.Size = New System.Drawing.Size(240, 16)
        Me.chkMstAuto.TabIndex = 0
        Me.chkMstAuto.Text = "起動時に最新マスタをダウンロードする"
        Me.chkMstAuto.UseVisualStyleBackColor = True
        '
        'frmSYS902
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(954, 588)
        Me.Controls.Add(Me.grpMasterConfig)
        Me.Controls.Add(Me.grpEst)
        Me.Controls.Add(Me.grpMaster)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmSYS902"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ISJexインターフェース"
        Me.pnlRunButton.ResumeLayout(False)
        Me.grpMaster.ResumeLayout(False)
        Me.grpMaster.PerformLayout()
        Me.grpEst.ResumeLayout(False)
        Me.grpEst.PerformLayout()
        CType(Me.iedEstNo1To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedEstNo2To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedEstNo1From, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedEstNo2From, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eshEstList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaEstDtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaEstDtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMasterConfig.ResumeLayout(False)
        Me.grpMasterConfig.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents grpMaster As System.Windows.Forms.GroupBox
    Friend WithEvents grpEst As System.Windows.Forms.GroupBox
    Friend WithEvents radDownload As System.Windows.Forms.RadioButton
    Friend WithEvents radUpload As System.Windows.Forms.RadioButton
    Friend WithEvents idaEstDtTo As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents lblEstDtFrom As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblEstDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents idaEstDtFrom As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents lblEstNo2 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblEstNo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents eshEstList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents btnEstExecution As System.Windows.Forms.Button
    Friend WithEvents btnMstExecution As System.Windows.Forms.Button
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents chkBmt001 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt003 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt002 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt022 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt015 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt011 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt024 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt023 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBmt111 As System.Windows.Forms.CheckBox
    Friend WithEvents grpMasterConfig As System.Windows.Forms.GroupBox
    Friend WithEvents chkMstAuto As System.Windows.Forms.CheckBox
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnEstAllCancel As System.Windows.Forms.Button
    Friend WithEvents btnEstAllSelect As System.Windows.Forms.Button
    Friend WithEvents iedEstNo1To As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedEstNo2To As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblEstNo2To As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedEstNo1From As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedEstNo2From As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblEstNo2From As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnMstAllCancel As System.Windows.Forms.Button
    Friend WithEvents btnMstAllSelect As System.Windows.Forms.Button
End Class
