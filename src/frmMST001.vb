' Maintains the user master table through an editable grid. On load the grid is formatted and then
' filled from BMT001, left-joined to BMT002 for section names, with code "999" left out. Any cell
' change, added row or duplicated row sets P_blnChangeFlg, and closing or redisplaying asks before
' throwing those edits away; only a reload clears the flag. Registering validates every non-blank
' row in several passes, then in one transaction deletes all rows except "999" and inserts each
' non-blank grid row, committing before the grid is reloaded.
#Region " Option "

Option Explicit On

#End Region

Imports TORVAVIK.Common

''' <summary>
''' 氏名マスタメンテナンス
''' </summary>
''' <remarks></remarks>
Public Class frmMST001

#Region " Enum "

    ''' <summary>
    ''' Column indexes of the grid, in the same order as the select list in P_fncDisp and the checks
    ''' in btnReg_Click. MAX_ROW is not a column: it is the minimum number of rows the grid keeps.
    ''' </summary>
    Private Enum LIST_COL_NO
        USER_CD = 0
        USER_NM
        USER_NM_KANA
        SECTION_CD
        SECTION_NM
        MEMO
        PSWD
        PSWD_UPDT_DT
        ''' <summary>
        ''' The explicit value matters: without "= 50", MAX_ROW would follow PSWD_UPDT_DT (7) and
        ''' become 8, so the grid would open with only 8 rows.
        ''' </summary>
        MAX_ROW = 50
    End Enum

#End Region

#Region " フォームイベント "

    ''' <summary>
    ''' キーダウン時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub frmMST001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Ctrl + F
            If e.Control = True AndAlso e.KeyCode = Keys.F Then
                ' DirectCast requires the MDI parent to be a PelreFen.frmREG010; if the parent is
                ' missing or of another type, the cast throws and the Catch below shows the error
                ' message instead of moving focus.
                DirectCast(Me.MdiParent, PelreFen.frmREG010).txtSearch.Focus()
            End If

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' フォームロード時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub frmMST001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The row-header double-click is wired here with AddHandler, not with Handles, so it
            ' is attached once each time the form loads. Formatting must run before the display
            ' step, because P_fncDisp uses the column count that P_fncSheetFormat sets when it
            ' draws borders.
            AddHandler Me.eshList.RowHeaders.HeaderDoubleClick, New GrapeCity.Win.ElTabelle.ClickEventHandler(AddressOf eshListRowHeaders_HeadersClick)

            ' データシートの設定
            P_fncSheetFormat(Me.eshList)

            ' データシートにデータを表示
            P_fncDisp(Me.eshList)

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' フォームのリサイズ時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub frmMST001_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Try
            ' Redraw is switched off while the widths change, and Finally turns it back on even if
            ' a width assignment fails. Only columns 0 to 4 get fixed widths here.
            Me.eshList.Redraw = False
            Me.eshList.Columns(0).Width = 68
            Me.eshList.Columns(1).Width = 100
            Me.eshList.Columns(2).Width = 120
            Me.eshList.Columns(3).Width = 68
            Me.eshList.Columns(4).Width = 150

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.eshList.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' フォームのクローズ時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub frmMST001_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' 自身を破棄
            Me.Dispose()

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' フォームのクロージング時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub frmMST001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim strMsg As String
        Dim intMode As Integer
        Dim strTitle As String

        Try

            ' The question is only asked when there are unsaved edits. Any answer other than Yes
            ' cancels the close, so the grid keeps its edits.
            If P_blnChangeFlg = True Then

                strMsg = "保存されていません。よろしいですか？"
                ' DefaultButton2 makes No the default button, so pressing Enter at this prompt
                ' keeps the form open.
                intMode = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                strTitle = My.Application.Info.Title

                If G_fncMsgBox(strMsg, intMode, strTitle) <> MsgBoxResult.Yes Then
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            strMsg = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            intMode = MsgBoxStyle.Critical
            strTitle = My.Application.Info.Title
            G_fncMsgBox(strMsg, intMode, strTitle)
        End Try

    End Sub

#End Region

