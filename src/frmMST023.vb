' Maintains the BMT023 item-detail master as an editable grid. Loading clears the sheet, reads
' every BMT023 row plus the name of each row's child setting code, and pads the grid to at least
' 50 rows. Cell events zero-pad codes and keep names consistent across rows that share a setting
' code, and each edit sets F_UpdateFlg. Registering validates every non-empty row, then deletes
' all of BMT023 and inserts each grid row again inside one transaction. Reloading clears the flag,
' and closing or redisplaying asks for confirmation while F_UpdateFlg is True.
Imports ISJ
Imports ISJ.Common
Imports ISJ.Common.Utility
Imports System.Text
Imports GrapeCity.Win.ElTabelle.Editors

Public Class frmMST023

#Region "定数定義"
    ''' <summary>
    ''' Column indexes of eshList. DETAIL_PCD through MEMO are 0 to 6, matching MaxColumns = 7, the
    ''' order of the SELECT list in P_fncDisp and the 0–6 copy range used when a row is duplicated.
    ''' </summary>
    Private Enum LIST_COL_NO As Integer
        DETAIL_PCD = 0
        PCD_NM
        DETAIL_CODE
        DETAIL_CODE_NM
        CHILD_DETAIL_PCD
        CHILD_DETAIL_PCD_NM
        MEMO
        ''' <summary>
        ''' Not a column: 50 is the minimum number of rows the grid shows, used by P_fncSheetFormat
        ''' and P_fncDisp.
        ''' </summary>
        MAX_ROW = 50
    End Enum

#End Region

#Region "フォームクローズ"
    '-----------------------------------------------------------------------
    '%F_frmMST023_FormClosed
    '
    '機能：フォームを閉じたときの処理
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub frmMST023_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '%F_frmMST023_FormClosing
    '
    '機能：フォームを閉じる際の処理
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub frmMST023_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' While F_UpdateFlg is True, the close goes ahead only if the user answers Yes. Any other
        ' answer falls through to e.Cancel = True, which keeps the form open.
        Try
            ' 保存されてなかったらアラートを上げる
            If F_UpdateFlg = True Then
                ' DefaultButton2 makes No the default, so pressing Enter keeps the form open.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    ' 何もしない
                Else
                    ' 閉じる
                    Exit Try
                End If
                ' Reached only when the answer was not Yes, because Exit Try jumps past this line
                ' after a Yes.
                e.Cancel = True
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
        End Try
    End Sub

#End Region

#Region "変数定義"

    '共通変数定義
    Private P_strNoTmp As String

