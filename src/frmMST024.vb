' Provides a modal grid editor for one item's price rows, each keyed by a function ID, a sub-key
' code, a quantity condition and up to five detail conditions, and carrying two unit prices and a
' memo. A caller passes the rows and the item's settings to F_fncShow, which stores them in the
' two member fields and shows the form as a dialog. Load then builds the grid layout from the item
' settings (P_fncSheetFormat) before filling it from the rows (P_fncDisp), and that order matters
' because the editors must exist before values are placed in them. Cell events keep sub-key codes
' and chained value combos consistent and raise F_UpdateFlg. The OK button validates every
' non-blank row, rebuilds the array from the grid and closes, and F_fncShow hands that array back
' together with a success flag.
#Region " 品目価格マスタメンテナンス Imports宣言 "

Imports ISJ.Common.Utility
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors

#End Region

''' <summary>
''' The grid eshList, the F_UpdateFlg flag, the P_blnReturn result flag and the P_strNoTmp cell
''' snapshot are used here but declared outside this class, in the base form or the designer part.
''' </summary>
Public Class frmMST024
    Inherits frmBaseMaster

#Region " メンバ定数宣言 "

    ''' <summary>
    ''' Grid column positions. The first seven are absolute columns. The four DETAIL_ members are
    ''' offsets that only become real columns once n * D_COL is added for detail group n (1 to 5).
    ''' That is why their numbers overlap the absolute ones.
    ''' </summary>
    Private Enum LIST_COL_NO As Integer
        FUNC_ID = 0 'フォーム一覧列
        FUNC_ID_NM = 1 'フォーム一覧列
        SUBKEY_CD = 2 'フォーム一覧列
        SUBKEY_NM = 3 'フォーム一覧列
        QUANTITY_DC_ID = 4 'フォーム一覧列
        QUANTITY_DC_ID_NM = 5 'フォーム一覧列
        QUANTITY_VALUE = 6 'フォーム一覧列

        ''' <summary>
        ''' Detail group n fills columns 3+4n to 6+4n. Group 1 takes columns 7 to 10 and group 5
        ''' takes columns 23 to 26, which leaves 27 free for PRICE1.
        ''' </summary>
        DETAIL_DC_ID = 3 'フォーム一覧列
        DETAIL_DC_ID_NM = 4 'フォーム一覧列
        DETAIL_VALUE = 5 'フォーム一覧列
        DETAIL_VALUE_NM = 6 'フォーム一覧列

        ''' <summary>
        ''' These follow directly after the fifth detail group. MaxColumns is set to 30 in
        ''' P_fncSheetFormat, so MEMO (29) is the last column.
        ''' </summary>
        PRICE1 = 27 'フォーム一覧列
        PRICE2 = 28 'フォーム一覧列
        MEMO = 29 'フォーム一覧列
    End Enum

    ''' <summary>
    ''' Number of detail condition groups. Every loop over the groups runs from 1 to this value, and
    ''' the five-element item-setting arrays are indexed with (n - 1).
    ''' </summary>
    Private Const D_COUNT As Integer = 5 'ループカウント

    ''' <summary>
    ''' Width of one detail group in columns: the class, its hidden name copy, the value and its
    ''' hidden name copy. Adding this moves a column index from one group to the same column in the
    ''' next group.
    ''' </summary>
    Private Const D_COL As Integer = 4 ' フォーム一覧列

#End Region

#Region " メンバー変数宣言 "
    ''' <summary>
    ''' Holds the caller's rows until OK succeeds, and after that holds the array rebuilt from the
    ''' grid. F_fncShow returns whatever this field holds when the dialog ends, and the redisplay
    ''' button reloads the grid from it.
    ''' </summary>
    Private P_stcPriceMaster() As PriceMaster    '品目価格マスタ
    ''' <summary>
    ''' Item settings supplied by the caller. They decide the header titles, which detail groups are
    ''' visible, the editor kind of each detail value column and the code used to fill each value
    ''' combo.
    ''' </summary>
    Private P_stcItemsMaster As ItemsMaster    '品目マスタ情報
#End Region

#Region " フォームLoad "

    ''' <summary>
    ''' Grid layout must be built before P_fncDisp runs, because the rows are written through the
    ''' combo and number editors that P_fncSheetFormat installs.
    ''' </summary>
    Private Sub frmMST024_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Drawing is suspended while the grid is built. The Finally block turns it back on
            ' even if setup throws, so the grid is never left frozen.
            eshList.Redraw = False

            'RowHeader用クリックイベント()
            AddHandler eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick

            'フォームの初期設定
            P_fncSheetFormat()

            ' Load shows any exception as a message box instead of rethrowing it, so the dialog
            ' can open with a partly built grid.
            P_fncDisp()

        Catch objException As System.Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                     "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Runs on both the success path and the error path.
            eshList.Redraw = True

        End Try

    End Sub

#End Region

#Region " フォームClose後 "

    ''' <summary>
    ''' Disposes the form after it has closed. The caller can still read the results, because
    ''' F_fncShow copies them in its Finally block.
    ''' </summary>
    Private Sub frmMST024_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            ' Disposing here means the instance cannot be shown again.
            Me.Dispose()

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
            "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

#End Region

#Region " フォームClose前 "

    ''' <summary>
    ''' Unsaved edits (F_UpdateFlg) trigger a confirmation, and answering No cancels the close. OK
    ''' clears the flag before it calls Close, so a successful save is never asked about.
    ''' </summary>
    Private Sub frmMST024_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            ' The flag is raised by value changes, row inserts, added rows and cell edits, and it
            ' is cleared by P_fncDisp and by OK.
            If F_UpdateFlg Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                                    My.Application.Info.Title) = MsgBoxResult.No Then
                    GoTo Exit_Sub
                End If
            End If

            ' Skips past the cancel label, so answering Yes or having no pending edits lets the
            ' form close.
            GoTo End_Sub

Exit_Sub:
            ' Reached only when the user declines to discard the edits.
            e.Cancel = True

End_Sub:

        Catch objException As System.Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                       "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

#End Region

#Region " フォームKeyDown "

    ''' <summary>
    ''' Ctrl+F moves focus to the search box of the MDI parent. The form-level handler only sees the
    ''' key if the form previews keys, which is set outside this code.
    ''' </summary>
    Private Sub frmMST024_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' The check for a missing parent stops a standalone dialog from casting Nothing.
            If e.Control AndAlso e.KeyCode = Keys.F AndAlso Not Me.MdiParent Is Nothing Then

                ' If the MDI parent is not a frmREG010, DirectCast throws, and the Catch turns
                ' that into the error message.
                DirectCast(Me.MdiParent, frmREG010).txtSearch.Focus()
            End If


        Catch objException As System.Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                     "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally

        End Try
    End Sub

#End Region

#Region " eshListRowHeaders_HeadersClick: RowHeadersClickイベント "
    ''' <summary>
    ''' Registered in Load for a double-click on a row header. It inserts a new row just below the
    ''' clicked row and copies every column of the clicked row into it, so a similar price row can
    ''' be added and then edited. For example, clicking row 4 (index 3) inserts index 4 and copies
    ''' row 3 into it.
    ''' </summary>
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As System.Object, _
                                   ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        'RowHeaderクリック
        Dim row As Integer = e.Row + 1
        Try
            Try

                ' A negative row means the click was not on a data row, so nothing is inserted.
                ' The outer Finally still re-enables drawing.
                If e.Row < 0 Then
                    Exit Sub
                End If
                ' Drawing stays off during the insert and copy, so the half-filled row is not
                ' painted.
                eshList.Redraw = False

                '新規行を挿入
                eshList.InsertRow(row, False)

                '前行(明細)コピー
                eshList.Copy(New Range(0, e.Row, eshList.MaxColumns - 1, e.Row), _
                             New Position(0, row), _
                             DataTransferMode.Default)

                ' The copied row counts as an unsaved change.
                Me.F_UpdateFlg = True

            Catch objException As System.Exception

                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                          "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

            End Try
        Finally
            'リドロー解除
            eshList.Redraw = True
        End Try
    End Sub
#End Region

