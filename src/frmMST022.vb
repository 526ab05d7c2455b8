' Maintains a three-level item master on one grid, where each row is an item keyed by its
' first-level, second-level and final-level codes. Each row also carries five detail-setting
' groups, quantity and pricing settings, an optional set-item code, and a list of price records
' held in the row's Tag. P_fncSheetFormat lays out the 57 columns, and P_fncDisp fills them from
' BMT021, BMT022, BMT023 and BMT024. Cell events then zero-fill codes, copy level names between
' rows that share a code, look up names and raise the F_UpdateFlg dirty flag. btnReg_Click
' validates every non-blank row; inside one transaction, P_fncInsertSql then deletes and rewrites
' the three master tables from the sheet before it is reloaded.
Option Strict Off
Option Explicit On

Imports System.Text
Imports TORVAVIK.Common.Utility

''' <summary>
''' The form's event handlers share two members. F_UpdateFlg is raised by every edit path and
''' cleared only at the end of P_fncDisp, and it drives the unsaved-changes prompts on closing and
''' redisplay. P_strNoTmp holds a snapshot of the active cell taken on entry, which LeaveCell
''' compares to decide whether the cell really changed.
''' </summary>
Public Class frmMST022
#Region " 定数定義 "
    ''' <summary>
    ''' Number of detail-setting groups. Loops, SQL column names DETAIL1 to DETAIL5 and header
    ''' captions are built from it, but btnMst024_Click fills ItemsMaster fields for exactly five
    ''' groups by hand, so changing this value also needs that method changed.
    ''' </summary>
    Private Const D_COUNT As Integer = 5
    ''' <summary>
    ''' Width of one detail group in sheet columns. Group n occupies columns D_COL*n-1 through
    ''' D_COL*n+5; for example, group 1 is columns 6 to 12 and group 5 is columns 34 to 40, so the
    ''' five groups sit directly after the six level columns 0 to 5.
    ''' </summary>
    Private Const D_COL As Integer = 7