#End Region

    '-----------------------------------------------------------------------
    '%F_frmMST021_LOAD
    '
    '機能：フォームロード時処理
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub frmMST021_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The handler is attached in code rather than with Handles. It must be attached before
        ' P_fncDisp so that a double-click duplicates a row from the first display onward.
        Try
            ' 行ヘッダーのイベント追加
            AddHandler eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick

            ' Sets the editors, headers and 50 empty rows before any data arrives. P_fncDisp then
            ' resets the row count and fills in the rows.
            P_fncSheetFormat(eshList)

            P_fncDisp()

        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
        End Try

    End Sub

    '-----------------------------------------------------------------------
    '%F_btnExcelOutput_Click
    '
    '機能：EXCEL出力ボタンがクリックされた時の処理
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Hands the grid as it is currently shown, including unsaved edits and padding rows,
            ' to the shared Excel export with the file name built by P_fncGetMasterExcelName.
            G_fncExcelOutput(eshList, P_fncGetMasterExcelName())

        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '-----------------------------------------------------------------------
    '%F_btnDisplay_Click
    '
    '機能：再表示ボタンがクリックされた時の処理
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click

        Try
            ' 保存されてなかったらアラートを上げる
            If F_UpdateFlg = True Then
                ' Same unsaved-changes prompt as on close. Any answer but Yes leaves the edits and
                ' the grid untouched, and Exit Sub still runs the Finally block.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            ' Reloads from BMT023 and throws away every unsaved grid edit. P_fncDisp also clears
            ' F_UpdateFlg.
            P_fncDisp()
        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '-----------------------------------------------------------------------
    '%F_btnMenu_Click
    '
    '機能：閉じるボタンがクリックされた時の処理
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub btnMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Raises FormClosing, so the unsaved-changes prompt is shown from there.
            Me.Close()
        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '%F_btnReg_Click
    '
    '機能：登録ボタンがクリックされた時の処理
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' Declared but not used in this method, where the SQL is built by P_fncRegistSql.
        Dim stsSQL As New StringBuilder '// SQL文格納用
        Dim intCount As Integer = 0
        ' Used in the child-code check to record whether any row's DETAIL_PCD matches the current
        ' row's child code.
        Dim blnTmp As Boolean = False

        ' Validates every row first and stops at the first problem, moving the cursor to that
        ' cell. The database is touched only after every row passes and the user confirms.
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Clears the sort string before the row-by-row checks, which report row positions such
            ' as (1行目と3行目) as the rows currently stand.
            eshList.ClearSortString()

            'アラート関連の初期化
            G_fncSetStatusLabel("")

            '必須チェック
            For i As Integer = 0 To eshList.MaxRows - 1

                'Nullチェック
                If _
                    eshList(LIST_COL_NO.DETAIL_PCD, i).Text = "" AndAlso _
                    eshList(LIST_COL_NO.PCD_NM, i).Text = "" AndAlso _
                    eshList(LIST_COL_NO.DETAIL_CODE, i).Text = "" AndAlso _
                    eshList(LIST_COL_NO.DETAIL_CODE_NM, i).Text = "" AndAlso _
                    eshList(LIST_COL_NO.CHILD_DETAIL_PCD, i).Text = "" Then
                    ' 空行はチェックしない
                    Continue For
                ElseIf eshList(LIST_COL_NO.DETAIL_PCD, i).Text = "" Then

                    ' 品目詳細設定コード未入力
                    G_fncMsgBox("品目詳細設定コードを入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' On each validation failure the cursor is placed on the offending cell and
                    ' the method exits, so the user fixes one error at a time.
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DETAIL_PCD, i)
                    eshList.Focus()
                    Exit Sub
                ElseIf eshList(LIST_COL_NO.DETAIL_PCD, i).Text.Length <> 3 Then
                    ' 品目詳細設定コード桁数チェック
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.DETAIL_PCD, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DETAIL_PCD, i)
                    eshList.Focus()
                    Exit Sub
                ElseIf eshList(LIST_COL_NO.PCD_NM, i).Text = "" Then
                    ' 品目詳細設定名入力チェック
                    G_fncMsgBox("品目詳細設定名を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.PCD_NM, i)
                    eshList.Focus()
                    Exit Sub
                ElseIf eshList(LIST_COL_NO.DETAIL_CODE, i).Text = "" Then
                    ' 品目詳細コード入力チェック
                    G_fncMsgBox("品目詳細コードを入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DETAIL_CODE, i)
                    eshList.Focus()
                    Exit Sub
                ElseIf eshList(LIST_COL_NO.DETAIL_CODE, i).Text.Length <> 3 Then
                    ' 品目詳細コード桁数チェック
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.DETAIL_CODE, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DETAIL_CODE, i)
                    eshList.Focus()
                    Exit Sub
                ElseIf eshList(LIST_COL_NO.DETAIL_CODE_NM, i).Text = "" Then
                    ' 品目詳細コード名入力チェック
                    G_fncMsgBox("品目詳細名を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DETAIL_CODE_NM, i)
                    eshList.Focus()
                    Exit Sub
                End If

                '子ノードチェック
                If eshList(LIST_COL_NO.CHILD_DETAIL_PCD, i).Text <> "" Then
                    '子ノードが設定されていることのチェック
                    If eshList(LIST_COL_NO.CHILD_DETAIL_PCD, i).Text.Length <> 3 Then
                        ' 子ノード設定コード桁数チェック
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.CHILD_DETAIL_PCD, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.CHILD_DETAIL_PCD, i)
                        eshList.Focus()
                        Exit Sub
                    End If

                    '子ノードが存在するかのチェック
                    blnTmp = False
                    ' The search covers every row, including row i itself. For example, a row with
                    ' DETAIL_PCD "001" and child "001" passes because it matches its own setting
                    ' code.
                    For ii As Integer = 0 To eshList.MaxRows - 1
                        If eshList(LIST_COL_NO.CHILD_DETAIL_PCD, i).Text = eshList(LIST_COL_NO.DETAIL_PCD, ii).Text Then
                            blnTmp = True
                            Exit For
                        End If
                    Next
                    ' No row carries the child code as its DETAIL_PCD. The save is blocked until
                    ' the code points to an existing setting.
                    If blnTmp = False Then
                        G_fncMsgBox("子ノード設定が存在しません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.CHILD_DETAIL_PCD, i)
                        eshList.Focus()
                        Exit Sub
                    End If
                End If

                '重複チェック
                For ii As Integer = i + 1 To eshList.MaxRows - 1
                    '品目詳細コード
                    If eshList(LIST_COL_NO.DETAIL_CODE, ii).Text <> "" Then
                        ' The key is the pair (DETAIL_PCD, DETAIL_CODE). For example, rows 1 and 3
                        ' both holding "001"/"010" give a message naming rows 1 and 3, and the
                        ' cursor goes to row 3.
                        If eshList(LIST_COL_NO.DETAIL_PCD, i).Text = eshList(LIST_COL_NO.DETAIL_PCD, ii).Text AndAlso _
                           eshList(LIST_COL_NO.DETAIL_CODE, i).Text = eshList(LIST_COL_NO.DETAIL_CODE, ii).Text Then
                            G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.DETAIL_CODE, 0).Value & "が重複している為、" & "登録できません。" & vbCrLf & _
                                        "（" & (i + 1) & "行目と" & (ii + 1) & "行目）", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DETAIL_CODE, ii)
                            eshList.Focus()
                            Exit Sub
                        End If
                    End If

                    '品目詳細名
                    If eshList(LIST_COL_NO.DETAIL_CODE, ii).Text <> "" Then
                        ' All rows sharing a DETAIL_PCD must carry the same PCD_NM. The name is
                        ' stored on every row, and P_fncDisp reads back MIN(PCD_NM) per setting
                        ' code for child names.
                        If eshList(LIST_COL_NO.DETAIL_PCD, i).Text = eshList(LIST_COL_NO.DETAIL_PCD, ii).Text AndAlso _
                           eshList(LIST_COL_NO.PCD_NM, i).Text <> eshList(LIST_COL_NO.PCD_NM, ii).Text Then
                            G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.PCD_NM, 0).Value & "が一致していない為、" & "登録できません。" & vbCrLf & _
                                    "（" & (i + 1) & "行目と" & (ii + 1) & "行目）", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.PCD_NM, ii)
                            eshList.Focus()
                            Exit Sub
                        End If
                    End If

                Next

            Next

            ' Resets the cursor to normal before the Yes/No dialog. It is set to wait again only
            ' if the user confirms.
            Me.Cursor = Cursors.Default

            '登録確認
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Me.Cursor = Cursors.WaitCursor

                '登録処理開始
                G_objDbClient.BeginTransaction()

                ' The inner handler rolls back and rethrows. The outer Catch then shows the error,
                ' and the grid keeps the user's edits because P_fncDisp is not reached.
                Try

                    P_fncRegistSql()

                    G_objDbClient.Commit()

                    '処理終了メッセージを表示
                    G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

                    ' Reloads from the database after the commit. This shows rows in stored order,
                    ' pads back to 50 rows and clears F_UpdateFlg.
                    P_fncDisp()

                Catch ex As Exception
                    G_objDbClient.Rollback()
                    Throw

                End Try

            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '--------------------------------------------------------------------
    '機能：品目詳細コードマスタデータのセルを離れた時の処理
    '
    '引数：なし
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell
        ' The column and row come from the active position, the same cell whose text is read and
        ' rewritten through ActiveCell below.
        Dim intRow As Integer
        Dim intCol As Integer
        Dim intTmp As Integer
        Dim strTmp As String = ""
        Dim blnTmp As Boolean = False

        intRow = eshList.ActivePosition.Row
        intCol = eshList.ActivePosition.Column
        Try
            '値に変更がない場合、スキップ処理
            If P_strNoTmp = eshList.ActiveCell.Text Then Exit Sub

            Select Case intCol
                ' For a setting code, pad it to 3 digits, then take the name from the first other
                ' row that has the same code and a non-empty name. For example, typing "1" where
                ' row 5 holds "001"/"Frames" fills in "Frames".
                Case LIST_COL_NO.DETAIL_PCD

                    If eshList.ActiveCell.Text <> "" Then

                        '詳細品目設定コードに0埋めを行う
                        eshList.ActiveCell.Text = eshList.ActiveCell.Text.PadLeft(3, "0")

                        ' Stops at the first match. Rows sharing a code are meant to carry one
                        ' name, so the first one found is used.
                        For i As Integer = 0 To eshList.MaxRows - 1
                            If i <> intRow Then
                                If eshList(LIST_COL_NO.DETAIL_PCD, i).Text = eshList(LIST_COL_NO.DETAIL_PCD, intRow).Text _
                                    AndAlso eshList(LIST_COL_NO.PCD_NM, i).Text <> "" Then
                                    eshList(LIST_COL_NO.PCD_NM, intRow).Text = eshList(LIST_COL_NO.PCD_NM, i).Text
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                ' A changed setting name is copied to every other row with the same non-empty
                ' DETAIL_PCD. This keeps the rule btnReg enforces, that one code has one name.
                Case LIST_COL_NO.PCD_NM

                    For i As Integer = 0 To eshList.MaxRows - 1
                        If i <> intRow Then
                            If eshList(LIST_COL_NO.DETAIL_PCD, i).Text <> "" AndAlso _
                                eshList(LIST_COL_NO.DETAIL_PCD, i).Text = eshList(LIST_COL_NO.DETAIL_PCD, intRow).Text Then
                                eshList(LIST_COL_NO.PCD_NM, i).Text = eshList(LIST_COL_NO.PCD_NM, intRow).Text
                            End If
                        End If
                    Next

                    ' Also refreshes the child-name column of every row whose child code points at
                    ' this row's setting code. Rows with an empty child code are skipped.
                    For i As Integer = 0 To eshList.MaxRows - 1
                        If eshList(LIST_COL_NO.CHILD_DETAIL_PCD, i).Text <> "" AndAlso _
                            eshList(LIST_COL_NO.CHILD_DETAIL_PCD, i).Text = eshList(LIST_COL_NO.DETAIL_PCD, intRow).Text Then
                            eshList(LIST_COL_NO.CHILD_DETAIL_PCD_NM, i).Text = eshList(LIST_COL_NO.PCD_NM, intRow).Text
                        End If
                    Next

                ' Item codes are zero-padded but otherwise free. Duplicates of (DETAIL_PCD,
                ' DETAIL_CODE) are caught only at registration.
                Case LIST_COL_NO.DETAIL_CODE

                    If eshList.ActiveCell.Text <> "" Then
                        '詳細品目コードに0埋めを行う
                        eshList.ActiveCell.Text = eshList.ActiveCell.Text.PadLeft(3, "0")
                    End If

                ' A child setting code is padded, then resolved against the grid's DETAIL_PCD
                ' column. The first matching row's name becomes this row's child name.
                Case LIST_COL_NO.CHILD_DETAIL_PCD

                    If eshList.ActiveCell.Text <> "" Then
                        '子ノード設定コードに0埋めを行う
                        eshList.ActiveCell.Text = eshList.ActiveCell.Text.PadLeft(3, "0")

                        For i As Integer = 0 To eshList.MaxRows - 1
                            If eshList(LIST_COL_NO.DETAIL_PCD, i).Text = eshList.ActiveCell.Text Then
                                eshList(LIST_COL_NO.CHILD_DETAIL_PCD_NM, intRow).Text = eshList(LIST_COL_NO.PCD_NM, i).Text
                                blnTmp = True
                                Exit For
                            End If
                        Next

                        ' No row has this code as its DETAIL_PCD, so the code and its name are
                        ' both cleared. This means a child code can only refer to a setting
                        ' already in the grid.
                        If blnTmp = False Then
                            'マスターに存在しないコードは置き換える
                            eshList(LIST_COL_NO.CHILD_DETAIL_PCD, intRow).Text = ""
                            eshList(LIST_COL_NO.CHILD_DETAIL_PCD_NM, intRow).Text = ""
                        End If
                    Else
                        ' An emptied child code also empties its displayed name, which has no
                        ' editor of its own.
                        eshList(LIST_COL_NO.CHILD_DETAIL_PCD_NM, intRow).Text = ""
                    End If

            End Select

        Catch ex As Exception
            ' Uses MsgBox directly, where the other handlers use G_fncMsgBox.
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

    Private Sub eshList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles eshList.EnteredCell
        Try
            ' Records the text on entry. LeaveCell compares against it to decide whether the cell
            ' actually changed.
            P_strNoTmp = eshList.ActiveCell.Text
        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '機能：品目詳細コードマスタデータを値変更時イベント
    '
    '引数：なし
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Try
            ' Any value change marks the grid unsaved. The flag drives the prompts on close and
            ' redisplay, and only P_fncDisp clears it.
            F_UpdateFlg = True
        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '%F_eshDetail_KeyDown
    '
    '機能；シートのKeyDownイベント
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub eshDetail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        Dim intMaxRowIdx As Integer
        Dim intRowIdx As Integer

        ' Reads the row through late binding on sender, which is eshList since this handler is
        ' attached only to eshList.KeyDown.
        intRowIdx = sender.ActivePosition.Row
        intMaxRowIdx = sender.MaxRows() - 1
        With eshList
            Try

                Select Case e.KeyCode
                    Case Keys.Down
                        ' Acts only when no editor is active. While a cell is being edited, the
                        ' Down key is left to the editor and no row is added.
                        If .EditType = GrapeCity.Win.ElTabelle.EditType.None AndAlso .EditState = False Then

                            ' Pressing Down on the last row appends one row. For example, with 50
                            ' rows and the cursor on index 49, MaxRows becomes 51.
                            If intRowIdx = intMaxRowIdx Then
                                ' 行追加
                                .Redraw = False
                                eshList.MaxRows = eshList.MaxRows + 1
                                ' A new row gets no borders of its own, so it is given the same
                                ' dotted border set applied to the initial rows.
                                CType(sender, ISJ.Win.Controls.SheetEx).Rows(sender.MaxRows() - 1).SetBorder(New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Dot), _
                                                                          GrapeCity.Win.ElTabelle.Borders.EdgeBottom _
                                                                          Or GrapeCity.Win.ElTabelle.Borders.EdgeRight _
                                                                          Or GrapeCity.Win.ElTabelle.Borders.EdgeLeft _
                                                                          Or GrapeCity.Win.ElTabelle.Borders.InsideVertical)
                                ' A new blank row counts as an unsaved change even though it adds
                                ' no data.
                                F_UpdateFlg = True
                            End If
                        End If
                End Select

            Catch ex As Exception
                ' 例外が発生した時の処理
                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            Finally
                ' Runs for every key, so Redraw is set back to True even when it was never turned
                ' off.
                sender.Redraw = True
            End Try
        End With

    End Sub

    '-----------------------------------------------------------------------
    '%F_eshListRowHeaders_HeadersClick
    '
    '機能：行ヘッダーイベントのシート行追加
    '
    '引数：sender : コントロールが格納されているオブジェクト
    '      e      : イベントデータを格納している オブジェクト
    '
    '戻値：なし
    '-----------------------------------------------------------------------
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        Dim intAddRowIdx As Integer

        ' The copy goes directly below the double-clicked row.
        intAddRowIdx = e.Row + 1

        With eshList
            Try
                ' Negative rows are ignored, so nothing is inserted. Exit Sub still passes through
                ' Finally, which restores Redraw.
                If e.Row < 0 Then
                    Exit Sub
                End If
                .Redraw = False
                ' Inserts a blank row at e.Row + 1 and pushes the rows below it down by one.
                .InsertRow(intAddRowIdx, False)

                ' コピー＆貼り付け
                eshList.Copy(New GrapeCity.Win.ElTabelle.Range(0, e.Row, 6, e.Row), _
                          New GrapeCity.Win.ElTabelle.Position(0, intAddRowIdx), _
                          GrapeCity.Win.ElTabelle.DataTransferMode.FormatAndValue)

                'データ追加時フラグセット
                F_UpdateFlg = True

            Catch ex As Exception
                ' 例外が発生した時の処理
                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            Finally
                .Redraw = True
            End Try
        End With

    End Sub

    '-----------------------------------------------------------------------
    '%P_fncSheetFormat
    '
    '機能：シートの初期設定を行う
    '
    '引数：eshSheet : 設定対象のシート
    '
    '戻値：True  - 初期設定成功
    '      False - 初期設定失敗
    '-----------------------------------------------------------------------
    Private Function P_fncSheetFormat(ByRef eshSheet As ISJ.Win.Controls.SheetEx) As Boolean
        '作業用変数定義
        Dim editText As New TextEditor
        ' blnTmp and editText are declared but not used in this method.
        Dim blnTmp As Boolean = False
        Dim intShortCut(0) As Integer

        Try
            eshList.Redraw = False

            ' Enter is mapped to a move one cell to the right, so data entry runs across a row.
            intShortCut(0) = GrapeCity.Win.ElTabelle.ShortCutType.CellRight
            eshSheet.ShortCuts.Add(Keys.Enter, intShortCut)

            ' セットアップ
            eshSheet.AllowClipboard = True

            ' 列数・行数設定
            eshSheet.MaxColumns = 7
            ' A first row count of 50. The editor setup below is followed by MaxRows = 0 and back
            ' to 50, which leaves 50 empty rows.
            eshSheet.MaxRows = LIST_COL_NO.MAX_ROW
            eshSheet.Font = New Font("ＭＳ ゴシック", 9)
            eshSheet.ForeColor = Color.Black
            eshSheet.DisabledForeColor = Color.Black
            ' AutoSort lets the user sort by header. btnReg clears the sort string before it
            ' validates.
            eshSheet.AutoSort = True

            '編集テキストをハイライトする
            eshSheet.HighlightEditText = True

            '行ヘッダーを表示する
            eshSheet.RowHeaders.Visible = True

            '列幅を手動で調節するときは、ＯＮに
            eshSheet.ColumnHeaders.AllowResize = True

            '行ヘッダー、ハイライト
            eshSheet.RowHeaders.HighLight = True

            'フォント
            eshList.RowHeaders.Font = New Font("ＭＳ ゴシック", 9)
            ' Some settings go through eshSheet and others through eshList. The only call passes
            ' eshList, so both names refer to the same sheet.
            eshSheet.AutoExtendLastColumn = True

            '列ヘッダーフォント
            eshList.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9)

            'HeadText
            eshList.ColumnHeaders(LIST_COL_NO.DETAIL_PCD, 0).Value = "品目詳細設定ｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.PCD_NM, 0).Value = "品目詳細設定名"
            eshList.ColumnHeaders(LIST_COL_NO.DETAIL_CODE, 0).Value = "品目詳細ｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.DETAIL_CODE_NM, 0).Value = "品目詳細名"
            eshList.ColumnHeaders(LIST_COL_NO.CHILD_DETAIL_PCD, 0).Value = "子ノード設定ｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.CHILD_DETAIL_PCD_NM, 0).Value = "子ノード設定名"
            eshList.ColumnHeaders(LIST_COL_NO.MEMO, 0).Value = "備考"

            ' 列幅
            eshList.Columns(LIST_COL_NO.DETAIL_PCD).Width = 100
            eshList.Columns(LIST_COL_NO.PCD_NM).Width = 150
            eshList.Columns(LIST_COL_NO.DETAIL_CODE).Width = 100
            eshList.Columns(LIST_COL_NO.DETAIL_CODE_NM).Width = 150
            eshList.Columns(LIST_COL_NO.CHILD_DETAIL_PCD).Width = 100
            eshList.Columns(LIST_COL_NO.CHILD_DETAIL_PCD_NM).Width = 150

            '入力必須列カラー設定
            eshSheet.Columns(LIST_COL_NO.DETAIL_PCD).BackColor = G_stcUserInfo.objSheetNeedColor
            eshSheet.Columns(LIST_COL_NO.PCD_NM).BackColor = G_stcUserInfo.objSheetNeedColor
            eshSheet.Columns(LIST_COL_NO.DETAIL_CODE).BackColor = G_stcUserInfo.objSheetNeedColor
            eshSheet.Columns(LIST_COL_NO.DETAIL_CODE_NM).BackColor = G_stcUserInfo.objSheetNeedColor

            ' 入力規制
            G_fncSetTextEditor(eshList, LIST_COL_NO.DETAIL_PCD, 3, ImeMode.Disable, True)
            G_fncSetTextEditor(eshList, LIST_COL_NO.PCD_NM, 40, ImeMode.Hiragana, False)
            G_fncSetTextEditor(eshList, LIST_COL_NO.DETAIL_CODE, 3, ImeMode.Disable, True)
            G_fncSetTextEditor(eshList, LIST_COL_NO.DETAIL_CODE_NM, 20, ImeMode.Hiragana, False)
            G_fncSetTextEditor(eshList, LIST_COL_NO.CHILD_DETAIL_PCD, 3, ImeMode.Disable, True)
            ' The child name has a label editor because it is never typed. LeaveCell fills it from
            ' the matching setting's name and P_fncDisp reads it from the join.
            G_fncSetLabelEditor(eshList, LIST_COL_NO.CHILD_DETAIL_PCD_NM)
            G_fncSetTextEditor(eshList, LIST_COL_NO.MEMO, 100, ImeMode.Hiragana, False)
            ' 行を削除して空行をつくる
            eshList.MaxRows = 0
            ' Setting MaxRows to 0 and then back to 50 leaves 50 empty rows.
            eshList.MaxRows = LIST_COL_NO.MAX_ROW
            'セルに枠をセット
            eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Dot), _
                                          GrapeCity.Win.ElTabelle.Borders.EdgeBottom _
                                          Or GrapeCity.Win.ElTabelle.Borders.EdgeRight _
                                          Or GrapeCity.Win.ElTabelle.Borders.EdgeLeft _
                                          Or GrapeCity.Win.ElTabelle.Borders.InsideVertical)
            eshList.Redraw = True
            ' Returns True on success. Any exception is rethrown, so the Load handler reports it.
            P_fncSheetFormat = True

        Catch ex As Exception
            '例外が発生したとき
            Throw
        End Try

    End Function

    '-----------------------------------------------------------------------
    '%P_fncDisp
    '
    '機能：画面表示
    '
    '引数：
    '
    '戻り値：Boolean
    '-----------------------------------------------------------------------
    Private Function P_fncDisp() As Boolean
        Dim strSQL As New StringBuilder
        ' editText and blnTmp are declared but not used in this method.
        Dim editText As New GrapeCity.Win.ElTabelle.Editors.TextEditor
        Dim blnTmp As Boolean

        Try
            Me.Cursor = Cursors.WaitCursor
            P_fncDisp = False

            ' Painting is suspended while rows are rebuilt. Finally turns it back on even if the
            ' query throws.
            eshList.Redraw = False

            ' シートクリア
            eshList.MaxRows = 0

            '----------------SQL作成---------------------

            ' シートデータ初期化
            eshList.DataSource = Nothing

            ' Reads the columns in the same order as LIST_COL_NO 0–6, so the sheet fill lines each
            ' field up with its column.
            strSQL.Append("SELECT BMT023.DETAIL_PCD ")
            strSQL.Append("      ,BMT023.PCD_NM ")
            strSQL.Append("      ,BMT023.DETAIL_CODE ")
            strSQL.Append("      ,BMT023.DETAIL_CODE_NM ")
            strSQL.Append("      ,BMT023.CHILD_DETAIL_PCD ")
            strSQL.Append("      ,TMP004.PCD_NM             AS CHILD_DETAIL_PCD_NM ")
            strSQL.Append("      ,BMT023.MEMO ")
            strSQL.Append("FROM   (BMT023 ")
            ' The subquery keeps one row per setting code, with the smallest PCD_NM. The outer
            ' join then adds the child's name, which stays NULL when no row has that child code or
            ' the child code is empty.
            strSQL.Append("         LEFT OUTER JOIN ( ")
            strSQL.Append("                             SELECT  BMT023.DETAIL_PCD ")
            strSQL.Append("                                    ,MIN(BMT023.PCD_NM) AS PCD_NM ")
            strSQL.Append("                             FROM    BMT023 ")
            strSQL.Append("                             GROUP BY BMT023.DETAIL_PCD ")
            strSQL.Append("                             ) TMP004 ")
            strSQL.Append("             ON TMP004.DETAIL_PCD   = BMT023.CHILD_DETAIL_PCD) ")
            ' Rows come out grouped by setting code, then by OUT_ORDER and item code.
            ' P_fncRegistSql writes OUT_ORDER as 0 for every row, so after a save the order within
            ' a code is by DETAIL_CODE.
            strSQL.Append(" ORDER BY  BMT023.DETAIL_PCD, BMT023.OUT_ORDER, BMT023.DETAIL_CODE ")

            ' Fills eshList from the query. The row count afterwards is the number of records
            ' returned.
            G_fncSqlToSheet(strSQL.ToString(), eshList, False, -1, -1)

            ' Pads the grid to 50 rows and borders them. For example, 12 records give 38 empty
            ' rows. With 50 or more records the count and borders are left as the fill produced
            ' them.
            If eshList.MaxRows < LIST_COL_NO.MAX_ROW Then
                eshList.MaxRows = LIST_COL_NO.MAX_ROW
                eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, eshList.MaxColumns - 1, eshList.MaxRows - 1), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Dot), _
                                      GrapeCity.Win.ElTabelle.Borders.EdgeBottom _
                                      Or GrapeCity.Win.ElTabelle.Borders.EdgeRight _
                                      Or GrapeCity.Win.ElTabelle.Borders.EdgeLeft _
                                      Or GrapeCity.Win.ElTabelle.Borders.InsideVertical)
                ' Refreshes the value LeaveCell compares against, but only in the padding branch.
                P_strNoTmp = eshList.ActiveCell.Text

            End If
            'データ追加時フラグ解除
            F_UpdateFlg = False
            P_fncDisp = True
        Catch ex As Exception
            '例外が発生したとき
            Throw
        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Function

    '---------------------------------------------------------------------------
    '%P_fncRegistSql
    '
    '機能：Listデータ更新用SQLメソッド
    '
    '戻り値;Boolean
    '---------------------------------------------------------------------------
    Private Function P_fncRegistSql() As Boolean
        '作業用変数定義
        Dim stsSQL As New StringBuilder
        ' intCount and blnTmp are set but not read in this method.
        Dim intCount As Integer
        Dim blnTmp As Boolean

        Try
            stsSQL = New StringBuilder

            intCount = 0
            blnTmp = False

            ''----------------データ削除処理 ----------------
            P_fncDeleteSql()

            ' Runs after the table has been emptied. Each grid row with a setting code becomes one
            ' new record, and rows without one are skipped, padding rows included.
            For i As Integer = 0 To eshList.MaxRows - 1

                ' Only DETAIL_PCD decides whether a row is written. btnReg has already rejected
                ' rows that have a code but lack a name or item code.
                If eshList(LIST_COL_NO.DETAIL_PCD, i).Text = "" Then Continue For

                stsSQL = New StringBuilder
                stsSQL.Append("	INSERT INTO ")
                stsSQL.Append("	BMT023( ")
                stsSQL.Append("	     [DETAIL_PCD]")
                stsSQL.Append("	    ,[DETAIL_CODE]")
                stsSQL.Append("	    ,[UPDT_DT]")
                stsSQL.Append("	    ,[UPDT_USER]")
                stsSQL.Append("	    ,[ISRT_DT]")
                stsSQL.Append("	    ,[ISRT_USER]")
                stsSQL.Append("	    ,[PCD_NM]")
                stsSQL.Append("	    ,[DETAIL_CODE_NM]")
                stsSQL.Append("	    ,[CHILD_DETAIL_PCD]")
                stsSQL.Append("	    ,[OUT_ORDER]")
                stsSQL.Append("	    ,[MEMO]")
                stsSQL.Append(") VALUES (")
                ' Each text value goes through UtilString.ToSql before it is placed in the
                ' statement.
                stsSQL.Append("  ").Append(UtilString.ToSql(eshList(LIST_COL_NO.DETAIL_PCD, i).Text))
                stsSQL.Append(", ").Append(UtilString.ToSql(eshList(LIST_COL_NO.DETAIL_CODE, i).Text))
                ' Insert and update timestamps come from the database's NOW(), and both user
                ' columns get the logged-in user's code.
                stsSQL.Append(",NOW() ")
                stsSQL.Append(", ").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                stsSQL.Append(",NOW() ")
                stsSQL.Append(", ").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                stsSQL.Append(", ").Append(UtilString.ToSql(eshList(LIST_COL_NO.PCD_NM, i).Text))
                stsSQL.Append(", ").Append(UtilString.ToSql(eshList(LIST_COL_NO.DETAIL_CODE_NM, i).Text))
                stsSQL.Append(", ").Append(UtilString.ToSql(eshList(LIST_COL_NO.CHILD_DETAIL_PCD, i).Text))
                ' OUT_ORDER is always written as 0, so it never changes the sort order applied in
                ' P_fncDisp.
                stsSQL.Append(", 0")
                stsSQL.Append(", ").Append(UtilString.ToSql(eshList(LIST_COL_NO.MEMO, i).Text))
                stsSQL.Append(");")

                ' Runs in the transaction opened by btnReg. An error here goes up to btnReg, which
                ' rolls back the delete as well as any earlier inserts.
                G_objDbClient.ExecuteNonQuery(stsSQL.ToString)

            Next

            ' Returns True only after every row has been inserted. Failures are rethrown, not
            ' returned as False.
            P_fncRegistSql = True

        Catch ex As Exception
            '例外が発生したとき
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------------
    '%P_fncDeleteSql
    '
    '機能：Listデータ削除用SQLメソッド
    '
    '戻り値;Boolean
    '-----------------------------------------------------------------------
    Private Function P_fncDeleteSql() As Boolean
        '作業用変数定義
        Dim stsSQL As New StringBuilder

        Try
            ''----------------データ削除処理 ----------------
            stsSQL = New StringBuilder
            ' Has no WHERE clause, so every BMT023 record is removed. Rows are kept only if
            ' P_fncRegistSql writes them back in the same transaction.
            stsSQL.Append("	DELETE FROM BMT023 ")

            G_objDbClient.ExecuteNonQuery(stsSQL.ToString)

            P_fncDeleteSql = True

        Catch ex As Exception
            '例外が発生したとき
            Throw
        End Try
    End Function

End Class
