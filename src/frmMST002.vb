' Maintains the department master table BMT002 in an ElTabelle sheet and also serves as a picker
' dialog that returns one department's code and name. In reference mode the sheet lists rows with
' DEL_FLG = 0, filtered by the code and name boxes; double-clicking a row or pressing OK copies
' that row into P_stcReturn and closes, and the ShowDialog overload returns it. In insert mode the
' whole table is shown for editing, padded to at least 50 rows. Registering validates the rows,
' then deletes every table row and re-inserts the sheet rows in one transaction. P_bytMode selects
' the mode and is read by the display query. P_blnChangeFlg is set by edits and row additions and
' cleared on each reload; it decides whether leaving must first ask before discarding changes.
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.Win.Controls
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Common.Utility.UtilString

Public Class frmMST002
    Inherits PelreFen.frmBaseMaster

#Region "定義"
#Region "列挙"
    ''' <summary>リストについての定義</summary>
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' The values 0 to 3 are used directly as sheet column positions, and MEMO + 1 gives the
        ''' column count, so a new column must keep MEMO last or change that sum.
        ''' </summary>
        SECTION_CD = 0            '部門コード
        SECTION_NM = 1            '部門名
        SECTION_NM_S = 2          '部門名略
        MEMO = 3                  '備考
        ''' <summary>
        ''' Not a column: 50 is the initial row count and the minimum number of rows shown in insert
        ''' mode.
        ''' </summary>
        MAX_ROW = 50
    End Enum
#End Region
#Region "構造体"
    ''' <summary>戻り値用</summary>
    Friend Structure Mst002_Return
        ''' <summary>
        ''' Set to True only by P_fncSelectRow when it is given a row index of 0 or more, so callers
        ''' must test it before using the code and name.
        ''' </summary>
        Friend blnReturn As Boolean
        ''' <summary>
        ''' Code and name are copied as the text shown in the sheet's code and name cells of the
        ''' chosen row.
        ''' </summary>
        Friend strCode As String
        Friend strName As String

        ''' <summary>構造体をクリアします。</summary>
        ''' <remarks></remarks>
        Friend Sub Clear()
            ' Resetting before each use means that a dialog closed without a selection returns
            ' False with empty strings instead of an earlier pick.
            Me.blnReturn = False
            Me.strCode = String.Empty
            Me.strName = String.Empty
        End Sub
    End Structure
#End Region
#End Region

#Region "変数"
    ''' <summary>
    ''' Cleared when ShowDialog starts, filled by P_fncSelectRow just before it closes the form, and
    ''' returned once the modal loop ends.
    ''' </summary>
    Private P_stcReturn As Mst002_Return
#End Region