#Region " eshList_CellDoubleClick: Cell DoubleClickイベント【Sheet】"

    ''' <summary>
    ''' A double-click on either sub-key column opens the lookup dialog, but only when the row's
    ''' function ID carries tag value 2, the same value that LeaveCell and OK treat as the
    ''' customer-code kind. A chosen entry fills both the code and the name.
    ''' </summary>
    Private Sub eshList_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick

        Dim frmLST000 As frmLST000
        Dim stcLstReturn As frmLST000.Lst000_Return     'Returnデータ

        Try

            Dim intCol As Integer = e.Column
            Dim intRow As Integer = e.Row
            Dim intDetailDcid As Integer


            Select Case intCol

                Case LIST_COL_NO.SUBKEY_CD, LIST_COL_NO.SUBKEY_NM


                    ' The function ID's kind comes from the combo's Tag member, not from its
                    ' displayed text. An empty or non-numeric tag goes through UtilNumber.ToInt
                    ' and is matched against 2.
                    intDetailDcid = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.FUNC_ID, intRow), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))

                    'サブキーコード列ダブルクリック時
                    If intDetailDcid = 2 Then

                        ' Using disposes the lookup form after it returns.
                        frmLST000 = New frmLST000

                        Using frmLST000
                            With frmLST000
                                ' The result structure tells whether the user picked an entry
                                ' (blnReturn) and gives the chosen code and name.
                                stcLstReturn = .F_fncShow(3, "", "", "", False)

                                ' If the lookup is cancelled, the row is left as it was and the
                                ' update flag is not touched.
                                If stcLstReturn.blnReturn Then
                                    eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text = stcLstReturn.strCode
                                    eshList(LIST_COL_NO.SUBKEY_NM, intRow).Text = stcLstReturn.strName
                                    F_UpdateFlg = True
                                End If
                            End With
                        End Using

                    End If

            End Select

        Catch objException As System.Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                     "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " eshList_KeyDown: KeyDownイベント(eshList) "
    ''' <summary>
    ''' Pressing Down on the last row, while not editing a cell, adds one empty row. This is how the
    ''' user grows the list past its padded 50 rows.
    ''' </summary>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        Try

            Try

                ' EditState False means no cell editor is open, so Down is a row move and not a
                ' key inside an editor. For example, with 50 rows, pressing Down on index 49 makes
                ' MaxRows 51.
                If e.KeyCode = Keys.Down AndAlso _
                   eshList.EditType = EditType.NormalEdit AndAlso _
                   eshList.EditState = False AndAlso _
                   eshList.ActivePosition.Row = eshList.MaxRows - 1 Then

                    eshList.Redraw = False
                    ' The new row counts as a change even before anything is typed into it.
                    eshList.MaxRows += 1
                    F_UpdateFlg = True
                End If

            Catch objException As System.Exception

                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                          "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

            End Try

        Finally
            eshList.Redraw = True
        End Try
    End Sub
#End Region

#Region " eshList_EnteredCell(再表示変更前保存用): EnteredCellイベント "

    ''' <summary>
    ''' Takes a snapshot of the active cell as it is entered. LeaveCell compares against it to
    ''' decide whether the cell really changed.
    ''' </summary>
    Private Sub eshList_EnteredCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eshList.EnteredCell

        Try

            ' Text and Value are concatenated, so a change to either one is detected. P_fncDisp
            ' takes the same snapshot after it loads the grid.
            P_strNoTmp = eshList.ActiveCell.Text() & eshList.ActiveCell.Value

        Catch objException As System.Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                       "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

#End Region

#Region " eshList_LeaveCell: LeaveCellイベント(区分マスタ) "

    ''' <summary>LeaveCellイベント</summary>
    ''' <remarks>LeaveCellイベント</remarks>
    Private Sub eshList_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell

        Try

            Dim intRow As Integer
            Dim intCol As Integer

            ' Nothing below runs unless the cell's text or value differs from the snapshot, so
            ' just moving across cells neither raises the update flag nor clears sub-key columns.
            If P_strNoTmp <> eshList.ActiveCell.Text & eshList.ActiveCell.Value Then

                intRow = eshList.ActivePosition.Row
                intCol = eshList.ActivePosition.Column

                ' This is read from the row's function ID column whichever column is being left.
                ' It is the kind code: 0 means no sub-key, 1 means a two-byte code, and 2 means a
                ' customer code.
                Dim intSelectValue As Integer = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.FUNC_ID, intRow), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                Dim enuDetailId2 As DETAIL_ID2

                Me.Cursor = Cursors.WaitCursor

                ' Mask editors are only installed on detail value columns whose item setting is
                ' MASK. The branch picks that group's setting from its column number. For example,
                ' column 13 (5 + 2*4) belongs to group 2.
                If TypeOf eshList.ActiveCell.Editor Is MaskEditor Then
                    enuDetailId2 = DETAIL_ID2.MASK
                    ' enuDetailId2 starts as MASK, so a mask cell that matches none of the five
                    ' group columns still keeps a defined setting.
                    If intCol = LIST_COL_NO.DETAIL_VALUE + D_COL Then
                        enuDetailId2 = P_stcItemsMaster.bytDetail1Id2
                    ElseIf intCol = LIST_COL_NO.DETAIL_VALUE + D_COL * 2 Then
                        enuDetailId2 = P_stcItemsMaster.bytDetail2Id2
                    ElseIf intCol = LIST_COL_NO.DETAIL_VALUE + D_COL * 3 Then
                        enuDetailId2 = P_stcItemsMaster.bytDetail3Id2
                    ElseIf intCol = LIST_COL_NO.DETAIL_VALUE + D_COL * 4 Then
                        enuDetailId2 = P_stcItemsMaster.bytDetail4Id2
                    ElseIf intCol = LIST_COL_NO.DETAIL_VALUE + D_COL * 5 Then
                        enuDetailId2 = P_stcItemsMaster.bytDetail5Id2
                    End If

                    'マスクを設定する
                    eshList(intCol, intRow).Value = G_fncSetDetailMask(eshList(intCol, intRow).Value, enuDetailId2)
                    eshList.ActiveCell.Value = G_fncSetDetailMask(eshList.ActiveCell.Value, enuDetailId2)

                End If

                ' Changing the function ID makes the old sub-key invalid, so the code and name are
                ' cleared, and for kind 0 the code becomes "*".
                If intCol = LIST_COL_NO.FUNC_ID Then
                    eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text = ""
                    eshList(LIST_COL_NO.SUBKEY_NM, intRow).Text = ""

                    '品目機能IDが0の場合、サブキーコードにスターを表示
                    If intSelectValue = 0 Then
                        ' "*" is the placeholder code that OK also writes for the no-sub-key kind.
                        eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text = "*"
                    End If

                ElseIf intCol = LIST_COL_NO.SUBKEY_CD Then
                    ' A new code makes the old name stale. For kind 2 the name is filled again
                    ' from the lookup.
                    eshList(LIST_COL_NO.SUBKEY_NM, intRow).Text = ""

                    'サブキーマスタ対象の場合、サブキーコードの入力桁数チェック
                    If intSelectValue = 2 Then

                        'サブキーコードが空の場合、チェックしない
                        If eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text <> "" Then
                            '保持データはサブキーコードのみと決定。
                            eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text = eshList(intCol, intRow).Text.PadLeft(4, "0"c)
                            ' Customer codes are zero padded on the left to 4 characters (for
                            ' example "7" becomes "0007") and then looked up. An unknown code
                            ' empties the code as well, so the row fails the OK check.
                            eshList(LIST_COL_NO.SUBKEY_NM, intRow).Text = G_fncGetMasterName(MASTER_NO.CUST, eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text)

                            ' This handles a code that was not found.
                            If eshList(LIST_COL_NO.SUBKEY_NM, intRow).Text = "" Then
                                eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text = ""
                            End If

                        End If

                        'コード対象の場合、サブキーコードの入力桁数チェック
                    ElseIf intSelectValue = 1 Then
                        ' LenB and LeftB count bytes, so a kind 1 code is cut to two bytes. For
                        ' example, "ABC" becomes "AB". A one-byte code is left as typed, and OK
                        ' later rejects it because its length is not 2.
                        If UtilString.LenB(eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text) > 2 Then
                            eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text = UtilString.LeftB(eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text, 2)
                        End If
                    Else
                        'それ以外の場合、サブキーマスタなしフラグを立てる
                        eshList(LIST_COL_NO.SUBKEY_CD, intRow).Text = "*"
                    End If

                ElseIf intCol = LIST_COL_NO.DETAIL_VALUE + D_COL OrElse _
                       intCol = LIST_COL_NO.DETAIL_VALUE + D_COL * 2 OrElse _
                       intCol = LIST_COL_NO.DETAIL_VALUE + D_COL * 3 OrElse _
                       intCol = LIST_COL_NO.DETAIL_VALUE + D_COL * 4 Then

                    ' Detail groups 1 to 4 each drive the value combo of the next group. Leaving a
                    ' group n value column rebuilds the candidate list of the value column D_COL
                    ' to the right. For example, leaving column 9 rebuilds column 13 and keeps
                    ' that column's current text where it can. Group 5 has no next group, so it is
                    ' not listed.
                    P_fncSetChildCombo(eshList(intCol, intRow), eshList(intCol + D_COL, intRow), eshList(intCol + D_COL, intRow).Text)

                End If

                '"データが更新された
                Me.F_UpdateFlg = True

            End If

        Catch objException As System.Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                       "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' The cursor is reset here because it is set to the wait cursor inside the
            ' changed-cell branch.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region " eshList_ValueChanged: ValueChangedイベント "

    '''<summary>ValueChangedイベント</summary>
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged

        Try

            ' Any value change marks the grid dirty, including changes made by code, such as those
            ' from P_fncSetChildCombo and P_fncDisp. P_fncDisp clears the flag at the end for that
            ' reason.
            Me.F_UpdateFlg = True

        Catch objException As System.Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                       "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try

    End Sub

