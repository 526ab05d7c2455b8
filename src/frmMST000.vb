' Edits the SAT004 rows that share one kind code, shown as a modal dialog with FLG_ID, VALUE1 and
' VALUE2 columns. F_fncShow stores the kind code and name and opens the form. Load then styles the
' sheet and calls P_fncDisp, which reads the rows in saved order and records the largest FLG_ID.
' Edits, rows added with the Down key and moves made with the four order buttons all set the
' shared F_UpdateFlg, which the closing handler checks before letting unsaved work go. Register
' checks every row, then deletes and reinserts the whole kind inside one transaction, and reloads
' on success.
Imports System.Text
Public Class frmMST000
    'var
    Private P_strKindCd As String = ""          '種別コード
    ''' <summary>
    ''' Written into the KIND_NM column of every row that P_fncInsertUpdate inserts.
    ''' </summary>
    Private P_strKindNm As String = ""          '種別名称
    ''' <summary>
    ''' Highest FLG_ID seen by P_fncDisp. P_fncInsertUpdate increments it once per row without an
    ''' ID, so loaded IDs 3 and 7 give 7 here, and two new rows then get 8 and 9.
    ''' </summary>
    Private P_lngMaxFlgId As Long = 0

    '定数
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' Sheet column indexes used for every cell access; VALUE1 is the required column
        ''' highlighted in Load, and VALUE2 holds the expression checked on register.
        ''' </summary>
        FLG_ID = 0
        VALUE1 = 1
        VALUE2 = 2
    End Enum

#Region "フォームイベントハンドルング"
    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     Form_FormClosedイベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Sub frmMST000_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposed explicitly because a form shown with ShowDialog is only hidden, not disposed,
        ' when it closes.
        Try
            '破棄処理
            Me.Dispose()
        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     Form_FormClosingイベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Sub frmMST000_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The flag is set by edits, row additions and moves, and cleared by P_fncDisp after a
            ' load or a successful register, so only unsaved work triggers this question.
            If F_UpdateFlg = True Then
                '保存されていない場合
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    ' Answering No (the default button) keeps the dialog open.
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     Form_Loadイベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Sub frmMST000_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' Draws medium borders in the user's line colour around every cell of the sheet.
            eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Medium), GrapeCity.Win.ElTabelle.Borders.All)

            '=== シート ===
            '背景色設定
            eshList.Columns(LIST_COL_NO.VALUE1).BackColor = G_stcUserInfo.objSheetNeedColor   '入力必須背景色

            '=== 画面初期表示処理 ===
            P_fncDisp()

        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     エレタベルKeyDownイベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        Try
            ' Only when Down is pressed on the last row, in immediate edit mode and not in the
            ' middle of editing a cell, is a blank row appended for a new entry. Its FLG_ID stays
            ' empty, so register gives it a new ID.
            If e.KeyCode = Keys.Down AndAlso _
               eshList.EditType = GrapeCity.Win.ElTabelle.EditType.Immediately AndAlso _
               eshList.EditState = False AndAlso _
               eshList.ActivePosition.Row = eshList.MaxRows - 1 Then
                ' Redraw is turned back on in Finally, so it is restored whether or not a row was
                ' added or an error occurred.
                eshList.Redraw = False
                eshList.MaxRows += 1                    '最終行だけ１行増やす。

                ' Adding a row counts as a change even before anything is typed into it.
                F_UpdateFlg = True                      '変更フラグ =True
            End If

        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Runs on every path, including when the condition above was false.
            eshList.Redraw = True
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     エレタベルView_ValueChangedイベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Try

            ' Any cell change marks the list as unsaved.
            F_UpdateFlg = True              '更新したフラグON

        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     並び替えボタン押下イベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Sub btnUpDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp1.Click, btnUp2.Click, btnDown1.Click, btnDown2.Click
        ' The four buttons share this handler. It saves the active row, shifts the rows between
        ' its old and new place by one, writes the saved row into the freed slot, and moves the
        ' cursor there.
        Dim objFlgIdVal As Object
        Dim strValue1Val As String
        Dim strValue2Val As String
        Dim intToRow As Integer

        Try
            '現在の行情報を退避
            objFlgIdVal = eshList(LIST_COL_NO.FLG_ID, eshList.ActivePosition.Row).Value
            strValue1Val = eshList(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row).Text
            strValue2Val = eshList(LIST_COL_NO.VALUE2, eshList.ActivePosition.Row).Text
            ' Minus one means no move. It stays so when Up is pressed on the first row or Down on
            ' the last, and then nothing is copied back.
            intToRow = -1

            '選択された行を上に移動
            If sender.Equals(btnUp1) = True Then
                If eshList.ActivePosition.Row > 0 Then
                    ' Moves the row to the top by shifting each row above it down one. In A,B,C,D
                    ' with C active (row 2), row 2 becomes B and row 1 becomes A, then C is
                    ' written to row 0, giving C,A,B,D.
                    For intloop As Integer = eshList.ActivePosition.Row - 1 To 0 Step -1
                        eshList(LIST_COL_NO.FLG_ID, intloop + 1).Value = eshList(LIST_COL_NO.FLG_ID, intloop).Value
                        eshList(LIST_COL_NO.VALUE1, intloop + 1).Text = eshList(LIST_COL_NO.VALUE1, intloop).Text
                        eshList(LIST_COL_NO.VALUE2, intloop + 1).Text = eshList(LIST_COL_NO.VALUE2, intloop).Text
                    Next

                    ' Row 0 is the slot freed by the shift.
                    intToRow = 0
                End If

            ElseIf sender.Equals(btnUp2) = True Then
                '選択された行を１つ上に移動
                If eshList.ActivePosition.Row > 0 Then
                    ' Swaps with the row above: the upper row is copied down here and the saved
                    ' row is written up into its place below.
                    eshList(LIST_COL_NO.FLG_ID, eshList.ActivePosition.Row).Value = eshList(LIST_COL_NO.FLG_ID, eshList.ActivePosition.Row - 1).Value
                    eshList(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row).Text = eshList(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row - 1).Text
                    eshList(LIST_COL_NO.VALUE2, eshList.ActivePosition.Row).Text = eshList(LIST_COL_NO.VALUE2, eshList.ActivePosition.Row - 1).Text

                    intToRow = eshList.ActivePosition.Row - 1
                End If

            ElseIf sender.Equals(btnDown1) = True Then
                '選択された行を下に移動
                If eshList.ActivePosition.Row < eshList.MaxRows - 1 Then
                    ' Moves the row to the bottom by shifting each row below it up one. In A,B,C,D
                    ' with B active (row 1), this gives A,C,D,D and then B fills row 3, giving
                    ' A,C,D,B.
                    For intloop As Integer = eshList.ActivePosition.Row + 1 To eshList.MaxRows - 1
                        eshList(LIST_COL_NO.FLG_ID, intloop - 1).Value = eshList(LIST_COL_NO.FLG_ID, intloop).Value
                        eshList(LIST_COL_NO.VALUE1, intloop - 1).Text = eshList(LIST_COL_NO.VALUE1, intloop).Text
                        eshList(LIST_COL_NO.VALUE2, intloop - 1).Text = eshList(LIST_COL_NO.VALUE2, intloop).Text
                    Next

                    ' The last row is the slot freed by the shift.
                    intToRow = eshList.MaxRows - 1
                End If

            ElseIf sender.Equals(btnDown2) = True Then
                '選択された行を１つ下に移動
                If eshList.ActivePosition.Row < eshList.MaxRows - 1 Then

                    ' Swaps with the row below, in the same way as the single step up.
                    eshList(LIST_COL_NO.FLG_ID, eshList.ActivePosition.Row).Value = eshList(LIST_COL_NO.FLG_ID, eshList.ActivePosition.Row + 1).Value
                    eshList(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row).Text = eshList(LIST_COL_NO.VALUE1, eshList.ActivePosition.Row + 1).Text
                    eshList(LIST_COL_NO.VALUE2, eshList.ActivePosition.Row).Text = eshList(LIST_COL_NO.VALUE2, eshList.ActivePosition.Row + 1).Text

                    ' The target is one row down, where the saved row will be written.
                    intToRow = eshList.ActivePosition.Row + 1
                End If
            End If

            '空き行に行内容挿入
            If intToRow > -1 Then
                ' FLG_ID moves with its row, so a moved entry keeps its ID and only its position,
                ' and so its OUT_ORDER on save, changes.
                eshList(LIST_COL_NO.FLG_ID, intToRow).Value = objFlgIdVal
                eshList(LIST_COL_NO.VALUE1, intToRow).Text = strValue1Val
                eshList(LIST_COL_NO.VALUE2, intToRow).Text = strValue2Val

                ' Keeps the current column and follows the moved row, so pressing the same button
                ' again keeps moving the same entry.
                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(eshList.ActivePosition.Column, intToRow)
            End If

            ' Set even when no move took place at the top or bottom.
            F_UpdateFlg = True          '更新したフラグON

        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     登録ボタン押下イベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Friend Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' Validation stops at the first bad cell: it shows a message, focuses that cell and leaves
        ' without saving.
        Const CLS_NAME As String = "btnReg_Click"
        Try
            Dim strMessage As String
            Dim strWK_AllowableCharacter As String

            '並び替えを解除する
            eshList.ClearSortString()
            ' Clears the status label before checking.
            strMessage = ""                         '空白設定
            G_fncSetStatusLabel(strMessage)

            ' Each kind code allows its own set of characters. For any other kind code the set
            ' stays empty, so any non-empty VALUE2 is rejected at its first character.
            strWK_AllowableCharacter = ""       '許容文字
            If P_strKindCd = "BMT022.CALC_ID" Then
                strWK_AllowableCharacter = "ABCDE+-/*()"
            ElseIf P_strKindCd = "BMT022.PRICE_CALC_ID" Then
                strWK_AllowableCharacter = "ABCDE+-/*()#@0123456789"
            End If

            ' Rows with both values empty pass every check and are later skipped by
            ' P_fncInsertUpdate, so they are simply dropped.
            For i As Integer = 0 To eshList.MaxRows - 1
                '■入力チェック
                If eshList(LIST_COL_NO.VALUE1, i).Text = "" AndAlso eshList(LIST_COL_NO.VALUE2, i).Text <> "" Then
                    ' The column header text is used as the field name in the message.
                    strMessage = eshList.ColumnHeaders(LIST_COL_NO.VALUE1, 0).Value & "を入力してください。"
                    G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    eshList.Focus()
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.VALUE1, i)
                    Exit Sub
                End If
                ' Only a non-empty VALUE2 is checked for characters and brackets.
                If eshList(LIST_COL_NO.VALUE2, i).Text <> "" Then

                    Dim strValue As String = eshList(LIST_COL_NO.VALUE2, i).Text
                    ' Net count of open minus close brackets over the whole value.
                    Dim intKakkoCounter As Integer = 0 'カッコ対応確認用
                    ' Checks one character at a time against the allowed set, then counts
                    ' brackets.
                    For intIdx As Integer = 0 To strValue.Length - 1
                        '文字チェック
                        If strWK_AllowableCharacter.IndexOf(strValue.Substring(intIdx, 1)) < 0 Then
                            strMessage = eshList.ColumnHeaders(LIST_COL_NO.VALUE2, 0).Value & _
                                                  "が誤っています。" & _
                                                  "「" & strValue.Substring(intIdx, 1) & _
                                                  "」は登録できません。"
                            G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            eshList.Focus()
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.VALUE2, i)
                            Exit Sub
                        End If
                        'カッコ等区切り文字チェック
                        If strValue.Substring(intIdx, 1) = "(" Then
                            'オープンカッコは+１
                            intKakkoCounter += 1
                        End If
                        ' Only the final balance is tested: "(A+B" ends at 1 and fails, while
                        ' "A)(B" ends at 0 and passes.
                        If strValue.Substring(intIdx, 1) = ")" Then
                            'クローズカッコは-1
                            intKakkoCounter -= 1
                        End If
                    Next
                    ' A non-zero balance means unmatched brackets, and that cell is focused.
                    If intKakkoCounter <> 0 Then
                        strMessage = eshList.ColumnHeaders(LIST_COL_NO.VALUE2, 0).Value & _
                                              "が誤っています。" & _
                                              "「(」、「)」を確認してください。"
                        G_fncMsgBox(strMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        eshList.Focus()
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.VALUE2, i)
                        Exit Sub
                    End If

                End If
            Next

            '■登録確認
            strMessage = "登録します。よろしいですか？"
            ' Nothing is written unless the user confirms.
            If G_fncMsgBox(strMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor

                ' The delete and all the inserts run in one transaction, so a failure part way
                ' rolls back and the earlier rows stay as they were.
                G_objDbClient.BeginTransaction()

                Try
                    '★ＳＱＬ実行
                    P_fncInsertUpdate()

                    ' Committed before the reload, so P_fncDisp reads the saved rows, resets the
                    ' unsaved flag and recalculates the highest ID.
                    G_objDbClient.Commit()

                    strMessage = "登録しました。"
                    G_fncMsgBox(strMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)

                    '画面更新
                    P_fncDisp()

                Catch ex As Exception
                    ' Undoes the delete and any inserts already done when any step above throws.
                    G_objDbClient.Rollback()
                    '内部でエラーが起きた場合はエラーメッセージボックスを表示する
                    G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
                End Try
            End If
        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Restores the cursor on every exit, including the early exits from validation.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     閉じるボタン押下イベント</summary>
    ''' <param name="sender">
    '''     イベント発生元</param>
    ''' <param name="e">
    '''     イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            '内部でエラーが起きた場合はエラーメッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "ユーザー設定関数"
    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     画面を表示する</summary>
    ''' <param name="strKindCd">
    '''     ■IN/OUT:(ByRef   As String) 種別コード</param>
    ''' <param name="strKindNm">
    '''     ■IN/OUT:(ByRef   As String) 種別名称</param>
    ''' <remarks>
    ''' <para>作成情報：2009/10/02</para>
    ''' <para>改訂情報：（Ver.0.0.0000）</para>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Friend Function F_fncShow( _
        ByRef strKindCd As String, _
        ByRef strKindNm As String) As Boolean

        ' ShowDialog blocks until the form closes, and Load runs inside it, so the kind code and
        ' name must be stored before the call for P_fncDisp to query the right rows.
        Try
            'タイトル引数設定
            Me.Text = strKindNm
            ' The parameters are only read, never assigned, despite being passed ByRef.
            P_strKindCd = strKindCd
            P_strKindNm = strKindNm

            Me.ShowDialog()

        Catch ex As Exception
            ' Errors are passed on to the caller.
            Throw
        End Try
    End Function

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     初期表示処理。
    ''' </summary>
    ''' <returns>
    ''' <para>戻り値；True=OK、False=NG。</para>
    ''' </returns>
    ''' <remarks>
    ''' <para>作成情報：2009/10/02</para>
    ''' <para>改訂情報：（Ver.0.0.0000）</para>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Function P_fncDisp() As Boolean
        ' Called from Load and after a successful register; any error is rethrown to that caller's
        ' handler.
        Const CLS_NAME As String = "P_fncDisp"
        Try
            Dim strSql As StringBuilder

            Me.Cursor = Cursors.WaitCursor
            ' Redraw and the wait cursor are restored in Finally.
            eshList.Redraw = False          '再描画ＯＦＦ

            '=== データクリア ===
            eshList.MaxRows = 0             'クリア
            ' Emptied first so the new query result replaces the rows instead of adding to them.
            eshList.DataSource = Nothing    'データソースクリアー

            '=== データ抽出 ===
            strSql = New StringBuilder
            strSql.Append(" SELECT SAT004.FLG_ID ")
            strSql.Append("       ,SAT004.VALUE1 ")
            strSql.Append("       ,SAT004.VALUE2 ")
            strSql.Append(" FROM   SAT004 ")
            ' The kind code is passed through UtilString.ToSql before being joined into the SQL
            ' text.
            strSql.Append(" WHERE  SAT004.KIND_CD = ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(P_strKindCd))
            ' Ordering by OUT_ORDER reproduces the row order saved by register; FLG_ID settles
            ' rows with equal order.
            strSql.Append(" ORDER BY SAT004.OUT_ORDER, SAT004.FLG_ID ")

            ' The sheet is filled from the SQL result, ordered as the query returns it.
            G_fncSqlToSheet(strSql.ToString, eshList, False, -1, -1)   'Orderby指定の為DataSource = のみのデータ表示には適さない

            '最大フラグＩＤ
            P_lngMaxFlgId = 0
            ' Scans every loaded row for the largest FLG_ID, skipping empty cells. IDs 5, 2 and 9
            ' leave 9 here.
            For intloop As Integer = 0 To eshList.MaxRows - 1
                If eshList(LIST_COL_NO.FLG_ID, intloop).Value IsNot Nothing AndAlso _
                   eshList(LIST_COL_NO.FLG_ID, intloop).Value > P_lngMaxFlgId Then

                    ' The comparison above is late bound on the cell value; the stored maximum is
                    ' converted to Long.
                    P_lngMaxFlgId = CLng(eshList(LIST_COL_NO.FLG_ID, intloop).Value)
                End If
            Next

            ' An empty kind still shows one blank row, so the user has somewhere to type the first
            ' entry.
            If eshList.MaxRows = 0 Then
                '無ければ行を追加
                eshList.MaxRows = 1
            End If

            ' Cleared after the sheet is filled, so a freshly loaded or freshly saved list counts
            ' as unchanged.
            F_UpdateFlg = False             '修正フラグの初期化

        Catch ex As Exception
            Throw
        Finally
            ' Runs even if the query throws, so the sheet is never left frozen.
            eshList.Redraw = True       '再描画ＯＮ
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' -----------------------------------------------------------------------------------'
    ''' <summary>
    '''     SQL実行処理(登録)。
    ''' </summary>
    ''' <returns>
    ''' <para>戻り値：（True=Insert/Update、False=何もせず）。</para>
    ''' </returns>
    ''' <remarks>
    ''' <para>作成情報：2009/10/02</para>
    ''' <para>改訂情報：（Ver.0.0.0000）</para>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------------'
    Private Function P_fncInsertUpdate() As Boolean
        ' Runs only inside btnReg_Click's transaction. It replaces every row of the kind, and any
        ' exception propagates so the caller rolls back.
        Dim blnRet As Boolean
        Try
            Dim strSql As StringBuilder

            ' Returns True only after every row has been inserted.
            blnRet = False

            '============================================================
            '一括削除処理
            '============================================================
            G_objDbClient.ExecuteNonQuery( _
                " DELETE FROM SAT004 WHERE KIND_CD = " & TORVAVIK.Common.Utility.UtilString.ToSql(P_strKindCd))

            ' Rows are written in sheet order, so the sheet position becomes OUT_ORDER.
            For i As Integer = 0 To eshList.MaxRows - 1
                ' Rows without VALUE1 are not saved, so blank rows disappear after a reload.
                If eshList(LIST_COL_NO.VALUE1, i).Text <> "" Then
                    ' A new row (added with Down, or the blank starter row) has no ID yet and gets
                    ' the next one above the loaded maximum.
                    If eshList(LIST_COL_NO.FLG_ID, i).Value Is Nothing Then
                        P_lngMaxFlgId += 1                              'for new row
                        ' The new ID is also written back into the cell, so this row is not given
                        ' a second ID later in the same pass.
                        eshList(LIST_COL_NO.FLG_ID, i).Value = P_lngMaxFlgId
                    End If

                    'SQL作成
                    strSql = New StringBuilder
                    strSql.Append(" INSERT INTO	SAT004 ")
                    strSql.Append(" ( ")
                    strSql.Append("     [KIND_CD] ")
                    strSql.Append("    ,[FLG_ID] ")
                    strSql.Append("    ,[KIND_NM] ")
                    strSql.Append("    ,[VALUE1] ")
                    strSql.Append("    ,[VALUE2] ")
                    strSql.Append("    ,[VALUE3] ")
                    strSql.Append("    ,[VALUE4] ")
                    strSql.Append("    ,[VALUE5] ")
                    strSql.Append("    ,[VALUE6] ")
                    strSql.Append("    ,[VALUE7] ")
                    strSql.Append("    ,[VALUE8] ")
                    strSql.Append("    ,[VALUE9] ")
                    strSql.Append("    ,[VALUE10] ")
                    strSql.Append("    ,[OUT_ORDER] ")
                    strSql.Append("    ,[MEMO] ")
                    strSql.Append(" ) ")
                    strSql.Append(" VALUES ")
                    strSql.Append(" ( ")
                    strSql.Append("     ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(P_strKindCd))
                    ' FLG_ID is converted to an integer with UtilNumber.ToInt for the SQL text.
                    strSql.Append("    ,").Append(TORVAVIK.Common.Utility.UtilNumber.ToInt(eshList(LIST_COL_NO.FLG_ID, i).Value))
                    strSql.Append("    ,").Append(TORVAVIK.Common.Utility.UtilString.ToSql(P_strKindNm))
                    ' User-entered text is passed through UtilString.ToSql like the kind code and
                    ' name.
                    strSql.Append("    ,").Append(TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.VALUE1, i).Text))
                    strSql.Append("    ,").Append(TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.VALUE2, i).Text))
                    ' VALUE3 to VALUE10 and MEMO are always inserted as NULL, so any earlier
                    ' content in them is replaced by the delete-and-reinsert.
                    strSql.Append("    ,NULL ")
                    strSql.Append("    ,NULL ")
                    strSql.Append("    ,NULL ")
                    strSql.Append("    ,NULL ")
                    strSql.Append("    ,NULL ")
                    strSql.Append("    ,NULL ")
                    strSql.Append("    ,NULL ")
                    strSql.Append("    ,NULL ")
                    ' OUT_ORDER is the sheet row plus one, counting skipped rows. If rows 0 and 2
                    ' are saved they get 1 and 3, which still sorts them correctly on reload.
                    strSql.Append("    ,").Append(TORVAVIK.Common.Utility.UtilNumber.ToInt(i + 1).ToString())
                    strSql.Append("    ,NULL ")
                    strSql.Append(" ) ")

                    ' Each row is sent as its own statement inside the caller's transaction.
                    G_objDbClient.ExecuteNonQuery(strSql.ToString)
                End If
            Next

            ' Reached only when the delete and every insert have succeeded.
            blnRet = True

        Catch ex As Exception
            ' Rethrown so btnReg_Click rolls back the transaction and shows the error.
            Throw
        End Try

        ' The caller does not check this value.
        Return blnRet
    End Function
#End Region

End Class
