' Manages screen state for the estimate form frmREG011: resetting it for the current F_Mode,
' enabling or locking input controls, totalling the eshDetail rows and editing one row through
' frmINP001. P_fncClear resets values and then calls P_fncControlEnabled with 1 for INSERT or 3
' otherwise, followed by P_fncSetTab and P_fncSetCustInfo. P_fncDetailUpd sends a row to frmINP001
' and, when the dialog reports success, writes the row back, re-sorts the sheet and calls
' P_fncDetailSum. P_fncDetailSum refreshes the total labels and then calls P_fncSumCalc. The
' methods share F_Mode, P_stcGroup, P_blnEdit and F_UpdateFlg.
Option Explicit On

Imports System.Data.OleDb
Imports TORVAVIK.Win

Partial Public Class frmREG011
    Inherits frmBase

#Region "定数定義"
#End Region

#Region "変数定義"

#End Region

#Region "データ設定処理"

#Region "初期化処理"
    ''' <summary>
    ''' 初期化処理.
    ''' </summary>
    ''' <param name="blnClearOnly">[in] クリア処理を行うか</param>
    ''' <param name="blnAllClear">[in] クリア範囲(True:全件、False:部分)</param>
    Private Function P_fncClear(ByRef blnClearOnly As Boolean, ByRef blnAllClear As Boolean) As Boolean
        Try
            ' Every exception is rethrown, so the False set here is never seen by a caller; the
            ' function returns True whenever it returns normally.
            P_fncClear = False

            With Me
                Dim ctlControl As System.Windows.Forms.Control
                ' A full clear empties every control on the form. A partial clear empties only
                ' grpParent, grpTabBasic and grpTabDetail, so controls outside those three groups
                ' keep their values.
                If blnAllClear Then
                    '画面クリア
                    ctlControl = Me
                    Call G_fncClearControl(ctlControl)
                Else
                    ctlControl = Me.grpParent
                    Call G_fncClearControl(ctlControl)
                    ctlControl = Me.grpTabBasic
                    Call G_fncClearControl(ctlControl)
                    ctlControl = Me.grpTabDetail
                    Call G_fncClearControl(ctlControl)

                End If

                ' These labels are cleared on both paths because they may lie outside the cleared
                ' groups.
                .lblUpdtUserNm.Text = ""
                .lblUpdtDt.Text = ""

                '保持情報初期化
                P_strFormalNm2 = ""                   '顧客名2
                P_strFormalNm3 = ""                   '顧客名3

                '明細部クリア
                eshDetail.MaxRows = 0
                eshDetail.G_fncSort(1)

                ' Only trial users get the source kind division reset to the "00" entry, matched
                ' by item text.
                If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial Then
                    icoSrcKindDivision.SetSelectedIndex("00", GrapeCity.Win.Input.TargetMember.Text)
                End If

                ' KIND_INS leaves icoKindDivision as it is and refills icoKind with argument 0.
                ' Every other mode first selects the "00" division and then refills icoKind with
                ' argument 1.
                If F_Mode <> MODE.KIND_INS Then
                    icoKindDivision.SetSelectedIndex("00", GrapeCity.Win.Input.TargetMember.Text)
                    Call G_fncSetDivisionCombo(icoKindDivision, icoKind, 1, Nothing)
                Else
                    Call G_fncSetDivisionCombo(icoKindDivision, icoKind, 0, Nothing)
                End If

                '一覧に項目がある場合１番目を設定
                If .icoCustHonorific.Items.Count > 0 Then .icoCustHonorific.SelectedIndex = 0
                If .icoDeliveryPlace.Items.Count > 0 Then .icoDeliveryPlace.SelectedIndex = 0
                If .icoCondMemo.Items.Count > 0 Then .icoCondMemo.SelectedIndex = 0

                '見積日・・・システム日付
                .idaEstDt.Value = G_objDbClient.Sysdate
                ' The valid date is one month after the estimate date, minus one day. For example,
                ' the 15th gives the 14th of the next month. When the next month is shorter,
                ' AddMonths clamps to its last day, and the result is the day before that.
                .idaValidDt.Value = .idaEstDt.Value.AddMonths(1).AddDays(-1)

                .lblPriceSum.SetNumber(0)                        '見積金額合計
                .lblCostSum.SetNumber(0)                         '見積原価合計
                .lblTargetSalesCost.SetNumber(0)                 '設定対象
                .lblSubTotal.SetNumber(0)                        '値引き前見積金額合計
                .lblEstSum.SetNumber(0)                          '小計
                .lblGrossMargin.SetNumber(0)                     '粗利額
                .lblGrossMarginRate.SetNumber(0, 1)              '粗利率

                'フォームタイトル設定
                If Not blnClearOnly Then
                    Select Case F_Mode
                        Case MODE.INSERT
                            .Text = String.Format(P_TITLE, "新規入力")
                        Case MODE.EST_REF
                            .Text = String.Format(P_TITLE, "見積参照")
                        Case MODE.KIND_INS
                            .Text = String.Format(P_TITLE, "構成品追加")
                        Case MODE.VERSION_UP
                            .Text = String.Format(P_TITLE, "２回目以降")
                        Case MODE.UPDATE
                            .Text = String.Format(P_TITLE, "修正")
                        Case MODE.DELETE
                            .Text = String.Format(P_TITLE, "削除")
                        Case MODE.REFERENCE
                            .Text = String.Format(P_TITLE, "照会")
                    End Select

                    ' INSERT, or any mode in which the lookup button is hidden, puts both
                    ' estimate-number fields into config 2, disables the number lookup and hides
                    ' the source kind division.
                    If F_Mode = MODE.INSERT OrElse btnDisp.Visible = False Then
                        btnEstNo.Enabled = False
                        Call G_fncSetInputManConfig(iedEstNo1, 2)
                        Call G_fncSetInputManConfig(iedEstNo2, 2)
                        lblEstNo.Enabled = True
                        lblEst.Enabled = True
                        iedEstNo2.Visible = True
                        Call G_fncSetInputManConfig(icoSrcKindDivision, 2)
                        icoSrcKindDivision.Visible = False
                    Else
                        ' KIND_INS differs from the fallback branch only in giving the second
                        ' number field config 2 instead of 1.
                        If F_Mode = MODE.KIND_INS Then
                            btnEstNo.Enabled = True
                            Call G_fncSetInputManConfig(iedEstNo1, 1)
                            Call G_fncSetInputManConfig(iedEstNo2, 2)
                            lblEstNo.Enabled = True
                            lblEst.Enabled = True
                            iedEstNo2.Visible = True
                            Call G_fncSetInputManConfig(icoSrcKindDivision, 2)
                            icoSrcKindDivision.Visible = False
                        ElseIf F_Mode = MODE.VERSION_UP Then
                            btnEstNo.Enabled = True
                            Call G_fncSetInputManConfig(iedEstNo1, 1)
                            Call G_fncSetInputManConfig(iedEstNo2, 0)
                            lblEstNo.Enabled = True
                            lblEst.Enabled = True
                            iedEstNo2.Visible = False
                            If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial Then
                                Call G_fncSetInputManConfig(icoSrcKindDivision, 2)
                            Else
                                Call G_fncSetInputManConfig(icoSrcKindDivision, 0)
                            End If
                            icoSrcKindDivision.Visible = True
                        Else
                            btnEstNo.Enabled = True
                            Call G_fncSetInputManConfig(iedEstNo1, 1)
                            Call G_fncSetInputManConfig(iedEstNo2, 1)
                            lblEstNo.Enabled = True
                            lblEst.Enabled = True
                            iedEstNo2.Visible = True
                            Call G_fncSetInputManConfig(icoSrcKindDivision, 2)
                            icoSrcKindDivision.Visible = False
                        End If
                    End If

                    '削除の場合、ボタン名は削除
                    If F_Mode = MODE.DELETE Then
                        .btnReg.Text = "削　除"
                    Else
                        .btnReg.Text = "登　録"
                    End If
                End If

                ' After a clear, print is always disabled. Lookup is enabled in every mode except
                ' INSERT, and register is enabled only in INSERT.
                .btnDisp.Enabled = (F_Mode <> MODE.INSERT)      '呼出
                .btnPrint.Enabled = False                       '印刷
                .btnReg.Enabled = (F_Mode = MODE.INSERT)        '登録

                ' INSERT unlocks the estimate tabs through mode 1. Every other mode uses mode 3,
                ' which locks the customer fields, the basic tab and the detail buttons.
                If F_Mode = MODE.INSERT Then
                    Call P_fncControlEnabled(1)
                Else
                    Call P_fncControlEnabled(3)
                End If

                Call Me.P_fncSetTab(.btnTabBasic)

                '顧客情報設定
                Call Me.P_fncSetCustInfo()

                ' These resets come after the calls above, so the form always leaves the reset
                ' with no group, no selected detail and both flags False.
                P_stcGroup = Nothing
                P_stcSelItemsDetail = Nothing
                P_blnChangeFlg = False
                F_UpdateFlg = False
            End With

            P_fncClear = True
        Catch ex As Exception
            ' A bare Throw passes the original exception on with its stack trace.
            Throw
        End Try
    End Function
#End Region

#End Region

#Region "コントロール制御処理"
    ''' <summary>
    ''' 入力項目制御処理.
    ''' </summary>
    ''' <param name="bytMode">[in]処理モード(1:顧客情報取得、2:２回目見積参照)</param>
    ''' <returns>[Boolean]</returns>
    Private Function P_fncControlEnabled(ByRef bytMode As Byte) As Boolean
        ' Every exception is rethrown, so the function returns True whenever it returns normally.
        Try
            P_fncControlEnabled = False
            With Me
                Dim ctlControl As System.Windows.Forms.Control
                ' Only mode 1 enables grpParent and re-enables the three customer inputs. Any
                ' other value, including 2 and 3, locks the customer controls and disables their
                ' buttons.
                If bytMode = 1 Then
                    ctlControl = .grpParent
                    Call G_fncControlEnabled(ctlControl, 0)

                    Call G_fncSetInputManConfig(.iedCustCd, 1)           '顧客コード
                    Call G_fncSetInputManConfig(.iedFormalNm1, 1)        '御客様名
                    Call G_fncSetInputManConfig(.iedBrandNm, 1)          'ブランド名
                Else
                    .btnCustCd.Enabled = False                           '顧客コード
                    Call G_fncSetInputManConfig(.iedCustCd, 2)
                    Call G_fncSetInputManConfig(.icoCustHonorific, 2)    '御客様敬称Ｃ１
                    Call G_fncSetInputManConfig(.iedFormalNm1, 2)        '御客様名
                    Call G_fncSetInputManConfig(.iedCustCharge, 2)       '御客様担当者
                    Call G_fncSetInputManConfig(.iedBrandNm, 2)          'ブランド名
                    Call G_fncSetInputManConfig(.idaParReserveDt1, 2)
                    Call G_fncSetInputManConfig(.idaParReserveDt1Time, 2)
                    .btnCustHonorific.Enabled = False                    '御客様敬称Ｃ１
                End If

                ' Mode 3 disables grpTabBasic as a group, but grpTabDetail is not passed to
                ' G_fncControlEnabled. The detail buttons and cost inputs are disabled one by one
                ' instead.
                If bytMode = 3 Then
                    ctlControl = .grpTabBasic
                    Call G_fncControlEnabled(ctlControl, 2) '見積基本情報-> すべて無効

                    '見積明細ボタン類無効
                    .btnDetailAdd.Enabled = False
                    .btnDetailSelAdd.Enabled = False
                    .btnDetailCopyAdd.Enabled = False
                    .btnDetailUpd.Enabled = False
                    .btnDetailDel.Enabled = False
                    .btnDetailClear.Enabled = False
                    .btnSort.Enabled = False
                    .btnReplacePrice.Enabled = False

                    Call G_fncSetInputManConfig(.icoSalesCostRate, 2)        '売上原価率
                    Call G_fncSetInputManConfig(.inuSalesCost, 2)            '売上原価
                    Call G_fncSetInputManConfig(.inuDiscount, 2)             '値引き
                    .btnSalesCostRate.Enabled = False

                    ' The sheet stays Sortable rather than Normal, and P_blnEdit records that
                    ' editing is off.
                    .eshDetail.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Sortable
                    P_blnEdit = False
                Else
                    ' Mode 2 reaches this branch too, so it locks the customer fields but leaves
                    ' both estimate tabs enabled.
                    ctlControl = .grpTabBasic
                    Call G_fncControlEnabled(ctlControl, 0) '見積基本情報-> すべて有効
                    ctlControl = .grpTabDetail
                    Call G_fncControlEnabled(ctlControl, 0) '見積基本情報-> すべて有効
                    .eshDetail.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Normal

                    Call G_fncSetInputManConfig(.icoKind, 1)                '見積書種別
                    Call G_fncSetInputManConfig(.icoKindDivision, 1)        '見積書種別区分
                    Call G_fncSetInputManConfig(.iedStaffCd, 1)             '入力者コード
                    Call G_fncSetInputManConfig(.idaEstDt, 1)               '見積年月日
                    Call G_fncSetInputManConfig(.idaValidDt, 1)             '有効期限

                    P_blnEdit = True
                End If

                ' This override runs after the per-mode settings, so trial users always end with
                ' kind, kind division and staff locked, whatever bytMode was.
                If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial Then
                    '体験は種別変更・入力者変更不可
                    Call G_fncSetInputManConfig(.icoKind, 2)
                    Call G_fncSetInputManConfig(.icoKindDivision, 2)
                    Call G_fncSetInputManConfig(.iedStaffCd, 2)
                    .btnStaffCd.Enabled = False
                End If

                ' Both colours are set, so the discount shows in red whether the control is
                ' enabled or not.
                .inuDiscount.ForeColor = System.Drawing.Color.Red
                .inuDiscount.DisabledForeColor = System.Drawing.Color.Red
            End With

            P_fncControlEnabled = True

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "明細関連操作処理"
    ''' <summary>
    ''' 明細部合計処理
    ''' </summary>
    Private Function P_fncDetailSum() As Boolean
        Try
            Dim intRow As Integer
            ' The totals are held as Long, so each row's intPrice and intCost are added as whole
            ' numbers.
            Dim decPriceSum As Long = 0
            Dim decCostSum As Long = 0
            Dim decRateSum As Long = 0

            P_fncDetailSum = False

            Dim stcItemsDetail() As modBaseStructure.ItemsDetail = Me.eshDetail.G_fncGetDetailAll
            ' When G_fncGetDetailAll returns Nothing, all three labels are set to 0.
            If Not stcItemsDetail Is Nothing Then
                For intRow = 0 To (stcItemsDetail.Length - 1)
                    decPriceSum += stcItemsDetail(intRow).intPrice
                    decCostSum += stcItemsDetail(intRow).intCost
                    'フラグがONの場合設定対象集計
                    If stcItemsDetail(intRow).bytSalesCostFlg = 1 Then
                        decRateSum += stcItemsDetail(intRow).intPrice
                    End If
                Next
            End If

            lblPriceSum.SetNumber(decPriceSum)          '見積金額合計
            lblCostSum.SetNumber(decCostSum)            '見積原価合計
            lblTargetSalesCost.SetNumber(decRateSum)    '設定対象
            stcItemsDetail = Nothing

            ' The rate text is saved before P_fncSumCalc and restored after it, so the combo shows
            ' the same text afterwards. P_fncSumCalc itself works with whatever text the combo
            ' holds while it runs.
            Dim strSalesCostRate As String = icoSalesCostRate.Text
            Call P_fncSumCalc()
            icoSalesCostRate.Text = strSalesCostRate

            P_fncDetailSum = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 明細行更新処理用関数
    ''' </summary>
    ''' <param name="intRow">[In/Out]更新対象明細行</param>
    ''' <returns>[Boolean]明細行編集状態(True:成功|False:失敗)</returns>
    ''' <remarks>指定明細行をフォーム入力処理の更新処理へ渡す</remarks>
    Private Function P_fncDetailUpd(ByRef intRow As Integer) As Boolean
        Try
            Dim bytStatus As frmINP001.STATUS = frmINP001.STATUS.UN_START
            Dim stcItemsDetail As modBaseStructure.ItemsDetail

            P_fncDetailUpd = False
            '明細行必須チェック
            If intRow > -1 Then
                stcItemsDetail = New modBaseStructure.ItemsDetail
                stcItemsDetail.Clear()

                '対象行からデータを取得
                stcItemsDetail = Me.eshDetail.G_fncGetDetail(intRow)
                ' The header's customer code and price rank are copied onto the row before it goes
                ' to the dialog. This means the dialog sees the values currently on screen, not
                ' the ones stored in the row.
                stcItemsDetail.strCustCd = iedCustCd.Text
                stcItemsDetail.strPriceRankCd = lblPriceRankCd.Text

                ' While the update button is disabled, the dialog gets REFERENCE status instead of
                ' UN_START.
                If Not btnDetailUpd.Enabled Then
                    bytStatus = frmINP001.STATUS.REFERENCE
                End If

                ' Using disposes the dialog once F_fncShowUpdate has returned its result.
                Using frmInput As New frmINP001
                    'データを渡し更新処理を行う
                    stcItemsDetail = frmInput.F_fncShowUpdate(stcItemsDetail, Me.P_stcGroup, Me.eshDetail, bytStatus)

                    ' Only a result with blnReturn True is written back to the same row index.
                    ' After that the sheet is re-sorted, the totals are recalculated and
                    ' F_UpdateFlg is set.
                    If stcItemsDetail.blnReturn Then
                        Me.eshDetail.G_fncSetDetail(stcItemsDetail, intRow, True)
                        Call eshDetail.G_fncSort(0)

                        Call P_fncDetailSum()
                        F_UpdateFlg = True
                    End If
                End Using
            End If

            P_fncDetailUpd = True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


End Class