#End Region

#Region " btnExcelOutput_Click: ボタン Excel出力クリック "
    ''' <summary>
    ''' Exports the grid with readable text in place of combo keys. For each row, the displayed text
    ''' of every combo and value column is copied into its hidden name twin, and the twin takes the
    ''' source column's width and colour. Then the visibility of the two is swapped, the grid is
    ''' exported, and the Finally block swaps it back.
    ''' </summary>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click

        Try
            Dim intDetail As Integer

            Me.Cursor = Cursors.WaitCursor
            eshList.Redraw = False

            '名称 列 制御
            For intDetail = 0 To eshList.MaxRows - 1
                ' The name twins hold plain text copies, so the exported workbook shows the same
                ' captions the user sees in the combos.
                eshList(LIST_COL_NO.FUNC_ID_NM, intDetail).Text = eshList(LIST_COL_NO.FUNC_ID, intDetail).Text
                eshList(LIST_COL_NO.QUANTITY_DC_ID_NM, intDetail).Text = eshList(LIST_COL_NO.QUANTITY_DC_ID, intDetail).Text
                ' Column width and colour are copied on every row pass. The result is the same as
                ' copying them once.
                eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Width = eshList.Columns(LIST_COL_NO.FUNC_ID).Width
                eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID_NM).Width = eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID).Width
                eshList.Columns(LIST_COL_NO.FUNC_ID_NM).BackColor = eshList.Columns(LIST_COL_NO.FUNC_ID).BackColor
                eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID_NM).BackColor = eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID).BackColor
                ' Group n's class twin is column 4+4n and its value twin is column 6+4n. For
                ' example, group 2 copies column 11 into 12 and column 13 into 14.
                For intLoop01 As Integer = 1 To D_COUNT
                    eshList(LIST_COL_NO.DETAIL_DC_ID_NM + intLoop01 * D_COL, intDetail).Text = eshList(LIST_COL_NO.DETAIL_DC_ID + intLoop01 * D_COL, intDetail).Text
                    eshList(LIST_COL_NO.DETAIL_VALUE_NM + intLoop01 * D_COL, intDetail).Text = eshList(LIST_COL_NO.DETAIL_VALUE + intLoop01 * D_COL, intDetail).Text
                    eshList.Columns(LIST_COL_NO.DETAIL_DC_ID_NM + intLoop01 * D_COL).Width = eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + intLoop01 * D_COL).Width
                    eshList.Columns(LIST_COL_NO.DETAIL_VALUE_NM + intLoop01 * D_COL).Width = eshList.Columns(LIST_COL_NO.DETAIL_VALUE + intLoop01 * D_COL).Width
                    eshList.Columns(LIST_COL_NO.DETAIL_DC_ID_NM + intLoop01 * D_COL).BackColor = eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + intLoop01 * D_COL).BackColor
                    eshList.Columns(LIST_COL_NO.DETAIL_VALUE_NM + intLoop01 * D_COL).BackColor = eshList.Columns(LIST_COL_NO.DETAIL_VALUE + intLoop01 * D_COL).BackColor
                Next

            Next

            ' Source columns are hidden and twins are shown, so the export sees each field once,
            ' in its text form.
            eshList.Columns(LIST_COL_NO.FUNC_ID).Hidden = True
            eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID).Hidden = True
            eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID_NM).Hidden = False
            For intLoop01 As Integer = 1 To D_COUNT
                eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + intLoop01 * D_COL).Hidden = True
                eshList.Columns(LIST_COL_NO.DETAIL_DC_ID_NM + intLoop01 * D_COL).Hidden = False
                eshList.Columns(LIST_COL_NO.DETAIL_VALUE + intLoop01 * D_COL).Hidden = True
                eshList.Columns(LIST_COL_NO.DETAIL_VALUE_NM + intLoop01 * D_COL).Hidden = False
            Next
            ' Drawing is turned back on before the export, so the swapped layout is painted while
            ' the export runs.
            eshList.Redraw = True

            '**********************************************************************************
            'EXCEL設定
            '**********************************************************************************

            'ファイル名を設定する
            '保存先のフォルダ作成に必要な項目、マスタを設定毎に格納

            Try
                ' The inner Finally runs even when the export fails, so the grid always returns to
                ' its editing layout.
                G_fncExcelOutput(eshList, P_fncGetMasterExcelName)

                '************************************************************************************
            Finally

                '名称 列 制御
                eshList.Redraw = False
                ' Restores the layout set up by P_fncSheetFormat. Detail groups with an empty
                ' title are not re-hidden here.
                eshList.Columns(LIST_COL_NO.FUNC_ID).Hidden = False
                eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Hidden = True
                eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID).Hidden = False
                eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID_NM).Hidden = True
                For intLoop01 As Integer = 1 To D_COUNT
                    eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + intLoop01 * D_COL).Hidden = False
                    eshList.Columns(LIST_COL_NO.DETAIL_DC_ID_NM + intLoop01 * D_COL).Hidden = True
                    eshList.Columns(LIST_COL_NO.DETAIL_VALUE + intLoop01 * D_COL).Hidden = False
                    eshList.Columns(LIST_COL_NO.DETAIL_VALUE_NM + intLoop01 * D_COL).Hidden = True
                Next
            End Try

        Catch objException As System.Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                         "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            'リドロー解除
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region " btnDisplay_Click: ボタン 再表示クリック "
    ''' <summary>
    ''' Discards the edits and reloads the grid from P_stcPriceMaster. Until OK succeeds, that field
    ''' still holds the rows the caller passed in, so this returns the grid to its opening state.
    ''' </summary>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            Try
                ' The confirmation appears only when something has changed. Answering No leaves
                ' the grid as it is.
                If F_UpdateFlg Then
                    If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                                        My.Application.Info.Title) = MsgBoxResult.No Then
                        GoTo Exit_Sub
                    End If
                End If

                GoTo End_Sub

Exit_Sub:
                Exit Sub

End_Sub:
                ' Exit_Sub leaves through the Finally block, which resets the cursor and redraw
                ' whether or not the reload happened.
                Me.Cursor = Cursors.WaitCursor
                eshList.Redraw = False
                ' P_fncDisp clears the update flag and the snapshot again, so the reloaded grid
                ' starts clean.
                P_fncDisp()
            Catch objException As System.Exception

                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                           "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

            End Try

        Finally

            ' Redraw and the cursor are restored in the Finally block, even if P_fncDisp throws.
            eshList.Redraw = True
            Me.Cursor = Cursors.Default

        End Try
    End Sub
#End Region