#Region "イベント"
    ''' <summary>
    ''' Asks only when insert mode holds unsaved changes; answering anything but Yes cancels the
    ''' close, so the edits stay on screen.
    ''' </summary>
    Private Sub frmMST002_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Me.P_bytMode = MASTER_MODE.INSERT AndAlso Me.P_blnChangeFlg = True Then
                ' DefaultButton2 makes No the default, so pressing Enter does not throw edits
                ' away.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ' If the prompt itself throws, e.Cancel stays False and the form still closes.
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' 画面Load
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub frmMST002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: the sheet gets its four columns before P_fncClear loads data into them,
        ' and the handler is attached only once, here.
        Try
            'リスト行ヘッダー　セクションクリック時
            AddHandler Me.eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick

            '初期表示
            Me.P_fncSheetFormat(Me.eshList)

            '初期化
            Me.P_fncClear(MASTER_MODE.REFERENCE, True)
            ' If the table is empty, the form opens directly in edit mode, shown again so that
            ' edit mode's empty rows are there to type into.
            If Me.eshList.MaxRows = 0 Then
                Me.P_fncClear(MASTER_MODE.INSERT, True)
            End If
        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 画面リサイズ時
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks> </remarks>
    Private Sub frmMST001_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Only the first three widths are fixed; the memo column is left to AutoExtendLastColumn
        ' to fill the rest of the width.
        Try
            Me.eshList.Redraw = False
            Me.eshList.Columns(LIST_COL_NO.SECTION_CD).Width = 68
            Me.eshList.Columns(LIST_COL_NO.SECTION_NM).Width = 100
            Me.eshList.Columns(LIST_COL_NO.SECTION_NM_S).Width = 80

        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Redraw is switched back on in Finally, so a failure cannot leave the sheet frozen.
            Me.eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' シートセルWダブルクリック(参照処理)
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        Try
            ' In insert mode a double-click must stay a cell edit, so it neither picks a row nor
            ' closes the form.
            If Me.P_bytMode <> MASTER_MODE.INSERT Then
                Me.P_fncSelectRow(Me.eshList, e.Row)
            End If

        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#Region "eshList_LeaveCell"
    ''' <summary>
    ''' セルからの移動時
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell
        '変数宣言
        Dim intRowIndex As Integer   'アクティブ行
        Dim intColIndex As Integer   'アクティブ列

        ' The row and column come from the sheet's active position, not from the event arguments.
        intRowIndex = Me.eshList.ActivePosition.Row
        intColIndex = Me.eshList.ActivePosition.Column

        Try
            With Me.eshList
                Select Case intColIndex
                    '部門コード
                    Case LIST_COL_NO.SECTION_CD
                        ' Emptying a code also empties the name and short name of that row; the
                        ' memo is kept.
                        If .Item(intColIndex, intRowIndex).Text.CompareTo(String.Empty) = 0 Then
                            .Item(LIST_COL_NO.SECTION_NM, intRowIndex).Text = String.Empty
                            .Item(LIST_COL_NO.SECTION_NM_S, intRowIndex).Text = String.Empty
                            Exit Sub
                        Else
                            ' Zero-pads codes so that equal codes compare equal in the duplicate
                            ' check and sort as text: "7" becomes "007" and "42" becomes "042".
                            ' PadLeft never shortens text, so a longer entry is left as typed.
                            .Item(intColIndex, intRowIndex).Text = .Item(intColIndex, intRowIndex).Text.PadLeft(3, "0"c)
                        End If

                End Select
            End With
        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' eshListセルノーティフィーケーション処理
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub eshList_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles eshList.CellNotify
        Try
            Select Case e.Name
                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.ValueChanged
                    ' Any cell value change marks the data dirty; P_fncDisp and P_fncClear clear
                    ' the flag again after loading, so loading does not leave it set.
                    Me.P_blnChangeFlg = True
            End Select
        Catch ex As Exception
            G_fncMsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 編集ボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            ' Reloads in insert mode, where P_fncDisp ignores the filter boxes, so every table row
            ' is in the sheet; this is required because saving deletes the whole table and writes
            ' back only the sheet rows.
            Me.P_fncClear(MASTER_MODE.INSERT, True)

        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' 再表示ボタンクリック
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            ' Unlike Back, this asks only in insert mode; a reload keeps the current mode and
            ' discards any unsaved edits.
            If Me.P_bytMode = MASTER_MODE.INSERT AndAlso Me.P_blnChangeFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Return
                End If
            End If

            Me.P_fncDisp(Me.eshList)

        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' OKボタンクリック(選択)
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Uses the active cell's row; P_fncSelectRow closes the form even when that row is
            ' negative and nothing is returned.
            Me.P_fncSelectRow(Me.eshList, Me.eshList.ActivePosition.Row)
        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 戻るボタンクリック
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            ' Asks whenever the flag is set, whatever the mode, although the Back button is
            ' visible only in insert mode.
            If Me.P_blnChangeFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Return
                End If
            End If

            ' Returns to reference mode and reloads the data, so unsaved rows are dropped.
            Me.P_fncClear(MASTER_MODE.REFERENCE, True)

        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#Region "KeyDown"
    ''' <summary>
    ''' キー押下(Key Down Event)
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">KeyEventArgs</param>
    ''' <remarks> </remarks>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        Dim intRowIndex As Integer  'アクティブ行
        Dim intLastRow As Integer   '最終行
        ' The active row and the last row index are read before the key is checked, for every key
        ' pressed.
        intRowIndex = CType(sender, SheetEx).ActivePosition.Row
        intLastRow = CType(sender, SheetEx).MaxRows - 1

        Try
            If e.KeyCode = Keys.Down Then
                '行最終入力箇所でダウンされた時
                If CType(sender, SheetEx).EditType <> GrapeCity.Win.ElTabelle.EditType.None Then
                    Exit Sub
                End If
                ' Only the last row grows the sheet: with 50 rows, the down arrow on row index 49
                ' makes MaxRows 51.
                If intRowIndex <> intLastRow Then
                    Exit Sub
                End If
                'アクティブ行が変更後のものの場合は終了
                If eshList.EditState = True Then
                    Exit Sub
                End If
                '行を増やす
                CType(sender, SheetEx).Redraw = False
                sender.MaxRows = sender.MaxRows + 1
                ' The new row lies outside the range P_fncDisp bordered, so it is given the same
                ' thin border here.
                CType(sender, SheetEx).Rows(sender.MaxRows - 1).SetBorder(New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)

                Me.P_blnChangeFlg = True   '変更フラグをON
            End If
        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Runs on every key, including after the early exits, because Exit Sub inside Try
            ' still passes through Finally.
            CType(sender, SheetEx).Redraw = True
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' 閉じるボタンクリック時
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>メニューに戻る</remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Closing raises FormClosing, which may prompt and cancel in insert mode.
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 登録ボタンクリック
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        '変数宣言
        Dim intRow As Integer       'ループカウンタ（行）
        Dim intRowSub As Integer    'ループカウンタ（行）
        Dim strMsg As String        'メッセージ格納用

        ' Validation stops at the first problem found, moves the cursor to the offending cell and
        ' writes nothing to the database.
        Try
            '画面の固有チェック
            'ソートしていた場合、解除する
            eshList.ClearSortString()

            'ステータスラベルのメッセージをクリア
            strMsg = ""
            ' Clears any status text left from an earlier action.
            G_fncSetStatusLabel(strMsg)

            'リストの値チェック
            For intRow = 0 To Me.eshList.MaxRows - 1
                '未入力行はチェックしない
                If Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    ' Rows with both code and name empty are skipped here and in P_fncInsert, so a
                    ' short name or memo typed only in such a row is not saved.
                    Continue For
                End If

                '部門コードの入力チェック
                If Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                    Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) <> 0 Then
                    ' The message uses the column header text, so renaming a header in
                    ' P_fncSheetFormat also changes this message.
                    strMsg = Me.eshList.ColumnHeaders(LIST_COL_NO.SECTION_CD, 0).Value & "を入力してください。"
                    G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Me.eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SECTION_CD, intRow)
                    Me.eshList.Focus()
                    Exit Sub
                End If
                '部門名の入力チェック
                If Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) <> 0 AndAlso _
                    Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    strMsg = Me.eshList.ColumnHeaders(LIST_COL_NO.SECTION_NM, 0).Value & "を入力してください。"
                    G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Me.eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SECTION_NM, intRow)
                    Me.eshList.Focus()
                    Exit Sub
                End If
            Next

            'リストの重複チェック
            For intRow = 0 To Me.eshList.MaxRows - 1
                '未入力行はチェックしない
                If Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(String.Empty) <> 0 AndAlso _
                    Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) <> 0 Then

                    ' Each complete row is compared with every later one by exact text. If rows 2
                    ' and 5 share "001", the message shows "（2行目と5行目）" and the cursor goes to row
                    ' 5.
                    For intRowSub = intRow + 1 To Me.eshList.MaxRows - 1
                        '未入力行はチェックしない
                        If Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRowSub).Text.CompareTo(String.Empty) <> 0 AndAlso _
                            Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRowSub).Text.CompareTo(String.Empty) <> 0 Then
                            '重複チェック
                            If Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRow).Text.CompareTo(Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRowSub).Text) = 0 Then
                                strMsg = Me.eshList.ColumnHeaders(LIST_COL_NO.SECTION_CD, 0).Value & "が重複している為、" & "登録できません。" & vbCrLf & "（" & (intRow + 1) & "行目と" & (intRowSub + 1) & "行目）"
                                G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Me.eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SECTION_CD, intRowSub)
                                Me.eshList.Focus()
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            Next

            '登録処理確認メッセージを表示
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                ' Declining here leaves the table untouched, because nothing has been sent to the
                ' database yet.
                Return
            End If

            '登録処理
            Me.Cursor = Cursors.WaitCursor
            ' The delete and all inserts run in this one transaction; any exception rolls back the
            ' delete as well and is rethrown to the outer handler, which shows it.
            G_objDbClient.BeginTransaction()
            Try
                If Me.P_fncInsert(Me.eshList) = False Then
                    ' Raising an exception here sends control to the Rollback below rather than
                    ' letting the commit run.
                    Throw New ApplicationException("更新エラー")
                End If

                'コミット
                G_objDbClient.Commit()

                ' The confirmation message is shown only after the commit has succeeded.
                G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

                Me.eshList.Redraw = False
                ' Switching to reference mode reloads the saved rows and clears the change flag,
                ' so closing afterwards does not prompt.
                Me.P_fncClear(MASTER_MODE.REFERENCE, True)

            Catch ex As Exception
                G_objDbClient.Rollback()
                Throw
            End Try

        Catch ex As Exception
            MsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>　
    ''' Excel出力ボタンクリック
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click
        Try
            '変数宣言
            Dim strTemp As String

            Me.Cursor = Cursors.WaitCursor

            ' The sheet is exported as it currently stands, under the name P_fncGetMasterExcelName
            ' returns.
            strTemp = Me.P_fncGetMasterExcelName()
            G_fncExcelOutput(Me.eshList, strTemp)

        Catch ex As Exception
            G_fncMsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub iedSectionCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedSectionCd.Validating, iedSectionNm.Validating
        Try
            ' Leaving either filter box requeries the table in reference mode, even if its text is
            ' unchanged. e.Cancel is never set, so focus always moves on.
            If Me.P_bytMode = MASTER_MODE.REFERENCE Then
                Me.P_fncDisp(Me.eshList)
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "主処理"
#Region "初期化処理"

    Private Function P_fncSheetFormat(ByRef eshSheet As SheetEx) As Boolean
        Dim shrtKeyReturn() As Integer


        ' Enter is bound to the action array built here; the column texts and sizes below must
        ' stay in step with LIST_COL_NO.
        Try
            'エンターキーと処理の紐付け
            ReDim shrtKeyReturn(0)
            shrtKeyReturn(0) = 12

            '-- コントロールの設定
            '   編集文字列のハイライト設定
            eshSheet.ShortCuts.Add(Keys.Enter, shrtKeyReturn)
            eshSheet.HighlightEditText = True
            eshSheet.RowHeaders.Visible = True

            '   クリップボードの設定
            eshSheet.AllowClipboard = True
            With eshSheet
                '   シートの行列数、初期状態の設定
                .MaxColumns = LIST_COL_NO.MEMO + 1
                ' The 50 rows last only until P_fncDisp rebinds the sheet to query results.
                .MaxRows = LIST_COL_NO.MAX_ROW
                '   フォントの設定
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
                .ForeColor = Color.Black
                .DisabledForeColor = Color.Black
                '   ソートの設定
                eshSheet.AutoSort = True
                '   ヘッダー部の設定
                .ColumnHeaders.AllowResize = True
                .RowHeaders.HighLight = False
                '   行列の大きさの設定(デフォルト)
                .AutoExtendLastColumn = True
                'シート選択タイプ
                .EditType = GrapeCity.Win.ElTabelle.EditType.All
                'シートモード
                .ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Display
                .ColumnHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
                .ColumnHeaders(LIST_COL_NO.SECTION_CD, 0).Value = "部門コード"
                .ColumnHeaders(LIST_COL_NO.SECTION_NM, 0).Value = "部門名"
                .ColumnHeaders(LIST_COL_NO.SECTION_NM_S, 0).Value = "部門名略"
                .ColumnHeaders(LIST_COL_NO.MEMO, 0).Value = "備考"
                .RowHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            End With

            '   セルの属性設定
            G_fncSetTextEditor(Me.eshList, LIST_COL_NO.SECTION_CD, 3, ImeMode.Disable, True)
            G_fncSetTextEditor(Me.eshList, LIST_COL_NO.SECTION_NM, 40, ImeMode.Hiragana, False)
            G_fncSetTextEditor(Me.eshList, LIST_COL_NO.SECTION_NM_S, 20, ImeMode.Hiragana, False)
            G_fncSetTextEditor(Me.eshList, LIST_COL_NO.MEMO, 100, ImeMode.Hiragana, False)

            Return True

        Catch ex As Exception
            ' Rethrown so the caller's handler shows the error.
            Throw
        End Try
    End Function

    Private Function P_fncClear(ByVal bytMode As MASTER_MODE, ByVal blnDisp As Boolean) As Boolean
        Try
            ' Set first, because P_fncDisp reads P_bytMode to choose the filters and the row
            ' padding.
            Me.P_bytMode = bytMode
            'コントロールの初期化
            G_fncClearControl(Me)

            '-- 画面の制御
            If bytMode = MASTER_MODE.INSERT Then
                Me.eshList.EditType = EditType.None                   'シート選択タイプ
                Me.eshList.ViewMode = ViewMode.Normal                 'シートモード
                ' Code and name are the two columns btnReg requires, so they get the
                ' required-field colour; both normal and disabled colours are set so the colour
                ' shows in either state.
                Me.eshList.Columns(LIST_COL_NO.SECTION_CD).BackColor = G_stcUserInfo.objSheetNeedColor                   '必須項目背景色設定
                Me.eshList.Columns(LIST_COL_NO.SECTION_NM).BackColor = G_stcUserInfo.objSheetNeedColor                   '必須項目背景色設定
                '追加対象でない必須項目設定
                Me.eshList.Columns(LIST_COL_NO.SECTION_CD).DisabledBackColor = G_stcUserInfo.objSheetNeedColor           '必須項目背景色設定
                Me.eshList.Columns(LIST_COL_NO.SECTION_NM).DisabledBackColor = G_stcUserInfo.objSheetNeedColor           '必須項目背景色設定
            Else
                Me.eshList.EditType = EditType.All                   'シート選択タイプ
                Me.eshList.ViewMode = ViewMode.Display               'シートモード
                ' Reference mode returns both colours to the window colour that insert mode
                ' replaced.
                Me.eshList.Columns(LIST_COL_NO.SECTION_CD).BackColor = SystemColors.Window                'セル背景色設定
                Me.eshList.Columns(LIST_COL_NO.SECTION_NM).BackColor = SystemColors.Window                'セル背景色設定
                '前処理で設定されるため
                Me.eshList.Columns(LIST_COL_NO.SECTION_CD).DisabledBackColor = SystemColors.Window        'セル背景色設定
                Me.eshList.Columns(LIST_COL_NO.SECTION_NM).DisabledBackColor = SystemColors.Window        'セル背景色設定
            End If

            ' The filters are usable only in reference mode, the only mode whose query reads them.
            Me.iedSectionCd.Enabled = bytMode = MASTER_MODE.REFERENCE
            Me.iedSectionNm.Enabled = bytMode = MASTER_MODE.REFERENCE

            '登録完了のメッセージを表示後、参照モードへ移行する。その場合画面が更新されないのでこちらで制御
            '再表示
            Me.btnEdit.Visible = bytMode = MASTER_MODE.REFERENCE
            ' Exactly one pair of actions is shown per mode: Edit and OK in reference mode,
            ' Register and Back in insert mode; Close is always shown.
            Me.btnReg.Visible = bytMode = MASTER_MODE.INSERT
            Me.btnOK.Visible = bytMode = MASTER_MODE.REFERENCE
            Me.btnClose.Visible = True
            Me.btnBack.Visible = bytMode = MASTER_MODE.INSERT

            If blnDisp = True Then
                Me.P_fncDisp(Me.eshList)
            End If

            ' Cleared after the optional reload, so the load itself never counts as a change.
            Me.P_blnChangeFlg = False
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "表示処理"
    Private Function P_fncDisp(ByRef eshSheet As SheetEx) As Boolean
        'SQL格納用
        Dim sbSql As System.Text.StringBuilder

        Try
            '画面に表示する内容のSQL
            sbSql = New System.Text.StringBuilder
            sbSql.Append(vbCrLf).Append("SELECT")
            sbSql.Append(vbCrLf).Append("        BMT002.SECTION_CD")
            sbSql.Append(vbCrLf).Append("       ,BMT002.SECTION_NM")
            sbSql.Append(vbCrLf).Append("       ,BMT002.SECTION_NM_S")
            sbSql.Append(vbCrLf).Append("       ,BMT002.MEMO")
            sbSql.Append(vbCrLf).Append("FROM   BMT002 ")
            ' Only rows with DEL_FLG = 0 are loaded, but P_fncDelete removes every row, so rows
            ' with another flag value are dropped when the user registers.
            sbSql.Append(vbCrLf).Append("WHERE  BMT002.DEL_FLG = 0")
            ' Filters apply only in reference mode; insert mode must load the whole table for the
            ' delete-and-reinsert save.
            If Me.P_bytMode = MASTER_MODE.REFERENCE Then
                If Me.iedSectionCd.Text.CompareTo(String.Empty) <> 0 Then
                    sbSql.Append(" AND BMT002.SECTION_CD LIKE ").Append(ToSql(iedSectionCd.Text, SqlStringMember.DefaultBoth))
                End If
                If Me.iedSectionNm.Text.CompareTo(String.Empty) <> 0 Then
                    ' The two filters are quoted by ToSql with different SqlStringMember options.
                    sbSql.Append(" AND BMT002.SECTION_NM LIKE ").Append(ToSql(iedSectionNm.Text, SqlStringMember.DefaultEnd))
                End If
            End If

            ' Codes are compared as text, which is why LeaveCell zero-pads them: "002" sorts
            ' before "010".
            sbSql.Append(vbCrLf).Append("ORDER BY BMT002.SECTION_CD, BMT002.SECTION_NM")

            '-- シートの表示
            '   シートのクリア
            eshSheet.DataSource = Nothing

            '   シートデータの作成
            G_fncSqlToSheet(sbSql.ToString, eshSheet, False, -1, -1)

            '新規モードの場合、最低50行
            If Me.P_bytMode = MASTER_MODE.INSERT AndAlso _
           eshSheet.MaxRows < LIST_COL_NO.MAX_ROW Then

                ' Insert mode gets at least 50 rows: 12 fetched rows become 50, with 38 empty
                ' rows; 60 rows stay 60. Reference mode shows exactly the rows fetched, possibly
                ' none.
                eshSheet.MaxRows = LIST_COL_NO.MAX_ROW
            End If

            '   シートの線の表示
            If eshSheet.MaxRows > 0 Then
                ' Skipped for an empty sheet, where the range would end at row -1.
                eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)
            End If

            Me.P_blnChangeFlg = False

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function P_fncSelectRow(ByVal eshSheet As SheetEx, ByVal intRow As Integer) As Boolean
        Try
            Me.P_stcReturn.Clear()

            ' A negative row returns blnReturn False, but the form is still closed below.
            If intRow >= 0 Then
                Me.P_stcReturn.blnReturn = True

                Me.P_stcReturn.strCode = eshSheet.Item(LIST_COL_NO.SECTION_CD, intRow).Text
                Me.P_stcReturn.strName = eshSheet.Item(LIST_COL_NO.SECTION_NM, intRow).Text
            End If

            ' Closing here ends the modal loop in ShowDialog, which then returns P_stcReturn.
            Me.Close()
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "ShowDialog"
    ''' <summary>
    ''' フォームをダイアログボックスとして表示します
    ''' </summary>
    ''' <param name="Owner"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overloads Function ShowDialog(ByVal Owner As System.Windows.Forms.IWin32Window) As Mst002_Return
        Try
            ' Clearing before the modal loop means that closing without a pick returns False; the
            ' value is returned even if showing the form fails.
            Me.P_stcReturn.Clear()

            Me.ShowDialog()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & G_MSG_CD_E0001 & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
        Return Me.P_stcReturn
    End Function
