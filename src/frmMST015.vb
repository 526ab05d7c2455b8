' Edits the ordered list of text values stored in table BMT015 for one kind code. A caller opens
' the form through F_fncShow, which stores the kind code and name, sets the value column's maximum
' length and shows the form modally. Load then reads that kind's rows into the one-column sheet.
' The user edits cells, adds rows by pressing Down on the last row and reorders rows with four
' buttons, and each of these sets F_UpdateFlg, which is checked on closing. Registering deletes
' every row of the kind and re-inserts the non-blank cells, numbered by sheet position, in one
' transaction, then reloads.
Imports System
Imports System.Text
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelle

Imports TORVAVIK
Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.OleDb
Imports TORVAVIK.Win

Public Class frmMST015
    Inherits frmBaseMaster

#Region "定数"

    ''' <summary>
    ''' 一覧カラム番号
    ''' </summary>
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' Index of the sheet's only column, used for every cell read and write and for the text
        ''' editor setup in F_fncShow.
        ''' </summary>
        VALUE1 = 0
    End Enum

#End Region

#Region "変数"
    ''' <summary>
    ''' Set by F_fncShow before ShowDialog, so it is already filled when Load calls P_fncDisp; it
    ''' filters the SELECT and the DELETE and is written as KIND_CD on insert.
    ''' </summary>
    Private P_strKindCd As String = ""
    ''' <summary>
    ''' Shown as the form title and written into KIND_NM of every inserted row.
    ''' </summary>
    Private P_strKindNm As String = ""
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
    ''' </summary>
    Private Sub frmMST015_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            'フォームクローズ
            Me.Dispose()
        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmMST015_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            '更新チェック
            If F_UpdateFlg = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter keeps the form
                ' open; cancelling the close keeps the unsaved edits on screen.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Load runs inside ShowDialog, after F_fncShow has stored the kind code that P_fncDisp uses
    ''' for its query.
    ''' </summary>
    Private Sub frmMST015_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'シートのボーダー色を設定
            Me.eshList.SetBorder(New Range("*:*"), New BorderLine(G_stcUserInfo.objSheetLineColor, CType(7, BorderLineStyle)), CType(63, Borders))

            '画面表示
            P_fncDisp()
        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub eshList_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        Try
            ' Appends an empty row only when the active cell is on the last row and no cell is
            ' being edited. Example: with MaxRows 3 and active row 2, MaxRows becomes 4. P_fncDisp
            ' always leaves at least one row, so this check can always be met.
            If e.KeyCode = Keys.Down _
            AndAlso Me.eshList.EditType = CType(0, EditType) _
            AndAlso Me.eshList.EditState = False _
            AndAlso Me.eshList.ActivePosition.Row = Me.eshList.MaxRows - 1 Then
                ' Redraw is switched off around the row change and restored in Finally, even if an
                ' error occurs.
                Me.eshList.Redraw = False

                Me.eshList.MaxRows += 1
                F_UpdateFlg = True
            End If

        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Any change to a cell value marks the list as unsaved for the closing check.
    ''' </summary>
    Private Sub eshList_ValueChanged(sender As Object, e As ValueChangedEventArgs) Handles eshList.ValueChanged
        Try
            '更新フラグを設定
            F_UpdateFlg = True
        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Up1 and Down1 move the active value to the first or last row, shifting the rows in between
    ''' by one. Up2 and Down2 swap it with the neighbouring row. Example: rows A,B,C,D with C active
    ''' at row 2; Up1 copies B to row 2 and A to row 1, then writes C to row 0, giving C,A,B,D.
    ''' </summary>
    Private Sub btnUpDown_Click(sender As Object, e As System.EventArgs) Handles btnUp2.Click, btnUp1.Click, btnDown2.Click, btnDown1.Click
        Try
            '選択値を取得
            Dim strActive As String = Me.eshList.Item(LIST_COL_NO.VALUE1, Me.eshList.ActivePosition.Row).Text
            '入替先の行
            Dim intRow As Integer = -1

            If sender.Equals(Me.btnUp1) Then
                If Me.eshList.ActivePosition.Row > 0 Then
                    ' Walks upward so each value is copied into the row below it before that row's
                    ' own value is needed.
                    For i As Integer = Me.eshList.ActivePosition.Row - 1 To 0 Step -1
                        Me.eshList.Item(LIST_COL_NO.VALUE1, i + 1).Text = Me.eshList.Item(LIST_COL_NO.VALUE1, i).Text
                    Next

                    intRow = 0
                End If
            ElseIf sender.Equals(Me.btnUp2) Then
                If Me.eshList.ActivePosition.Row > 0 Then
                    Me.eshList.Item(LIST_COL_NO.VALUE1, Me.eshList.ActivePosition.Row).Text = Me.eshList.Item(LIST_COL_NO.VALUE1, Me.eshList.ActivePosition.Row - 1).Text
                    intRow = Me.eshList.ActivePosition.Row - 1
                End If
            ElseIf sender.Equals(Me.btnDown1) Then
                If Me.eshList.ActivePosition.Row < Me.eshList.MaxRows - 1 Then
                    ' Walks downward so each value moves up one row, overwriting the active row
                    ' first.
                    For i As Integer = Me.eshList.ActivePosition.Row + 1 To Me.eshList.MaxRows - 1
                        Me.eshList.Item(LIST_COL_NO.VALUE1, i - 1).Text = Me.eshList.Item(LIST_COL_NO.VALUE1, i).Text
                    Next

                    intRow = Me.eshList.MaxRows - 1
                End If
            ElseIf sender.Equals(Me.btnDown2) Then
                If Me.eshList.ActivePosition.Row < Me.eshList.MaxRows - 1 Then
                    Me.eshList.Item(LIST_COL_NO.VALUE1, Me.eshList.ActivePosition.Row).Text = Me.eshList.Item(LIST_COL_NO.VALUE1, Me.eshList.ActivePosition.Row + 1).Text
                    intRow = Me.eshList.ActivePosition.Row + 1
                End If
            End If

            ' intRow stays -1 when the active row is already at the top (for up) or at the bottom
            ' (for down), so nothing is written. The update flag below is still set in that case.
            If intRow > -1 Then
                '選択値を入れる
                Me.eshList.Item(LIST_COL_NO.VALUE1, intRow).Text = strActive
                ' Keeps the column and moves the active cell to the moved value, so repeated
                ' clicks keep moving the same value.
                Me.eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(Me.eshList.ActivePosition.Column, intRow)
            End If

            '更新フラグを設定
            F_UpdateFlg = True

        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Friend Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Try
            'シートのソートマーク解除
            Me.eshList.ClearSortString()

            'ステータス欄設定
            G_fncSetStatusLabel("")

            '確認メッセージ表示
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' The cursor is restored in the outer Finally, whether or not the save succeeds.
                Me.Cursor = Cursors.WaitCursor

                'トランザクション開始
                G_objDbClient.BeginTransaction()

                ' The delete and all inserts run in one transaction, so a failing insert rolls
                ' back the delete as well. On failure the sheet keeps the user's edits and
                ' F_UpdateFlg stays set.
                Try
                    'データの登録
                    P_fncInsertUpdate()

                    'トランザクション終了
                    G_objDbClient.Commit()

                    '完了メッセージ表示
                    G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

                    '表示処理
                    P_fncDisp()

                Catch ex As Exception
                    'トランザクション終了
                    G_objDbClient.Rollback()

                    'エラーメッセージ
                    G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
                End Try
            End If

        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()

        Catch ex As Exception
            'エラーメッセージ
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "Private関数"

    ''' <summary>
    ''' 共通Showメソッド
    ''' </summary>
    ''' <param name="strKindCd">分類コード</param>
    ''' <param name="strKindNm">分類名</param>
    ''' <remarks></remarks>
    Friend Function F_fncShow(ByRef strKindCd As String, ByRef strKindNm As String, ByRef intMaxLength As Integer) As Boolean
        ' intMaxLength limits the value column's text editor, with Hiragana IME mode. ShowDialog
        ' blocks until the form closes, and errors are rethrown to the caller.
        Try
            '分類名をフォームタイトルに表示
            Me.Text = strKindNm

            ' Stored before ShowDialog because Load reads it when the dialog opens.
            P_strKindCd = strKindCd
            P_strKindNm = strKindNm

            G_fncSetTextEditor(Me.eshList, LIST_COL_NO.VALUE1, intMaxLength, ImeMode.Hiragana, False)

            'モーダル表示
            Me.ShowDialog()

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 画面表示処理
    ''' </summary>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncDisp() As Boolean
        Try
            'カーソル設定
            Me.Cursor = Cursors.WaitCursor

            '再描画しない
            Me.eshList.Redraw = False

            'データクリア
            Me.eshList.MaxRows = 0
            ' Clearing both rows and the data source makes the sheet show only this kind's rows
            ' after a reload.
            Me.eshList.DataSource = Nothing

            'コンボマスタリストテキスト
            Dim strSql As New StringBuilder
            strSql.Append(" SELECT BMT015.VALUE1 ")
            strSql.Append(" FROM   BMT015 ")
            ' The kind code is passed through UtilString.ToSql before being added to the SQL text.
            strSql.Append(" WHERE  BMT015.KIND_CD = " & UtilString.ToSql(P_strKindCd))
            ' Sorting by OUT_ORDER, then CODE, reproduces the order that P_fncInsertUpdate
            ' numbered, so a saved order comes back the same on reload.
            strSql.Append(" ORDER BY BMT015.OUT_ORDER, BMT015.CODE ")

            'SQL実行
            G_fncSqlToSheet(strSql.ToString, Me.eshList, False, -1, -1)

            '0行の場合空行を入れる
            If Me.eshList.MaxRows = 0 Then Me.eshList.MaxRows = 1

            '更新フラグを設定
            F_UpdateFlg = False

        Catch ex As Exception
            ' Errors go to the caller, which shows the message; Finally still restores redraw and
            ' the cursor.
            Throw
        Finally
            '再描画する
            Me.eshList.Redraw = True
            '規定のカーソルに戻す
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' データ登録更新処理
    ''' </summary>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncInsertUpdate() As Boolean
        Try
            ' The function stays False unless every insert finishes.
            P_fncInsertUpdate = False

            '現在のコンボマスタリストをすべて削除
            G_objDbClient.ExecuteNonQuery(" DELETE FROM BMT015 WHERE KIND_CD = " & UtilString.ToSql(P_strKindCd))

            For i As Integer = 0 To Me.eshList.MaxRows - 1
                ' Blank cells are skipped, but numbering still uses the sheet index. Example: rows
                ' A, blank, B are saved with OUT_ORDER 1 and 3 and CODE 0000000001 and 0000000003.
                If Me.eshList.Item(LIST_COL_NO.VALUE1, i).Text <> "" Then
                    'コンボマスタリスト作成
                    Dim strSql As New StringBuilder
                    strSql.Append(" INSERT INTO" & vbTab & "BMT015 ")
                    strSql.Append(" ( ")
                    strSql.Append("     [KIND_CD] ")
                    strSql.Append("    ,[CODE] ")
                    strSql.Append("    ,[DEL_FLG] ")
                    strSql.Append("    ,[DEL_DT] ")
                    strSql.Append("    ,[UPDT_DT] ")
                    strSql.Append("    ,[UPDT_USER] ")
                    strSql.Append("    ,[ISRT_DT] ")
                    strSql.Append("    ,[ISRT_USER] ")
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
                    strSql.Append("    ,[DEL_IMPOS_ID] ")
                    strSql.Append("    ,[OUT_ORDER] ")
                    strSql.Append("    ,[MEMO] ")
                    strSql.Append(" ) ")
                    strSql.Append(" VALUES ")
                    strSql.Append(" ( ")
                    strSql.Append("     " & UtilString.ToSql(P_strKindCd))                   'KIND_CD
                    ' CODE is the 1-based row number, zero-padded to ten digits.
                    strSql.Append("    ," & UtilString.ToSql(UtilNumber.ToInt(i + 1).ToString("0000000000")))    'CODE
                    strSql.Append("    ,0 ")                                                'DEL_FLG
                    strSql.Append("    ,NULL ")                                             'DEL_DT
                    strSql.Append("    ,NOW() ")                                            'UPDT_DT
                    strSql.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))      'UPDT_USER
                    strSql.Append("    ,NOW() ")                                            'ISRT_DT
                    strSql.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))      'ISRT_USER
                    strSql.Append("    ," & UtilString.ToSql(P_strKindNm))                  'KIND_NM
                    ' The cell text is passed through UtilString.ToSql like the other string
                    ' values.
                    strSql.Append("    ," & UtilString.ToSql(Me.eshList.Item(LIST_COL_NO.VALUE1, i).Text))                            'VALUE1
                    strSql.Append("    ,NULL ")                                             'VALUE2
                    strSql.Append("    ,NULL ")                                             'VALUE3
                    strSql.Append("    ,NULL ")                                             'VALUE4
                    strSql.Append("    ,NULL ")                                             'VALUE5
                    strSql.Append("    ,NULL ")                                             'VALUE6
                    strSql.Append("    ,NULL ")                                             'VALUE7
                    strSql.Append("    ,NULL ")                                             'VALUE8
                    strSql.Append("    ,NULL ")                                             'VALUE9
                    strSql.Append("    ,NULL ")                                             'VALUE10
                    strSql.Append("    ,0 ")                                                'DEL_IMPOS_ID
                    ' OUT_ORDER holds the same 1-based row number unpadded, and P_fncDisp sorts on
                    ' it first.
                    strSql.Append("    ," & UtilNumber.ToInt(i + 1).ToString())             'OUT_ORDER
                    strSql.Append("    ,NULL ")                                             'MEMO
                    strSql.Append(" ) ")

                    G_objDbClient.ExecuteNonQuery(strSql.ToString)
                End If
            Next
            ' Reached only after every non-blank row has been inserted; any exception is rethrown
            ' so btnReg_Click rolls back.
            P_fncInsertUpdate = True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
End Class
