' Saves an estimate entered on this form into four tables: a header row in BDT011, one
' detail-number row in BDT012, item lines in BDT013 and group names in BDT014. P_fncInsertUpdate
' runs the whole save. Its mode decides whether header and detail rows are inserted or updated,
' and it calls P_fncGetEstNo1 for a new header number and P_fncGetEstNo2 for a new detail number
' and its sequence. Both numbers are written back into the iedEstNo1 and iedEstNo2 text boxes, and
' those boxes are also inputs: the update paths and P_fncGetEstNo2 read them, so the header number
' must be on screen before a detail number is drawn. Item and group rows are deleted and rewritten
' in full on every save, and a closing cost check can mark the detail row for approval.
Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility
Imports System.Text
Imports GrapeCity.Win.BaseGrid
Imports PelreFen.modBaseFunction
Imports PelreFen.modBaseStructure

Partial Public Class frmREG011
    Inherits frmBase

#Region "◇データ更新処理 ( Private Function P_fncInsertUpdate(ByRef bytMODE As Byte, ByRef stcItemsDetail() As ItemsDetail) As Boolean )"
    ' ------------------------------------------------------------------------
    ' 機能      :データ更新処理
    ' 返り値    :True  - 成功、False - 失敗
    ' 機能説明  :データ更新を行う
    ' 備考      :
    ' ------------------------------------------------------------------------
    Private Function P_fncInsertUpdate(ByRef bytMODE As Byte, _
                                       ByRef stcItemsDetail() As modBaseStructure.ItemsDetail) As Boolean

        ' Runs the save in a fixed order: header, detail row, item lines, groups, then the cost
        ' check. bytMODE 1 inserts both header and detail rows, 2 updates the header and inserts a
        ' new detail row, and any other value updates both. The method either returns True or
        ' rethrows the exception from a failed statement, so callers see failure as an exception,
        ' not as False.
        Try
            P_fncInsertUpdate = False

            Dim strEstNo1 As String = ""
            Dim strEstNo2 As String = ""
            ' In the insert path P_fncGetEstNo2 fills this and it is written to SEQ_NO. It is not
            ' used when the detail row is updated.
            Dim lngSeqNo As Integer = 0

            If bytMODE = 1 Then
                ' A fresh number is drawn from the SAT002 counter before the insert, so each new
                ' header gets the next value in the current year's range.
                strEstNo1 = P_fncGetEstNo1()

                Dim sbSQL As New StringBuilder()

                sbSQL.Append(" INSERT INTO BDT011 ")
                sbSQL.Append(" ( ")
                sbSQL.Append("     [EST_NO1] ")
                sbSQL.Append("    ,[UPDT_DT] ")
                sbSQL.Append("    ,[UPDT_USER] ")
                sbSQL.Append("    ,[ISRT_DT] ")
                sbSQL.Append("    ,[ISRT_USER] ")
                sbSQL.Append("    ,[CUST_CD] ")
                sbSQL.Append("    ,[CUST_NM] ")
                sbSQL.Append("    ,[FORMAL_NM1] ")
                sbSQL.Append("    ,[FORMAL_NM2] ")
                sbSQL.Append("    ,[FORMAL_NM3] ")
                sbSQL.Append("    ,[CUST_CHARGE] ")
                sbSQL.Append("    ,[CUST_HONORIFIC] ")
                sbSQL.Append("    ,[CUST_BRAND_CD] ")
                sbSQL.Append("    ,[CUST_BRAND_NM] ")
                sbSQL.Append("    ,[BRAND_NM] ")
                sbSQL.Append("    ,[EST_QUANTITY] ")
                sbSQL.Append("    ,[EST_UNIT] ")
                sbSQL.Append("    ,[RESERVE_DT1] ")
                sbSQL.Append("    ,[RESERVE_DT2] ")
                sbSQL.Append("    ,[RESERVE_DT3] ")
                sbSQL.Append("    ,[RESERVE_DT4] ")
                sbSQL.Append("    ,[RESERVE_DT5] ")
                sbSQL.Append("    ,[SECU_LVL] ")
                sbSQL.Append(" ) ")
                sbSQL.Append(" VALUES ")
                sbSQL.Append(" ( ")
                ' The creation and update stamps both take the database's NOW() and the logged-in
                ' user's code, so a new row starts with matching insert and update values.
                sbSQL.Append("		" & UtilString.ToSql(strEstNo1))
                sbSQL.Append("    ,NOW() ")
                sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                sbSQL.Append("    ,NOW() ")
                sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                sbSQL.Append("    ," & iedCustCd.ToSql)
                sbSQL.Append("    ," & lblCustNm.ToSql)
                sbSQL.Append("    ," & iedFormalNm1.ToSql)
                sbSQL.Append("    ," & UtilString.ToSql(P_strFormalNm2))
                sbSQL.Append("    ," & UtilString.ToSql(P_strFormalNm3))
                sbSQL.Append("    ," & iedCustCharge.ToSql)
                sbSQL.Append("    ," & icoCustHonorific.ToSql)
                ' Brand code, brand name, estimate quantity, unit and reserve dates 2 to 5 are
                ' written as NULL. Only RESERVE_DT1 takes a screen value, formatted as a small
                ' date-time.
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ," & iedBrandNm.ToSql)
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ," & idaParReserveDt1.ToSql(SqlDateMember.SmallDateTime))
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append(" ) ")

                G_objDbClient.ExecuteNonQuery(sbSQL.ToString)
            Else
                ' On update the key comes from the text box, so the screen must already show the
                ' number of an existing header. This UPDATE leaves the insert stamps and the
                ' columns nulled at insert untouched.
                strEstNo1 = iedEstNo1.Text

                Dim sbSQL As New StringBuilder()

                sbSQL.Append(" UPDATE  BDT011 ")
                sbSQL.Append(" SET		[UPDT_DT]        = NOW() ")
                sbSQL.Append("        ,[UPDT_USER]      = " & UtilString.ToSql(G_stcUserInfo.strUserCd))
                sbSQL.Append("        ,[CUST_CD]        = " & iedCustCd.ToSql)
                sbSQL.Append("        ,[CUST_NM]        = " & lblCustNm.ToSql)
                sbSQL.Append("        ,[FORMAL_NM1]     = " & iedFormalNm1.ToSql)
                sbSQL.Append("        ,[FORMAL_NM2]     = " & UtilString.ToSql(P_strFormalNm2))
                sbSQL.Append("        ,[FORMAL_NM3]     = " & UtilString.ToSql(P_strFormalNm3))
                sbSQL.Append("        ,[CUST_CHARGE]    = " & iedCustCharge.ToSql)
                sbSQL.Append("        ,[CUST_HONORIFIC] = " & icoCustHonorific.ToSql)
                sbSQL.Append("        ,[BRAND_NM]       = " & iedBrandNm.ToSql)
                sbSQL.Append("        ,[RESERVE_DT1]    = " & idaParReserveDt1.ToSql(SqlDateMember.SmallDateTime))
                ' Keyed on EST_NO1 alone. If no row matches, nothing changes and the save carries
                ' on, because the affected-row count is not checked.
                sbSQL.Append(" WHERE   [EST_NO1]        = " & UtilString.ToSql(strEstNo1))

                G_objDbClient.ExecuteNonQuery(sbSQL.ToString)
            End If

            ' This write-back must come before the detail step. P_fncGetEstNo2 builds its
            ' MAX(SEQ_NO) query from iedEstNo1, so in mode 1 it would otherwise count against
            ' whatever the box held before.
            iedEstNo1.Text = strEstNo1

            If bytMODE = 1 Or bytMODE = 2 Then
                ' Returns the detail number and sets lngSeqNo through ByRef. Both are stored
                ' below, so the next call for the same header and kind continues from this
                ' sequence.
                strEstNo2 = P_fncGetEstNo2(lngSeqNo)

                Dim sbSQL As New StringBuilder()

                sbSQL.Append(" INSERT INTO BDT012 ")
                sbSQL.Append(" ( ")
                sbSQL.Append("		[EST_NO1] ")
                sbSQL.Append("    ,[EST_NO2] ")
                sbSQL.Append("    ,[UPDT_DT] ")
                sbSQL.Append("    ,[UPDT_USER] ")
                sbSQL.Append("    ,[ISRT_DT] ")
                sbSQL.Append("    ,[ISRT_USER] ")
                sbSQL.Append("    ,[KIND_DIVISION] ")
                sbSQL.Append("    ,[SEQ_NO] ")
                sbSQL.Append("    ,[EST_DT] ")
                sbSQL.Append("    ,[SUBTITLE] ")
                sbSQL.Append("    ,[CUST_ADMIN_NO] ")
                sbSQL.Append("    ,[PRICE_RANK_CD] ")
                sbSQL.Append("    ,[STAFF_CD] ")
                sbSQL.Append("    ,[STAFF_NM] ")
                sbSQL.Append("    ,[START_DT] ")
                sbSQL.Append("    ,[END_DT] ")
                sbSQL.Append("    ,[DELIVERY_PLACE] ")
                sbSQL.Append("    ,[ADDRESS_CD] ")
                sbSQL.Append("    ,[COND_MEMO] ")
                sbSQL.Append("    ,[RESERVE_DT1] ")
                sbSQL.Append("    ,[RESERVE_DT2] ")
                sbSQL.Append("    ,[RESERVE_DT3] ")
                sbSQL.Append("    ,[RESERVE_DT4] ")
                sbSQL.Append("    ,[RESERVE_DT5] ")
                sbSQL.Append("    ,[RESERVE_DT6] ")
                sbSQL.Append("    ,[RESERVE_DT7] ")
                sbSQL.Append("    ,[RESERVE_DT8] ")
                sbSQL.Append("    ,[RESERVE_DT9] ")
                sbSQL.Append("    ,[RESERVE_DT10] ")
                sbSQL.Append("    ,[VALID_DT] ")
                sbSQL.Append("    ,[EST_PRICE] ")
                sbSQL.Append("    ,[SALES_COST_RATE] ")
                sbSQL.Append("    ,[SALES_COST] ")
                sbSQL.Append("    ,[DISCOUNT] ")
                sbSQL.Append("    ,[EST_SUM] ")
                sbSQL.Append("    ,[EST_MEMO] ")
                sbSQL.Append("    ,[MEMO] ")
                sbSQL.Append("    ,[APPROVAL_FLG] ")
                sbSQL.Append("    ,[APPROVAL_DT] ")
                sbSQL.Append("    ,[APPROVAL_NO] ")
                sbSQL.Append("    ,[PRINTOUT_DT] ")
                sbSQL.Append("    ,[EST_QUANTITY] ")
                sbSQL.Append("    ,[EST_UNIT] ")
                sbSQL.Append("    ,[SECU_LVL] ")
                sbSQL.Append("    ,[EST_REQ_MEMO] ")
                sbSQL.Append(" ) ")
                sbSQL.Append(" VALUES ")
                sbSQL.Append(" ( ")
                sbSQL.Append("		" & UtilString.ToSql(strEstNo1))
                sbSQL.Append("    ," & UtilString.ToSql(strEstNo2))
                sbSQL.Append("    ,NOW() ")
                sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                sbSQL.Append("    ,NOW() ")
                sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                ' KIND_DIVISION is stored from the combo's text, the same member P_fncGetEstNo2
                ' filters on when it looks for the highest sequence.
                sbSQL.Append("    ," & icoKindDivision.ToSql(GrapeCity.Win.Input.TargetMember.Text, SqlStringMember.Dummy))
                sbSQL.Append("    ," & lngSeqNo.ToString())
                sbSQL.Append("    ," & idaEstDt.ToSql())
                sbSQL.Append("    ," & icoSubtitle.ToSql())
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ," & lblPriceRankCd.ToSql())
                sbSQL.Append("    ," & iedStaffCd.ToSql())
                sbSQL.Append("    ," & lblStaffNm.ToSql())
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ," & icoDeliveryPlace.ToSql())
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ," & icoCondMemo.ToSql())
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ," & idaValidDt.ToSql())
                ' Totals shown in labels are converted to whole numbers and written without
                ' quotes.
                sbSQL.Append("    ," & lblPriceSum.ToLong().ToString())
                ' A rate that is not numeric, including an empty box, is stored as NULL instead of
                ' going through the conversion.
                If IsNumeric(icoSalesCostRate.Text) Then
                    sbSQL.Append("," & UtilNumber.ToInt(icoSalesCostRate.Text))
                Else
                    sbSQL.Append(",NULL ")
                End If
                sbSQL.Append("    ," & inuSalesCost.ToSql())
                sbSQL.Append("    ," & inuDiscount.ToSql())
                sbSQL.Append("    ," & lblEstSum.ToLong().ToString())
                sbSQL.Append("    ," & iedEstMemo.ToSql())
                sbSQL.Append("    ," & iedMemo.ToSql())
                ' A new detail row starts unapproved, with empty approval date, approval number
                ' and print date. The cost check further down may raise the flag.
                sbSQL.Append("    ,0 ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append("    ,NULL ")
                sbSQL.Append(" ) ")

                G_objDbClient.ExecuteNonQuery(sbSQL.ToString)
            Else
                ' Updates an existing detail row, keyed by both numbers taken from the screen.
                strEstNo2 = iedEstNo2.Text

                Dim sbSQL As New StringBuilder()

                sbSQL.Append(" UPDATE  BDT012 ")
                sbSQL.Append(" SET		[UPDT_DT]         = NOW() ")
                sbSQL.Append("        ,[UPDT_USER]       = " & UtilString.ToSql(G_stcUserInfo.strUserCd))
                sbSQL.Append("        ,[EST_DT]          = " & idaEstDt.ToSql())
                sbSQL.Append("        ,[SUBTITLE]        = " & icoSubtitle.ToSql())
                sbSQL.Append("        ,[PRICE_RANK_CD]   = " & lblPriceRankCd.ToSql())
                sbSQL.Append("        ,[STAFF_CD]        = " & iedStaffCd.ToSql())
                sbSQL.Append("        ,[STAFF_NM]        = " & lblStaffNm.ToSql())
                sbSQL.Append("        ,[DELIVERY_PLACE]  = " & icoDeliveryPlace.ToSql())
                sbSQL.Append("        ,[COND_MEMO]       = " & icoCondMemo.ToSql())
                sbSQL.Append("        ,[VALID_DT]        = " & idaValidDt.ToSql())
                sbSQL.Append("        ,[EST_PRICE]       = " & lblPriceSum.ToLong().ToString())
                If IsNumeric(icoSalesCostRate.Text) Then
                    sbSQL.Append("    ,[SALES_COST_RATE] = " & UtilNumber.ToInt(icoSalesCostRate.Text))
                Else
                    sbSQL.Append("    ,[SALES_COST_RATE] = NULL ")
                End If
                sbSQL.Append("        ,[SALES_COST]      = " & inuSalesCost.ToSql())
                sbSQL.Append("        ,[DISCOUNT]        = " & inuDiscount.ToSql())
                sbSQL.Append("        ,[EST_SUM]         = " & lblEstSum.ToLong().ToString())
                sbSQL.Append("        ,[EST_MEMO]        = " & iedEstMemo.ToSql())
                sbSQL.Append("        ,[MEMO]            = " & iedMemo.ToSql())
                ' Every edit resets approval and clears the print date, so a row that was approved
                ' goes back to unapproved when it is saved again.
                sbSQL.Append("        ,[APPROVAL_FLG]    = 0 ")
                sbSQL.Append("        ,[APPROVAL_DT]     = NULL ")
                sbSQL.Append("        ,[APPROVAL_NO]     = NULL ")
                sbSQL.Append("        ,[PRINTOUT_DT]     = NULL ")
                sbSQL.Append(" WHERE   [EST_NO1]         = " & UtilString.ToSql(strEstNo1))
                ' Both numbers must match, so other detail rows under the same header keep their
                ' values.
                sbSQL.Append(" AND		[EST_NO2]         = " & UtilString.ToSql(strEstNo2))

                G_objDbClient.ExecuteNonQuery(sbSQL.ToString)
            End If

            ' The update paths read both boxes as their keys, so showing the numbers here lets a
            ' later save of this screen target the same rows.
            iedEstNo2.Text = strEstNo2

            ' Item lines are replaced wholesale. Every existing BDT013 row for this estimate is
            ' removed first, so lines removed on screen do not stay in the table.
            Dim st As New StringBuilder
            st.Append(" DELETE FROM BDT013 ")
            st.Append(" WHERE  EST_NO1 = " & UtilString.ToSql(strEstNo1))
            st.Append(" AND    EST_NO2 = " & UtilString.ToSql(strEstNo2))
            G_objDbClient.ExecuteNonQuery(st.ToString)

            Dim lngCostSum As Long = 0
            ' intDetailNo counts array positions, not saved rows. It advances even for skipped
            ' entries, so items A, blank, B are stored with DETAIL_NO 1 and 3.
            Dim intDetailNo As Integer = 1

            ' If the array is Nothing, the estimate has no item lines after the delete above, and
            ' lngCostSum stays 0.
            If Not (stcItemsDetail Is Nothing) Then
                For Each stcItem In stcItemsDetail
                    ' Entries with an empty item code are not stored and add nothing to the cost
                    ' total.
                    If stcItem.strItemsCd <> "" Then
                        Dim sbSQL As New StringBuilder()

                        sbSQL.Append(" INSERT INTO BDT013 ")
                        sbSQL.Append(" ( ")
                        sbSQL.Append("     [EST_NO1] ")
                        sbSQL.Append("    ,[EST_NO2] ")
                        sbSQL.Append("    ,[DETAIL_NO] ")
                        sbSQL.Append("    ,[UPDT_DT] ")
                        sbSQL.Append("    ,[UPDT_USER] ")
                        sbSQL.Append("    ,[ISRT_DT] ")
                        sbSQL.Append("    ,[ISRT_USER] ")
                        sbSQL.Append("    ,[ITEMS_CD] ")
                        sbSQL.Append("    ,[QUANTITY_VALUE] ")
                        sbSQL.Append("    ,[DETAIL1_VALUE] ")
                        sbSQL.Append("    ,[DETAIL2_VALUE] ")
                        sbSQL.Append("    ,[DETAIL3_VALUE] ")
                        sbSQL.Append("    ,[DETAIL4_VALUE] ")
                        sbSQL.Append("    ,[DETAIL5_VALUE] ")
                        sbSQL.Append("    ,[UNIT] ")
                        sbSQL.Append("    ,[UNIT_PRICE] ")
                        sbSQL.Append("    ,[PRICE] ")
                        sbSQL.Append("    ,[UNIT_COST] ")
                        sbSQL.Append("    ,[COST] ")
                        sbSQL.Append("    ,[GROUP_NO] ")
                        sbSQL.Append("    ,[SALES_COST_FLG] ")
                        sbSQL.Append("    ,[TAX_FLG] ")
                        sbSQL.Append("    ,[DETAIL_MEMO] ")
                        sbSQL.Append(" ) ")
                        sbSQL.Append(" VALUES ")
                        sbSQL.Append(" ( ")
                        sbSQL.Append("		" & UtilString.ToSql(strEstNo1))
                        sbSQL.Append("    ," & UtilString.ToSql(strEstNo2))
                        ' The header number, detail number and DETAIL_NO together identify each
                        ' line.
                        sbSQL.Append("    ," & intDetailNo.ToString())
                        sbSQL.Append("    ,NOW() ")
                        sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                        sbSQL.Append("    ,NOW() ")
                        sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strItemsCd))
                        sbSQL.Append("    ," & stcItem.lngQuantityValue.ToString())
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strDetail1Value))
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strDetail2Value))
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strDetail3Value))
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strDetail4Value))
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strDetail5Value))
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strUnit))
                        ' Prices and costs are taken from the array as already computed; nothing
                        ' is recalculated here.
                        sbSQL.Append("    ," & stcItem.dblUnitPrice.ToString())
                        sbSQL.Append("    ," & stcItem.intPrice.ToString())
                        sbSQL.Append("    ," & stcItem.dblUnitCost.ToString())
                        sbSQL.Append("    ," & stcItem.intCost.ToString())
                        sbSQL.Append("    ," & stcItem.intGroupNo.ToString())
                        ' Both flags are inverted when stored. A value of 1 in the array is saved
                        ' as 0, and any other value, including 0, is saved as 1.
                        If stcItem.bytSalesCostFlg = 1 Then
                            sbSQL.Append(",0 ")
                        Else
                            sbSQL.Append(",1 ")
                        End If
                        If stcItem.bytTaxFlg = 1 Then
                            sbSQL.Append(",0 ")
                        Else
                            sbSQL.Append(",1 ")
                        End If
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strDetailMemo))
                        sbSQL.Append(" ) ")

                        G_objDbClient.ExecuteNonQuery(sbSQL.ToString)

                        ' Only stored lines add to lngCostSum, which feeds the approval check at
                        ' the end.
                        lngCostSum = lngCostSum + stcItem.intCost
                    End If
                    intDetailNo = intDetailNo + 1
                Next
            End If

            ' Group names get the same delete-then-insert treatment, using the form-level
            ' P_stcGroup instead of a parameter.
            Dim sb As New StringBuilder

            sb.Append(" DELETE FROM BDT014 ")
            sb.Append(" WHERE  EST_NO1 = " & UtilString.ToSql(strEstNo1))
            sb.Append(" AND    EST_NO2 = " & UtilString.ToSql(strEstNo2))
            G_objDbClient.ExecuteNonQuery(sb.ToString)

            If Not (P_stcGroup Is Nothing) Then
                For Each stcItem In P_stcGroup
                    ' Groups numbered 0 or below are not saved. Group numbers are not checked
                    ' against the GROUP_NO values on the item lines.
                    If stcItem.intGroupNo > 0 Then
                        Dim sbSQL As New StringBuilder()

                        sbSQL.Append(" INSERT INTO BDT014 ")
                        sbSQL.Append(" ( ")
                        sbSQL.Append("     [EST_NO1] ")
                        sbSQL.Append("    ,[EST_NO2] ")
                        sbSQL.Append("    ,[GROUP_NO] ")
                        sbSQL.Append("    ,[UPDT_DT] ")
                        sbSQL.Append("    ,[UPDT_USER] ")
                        sbSQL.Append("    ,[ISRT_DT] ")
                        sbSQL.Append("    ,[ISRT_USER] ")
                        sbSQL.Append("    ,[GROUP_NM] ")
                        sbSQL.Append(" ) ")
                        sbSQL.Append(" VALUES ")
                        sbSQL.Append(" ( ")
                        sbSQL.Append("     " & UtilString.ToSql(strEstNo1))
                        sbSQL.Append("    ," & UtilString.ToSql(strEstNo2))
                        sbSQL.Append("    ," & stcItem.intGroupNo.ToString())
                        sbSQL.Append("    ,NOW() ")
                        sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                        sbSQL.Append("    ,NOW() ")
                        sbSQL.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                        sbSQL.Append("    ," & UtilString.ToSql(stcItem.strGroupNm))
                        sbSQL.Append(" ) ")

                        G_objDbClient.ExecuteNonQuery(sbSQL.ToString)
                    End If
                Next
            End If

            ' Flags the detail row when the summed item cost equals or exceeds the estimate total,
            ' unless both are 0. For example, costs of 12000 or 10000 against a total of 10000 set
            ' APPROVAL_FLG to 1. Costs of 8000 against 10000, or 0 against 0, leave the 0 written
            ' earlier.
            If Not (lngCostSum = 0 AndAlso lblEstSum.ToLong() = 0) AndAlso (lngCostSum >= lblEstSum.ToLong()) Then
                Dim sbSQL As New StringBuilder()

                sbSQL.Append(" UPDATE  BDT012 ")
                sbSQL.Append(" SET		[APPROVAL_FLG]    = 1 ")
                sbSQL.Append("        ,[APPROVAL_DT]     = NULL ")
                sbSQL.Append("        ,[APPROVAL_NO]     = NULL ")
                sbSQL.Append(" WHERE   [EST_NO1]         = " & UtilString.ToSql(strEstNo1))
                sbSQL.Append(" AND		[EST_NO2]         = " & UtilString.ToSql(strEstNo2))

                G_objDbClient.ExecuteNonQuery(sbSQL.ToString)

                ' The warning says the estimate total is below the standard cost total. It appears
                ' only after the flag has been saved, and it does not stop the method from
                ' returning True.
                Dim strMSG As String = "見積金額合計が標準原価合計を下回っています。"
                Dim intMODE As Integer = vbOKOnly + vbExclamation
                Dim strTITLE As String = My.Application.Info.Title
                modBaseFunction.G_fncMsgBox(strMSG, intMODE, strTITLE)
            End If

            ' Reached only when every statement above ran without an exception.
            P_fncInsertUpdate = True

        Catch ex As Exception

            ' Rethrown with its original stack. Nothing here undoes statements that already ran.
            Throw

        End Try
    End Function
