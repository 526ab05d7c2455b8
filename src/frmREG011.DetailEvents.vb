' Event handlers for an estimate entry form: header fields (summary text, sales staff, estimate
' date, rate, discount, cost) and a detail grid, eshDetail. Popup forms return a structure whose
' blnReturn is True on OK, and only then are their values copied back. Every grid change is
' followed by a re-sort where one applies, P_fncDetailSum to refresh totals, and F_UpdateFlg =
' True, which F_fncSetMode later checks before discarding the screen. The Validating handlers
' share P_blnChangeFlg: each acts only while it is set and always clears it. Each event handler
' catches its own exceptions and shows them in a message box, while F_fncSetMode rethrows to its
' caller.
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win.Controls
Imports System.ComponentModel
Partial Public Class frmREG011
    Inherits frmBase

#Region " Private変数定義 "

    'Group
    'Item

#End Region

#Region " Private変数定義 "

    'Pos2 in カスタム
    'Pos3 in カスタム

#End Region

#Region " コントロールイベント宣言 "

    ''' <summary>
    ''' 摘要の定型文ボタン押下時
    ''' </summary>
    Private Sub btnFormalNm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormalNm.Click

        Try

            ' Using disposes the popup after it closes. The second and third summary lines exist
            ' only in P_strFormalNm2 and P_strFormalNm3, not in visible controls, so they are
            ' passed in and written back here. The last argument is True whenever iedFormalNm1 is
            ' disabled.
            Using objfrm As New frmINP002()

                With objfrm

                    'ポップアップ表示
                    Dim stcReturn As frmINP002.Inp002_Return = .F_fncShow(Me.lblCustNm.Text, _
                                                                          Me.iedFormalNm1.Text, _
                                                                          Me.P_strFormalNm2, _
                                                                          Me.P_strFormalNm3, _
                                                                          Not Me.iedFormalNm1.Enabled)
                    'OK押下時
                    If stcReturn.blnReturn Then
                        ' All three lines are replaced together and only on OK, so cancelling
                        ' leaves every line as it was.
                        Me.iedFormalNm1.Text = stcReturn.strFormalNm1
                        Me.P_strFormalNm2 = stcReturn.strFormalNm2
                        Me.P_strFormalNm3 = stcReturn.strFormalNm3
                    End If

                End With

            End Using

        Catch ex As Exception

            ' Style 16 is MsgBoxStyle.Critical. The message combines the form caption with the
            ' exception text.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 区分Enabled時
    ''' </summary>
    Private Sub icoKindDivision_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icoKindDivision.EnabledChanged

        Try

            ' The kind combo's input setting follows the division combo's Enabled state: 0 while
            ' the division is enabled and 2 while it is disabled, as interpreted by
            ' G_fncSetInputManConfig.
            If icoKindDivision.Enabled Then
                G_fncSetInputManConfig(icoKind, 0)
            Else
                G_fncSetInputManConfig(icoKind, 2)
            End If

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 売上担当者検索ボタン
    ''' </summary>
    Private Sub btnStaffCd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStaffCd.Click

        Try

            Using objFrm As New frmLST000()

                With objFrm

                    ' The list opens with selector 1, empty filter strings and False. On OK, both
                    ' the code box and the name label are filled from the chosen entry.
                    Dim stcReturn As frmLST000.Lst000_Return = .F_fncShow(1, "", "", "", False)

                    If stcReturn.blnReturn Then
                        iedStaffCd.Text = stcReturn.strCode
                        lblStaffNm.Text = stcReturn.strName
                    End If

                End With

            End Using

            ' The flag is cleared after the popup so that the next Validating of iedStaffCd does
            ' not look up the name that was just set again.
            Me.P_blnChangeFlg = False

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 売上担当者(フォーカスアウト)
    ''' </summary>
    Private Sub iedStaffCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedStaffCd.Validating

        Try

            ' A lookup happens only when the code was edited since the last validation. The name
            ' is resolved from the user master and replaces the label text.
            If Me.P_blnChangeFlg Then
                Me.lblStaffNm.Text = G_fncCodeToName(MASTER_NO.USER, Me.iedStaffCd, Me.btnStaffCd.Text, "")
            End If

            Me.P_blnChangeFlg = False

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 予定見積日(フォーカスアウト)
    ''' </summary>
    Private Sub idaEstDt_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles idaEstDt.Validating

        ' The validity date is one month after the estimate date, minus one day. For example, the
        ' 15th gives the 14th of the next month. The 31st followed by a 30-day month is clamped to
        ' the 30th by AddMonths and then becomes the 29th. Nothing is computed when the date is
        ' empty.
        Try

            'フラグ判定
            If Me.P_blnChangeFlg And Me.idaEstDt.Value IsNot Nothing Then
                '有効期限計算
                Me.idaValidDt.Value = Me.idaEstDt.Value.AddMonths(1).AddDays(-1)
            End If

            'フラグ初期化
            Me.P_blnChangeFlg = False

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 新規行追加ボタン押下時
    ''' </summary>
    Private Sub btnDetailAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetailAdd.Click

        Try
            '初期変数設定
            Dim stcData As New ItemsDetail
            ' Only the customer code and price rank are prefilled. The input form receives them
            ' with P_stcGroup and the grid itself, and adds the new row into eshDetail.
            stcData.strCustCd = Me.iedCustCd.Text
            stcData.strPriceRankCd = Me.lblPriceRankCd.Text

            '見積内訳入力フォームオープン
            Using objfrm As New frmINP001

                ' After a confirmed add, the grid is sorted with mode 0, totals are recomputed and
                ' the form is marked as changed. Cancelling leaves all three untouched.
                If objfrm.F_fncShowAdd(stcData, Me.P_stcGroup, Me.eshDetail) Then
                    Me.eshDetail.G_fncSort(0)
                    Me.P_fncDetailSum()
                    Me.F_UpdateFlg = True
                End If

            End Using


        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 複写登録ボタン押下時
    ''' </summary>
    Private Sub btnDetailSelAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetailSelAdd.Click

        Try

            '品目内訳複写画面オープン
            Using objfrm As New frmINP007

                ' The copy form writes its rows into the grid using P_stcSelItemsDetail, followed
                ' by the same sort, total and change-flag steps as a single add.
                If objfrm.F_fncShow(Me.eshDetail, Me.P_stcSelItemsDetail) Then
                    Me.eshDetail.G_fncSort(0)
                    Me.P_fncDetailSum()
                    Me.F_UpdateFlg = True
                End If

            End Using


        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 現在行複写ボタン押下時
    ''' </summary>
    Private Sub btnDetailCopyAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetailCopyAdd.Click

        Try

            ' The cursor is set to wait and grid redraw is suspended while the row is built.
            ' Finally restores both even if copying fails.
            Me.Cursor = Cursors.WaitCursor
            Me.eshDetail.Redraw = False

            ' With an empty grid there is no active row to copy, so the click does nothing.
            If Me.eshDetail.MaxRows > 0 Then

                Dim stcData As ItemsDetail = Me.eshDetail.G_fncGetDetail(Me.eshDetail.ActivePosition.Row)
                ' The detail number, group number and group name are cleared so the copy does not
                ' carry the source row's identity or group. The row is then passed to
                ' G_fncSetDetail with position -1.
                stcData.lngDetailNo = 0
                stcData.intGroupNo = 0
                stcData.strGroupNm = ""

                Me.eshDetail.G_fncSetDetail(stcData, -1, False)
                Me.eshDetail.G_fncSort(0)
                Me.P_fncDetailSum()
                Me.F_UpdateFlg = True

            End If

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        Finally
            Me.eshDetail.Redraw = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' 編集ボタン押下時
    ''' </summary>
    Private Sub btnDetailUpd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetailUpd.Click

        Try

            ' Editing the active row goes through P_fncDetailUpd, the same routine used by a cell
            ' double-click.
            Me.P_fncDetailUpd(Me.eshDetail.ActivePosition.Row)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub


    ''' <summary>
    ''' 削除ボタン押下時
    ''' </summary>
    Private Sub btnDetailDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetailDel.Click

        Try

            ' Row -1 means there is no active row, so no confirmation is shown.
            If Me.eshDetail.ActivePosition.Row > -1 Then
                If G_fncMsgBox("削除します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Me.eshDetail.G_fncDelDetail(Me.eshDetail.ActivePosition.Row, True)
                    Me.P_fncDetailSum()
                    Me.F_UpdateFlg = True

                End If
            End If

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub


    ''' <summary>
    ''' 全クリアボタン押下時
    ''' </summary>
    Private Sub btnDetailClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetailClear.Click

        Try

            If Me.eshDetail.MaxRows > 0 Then
                If G_fncMsgBox("削除します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' Setting MaxRows to 0 removes every row at once, and totals are then
                    ' recomputed for the empty grid.
                    Me.eshDetail.MaxRows = 0
                    Me.P_fncDetailSum()
                    Me.F_UpdateFlg = True

                End If
            End If

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 並び替えボタン押下時
    ''' </summary>
    Private Sub btnSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSort.Click

        Try

            ' Sort mode 9 is handled by G_fncSort. Adding rows uses mode 0, and header clicks use
            ' modes 1 and 2.
            Me.eshDetail.G_fncSort(9)

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 単価再計算ボタン押下時
    ''' </summary>
    Private Sub btnReplacePrice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplacePrice.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.eshDetail.Redraw = False

            ' All rows are repriced from the customer code, the price rank and the user's tax
            ' rounding setting, with the extra arguments False and 1.
            Me.eshDetail.G_fncReplacePrice(Me.iedCustCd.Text, _
                                           Me.lblPriceRankCd.Text, _
                                           G_stcUserInfo.bytTaxRound, _
                                           False, _
                                           1)


            ' Redraw is restored before totals are recalculated, and the cursor is reset
            ' afterwards.
            Me.eshDetail.Redraw = True
            Me.P_fncDetailSum()

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    Private Sub eshDetail_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshDetail.CellDoubleClick

        Try

            ' Only even row indexes open the editor. For example, rows 0 and 2 open it, while row
            ' 1 is ignored.
            If e.Row Mod 2 <> 1 Then
                Me.P_fncDetailUpd(e.Row)
            End If

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    Private Sub eshDetail_LeaveEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveEditEventArgs) Handles eshDetail.LeaveEdit

        Try

            Me.eshDetail.Redraw = False

            ' The active cell editor's value is copied into the grid cell first, so the price
            ' calculation below reads the newly typed value.
            Me.eshDetail(Me.eshDetail.ActivePosition.Column, Me.eshDetail.ActivePosition.Row).Value = Me.eshDetail.ActiveCell.Value

            ' Only edits in column 4 recompute that row's price, using the user's tax rounding
            ' setting, and then refresh the totals.
            If Me.eshDetail.ActivePosition.Column = 4 Then

                Me.eshDetail.G_fncPriceCalc(Me.eshDetail.ActivePosition.Row, G_stcUserInfo.bytTaxRound)

                Me.P_fncDetailSum()

            End If

            Me.eshDetail.Redraw = True

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    Private Sub eshDetail_ColumnHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)

        Try

            ' Only header row 0 reacts: column 0 sorts with mode 2 and column 1 with mode 1, while
            ' other columns do nothing.
            If e.Row = 0 Then

                If e.Column = 0 Then
                    Me.eshDetail.G_fncSort(2)
                End If

                If e.Column = 1 Then
                    Me.eshDetail.G_fncSort(1)
                End If

            End If

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 掛け率(フォーカスアウト)
    ''' </summary>
    Private Sub icoSalesCostRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles icoSalesCostRate.Validating

        Try

            If P_blnChangeFlg Then

                ' The rate must be numeric, at most three characters long and between 0 and 999.
                ' For example, "120" is kept, while "1000", "-5" and "abc" are blanked. A blanked
                ' rate skips the recalculation.
                If Not IsNumeric(Me.icoSalesCostRate.Text) _
                   OrElse Len(Me.icoSalesCostRate.Text) > 3 _
                   OrElse Not (UtilNumber.ToInt(Me.icoSalesCostRate.Text) <= 999 _
                               AndAlso UtilNumber.ToInt(Me.icoSalesCostRate.Text) >= 0) Then
                    Me.icoSalesCostRate.Text = ""
                Else

                    ' The typed text is saved before P_fncSumCalc and put back afterwards, so the
                    ' rate box shows the value as entered whatever the calculation writes to it.
                    Dim tmpText As String = Me.icoSalesCostRate.Text

                    P_fncSumCalc()

                    Me.icoSalesCostRate.Text = tmpText

                End If

            End If

            Me.P_blnChangeFlg = False

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' 売上原価額(フォーカスアウト)
    ''' </summary>
    Private Sub inuSalesCost_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles inuDiscount.Validating, inuSalesCost.Validating

        ' Both the discount box and the cost box use this handler, so an edit in either
        ' recalculates the totals.
        Try

            If P_blnChangeFlg Then
                P_fncSumCalc()
            End If

            Me.P_blnChangeFlg = False

        Catch ex As Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub


#End Region


    '処理モード設定
    Friend Function F_fncSetMode(ByRef bytMode As MODE) As Boolean

        Try

            '画面更新されている場合、確認表示
            If Me.F_UpdateFlg Then

                ' DefaultButton2 makes No the default answer. Choosing No returns False before the
                ' mode, the screen or the estimate number are touched, so unsaved edits survive.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Return False
                End If

            End If

            '処理モード退避
            Me.F_Mode = bytMode

            '画面初期化
            Me.P_fncClear(False, Me.F_Mode = MODE.INSERT)

            '見積番号に値が設定されている場合、該当見積を表示
            If Me.iedEstNo1.Text <> "" AndAlso Me.iedEstNo2.Text <> "" AndAlso Me.btnDisp.Enabled Then

                'データ表示処理
                Me.P_fncDisp(Me.iedEstNo1.Text, Me.iedEstNo2.Text)

            Else

                '見積番号クリア
                Me.iedEstNo1.Text = ""
                ' This branch runs when either number box is empty or btnDisp is disabled. Both
                ' boxes are cleared so that the search starts from blank numbers.
                Me.iedEstNo2.Text = ""

                '新規以外の場合、見積番号検索
                If Me.F_Mode <> MODE.INSERT Then
                    'ポップアップ呼び出し
                    Me.btnEstNo_Click(Nothing, Nothing)
                End If

            End If

            ' True means the mode was applied: the screen was cleared and then either the estimate
            ' was displayed or, outside INSERT mode, the number search was opened.
            Return True

        Catch ex As Exception
            ' Unlike the event handlers above, this method passes errors on to its caller instead
            ' of showing them itself.
            Throw
        End Try

    End Function

End Class
