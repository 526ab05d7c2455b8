' Loads a saved quotation, chosen by its two numbers, into the form, and holds the lookups and
' header calculations the rest of the form relies on. The display routine clears the form and
' reads the quotation header joined with customer and user rows. It fills controls according to
' the current mode, has the detail sheet load and reprice itself, then sets which controls are
' enabled and rebuilds the header totals. Two helper queries return the highest second number
' under a first number and test whether a kind already exists under it. Other routines copy
' customer master values into the form, switch between the basic and detail tabs, and derive sales
' cost, subtotal, quotation amount and gross margin from label values.
Imports System.Text
Imports TORVAVIK.Win.Controls
Imports System.Data.Common
Imports TORVAVIK.Common.Utility

Partial Public Class frmREG011
    Inherits frmBase

    '見積表示.
    Private Function P_fncDisp(ByRef strNo1 As String, ByRef strNo2 As String) As Boolean
        ' The outer Finally restores the default cursor whether loading succeeds or throws, and
        ' any exception is rethrown unchanged to the caller.
        Try
            P_fncDisp = False

            Me.Cursor = Cursors.WaitCursor

            ' Clearing first means fields this routine does not fill in the current mode, such as
            ' the quotation and validity dates outside update, delete and reference, keep their
            ' cleared values instead of a previous quotation's.
            Call Me.P_fncClear(True, False)

            'データ取得.
            Dim stbSelect As New StringBuilder

            ' Header columns carry a PAR_ alias, and the reader items below are addressed by those
            ' aliases. The customer master and user tables are outer-joined, so a quotation with
            ' no matching row in either still loads and its unsettle flag and updater name read as
            ' empty.
            stbSelect.Append(" SELECT BDT011.CUST_CD           AS PAR_CUST_CD ")
            stbSelect.Append("       ,BDT011.CUST_NM           AS PAR_CUST_NM ")
            stbSelect.Append("       ,BDT011.FORMAL_NM1        AS PAR_FORMAL_NM1 ")
            stbSelect.Append("       ,BDT011.FORMAL_NM2        AS PAR_FORMAL_NM2 ")
            stbSelect.Append("       ,BDT011.FORMAL_NM3        AS PAR_FORMAL_NM3 ")
            stbSelect.Append("       ,BDT011.CUST_CHARGE       AS PAR_CUST_CHARGE ")
            stbSelect.Append("       ,BDT011.CUST_HONORIFIC    AS PAR_CUST_HONORIFIC ")
            stbSelect.Append("       ,BDT011.BRAND_NM          AS PAR_BRAND_NM ")
            stbSelect.Append("       ,BDT011.RESERVE_DT1       AS PAR_RESERVE_DT1 ")
            stbSelect.Append("       ,BDT012.EST_NO1 ")
            stbSelect.Append("       ,BDT012.EST_NO2 ")
            stbSelect.Append("       ,BDT012.EST_DT ")
            stbSelect.Append("       ,BDT012.VALID_DT ")
            stbSelect.Append("       ,BDT012.KIND_DIVISION ")
            stbSelect.Append("       ,BDT012.SUBTITLE ")
            stbSelect.Append("       ,BDT012.PRICE_RANK_CD ")
            stbSelect.Append("       ,BDT012.STAFF_CD ")
            stbSelect.Append("       ,BDT012.STAFF_NM ")
            stbSelect.Append("       ,BDT012.DELIVERY_PLACE ")
            stbSelect.Append("       ,BDT012.COND_MEMO ")
            stbSelect.Append("       ,BDT012.EST_PRICE ")
            stbSelect.Append("       ,BDT012.SALES_COST_RATE ")
            stbSelect.Append("       ,BDT012.SALES_COST ")
            stbSelect.Append("       ,BDT012.DISCOUNT ")
            stbSelect.Append("       ,BDT012.EST_SUM ")
            stbSelect.Append("       ,BDT012.EST_MEMO ")
            stbSelect.Append("       ,BDT012.MEMO ")
            stbSelect.Append("       ,BDT012.UPDT_DT ")
            stbSelect.Append("       ,BDT012.UPDT_USER ")
            stbSelect.Append("       ,BDT012.APPROVAL_FLG ")
            stbSelect.Append("       ,BDT012.APPROVAL_DT ")
            stbSelect.Append("       ,BMT001.USER_NM           AS UPDT_USER_NM ")
            stbSelect.Append("       ,BMT003.UNSETTLE_FLG      AS BMT003_UNSETTLE_FLG ")
            stbSelect.Append(" FROM   (((BDT011 ")
            stbSelect.Append("         INNER JOIN BDT012 ")
            stbSelect.Append("             ON (BDT011.EST_NO1 = BDT012.EST_NO1)) ")
            stbSelect.Append("         LEFT OUTER JOIN BMT003 ")
            stbSelect.Append("             ON (BMT003.CUST_CD = BDT011.CUST_CD)) ")
            stbSelect.Append("         LEFT OUTER JOIN BMT001 ")
            stbSelect.Append("             ON (BMT001.USER_CD = BDT012.UPDT_USER)) ")
            ' Both numbers must match; only the first row the reader returns is used.
            stbSelect.Append(" WHERE  BDT012.EST_NO1 = " & UtilString.ToSql(strNo1))
            stbSelect.Append(" AND    BDT012.EST_NO2 = " & UtilString.ToSql(strNo2))

            Dim dtrMst As DbDataReader
            dtrMst = Nothing

            Try
                ' The inner Finally disposes the reader even if filling a control throws.
                dtrMst = G_objDbClient.ExecuteReader(stbSelect.ToString)

                If dtrMst.Read Then
                    'コード情報.
                    iedCustCd.Text = dtrMst.Item("PAR_CUST_CD") & ""
                    lblCustNm.Text = dtrMst.Item("PAR_CUST_NM") & ""

                    '正式名称情報.
                    iedFormalNm1.Text = dtrMst.Item("PAR_FORMAL_NM1") & ""
                    ' The second and third formal names have no control here and are kept in form
                    ' fields for later use.
                    P_strFormalNm2 = dtrMst.Item("PAR_FORMAL_NM2") & ""
                    P_strFormalNm3 = dtrMst.Item("PAR_FORMAL_NM3") & ""

                    iedCustCharge.Text = dtrMst.Item("PAR_CUST_CHARGE") & ""

                    '敬称.
                    icoCustHonorific.Text = dtrMst.Item("PAR_CUST_HONORIFIC") & ""

                    'ブランド名.
                    iedBrandNm.Text = dtrMst.Item("PAR_BRAND_NM") & ""

                    '予約日.
                    If Me.F_Mode = MODE.KIND_INS OrElse Me.F_Mode = MODE.VERSION_UP OrElse _
                        Me.F_Mode = MODE.UPDATE OrElse Me.F_Mode = MODE.DELETE OrElse _
                        Me.F_Mode = MODE.REFERENCE Then
                        ' The same reservation column feeds both the date and the time control; in
                        ' the other modes both keep their cleared state.
                        Call idaParReserveDt1.SetValue(dtrMst.Item("PAR_RESERVE_DT1"))
                        Call idaParReserveDt1Time.SetValue(dtrMst.Item("PAR_RESERVE_DT1"))
                    End If

                    '種別区分.
                    If Me.F_Mode <> MODE.KIND_INS Then
                        'コピー元.
                        icoSrcKindDivision.SetSelectedIndex(dtrMst.Item("KIND_DIVISION") & "")

                        'コピー先.
                        icoKindDivision.SetSelectedIndex(dtrMst.Item("KIND_DIVISION") & "", CType(2, GrapeCity.Win.Input.TargetMember))
                    End If

                    '担当者情報.
                    iedStaffCd.Text = dtrMst.Item("STAFF_CD") & ""
                    lblStaffNm.Text = dtrMst.Item("STAFF_NM") & ""

                    'サブタイトル.
                    icoSubtitle.Text = dtrMst.Item("SUBTITLE") & ""

                    '更新情報.
                    If Me.F_Mode = MODE.UPDATE OrElse Me.F_Mode = MODE.DELETE OrElse _
                        Me.F_Mode = MODE.REFERENCE Then
                        ' The updater name, update time and the two dates are shown only for
                        ' update, delete and reference.
                        lblUpdtUserNm.Text = dtrMst.Item("UPDT_USER_NM") & ""

                        ' An unparseable or empty update date leaves the label as cleared; a valid
                        ' one is shown as year/month/day hour:minute.
                        If IsDate(dtrMst.Item("UPDT_DT") & "") = True Then
                            lblUpdtDt.Text = CDate(dtrMst.Item("UPDT_DT") & "").ToString("yyyy/MM/dd HH:mm")
                        End If

                        '見積日.
                        idaEstDt.SetValue(dtrMst.Item("EST_DT"))

                        '有効期限.
                        idaValidDt.SetValue(dtrMst.Item("VALID_DT"))

                    End If

                    '納品先.
                    icoDeliveryPlace.Text = dtrMst.Item("DELIVERY_PLACE") & ""

                    '条件特記.
                    icoCondMemo.Text = dtrMst.Item("COND_MEMO") & ""

                    '見積特記.
                    iedEstMemo.Text = dtrMst.Item("EST_MEMO") & ""

                    '備考.
                    iedMemo.Text = dtrMst.Item("MEMO") & ""

                    '価格ランク.
                    lblPriceRankCd.Text = dtrMst.Item("PRICE_RANK_CD") & ""

                    '営業費.
                    inuSalesCost.SetValue(dtrMst.Item("SALES_COST"))

                    '営業費率.
                    icoSalesCostRate.Text = dtrMst.Item("SALES_COST_RATE") & ""

                    '値引き額.
                    inuDiscount.SetValue(dtrMst.Item("DISCOUNT"))

                    '見積シート.
                    Call eshDetail.G_fncDisp(strNo1, strNo2, True)

                    '価格の置き換え.
                    If Me.F_Mode = MODE.EST_REF OrElse Me.F_Mode = MODE.KIND_INS OrElse _
                        Me.F_Mode = MODE.VERSION_UP Then
                        ' Repricing runs only in estimate-reference, kind-insert and version-up
                        ' modes. It reads the customer code and price rank already placed in the
                        ' controls above, so it must come after those assignments and after the
                        ' sheet has loaded its rows.
                        Call eshDetail.G_fncReplacePrice(iedCustCd.Text, lblPriceRankCd.Text, _
                                                         G_stcUserInfo.bytTaxRound, False, 2)
                    End If

                    'グループ情報取得.
                    P_stcGroup = modBaseFunction.G_fncGetGroup(strNo1, strNo2)

                    '見積画面の場合.
                    If Me.F_Mode = MODE.EST_REF OrElse Me.F_Mode = MODE.KIND_INS OrElse _
                        Me.F_Mode = MODE.VERSION_UP OrElse _
                        Me.F_Mode = MODE.UPDATE Then
                        ' Editable modes get enable level 1 and delete or reference get level 3.
                        ' This must precede the unsettle check below, which tests whether the
                        ' customer code is enabled.
                        Call Me.P_fncControlEnabled(1)    'コントロールの使用可否設定.
                    Else
                        Call Me.P_fncControlEnabled(3)
                    End If

                    '再入力ロック項目の設定.
                    If iedCustCd.Enabled AndAlso _
                        UtilNumber.ToByte(dtrMst.Item("BMT003_UNSETTLE_FLG") & "") = 1 Then    'アクティブ代理未清算客先の場合.
                        ' With the customer code enabled and the master's unsettle flag equal to
                        ' 1, the formal name gets setting 1, otherwise 2. An empty or missing flag
                        ' converts to a value other than 1 and takes the else branch.
                        Call G_fncSetInputManConfig(iedFormalNm1, 1)
                    Else
                        Call G_fncSetInputManConfig(iedFormalNm1, 2)
                    End If

                    '入力補助コントロールの設定.
                    If Me.F_Mode <> MODE.EST_REF AndAlso Me.F_Mode <> MODE.KIND_INS Then
                        ' Kind input assistance is set only outside estimate-reference and
                        ' kind-insert modes.
                        Call G_fncSetInputManConfig(icoKindDivision, 2)  '種別区分の入力補助.
                    End If

                    ' The sheet is sorted before the header sum is built from it.
                    With eshDetail
                        'シート表示.
                        Call .G_fncSort(1)
                    End With

                    'ヘッダー部作成.
                    Call Me.P_fncDetailSum()

                    ' Cleared last, after every field has been filled, so the freshly loaded
                    ' quotation starts out unchanged.
                    P_blnChangeFlg = False

                    '承認済見積書の場合メッセージを表示する.
                    If Me.F_Mode = MODE.REFERENCE AndAlso btnPrint.Visible = True Then

                        ' In reference mode with a visible print button, the below-standard-cost
                        ' warning appears only when the approval flag is 1 and no approval date is
                        ' stored. Print is enabled whether or not the warning shows.
                        If UtilNumber.ToByte(dtrMst.Item("APPROVAL_FLG") & "") = 1 AndAlso IsDBNull(dtrMst.Item("APPROVAL_DT")) Then
                            Call G_fncMsgBox("見積金額合計が標準原価合計を下回っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If

                        btnPrint.Enabled = True
                    End If

                    ' Registration is disabled only in reference mode.
                    btnReg.Enabled = Not (Me.F_Mode = MODE.REFERENCE)

                    ' The update flag is False for update and reference and True in every other
                    ' mode.
                    If Me.F_Mode = MODE.UPDATE OrElse Me.F_Mode = MODE.REFERENCE Then
                        F_UpdateFlg = False
                    Else
                        F_UpdateFlg = True
                    End If


                Else
                    ' A missing quotation only shows a message, and the function still returns
                    ' True.
                    Call G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            Finally
                If Not dtrMst Is Nothing Then dtrMst.Dispose()
            End Try

            ' True means no exception occurred, not that a row was found.
            Return True

        Catch ex As Exception
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function


    '最大No.2の取得.
    Private Function P_fncGetMaxNo2(ByRef strNo1 As String, ByRef strKindDivision As String, _
                                    Optional ByRef blnKindDivision As Boolean = True) As String

        Try
            ' Returns "" when no row matches, because MAX over no rows yields a single NULL, which
            ' the concatenation turns into "".
            P_fncGetMaxNo2 = ""

            Dim stbSelect As New StringBuilder

            stbSelect.Append(" SELECT MAX(BDT012.EST_NO2) AS EST_NO2 ")
            stbSelect.Append(" FROM   BDT012 ")
            stbSelect.Append(" WHERE  BDT012.EST_NO1   = " & UtilString.ToSql(strNo1))
            ' When the kind filter is on, an empty kind is matched with IS NULL, since an equality
            ' test never matches a NULL column. When the filter is off, the maximum covers every
            ' kind under the first number.
            If blnKindDivision = True Then
                If strKindDivision <> "" Then
                    stbSelect.Append(" AND    BDT012.KIND_DIVISION = " & UtilString.ToSql(strKindDivision))
                Else
                    stbSelect.Append(" AND    BDT012.KIND_DIVISION IS NULL ")
                End If
            End If

            Dim drMst As DbDataReader
            drMst = Nothing

            Try
                drMst = G_objDbClient.ExecuteReader(stbSelect.ToString)

                If drMst.Read = True Then
                    P_fncGetMaxNo2 = drMst.Item("EST_NO2") & ""
                End If

            Finally
                If drMst Is Nothing = False Then drMst.Dispose()
            End Try

        Catch ex As Exception
            ' The result is reset to "" before rethrowing.
            P_fncGetMaxNo2 = "" : Throw
        End Try
    End Function

    '種別存在チェック.
    Private Function P_fncKindExists(ByRef strNo1 As String, ByRef icoKindDivision As GrapeCity.Win.Input.Combo) As Boolean

        Try
            P_fncKindExists = False

            Dim stbSelect As New StringBuilder

            stbSelect.Append(" SELECT EST_NO1 ")
            stbSelect.Append(" FROM   BDT012 ")
            stbSelect.Append(" WHERE  BDT012.EST_NO1 = " & UtilString.ToSql(strNo1))
            ' No selected item or empty combo text counts as "no kind" and is matched with IS
            ' NULL. Otherwise the selected item's Value is compared, not its displayed text.
            If icoKindDivision.SelectedItem Is Nothing OrElse _
                icoKindDivision.Text = "" Then
                stbSelect.Append(" AND    BDT012.KIND_DIVISION IS NULL ")
            Else
                stbSelect.Append(" AND    BDT012.KIND_DIVISION = " & UtilString.ToSql(icoKindDivision.SelectedItem.Value.ToString))
            End If

            Dim drMst As DbDataReader
            drMst = Nothing

            Try
                drMst = G_objDbClient.ExecuteReader(stbSelect.ToString)

                ' Any one matching row is enough to report that the kind exists.
                If drMst.Read = True Then
                    P_fncKindExists = True
                End If

            Finally
                If drMst Is Nothing = False Then drMst.Dispose()
            End Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    '客先情報セット.
    Private Function P_fncSetCustInfo() As Boolean

        Try
            ' Master values are looked up from whatever customer code is currently in the field.
            Dim stcCust As New CustMaster(iedCustCd.Text)

            P_fncSetCustInfo = False

            iedFormalNm1.Text = stcCust.strFormalNm1

            P_strFormalNm2 = stcCust.strFormalNm2
            P_strFormalNm3 = stcCust.strFormalNm3

            ' Here an unsettled customer gets setting 0, while the display routine uses 1 for the
            ' same condition. Either way the else case is 2.
            If iedCustCd.Enabled AndAlso stcCust.bytUnsettleFlg = 1 Then  'アクティブ代理未清算客先の場合.
                Call G_fncSetInputManConfig(iedFormalNm1, 0)
            Else
                Call G_fncSetInputManConfig(iedFormalNm1, 2)
            End If

            '売上担当者設定.
            If stcCust.strSalesUserCd <> "" Then
                iedStaffCd.Text = stcCust.strSalesUserCd
                lblStaffNm.Text = stcCust.strSalesUserNm
            End If

            '価格ランクセット.
            lblPriceRankCd.Text = stcCust.strPriceRankCd

            stcCust = Nothing

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    'タブ選択処理.
    Private Function P_fncSetTab(ByRef btnButton As System.Windows.Forms.Button) As Boolean

        Try
            P_fncSetTab = False

            'フォーカス設定.
            Call G_fncButtonFocus(Me, btnButton)

            'タブグループボックスの表示、非表示を切り替える.
            grpTabBasic.Visible = True
            ' Both groups are made visible, then each is set by comparing the button with its tab.
            ' Any button other than the two tab buttons leaves both groups and the sheet hidden.
            grpTabDetail.Visible = True

            grpTabBasic.Visible = btnButton.Equals(btnTabBasic)
            grpTabDetail.Visible = btnButton.Equals(btnTabDetail)

            '見積シートの表示、非表示を切り替える.
            eshDetail.Visible = grpTabDetail.Visible

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    'ヘッダー部計算処理.
    Private Function P_fncSumCalc() As Boolean

        Try
            P_fncSumCalc = False

            ' An empty rate leaves the sales cost as entered. A non-numeric rate sets it to 0.
            ' Otherwise sales cost is the target times the rate over 100, rounded; for example, a
            ' target of 200000 at rate 5 gives 10000.
            If icoSalesCostRate.Text <> "" Then                                     '営業費（率入力).
                If IsNumeric(icoSalesCostRate.Text) Then
                    ' An empty target label is written as "0" so the decimal conversion reads
                    ' zero.
                    If lblTargetSalesCost.Text = "" Then
                        lblTargetSalesCost.Text = "0"
                    End If

                    inuSalesCost.SetValue(UtilNumber.DecRound(CDec(lblTargetSalesCost.Text) * CDec(icoSalesCostRate.Text) / 100))
                Else
                    inuSalesCost.Value = 0
                End If
            End If

            ' Empty sum labels are set to "0" for the same reason before their numeric values are
            ' read.
            If lblPriceSum.Text = "" Then
                lblPriceSum.Text = "0"
            End If

            ' Subtotal is the price sum plus the sales cost, and the quotation amount is the
            ' subtotal minus the discount.
            lblSubTotal.SetNumber(UtilNumber.ToLong(lblPriceSum.ToLong + inuSalesCost.Value))

            lblEstSum.SetNumber(UtilNumber.ToLong(lblSubTotal.ToLong - inuDiscount.Value))   '見積金額.

            If lblCostSum.Text = "" Then
                lblCostSum.Text = "0"
            End If

            ' Gross margin is the quotation amount minus the cost sum. For example, 110000 less
            ' 88000 gives 22000.
            lblGrossMargin.SetNumber(UtilNumber.ToLong(lblEstSum.ToLong - lblCostSum.ToLong))
            '粗利率.
            If lblEstSum.ToLong = 0 Then
                ' A zero quotation amount would divide by zero, so the rate shows "--" and its
                ' color is reset to the normal window text.
                lblGrossMarginRate.Text = "--"
                lblGrossMarginRate.ForeColor = SystemColors.WindowText
            Else
                ' The rate is the margin over the amount times 100, rounded to one decimal; 22000
                ' over 110000 gives 20.0.
                lblGrossMarginRate.SetNumber(UtilNumber.DecRound(((lblGrossMargin.ToLong / lblEstSum.ToLong) * 100), 1), 1)
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