#End Region
#Region " Enum "
    ''' <summary>
    ''' Sheet column indices. The level members and the quantity block are absolute column numbers,
    ''' while the DETAIL members are offsets that must be added to D_COL times a group number (1 to
    ''' 5) before use.
    ''' </summary>
    Private Enum LIST_COL_NO As Integer
        ''' <summary>
        ''' Absolute columns 0 to 5: first-level code and name, second-level code and name,
        ''' final-level code and name. These six columns decide whether a row is blank for
        ''' validation, saving and Tag clearing.
        ''' </summary>
        LVL1_CD = 0
        LVL1_NM
        LVL2_CD
        LVL2_NM
        END_LVL_CD
        END_LVL_NM

        ''' <summary>
        ''' Offsets inside a detail group. Starting at -1 makes D_COL*n + DETAIL_TITLE land on 7n-1;
        ''' for group 3, that gives title 20, ID1 21, ID1_NM 22, ID2 23, ID2_NM 24, PCD 25 and
        ''' PCD_NM 26. DETAIL_ID1 shares the value 0 with LVL1_CD, so these members must never be
        ''' used alone as column numbers.
        ''' </summary>
        DETAIL_TITLE = -1
        DETAIL_ID1 = 0
        ''' <summary>
        ''' The _NM companions of ID1 and ID2 are hidden columns. P_fncDisp first loads the raw
        ''' database value into them and then overwrites them with the combo's display text, and the
        ''' Excel export shows them in place of the combo columns.
        ''' </summary>
        DETAIL_ID1_NM
        DETAIL_ID2
        DETAIL_ID2_NM
        DETAIL_PCD
        DETAIL_PCD_NM

        ''' <summary>
        ''' Evaluates to (5+1)*7-1 = 41, the first column after group 5's last column (40). The
        ''' members that follow count up from here, so QUANTITY_UNIT is 42, CALC_ID 45, SET_ITEMS_CD
        ''' 48, TAX_FLG 50, PRICE_CALC_ID 52 and MEMO 56, giving 57 columns in all.
        ''' </summary>
        QUANTITY_TITLE = (D_COUNT + 1) * D_COL - 1
        ''' <summary>
        ''' QUANTITY_UNIT, CALC_ID, TAX_FLG and PRICE_CALC_ID are each followed directly by a hidden
        ''' _NM column. Several methods address that companion as the combo column plus one, so the
        ''' pairs must stay adjacent.
        ''' </summary>
        QUANTITY_UNIT
        QUANTITY_UNIT_NM
        UNIT_RATE_VALUE
        CALC_ID
        CALC_ID_NM
        UNIT_PRICE_DEC
        ''' <summary>
        ''' SET_ITEMS_CD holds the full six-character code of another row on this sheet, and
        ''' SET_ITEMS_NM (49) shows that row's combined level name.
        ''' </summary>
        SET_ITEMS_CD
        SET_ITEMS_NM
        TAX_FLG
        TAX_FLG_NM
        PRICE_CALC_ID
        PRICE_CALC_ID_NM
        DEF_PRICE
        DEF_COST
        MEMO
    End Enum
#End Region
#Region " イベント処理 "
    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST022_Load(ByVal sender As System.Object, _
                      ByVal e As System.EventArgs) Handles MyBase.Load
        ' Painting is held off while the row-header handler is attached, the sheet is formatted
        ' and the data is loaded; Finally turns it back on even when loading fails and the error
        ' is shown.
        Try
            eshList.Redraw = False

            'シートフォーマット設定
            AddHandler eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick
            ' Formatting must come first because P_fncDisp relies on the column count, the hidden
            ' helper columns and the combo editors created here when it moves loaded codes into
            ' the combos.
            Call P_fncSheetFormat()
            Call P_fncDisp()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub
    ''' <summary>
    ''' フォームクローズイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST022_FormClosed(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Disposes the form once it has closed, so its sheet and editors are released right
            ' away.
            Call Me.Dispose()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' フォームクロージングイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST022_FormClosing(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing with unsaved edits asks for confirmation. DefaultButton2 makes "No" the
            ' default answer, so pressing Enter keeps the form open, and answering No sets
            ' e.Cancel to stop the close.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' フォームのキーダウンイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmMST022_KeyDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+F moves focus to the search box of the MDI parent, and only when the form is
            ' hosted in one.
            If (e.Control = True) AndAlso _
               (e.KeyCode = System.Windows.Forms.Keys.F) AndAlso _
               (Not Me.MdiParent Is Nothing) Then
                ' DirectCast throws if the MDI parent is not a frmREG010; the exception is caught
                ' below and shown as an error message instead of crashing the form.
                DirectCast(Me.MdiParent, frmREG010).txtSearch.Focus()
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' シートの行ヘッダークリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As Object, _
                                               ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        Dim intNewRow As Integer

        ' The copy is inserted directly below the clicked row; for example, double-clicking the
        ' header of row 4 creates the new row at index 5.
        intNewRow = e.Row + 1

        Try
            '追加位置が異常な場合は処理中止
            If e.Row < 0 Then
                Exit Try
            End If

            eshList.Redraw = False

            ' 追加行追加
            eshList.InsertRow(intNewRow, False)

            ' Copies every column of the clicked row, from 0 to MaxColumns-1, into the new row.
            ' DataTransferMode.All carries values and cell settings, so the combo cells keep their
            ' selected entries.
            eshList.Copy(New GrapeCity.Win.ElTabelle.Range(0, _
                                                           e.Row, _
                                                           eshList.MaxColumns - 1, _
                                                           e.Row), _
                         New GrapeCity.Win.ElTabelle.Position(0, _
                                                              intNewRow), _
                         GrapeCity.Win.ElTabelle.DataTransferMode.All)

            ' The new row receives the same price-array object as its source, not a copy, so until
            ' one row's Tag is replaced, both rows hand the same object to the price dialog and to
            ' P_fncInsertSql.
            eshList.Rows(intNewRow).Tag = eshList.Rows(e.Row).Tag

            'フラグON
            F_UpdateFlg = True

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub
    ''' <summary>
    ''' シートのセルダブルクリックイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, _
                                        ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        Dim intCol As Integer
        Dim intRow As Integer

        Try
            'ｺﾋﾟｰカラム設定
            intCol = e.Column
            intRow = e.Row

            '画面項目判定
            Select Case intCol
                ' Columns 11, 18, 25, 32 and 39 are DETAIL_PCD of groups 1 to 5 (7n+4), and 12,
                ' 19, 26, 33 and 40 are their DETAIL_PCD_NM columns (7n+5). Double-clicking either
                ' column opens the selection list.
                Case 11, 12, 18, 19, 25, 26, 32, 33, 39, 40
                    '詳細設定ｺｰﾄﾞ
                    Using frmLST000 As New frmLST000
                        ' blnReturn is true only when the user picked an entry; strCode and
                        ' strName carry the chosen code and name. Cancelling leaves the row
                        ' untouched and the dirty flag unchanged.
                        With frmLST000.F_fncShowDouble(23, "", "", "", False)
                            If .blnReturn Then
                                ' The code column uses a text editor and the name column a label
                                ' editor, so this test tells which of the pair was clicked.
                                ' Double-clicking column 26, for example, writes the code into 25
                                ' and the name into 26, the same result as double-clicking 25.
                                If TypeOf (eshList(intCol, intRow).Editor) Is GrapeCity.Win.ElTabelle.Editors.TextEditor Then
                                    eshList.Item(intCol, intRow).Text = .strCode
                                    eshList.Item(intCol + 1, intRow).Text = .strName
                                Else
                                    eshList.Item(intCol - 1, intRow).Text = .strCode
                                    eshList.Item(intCol, intRow).Text = .strName
                                End If

                                'フラグON
                                F_UpdateFlg = True
                            End If
                        End With
                    End Using

            End Select

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' シートのキーダウンイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eshList_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        Try
            ' Pressing Down on the last row, while no cell is being edited in Standard edit mode,
            ' appends an empty row instead of doing nothing.
            If (e.KeyCode = System.Windows.Forms.Keys.Down) AndAlso _
               (eshList.EditType = GrapeCity.Win.ElTabelle.EditType.Standard) AndAlso _
               (eshList.EditState = False) AndAlso _
               (eshList.ActivePosition.Row = eshList.MaxRows - 1) Then
                eshList.Redraw = False
                ' With the usual 50 rows and the cursor on row 49, MaxRows becomes 51 and the
                ' cursor can move into the new row.
                eshList.MaxRows += 1

                'フラグON
                F_UpdateFlg = True
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub
    ''' <summary>
    ''' シートのセルエンターイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eshList_EnteredCell(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) Handles eshList.EnteredCell
        Try
            ' Snapshots the entered cell as its Text and Value joined together; LeaveCell repeats
            ' the same concatenation and treats any difference as an edit.
            P_strNoTmp = eshList.ActiveCell.Text & eshList.ActiveCell.Value
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' シートのセルが編集後イベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eshList_LeaveCell(ByVal sender As Object, _
                                  ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell

        Dim intCol As Integer
        Dim intRow As Integer
        Dim intI As Integer
        Dim intJ As Integer
        Dim intK As Integer
        Dim intL As Integer
        Dim intN As Integer

        Try
            ' All the cell processing below runs only when the snapshot differs, so merely passing
            ' through a cell neither reformats it nor raises the dirty flag. The button enabling
            ' at the end of the handler runs either way.
            If P_strNoTmp <> eshList.ActiveCell.Text & eshList.ActiveCell.Value Then
                intCol = eshList.ActivePosition.Column
                intRow = eshList.ActivePosition.Row

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                eshList(intCol, intRow).Value = eshList.ActiveCell.Value

                Select Case intCol
                    ' Zero-fill applies to the three level codes (0, 2, 4), SET_ITEMS_CD (48) and
                    ' the five DETAIL_PCD columns (11, 18, 25, 32, 39). An empty cell is left
                    ' empty.
                    Case 0, 2, 4, 48, 11, 18, 25, 32, 39
                        If eshList.ActiveCell.Text <> "" Then
                            'ゼロフィル
                            eshList.ActiveCell.Text = eshList.ActiveCell.Text.PadLeft(CType(eshList.ActiveCell.Editor, GrapeCity.Win.ElTabelle.Editors.TextEditor).MaxLength, _
                                                                                      "0"c)
                            eshList(intCol, intRow).Text = eshList.ActiveCell.Text
                        End If

                End Select

                ' A changed first-level code takes its name from the first other row that already
                ' uses the same code and has a name. The row loop starts at LVL1_CD, whose value
                ' is 0.
                If intCol = LIST_COL_NO.LVL1_CD Then
                    For intI = LIST_COL_NO.LVL1_CD To eshList.MaxRows - 1
                        If intI <> intRow AndAlso _
                           eshList(intCol, intI).Text = eshList(intCol, intRow).Text AndAlso _
                           eshList(LIST_COL_NO.LVL1_NM, intI).Text <> "" Then
                            eshList(LIST_COL_NO.LVL1_NM, intRow).Text = eshList(LIST_COL_NO.LVL1_NM, intI).Text
                            Exit For
                        End If
                    Next
                End If

                ' A changed first-level name is pushed to every other row with the same non-empty
                ' first-level code, so rows sharing a code also share the name. Rows with a blank
                ' code are skipped, so empty rows never receive the name.
                If intCol = LIST_COL_NO.LVL1_NM Then
                    For intJ = LIST_COL_NO.LVL1_CD To eshList.MaxRows - 1
                        If intJ <> intRow AndAlso _
                           eshList(LIST_COL_NO.LVL1_CD, intJ).Text <> "" AndAlso _
                           eshList(LIST_COL_NO.LVL1_CD, intJ).Text = eshList(LIST_COL_NO.LVL1_CD, intRow).Text Then
                            eshList(LIST_COL_NO.LVL1_NM, intJ).Text = eshList(LIST_COL_NO.LVL1_NM, intRow).Text
                        End If
                    Next
                End If

                ' Second-level names are keyed by first and second code together. Because both
                ' codes are zero-filled to two characters, the concatenation is unambiguous; "01"
                ' & "03" gives "0103", which cannot arise from any other two-character pair.
                If intCol = LIST_COL_NO.LVL2_CD Then
                    For intK = LIST_COL_NO.LVL1_CD To eshList.MaxRows - 1
                        If intK <> intRow AndAlso _
                           eshList(LIST_COL_NO.LVL1_CD, intK).Text & eshList(LIST_COL_NO.LVL2_CD, intK).Text = eshList(LIST_COL_NO.LVL1_CD, intRow).Text & eshList(LIST_COL_NO.LVL2_CD, intRow).Text AndAlso _
                           eshList(LIST_COL_NO.LVL2_NM, intK).Text <> "" Then
                            ' Only the first matching row supplies the name, through Exit For,
                            ' just like the first-level lookup.
                            eshList(LIST_COL_NO.LVL2_NM, intRow).Text = eshList(LIST_COL_NO.LVL2_NM, intK).Text
                            Exit For
                        End If
                    Next
                End If

                ' A changed second-level name is copied to every other row with the same
                ' first+second code and a non-empty second-level code.
                If intCol = LIST_COL_NO.LVL2_NM Then
                    For intL = LIST_COL_NO.LVL1_CD To eshList.MaxRows - 1
                        If intL <> intRow AndAlso _
                           eshList(LIST_COL_NO.LVL2_CD, intL).Text <> "" AndAlso _
                           eshList(LIST_COL_NO.LVL1_CD, intL).Text & eshList(LIST_COL_NO.LVL2_CD, intL).Text = eshList(LIST_COL_NO.LVL1_CD, intRow).Text & eshList(LIST_COL_NO.LVL2_CD, intRow).Text Then
                            eshList(LIST_COL_NO.LVL2_NM, intL).Text = eshList(LIST_COL_NO.LVL2_NM, intRow).Text
                        End If
                    Next
                End If

                ' Any change to a level code or name refreshes the set-item names that point at
                ' this row. For codes 01/02/03, every row whose SET_ITEMS_CD is "010203" gets the
                ' combined name from G_fncGetLevelNm, including this row if it refers to itself.
                If intCol = LIST_COL_NO.LVL1_CD OrElse _
                   intCol = LIST_COL_NO.LVL1_NM OrElse _
                   intCol = LIST_COL_NO.LVL2_CD OrElse _
                   intCol = LIST_COL_NO.LVL2_NM OrElse _
                   intCol = LIST_COL_NO.END_LVL_CD OrElse _
                   intCol = LIST_COL_NO.END_LVL_NM Then
                    For intN = LIST_COL_NO.LVL1_CD To eshList.MaxRows - 1
                        If eshList(LIST_COL_NO.SET_ITEMS_CD, intN).Text <> "" AndAlso _
                           eshList(LIST_COL_NO.SET_ITEMS_CD, intN).Text = eshList(LIST_COL_NO.LVL1_CD, intRow).Text & eshList(LIST_COL_NO.LVL2_CD, intRow).Text & eshList(LIST_COL_NO.END_LVL_CD, intRow).Text Then

                            eshList(LIST_COL_NO.SET_ITEMS_NM, intN).Text = G_fncGetLevelNm(eshList(LIST_COL_NO.LVL1_NM, intRow).Text, _
                                                                                           eshList(LIST_COL_NO.LVL2_NM, intRow).Text, _
                                                                                           eshList(LIST_COL_NO.END_LVL_NM, intRow).Text, _
                                                                                           "")
                        End If
                    Next
                End If

                ' The name is cleared first, then looked up among the rows of this sheet. If no
                ' row has that full code, the code is blanked as well, so an unknown set-item code
                ' never survives leaving the cell.
                If intCol = LIST_COL_NO.SET_ITEMS_CD Then
                    eshList(intCol + 1, intRow).Text = ""

                    If eshList(intCol, intRow).Text <> "" Then
                        eshList(intCol + 1, intRow).Text = Me.P_fncGetItemsNm(eshList(intCol, intRow).Text)

                        If eshList(intCol + 1, intRow).Text = "" Then
                            eshList(intCol, intRow).Text = ""
                        End If
                    End If
                End If

                ' Columns 11, 18, 25, 32 and 39 are the detail-setting codes of groups 1 to 5.
                ' Their names come from the DETAIL_PCD master, and a code with no name is erased
                ' the same way as the set-item code above.
                If intCol = 11 OrElse _
                   intCol = 18 OrElse _
                   intCol = 25 OrElse _
                   intCol = 32 OrElse _
                   intCol = 39 Then
                    eshList(intCol + 1, intRow).Text = ""

                    If eshList(intCol, intRow).Text <> "" Then
                        eshList(intCol + 1, intRow).Text = G_fncGetMasterName(MASTER_NO.DETAIL_PCD, _
                                                                              eshList(intCol, intRow).Text)

                        If eshList(intCol + 1, intRow).Text = "" Then
                            eshList(intCol, intRow).Text = ""
                        End If
                    End If
                End If

                'フラグON
                F_UpdateFlg = True
            End If

            ' The master-list button is enabled only when the cursor lands on QUANTITY_UNIT (42),
            ' CALC_ID (45) or PRICE_CALC_ID (52), the columns btnMst000_Click can maintain. It is
            ' decided by the destination cell, not by the cell being left.
            If e.NewPosition.Column = LIST_COL_NO.QUANTITY_UNIT OrElse _
               e.NewPosition.Column = LIST_COL_NO.CALC_ID OrElse _
               e.NewPosition.Column = LIST_COL_NO.PRICE_CALC_ID Then
                Me.btnMst000.Enabled = True
            Else
                Me.btnMst000.Enabled = False
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' The wait cursor set for a real change is reset here on every exit path.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Every value change raises the dirty flag. When a row's six level columns are all empty, its
    ''' attached price array is dropped, so a cleared row no longer carries prices into a row-header
    ''' copy or into the price dialog.
    ''' </summary>
    Private Sub eshList_ValueChanged(ByVal sender As Object, _
                                     ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Try
            'フラグON
            Me.F_UpdateFlg = True
            If eshList.Rows(e.Position.Row).Tag IsNot Nothing Then
                If eshList(LIST_COL_NO.LVL1_CD, e.Position.Row).Text = "" AndAlso _
                   eshList(LIST_COL_NO.LVL1_NM, e.Position.Row).Text = "" AndAlso _
                   eshList(LIST_COL_NO.LVL2_CD, e.Position.Row).Text = "" AndAlso _
                   eshList(LIST_COL_NO.LVL2_NM, e.Position.Row).Text = "" AndAlso _
                   eshList(LIST_COL_NO.END_LVL_CD, e.Position.Row).Text = "" AndAlso _
                   eshList(LIST_COL_NO.END_LVL_NM, e.Position.Row).Text = "" Then

                    eshList.Rows(e.Position.Row).Tag = Nothing
                End If
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' リストボタンクリックイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnMst000_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles btnMst000.Click
        Dim intCol As Integer

        Try
            ' Needs at least one row and an active cell, because the active column picks which
            ' master to maintain.
            If eshList.MaxRows > 0 AndAlso _
               Not eshList.ActiveCell Is Nothing Then

                intCol = eshList.ActivePosition.Column

                Select Case intCol
                    Case LIST_COL_NO.QUANTITY_UNIT
                        ' Opens the quantity-unit maintenance dialog with the column's Tag and
                        ' header caption. After it closes, the combo is rebuilt so that entries
                        ' added or changed in the dialog appear in the list.
                        Using frmMST015 As New frmMST015
                            frmMST015.F_fncShow(eshList.Columns(intCol).Tag, _
                                                eshList.ColumnHeaders(intCol, 0).Value, _
                                                4)
                        End Using

                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        eshList.Redraw = False

                        ' Each row's current unit text is parked in the hidden QUANTITY_UNIT_NM
                        ' column, so it can be put back after the editor is replaced.
                        For intI As Integer = 0 To eshList.MaxRows - 1
                            eshList(intCol + 1, intI).Text = eshList(intCol, intI).Text
                        Next

                        ' Rebuilds the combo with the same width, editable flag, IME mode and last
                        ' argument that P_fncSheetFormat uses for this column, taking the fourth
                        ' argument from the column's Tag.
                        Call G_fncSetSuperiorComboEditor(Me.eshList, _
                                                         intCol, _
                                                         15, _
                                                         eshList.Columns(intCol).Tag, _
                                                         True, _
                                                         System.Windows.Forms.ImeMode.Hiragana, _
                                                         True)

                        ' Restores each row's unit text from the parked copy, so the rebuild
                        ' leaves the user's entries as they were.
                        For intTemp1 As Integer = 0 To eshList.MaxRows - 1
                            eshList(intCol, intTemp1).Text = eshList(intCol + 1, intTemp1).Text
                        Next
                    ' Both pattern columns use the generic master dialog and are refreshed in the
                    ' same way. The parked copy is the combo's Value member rather than its text,
                    ' because these combos are not editable.
                    Case LIST_COL_NO.CALC_ID, _
                         LIST_COL_NO.PRICE_CALC_ID
                        Using frmMST000 As New frmMST000
                            frmMST000.F_fncShow(eshList.Columns(intCol).Tag, _
                                                eshList.ColumnHeaders(intCol, 0).Value)
                        End Using

                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        eshList.Redraw = False

                        ' Parks each row's selected Value in the adjacent hidden _NM column (46 or
                        ' 53) before the editor is replaced.
                        For intJ As Integer = 0 To eshList.MaxRows - 1
                            eshList(intCol + 1, intJ).Text = G_fncGetSupComboValue(eshList(intCol, intJ), _
                                                                                   GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
                        Next

                        ' The rebuild repeats the settings from P_fncSheetFormat for these columns
                        ' (4, not editable, IME disabled), again taking the fourth argument from
                        ' the column's Tag.
                        Call G_fncSetSuperiorComboEditor(Me.eshList, _
                                                         intCol, _
                                                         4, _
                                                         eshList.Columns(intCol).Tag, _
                                                         False, _
                                                         System.Windows.Forms.ImeMode.Disable, _
                                                         True)

                        ' Reselects each row's entry by its parked Value. A value no longer in the
                        ' rebuilt list is handled by G_fncSetSupComboValue.
                        For intK As Integer = 0 To eshList.MaxRows - 1
                            Call G_fncSetSupComboValue(eshList(intCol, intK), _
                                                       eshList(intCol + 1, intK).Text, _
                                                       GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
                        Next
                End Select
            End If

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Painting and the cursor are restored even when a dialog or the rebuild throws.
            eshList.Redraw = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Excel出力ボタンclickイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles btnExcelOutput.Click
        Dim intGroup As Integer
        Dim intRow As Integer
        Dim intCol As Integer

        Try
            'ｶｰｿﾙ変更
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            eshList.Redraw = False

            '全明細行ループ
            For intRow = 0 To eshList.MaxRows - 1

                '類似項目情報退避
                For intGroup = 1 To D_COUNT
                    ' In group 2, for example, ID1 column 14 is copied to 15 and ID2 column 16 to
                    ' 17. Width and back colour are copied as well, so the exported substitute
                    ' looks like the column it replaces.
                    eshList(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1_NM, intRow).Text = eshList(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1, intRow).Text
                    eshList(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2_NM, intRow).Text = eshList(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2, intRow).Text
                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1_NM).Width = eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1).Width
                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2_NM).Width = eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2).Width
                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1_NM).BackColor = eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1).BackColor
                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2_NM).BackColor = eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2).BackColor
                Next

                ' The same substitution for the four single combos: quantity unit 42 to 43,
                ' calculation pattern 45 to 46, tax flag 50 to 51, and price pattern 52 to 53.
                eshList(LIST_COL_NO.QUANTITY_UNIT_NM, intRow).Text = eshList(LIST_COL_NO.QUANTITY_UNIT, intRow).Text
                eshList(LIST_COL_NO.CALC_ID_NM, intRow).Text = eshList(LIST_COL_NO.CALC_ID, intRow).Text
                eshList(LIST_COL_NO.TAX_FLG_NM, intRow).Text = eshList(LIST_COL_NO.TAX_FLG, intRow).Text
                eshList(LIST_COL_NO.PRICE_CALC_ID_NM, intRow).Text = eshList(LIST_COL_NO.PRICE_CALC_ID, intRow).Text
                eshList.Columns(LIST_COL_NO.QUANTITY_UNIT_NM).Width = eshList.Columns(LIST_COL_NO.QUANTITY_UNIT).Width
                eshList.Columns(LIST_COL_NO.CALC_ID_NM).Width = eshList.Columns(LIST_COL_NO.CALC_ID).Width
                eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Width = eshList.Columns(LIST_COL_NO.TAX_FLG).Width
                eshList.Columns(LIST_COL_NO.PRICE_CALC_ID_NM).Width = eshList.Columns(LIST_COL_NO.PRICE_CALC_ID).Width
                eshList.Columns(LIST_COL_NO.QUANTITY_UNIT_NM).BackColor = eshList.Columns(LIST_COL_NO.QUANTITY_UNIT).BackColor
                eshList.Columns(LIST_COL_NO.CALC_ID_NM).BackColor = eshList.Columns(LIST_COL_NO.CALC_ID).BackColor
                eshList.Columns(LIST_COL_NO.TAX_FLG_NM).BackColor = eshList.Columns(LIST_COL_NO.TAX_FLG).BackColor
                eshList.Columns(LIST_COL_NO.PRICE_CALC_ID_NM).BackColor = eshList.Columns(LIST_COL_NO.PRICE_CALC_ID).BackColor
            Next

            ' Hides every combo column and shows its text copy, so G_fncExcelOutput sees the same
            ' layout with plain text in place of the combo cells.
            For intCol = 1 To D_COUNT
                eshList.Columns(D_COL * intCol + LIST_COL_NO.DETAIL_ID1).Hidden = True
                eshList.Columns(D_COL * intCol + LIST_COL_NO.DETAIL_ID1_NM).Hidden = False
                eshList.Columns(D_COL * intCol + LIST_COL_NO.DETAIL_ID2).Hidden = True
                eshList.Columns(D_COL * intCol + LIST_COL_NO.DETAIL_ID2_NM).Hidden = False
            Next
            eshList.Columns(LIST_COL_NO.QUANTITY_UNIT).Hidden = True
            eshList.Columns(LIST_COL_NO.QUANTITY_UNIT_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.CALC_ID).Hidden = True
            eshList.Columns(LIST_COL_NO.CALC_ID_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.TAX_FLG).Hidden = True
            eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.PRICE_CALC_ID).Hidden = True
            eshList.Columns(LIST_COL_NO.PRICE_CALC_ID_NM).Hidden = False

            ' Painting is switched on again before the export runs, then held off again while the
            ' columns are swapped back.
            eshList.Redraw = True

            'excel出力
            Try
                ' Exports the whole sheet under the file name that P_fncGetMasterExcelName
                ' returns.
                Call G_fncExcelOutput(Me.eshList, Me.P_fncGetMasterExcelName())
            Finally

                eshList.Redraw = False

                ' Reverses the swap, showing the combo columns again and hiding their _NM copies.
                ' The copied text stays in the hidden cells, which hold display text after loading
                ' anyway.
                For intGroup = 1 To D_COUNT
                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1).Hidden = False
                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID1_NM).Hidden = True

                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2).Hidden = False
                    eshList.Columns(D_COL * intGroup + LIST_COL_NO.DETAIL_ID2_NM).Hidden = True
                Next
                eshList.Columns(LIST_COL_NO.QUANTITY_UNIT).Hidden = False
                eshList.Columns(LIST_COL_NO.QUANTITY_UNIT_NM).Hidden = True

                eshList.Columns(LIST_COL_NO.CALC_ID).Hidden = False
                eshList.Columns(LIST_COL_NO.CALC_ID_NM).Hidden = True

                eshList.Columns(LIST_COL_NO.TAX_FLG).Hidden = False
                eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Hidden = True

                eshList.Columns(LIST_COL_NO.PRICE_CALC_ID).Hidden = False
                eshList.Columns(LIST_COL_NO.PRICE_CALC_ID_NM).Hidden = True
            End Try
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' 表示ボタンclickイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnDisplay_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            'ﾃﾞｰﾀ保存を確認
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Try
                End If
            End If

            'ｶｰｿﾙ変更
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' P_fncDisp reloads everything from the database and clears the dirty flag.
            eshList.Redraw = False

            '再表示
            Call P_fncDisp()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' 価格入力ボタンclickイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnMst024_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles btnMst024.Click
        Dim intRow As Integer
        Dim clsItemsMaster As PelreFen.modBaseStructure.ItemsMaster
        Dim clsPriceMaster() As PelreFen.modBaseStructure.PriceMaster = Nothing

        Try
            ' The sort is cleared and the status text emptied before the active row is read.
            eshList.ClearSortString()
            Call G_fncSetStatusLabel("")

            ' Needs an active cell; its row is the item whose prices are edited.
            If eshList.MaxRows > 0 AndAlso _
               Not eshList.ActiveCell Is Nothing Then

                intRow = eshList.ActivePosition.Row

                ' All three level codes must be present, because together they form the item code
                ' the prices belong to. The first missing code is reported and given focus.
                If eshList(LIST_COL_NO.LVL1_CD, intRow).Text = "" Then
                    Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.LVL1_CD, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.LVL1_CD, intRow)
                    eshList.Focus()
                    Exit Try
                ElseIf eshList(LIST_COL_NO.LVL2_CD, intRow).Text = "" Then
                    Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.LVL2_CD, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.LVL2_CD, intRow)
                    eshList.Focus()
                    Exit Try
                ElseIf eshList(LIST_COL_NO.END_LVL_CD, intRow).Text = "" Then
                    Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.END_LVL_CD, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.END_LVL_CD, intRow)
                    eshList.Focus()
                    Exit Try
                End If

                ' Existing prices come from the row's Tag, an array of PriceMaster or Nothing when
                ' the row has none yet.
                If eshList.Rows(intRow).Tag IsNot Nothing Then
                    clsPriceMaster = eshList.Rows(intRow).Tag
                End If

                clsItemsMaster = New PelreFen.modBaseStructure.ItemsMaster
                ' Clear is called before any fields are set, so fields not assigned below are left
                ' in their cleared state for the dialog.
                clsItemsMaster.Clear()

                ' The full item code is the three two-character codes joined together; levels 01,
                ' 02 and 03 give "010203".
                clsItemsMaster.strItemsCd = eshList(LIST_COL_NO.LVL1_CD, intRow).Text & eshList(LIST_COL_NO.LVL2_CD, intRow).Text & eshList(LIST_COL_NO.END_LVL_CD, intRow).Text
                clsItemsMaster.strItemsNm = G_fncGetLevelNm(eshList(LIST_COL_NO.LVL1_NM, intRow).Text, _
                                                            eshList(LIST_COL_NO.LVL2_NM, intRow).Text, _
                                                            eshList(LIST_COL_NO.END_LVL_NM, intRow).Text, _
                                                            "")

                ' Group 1 reads title column 6 (DETAIL_TITLE + 1*D_COL), ID1 column 7, ID2 column
                ' 9 and PCD column 11. Each later group repeats this pattern 7 columns further on,
                ' ending with group 5 at 34, 35, 37 and 39.
                clsItemsMaster.strDetail1Title = eshList(LIST_COL_NO.DETAIL_TITLE + 1 * D_COL, intRow).Text
                ' The input-control and input-method settings are handed over as the combo's Value
                ' converted to Byte, not as the text shown in the cell.
                clsItemsMaster.bytDetail1Id1 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID1 + 1 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.bytDetail1Id2 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID2 + 1 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.strDetail1Pcd = eshList(LIST_COL_NO.DETAIL_PCD + 1 * D_COL, intRow).Text

                clsItemsMaster.strDetail2Title = eshList(LIST_COL_NO.DETAIL_TITLE + 2 * D_COL, intRow).Text
                clsItemsMaster.bytDetail2Id1 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID1 + 2 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.bytDetail2Id2 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID2 + 2 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.strDetail2Pcd = eshList(LIST_COL_NO.DETAIL_PCD + 2 * D_COL, intRow).Text

                clsItemsMaster.strDetail3Title = eshList(LIST_COL_NO.DETAIL_TITLE + 3 * D_COL, intRow).Text
                clsItemsMaster.bytDetail3Id1 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID1 + 3 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.bytDetail3Id2 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID2 + 3 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.strDetail3Pcd = eshList(LIST_COL_NO.DETAIL_PCD + 3 * D_COL, intRow).Text

                clsItemsMaster.strDetail4Title = eshList(LIST_COL_NO.DETAIL_TITLE + 4 * D_COL, intRow).Text
                clsItemsMaster.bytDetail4Id1 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID1 + 4 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.bytDetail4Id2 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID2 + 4 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.strDetail4Pcd = eshList(LIST_COL_NO.DETAIL_PCD + 4 * D_COL, intRow).Text

                clsItemsMaster.strDetail5Title = eshList(LIST_COL_NO.DETAIL_TITLE + 5 * D_COL, intRow).Text
                clsItemsMaster.bytDetail5Id1 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID1 + 5 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.bytDetail5Id2 = UtilNumber.ToByte(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_ID2 + 5 * D_COL, intRow), _
                                                                                        GrapeCity.Win.ElTabelle.Editors.TargetMember.Value))
                clsItemsMaster.strDetail5Pcd = eshList(LIST_COL_NO.DETAIL_PCD + 5 * D_COL, intRow).Text

                ' The quantity title is the last value given to the price dialog.
                clsItemsMaster.strQuantityTitle = eshList(LIST_COL_NO.QUANTITY_TITLE, intRow).Text

                Using frmMST024 As New frmMST024
                    ' The dialog receives the price array and the item description. When it
                    ' returns True, the array variable is stored back in the row's Tag and the
                    ' change is flagged; a False result leaves the Tag and the flag untouched.
                    If frmMST024.F_fncShow(clsPriceMaster, clsItemsMaster) Then
                        eshList.Rows(intRow).Tag = clsPriceMaster

                        'フラグON
                        F_UpdateFlg = True
                    End If
                End Using
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    ''' <summary>
    ''' 登録ボタンclickイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnReg_Click(ByVal sender As Object, _
                             ByVal e As System.EventArgs) Handles btnReg.Click
        Dim intRow As Integer
        Dim intCol As Integer

        Try
            'ｶｰｿﾙ変更
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The sort is cleared and the status text emptied before validation begins.
            eshList.ClearSortString()
            Call G_fncSetStatusLabel("")

            eshList.Redraw = False

            ' Only rows with any text in the six level columns are checked, the same test
            ' P_fncInsertSql uses to decide which rows to save, so every saved row has passed
            ' validation.
            For intRow = 0 To eshList.MaxRows - 1
                If eshList(LIST_COL_NO.LVL1_CD, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.LVL1_NM, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.LVL2_CD, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.LVL2_NM, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.END_LVL_CD, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.END_LVL_NM, intRow).Text <> "" Then

                    ' Hidden columns, which are the helper _NM columns, are skipped. Every visible
                    ' column goes through the required-input check, except the decimal-places
                    ' column, which is tested directly.
                    For intCol = 0 To eshList.MaxColumns - 1
                        If Not eshList.Columns(intCol).Hidden Then
                            ' The unit-price decimal column counts as missing when its text is
                            ' empty or its Value is Nothing. Its number editor only accepts 0 to
                            ' 3.
                            If intCol = LIST_COL_NO.UNIT_PRICE_DEC Then
                                If eshList(intCol, intRow).Text = "" OrElse _
                                   eshList(intCol, intRow).Value Is Nothing Then
                                    eshList.Redraw = True
                                    Call G_fncMsgBox(eshList.ColumnHeaders(intCol, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intCol, intRow)
                                    eshList.Focus()
                                    Exit Try
                                End If
                            Else
                                ' G_fncSheetNeedCheck decides whether a column needs input and
                                ' whether it has it. On False, this branch moves to the cell and
                                ' stops, without calling a message box or Focus itself.
                                If G_fncSheetNeedCheck(Me.eshList, eshList(intCol, intRow), eshList.ColumnHeaders(intCol, 0).Value) = False Then
                                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intCol, intRow)
                                    Exit Try
                                End If
                            End If
                        End If
                    Next
                    ' Each level code must measure exactly 2 by UtilString.LenB. Because LeaveCell
                    ' zero-fills to two characters, a single typed digit such as "5" has already
                    ' become "05" and passes.
                    If TORVAVIK.Common.Utility.UtilString.LenB(eshList(LIST_COL_NO.LVL1_CD, intRow).Text) <> 2 Then
                        eshList.Redraw = True
                        Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.LVL1_CD, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.LVL1_CD, intRow)
                        eshList.Focus()
                        Exit Try
                    End If
                    If TORVAVIK.Common.Utility.UtilString.LenB(eshList(LIST_COL_NO.LVL2_CD, intRow).Text) <> 2 Then
                        eshList.Redraw = True
                        Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.LVL2_CD, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.LVL2_CD, intRow)
                        eshList.Focus()
                        Exit Try
                    End If
                    If TORVAVIK.Common.Utility.UtilString.LenB(eshList(LIST_COL_NO.END_LVL_CD, intRow).Text) <> 2 Then
                        eshList.Redraw = True
                        Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.END_LVL_CD, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.END_LVL_CD, intRow)
                        eshList.Focus()
                        Exit Try
                    End If

                    ' Detail groups are checked only when their title is filled in; an untitled
                    ' group is saved as four NULLs, so its other cells are not required.
                    For intI As Integer = 1 To D_COUNT
                        If eshList(D_COL * intI + LIST_COL_NO.DETAIL_TITLE, intRow).Text <> "" Then
                            ' A titled group must have both its input-control and its input-method
                            ' setting selected.
                            If eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID1, intRow).Text = "" Then
                                eshList.Redraw = True
                                Call G_fncMsgBox(eshList.ColumnHeaders(D_COL * intI + LIST_COL_NO.DETAIL_ID1, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(D_COL * intI + LIST_COL_NO.DETAIL_ID1, intRow)
                                eshList.Focus()
                                Exit Try
                            End If

                            If eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID2, intRow).Text = "" Then
                                eshList.Redraw = True
                                Call G_fncMsgBox(eshList.ColumnHeaders(D_COL * intI + LIST_COL_NO.DETAIL_ID2, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(D_COL * intI + LIST_COL_NO.DETAIL_ID2, intRow)
                                eshList.Focus()
                                Exit Try
                            End If

                            ' Reads the input-method combo's Value as a modBaseConstant.DETAIL_ID2
                            ' member. The COMBO and COMBO_LIST methods need a detail-setting code;
                            ' other methods may leave it blank.
                            Select Case CType(UtilNumber.ToByte(G_fncGetSupComboValue(eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID2, intRow), _
                                                                                      GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)), modBaseConstant.DETAIL_ID2)
                                Case modBaseConstant.DETAIL_ID2.COMBO, _
                                     modBaseConstant.DETAIL_ID2.COMBO_LIST
                                    If eshList(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow).Text = "" Then
                                        eshList.Redraw = True
                                        Call G_fncMsgBox(eshList.ColumnHeaders(D_COL * intI + LIST_COL_NO.DETAIL_PCD, 0).Value & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow)
                                        eshList.Focus()
                                        Exit Try
                                    End If
                            End Select
                            ' A filled detail code must measure 3 by LenB and must exist in the
                            ' DETAIL_PCD master. The lookup also refreshes the name column from
                            ' the master.
                            If eshList(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow).Text <> "" Then
                                If TORVAVIK.Common.Utility.UtilString.LenB(eshList(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow).Text) <> 3 Then
                                    eshList.Redraw = True
                                    Call G_fncMsgBox(eshList.ColumnHeaders(D_COL * intI + LIST_COL_NO.DETAIL_PCD, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow)
                                    eshList.Focus()
                                    Exit Try
                                End If

                                eshList(D_COL * intI + LIST_COL_NO.DETAIL_PCD_NM, intRow).Text = G_fncGetMasterName(MASTER_NO.DETAIL_PCD, _
                                                                                                                    eshList(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow).Text)

                                If eshList(D_COL * intI + LIST_COL_NO.DETAIL_PCD_NM, intRow).Text = "" Then
                                    eshList.Redraw = True
                                    Call G_fncMsgBox(eshList.ColumnHeaders(D_COL * intI + LIST_COL_NO.DETAIL_PCD, 0).Value & "が誤っています。" & ControlChars.CrLf & _
                                                     "存在しない品目詳細設定コードです。", _
                                                     MsgBoxStyle.Exclamation, _
                                                     My.Application.Info.Title)
                                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow)
                                    eshList.Focus()
                                    Exit Try
                                End If
                            End If
                        End If
                    Next

                    ' A limit of 4 by LenB matches the message's wording of at most two full-width
                    ' characters.
                    If TORVAVIK.Common.Utility.UtilString.LenB(eshList(LIST_COL_NO.QUANTITY_UNIT, intRow).Text) > 4 Then
                        eshList.Redraw = True
                        Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_UNIT, 0).Value & "は全角２文字以内で" & _
                                                              "入力してください。", _
                                         MsgBoxStyle.Exclamation, _
                                         My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.QUANTITY_UNIT, intRow)
                        eshList.Focus()
                        Exit Try
                    End If

                    ' A set-item code must measure 6 by LenB, the length of three joined
                    ' two-character level codes, and must match the full code of some row on this
                    ' sheet. It is not looked up in the database.
                    If eshList(LIST_COL_NO.SET_ITEMS_CD, intRow).Text <> "" Then
                        If TORVAVIK.Common.Utility.UtilString.LenB(eshList(LIST_COL_NO.SET_ITEMS_CD, intRow).Text) <> 6 Then
                            eshList.Redraw = True
                            Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.SET_ITEMS_CD, 0).Value & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SET_ITEMS_CD, intRow)
                            eshList.Focus()
                            Exit Try
                        End If

                        eshList(LIST_COL_NO.SET_ITEMS_NM, intRow).Text = Me.P_fncGetItemsNm(eshList(LIST_COL_NO.SET_ITEMS_CD, intRow).Text)

                        If eshList(LIST_COL_NO.SET_ITEMS_NM, intRow).Text = "" Then
                            eshList.Redraw = True
                            Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.SET_ITEMS_CD, 0).Value & "が誤っています。" & ControlChars.CrLf & _
                                             "存在しない品目コードです。", _
                                             MsgBoxStyle.Exclamation, _
                                             My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SET_ITEMS_CD, intRow)
                            eshList.Focus()
                            Exit Try
                        End If
                    End If

                    '同一ﾚｺｰﾄﾞﾁｪｯｸ
                    For intJ As Integer = intRow + 1 To eshList.MaxRows - 1
                        ' Each row is compared only with the rows below it, so every pair is
                        ' checked once. Because this row's codes have passed the length checks, a
                        ' blank row below can never match. The message shows 1-based numbers, so
                        ' indices 2 and 6 are reported as rows 3 and 7, and focus goes to the
                        ' lower row.
                        If eshList(LIST_COL_NO.LVL1_CD, intRow).Text = eshList(LIST_COL_NO.LVL1_CD, intJ).Text AndAlso _
                           eshList(LIST_COL_NO.LVL2_CD, intRow).Text = eshList(LIST_COL_NO.LVL2_CD, intJ).Text AndAlso _
                           eshList(LIST_COL_NO.END_LVL_CD, intRow).Text = eshList(LIST_COL_NO.END_LVL_CD, intJ).Text Then

                            eshList.Redraw = True
                            Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.LVL1_CD, 0).Value & "、" & _
                                             eshList.ColumnHeaders(LIST_COL_NO.LVL2_CD, 0).Value & "、" & _
                                             eshList.ColumnHeaders(LIST_COL_NO.END_LVL_CD, 0).Value & "が重複している為、" & _
                                             "登録できません。" & ControlChars.CrLf & "（" & (intRow + 1) & "行目と" & (intJ + 1) & "行目）", _
                                             MsgBoxStyle.Exclamation, _
                                             My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.LVL1_CD, intJ)
                            eshList.Focus()
                            Exit Try
                        End If

                        ' Rows sharing a first-level code must have the same first-level name,
                        ' since that level is stored once per code in BMT021.
                        If eshList(LIST_COL_NO.LVL1_CD, intJ).Text <> "" AndAlso _
                           eshList(LIST_COL_NO.LVL1_CD, intRow).Text = eshList(LIST_COL_NO.LVL1_CD, intJ).Text AndAlso _
                           eshList(LIST_COL_NO.LVL1_NM, intRow).Text <> eshList(LIST_COL_NO.LVL1_NM, intJ).Text Then

                            eshList.Redraw = True
                            Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.LVL1_NM, 0).Value & "が一致していない為、" & _
                                             "登録できません。" & ControlChars.CrLf & "（" & (intRow + 1) & "行目と" & (intJ + 1) & "行目）", _
                                             MsgBoxStyle.Exclamation, _
                                             My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.LVL1_NM, intJ)
                            eshList.Focus()
                            Exit Try
                        End If

                        ' Rows sharing both first- and second-level codes must have the same
                        ' second-level name, for the same reason.
                        If eshList(LIST_COL_NO.LVL1_CD, intJ).Text <> "" AndAlso _
                           eshList(LIST_COL_NO.LVL2_CD, intJ).Text <> "" AndAlso _
                           eshList(LIST_COL_NO.LVL1_CD, intRow).Text = eshList(LIST_COL_NO.LVL1_CD, intJ).Text AndAlso _
                           eshList(LIST_COL_NO.LVL2_CD, intRow).Text = eshList(LIST_COL_NO.LVL2_CD, intJ).Text AndAlso _
                           eshList(LIST_COL_NO.LVL2_NM, intRow).Text <> eshList(LIST_COL_NO.LVL2_NM, intJ).Text Then

                            eshList.Redraw = True
                            Call G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.LVL2_NM, 0).Value & "が一致していない為、" & _
                                             "登録できません。" & ControlChars.CrLf & "（" & (intRow + 1) & "行目と" & (intJ + 1) & "行目）", _
                                             MsgBoxStyle.Exclamation, _
                                             My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.LVL2_NM, intJ)
                            eshList.Focus()
                            Exit Try
                        End If
                    Next
                End If
            Next

            'ｶｰｿﾙをデフォルトに設定
            eshList.Redraw = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Saving starts only after every row has passed. Answering No leaves the sheet as it
            ' is, with the dirty flag still set.
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                'ｶｰｿﾙ変更
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' The delete-and-reinsert in P_fncInsertSql runs inside this transaction, so a
                ' failure on any row leaves the three tables as they were before.
                G_objDbClient.BeginTransaction()

                Try
                    eshList.Redraw = False
                    Call P_fncInsertSql()
                    eshList.Redraw = True
                    ' Commit runs only after every row has been written without an exception.
                    G_objDbClient.Commit()

                    Call G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

                    eshList.Redraw = False
                    ' Reloading re-reads the saved data in database order, reloads each row's
                    ' prices and clears the dirty flag.
                    Call P_fncDisp()
                Catch ex As Exception
                    ' Any exception from the insert undoes all of its deletes and inserts before
                    ' the error is shown.
                    G_objDbClient.Rollback()
                    Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
                End Try
            End If

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' 閉じるボタンclickイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Close raises FormClosing, which asks for confirmation when there are unsaved edits.
            Me.Close()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region