#End Region

#Region "◇見積№採番処理 ( Private Function P_fncGetEstNo1() As String )"
    ' ------------------------------------------------------------------------
    ' 機能      :見積№採番処理
    ' 返り値    :見積№（新規採番）
    ' 機能説明  :採番マスタに存在する場合はカレントナンバーを＋１して採番
    '             マスタに存在しない場合は新規登録を行い連番1を採番する
    ' 備考      :
    ' ------------------------------------------------------------------------
    Private Function P_fncGetEstNo1() As String

        ' Draws the next header number from the SAT002 counter row for code BDT011 and the current
        ' year. It creates that row if missing, advances or wraps its CRNT_NO, stores it, and
        ' returns the value zero-padded to the configured width.
        P_fncGetEstNo1 = ""

        Try
            ' intNumberingFlg first holds a setting that picks the year basis: 0 means the
            ' calendar year, any other value the settlement year from G_fncGetSettleYear. The
            ' variable is later reused for the row count. intDigit is the total width of a header
            ' number.
            Dim intNumberingFlg As Integer = UtilNumber.ToInt(modBaseFunction.G_fncGetSystemConfig("SAT002.CRNT_NO", "*", 1))
            Dim intDigit As Integer = UtilNumber.ToInt(modBaseFunction.G_fncGetSystemConfig("NUMBER_DIGIT", "BDT011", 1))
            Dim strSubCd As String
            Dim strYear As String

            If intNumberingFlg = 0 Then
                strYear = G_objDbClient.Sysdate.ToString("yy")
            Else
                ' The settlement year is formatted as four digits and its last two are kept,
                ' matching the two-digit form of the calendar branch.
                strYear = modBaseFunction.G_fncGetSettleYear(G_objDbClient.Sysdate, 0).ToString("0000").Substring(2, 2)
            End If
            ' There is one counter row per year: a year of 25 gives SUB_CD "25000".
            strSubCd = strYear & "000"

            Dim sb As New StringBuilder()
            sb.Append(" SELECT  COUNT(CODE) AS CNT ")
            sb.Append(" FROM	SAT002 ")
            sb.Append(" WHERE	CODE   = 'BDT011' ")
            sb.Append(" AND		SUB_CD = " & UtilString.ToSql(strSubCd))

            ' After this read, intNumberingFlg holds the number of counter rows for the year key
            ' instead of the year-basis setting.
            Using dbDataReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sb.ToString())
                If dbDataReader.Read() Then
                    intNumberingFlg = UtilNumber.ToInt(dbDataReader("CNT"))
                End If
            End Using

            '採番マスタに存在しない場合
            If intNumberingFlg = 0 Then
                sb = New StringBuilder()
                sb.Append(" INSERT INTO	SAT002 ")
                sb.Append(" ( ")
                sb.Append("     [CODE] ")
                sb.Append("    ,[SUB_CD] ")
                sb.Append("    ,[CRNT_NO] ")
                sb.Append("    ,[START_NO] ")
                sb.Append("    ,[END_NO] ")
                sb.Append(" ) ")
                sb.Append(" VALUES ")
                sb.Append(" ( ")
                sb.Append("     'BDT011' ")
                sb.Append("    ," & UtilString.ToSql(strSubCd))
                ' With intDigit 6 and year 25, the new row gets CRNT_NO 250000, START_NO 250001
                ' and END_NO 259999, so the first number handed out is 250001. The year prefix
                ' keeps each year's range apart.
                sb.Append("    ," & UtilNumber.ToLong(strYear & "0".PadLeft(intDigit - 2, "0")).ToString())
                sb.Append("    ," & UtilNumber.ToLong(strYear & "1".PadLeft(intDigit - 2, "0")).ToString())
                sb.Append("    ," & UtilNumber.ToLong(strYear & "9".PadLeft(intDigit - 2, "9")).ToString())
                sb.Append(" ) ")
                G_objDbClient.ExecuteNonQuery(sb.ToString())
            End If

            Dim lngNo As Long = 0

            sb = New StringBuilder()
            sb.Append(" SELECT  CRNT_NO ")
            sb.Append("        ,START_NO ")
            sb.Append("        ,END_NO ")
            sb.Append(" FROM    SAT002 ")
            sb.Append(" WHERE	CODE   = 'BDT011' ")
            sb.Append(" AND		SUB_CD = " & UtilString.ToSql(strSubCd))

            Using dbDataReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sb.ToString())

                If dbDataReader.Read() Then
                    ' When the counter has reached END_NO, the next number wraps to START_NO;
                    ' otherwise it is CRNT_NO plus one. With CRNT_NO and END_NO both 259999 the
                    ' result is 250001. If no row is read, lngNo stays 0.
                    If UtilNumber.ToLong(dbDataReader("CRNT_NO")) >= UtilNumber.ToLong(dbDataReader("END_NO")) Then
                        lngNo = UtilNumber.ToLong(dbDataReader("START_NO"))
                    Else
                        lngNo = UtilNumber.ToLong(dbDataReader("CRNT_NO")) + 1
                    End If
                End If

            End Using

            ' Writes back the number just handed out, so the next call continues from it.
            sb = New StringBuilder()
            sb.Append(" UPDATE  SAT002 ")
            sb.Append("	SET		[CRNT_NO] = " & lngNo.ToString())
            sb.Append(" WHERE	[CODE]    = 'BDT011' ")
            sb.Append(" AND		[SUB_CD]  = " & UtilString.ToSql(strSubCd))
            G_objDbClient.ExecuteNonQuery(sb.ToString())

            ' A mask of intDigit zeros restores leading zeros that the Long dropped. With intDigit
            ' 6 and year 05, the value 50001 comes back as "050001".
            P_fncGetEstNo1 = lngNo.ToString("0".PadLeft(intDigit, "0"))

        Catch ex As Exception

            Throw

        End Try
    End Function