#Region " btnOk_Click: ボタン Ｏ　Ｋクリック "
    ''' <summary>
    ''' Saves the grid back to the caller in three passes. First, each non-blank row is validated
    ''' and normalised. Second, every pair of rows is checked for a duplicate key. Third, the
    ''' PriceMaster array is rebuilt. Any failure moves the cursor to the offending cell and
    ''' returns, leaving the dialog open and nothing saved. A row counts only when its function ID
    ''' text is non-empty.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim intCntQuantityCd As Integer
        Dim intCntDetailCd As Integer

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Clears the sort string so the grid row order is the one that is validated and saved.
            Me.eshList.ClearSortString()

            Dim stcPriceMaster() As PriceMaster

            G_fncSetStatusLabel("")

            Dim blnModify As Boolean
            blnModify = False

            eshList.Redraw = False

            '必須入力のチェック
            For intLoop01 As Integer = 0 To eshList.MaxRows - 1

                ' Blank rows are ignored entirely. They are also skipped by the duplicate pass and
                ' the build pass.
                If eshList(LIST_COL_NO.FUNC_ID, intLoop01).Text <> "" Then
                    Dim intSitenKeyKbn As Integer       '得意先、コード、なし区分
                    Dim strFuncName As String           '機能ID名称

                    ' Same kind code as in LeaveCell: 2 is a customer code, 1 is a two-byte code,
                    ' and anything else means no sub-key.
                    intSitenKeyKbn = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.FUNC_ID, intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                    'SetChildComboの中でReadOnlyをセットし、ValueChangedが発生しアクティブ列の変更を行っている為、移動
                    For intLoop02 As Integer = 0 To eshList.MaxColumns - 1

                        ' Only visible columns are checked for required input, so hidden name
                        ' twins and unused detail groups can stay empty.
                        If Not eshList.Columns(intLoop02).Hidden = True Then
                            ' G_fncSheetNeedCheck gets the column header text along with the cell.
                            ' The first failing cell becomes the active cell and the save stops.
                            If G_fncSheetNeedCheck(eshList, eshList(intLoop02, intLoop01), eshList.ColumnHeaders(intLoop02, 0).Value) = False Then
                                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intLoop02, intLoop01)
                                Exit Sub
                            End If
                        End If


                    Next

                    ' This validates the sub-key against its kind.
                    If intSitenKeyKbn = 2 Then

                        ' A customer code must be exactly 4 bytes. LeaveCell pads entries such as
                        ' "7" to "0007", but a code longer than 4, such as "12345", fails here.
                        If UtilString.LenB(eshList(LIST_COL_NO.SUBKEY_CD, intLoop01).Text) <> 4 Then
                            eshList.Redraw = True
                            strFuncName = eshList.ColumnHeaders(LIST_COL_NO.SUBKEY_CD, 0).Value & "が誤っています。"
                            Call G_fncMsgBox(strFuncName, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SUBKEY_CD, intLoop01)
                            eshList.Focus()
                            Exit Sub
                        Else
                            ' The name is looked up again at save time, so a customer that has
                            ' since become unknown blocks the save.
                            eshList(LIST_COL_NO.SUBKEY_NM, intLoop01).Text = G_fncGetMasterName(MASTER_NO.CUST, eshList(LIST_COL_NO.SUBKEY_CD, intLoop01).Text)

                            If eshList(LIST_COL_NO.SUBKEY_NM, intLoop01).Text = "" Then
                                eshList.Redraw = True
                                strFuncName = eshList.ColumnHeaders(LIST_COL_NO.SUBKEY_CD, 0).Value & "が誤っています。" & ControlChars.CrLf & _
                                                             "存在しない得意先コードです。"
                                Call G_fncMsgBox(strFuncName, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SUBKEY_CD, intLoop01)
                                eshList.Focus()
                                Exit Sub
                            End If
                        End If

                    ElseIf intSitenKeyKbn = 1 Then

                        ' A kind 1 code must be exactly 2 bytes. LeaveCell truncates longer input,
                        ' so this mainly catches empty or one-byte codes.
                        If UtilString.LenB(eshList(LIST_COL_NO.SUBKEY_CD, intLoop01).Text) <> 2 Then
                            eshList.Redraw = True
                            strFuncName = eshList.ColumnHeaders(LIST_COL_NO.SUBKEY_CD, 0).Value & "が誤っています。"
                            Call G_fncMsgBox(strFuncName, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.SUBKEY_CD, intLoop01)
                            eshList.Focus()
                            Exit Sub
                        End If

                    Else
                        '「なし」の場合
                        '*埋め処理
                        eshList(LIST_COL_NO.SUBKEY_CD, intLoop01).Text = "*"
                    End If
                    ' Quantity class 0 means the quantity value is not used, so it is forced to 0.
                    ' Any other class requires a non-zero quantity.
                    intCntQuantityCd = 0
                    ' The class is the Tag of the quantity class combo.
                    intCntQuantityCd = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.QUANTITY_DC_ID, intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))

                    '数量の入力桁数チェック
                    If intCntQuantityCd = 0 Then
                        ' blnModify makes the discard prompt appear at most once per save. After
                        ' one Yes, later rows with class 0 have their values cleared without
                        ' asking.
                        If Not blnModify AndAlso UtilNumber.ToLong(eshList(LIST_COL_NO.QUANTITY_VALUE, intLoop01).Value) <> 0 Then
                            '"再表示実行時のデータを残しておく
                            eshList.Redraw = True
                            If G_fncMsgBox("条件区分が「" & eshList(LIST_COL_NO.QUANTITY_DC_ID, intLoop01).Text & _
                                                    "」の場合、条件値は0または空白で登録します。よろしいですか？", _
                                                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) _
                               = MsgBoxResult.No Then

                                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.QUANTITY_VALUE, intLoop01)
                                eshList.Focus()

                                Exit Sub
                            Else
                                eshList.Redraw = False
                                blnModify = True
                            End If
                        End If

                        ' This is always written for class 0, so a stored quantity is 0 whether or
                        ' not the prompt was shown.
                        eshList(LIST_COL_NO.QUANTITY_VALUE, intLoop01).Value = 0

                    Else
                        ' P_fncGetDetailValue returns "" for a numeric 0 or an empty cell, so a
                        ' quantity of 0 counts as missing for a non-zero class.
                        If Me.P_fncGetDetailValue(LIST_COL_NO.QUANTITY_VALUE, intLoop01) = "" Then
                            eshList.Redraw = True
                            strFuncName = eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_VALUE, 0).Value & "を入力してください。"
                            Call G_fncMsgBox(strFuncName, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.QUANTITY_VALUE, intLoop01)
                            eshList.Focus()
                            Exit Sub
                        End If
                    End If

                    '明細コードの入力項目数チェック
                    For intLoop02 As Integer = 1 To D_COUNT

                        '表示の場合
                        If Not eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + (intLoop02 * D_COL)).Hidden = True Then

                            ' Only detail groups that are visible are checked. Groups with an
                            ' empty title were hidden during setup and are skipped.
                            intCntDetailCd = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_DC_ID + (intLoop02 * D_COL), intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))

                            '項目数が0なら
                            If intCntDetailCd = 0 Then
                                ' Uses the same once-only prompt as the quantity. A class of 0
                                ' means the detail value is discarded.
                                If Not blnModify AndAlso eshList(LIST_COL_NO.DETAIL_VALUE + (intLoop02 * D_COL), intLoop01).Text <> "" Then
                                    '"再表示実行時のデータを残しておく
                                    eshList.Redraw = True
                                    If G_fncMsgBox("条件区分が「" & eshList(LIST_COL_NO.DETAIL_DC_ID + (intLoop02 * D_COL), intLoop01).Text & _
                                                            "」の場合、条件値は0または空白で登録します。よろしいですか？", _
                                                            MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) _
                                       = MsgBoxResult.No Then

                                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position((LIST_COL_NO.DETAIL_VALUE + (intLoop02 * D_COL)), intLoop01)
                                        eshList.Focus()

                                        Exit Sub
                                    Else
                                        eshList.Redraw = False
                                        blnModify = True
                                    End If
                                End If

                                ' The value is cleared as text, so a class 0 detail is stored as
                                ' an empty string.
                                eshList(LIST_COL_NO.DETAIL_VALUE + (intLoop02 * D_COL), intLoop01).Text = ""
                            Else
                                ' For a numeric value editor, 0 counts as missing. For other
                                ' editors, only empty text counts as missing.
                                If Me.P_fncGetDetailValue((LIST_COL_NO.DETAIL_VALUE + (intLoop02 * D_COL)), intLoop01) = "" Then
                                    eshList.Redraw = True
                                    strFuncName = eshList.ColumnHeaders((LIST_COL_NO.DETAIL_VALUE + (intLoop02 * D_COL)), 0).Value & "を入力してください。"
                                    Call G_fncMsgBox(strFuncName, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position((LIST_COL_NO.DETAIL_VALUE + (intLoop02 * D_COL)), intLoop01)
                                    eshList.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If

                    Next
                End If

            Next

            '"機能ID、得意先が同一のレコードに条件が重複する明細があってはいけない"
            For intLoop01 As Integer = 0 To eshList.MaxRows - 1

                ' Every pair of used rows is compared once, the earlier row against each later
                ' one. A pair fails if the function ID text, sub-key text, quantity (as Long) and
                ' all five detail value texts all match. Prices, memo and condition classes are
                ' not part of the key.
                If eshList(LIST_COL_NO.FUNC_ID, intLoop01).Text <> "" Then
                    ' An empty detail value matches another empty one, so two rows that differ
                    ' only in price count as duplicates.
                    For intLoop02 As Integer = intLoop01 + 1 To eshList.MaxRows - 1

                        '品目機能、サブキーコード、数量条件値が同一の場合はエラー
                        If eshList(LIST_COL_NO.FUNC_ID, intLoop01).Text = eshList(LIST_COL_NO.FUNC_ID, intLoop02).Text AndAlso _
                           eshList(LIST_COL_NO.SUBKEY_CD, intLoop01).Text = eshList(LIST_COL_NO.SUBKEY_CD, intLoop02).Text AndAlso _
                           UtilNumber.ToLong(eshList(LIST_COL_NO.QUANTITY_VALUE, intLoop01).Value) = UtilNumber.ToLong(eshList(LIST_COL_NO.QUANTITY_VALUE, intLoop02).Value) AndAlso _
                           eshList(LIST_COL_NO.DETAIL_VALUE + (1 * D_COL), intLoop01).Text = eshList(LIST_COL_NO.DETAIL_VALUE + (1 * D_COL), intLoop02).Text AndAlso _
                           eshList(LIST_COL_NO.DETAIL_VALUE + (2 * D_COL), intLoop01).Text = eshList(LIST_COL_NO.DETAIL_VALUE + (2 * D_COL), intLoop02).Text AndAlso _
                           eshList(LIST_COL_NO.DETAIL_VALUE + (3 * D_COL), intLoop01).Text = eshList(LIST_COL_NO.DETAIL_VALUE + (3 * D_COL), intLoop02).Text AndAlso _
                           eshList(LIST_COL_NO.DETAIL_VALUE + (4 * D_COL), intLoop01).Text = eshList(LIST_COL_NO.DETAIL_VALUE + (4 * D_COL), intLoop02).Text AndAlso _
                           eshList(LIST_COL_NO.DETAIL_VALUE + (5 * D_COL), intLoop01).Text = eshList(LIST_COL_NO.DETAIL_VALUE + (5 * D_COL), intLoop02).Text Then
                            eshList.Redraw = True
                            G_fncMsgBox(eshList.ColumnHeaders(0, 0).Value & "、" & eshList.ColumnHeaders(LIST_COL_NO.SUBKEY_CD, 0).Value & "、条件値が重複している為、" & _
                                        "登録できません。" & ControlChars.CrLf & _
                                        "（" & intLoop01 + 1 & "行目" & "と" & intLoop02 + 1 & "行目" & "）", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, intLoop02)
                            eshList.Focus()
                            Exit Sub
                        End If
                    Next
                End If
            Next

            ' From here on every row is valid, so drawing is turned back on before the array is
            ' built.
            eshList.Redraw = True

            '品目価格マスタの取得(シートから)

            'Null(0レコード)で初期化
            stcPriceMaster = Nothing


            ' Rows are appended in grid order. If no row has a function ID, stcPriceMaster stays
            ' Nothing, and Nothing is what is returned to the caller.
            For intLoop01 As Integer = 0 To eshList.MaxRows - 1

                If eshList(LIST_COL_NO.FUNC_ID, intLoop01).Text <> "" Then

                    'チェック後、配列追加なしの再定義
                    If stcPriceMaster Is Nothing Then
                        ' The first used row creates a one-element array.
                        ReDim stcPriceMaster(0)
                    Else
                        ' Each later row grows the array by one and keeps the earlier elements.
                        ' For example, a Length of 3 becomes indices 0 to 3.
                        ReDim Preserve stcPriceMaster(stcPriceMaster.Length)
                    End If

                    ' The new last element is filled in. Detail values go through
                    ' P_fncGetDetailValue, so numeric values are stored zero-padded to 30
                    ' characters and a zero is stored as "".
                    With stcPriceMaster(stcPriceMaster.Length - 1)

                        '品目機能ID
                        .intFuncId = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.FUNC_ID, intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                        'サブキーコード
                        stcPriceMaster(stcPriceMaster.Length - 1).strSubkeyCd = eshList(LIST_COL_NO.SUBKEY_CD, intLoop01).Text
                        'サブキー名称
                        stcPriceMaster(stcPriceMaster.Length - 1).strSubkeyNm = eshList(LIST_COL_NO.SUBKEY_NM, intLoop01).Text
                        '数量条件値
                        stcPriceMaster(stcPriceMaster.Length - 1).lngQuantityValue = UtilNumber.ToLong(eshList(LIST_COL_NO.QUANTITY_VALUE, intLoop01).Value)
                        '明細条件値（１）
                        stcPriceMaster(stcPriceMaster.Length - 1).strDetail1Value = Me.P_fncGetDetailValue(LIST_COL_NO.DETAIL_VALUE + (1 * D_COL), intLoop01)
                        '明細条件値（２）
                        stcPriceMaster(stcPriceMaster.Length - 1).strDetail2Value = Me.P_fncGetDetailValue(LIST_COL_NO.DETAIL_VALUE + (2 * D_COL), intLoop01)
                        '明細条件値（３）
                        stcPriceMaster(stcPriceMaster.Length - 1).strDetail3Value = Me.P_fncGetDetailValue(LIST_COL_NO.DETAIL_VALUE + (3 * D_COL), intLoop01)
                        '明細条件値（４）
                        stcPriceMaster(stcPriceMaster.Length - 1).strDetail4Value = Me.P_fncGetDetailValue(LIST_COL_NO.DETAIL_VALUE + (4 * D_COL), intLoop01)
                        '明細条件値（５）
                        stcPriceMaster(stcPriceMaster.Length - 1).strDetail5Value = Me.P_fncGetDetailValue(LIST_COL_NO.DETAIL_VALUE + (5 * D_COL), intLoop01)

                        '数量条件区分
                        stcPriceMaster(stcPriceMaster.Length - 1).intQuantityDcId = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.QUANTITY_DC_ID, intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                        '明細条件（１）
                        stcPriceMaster(stcPriceMaster.Length - 1).intDetail1DcId = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_DC_ID + (1 * D_COL), intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                        '明細条件（２）
                        stcPriceMaster(stcPriceMaster.Length - 1).intDetail2DcId = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_DC_ID + (2 * D_COL), intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                        '明細条件（３）
                        stcPriceMaster(stcPriceMaster.Length - 1).intDetail3DcId = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_DC_ID + (3 * D_COL), intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                        '明細条件（４）
                        stcPriceMaster(stcPriceMaster.Length - 1).intDetail4DcId = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_DC_ID + (4 * D_COL), intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                        '明細条件（５）
                        stcPriceMaster(stcPriceMaster.Length - 1).intDetail5DcId = UtilNumber.ToInt(G_fncGetSupComboValue(eshList(LIST_COL_NO.DETAIL_DC_ID + (5 * D_COL), intLoop01), GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag))
                        '売価単価
                        stcPriceMaster(stcPriceMaster.Length - 1).dblPrice1 = UtilNumber.ToDouble(eshList(LIST_COL_NO.PRICE1, intLoop01).Value)
                        '原価単価
                        stcPriceMaster(stcPriceMaster.Length - 1).dblPrice2 = UtilNumber.ToDouble(eshList(LIST_COL_NO.PRICE2, intLoop01).Value)
                        '備考
                        stcPriceMaster(stcPriceMaster.Length - 1).strMemo = eshList(LIST_COL_NO.MEMO, intLoop01).Text

                    End With
                End If
            Next

            ' The caller's array is replaced only here. Any earlier return from this method leaves
            ' the original array in place.
            Me.P_stcPriceMaster = stcPriceMaster
            ' Marks the dialog as confirmed. F_fncShow returns this flag.
            Me.P_blnReturn = True

            '保持していた更新フラグをリセット
            Me.F_UpdateFlg = False

            ' Because the flag was cleared just before this, FormClosing does not ask for
            ' confirmation.
            Me.Close()

        Catch objException As System.Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                      "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub
#End Region

#Region " btnClose_Click: ボタン 閉じるクリック "
    ''' <summary>
    ''' Closing through this button goes through FormClosing, which asks before discarding unsaved
    ''' edits.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try

            Me.Close()

        Catch objException As System.Exception

            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                      "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub
#End Region

#Region " F_fncShow: 指定された情報を表示する "

    ''' <summary>
    ''' Shows the editor as a modal dialog. It returns True only when OK completed. On return,
    ''' stcPriceMaster holds the rebuilt rows, which may be Nothing if every row was blank. If the
    ''' dialog was cancelled, it holds the array that was passed in.
    ''' </summary>
    Friend Function F_fncShow( _
                         ByRef stcPriceMaster() As PriceMaster, _
                         ByRef stcItemsMaster As ItemsMaster) As Boolean

        Try

            ' Resets the result flag so that only a successful OK during this call makes the
            ' method return True.
            Me.P_blnReturn = False
            ' Both fields must be set before ShowDialog, because Load reads them to build and fill
            ' the grid.
            Me.P_stcPriceMaster = stcPriceMaster
            Me.P_stcItemsMaster = stcItemsMaster

            ' This blocks until the form closes. The OK, Close and window close paths all end
            ' here.
            Me.ShowDialog()

        Catch objException As System.Exception

            Throw

        Finally

            '"Return値の設定
            stcPriceMaster = Me.P_stcPriceMaster

            ' The Finally block writes back the array and the result even if ShowDialog throws.
            ' The Throw above then still passes the exception to the caller.
            F_fncShow = Me.P_blnReturn

        End Try

    End Function

#End Region

#Region " P_fncSheetFormat: 初期フォーム設定 "

    ''' <summary>
    '''  初期フォーム設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Function P_fncSheetFormat() As Boolean

        Try

            ';値候補コンボ作成
            Dim enuDetailId2() As DETAIL_ID2
            Dim strDCPcd() As String
            Dim strDetailTitle() As String
            '"ショートカット設定
            Dim intShortCut() As Integer = {12}
            ' The Enter key is mapped to the grid's shortcut action 12.
            eshList.ShortCuts.Add(Keys.Enter, intShortCut)
            eshList.AllowClipboard = True
            ' 30 columns cover the indices 0 to 29 used by LIST_COL_NO.
            eshList.MaxColumns = 30
            ' The grid starts with 50 rows. P_fncDisp pads to the same minimum.
            eshList.MaxRows = 50
            eshList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            eshList.ForeColor = Color.Black
            eshList.DisabledForeColor = Color.Black 'かざり、非編集文字色
            eshList.AutoSort = True '自動ソート
            eshList.HighlightEditText = True '選択状態
            eshList.RowHeaders.Visible = True
            eshList.ColumnHeaders.AllowResize = True
            eshList.RowHeaders.HighLight = True
            eshList.RowHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            ' The three five-element arrays hold the per-group settings. Group n reads index n -
            ' 1.
            strDetailTitle = {P_stcItemsMaster.strDetail1Title, P_stcItemsMaster.strDetail2Title, _
                              P_stcItemsMaster.strDetail3Title, P_stcItemsMaster.strDetail4Title, _
                              P_stcItemsMaster.strDetail5Title}
            enuDetailId2 = New DETAIL_ID2() {P_stcItemsMaster.bytDetail1Id2, P_stcItemsMaster.bytDetail2Id2, _
                                             P_stcItemsMaster.bytDetail3Id2, P_stcItemsMaster.bytDetail4Id2, _
                                             P_stcItemsMaster.bytDetail5Id2}

            ' These codes select the candidate list of each detail value combo.
            strDCPcd = {P_stcItemsMaster.strDetail1Pcd, P_stcItemsMaster.strDetail2Pcd, _
                        P_stcItemsMaster.strDetail3Pcd, P_stcItemsMaster.strDetail4Pcd, _
                        P_stcItemsMaster.strDetail5Pcd}
            eshList.ColumnHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

            eshList.ColumnHeaders(LIST_COL_NO.FUNC_ID, 0).Value = "機能ＩＤ"
            eshList.ColumnHeaders(LIST_COL_NO.FUNC_ID_NM, 0).Value = "機能ＩＤ"
            eshList.ColumnHeaders(LIST_COL_NO.SUBKEY_CD, 0).Value = "ｻﾌﾞｷｰｺｰﾄﾞ"
            eshList.ColumnHeaders(LIST_COL_NO.SUBKEY_NM, 0).Value = "ｻﾌﾞｷｰ名称"
            eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_DC_ID, 0).Value = "数量条件区分"
            eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_DC_ID_NM, 0).Value = "数量条件区分"
            ' The quantity header ends with the item's own quantity title.
            eshList.ColumnHeaders(LIST_COL_NO.QUANTITY_VALUE, 0).Value = "数量条件値" & "-" & P_stcItemsMaster.strQuantityTitle

            ' For group n, both the class column and its name twin get the header "条件区分n", and
            ' both value columns get "条件値n-" followed by the item's title for group n.
            For intLoop01 As Integer = 1 To D_COUNT
                eshList.ColumnHeaders(LIST_COL_NO.DETAIL_DC_ID + (intLoop01 * D_COL), 0).Value = "条件区分" & intLoop01.ToString
                eshList.ColumnHeaders(LIST_COL_NO.DETAIL_DC_ID_NM + (intLoop01 * D_COL), 0).Value = "条件区分" & intLoop01.ToString
                eshList.ColumnHeaders(LIST_COL_NO.DETAIL_VALUE + (intLoop01 * D_COL), 0).Value = "条件値" & intLoop01.ToString & "-" & strDetailTitle(intLoop01 - 1)
                eshList.ColumnHeaders(LIST_COL_NO.DETAIL_VALUE_NM + (intLoop01 * D_COL), 0).Value = "条件値" & intLoop01.ToString & "-" & strDetailTitle(intLoop01 - 1)
            Next

            eshList.ColumnHeaders(LIST_COL_NO.PRICE1, 0).Value = "売価単価"
            eshList.ColumnHeaders(LIST_COL_NO.PRICE2, 0).Value = "原価単価"
            eshList.ColumnHeaders(LIST_COL_NO.MEMO, 0).Value = "備考"

            '"必須項目色設定
            eshList.Columns(LIST_COL_NO.FUNC_ID).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.SUBKEY_CD).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID).BackColor = G_stcUserInfo.objSheetNeedColor

            ' Only groups with a title get the required-field colour on their class column.
            For intLoop01 As Integer = 1 To D_COUNT
                If strDetailTitle(intLoop01 - 1) <> "" Then
                    eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + (intLoop01 * D_COL)).BackColor = G_stcUserInfo.objSheetNeedColor
                End If
            Next

            '"列の幅指定
            eshList.Columns(LIST_COL_NO.FUNC_ID).Width = 90
            eshList.Columns(LIST_COL_NO.SUBKEY_CD).Width = 70
            eshList.Columns(LIST_COL_NO.SUBKEY_NM).Width = 200
            eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID).Width = 80
            eshList.Columns(LIST_COL_NO.QUANTITY_VALUE).Width = 200

            For intLoop01 As Integer = 1 To D_COUNT
                eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + (intLoop01 * D_COL)).Width = 80
                eshList.Columns(LIST_COL_NO.DETAIL_VALUE + (intLoop01 * D_COL)).Width = 200
            Next

            eshList.Columns(LIST_COL_NO.PRICE1).Width = 100
            eshList.Columns(LIST_COL_NO.PRICE2).Width = 100
            eshList.Columns(LIST_COL_NO.MEMO).Width = 300

            ' Name twins stay hidden while editing. Only the Excel export shows them.
            eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Hidden = True
            eshList.Columns(LIST_COL_NO.QUANTITY_DC_ID_NM).Hidden = True

            ' A group with an empty title is hidden entirely. OK skips validation for it, and the
            ' export restores it as visible.
            For intLoop01 As Integer = 1 To D_COUNT
                eshList.Columns(LIST_COL_NO.DETAIL_DC_ID_NM + (intLoop01 * D_COL)).Hidden = True
                eshList.Columns(LIST_COL_NO.DETAIL_VALUE_NM + (intLoop01 * D_COL)).Hidden = True
                If strDetailTitle(intLoop01 - 1) = "" Then
                    eshList.Columns(LIST_COL_NO.DETAIL_DC_ID + (intLoop01 * D_COL)).Hidden = True
                    eshList.Columns(LIST_COL_NO.DETAIL_VALUE + (intLoop01 * D_COL)).Hidden = True
                End If
            Next


            '0.品目機能ID
            G_fncSetSuperiorComboEditor(eshList, _
                                        0, 4, _
                                        "BMT024.FUNC_ID", False, ImeMode.Disable, True)

            '2.サブキーコード:テキストボックス
            G_fncSetTextEditor(eshList, _
                               2, 10, ImeMode.Disable, False)

            '3.サブキー名称:ラベル 
            G_fncSetLabelEditor(eshList, _
                                3)


            '4.数量条件区分
            G_fncSetSuperiorComboEditor(eshList, _
                                        4, 4, _
                                        "BMT024.DC_ID", False, ImeMode.Disable, True)


            '6.数量条件値
            G_fncSetNumberEditor(eshList, _
                                 6, 12, 0, 0D, 999999999999D)

            ' Each group's class column gets a combo filled from the same list as the quantity
            ' class. The editor for the value column depends on that group's setting: a number
            ' editor, an editable combo, a list-only combo, a mask editor, or a plain text box.
            For intLoop01 As Integer = 1 To D_COUNT

                '条件区分ID
                G_fncSetSuperiorComboEditor(eshList, _
                                            intLoop01 * D_COL + LIST_COL_NO.DETAIL_DC_ID, 4, _
                                            "BMT024.DC_ID", False, ImeMode.Disable, True)

                Dim intLength As Integer
                Dim strNine As String
                Dim decMax, decMin As Decimal

                ' For NUMBER, the length is 12 and the range is plus or minus twelve nines.
                If enuDetailId2(intLoop01 - 1) = DETAIL_ID2.NUMBER Then
                    If True Then
                        intLength = 12
                    Else
                        intLength = 30
                    End If

                    If True Then
                        ' "9".PadLeft(12, "9"c) gives twelve 9s, so decMax is 999999999999.
                        decMax = CType("9".PadLeft(intLength, "9"c), Decimal)
                    Else
                        strNine = "9".PadLeft(0, "9"c)
                        decMax = CType(("9." & strNine).PadLeft(intLength, "9"c), Decimal)
                    End If

                    ' The minimum is the negative of the maximum, so negative detail numbers are
                    ' allowed.
                    decMin = decMax * (-1)

                    G_fncSetNumberEditor(eshList, _
                                         intLoop01 * D_COL + LIST_COL_NO.DETAIL_VALUE, intLength, 0, decMin, decMax)
                ElseIf enuDetailId2(intLoop01 - 1) = DETAIL_ID2.COMBO Then
                    ' The editable flag is True, so the user can type values that are not in the
                    ' candidate list.
                    G_fncSetSuperiorComboEditor(eshList, _
                                                intLoop01 * D_COL + LIST_COL_NO.DETAIL_VALUE, 23, _
                                                strDCPcd(intLoop01 - 1), _
                                                True, ImeMode.Hiragana, True)
                ElseIf enuDetailId2(intLoop01 - 1) = DETAIL_ID2.COMBO_LIST Then
                    ' Same as the combo case, except the flag is False, so only listed candidates
                    ' can be chosen.
                    G_fncSetSuperiorComboEditor(eshList, _
                                                intLoop01 * D_COL + LIST_COL_NO.DETAIL_VALUE, 23, _
                                                strDCPcd(intLoop01 - 1), _
                                                False, ImeMode.Hiragana, True)
                ElseIf enuDetailId2(intLoop01 - 1) = DETAIL_ID2.MASK Then
                    ' LeaveCell recognises these columns by their MaskEditor type and reformats
                    ' their values.
                    G_fncSetMaskEditor(eshList, _
                                       intLoop01 * D_COL + LIST_COL_NO.DETAIL_VALUE, _
                                       "\(\D{2}\C/\D{2}\C\)×\D{3}台")
                Else
                    ' Any other setting falls back to free text of up to 30 characters.
                    G_fncSetTextEditor(eshList, _
                                       intLoop01 * D_COL + LIST_COL_NO.DETAIL_VALUE, 30, ImeMode.Hiragana, False)
                End If
            Next

            '27.売価単価
            G_fncSetNumberEditor(eshList, _
                                       27, 13, 3, -999999999.999D, 999999999.999D)
            '28.原価単価
            G_fncSetNumberEditor(eshList, _
                                       28, 13, 3, -999999999.999D, 999999999.999D)
            '29.備考テキストボックス
            G_fncSetTextEditor(eshList, _
                               29, 100, ImeMode.Hiragana, False)

            ' Hair-line borders are applied to every cell of the grid in the configured line
            ' colour.
            eshList.SetBorder(New Range("*:*"), _
                                  New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Hair), _
                                  GrapeCity.Win.ElTabelle.Borders.All)

        Catch objException As Exception

            Throw

        End Try

    End Function