#Region "一般処理"
    ''' <summary>
    ''' シートフォーマット設定
    ''' </summary>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function P_fncSheetFormat() As Boolean
        Dim intShortCutKey(0) As Integer

        Try
            'ショートカットキーを設定
            intShortCutKey(0) = CInt(GrapeCity.Win.ElTabelle.ShortCutFlags.EnterNext)
            ' Enter moves to the next cell instead of staying in the current one.
            eshList.ShortCuts.Add(System.Windows.Forms.Keys.Enter, intShortCutKey)

            'クリップボード使用OK
            eshList.AllowClipboard = True

            ' MEMO is the last column (56), so the sheet has 57 columns.
            eshList.MaxColumns = LIST_COL_NO.MEMO + 1     'カラム数を設定
            ' Starts with 50 empty rows; P_fncDisp also pads loaded data to at least 50 rows.
            eshList.MaxRows = 50                          '行数を設定
            eshList.Font = New Font("ＭＳ ゴシック", 9)  'フォントサイズ
            eshList.ForeColor = Color.Black               '文字色
            eshList.DisabledForeColor = Color.Black
            eshList.AutoSort = True
            eshList.HighlightEditText = True

            '行ヘッダー表示
            eshList.RowHeaders.Visible = True

            '列幅、行高サイズ変更ができる
            eshList.ColumnHeaders.AllowResize = True

            '行ハイライト表示
            eshList.RowHeaders.HighLight = True

            eshList.RowHeaders.Font = New Font("ＭＳ ゴシック", 9)
            eshList.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9)

            'ヘッダー表示
            eshList.ColumnHeaders(LIST_COL_NO.LVL1_CD, 0).Value = "第1ﾚﾍﾞﾙｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.LVL1_NM, 0).Value = "第1ﾚﾍﾞﾙ名"
            eshList.ColumnHeaders(LIST_COL_NO.LVL2_CD, 0).Value = "第2ﾚﾍﾞﾙｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.LVL2_NM, 0).Value = "第2ﾚﾍﾞﾙ名"
            eshList.ColumnHeaders(LIST_COL_NO.END_LVL_CD, 0).Value = "最終ﾚﾍﾞﾙｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.END_LVL_NM, 0).Value = "最終ﾚﾍﾞﾙ名"
            For intCount As Integer = 1 To D_COUNT
                ' Headers are numbered by group, for example "ﾀｲﾄﾙ3" on column 20. Each hidden _NM
                ' column gets the same caption as its combo, so the Excel export shows familiar
                ' headings.
                eshList.ColumnHeaders(D_COL * intCount + LIST_COL_NO.DETAIL_TITLE, 0).Value = "ﾀｲﾄﾙ" & intCount.ToString
                eshList.ColumnHeaders(D_COL * intCount + LIST_COL_NO.DETAIL_ID1, 0).Value = "入力制御" & intCount.ToString
                eshList.ColumnHeaders(D_COL * intCount + LIST_COL_NO.DETAIL_ID1_NM, 0).Value = "入力制御" & intCount.ToString
                eshList.ColumnHeaders(D_COL * intCount + LIST_COL_NO.DETAIL_ID2, 0).Value = "入力方法" & intCount.ToString
                eshList.ColumnHeaders(D_COL * intCount + LIST_COL_NO.DETAIL_ID2_NM, 0).Value = "入力方法" & intCount.ToString
                eshList.ColumnHeaders(D_COL * intCount + LIST_COL_NO.DETAIL_PCD, 0).Value = "設定ｺｰﾄﾞ" & intCount.ToString
                eshList.ColumnHeaders(D_COL * intCount + LIST_COL_NO.DETAIL_PCD_NM, 0).Value = "設定名" & intCount.ToString
            Next
            eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_TITLE, 0).Value = "数量-ﾀｲﾄﾙ"
            eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_UNIT, 0).Value = "数量単位"
            eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_UNIT_NM, 0).Value = "数量単位"
            eshList.ColumnHeaders(LIST_COL_NO.UNIT_RATE_VALUE, 0).Value = "単位数値"
            eshList.ColumnHeaders(LIST_COL_NO.CALC_ID, 0).Value = "数量計算ﾊﾟﾀｰﾝ"
            eshList.ColumnHeaders(LIST_COL_NO.CALC_ID_NM, 0).Value = "数量計算ﾊﾟﾀｰﾝ"
            eshList.ColumnHeaders(LIST_COL_NO.UNIT_PRICE_DEC, 0).Value = "単価小数桁数"
            eshList.ColumnHeaders(LIST_COL_NO.SET_ITEMS_CD, 0).Value = "ｾｯﾄ品目ｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.SET_ITEMS_NM, 0).Value = "ｾｯﾄ品目名"
            eshList.ColumnHeaders(LIST_COL_NO.TAX_FLG, 0).Value = "消費税ﾌﾗｸﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.TAX_FLG_NM, 0).Value = "消費税ﾌﾗｸﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.PRICE_CALC_ID, 0).Value = "金額計算ﾊﾟﾀｰﾝ"
            eshList.ColumnHeaders(LIST_COL_NO.PRICE_CALC_ID_NM, 0).Value = "金額計算ﾊﾟﾀｰﾝ"
            eshList.ColumnHeaders(LIST_COL_NO.DEF_PRICE, 0).Value = "標準売価単価"
            eshList.ColumnHeaders(LIST_COL_NO.DEF_COST, 0).Value = "標準原価単価"
            eshList.ColumnHeaders(LIST_COL_NO.MEMO, 0).Value = "備考"

            '色設定
            eshList.Columns(LIST_COL_NO.LVL1_CD).BackColor = G_stcUserInfo.objSheetNeedColor
            ' Columns with the required-input colour are the level columns, the quantity columns,
            ' the calculation and tax combos and the decimal-places column.
            eshList.Columns(LIST_COL_NO.LVL1_NM).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.LVL2_CD).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.LVL2_NM).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.END_LVL_CD).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.END_LVL_NM).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.QUANTITY_TITLE).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.QUANTITY_UNIT).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.UNIT_RATE_VALUE).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.CALC_ID).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.UNIT_PRICE_DEC).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.TAX_FLG).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.PRICE_CALC_ID).BackColor = G_stcUserInfo.objSheetNeedColor


            '幅設定
            eshList.Columns(LIST_COL_NO.LVL1_CD).Width = 80
            eshList.Columns(LIST_COL_NO.LVL1_NM).Width = 150
            eshList.Columns(LIST_COL_NO.LVL2_CD).Width = 80
            eshList.Columns(LIST_COL_NO.LVL2_NM).Width = 150
            eshList.Columns(LIST_COL_NO.END_LVL_CD).Width = 80
            eshList.Columns(LIST_COL_NO.END_LVL_NM).Width = 150
            For intCount As Integer = 1 To D_COUNT
                eshList.Columns(D_COL * intCount + LIST_COL_NO.DETAIL_TITLE).Width = 150
                eshList.Columns(D_COL * intCount + LIST_COL_NO.DETAIL_ID1).Width = 80
                eshList.Columns(D_COL * intCount + LIST_COL_NO.DETAIL_ID2).Width = 110
                eshList.Columns(D_COL * intCount + LIST_COL_NO.DETAIL_PCD).Width = 65
                eshList.Columns(D_COL * intCount + LIST_COL_NO.DETAIL_PCD_NM).Width = 150
            Next
            eshList.Columns(LIST_COL_NO.QUANTITY_TITLE).Width = 150
            eshList.Columns(LIST_COL_NO.QUANTITY_UNIT).Width = 60
            eshList.Columns(LIST_COL_NO.UNIT_RATE_VALUE).Width = 60
            eshList.Columns(LIST_COL_NO.CALC_ID).Width = 100
            eshList.Columns(LIST_COL_NO.UNIT_PRICE_DEC).Width = 80
            eshList.Columns(LIST_COL_NO.SET_ITEMS_CD).Width = 75
            eshList.Columns(LIST_COL_NO.SET_ITEMS_NM).Width = 200
            eshList.Columns(LIST_COL_NO.TAX_FLG).Width = 65
            eshList.Columns(LIST_COL_NO.PRICE_CALC_ID).Width = 100
            eshList.Columns(LIST_COL_NO.PRICE_CALC_ID_NM).Width = 100
            eshList.Columns(LIST_COL_NO.DEF_PRICE).Width = 100
            eshList.Columns(LIST_COL_NO.DEF_COST).Width = 100
            eshList.Columns(LIST_COL_NO.MEMO).Width = 200

            ' Hides the helper _NM column of every combo; only the export and the editor rebuild
            ' make use of them.
            For intCount As Integer = 1 To D_COUNT
                eshList.Columns(D_COL * intCount + LIST_COL_NO.DETAIL_ID1_NM).Hidden = True
                eshList.Columns(D_COL * intCount + LIST_COL_NO.DETAIL_ID2_NM).Hidden = True
            Next
            eshList.Columns(LIST_COL_NO.QUANTITY_UNIT_NM).Hidden = True
            eshList.Columns(LIST_COL_NO.CALC_ID_NM).Hidden = True
            eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Hidden = True
            eshList.Columns(LIST_COL_NO.PRICE_CALC_ID_NM).Hidden = True

            '列設定
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.LVL1_CD, 2, System.Windows.Forms.ImeMode.Disable, True)
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.LVL1_NM, 20, System.Windows.Forms.ImeMode.Hiragana, False)
            ' The maximum lengths set here (2 for the level codes, 3 for the detail codes, 6 for
            ' SET_ITEMS_CD) are the widths LeaveCell zero-fills to and that btnReg_Click checks
            ' with LenB.
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.LVL2_CD, 2, System.Windows.Forms.ImeMode.Disable, True)
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.LVL2_NM, 20, System.Windows.Forms.ImeMode.Hiragana, False)
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.END_LVL_CD, 2, System.Windows.Forms.ImeMode.Disable, True)
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.END_LVL_NM, 30, System.Windows.Forms.ImeMode.Hiragana, False)
            For intCount As Integer = 1 To D_COUNT
                Call G_fncSetTextEditor(Me.eshList, D_COL * intCount + LIST_COL_NO.DETAIL_TITLE, 20, System.Windows.Forms.ImeMode.Hiragana, False)
                ' Both detail combos of every group draw their lists from the keys "BMT022.ID1"
                ' and "BMT022.ID2" and are not editable, so their Value member carries the stored
                ' number.
                Call G_fncSetSuperiorComboEditor(Me.eshList, D_COL * intCount + LIST_COL_NO.DETAIL_ID1, 4, "BMT022.ID1", False, System.Windows.Forms.ImeMode.Disable, True)
                Call G_fncSetSuperiorComboEditor(Me.eshList, D_COL * intCount + LIST_COL_NO.DETAIL_ID2, 4, "BMT022.ID2", False, System.Windows.Forms.ImeMode.Disable, True)
                Call G_fncSetTextEditor(Me.eshList, D_COL * intCount + LIST_COL_NO.DETAIL_PCD, 3, System.Windows.Forms.ImeMode.Disable, True)
                Call G_fncSetLabelEditor(Me.eshList, D_COL * intCount + LIST_COL_NO.DETAIL_PCD_NM)
            Next
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.QUANTITY_TITLE, 20, System.Windows.Forms.ImeMode.Hiragana, False)
            ' Quantity unit is the one combo created editable, with Hiragana input, which is why
            ' its text rather than its Value is saved and restored.
            Call G_fncSetSuperiorComboEditor(Me.eshList, LIST_COL_NO.QUANTITY_UNIT, 15, "M_UNIT", True, System.Windows.Forms.ImeMode.Hiragana, True)
            ' Unit-rate value accepts whole numbers 0 to 9999, and unit-price decimals accept 0 to
            ' 3.
            Call G_fncSetNumberEditor(Me.eshList, LIST_COL_NO.UNIT_RATE_VALUE, 4, 0, 0D, 9999D)
            Call G_fncSetSuperiorComboEditor(Me.eshList, LIST_COL_NO.CALC_ID, 4, "BMT022.CALC_ID", False, System.Windows.Forms.ImeMode.Disable, True)
            Call G_fncSetNumberEditor(Me.eshList, LIST_COL_NO.UNIT_PRICE_DEC, 1, 0, 0D, 3D)
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.SET_ITEMS_CD, 6, System.Windows.Forms.ImeMode.Disable, True)
            Call G_fncSetLabelEditor(Me.eshList, LIST_COL_NO.SET_ITEMS_NM)
            Call G_fncSetSuperiorComboEditor(Me.eshList, LIST_COL_NO.TAX_FLG, 4, "TAX_FLG", False, System.Windows.Forms.ImeMode.Disable, True)
            Call G_fncSetSuperiorComboEditor(Me.eshList, LIST_COL_NO.PRICE_CALC_ID, 4, "BMT022.PRICE_CALC_ID", False, System.Windows.Forms.ImeMode.Disable, True)
            ' Standard selling and cost prices accept up to three decimals between -999999999.999
            ' and 999999999.999.
            Call G_fncSetNumberEditor(Me.eshList, LIST_COL_NO.DEF_PRICE, 13, 3, -999999999.999D, 999999999.999D)
            Call G_fncSetNumberEditor(Me.eshList, LIST_COL_NO.DEF_COST, 13, 3, -999999999.999D, 999999999.999D)
            Call G_fncSetTextEditor(Me.eshList, LIST_COL_NO.MEMO, 100, System.Windows.Forms.ImeMode.Hiragana, False)

            '罫線
            eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), _
                              New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, _
                                                                     GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), _
                              GrapeCity.Win.ElTabelle.Borders.All)
        Catch ex As Exception
            ' Rethrows to the caller, which is the Load handler, where the error is shown.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reloads the whole sheet: it builds one joined SELECT whose 57 result columns follow
    ''' LIST_COL_NO order, fills the sheet, moves the loaded raw codes into the combos, attaches
    ''' each row's price records and resets the edit state. It is called from Load, from Display
    ''' after confirmation, and after a successful save.
    ''' </summary>
    Private Function P_fncDisp() As Boolean
        Dim sqlQuery As StringBuilder
        Dim intI As Integer
        Dim intJ As Integer
        Dim intRow As Integer

        Try
            sqlQuery = New StringBuilder()
            ' The six level columns come from BMT021 for the first two levels and from BMT022 for
            ' the final level, in sheet order 0 to 5.
            sqlQuery.Append(" SELECT BMT021.LVL1_CD ")
            sqlQuery.Append("       ,BMT021.LVL1_NM ")
            sqlQuery.Append("       ,BMT021.LVL2_CD ")
            sqlQuery.Append("       ,BMT021.LVL2_NM ")
            sqlQuery.Append("       ,BMT022.END_LVL_CD ")
            sqlQuery.Append("       ,BMT022.END_LVL_NM ")
            ' Each group adds seven columns in the same order as its seven sheet columns; for
            ' group 1, DETAIL1_TITLE lands in column 6 and TMP023_1.PCD_NM in column 12.
            For intI = 1 To D_COUNT
                sqlQuery.Append(String.Format(",BMT022.DETAIL{0}_TITLE ", intI.ToString))
                ' The combo column receives NULL, and the stored value goes into the hidden _NM
                ' column; the row loop below then selects that value in the combo.
                sqlQuery.Append(String.Format(",NULL                 AS DETAIL{0}_ID1 ", intI.ToString))
                sqlQuery.Append(String.Format(",BMT022.DETAIL{0}_ID1 AS DETAIL{0}_ID1_NM ", intI.ToString))
                sqlQuery.Append(String.Format(",NULL                 AS DETAIL{0}_ID2 ", intI.ToString))
                sqlQuery.Append(String.Format(",BMT022.DETAIL{0}_ID2 AS DETAIL{0}_ID2_NM ", intI.ToString))
                sqlQuery.Append(String.Format(",BMT022.DETAIL{0}_PCD ", intI.ToString))
                sqlQuery.Append(String.Format(",TMP023_{0}.PCD_NM    AS DETAIL{0}_PCD_NM ", intI.ToString))
            Next
            sqlQuery.Append("       ,BMT022.QUANTITY_TITLE ")
            ' The same NULL-plus-raw-value pairing is used for quantity unit, calculation pattern,
            ' tax flag and price calculation pattern.
            sqlQuery.Append("       ,NULL                 AS QUANTITY_UNIT ")
            sqlQuery.Append("       ,BMT022.QUANTITY_UNIT AS QUANTITY_UNIT_NM ")
            sqlQuery.Append("       ,BMT022.UNIT_RATE_VALUE ")
            sqlQuery.Append("       ,NULL                 AS CALC_ID ")
            sqlQuery.Append("       ,BMT022.CALC_ID       AS CALC_ID_NM ")
            sqlQuery.Append("       ,BMT022.UNIT_PRICE_DEC ")
            sqlQuery.Append("       ,BMT022.SET_ITEMS_CD ")
            sqlQuery.Append("       ,TMP022.ITEMS_NM      AS SET_ITEMS_NM ")
            sqlQuery.Append("       ,NULL                 AS TAX_FLG ")
            sqlQuery.Append("       ,BMT022.TAX_FLG       AS TAX_FLG_NM ")
            sqlQuery.Append("       ,NULL                 AS PRICE_CALC_ID ")
            sqlQuery.Append("       ,BMT022.PRICE_CALC_ID AS PRICE_CALC_ID_NM ")
            sqlQuery.Append("       ,BMT022.DEF_PRICE ")
            sqlQuery.Append("       ,BMT022.DEF_COST ")
            sqlQuery.Append("       ,BMT022.MEMO ")
            ' Appends seven opening parentheses (D_COUNT + 2): one closes after the level join,
            ' one after the set-item join and one after each of the five detail joins, so the
            ' joins nest from left to right.
            sqlQuery.Append(" FROM ").Append("("c, D_COUNT + 2)
            sqlQuery.Append("        BMT021 INNER JOIN BMT022 ON BMT022.LEVEL_CD = BMT021.LEVEL_CD) ")
            ' BMT022 is joined to itself as TMP022 to fetch the set item's name. The outer join
            ' keeps items without a set item, whose name is left NULL.
            sqlQuery.Append("        LEFT OUTER JOIN BMT022 AS TMP022 ON TMP022.ITEMS_CD = BMT022.SET_ITEMS_CD) ")
            For intI = 1 To D_COUNT
                ' Each group joins its own distinct list of detail-setting codes and names, so one
                ' BMT023 code cannot multiply the item rows.
                sqlQuery.Append(String.Format(" LEFT OUTER JOIN (SELECT DISTINCT DETAIL_PCD, PCD_NM FROM BMT023) AS TMP023_{0} ON TMP023_{0}.DETAIL_PCD = BMT022.DETAIL{0}_PCD) ", intI.ToString))
            Next
            ' Rows are ordered by the three level codes, which keeps rows sharing a level
            ' together.
            sqlQuery.Append(" ORDER BY BMT021.LVL1_CD, BMT021.LVL2_CD, BMT022.END_LVL_CD ")
            ' Empties the sheet and detaches any data source before G_fncSqlToSheet fills it.
            eshList.MaxRows = 0
            eshList.DataSource = Nothing
            Call G_fncSqlToSheet(sqlQuery.ToString, Me.eshList, True, -1, -1)

            If eshList.MaxRows > 0 Then
                Call G_fncSetSupComboValue(eshList(LIST_COL_NO.CALC_ID, 0), _
                                           "", _
                                           GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
            End If

            For intRow = 0 To eshList.MaxRows - 1
                For intI = 1 To D_COUNT
                    ' Selects each detail combo entry by the raw value parked in its _NM column.
                    Call G_fncSetSupComboValue(eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID1, intRow), _
                                               eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID1_NM, intRow).Text, _
                                               GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
                    Call G_fncSetSupComboValue(eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID2, intRow), _
                                               eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID2_NM, intRow).Text, _
                                               GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
                Next

                ' Quantity unit is editable, so its raw text is copied straight into the cell
                ' instead of being selected by Value.
                eshList(LIST_COL_NO.QUANTITY_UNIT, intRow).Text = eshList(LIST_COL_NO.QUANTITY_UNIT_NM, intRow).Text
                Call G_fncSetSupComboValue(eshList(LIST_COL_NO.CALC_ID, intRow), _
                                           eshList(LIST_COL_NO.CALC_ID_NM, intRow).Text, _
                                           GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
                Call G_fncSetSupComboValue(eshList(LIST_COL_NO.TAX_FLG, intRow), _
                                           eshList(LIST_COL_NO.TAX_FLG_NM, intRow).Text, _
                                           GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
                Call G_fncSetSupComboValue(eshList(LIST_COL_NO.PRICE_CALC_ID, intRow), _
                                           eshList(LIST_COL_NO.PRICE_CALC_ID_NM, intRow).Text, _
                                           GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)

                ' After the combos are set, the _NM columns are overwritten with each combo's
                ' display text, which is what the export later shows.
                For intJ = 1 To D_COUNT
                    eshList(D_COL * intJ + LIST_COL_NO.DETAIL_ID1_NM, intRow).Text = eshList(D_COL * intJ + LIST_COL_NO.DETAIL_ID1, intRow).Text
                    eshList(D_COL * intJ + LIST_COL_NO.DETAIL_ID2_NM, intRow).Text = eshList(D_COL * intJ + LIST_COL_NO.DETAIL_ID2, intRow).Text
                Next

                eshList(LIST_COL_NO.CALC_ID_NM, intRow).Text = eshList(LIST_COL_NO.CALC_ID, intRow).Text
                eshList(LIST_COL_NO.TAX_FLG_NM, intRow).Text = eshList(LIST_COL_NO.TAX_FLG, intRow).Text
                eshList(LIST_COL_NO.PRICE_CALC_ID_NM, intRow).Text = eshList(LIST_COL_NO.PRICE_CALC_ID, intRow).Text

                ' Attaches the item's price records, found by the joined full code such as
                ' "010203", or Nothing when it has none.
                eshList.Rows(intRow).Tag = Me.P_fncGetPriceMaster(eshList(LIST_COL_NO.LVL1_CD, intRow).Text & _
                                                                  eshList(LIST_COL_NO.LVL2_CD, intRow).Text & _
                                                                  eshList(LIST_COL_NO.END_LVL_CD, intRow).Text)
            Next

            ' Pads to 50 rows so there is room for new entries; a longer result keeps all of its
            ' rows.
            If eshList.MaxRows < 50 Then
                eshList.MaxRows = 50
            End If

            If eshList.MaxRows > 0 AndAlso _
               eshList.MaxColumns > 0 Then
                ' The cursor starts in the top-left cell.
                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 0)
            End If

            ' Takes the first cell's change snapshot here, so leaving it unchanged is not mistaken
            ' for an edit.
            P_strNoTmp = eshList.ActiveCell.Text & eshList.ActiveCell.Value

            'ﾏｽﾀ選択ボタンdisable
            Me.btnMst000.Enabled = False

            'フラグOFF
            Me.F_UpdateFlg = False
        Catch ex As Exception
            ' Rethrows so that the calling handler reports the error and, during a save, the
            ' caller's Catch runs the rollback.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads every BMT024 price record for one full item code into a new array, adding each
    ''' subkey's customer name from BMT003. It returns Nothing, not an empty array, when there are
    ''' no records.
    ''' </summary>
    Private Function P_fncGetPriceMaster(ByRef strItemsCd As String) As PelreFen.modBaseStructure.PriceMaster()
        Dim sqlQuery As StringBuilder
        Dim clsPriceMaster() As PelreFen.modBaseStructure.PriceMaster = Nothing

        Try
            sqlQuery = New StringBuilder()

            sqlQuery.Append(" SELECT BMT024.* ")
            sqlQuery.Append("       ,BMT003.CUST_NM AS SUBKEY_NM ")
            ' The outer join keeps price records whose subkey has no BMT003 customer; their name
            ' becomes "".
            sqlQuery.Append(" FROM   BMT024 LEFT OUTER JOIN BMT003 ON BMT003.CUST_CD = BMT024.SUBKEY_CD ")
            sqlQuery.Append(" WHERE  ITEMS_CD = " & UtilString.ToSql(strItemsCd))

            ' Using closes the reader even when a conversion below throws.
            Using sdrPriceMaster As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sqlQuery.ToString)
                While sdrPriceMaster.Read
                    If clsPriceMaster IsNot Nothing Then
                        ' Grows the array by one for each record: with two records held, Length is
                        ' 2, ReDim Preserve(2) gives three elements, and the new record is written
                        ' at index 2.
                        ReDim Preserve clsPriceMaster(clsPriceMaster.Length)
                    Else
                        ReDim clsPriceMaster(0)
                    End If

                    ' Appending "" turns a DBNull field into an empty string before the UtilNumber
                    ' conversion, and gives a plain string for the text fields.
                    clsPriceMaster(clsPriceMaster.Length - 1).intFuncId = UtilNumber.ToInt(sdrPriceMaster("FUNC_ID") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).strSubkeyCd = sdrPriceMaster("SUBKEY_CD") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).strSubkeyNm = sdrPriceMaster("SUBKEY_NM") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).strItemsCd = sdrPriceMaster("ITEMS_CD") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).lngQuantityValue = UtilNumber.ToLong(sdrPriceMaster("QUANTITY_VALUE") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).strDetail1Value = sdrPriceMaster("DETAIL1_VALUE") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).strDetail2Value = sdrPriceMaster("DETAIL2_VALUE") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).strDetail3Value = sdrPriceMaster("DETAIL3_VALUE") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).strDetail4Value = sdrPriceMaster("DETAIL4_VALUE") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).strDetail5Value = sdrPriceMaster("DETAIL5_VALUE") & ""
                    clsPriceMaster(clsPriceMaster.Length - 1).intQuantityDcId = UtilNumber.ToInt(sdrPriceMaster("QUANTITY_DC_ID") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).intDetail1DcId = UtilNumber.ToInt(sdrPriceMaster("DETAIL1_DC_ID") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).intDetail2DcId = UtilNumber.ToInt(sdrPriceMaster("DETAIL2_DC_ID") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).intDetail3DcId = UtilNumber.ToInt(sdrPriceMaster("DETAIL3_DC_ID") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).intDetail4DcId = UtilNumber.ToInt(sdrPriceMaster("DETAIL4_DC_ID") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).intDetail5DcId = UtilNumber.ToInt(sdrPriceMaster("DETAIL5_DC_ID") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).dblPrice1 = UtilNumber.ToDouble(sdrPriceMaster("PRICE1") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).dblPrice2 = UtilNumber.ToDouble(sdrPriceMaster("PRICE2") & "")
                    clsPriceMaster(clsPriceMaster.Length - 1).strMemo = sdrPriceMaster("MEMO") & ""
                End While
            End Using

            Return clsPriceMaster
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Replaces the whole master with the sheet's contents. It deletes every row of BMT021, BMT022
    ''' and BMT024, then inserts each non-blank sheet row and its price records. It must run inside
    ''' the caller's transaction, because it has none of its own.
    ''' </summary>
    Private Function P_fncInsertSql() As Boolean
        Dim intRow As Integer
        Dim sqlQuery As StringBuilder
        Dim strItemsCd As String
        Dim strItemsLevelCd As String
        Dim strItemsLevelNm As String
        Dim strItemsNm As String
        Dim intI As Integer
        Dim clsPriceMaster As PelreFen.modBaseStructure.PriceMaster

        Try
            ' Deletion happens before any insert, so rows removed from the sheet disappear from
            ' the tables and re-saved rows never collide with their old copies.
            G_objDbClient.ExecuteNonQuery(" DELETE FROM BMT021 ")
            G_objDbClient.ExecuteNonQuery(" DELETE FROM BMT022 ")
            G_objDbClient.ExecuteNonQuery(" DELETE FROM BMT024 ")

            For intRow = 0 To eshList.MaxRows - 1
                ' Uses the same blank-row test as btnReg_Click, so only validated rows are
                ' written.
                If eshList(LIST_COL_NO.LVL1_CD, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.LVL1_NM, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.LVL2_CD, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.LVL2_NM, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.END_LVL_CD, intRow).Text <> "" OrElse _
                   eshList(LIST_COL_NO.END_LVL_NM, intRow).Text <> "" Then

                    ' The level key is the first two codes joined; levels 01/02/03 give "0102"
                    ' here and "010203" as the full item code below.
                    strItemsCd = eshList(LIST_COL_NO.LVL1_CD, intRow).Text & eshList(LIST_COL_NO.LVL2_CD, intRow).Text
                    ' The BMT021 name combines only the first two level names; the item name below
                    ' adds the final level name.
                    strItemsLevelNm = G_fncGetLevelNm(eshList(LIST_COL_NO.LVL1_NM, intRow).Text, _
                                                      eshList(LIST_COL_NO.LVL2_NM, intRow).Text, _
                                                      "", _
                                                      "")
                    strItemsLevelCd = strItemsCd & eshList(LIST_COL_NO.END_LVL_CD, intRow).Text
                    strItemsNm = G_fncGetLevelNm(eshList(LIST_COL_NO.LVL1_NM, intRow).Text, _
                                                 eshList(LIST_COL_NO.LVL2_NM, intRow).Text, _
                                                 eshList(LIST_COL_NO.END_LVL_NM, intRow).Text, _
                                                 "")

                    ' Rows sharing their first two levels share one BMT021 record. The count also
                    ' sees records inserted earlier in this same loop, so "010201" inserts "0102"
                    ' and "010202" then skips it.
                    If UtilNumber.ToInt(G_objDbClient.ExecuteScalar(" SELECT COUNT(LEVEL_CD) AS CNT FROM BMT021 WHERE LEVEL_CD = " & UtilString.ToSql(strItemsCd))) = 0 Then
                        sqlQuery = New StringBuilder()

                        sqlQuery.Append(" INSERT INTO BMT021 ")
                        sqlQuery.Append(" ( ")
                        sqlQuery.Append("     [LEVEL_CD] ")
                        sqlQuery.Append("    ,[DEL_FLG] ")
                        sqlQuery.Append("    ,[DEL_DT] ")
                        sqlQuery.Append("    ,[UPDT_DT] ")
                        sqlQuery.Append("    ,[UPDT_USER] ")
                        sqlQuery.Append("    ,[ISRT_DT] ")
                        sqlQuery.Append("    ,[ISRT_USER] ")
                        sqlQuery.Append("    ,[LEVEL_NM] ")
                        sqlQuery.Append("    ,[LVL1_CD] ")
                        sqlQuery.Append("    ,[LVL2_CD] ")
                        sqlQuery.Append("    ,[LVL1_NM] ")
                        sqlQuery.Append("    ,[LVL2_NM] ")
                        sqlQuery.Append("    ,[OUT_ORDER] ")
                        sqlQuery.Append("    ,[MEMO] ")
                        sqlQuery.Append(" ) ")
                        sqlQuery.Append(" VALUES ")
                        sqlQuery.Append(" ( ")
                        ' The VALUES list follows the column list one for one; adding or moving a
                        ' column needs the same change in both lists.
                        sqlQuery.Append(vbTab & vbTab & UtilString.ToSql(strItemsCd))
                        sqlQuery.Append("    ,0 ")
                        sqlQuery.Append("    ,NULL ")
                        sqlQuery.Append("    ,NOW() ")
                        sqlQuery.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                        sqlQuery.Append("    ,NOW() ")
                        sqlQuery.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                        sqlQuery.Append("    ," & UtilString.ToSql(strItemsLevelNm))
                        sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.LVL1_CD, intRow).Text))
                        sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.LVL2_CD, intRow).Text))
                        sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.LVL1_NM, intRow).Text))
                        sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.LVL2_NM, intRow).Text))
                        sqlQuery.Append("    ,0 ")
                        sqlQuery.Append("    ,NULL ")
                        sqlQuery.Append(" ) ")

                        G_objDbClient.ExecuteNonQuery(sqlQuery.ToString)
                    End If

                    sqlQuery = New StringBuilder()

                    sqlQuery.Append(" INSERT INTO BMT022 ")
                    sqlQuery.Append(" ( ")
                    sqlQuery.Append("     [ITEMS_CD] ")
                    sqlQuery.Append("    ,[DEL_FLG] ")
                    sqlQuery.Append("    ,[DEL_DT] ")
                    sqlQuery.Append("    ,[UPDT_DT] ")
                    sqlQuery.Append("    ,[UPDT_USER] ")
                    sqlQuery.Append("    ,[ISRT_DT] ")
                    sqlQuery.Append("    ,[ISRT_USER] ")
                    sqlQuery.Append("    ,[ITEMS_NM] ")
                    sqlQuery.Append("    ,[LEVEL_CD] ")
                    sqlQuery.Append("    ,[END_LVL_CD] ")
                    sqlQuery.Append("    ,[END_LVL_NM] ")
                    ' Each group contributes four stored columns; the sheet-only _NM columns are
                    ' not saved.
                    For intI = 1 To D_COUNT
                        sqlQuery.Append(String.Format(",[DETAIL{0}_TITLE] ", intI.ToString))
                        sqlQuery.Append(String.Format(",[DETAIL{0}_ID1] ", intI.ToString))
                        sqlQuery.Append(String.Format(",[DETAIL{0}_ID2] ", intI.ToString))
                        sqlQuery.Append(String.Format(",[DETAIL{0}_PCD] ", intI.ToString))
                    Next
                    sqlQuery.Append("    ,[QUANTITY_TITLE] ")
                    sqlQuery.Append("    ,[QUANTITY_UNIT] ")
                    sqlQuery.Append("    ,[UNIT_RATE_VALUE] ")
                    sqlQuery.Append("    ,[CALC_ID] ")
                    sqlQuery.Append("    ,[UNIT_PRICE_DEC] ")
                    sqlQuery.Append("    ,[SET_ITEMS_CD] ")
                    sqlQuery.Append("    ,[TAX_FLG] ")
                    sqlQuery.Append("    ,[PRICE_CALC_ID] ")
                    sqlQuery.Append("    ,[DEF_PRICE] ")
                    sqlQuery.Append("    ,[DEF_COST] ")
                    sqlQuery.Append("    ,[OUT_ORDER] ")
                    sqlQuery.Append("    ,[MEMO] ")
                    sqlQuery.Append(" ) ")
                    sqlQuery.Append(" VALUES ")
                    sqlQuery.Append(" ( ")
                    sqlQuery.Append(vbTab & vbTab & UtilString.ToSql(strItemsLevelCd))
                    sqlQuery.Append("    ,0 ")
                    sqlQuery.Append("    ,NULL ")
                    sqlQuery.Append("    ,NOW() ")
                    sqlQuery.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                    sqlQuery.Append("    ,NOW() ")
                    sqlQuery.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                    sqlQuery.Append("    ," & UtilString.ToSql(strItemsNm))
                    sqlQuery.Append("    ," & UtilString.ToSql(strItemsCd))
                    sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.END_LVL_CD, intRow).Text))
                    sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.END_LVL_NM, intRow).Text))
                    For intI = 1 To D_COUNT
                        ' A group without a title is stored as four NULLs, whatever its other
                        ' cells hold; a titled group saves its title, the Byte values of both
                        ' combos and its detail code.
                        If eshList(D_COL * intI + LIST_COL_NO.DETAIL_TITLE, intRow).Text <> "" Then
                            sqlQuery.Append(", " & UtilString.ToSql(eshList(D_COL * intI + LIST_COL_NO.DETAIL_TITLE, intRow).Text))
                            sqlQuery.Append(", " & UtilNumber.ToByte(G_fncGetSupComboValue(eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID1, intRow), _
                                                                                             GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)))
                            sqlQuery.Append(", " & UtilNumber.ToByte(G_fncGetSupComboValue(eshList(D_COL * intI + LIST_COL_NO.DETAIL_ID2, intRow), _
                                                                                             GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)))
                            sqlQuery.Append(", " & UtilString.ToSql(eshList(D_COL * intI + LIST_COL_NO.DETAIL_PCD, intRow).Text))
                        Else
                            sqlQuery.Append(", NULL, NULL, NULL, NULL")
                        End If
                    Next
                    sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.QUANTITY_TITLE, intRow).Text))
                    sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.QUANTITY_UNIT, intRow).Text))
                    ' Blank numeric cells are stored as whatever UtilNumber returns for them.
                    sqlQuery.Append("    ," & UtilNumber.ToInt(eshList(LIST_COL_NO.UNIT_RATE_VALUE, intRow).Value))
                    ' An unselected combo, detected by empty text, is stored as NULL rather than
                    ' as a converted number; tax flag and price pattern follow the same rule
                    ' below.
                    If eshList(LIST_COL_NO.CALC_ID, intRow).Text <> "" Then
                        sqlQuery.Append("," & UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.CALC_ID, intRow), _
                                                                                       GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)))
                    Else
                        sqlQuery.Append(",NULL")
                    End If
                    sqlQuery.Append("    ," & UtilNumber.ToDouble(eshList(LIST_COL_NO.UNIT_PRICE_DEC, intRow).Value))
                    sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.SET_ITEMS_CD, intRow).Text))
                    If eshList(LIST_COL_NO.TAX_FLG, intRow).Text <> "" Then
                        sqlQuery.Append("," & UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.TAX_FLG, intRow), _
                                                                                       GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)))
                    Else
                        sqlQuery.Append(",NULL")
                    End If
                    If eshList(LIST_COL_NO.PRICE_CALC_ID, intRow).Text <> "" Then
                        sqlQuery.Append("," & UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.PRICE_CALC_ID, intRow), _
                                                                                       GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)))
                    Else
                        sqlQuery.Append(",NULL")
                    End If
                    sqlQuery.Append("    ," & UtilNumber.ToDouble(eshList(LIST_COL_NO.DEF_PRICE, intRow).Value))
                    sqlQuery.Append("    ," & UtilNumber.ToDouble(eshList(LIST_COL_NO.DEF_COST, intRow).Value))
                    sqlQuery.Append("    ,0 ")
                    sqlQuery.Append("    ," & UtilString.ToSql(eshList(LIST_COL_NO.MEMO, intRow).Text))
                    sqlQuery.Append(" ) ")

                    G_objDbClient.ExecuteNonQuery(sqlQuery.ToString)

                    ' Price records are written only for rows with a price array in their Tag.
                    If eshList.Rows(intRow).Tag IsNot Nothing Then
                        For Each clsPriceMaster In eshList.Rows(intRow).Tag
                            ' Each price record is given the row's current full code before
                            ' insertion, so prices follow an item whose level codes were changed
                            ' on the sheet.
                            clsPriceMaster.strItemsCd = strItemsLevelCd
                            sqlQuery = New StringBuilder()

                            sqlQuery.Append(" INSERT INTO BMT024 ")
                            sqlQuery.Append(" ( ")
                            sqlQuery.Append("     [ITEMS_PRICE_CD] ")
                            sqlQuery.Append("    ,[FUNC_ID] ")
                            sqlQuery.Append("    ,[SUBKEY_CD] ")
                            sqlQuery.Append("    ,[UPDT_DT] ")
                            sqlQuery.Append("    ,[UPDT_USER] ")
                            sqlQuery.Append("    ,[ISRT_DT] ")
                            sqlQuery.Append("    ,[ISRT_USER] ")
                            sqlQuery.Append("    ,[ITEMS_CD] ")
                            sqlQuery.Append("    ,[QUANTITY_VALUE] ")
                            sqlQuery.Append("    ,[DETAIL1_VALUE] ")
                            sqlQuery.Append("    ,[DETAIL2_VALUE] ")
                            sqlQuery.Append("    ,[DETAIL3_VALUE] ")
                            sqlQuery.Append("    ,[DETAIL4_VALUE] ")
                            sqlQuery.Append("    ,[DETAIL5_VALUE] ")
                            sqlQuery.Append("    ,[QUANTITY_DC_ID] ")
                            sqlQuery.Append("    ,[DETAIL1_DC_ID] ")
                            sqlQuery.Append("    ,[DETAIL2_DC_ID] ")
                            sqlQuery.Append("    ,[DETAIL3_DC_ID] ")
                            sqlQuery.Append("    ,[DETAIL4_DC_ID] ")
                            sqlQuery.Append("    ,[DETAIL5_DC_ID] ")
                            sqlQuery.Append("    ,[PRICE1] ")
                            sqlQuery.Append("    ,[PRICE2] ")
                            sqlQuery.Append("    ,[OUT_ORDER] ")
                            sqlQuery.Append("    ,[MEMO] ")
                            sqlQuery.Append(" ) ")
                            sqlQuery.Append(" VALUES ")
                            sqlQuery.Append(" ( ")
                            ' The price key is whatever GetItemsPriceCd builds from the record's
                            ' fields, with the item code assigned just above.
                            sqlQuery.Append(vbTab & vbTab & UtilString.ToSql(clsPriceMaster.GetItemsPriceCd))
                            sqlQuery.Append("    ," & clsPriceMaster.intFuncId.ToString)
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strSubkeyCd))
                            sqlQuery.Append("    ,NOW() ")
                            sqlQuery.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                            sqlQuery.Append("    ,NOW() ")
                            sqlQuery.Append("    ," & UtilString.ToSql(G_stcUserInfo.strUserCd))
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strItemsCd))
                            sqlQuery.Append("    ," & clsPriceMaster.lngQuantityValue.ToString)
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strDetail1Value))
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strDetail2Value))
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strDetail3Value))
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strDetail4Value))
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strDetail5Value))
                            sqlQuery.Append("    ," & clsPriceMaster.intQuantityDcId.ToString)
                            sqlQuery.Append("    ," & clsPriceMaster.intDetail1DcId.ToString)
                            sqlQuery.Append("    ," & clsPriceMaster.intDetail2DcId.ToString)
                            sqlQuery.Append("    ," & clsPriceMaster.intDetail3DcId.ToString)
                            sqlQuery.Append("    ," & clsPriceMaster.intDetail4DcId.ToString)
                            sqlQuery.Append("    ," & clsPriceMaster.intDetail5DcId.ToString)
                            sqlQuery.Append("    ," & clsPriceMaster.dblPrice1.ToString)
                            sqlQuery.Append("    ," & clsPriceMaster.dblPrice2.ToString)
                            sqlQuery.Append("    ,0 ")
                            sqlQuery.Append("    ," & UtilString.ToSql(clsPriceMaster.strMemo))
                            sqlQuery.Append(" ) ")

                            ' Every price record is a separate INSERT in the same transaction; one
                            ' failure rolls back the entire save.
                            G_objDbClient.ExecuteNonQuery(sqlQuery.ToString)
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            ' Rethrows so that btnReg_Click's inner Catch rolls the transaction back.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Looks up an item name on the sheet itself rather than in the database, by matching the three
    ''' joined level codes. Items entered but not yet saved can therefore serve as set items.
    ''' </summary>
    Private Function P_fncGetItemsNm(ByRef strItemsCd As String) As String
        Dim intRow As Integer
        Dim strItemsNm As String = ""
        Try
            For intRow = 0 To eshList.MaxRows - 1
                ' The first row whose joined codes equal the given code supplies the name; the
                ' code "010203" matches the row with levels 01, 02 and 03.
                If eshList(LIST_COL_NO.LVL1_CD, intRow).Text & eshList(LIST_COL_NO.LVL2_CD, intRow).Text & eshList(LIST_COL_NO.END_LVL_CD, intRow).Text = strItemsCd Then
                    strItemsNm = G_fncGetLevelNm(eshList(LIST_COL_NO.LVL1_NM, intRow).Text, _
                                                 eshList(LIST_COL_NO.LVL2_NM, intRow).Text, _
                                                 eshList(LIST_COL_NO.END_LVL_NM, intRow).Text, _
                                                 "")
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
        ' Returns "" when no row matches, and callers treat an empty name as an unknown code.
        Return strItemsNm
    End Function
#End Region
End Class