#End Region

#Region "◇見積№採番処理（詳細№） ( Private Function P_fncGetEstNo2(ByRef lngSeqNo As Long) As String )"
    ' ------------------------------------------------------------------------
    ' 機能      :見積№採番処理
    ' 返り値    :見積№（新規採番）
    ' 機能説明  :採番マスタに存在する場合はカレントナンバーを＋１して採番
    '             マスタに存在しない場合は新規登録を行い連番1を採番する
    ' 備考      :
    ' ------------------------------------------------------------------------
    Private Function P_fncGetEstNo2(ByRef lngSeqNo As Long) As String

        ' Works out the next detail number for the header shown in iedEstNo1. The sequence is one
        ' past the highest SEQ_NO stored for that header and the chosen kind, so each kind, and
        ' rows with no kind, are numbered separately. The sequence goes back through lngSeqNo and
        ' the formatted number is returned.
        P_fncGetEstNo2 = ""

        Try
            ' intNoCount is the total width of a detail number, including any kind prefix.
            Dim intNoCount As Integer = UtilNumber.ToInt(modBaseFunction.G_fncGetSystemConfig("NUMBER_DIGIT", "BDT012", 1))

            ' A missing selected item or an empty text both mean no kind, which matches rows whose
            ' KIND_DIVISION is NULL.
            If icoKindDivision.SelectedItem Is Nothing OrElse icoKindDivision.Text = "" Then
                Dim sb As New StringBuilder()

                sb.Append(" SELECT  MAX(SEQ_NO) AS SEQ_NO ")
                sb.Append(" FROM    BDT012 ")
                sb.Append(" WHERE   EST_NO1 = " & iedEstNo1.ToSql())
                sb.Append(" AND		KIND_DIVISION IS NULL ")

                Using dbDataReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sb.ToString())
                    If dbDataReader.Read() Then
                        lngSeqNo = UtilNumber.ToInt(dbDataReader("SEQ_NO")) + 1
                    Else
                        lngSeqNo = 1
                    End If
                End Using

                ' Without a kind, the number is just the padded sequence: intNoCount 3 and
                ' sequence 4 give "004". PadLeft never truncates, so a sequence longer than
                ' intNoCount keeps all its digits.
                P_fncGetEstNo2 = lngSeqNo.ToString().PadLeft(intNoCount, "0")
            Else
                Dim sb As New StringBuilder()

                sb.Append(" SELECT  MAX(SEQ_NO) AS SEQ_NO ")
                sb.Append(" FROM    BDT012 ")
                sb.Append(" WHERE   EST_NO1 = " & iedEstNo1.ToSql())
                ' Rows are matched on the combo's text, the same member the insert writes to
                ' KIND_DIVISION. The prefix below comes from the selected item's value instead.
                sb.Append(" AND		KIND_DIVISION = " & icoKindDivision.ToSql(GrapeCity.Win.Input.TargetMember.Text, SqlStringMember.Dummy))

                Using dbDataReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sb.ToString())
                    If dbDataReader.Read() Then
                        lngSeqNo = UtilNumber.ToInt(dbDataReader("SEQ_NO")) + 1
                    Else
                        lngSeqNo = 1
                    End If
                End Using

                P_fncGetEstNo2 = icoKindDivision.SelectedItem.Value.ToString()
                ' The sequence is padded to fill the width left after the prefix. Prefix "A",
                ' intNoCount 4 and sequence 12 give "A" & "012" = "A012".
                P_fncGetEstNo2 = P_fncGetEstNo2 & lngSeqNo.ToString.PadLeft(intNoCount - Len(P_fncGetEstNo2), "0")
            End If

        Catch ex As Exception

            Throw

        End Try
    End Function
#End Region

End Class