#End Region

#Region "INSERT処理"
    Private Function P_fncInsert(ByVal eshSheet As SheetEx) As Boolean
        Dim intCount As Integer
        Dim sbSql As System.Text.StringBuilder
        '前処理
        Try
            ' Every table row is removed before the sheet rows are written, so this must run
            ' inside the transaction btnReg opens, and the sheet must hold the whole table.
            Me.P_fncDelete()

            sbSql = New System.Text.StringBuilder
            '行単位でINSERT
            For intCount = 0 To eshSheet.MaxRows - 1
                '空行の場合処理を行わない
                If eshSheet.Item(LIST_COL_NO.SECTION_CD, intCount).Text.CompareTo(String.Empty) = 0 AndAlso _
                    eshSheet.Item(LIST_COL_NO.SECTION_NM, intCount).Text.CompareTo(String.Empty) = 0 Then
                    ' Rows where either the code or the name is present are written; btnReg has
                    ' already rejected rows where only one of them is filled.
                    Continue For
                End If

                'INSERT文の作成
                sbSql.Remove(0, sbSql.Length)
                sbSql.Append(vbCrLf).Append("INSERT INTO BMT002")
                sbSql.Append(vbCrLf).Append("( ")
                sbSql.Append(vbCrLf).Append("     [SECTION_CD]")
                sbSql.Append(vbCrLf).Append("    ,[DEL_FLG]")
                sbSql.Append(vbCrLf).Append("    ,[DEL_DT]")
                sbSql.Append(vbCrLf).Append("    ,[UPDT_DT]")
                sbSql.Append(vbCrLf).Append("    ,[UPDT_USER]")
                sbSql.Append(vbCrLf).Append("    ,[ISRT_DT]")
                sbSql.Append(vbCrLf).Append("    ,[ISRT_USER]")
                sbSql.Append(vbCrLf).Append("    ,[SECTION_NM]")
                sbSql.Append(vbCrLf).Append("    ,[SECTION_NM_S]")
                sbSql.Append(vbCrLf).Append("    ,[SECTION_NM_O]")
                sbSql.Append(vbCrLf).Append("    ,[FUNC_ID]")
                sbSql.Append(vbCrLf).Append("    ,[COST_M]")
                sbSql.Append(vbCrLf).Append("    ,[COST_H]")
                sbSql.Append(vbCrLf).Append("    ,[PR_SECTION_CD]")
                sbSql.Append(vbCrLf).Append("    ,[OUT_ORDER]")
                sbSql.Append(vbCrLf).Append("    ,[MEMO]")
                sbSql.Append(vbCrLf).Append(")")
                sbSql.Append(vbCrLf).Append("VALUES")
                sbSql.Append(vbCrLf).Append("( ")
                sbSql.Append(vbCrLf).Append("     ").Append(ToSql(Me.eshList.Item(LIST_COL_NO.SECTION_CD, intCount).Text, SqlStringMember.Bothsides))
                sbSql.Append(vbCrLf).Append("    ,0")
                sbSql.Append(vbCrLf).Append("    ,NULL")
                ' Each reinserted row gets the current time and user for both its insert and
                ' update stamps, since the previous rows were deleted.
                sbSql.Append(vbCrLf).Append("    ,NOW()")
                sbSql.Append(vbCrLf).Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))
                sbSql.Append(vbCrLf).Append("    ,NOW()")
                sbSql.Append(vbCrLf).Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))
                sbSql.Append(vbCrLf).Append("    ,").Append(ToSql(Me.eshList.Item(LIST_COL_NO.SECTION_NM, intCount).Text, SqlStringMember.Bothsides))
                sbSql.Append(vbCrLf).Append("    ,").Append(ToSql(Me.eshList.Item(LIST_COL_NO.SECTION_NM_S, intCount).Text, SqlStringMember.Bothsides))
                ' SECTION_NM_O, FUNC_ID, COST_M, COST_H and PR_SECTION_CD are not in the sheet, so
                ' every save writes NULL to them for all rows, and OUT_ORDER is written as 0.
                sbSql.Append(vbCrLf).Append("    ,NULL")
                sbSql.Append(vbCrLf).Append("    ,NULL")
                sbSql.Append(vbCrLf).Append("    ,NULL")
                sbSql.Append(vbCrLf).Append("    ,NULL")
                sbSql.Append(vbCrLf).Append("    ,NULL")
                sbSql.Append(vbCrLf).Append("    ,0")
                sbSql.Append(vbCrLf).Append("    ,").Append(ToSql(Me.eshList.Item(LIST_COL_NO.MEMO, intCount).Text, SqlStringMember.Bothsides))
                sbSql.Append(vbCrLf).Append(")")

                'SQL実行
                G_objDbClient.ExecuteNonQuery(sbSql.ToString())
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "DELETE処理"
    ''' <summary>
    ''' DELETE処理
    ''' </summary>
    ''' <returns>成功失敗</returns>
    ''' <remarks>全件削除します。（物理削除）</remarks>
    Private Function P_fncDelete() As Boolean
        ' A physical delete of the whole table, whatever the value of DEL_FLG; it is called only
        ' from P_fncInsert.
        Dim sbSql As System.Text.StringBuilder
        Try
            sbSql = New System.Text.StringBuilder
            sbSql.Append(vbCrLf).Append("DELETE FROM BMT002")
            G_objDbClient.ExecuteNonQuery(sbSql.ToString())

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
    ''' <summary>
    ''' 行追加
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>選択行を複写して次の行に追加</remarks>
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        Dim intActiveRow As Integer   '操作対象行

        ' The new row goes directly below the clicked one: a double-click on the header of row 3
        ' inserts at row 4 and moves later rows down.
        intActiveRow = e.Row + 1

        Try
            '編集モード以外の場合行追加しない
            If Me.eshList.ViewMode <> ViewMode.Normal Then
                Exit Sub
            End If

            If e.Row < 0 Then
                Exit Sub
            End If

            Me.eshList.Redraw = False
            Me.eshList.InsertRow(intActiveRow, False)

            ' Copies columns 0 to MEMO of the clicked row, so the copy repeats its code and btnReg
            ' rejects it as a duplicate until the code is changed.
            Me.eshList.Copy(New GrapeCity.Win.ElTabelle.Range(0, e.Row, LIST_COL_NO.MEMO, e.Row), New GrapeCity.Win.ElTabelle.Position(0, intActiveRow), GrapeCity.Win.ElTabelle.DataTransferMode.Normal)

            Me.P_blnChangeFlg = True

        Catch ex As Exception
            G_fncMsgBox(Me.Text + "でエラーが発生しました。" + vbCrLf + "内容：" + ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.eshList.Redraw = True
        End Try
    End Sub
#End Region
End Class