#End Region

#Region " P_fncDispGrid: 初期グリッド情報を表示する "

    ''' <summary>
    ''' Fills the grid from P_stcPriceMaster, with one row per element. It then sorts the rows by
    ''' key, pads the grid to at least 50 rows, puts the cursor on the first cell and clears the
    ''' dirty state. It is called on load and on redisplay.
    ''' </summary>
    Private Function P_fncDisp() As Boolean


        Try

            ' Drops every existing row, so a redisplay does not leave edited rows behind.
            eshList.MaxRows = 0

            ' When the array is Nothing, the grid ends up as 50 empty rows.
            If Me.P_stcPriceMaster IsNot Nothing Then

                Dim intRowIndex As Integer

                intRowIndex = 0

                ' Rows are created up front, so intRowIndex can write straight into rows 0 to
                ' Length - 1.
                eshList.MaxRows = Me.P_stcPriceMaster.Length

                For Each stcPriceMaster As PriceMaster In Me.P_stcPriceMaster

                    Dim aintDcId() As Integer
                    Dim astrValue() As String

                    ' The five detail classes and values are packed into arrays, so the group loop
                    ' can reach group n at index n - 1.
                    aintDcId = New Integer() {stcPriceMaster.intDetail1DcId, stcPriceMaster.intDetail2DcId, _
                                              stcPriceMaster.intDetail3DcId, stcPriceMaster.intDetail4DcId, _
                                              stcPriceMaster.intDetail5DcId}

                    astrValue = New String() {stcPriceMaster.strDetail1Value, stcPriceMaster.strDetail2Value, _
                                              stcPriceMaster.strDetail3Value, stcPriceMaster.strDetail4Value, _
                                              stcPriceMaster.strDetail5Value}

                    ' Combos are set through their Tag, the same member that OK reads back, so a
                    ' value survives a round trip through the grid.
                    G_fncSetSupComboValue(eshList(LIST_COL_NO.FUNC_ID, intRowIndex), stcPriceMaster.intFuncId.ToString, GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag)

                    eshList(LIST_COL_NO.SUBKEY_CD, intRowIndex).Text = stcPriceMaster.strSubkeyCd
                    eshList(LIST_COL_NO.SUBKEY_NM, intRowIndex).Text = stcPriceMaster.strSubkeyNm

                    G_fncSetSupComboValue(eshList(LIST_COL_NO.QUANTITY_DC_ID, intRowIndex), stcPriceMaster.intQuantityDcId.ToString, GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag)
                    eshList(LIST_COL_NO.QUANTITY_VALUE, intRowIndex).Value = stcPriceMaster.lngQuantityValue

                    ' Each group's class combo and value text are written into columns 7+4n and
                    ' 9+4n.
                    For intLoop01 As Integer = 1 To D_COUNT

                        G_fncSetSupComboValue(eshList(LIST_COL_NO.DETAIL_DC_ID + (intLoop01 * D_COL), intRowIndex), aintDcId(intLoop01 - 1).ToString, GrapeCity.Win.ElTabelle.Editors.TargetMember.Tag)
                        eshList(LIST_COL_NO.DETAIL_VALUE + (intLoop01 * D_COL), intRowIndex).Text = astrValue(intLoop01 - 1)

                    Next

                    ' Prices and memo are written straight into their columns.
                    eshList(LIST_COL_NO.PRICE1, intRowIndex).Value = stcPriceMaster.dblPrice1
                    eshList(LIST_COL_NO.PRICE2, intRowIndex).Value = stcPriceMaster.dblPrice2
                    eshList(LIST_COL_NO.MEMO, intRowIndex).Text = stcPriceMaster.strMemo


                    '値候補コンボのセット処理
                    For intLoop01 As Integer = 1 To D_COUNT - 1
                        ' Runs for n = 1 to 4. Group n's value becomes the parent of group n+1's
                        ' value combo, and astrValue(n) is group n+1's stored value, so the child
                        ' combo is rebuilt and then set back to its saved text. This matches what
                        ' LeaveCell does after an edit.
                        P_fncSetChildCombo(eshList(LIST_COL_NO.DETAIL_VALUE + (intLoop01 * D_COL), intRowIndex), eshList(LIST_COL_NO.DETAIL_VALUE + ((intLoop01 + 1) * D_COL), intRowIndex), astrValue(intLoop01))
                    Next

                    '挿入時、操作性向上のため追加
                    '機能ID、数量条件区分、条件1～条件5、サブキーコード名称
                    '機能ID名称、数量条件区分名称
                    eshList(LIST_COL_NO.FUNC_ID_NM, intRowIndex).Text = eshList(LIST_COL_NO.FUNC_ID, intRowIndex).Text
                    ' The name twins are filled right after loading, so they already hold display
                    ' text before any export or row-header copy.
                    eshList(LIST_COL_NO.QUANTITY_DC_ID_NM, intRowIndex).Text = eshList(LIST_COL_NO.QUANTITY_DC_ID, intRowIndex).Text
                    For intLoop02 As Integer = 1 To D_COUNT
                        eshList(LIST_COL_NO.DETAIL_DC_ID_NM + D_COL * intLoop02, intRowIndex).Text = eshList(LIST_COL_NO.DETAIL_DC_ID + D_COL * intLoop02, intRowIndex).Text
                        eshList(LIST_COL_NO.DETAIL_VALUE_NM + D_COL * intLoop02, intRowIndex).Text = eshList(LIST_COL_NO.DETAIL_VALUE + D_COL * intLoop02, intRowIndex).Text
                    Next
                    intRowIndex += 1

                Next

                'ソート
                Dim stcSortItem() As GrapeCity.Win.ElTabelle.SortItem

                '機能ID、サブキーコード、数量条件値、条件値
                stcSortItem = {New GrapeCity.Win.ElTabelle.SortItem(0, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending), _
                               New GrapeCity.Win.ElTabelle.SortItem(2, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending), _
                               New GrapeCity.Win.ElTabelle.SortItem(6, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending), _
                               New GrapeCity.Win.ElTabelle.SortItem(9, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending), _
                               New GrapeCity.Win.ElTabelle.SortItem(13, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending), _
                               New GrapeCity.Win.ElTabelle.SortItem(17, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending), _
                               New GrapeCity.Win.ElTabelle.SortItem(21, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending), _
                               New GrapeCity.Win.ElTabelle.SortItem(25, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending)}
                ' Sorts by function ID (0), sub-key code (2), quantity (6) and detail values 9,
                ' 13, 17, 21 and 25, which are DETAIL_VALUE + 4n for n = 1 to 5. Sorting happens
                ' only when there was data.
                eshList.Sort(stcSortItem)

            End If

            ' Pads short lists to 50 rows. For example, 12 records give 50 rows and 60 records
            ' keep 60.
            If eshList.MaxRows < 50 Then
                eshList.MaxRows = 50
            End If

            If eshList.MaxRows > 0 AndAlso _
               eshList.MaxColumns > 0 Then

                ' This moves the cursor so the snapshot below is taken from a known cell.
                eshList.ActivePosition = New Position(0, 0)

            End If

            '"データの一時保存
            P_strNoTmp = eshList.ActiveCell.Text() & eshList.ActiveCell.Value

            '保持していた更新フラグをリセット
            Me.F_UpdateFlg = False

        Catch objException As System.Exception

            Throw

        End Try

    End Function

#End Region

#Region " P_fncGetDetailValue 明細値を取得する "
    ''' <summary>
    ''' Returns a detail or quantity value as the string used in validation and in the saved record.
    ''' For a number editor, 0 or an empty value gives "" and any other value is zero-padded on the
    ''' left to 30 characters, so 125 becomes 27 zeros followed by "125". For any other editor it
    ''' returns the cell text unchanged.
    ''' </summary>
    Private Function P_fncGetDetailValue(ByRef intCol As Integer, ByRef intRow As Integer) As String

        '明細値を返す()
        P_fncGetDetailValue = ""

        Try

            '数値の場合、
            If TypeOf eshList(intCol, intRow).Editor Is GrapeCity.Win.ElTabelle.Editors.NumberEditor Then

                '0でない場合
                If Not eshList(intCol, intRow).Value Is Nothing AndAlso eshList(intCol, intRow).Value <> 0 Then
                    ' Padding to a fixed width makes stored numbers of different lengths compare
                    ' as strings in numeric order for non-negative values.
                    P_fncGetDetailValue = eshList(intCol, intRow).Value.ToString.PadLeft(30, "0"c)
                End If
            Else
                ' Combo, mask and text cells return their display text, not their tag.
                P_fncGetDetailValue = eshList(intCol, intRow).Text
            End If

        Catch objException As System.Exception

            Throw

        End Try

    End Function
#End Region

#Region " P_fncSetChildCombo :値候補コンボ設定処理 "
    ''' <summary>値候補コンボ設定処理</summary>
    ''' <param name="objCell">メインセル</param>
    ''' <param name="objCellChild">子セル</param>
    ''' <param name="strChildText">子セル表示</param>
    ''' <remarks>
    '''  値候補コンボ設定処理
    ''' </remarks>
    Private Function P_fncSetChildCombo(ByRef objCell As Cell, ByRef objCellChild As Cell, ByRef strChildText As String) As Boolean

        ' Links a child value combo to its parent combo. The parent's Value member supplies the
        ' code that fills the child's candidate list, and the child is then set back to
        ' strChildText if possible.
        Dim strDCPcd As String
        Try

            ' If either cell is not a SuperiorComboEditor, nothing happens. This is the case when
            ' a group's setting is number, mask or text.
            If TypeOf objCell.Editor Is SuperiorComboEditor AndAlso TypeOf objCellChild.Editor Is SuperiorComboEditor Then
                ' The code is read from the parent's Value member, while function and class combos
                ' elsewhere are read by Tag.
                strDCPcd = G_fncGetSupComboValue(objCell, GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)
                ' If the parent has no selection, the child keeps its current list and value.
                If strDCPcd <> "" Then
                    ' The child's editor is rebuilt with the new code. It keeps the child's
                    ' current editable setting and IME mode, and uses the same 23 passed for
                    ' detail combos in P_fncSheetFormat.
                    G_fncSetSuperiorComboEditor(objCellChild, _
                                                23, strDCPcd, CType(objCellChild.Editor, SuperiorComboEditor).Editable, objCellChild.ImeMode, True)
                    'Cellクリア
                    objCellChild.Value = 0
                    ' The child is cleared first, so a value that is not in the new list does not
                    ' remain selected.
                    objCellChild.Text = ""
                    '"Tagに表示値が設定されていないとき再設定
                    G_fncSetSupComboValue(objCellChild, strChildText, GrapeCity.Win.ElTabelle.Editors.TargetMember.Text)
                    ' If no candidate matches the text, the text is still put back as typed, so an
                    ' editable combo keeps its free-form value.
                    If objCellChild.Text = "" Then objCellChild.Text = strChildText

                End If
            End If


        Catch objException As System.Exception

            Throw

        End Try

    End Function
#End Region

End Class