#Region " シートイベント "

    ''' <summary>
    ''' セル値のダブルクリック時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick

        ' カレントセルの位置を取得
        Dim intCol As Integer = e.Column
        Dim intRow As Integer = e.Row
        ' Receives the value returned by the frmMST002 dialog. Its blnReturn, strCode and strName
        ' fields are read after the Using block has disposed the form.
        Dim rc As frmMST002.Mst002_Return

        Try

            ' 2008/08/11 シートダブルクリックでダイアログ表示対応 add start
            Select Case intCol
                ' Only a double-click on the section code or section name column opens the picker;
                ' double-clicks on other columns do nothing.
                Case CInt(LIST_COL_NO.SECTION_CD), CInt(LIST_COL_NO.SECTION_NM)
                    Using FORM As New frmMST002
                        rc = FORM.ShowDialog(Me)
                    End Using
                    ' The chosen code and name are written into the clicked row only when the
                    ' dialog reports blnReturn as True. Otherwise the row is left as it was.
                    If rc.blnReturn Then
                        Me.eshList.Item(CInt(LIST_COL_NO.SECTION_CD), intRow).Text = rc.strCode
                        Me.eshList.Item(CInt(LIST_COL_NO.SECTION_NM), intRow).Text = rc.strName
                    End If
            End Select
            ' 2008/08/11 シートダブルクリックでダイアログ表示対応 add end

        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            Dim intMode As Integer = MsgBoxStyle.Critical
            Dim strTitle As String = My.Application.Info.Title
            G_fncMsgBox(strMsg, intMode, strTitle)
        End Try

    End Sub

    ''' <summary>
    ''' セル値の変更時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub eshList_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles eshList.CellNotify

        Try

            ' Any Change notification marks the grid as having unsaved edits. Only P_fncDisp
            ' resets the flag.
            Select Case e.Name
                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.Change
                    P_blnChangeFlg = True
            End Select

        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            Dim intMode As Integer = MsgBoxStyle.Critical
            Dim strTitle As String = My.Application.Info.Title
            G_fncMsgBox(strMsg, intMode, strTitle)
        End Try

    End Sub

    ''' <summary>
    ''' シートのキーダウン時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown

        Dim intRow As Integer
        Dim intRowMax As Integer

        ' intRow is the active row and intRowMax is the last row index. With 50 rows, intRowMax is
        ' 49.
        intRow = CType(sender, TORVAVIK.Win.Controls.SheetEx).ActivePosition.Row

        ' 行-1
        intRowMax = CType(sender, TORVAVIK.Win.Controls.SheetEx).MaxRows - 1

        Try

            Select Case True

                ' Pressing Down adds a row only when all three checks below pass: cell edit type,
                ' active row on the last row, and no edit in progress. With 50 rows and the active
                ' row at 49, MaxRows becomes 51 and the new row 50 gets the same thin borders as
                ' the other rows.
                Case e.KeyCode = Keys.Down

                    ' セルがアクティブでない場合、処理なし
                    If CType(sender, TORVAVIK.Win.Controls.SheetEx).EditType <> GrapeCity.Win.ElTabelle.EditType.Cell Then
                        ' Exit Sub inside the Try still runs Finally, so Redraw is set back to
                        ' True on every path, including the ones where it was never switched off.
                        Exit Sub
                    End If

                    ' 最終行でない場合、処理なし
                    If intRow <> intRowMax Then
                        Exit Sub
                    End If

                    ' セルが編集中の場合、処理なし
                    If Me.eshList.EditState = True Then
                        Exit Sub
                    End If

                    CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = False

                    ' データシートに行を１行追加
                    sender.MaxRows += 1

                    ' This runs after MaxRows has been increased, so MaxRows - 1 is the index of
                    ' the row just added.
                    CType(sender, TORVAVIK.Win.Controls.SheetEx).Rows(sender.MaxRows - 1).SetBorder( _
                                            New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, _
                                                GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), _
                                                GrapeCity.Win.ElTabelle.Borders.All)
                    ' A row added at the bottom counts as an unsaved change, so closing or
                    ' redisplaying will ask first.
                    P_blnChangeFlg = True
            End Select

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' セルからフォーカスが離れた時のイベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub eshList_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell

        Dim intRow As Integer
        Dim intCol As Integer

        ' The cell to check is read from the sheet's active position, not from the event
        ' arguments.
        intRow = Me.eshList.ActivePosition.Row
        intCol = Me.eshList.ActivePosition.Column

        Try

            Select Case intCol

                ' 氏名コード
                Case LIST_COL_NO.USER_CD

                    ' An empty user code also clears name and kana. That leaves both key columns
                    ' empty, so the row is treated as blank at registration and is not inserted,
                    ' even if its section or memo still hold values. A non-empty code is padded
                    ' with zeros on the left, so "7" becomes "007".
                    If Me.eshList.Item(intCol, intRow).Text.CompareTo(String.Empty) = 0 Then

                        ' 氏名を空にする
                        Me.eshList.Item(LIST_COL_NO.USER_NM, intRow).Text = String.Empty

                        ' 氏名カナを空にする
                        Me.eshList.Item(LIST_COL_NO.USER_NM_KANA, intRow).Text = String.Empty

                        Exit Sub
                    End If

                    ' 0パディング
                    Me.eshList.Item(intCol, intRow).Text = Me.eshList.Item(intCol, intRow).Text.PadLeft(3, "0"c)

                ' 部門コード
                Case LIST_COL_NO.SECTION_CD

                    ' An empty section code clears the section name as well. A non-empty code is
                    ' padded, so "5" becomes "005", and the section name is then looked up from
                    ' the master with the padded code.
                    If Me.eshList.Item(intCol, intRow).Text.CompareTo(String.Empty) = 0 Then

                        ' 部門コードを空にする
                        Me.eshList.Item(LIST_COL_NO.SECTION_CD, intRow).Text = String.Empty

                        ' 部門名を空にする
                        Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRow).Text = String.Empty

                        Exit Sub
                    End If

                    ' 0パディング
                    Me.eshList.ActiveCell.Text = Me.eshList.Item(intCol, intRow).Text.PadLeft(3, "0"c)
                    ' マスタ名称を取得してセット
                    Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRow).Text = _
                        G_fncGetMasterName(MASTER_NO.SECTION, Me.eshList.ActiveCell.Text)

                    ' When the lookup returns no name, the code cell is blanked too. The row then
                    ' holds neither a section code nor a section name, rather than a code without
                    ' a name.
                    If Me.eshList.Item(LIST_COL_NO.SECTION_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                        Me.eshList.ActiveCell.Text = String.Empty
                    End If

            End Select

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub


#End Region

#Region " ボタンイベント "

    ''' <summary>
    ''' 閉じるボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            ' Close raises FormClosing, which asks about unsaved edits and can cancel the close.
            Me.Close()
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            Dim intMode As Integer = MsgBoxStyle.Critical
            Dim strTitle As String = My.Application.Info.Title
            G_fncMsgBox(strMsg, intMode, strTitle)
        End Try

    End Sub

    ''' <summary>
    ''' 再表示ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click

        Dim strMsg As String
        Dim intMode As Integer
        Dim strTitle As String

        Try

            ' Redisplaying reloads from the database and discards edits, so the user is asked
            ' first. Any answer other than Yes leaves the grid as it is, and Finally still
            ' restores the cursor.
            If P_blnChangeFlg Then

                strMsg = "保存されていません。よろしいですか？"
                intMode = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                strTitle = My.Application.Info.Title

                If G_fncMsgBox(strMsg, intMode, strTitle) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If

            End If

            ' The cursor and Redraw are restored in Finally, whether P_fncDisp succeeds or throws.
            Me.Cursor = Cursors.WaitCursor

            Me.eshList.Redraw = False

            ' データシートにデータを表示
            P_fncDisp(Me.eshList)

        Catch ex As Exception
            strMsg = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            intMode = MsgBoxStyle.Critical
            strTitle = My.Application.Info.Title
            G_fncMsgBox(strMsg, intMode, strTitle)
        Finally
            Me.eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' 行ヘッダーのダブルクリック時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)

        Dim intActiveRow As Integer

        ' The copy goes into a new row directly below the clicked one. For example,
        ' double-clicking the header of row 4 inserts row 5 and copies the values and formats of
        ' columns 0 through 5 (code to memo) into it. The hidden password columns 6 and 7 are not
        ' copied.
        intActiveRow = e.Row + 1

        Try

            ' A negative row means the click was not on a data row, so nothing is inserted.
            If e.Row < 0 Then
                Exit Sub
            End If

            Me.eshList.Redraw = False

            Me.eshList.InsertRow(intActiveRow, False) ' 行追加
            Me.eshList.Copy(New GrapeCity.Win.ElTabelle.Range(0, e.Row, 5, e.Row), _
                            New GrapeCity.Win.ElTabelle.Position(0, intActiveRow), _
                            GrapeCity.Win.ElTabelle.DataTransferMode.Values Or GrapeCity.Win.ElTabelle.DataTransferMode.Formats)
            ' The copied row has the same user code as its source, so the duplicate check in
            ' btnReg_Click rejects it until the code is changed.
            P_blnChangeFlg = True

        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            Dim intMode As Integer = MsgBoxStyle.Critical
            Dim strTitle As String = My.Application.Info.Title
            G_fncMsgBox(strMsg, intMode, strTitle)
        Finally
            Me.eshList.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' 登録ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        Dim objUserCdList As List(Of String)

        Try

            Me.eshList.ClearSortString()

            ' ステータスバーに何も表示しない
            G_fncSetStatusLabel("")

            ' First pass over the rows. A row whose code and name are both empty counts as blank
            ' and is skipped; its other columns are ignored. Each other row needs both a code and
            ' a name, and the code must be exactly 3 characters, so an unpadded "07" fails. The
            ' first failing row gets a message built from its column header, the cursor moves to
            ' the bad cell, and registration stops.
            For rowIndex01 As Integer = 0 To Me.eshList.MaxRows - 1

                With Me.eshList

                    ' 空行は処理を行わない
                    If .Item(0, rowIndex01).Text.CompareTo(String.Empty) = 0 AndAlso .Item(1, rowIndex01).Text.CompareTo(String.Empty) = 0 Then
                        Continue For
                    End If

                    ' 氏名コード未入力 氏名入力
                    If .Item(0, rowIndex01).Text.CompareTo(String.Empty) = 0 AndAlso .Item(1, rowIndex01).Text.CompareTo(String.Empty) <> 0 Then

                        G_fncMsgBox(.ColumnHeaders(0, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' エラー時、該当セルを選択状態にする
                        .ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, rowIndex01)
                        Me.eshList.Focus()

                        Exit Sub

                    End If

                    ' 氏名コード入力 氏名未入力
                    If .Item(0, rowIndex01).Text.CompareTo(String.Empty) <> 0 AndAlso .Item(1, rowIndex01).Text.CompareTo(String.Empty) = 0 Then

                        G_fncMsgBox(.ColumnHeaders(1, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' エラー時、該当セルを選択状態にする
                        .ActivePosition = New GrapeCity.Win.ElTabelle.Position(1, rowIndex01)
                        Me.eshList.Focus()

                        Exit Sub

                    End If

                    ' 氏名コードの文字数判定（3文字ない場合）
                    If Utility.UtilNumber.ToInt(.Item(0, rowIndex01).Text.Length) <> 3 Then

                        G_fncMsgBox(.ColumnHeaders(0, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' エラー時、該当セルを選択状態にする
                        .ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, rowIndex01)
                        Me.eshList.Focus()

                        Exit Sub

                    End If

                End With

            Next


            ' コードの重複判定
            For rowIndex01 As Integer = 0 To Me.eshList.MaxRows - 1
                ' Second pass over the rows. It rejects the reserved code "999" and duplicate
                ' codes. The inner loop compares each row only with the rows below it, so every
                ' pair is checked once. The message shows 1-based row numbers: a clash between
                ' indexes 2 and 7 is reported as rows 3 and 8, and the cursor goes to the later
                ' row of the pair.
                With Me.eshList

                    ' 空行は処理を行わない
                    If .Item(0, rowIndex01).Text.CompareTo(String.Empty) = 0 AndAlso .Item(1, rowIndex01).Text.CompareTo(String.Empty) = 0 Then
                        Continue For
                    End If

                    ' 999は登録できない
                    If .Item(0, rowIndex01).Text.CompareTo("999") = 0 Then
                        G_fncMsgBox(.ColumnHeaders(0, 0).Value & "に " & "999" & " は" & "登録できません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' エラー時、該当セルを選択状態にする
                        .ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, rowIndex01)
                        Me.eshList.Focus()

                        Exit Sub
                    End If

                    For rowIndex02 As Integer = rowIndex01 + 1 To Me.eshList.MaxRows - 1
                        With Me.eshList
                            ' 空行は処理を行わない
                            If .Item(0, rowIndex02).Text.CompareTo(String.Empty) = 0 AndAlso .Item(1, rowIndex02).Text.CompareTo(String.Empty) = 0 Then
                                Continue For
                            End If

                            ' 氏名コードの重複判定
                            If .Item(0, rowIndex01).Text.CompareTo(.Item(0, rowIndex02).Text) = 0 Then
                                G_fncMsgBox(.ColumnHeaders(0, 0).Value & "が重複している為、" & _
                                            "登録できません。" & vbCrLf & _
                                            "（" & (rowIndex01 + 1) & "行目と" & _
                                            (rowIndex02 + 1) & "行目）", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                ' エラー時、該当セルを選択状態にする
                                .ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, rowIndex02)
                                Me.eshList.Focus()

                                Exit Sub
                            End If
                        End With
                    Next
                End With
            Next

            ' ログイン中のユーザが 更新時に消えていたらエラー（ユーザが残っている必要がある）
            objUserCdList = New List(Of String)

            ' 999は削除されないため初期設定
            objUserCdList.Add("999")

            ' The list is seeded with "999" because that code is never shown in the grid and is
            ' never deleted. A logged-in user with code "999" therefore passes this check.
            For rowIndex03 As Integer = 0 To Me.eshList.MaxRows - 1

                ' 空行は処理を行わない
                If Me.eshList(0, rowIndex03).Text.CompareTo(String.Empty) = 0 AndAlso Me.eshList(1, rowIndex03).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                ' ユーザコードのリスト作成
                objUserCdList.Add(Me.eshList(0, rowIndex03).Text)
            Next

            ' ログイン中のユーザコードがリスト内に存在するか
            If objUserCdList.IndexOf(G_stcUserInfo.strUserCd) < 0 Then
                ' The registration would delete the logged-in user's row, so it stops here. No row
                ' can be pointed at, so the cursor goes to the top-left cell.
                G_fncMsgBox("ログインユーザを削除できません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Me.eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 0)

                Me.eshList.Focus()

                Exit Sub
            End If

            ' Third pass over the rows, for sections. A section name without a code is rejected,
            ' and a non-empty code whose master lookup returns an empty name is rejected. This
            ' pass does not depend on LeaveCell, which only runs when a cell is actually left.
            ' Column header 3 is SECTION_CD.
            For rowIndex01 As Integer = 0 To Me.eshList.MaxRows - 1

                With Me.eshList

                    ' 空行は処理を行わない
                    If .Item(0, rowIndex01).Text.CompareTo(String.Empty) = 0 AndAlso .Item(1, rowIndex01).Text.CompareTo(String.Empty) = 0 Then
                        Continue For
                    End If

                    ' 部門コード未入力 部門名入力
                    If .Item(CInt(LIST_COL_NO.SECTION_CD), rowIndex01).Text.CompareTo(String.Empty) = 0 AndAlso _
                       .Item(CInt(LIST_COL_NO.SECTION_NM), rowIndex01).Text.CompareTo(String.Empty) <> 0 Then
                        G_fncMsgBox(.ColumnHeaders(CInt(LIST_COL_NO.SECTION_CD), 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' エラー時、該当セルを選択状態にする
                        .ActivePosition = New GrapeCity.Win.ElTabelle.Position(CInt(LIST_COL_NO.SECTION_CD), rowIndex01)
                        Me.eshList.Focus()

                        Exit Sub
                    End If

                    ' 部門が入力されていれば部門マスタが存在するか
                    If .Item(CInt(LIST_COL_NO.SECTION_CD), rowIndex01).Text.CompareTo(String.Empty) <> 0 Then
                        If G_fncGetMasterName(MASTER_NO.SECTION, .Item(CInt(LIST_COL_NO.SECTION_CD), rowIndex01).Text).CompareTo(String.Empty) = 0 Then
                            G_fncMsgBox(.ColumnHeaders(3, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            ' エラー時、該当セルを選択状態にする
                            .ActivePosition = New GrapeCity.Win.ElTabelle.Position(3, rowIndex01)
                            Me.eshList.Focus()

                            Exit Sub

                        End If
                    End If

                End With

            Next

            ' Final confirmation before writing. Unlike the discard prompts, this one has Yes as
            ' the default button.
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' The transaction covers both the delete and the inserts done by P_fncInsert. A thrown
            ' error, or a False result turned into an ApplicationException, reaches the inner
            ' Catch, which rolls back so the deleted rows return. It then rethrows so the outer
            ' Catch shows the message.
            G_objDbClient.BeginTransaction()

            Try

                ' 更新処理
                If P_fncInsert(eshList) = False Then
                    Throw New ApplicationException("更新エラー")
                End If

                G_objDbClient.Commit()

                ' 更新完了メッセージ
                G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

                ' After the commit the grid is reloaded. This also clears the unsaved flag, and
                ' the outer Finally turns Redraw back on.
                Me.eshList.Redraw = False

                ' データシートにデータを表示
                P_fncDisp(Me.eshList)

            Catch ex As Exception

                G_objDbClient.Rollback()

                Throw

            End Try

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Excel出力ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">イベントソース。汎用オブジェクト型</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト型</param>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The sheet and the name returned by P_fncGetMasterExcelName are passed to the shared
            ' export routine. Finally restores the cursor even when the export throws.
            G_fncExcelOutput(Me.eshList, Me.P_fncGetMasterExcelName())

        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            Dim intMode As Integer = MsgBoxStyle.Critical
            Dim strTitle As String = My.Application.Info.Title
            G_fncMsgBox(strMsg, intMode, strTitle)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region " ファンクション "

    ''' <summary>
    ''' データシートの書式設定を行う
    ''' </summary>
    ''' <param name="eshSheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        ' Registers a shortcut on the sheet for the Return key, with a single action code.
        Dim intShortCutKeys As Integer()
        Try
            intShortCutKeys = New Integer(0) {}
            intShortCutKeys(0) = 12
            eshSheet.ShortCuts.Add(System.Windows.Forms.Keys.Return, intShortCutKeys)

            ' クリップボード設定
            eshSheet.AllowClipboard = True

            ' The 8 columns are LIST_COL_NO values 0 through 7. The grid starts with MAX_ROW (50)
            ' rows.
            eshSheet.MaxColumns = 8
            eshSheet.MaxRows = CInt(LIST_COL_NO.MAX_ROW)

            ' フォント設定
            eshSheet.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            eshSheet.ForeColor = System.Drawing.Color.Black
            eshSheet.DisabledForeColor = System.Drawing.Color.Black

            ' 自動ソート機能がオンの時は禁止
            eshSheet.AutoSort = True

            ' ハイライトモードでテキストを編集
            eshSheet.HighlightEditText = True

            ' 行ヘッダーの表示
            eshSheet.RowHeaders.Visible = True
            eshSheet.ColumnHeaders.AllowResize = True

            ' 行ヘッダクリック時に選択行の背景色を変更する
            eshSheet.RowHeaders.HighLight = True

            eshSheet.AutoExtendLastColumn = True

            ' 列ヘッダーのフォント設定
            eshSheet.ColumnHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

            ' 列ヘッダーのセット
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.USER_CD), 0).Value = "氏名コード"
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.USER_NM), 0).Value = "氏名"
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.USER_NM_KANA), 0).Value = "氏名カナ"
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.SECTION_CD), 0).Value = "部門コード"
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.SECTION_NM), 0).Value = "部門名"
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.MEMO), 0).Value = "備考"

            ' 2008/08/28 パスワード・パスワード日付更新項目追加 add start
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.PSWD), 0).Value = LIST_COL_NO.PSWD.ToString
            eshSheet.ColumnHeaders(CInt(LIST_COL_NO.PSWD_UPDT_DT), 0).Value = LIST_COL_NO.PSWD_UPDT_DT.ToString
            ' 2008/08/28 パスワード・パスワード日付更新項目追加 add end

            ' 行ヘッダーのフォント設定
            eshSheet.RowHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            ' The user code and name columns, the two that validation requires, are given the
            ' colour for required input.
            eshSheet.Columns(CInt(LIST_COL_NO.USER_CD)).BackColor = G_stcUserInfo.objSheetNeedColor
            eshSheet.Columns(CInt(LIST_COL_NO.USER_NM)).BackColor = G_stcUserInfo.objSheetNeedColor

            ' 2008/08/28 パスワード・パスワード日付更新項目追加 add start
            eshSheet.Columns(CInt(LIST_COL_NO.PSWD)).Hidden = True
            eshSheet.Columns(CInt(LIST_COL_NO.PSWD_UPDT_DT)).Hidden = True
            ' 2008/08/28 パスワード・パスワード日付更新項目追加 add end

            G_fncSetTextEditor(Me.eshList, CInt(LIST_COL_NO.USER_CD), 3, Windows.Forms.ImeMode.Disable, True)
            G_fncSetTextEditor(Me.eshList, CInt(LIST_COL_NO.USER_NM), 20, Windows.Forms.ImeMode.Hiragana, False)
            G_fncSetTextEditor(Me.eshList, CInt(LIST_COL_NO.USER_NM_KANA), 40, Windows.Forms.ImeMode.Katakana, False)
            G_fncSetTextEditor(Me.eshList, CInt(LIST_COL_NO.SECTION_CD), 3, Windows.Forms.ImeMode.Disable, True)
            G_fncSetTextEditor(Me.eshList, CInt(LIST_COL_NO.MEMO), 100, Windows.Forms.ImeMode.Hiragana, False)

            G_fncSetLabelEditor(Me.eshList, CInt(LIST_COL_NO.SECTION_NM))

            ' Returns True on success; any error is rethrown to the calling handler, which shows
            ' the message.
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' データシートにデータを表示する
    ''' </summary>
    ''' <param name="eshSheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncDisp(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        Dim stbSql As System.Text.StringBuilder

        Try

            ' 氏名マスタを読み込む
            stbSql = New System.Text.StringBuilder

            ' The select list follows LIST_COL_NO order. The LEFT JOIN keeps users whose section
            ' code has no BMT002 row, with no section name. Code "999" is excluded, and rows are
            ' sorted by code and then by kana.
            stbSql.Append(vbCrLf).Append("SELECT")
            stbSql.Append(vbCrLf).Append("     BMT001.USER_CD")              'ユーザーコード
            stbSql.Append(vbCrLf).Append("    ,BMT001.USER_NM")              'ユーザー名
            stbSql.Append(vbCrLf).Append("    ,BMT001.USER_NM_KANA")         'ユーザー名カナ
            stbSql.Append(vbCrLf).Append("    ,BMT001.SECTION_CD")           '所属コード
            stbSql.Append(vbCrLf).Append("    ,BMT002.SECTION_NM")           '所属名称
            stbSql.Append(vbCrLf).Append("    ,BMT001.MEMO")                 '備考
            stbSql.Append(vbCrLf).Append("    ,BMT001.PSWD")                 'パスワード
            stbSql.Append(vbCrLf).Append("    ,BMT001.PSWD_UPDT_DT")         'パスワード更新日付
            stbSql.Append(vbCrLf).Append("FROM")
            stbSql.Append(vbCrLf).Append("    (")
            stbSql.Append(vbCrLf).Append("        BMT001")
            stbSql.Append(vbCrLf).Append("        LEFT JOIN BMT002")
            stbSql.Append(vbCrLf).Append("        ON ( BMT001.SECTION_CD = BMT002.SECTION_CD )")
            stbSql.Append(vbCrLf).Append("    )")
            stbSql.Append(vbCrLf).Append("WHERE BMT001.USER_CD <> ").Append(Utility.UtilString.ToSql("999"))
            stbSql.Append(vbCrLf).Append("ORDER BY BMT001.USER_CD, BMT001.USER_NM_KANA")

            ' Rows and the data source are cleared before the fill, so rows from an earlier
            ' display do not remain.
            eshSheet.MaxRows = 0
            eshSheet.DataSource = Nothing

            G_fncSqlToSheet(stbSql.ToString, eshSheet, True, -1, -1)

            ' The grid is padded to at least MAX_ROW rows: 12 users leave 38 empty rows for input,
            ' while 60 users keep 60 rows.
            If eshSheet.MaxRows < CInt(LIST_COL_NO.MAX_ROW) Then
                eshSheet.MaxRows = CInt(LIST_COL_NO.MAX_ROW)
            End If

            ' Borders are drawn over the full final area, after the row count has settled, so the
            ' padding rows are outlined too.
            eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1), _
                               New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, _
                               GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), _
                               GrapeCity.Win.ElTabelle.Borders.All)

            ' The flag is cleared at the end, so a freshly loaded grid counts as saved.
            P_blnChangeFlg = False

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' データシートのデータを削除する
    ''' </summary> 
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncDelete() As Boolean
        Dim stbSql As System.Text.StringBuilder

        Try

            stbSql = New System.Text.StringBuilder

            ' Removes every user except "999". It is only called from P_fncInsert, inside the
            ' transaction opened in btnReg_Click, so a failed insert that follows can still be
            ' rolled back.
            stbSql.Append(vbCrLf).Append("DELETE FROM BMT001")
            stbSql.Append(vbCrLf).Append("WHERE BMT001.USER_CD <> ").Append(Utility.UtilString.ToSql("999"))

            G_objDbClient.ExecuteNonQuery(stbSql.ToString)

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' データシートのデータを登録する
    ''' </summary>
    ''' <param name="eshSheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncInsert(ByVal eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        Dim i As Integer
        Dim stbSql As System.Text.StringBuilder

        Try

            ' 既存データを削除
            P_fncDelete()

            ' One builder is reused for every row and emptied at the start of each iteration.
            stbSql = New System.Text.StringBuilder

            ' Uses the same blank-row rule as validation: a row is inserted when its code or its
            ' name is non-empty.
            For i = 0 To eshSheet.MaxRows - 1

                ' 空行の判定
                If eshSheet.Item(CInt(LIST_COL_NO.USER_CD), i).Text.CompareTo(String.Empty) = 0 _
                    AndAlso eshSheet.Item(CInt(LIST_COL_NO.USER_NM), i).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                stbSql.Remove(0, stbSql.Length)
                stbSql.Append(vbCrLf).Append("INSERT INTO BMT001")
                stbSql.Append(vbCrLf).Append("( ")
                stbSql.Append(vbCrLf).Append("     [USER_CD]")
                stbSql.Append(vbCrLf).Append("    ,[DEL_FLG]")
                stbSql.Append(vbCrLf).Append("    ,[DEL_DT]")
                stbSql.Append(vbCrLf).Append("    ,[UPDT_DT]")
                stbSql.Append(vbCrLf).Append("    ,[UPDT_USER]")
                stbSql.Append(vbCrLf).Append("    ,[ISRT_DT]")
                stbSql.Append(vbCrLf).Append("    ,[ISRT_USER]")
                stbSql.Append(vbCrLf).Append("    ,[USER_NM]")
                stbSql.Append(vbCrLf).Append("    ,[USER_NM_KANA]")
                stbSql.Append(vbCrLf).Append("    ,[PSWD]")
                stbSql.Append(vbCrLf).Append("    ,[PSWD_UPDT_DT]")
                stbSql.Append(vbCrLf).Append("    ,[SECTION_CD]")
                stbSql.Append(vbCrLf).Append("    ,[OUT_ORDER]")
                stbSql.Append(vbCrLf).Append("    ,[MEMO]")
                stbSql.Append(vbCrLf).Append(")")
                stbSql.Append(vbCrLf).Append("VALUES")
                stbSql.Append(vbCrLf).Append("( ")
                ' DEL_FLG is 0 and DEL_DT is NULL. Both the insert and update timestamps are set
                ' by NOW(), and both user columns are set to the logged-in user, so the earlier
                ' insert date and user are replaced on every registration. OUT_ORDER is always 0.
                ' The password and password date come from the hidden columns, so a row added in
                ' the grid has empty values there.
                stbSql.Append(vbCrLf).Append("     ").Append(Utility.UtilString.ToSql(Me.eshList.Item(CInt(LIST_COL_NO.USER_CD), i).Text, Utility.SqlStringMember.None))           ' USER_CD
                stbSql.Append(vbCrLf).Append("    ,0")                                                                                                                        ' DEL_FLG
                stbSql.Append(vbCrLf).Append("    ,NULL")                                                                                                                     ' DEL_DT
                stbSql.Append(vbCrLf).Append("    ,NOW()")                                                                                                                    ' UPDT_DT
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(G_stcUserInfo.strUserCd))                                                               ' UPDT_USER
                stbSql.Append(vbCrLf).Append("    ,NOW()")                                                                                                                    ' ISRT_DT
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(G_stcUserInfo.strUserCd))                                                               ' ISRT_USER
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(Me.eshList.Item(CInt(LIST_COL_NO.USER_NM), i).Text, Utility.SqlStringMember.None))      ' USER_NM
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(Me.eshList.Item(CInt(LIST_COL_NO.USER_NM_KANA), i).Text, Utility.SqlStringMember.None)) ' USER_NM_KANA
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(Me.eshList.Item(CInt(LIST_COL_NO.PSWD), i).Text, Utility.SqlStringMember.None))         ' PSWD
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(Me.eshList.Item(CInt(LIST_COL_NO.PSWD_UPDT_DT), i).Text, Utility.SqlStringMember.None)) ' PSWD_UPDT_DT
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(Me.eshList.Item(CInt(LIST_COL_NO.SECTION_CD), i).Text, Utility.SqlStringMember.None))   ' SECTION_CD
                stbSql.Append(vbCrLf).Append("    ,0")                                                                                                                        ' OUT_ORDER
                stbSql.Append(vbCrLf).Append("    ,").Append(Utility.UtilString.ToSql(Me.eshList.Item(CInt(LIST_COL_NO.MEMO), i).Text, Utility.SqlStringMember.None))         ' MEMO
                stbSql.Append(vbCrLf).Append(")")

                ' Each row is a separate statement inside the caller's transaction. An exception
                ' is rethrown to btnReg_Click, which rolls back the delete together with any
                ' inserts already done.
                G_objDbClient.ExecuteNonQuery(stbSql.ToString)

            Next

            ' Returns True only after every non-blank row has been inserted; failures are thrown,
            ' not returned as False.
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

End Class
