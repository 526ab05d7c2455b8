' Handles the estimate entry form's register, close, record-number, source-kind, field-change, "…"
' list and customer-search events. The register handler checks header fields and detail rows only
' in the INSERT, EST_REF, KIND_INS, VERSION_UP and UPDATE modes. It then asks for confirmation and
' runs that mode's insert/update, or the delete, inside one database transaction that is rolled
' back on any exception. Two flags link the handlers. F_UpdateFlg is set by
' TextChanged_ValueChanged when a non-number field changes and cleared after a successful save; it
' makes the number Validating handlers warn before discarding edits. P_blnChangeFlg marks a
' customer-related edit so iedCustCd_Validating looks the customer name up again. P_strNoTmp,
' captured on Enter, is the value those Validating handlers compare against and restore.
Option Strict Off
Option Explicit On

Imports ISJ.Win.Forms
Imports ISJ.Win.Controls
Imports ISJ.Common

Partial Public Class frmREG011
    Inherits frmBase

    ''' <summary>
    ''' [登録]ボタンイベント
    ''' </summary>
    Friend Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Dim aryEshDetail() As ItemsDetail
        Dim strQuestion As String
        Dim strResultMSG As String
        Dim intRtn As Integer
        Try
            ' Clears the status text so a message from an earlier action is not left showing.
            G_fncSetStatusLabel("")
            ' The detail rows are read once here, and this same array is both validated and passed
            ' to the save call.
            aryEshDetail = eshDetail.G_fncGetDetailAll()

            '登録・修正モードの場合
            If F_Mode = MODE.INSERT OrElse F_Mode = MODE.EST_REF OrElse F_Mode = MODE.KIND_INS OrElse F_Mode = MODE.VERSION_UP OrElse F_Mode = MODE.UPDATE Then
                '必須項目のチェックを行う。
                Dim blnNeedChk As Boolean = False
                ' blnNeedChk stays False, so each line returns as soon as its G_fncNeedCheck
                ' returns False; later fields are checked only when earlier ones pass.
                If blnNeedChk = G_fncNeedCheck(iedCustCd, lblCust.Text, True, Nothing, Nothing, False, False) Then Return
                If blnNeedChk = G_fncNeedCheck(iedFormalNm1, lblFormalNm.Text, True, Nothing, Nothing, False, False) Then Return
                If blnNeedChk = G_fncNeedCheck(iedBrandNm, lblBrandNm.Text, True, Nothing, Nothing, False, False) Then Return
                ' The time control is passed with the reserve date so both are checked together.
                If blnNeedChk = G_fncNeedCheck(idaParReserveDt1, lblParReserveDt1Name.Text, True, idaParReserveDt1Time, Nothing, False, False) Then Return
                ' Checks for controls on the basic tab also switch to that tab before returning,
                ' so the flagged field is visible.
                If blnNeedChk = G_fncNeedCheck(icoKind, lblKindDivision.Text, True, Nothing, grpTabBasic, False, True) Then Call P_fncSetTab(btnTabBasic) : Return
                If blnNeedChk = G_fncNeedCheck(icoKindDivision, lblKindDivision.Text, True, Nothing, grpTabBasic, False, True) Then Call P_fncSetTab(btnTabBasic) : Return
                If blnNeedChk = G_fncNeedCheck(iedStaffCd, lblStaffCd.Text, True, Nothing, grpTabBasic, False, False) Then Call P_fncSetTab(btnTabBasic) : Return
                If blnNeedChk = G_fncNeedCheck(idaEstDt, lblEstDt.Text, True, Nothing, grpTabBasic, False, False) Then Call P_fncSetTab(btnTabBasic) : Return
                If blnNeedChk = G_fncNeedCheck(idaValidDt, lblValidDt.Text, True, Nothing, grpTabBasic, False, False) Then Call P_fncSetTab(btnTabBasic) : Return

                ' Compared with False, this fires when MaxRows is not above 0, i.e. the detail
                ' sheet has no rows.
                If blnNeedChk = (eshDetail.MaxRows > 0) Then
                    strResultMSG = "１件以上の明細を入力してください。"
                    Call G_fncMsgBox(strResultMSG, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call P_fncSetTab(btnTabDetail)
                    eshDetail.Focus()
                    Return
                End If

                ' Writes back the value G_fncSetReserveDt builds from the reserve date control and
                ' its time control.
                idaParReserveDt1.Value = G_fncSetReserveDt(idaParReserveDt1, idaParReserveDt1Time)
                ' .Date drops any time part, so only the calendar day is stored and compared by
                ' the date check below.
                idaEstDt.Value = idaEstDt.Value.Date      '見積日付
                idaValidDt.Value = idaValidDt.Value.Date  '見積有効期限
                '納期チェック
                Dim blnDateChk As Boolean = False
                ' Only KIND_INS mode looks for the chosen kind division under the estimate number
                ' in iedEstNo1, and an existing one stops the save; other modes go on to the date
                ' check, which stops when G_fncReserveDtCheck returns False.
                If F_Mode = MODE.KIND_INS AndAlso P_fncKindExists(iedEstNo1.Text, icoKindDivision) Then
                    strResultMSG = "選択された" & lblKindDivision.Text & "は既に登録されています。"
                    Call G_fncMsgBox(strResultMSG, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call P_fncSetTab(btnTabBasic)
                    icoKindDivision.Focus()
                    Return
                ElseIf blnDateChk = G_fncReserveDtCheck(idaEstDt, lblEstDt.Text, idaValidDt, lblValidDt.Text, grpTabBasic) Then
                    Call P_fncSetTab(btnTabBasic)
                    Return
                End If
                '明細チェック
                If blnDateChk = (eshDetail.MaxRows / 2 <= 9999999999.0#) Then
                    ' The "#,##0" format adds thousand separators, giving 9,999,999,999 in the
                    ' message.
                    strResultMSG = CLng(9999999999).ToString("#,##0") & "件を超える明細は登録できません。"
                    Call G_fncMsgBox(strResultMSG, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call P_fncSetTab(btnTabDetail)
                    eshDetail.Focus()
                    Return
                ElseIf blnDateChk = (lblEstSum.ToLong <= 999999999999L) Then
                    strResultMSG = CLng(999999999999).ToString("#,##0") & "円を超える" & lblEstSumTitle.Text & "は登録できません。"
                    Call G_fncMsgBox(strResultMSG, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call P_fncSetTab(btnTabDetail)
                    eshDetail.Focus()
                    Return
                ElseIf blnDateChk = Not (CByte(F_Mode) < CByte(MODE.UPDATE) AndAlso G_fncDelItemsCheck(aryEshDetail) = False) Then
                    Call P_fncSetTab(btnTabDetail)
                    eshDetail.Focus()
                    Return
                ElseIf Not blnNeedChk Then
                    intRtn = G_fncSetItemsCheck(aryEshDetail)
                    ' A positive result is the sheet row missing its set target item (3 gives
                    ' "3行目…"). A result of -1 stops without a message here, and 0 lets the save
                    ' continue.
                    If 0 < intRtn Then
                        strResultMSG = intRtn & "行目のセット対象品目を選択してください。"
                        Call G_fncMsgBox(strResultMSG, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Call P_fncSetTab(btnTabDetail)
                        eshDetail.Focus()
                        Return
                    ElseIf intRtn = -1 Then
                        Return
                    End If
                End If
            End If

            ' DELETE mode reaches this point without any of the checks above.
            Select Case F_Mode
                Case MODE.UPDATE
                    strQuestion = "修正します。よろしいですか？"
                    strResultMSG = "修正しました。"
                Case MODE.DELETE
                    strQuestion = "削除します。よろしいですか？"
                    strResultMSG = "削除しました。"
                Case Else
                    strQuestion = "登録します。よろしいですか？"
                    strResultMSG = "登録しました。"
            End Select

            ' Nothing is written unless the user answers Yes; on No the method ends and Finally
            ' restores the cursor.
            If G_fncMsgBox(strQuestion, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' ウェイトカーソル
                Cursor = Cursors.WaitCursor

                'トランザクション開始
                G_objDbClient.BeginTransaction()

                ' Starts after BeginTransaction, so an exception from the save, the commit or the
                ' control updates after it is caught here and rolled back.
                Try
                    '登録処理
                    Select Case F_Mode
                        Case MODE.INSERT, MODE.EST_REF
                            ' The number tells P_fncInsertUpdate which write to do: 1 for INSERT
                            ' and EST_REF, 2 for KIND_INS and VERSION_UP, 3 for UPDATE.
                            Call P_fncInsertUpdate(1, aryEshDetail)
                        Case MODE.KIND_INS, MODE.VERSION_UP
                            Call P_fncInsertUpdate(2, aryEshDetail)
                        Case MODE.UPDATE
                            Call P_fncInsertUpdate(3, aryEshDetail)
                        Case MODE.DELETE
                            Call P_fncDelete()
                    End Select

                    'コミット
                    G_objDbClient.Commit()

                    '完了メッセージ表示
                    Call G_fncMsgBox(strResultMSG, MsgBoxStyle.Information, My.Application.Info.Title)

                    'ボタンの使用制御
                    btnReg.Enabled = False
                    ' After any save, register is disabled, the second number field is shown and
                    ' the source kind selector is hidden.
                    iedEstNo2.Visible = True
                    icoSrcKindDivision.Visible = False

                    'コントロールの制御
                    If F_Mode = MODE.DELETE Then
                        btnPrint.Enabled = False
                        ' After a delete, the form is cleared and printing is disabled; other
                        ' modes enable printing and set control state 3.
                        Call P_fncClear(False, True)
                    Else
                        btnPrint.Enabled = True
                        Call P_fncControlEnabled(3)
                    End If

                    ' Clearing the flag lets the number Validating handlers move to another record
                    ' without the unsaved-changes prompt.
                    F_UpdateFlg = False
                Catch ex As Exception
                    ' The rollback runs before the message box, so the transaction is not left
                    ' open while the dialog waits.
                    Call G_objDbClient.Rollback()

                    'トラップしたエラーをログに出力、メッセージ表示
                    Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
                End Try
            End If
        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Runs on every exit, including the early validation returns, so the wait cursor set
            ' before saving is always reset.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' [閉じる]ボタンイベント
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Any exception raised while closing is shown as a message instead of leaving the click
        ' handler.
        Try
            'フォームを閉じる
            Close()

        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' ICoNo.Enter, IEdNo.Enter
    ''' </summary>
    Private Sub iedNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icoSrcKindDivision.Enter, iedEstNo1.Enter, iedEstNo2.Enter
        ' The text kept on Enter is what the Validating handlers compare against and restore;
        ' sender.text is late-bound, which Option Strict Off allows.
        Try
            'レコードデータを保持
            P_strNoTmp = sender.text

        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' IEdNo.Validating
    ''' </summary>
    Private Sub iedNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedEstNo1.Validating, iedEstNo2.Validating
        Try
            ' Only a real change of number does anything; with unsaved edits the user is asked
            ' first, with No as the default button.
            If P_strNoTmp <> sender.text Then
                If F_UpdateFlg Then
                    If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        ' On No the old number is put back and the form keeps its data; e.Cancel
                        ' is left unset.
                        sender.text = P_strNoTmp
                        Exit Sub
                    End If
                End If
                ' On Yes, or when nothing was unsaved, the form is cleared for the new number.
                Call P_fncClear(False, False)
            End If

        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' ICoSrcKindDivision.Validating
    ''' </summary>
    Private Sub icoSrcKindDivision_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles icoSrcKindDivision.Validating
        Try
            If P_strNoTmp <> sender.text Then
                If F_UpdateFlg Then
                    If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        ' The combo is restored by passing the saved text to SetSelectedIndex, not
                        ' by assigning Text as the number fields do.
                        Call CType(sender, ISJ.Win.Controls.ComboEx).SetSelectedIndex(P_strNoTmp)
                        Exit Sub
                    End If
                End If
                Call P_fncClear(False, False)
            End If

        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' TextChanged_ValueChanged
    ''' </summary>
    Protected Overrides Sub TextChanged_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Changes made while P_blnEdit is False mark nothing; only the kind-division branch
            ' below runs either way.
            If P_blnEdit Then
                ' P_blnChangeFlg is read by iedCustCd_Validating to decide whether to look the
                ' customer up again, and is cleared there.
                If sender.Equals(iedCustCd) OrElse sender.Equals(iedStaffCd) OrElse sender.Equals(idaEstDt) _
                    OrElse sender.Equals(icoSalesCostRate) OrElse sender.Equals(inuSalesCost) OrElse sender.Equals(inuDiscount) Then
                    P_blnChangeFlg = True
                End If
                ' Changing the record number or source kind is navigation, not an edit, so it does
                ' not set F_UpdateFlg.
                If Not (sender.Equals(iedEstNo1) OrElse sender.Equals(iedEstNo2) OrElse sender.Equals(icoSrcKindDivision)) Then
                    '番号入力欄以外を変更したとき
                    F_UpdateFlg = True
                End If
                ' A new kind makes G_fncSetDivisionCombo reset icoKindDivision from icoKind with
                ' mode argument 0.
                If sender.Equals(icoKind) Then
                    Call G_fncSetDivisionCombo(icoKindDivision, icoKind, 0, Nothing)
                End If
                If sender.Equals(inuSalesCost) Then
                    '販売実績金額を変更された場合、販売掛け率をクリアする
                    icoSalesCostRate.Text = ""
                End If
            End If

            ' This branch runs even when P_blnEdit is False, and uses mode argument 1 instead of
            ' 0.
            If sender.Equals(icoKindDivision) Then
                Call G_fncSetDivisionCombo(icoKindDivision, icoKind, 1, Nothing)
            End If
        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' […]ボタン
    ''' </summary>
    Private Sub btnCombo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustHonorific.Click, btnSubtitle.Click, btnCondMemo.Click, btnDeliveryPlace.Click, btnSalesCostRate.Click
        Dim icoCombo As ISJ.Win.Controls.ComboEx   '値を格納するコントロール
        Dim llbCombo As ISJ.Win.Controls.LabelEx   'Labelを格納するコントロール
        Dim blnVisible As Boolean

        Try
            icoCombo = Nothing
            llbCombo = Nothing
            blnVisible = True
            ' blnVisible is True only so each test reads True = sender.Equals(...), which picks
            ' the combo and label pair for the clicked button. An unmatched sender leaves icoCombo
            ' Nothing, and nothing happens.
            If blnVisible = sender.Equals(btnCustHonorific) Then
                icoCombo = icoCustHonorific
                llbCombo = lblCustHonorific
            ElseIf blnVisible = sender.Equals(btnSubtitle) Then
                icoCombo = icoSubtitle
                llbCombo = lblSubtitle
            ElseIf blnVisible = sender.Equals(btnDeliveryPlace) Then
                icoCombo = icoDeliveryPlace
                llbCombo = lblDeliveryPlace
            ElseIf blnVisible = sender.Equals(btnCondMemo) Then
                icoCombo = icoCondMemo
                llbCombo = lblCondMemo
            ElseIf blnVisible = sender.Equals(btnSalesCostRate) Then
                icoCombo = icoSalesCostRate
                llbCombo = lblSalesCostRate
            End If

            If Not icoCombo Is Nothing Then
                'ボタンコントロール用フォームの宣言
                Using objForm As New frmMST015
                    '値を保持
                    Dim strCombo As String = icoCombo.Text

                    'フォーム初期化
                    Call objForm.F_fncShow(icoCombo.Tag, llbCombo.Text, icoCombo.MaxLength)

                    ' After frmMST015 closes, the combo is refilled from the list whose key is in
                    ' its Tag, so edits made there appear. The text saved beforehand is then put
                    ' back, because the refill may change it.
                    Call G_fncSetCombo(15, icoCombo, icoCombo.Tag, 1, False, _
                                       Nothing, "", 1, True, _
                                       Nothing, "", 1, True, _
                                       Nothing, "", 1, True, _
                                       Nothing, "", 1, True, _
                                       Nothing, "", 1, True)

                    '値を戻す
                    icoCombo.Text = strCombo

                End Using
            End If

        Catch ex As Exception
            'トラップしたエラーをログに出力、メッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' [得意先検索]
    ''' </summary>
    Private Sub btnCustCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustCd.Click
        Dim frmList As frmLST000
        Dim rtnCls As frmLST000.Lst000_Return

        Try
            'フォームの初期化
            frmList = New frmLST000
            ' The Using block disposes the search form once its result has been read.
            Using frmList
                '検索結果を取得
                rtnCls = frmList.F_fncShow(3, "", "", "", False)

                ' Fields change only when the search returns blnReturn True; a cancelled search
                ' leaves the customer as it was.
                If rtnCls.blnReturn Then
                    '戻り値を入力項目に設定
                    iedCustCd.Text = rtnCls.strCode
                    ' The name comes from the search result, so the P_blnChangeFlg reset after the
                    ' Using block stops iedCustCd_Validating from looking it up again.
                    lblCustNm.Text = rtnCls.strName
                    'セットされた得意先情報を取得
                    P_fncSetCustInfo()
                End If

            End Using

            '変更フラグを戻す
            P_blnChangeFlg = False

        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    '''  iedCustCd_Validating
    ''' </summary>
    Private Sub iedCustCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedCustCd.Validating
        Try
            If P_blnChangeFlg Then
                ' The name is taken from the customer master by code through G_fncCodeToName, and
                ' P_fncSetCustInfo then runs just as it does after a search.
                lblCustNm.Text = G_fncCodeToName(MASTER_NO.CUST, iedCustCd, btnCustCd.Text, "")

                Call P_fncSetCustInfo()
            End If

            ' The flag is cleared on every pass, so the next lookup happens only after another
            ' tracked edit.
            P_blnChangeFlg = False
        Catch ex As Exception
            'トラップしたエラーをログに出力、エラーメッセージ表示
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

End Class
