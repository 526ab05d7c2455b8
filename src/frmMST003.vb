' Shows every row of the BMT003 customer table in an editable grid and saves the grid back by
' deleting the whole table and inserting each non-blank row, all inside one database transaction.
' On load, P_fncSheetFormat sets up columns, editors and colours, and P_fncDisp then fills the
' grid. P_fncDisp reads lookup names from SAT004 into hidden name columns and uses that text to
' select the matching item in each combo column. Three flags are shared: F_UpdateFlg marks unsaved
' edits and is checked before closing or reloading, P_blnEdit stops ValueChanged from reacting
' while P_fncDisp loads rows, and P_strNoTmp holds the text of the last cell entered. btnReg_Click
' validates every row before confirming, then runs P_fncInsertSql, which calls P_fncDeleteSql
' first. Excel output briefly swaps the combo and mask columns for their plain-text twins.
Option Explicit On
Option Infer On

Imports GrapeCity.Win.ElTabelle.Editors
Imports GrapeCity.Win.ElTabelle
Imports System.Text
Imports TORVAVIK.Common.Utility

Public Class frmMST003
    Inherits PelreFen.frmBaseMaster

#Region "列挙体"

    ''' <summary>
    ''' Compared with the value member (TargetMember 2) read from the TAX_FLG combo. TAXATION (0)
    ''' makes the unit and rounding combos required. TAX_FREE (1) turns those cells into grey
    ''' labels, and the insert writes NULL for both.
    ''' </summary>
    Private Enum TAX_FLG
        TAXATION = 0        '0:課税
        TAX_FREE = 1        '1:非課税
    End Enum

    ''' <summary>
    ''' Grid column indices 0 to 26, which is 27 columns and matches SCREEN_COL_MAX. The SELECT in
    ''' P_fncDisp lists its columns in this same order. Each column ending in _NM or _TEXT beside a
    ''' combo or mask column holds plain text; it stays hidden except during Excel output.
    ''' </summary>
    Private Enum LIST_COL_NO
        CUST_CD = 0               '得意先コード 
        CUST_NM                   '得意先名 
        CUST_NM_KANA              '得意名（カナ）
        FORMAL_NM1                '得意先正式名１
        FORMAL_NM2                '得意先正式名２
        FORMAL_NM3                '得意先正式名３ 
        ''' <summary>
        ''' ZIP_CD is the masked input column that users edit. ZIP_CD_TEXT first receives the stored
        ''' postal code from the query, and later the text that is exported.
        ''' </summary>
        ZIP_CD                    '郵便番号
        ZIP_CD_TEXT               '郵便番号
        ADDRESS1                  '住所１
        ADDRESS2                  '住所２
        ADDRESS3                  '住所３
        TEL                       '電話番号
        FAX                       'ファックス
        SALES_USER_CD             '営業担当者コード
        SALES_USER_NM             '営業担当者名
        OUTTYP_FLG                '帳票出力タイプ
        OUTTYP_FLG_NM             '帳票出力タイプ
        PRICE_RANK_CD             '価格ランクコード
        TAX_FLG                   '消費税フラグ
        TAX_FLG_NM                '消費税フラグ
        TAX_UNIT                  '消費税計算単位
        TAX_UNIT_NM               '消費税計算単位
        TAX_ROUND                 '消費税端数処理
        TAX_ROUND_NM              '消費税端数処理
        UNSETTLE_FLG              '諸口フラグ
        UNSETTLE_FLG_NM              '諸口フラグ
        MEMO                      '備考
    End Enum

#End Region

#Region "フォームイベントプロシージャー"

    ''' <summary>
    ''' [VB]終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMST003_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Runs after the form has closed, so the unsaved-changes check in FormClosing has
            ' already passed.
            Me.Dispose()
        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' [VB]フォームを閉じようとしている時に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMST003_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The close goes ahead without a prompt whenever F_UpdateFlg is False. That is the state
        ' P_fncDisp leaves after a load or a successful save.
        Try
            '//更新がされている場合、ユーザーに継続実行確認する
            If F_UpdateFlg Then
                ' DefaultButton2 makes No the default, so pressing Enter keeps the form open. Any
                ' answer other than Yes sets e.Cancel and stops the close.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            Exit Sub

        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' [VB] 画面が表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMST003_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The outer Finally turns Redraw back on even if the inner Catch has shown an error.
        ' Formatting comes before P_fncDisp so that the 27 columns, editors and hidden name
        ' columns exist before rows are loaded into them.
        Try
            Try
                '// 画面描画停止
                eshList.Redraw = False

                '// その他イベントセット
                AddHandler eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeadersClick

                ' シートフォーマット設定
                P_fncSheetFormat(eshList)

                '// 画面コントロール初期化
                P_fncDisp()

                ' Exit Try jumps past the Catch to the outer Finally, which restores drawing.
                Exit Try


            Catch ex As Exception
                G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
            End Try
        Finally
            '// 画面描画再開
            eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' [VB] 閉じるボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 再表示ボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click

        ' Reloads the grid from the database and throws away any unsaved edits, but only after the
        ' same confirmation that FormClosing uses.
        Try
            Try
                '//更新がされている場合、ユーザーに継続実行確認する
                If F_UpdateFlg Then
                    If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                        ' Exit Sub inside the Try still runs the outer Finally, so Redraw and the
                        ' cursor are restored although nothing was reloaded.
                        Exit Sub
                    End If
                End If

                Me.Cursor = Cursors.WaitCursor

                '// 画面描画停止
                eshList.Redraw = False

                '// 画面コントロール初期化
                P_fncDisp()

                ' P_fncDisp also resets F_UpdateFlg to False, so after a reload the grid counts as
                ' unchanged.
                Exit Sub

            Catch ex As Exception
                G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
            End Try
        Finally
            '// 画面描画再開
            eshList.Redraw = True

            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Excel出力ボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click
        ' Before exporting, copies the text of the combo and mask cells into their plain-text twin
        ' columns and swaps which columns are visible. The inner Finally then puts the normal
        ' layout back, whether or not the export succeeds.
        Try
            Me.Cursor = Cursors.WaitCursor

            '// 画面描画停止
            eshList.Redraw = False
            '帳票出力タイプの変更
            Dim intLoop As Integer
            For intLoop = 0 To eshList.MaxRows - 1
                ' A ZIP cell whose text still equals the empty mask literal "___-____" is exported
                ' as blank; any other text is copied as it stands.
                eshList.Cells(LIST_COL_NO.ZIP_CD_TEXT, intLoop).Text = CStr(IIf(eshList.Cells(LIST_COL_NO.ZIP_CD, intLoop).Text = "___-____", "", eshList.Cells(LIST_COL_NO.ZIP_CD, intLoop).Text))
                ' The text of each combo cell is copied into its hidden name column, so the
                ' exported sheet holds the shown label text.
                eshList.Cells(LIST_COL_NO.OUTTYP_FLG_NM, intLoop).Text = eshList.Cells(LIST_COL_NO.OUTTYP_FLG, intLoop).Text
                eshList.Cells(LIST_COL_NO.TAX_FLG_NM, intLoop).Text = eshList.Cells(LIST_COL_NO.TAX_FLG, intLoop).Text
                eshList.Cells(LIST_COL_NO.TAX_UNIT_NM, intLoop).Text = eshList.Cells(LIST_COL_NO.TAX_UNIT, intLoop).Text
                eshList.Cells(LIST_COL_NO.TAX_ROUND_NM, intLoop).Text = eshList.Cells(LIST_COL_NO.TAX_ROUND, intLoop).Text
                eshList.Cells(LIST_COL_NO.UNSETTLE_FLG_NM, intLoop).Text = eshList.Cells(LIST_COL_NO.UNSETTLE_FLG, intLoop).Text
            Next

            ' Shows the text twins and hides the editable originals, so the export sees one copy
            ' of each field.
            eshList.Columns(LIST_COL_NO.ZIP_CD_TEXT).Hidden = False
            eshList.Columns(LIST_COL_NO.OUTTYP_FLG_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.TAX_UNIT_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.TAX_ROUND_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.UNSETTLE_FLG_NM).Hidden = False
            eshList.Columns(LIST_COL_NO.ZIP_CD).Hidden = True
            eshList.Columns(LIST_COL_NO.OUTTYP_FLG).Hidden = True
            eshList.Columns(LIST_COL_NO.TAX_FLG).Hidden = True
            eshList.Columns(LIST_COL_NO.TAX_UNIT).Hidden = True
            eshList.Columns(LIST_COL_NO.TAX_ROUND).Hidden = True
            eshList.Columns(LIST_COL_NO.UNSETTLE_FLG).Hidden = True

            eshList.Redraw = True

            '// Excel出力
            Try
                ' If the export throws, the inner Finally still restores the layout. The exception
                ' then reaches the outer Catch and is shown to the user.
                G_fncExcelOutput(eshList, P_fncGetMasterExcelName)
            Finally

                ' Restores the same visibility that P_fncSheetFormat sets up: text twins hidden,
                ' editable columns shown.
                eshList.Redraw = False

                eshList.Columns(LIST_COL_NO.ZIP_CD_TEXT).Hidden = True
                eshList.Columns(LIST_COL_NO.OUTTYP_FLG_NM).Hidden = True
                eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Hidden = True
                eshList.Columns(LIST_COL_NO.TAX_UNIT_NM).Hidden = True
                eshList.Columns(LIST_COL_NO.TAX_ROUND_NM).Hidden = True
                eshList.Columns(LIST_COL_NO.UNSETTLE_FLG_NM).Hidden = True
                eshList.Columns(LIST_COL_NO.ZIP_CD).Hidden = False
                eshList.Columns(LIST_COL_NO.OUTTYP_FLG).Hidden = False
                eshList.Columns(LIST_COL_NO.TAX_FLG).Hidden = False
                eshList.Columns(LIST_COL_NO.TAX_UNIT).Hidden = False
                eshList.Columns(LIST_COL_NO.TAX_ROUND).Hidden = False
                eshList.Columns(LIST_COL_NO.UNSETTLE_FLG).Hidden = False

                eshList.Redraw = True
            End Try

            Exit Sub

        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' [VB] 登録ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' Registration happens in two phases. First every row is validated, and the first failure
        ' stops the method with focus on the bad cell. Then, after confirmation, the whole table
        ' is replaced inside one transaction and the grid is reloaded.
        Dim intRow As Integer = 0                        'シートループカウンタ
        Dim intCheckRow As Integer                        'シートループカウンタ
        Dim sql As New StringBuilder

        Try
            Me.Cursor = Cursors.WaitCursor

            eshList.ClearSortString()

            G_fncSetStatusLabel("")

            ' Each row is checked in this order: code and name pairing, code length, formal name
            ' 1, ZIP length, sales user (except in trial), output type, tax flag with unit and
            ' rounding, unsettled flag, and finally duplicate codes in later rows.
            For intRow = 0 To eshList.MaxRows - 1
                ' A row with both code and name empty is treated as blank and skipped.
                ' P_fncInsertSql uses the same rule, so such rows are neither checked nor stored.
                If eshList.Cells(LIST_COL_NO.CUST_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                eshList.Cells(LIST_COL_NO.CUST_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                ' A name without a code is rejected here. With the blank case skipped above, any
                ' row that reaches the next check has a non-empty code.
                If eshList.Cells(LIST_COL_NO.CUST_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                eshList.Cells(LIST_COL_NO.CUST_NM, intRow).Text.CompareTo(String.Empty) <> 0 Then
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.CUST_CD, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.CUST_CD, intRow)
                    eshList.Focus()
                    Exit Sub
                End If

                ' The code must be exactly 4 characters. ValueChanged left-pads entries, so a
                ' typed "12" becomes "0012" and passes.
                If eshList.Cells(LIST_COL_NO.CUST_CD, intRow).Text.Length <> 4 Then
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.CUST_CD, 0).Value & "が誤っています。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.CUST_CD, intRow)
                    eshList.Focus()
                    Exit Sub
                End If
                ' The code is known to be non-empty at this point, so this check only finds rows
                ' that have a code but no name.
                If eshList.Cells(LIST_COL_NO.CUST_CD, intRow).Text.CompareTo(String.Empty) <> 0 AndAlso _
                eshList.Cells(LIST_COL_NO.CUST_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.CUST_NM, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.CUST_NM, intRow)
                    eshList.Focus()
                    Exit Sub
                End If
                If eshList.Cells(LIST_COL_NO.FORMAL_NM1, intRow).Text.CompareTo(String.Empty) = 0 Then
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.FORMAL_NM1, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.FORMAL_NM1, intRow)
                    eshList.Focus()
                    Exit Sub
                End If
                ' An ZIP cell whose Value is Nothing is not checked. Otherwise the length that
                ' UtilString.LenB returns for the value text must be 7.
                If eshList(LIST_COL_NO.ZIP_CD, intRow).Value IsNot Nothing AndAlso _
                UtilString.LenB(eshList(LIST_COL_NO.ZIP_CD, intRow).Value.ToString) <> 7 Then
                    eshList.Redraw = True
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.ZIP_CD, 0).Value & "が誤っています。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.ZIP_CD, intRow)
                    eshList.Focus()
                    Exit Sub
                End If
                ' In trial mode the sales user column is a read-only label, so it is not
                ' validated. The insert stores the logged-in user code for it instead.
                If G_stcUserInfo.bytPelreFenType <> PELREFEN_TYPE.Trial Then
                    If eshList.Cells(LIST_COL_NO.SALES_USER_CD, intRow).Text.CompareTo(String.Empty) = 0 Then
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.SALES_USER_CD, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                        eshList.ActivePosition = New Position(LIST_COL_NO.SALES_USER_CD, intRow)
                        eshList.Focus()
                        Exit Sub
                    ElseIf eshList.Cells(LIST_COL_NO.SALES_USER_CD, intRow).Text.Length <> 3 Then
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.SALES_USER_CD, 0).Value & "が誤っています。", 48, My.Application.Info.Title)
                        eshList.ActivePosition = New Position(LIST_COL_NO.SALES_USER_CD, intRow)
                        eshList.Focus()
                        Exit Sub
                    End If
                End If
                If eshList.Cells(LIST_COL_NO.OUTTYP_FLG, intRow).Text.CompareTo(String.Empty) = 0 Then
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.OUTTYP_FLG, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.OUTTYP_FLG, intRow)
                    eshList.Focus()
                    Exit Sub
                End If
                If eshList.Cells(LIST_COL_NO.TAX_FLG, intRow).Text.CompareTo(String.Empty) = 0 Then
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.TAX_FLG, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.TAX_FLG, intRow)
                    eshList.Focus()
                    Exit Sub
                ElseIf G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_FLG, intRow), CType(2, TargetMember)) = TAX_FLG.TAXATION Then
                    If eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).Text.CompareTo(String.Empty) = 0 Then
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.TAX_UNIT, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                        eshList.ActivePosition = New Position(LIST_COL_NO.TAX_UNIT, intRow)
                        eshList.Focus()
                        Exit Sub
                    ElseIf eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).Text.CompareTo(String.Empty) = 0 Then
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.TAX_ROUND, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                        eshList.ActivePosition = New Position(LIST_COL_NO.TAX_ROUND, intRow)
                        eshList.Focus()
                        Exit Sub
                    End If

                End If
                If eshList.Cells(LIST_COL_NO.UNSETTLE_FLG, intRow).Text.CompareTo(String.Empty) = 0 Then
                    G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.UNSETTLE_FLG, 0).Value & "を入力してください。", 48, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.UNSETTLE_FLG, intRow)
                    eshList.Focus()
                    Exit Sub
                End If


                ' Compares this row's code with every later row, so n rows take about n²/2
                ' comparisons. A later row with an empty code cannot match, because this row's
                ' code is non-empty. For example, duplicates at indices 2 and 5 are reported as
                ' rows 3 and 6, and focus moves to the later one.
                For intCheckRow = intRow + 1 To eshList.MaxRows - 1
                    If eshList.Cells(LIST_COL_NO.CUST_CD, intRow).Text = eshList.Cells(LIST_COL_NO.CUST_CD, intCheckRow).Text Then
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.CUST_CD, 0).Value & "が重複している為、" & "登録できません。" & ControlChars.CrLf & _
                        "（" & (intRow + 1) & "行目と" & (intCheckRow + 1) & "行目）", 48, My.Application.Info.Title)
                        eshList.ActivePosition = New Position(LIST_COL_NO.CUST_CD, intCheckRow)
                        eshList.Focus()
                        Exit Sub
                    End If
                Next

            Next

            ' The normal cursor is restored before the confirmation dialog. Validation has
            ' finished without a failure by this point.
            Me.Cursor = Cursors.Default

            ' If the answer is No, nothing is written, and the grid and F_UpdateFlg stay as they
            ' were.
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Me.Cursor = Cursors.WaitCursor

                '// トランザクション開始
                G_objDbClient.BeginTransaction()

                ' The transaction begun just above covers the table-wide delete and every insert,
                ' so they are committed together.
                Try
                    '// データを登録する
                    P_fncInsertSql()

                    '// コミット
                    G_objDbClient.Commit()

                    ' After the commit, the reload reapplies combo selections and tax-free
                    ' locking, puts rows in database order and clears F_UpdateFlg.
                    G_fncMsgBox("登録しました。", 64, My.Application.Info.Title)

                    '// 画面描画停止
                    eshList.Redraw = False

                    '// 画面コントロール初期化
                    P_fncDisp()
                Catch ex As Exception
                    '// ロールバック
                    G_objDbClient.Rollback()

                    ' If the delete or an insert throws, Rollback runs before this message, and
                    ' the grid keeps the user's edits so they can be corrected.
                    G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
                End Try
            End If
        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        Finally
            ' Runs on every exit path, including the early Exit Sub calls of validation.
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking either sales user column opens the frmLST000 picker. If it reports a
    ''' selection, the returned code and name are written into this row.
    ''' </summary>
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        Dim intCol As Integer = e.Column
        Dim intRow As Integer = e.Row

        Try
            ' In trial mode the sales user column is a label and is filled automatically on
            ' insert, so the picker is not offered.
            If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial Then
                Exit Sub
            End If

            Select Case intCol
                Case LIST_COL_NO.SALES_USER_CD _
                     , LIST_COL_NO.SALES_USER_NM

                    Dim Lst000_Return As frmLST000.Lst000_Return
                    Using objfrmLST000 As New frmLST000
                        ' The result is read after the Using block has disposed the dialog, and
                        ' only its fields are used afterwards.
                        Lst000_Return = objfrmLST000.F_fncShow(1, "", "", "", False)
                    End Using

                    ' blnReturn False, for example when the picker is closed without a choice,
                    ' leaves both cells unchanged.
                    If Lst000_Return.blnReturn Then
                        eshList.Cells(LIST_COL_NO.SALES_USER_CD, intRow).Text = Lst000_Return.strCode
                        eshList.Cells(LIST_COL_NO.SALES_USER_NM, intRow).Text = Lst000_Return.strName

                        '// 変更フラグを更新
                        P_blnChangeFlg = True
                    End If

            End Select

        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Records the text a cell held when it was entered. P_fncDisp also sets this value after each
    ''' load.
    ''' </summary>
    Private Sub eshList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles eshList.EnteredCell
        Try
            P_strNoTmp = eshList.ActiveCell.Text
        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the edited cell by column: pads codes, looks up the sales user name, and switches
    ''' the tax unit and rounding editors on the tax flag.
    ''' </summary>
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Try
            Dim intCol As Integer
            Dim intRow As Integer
            Dim strInputValue As String

            ' P_blnEdit is False while P_fncDisp loads rows, so filling the grid neither marks it
            ' dirty nor runs the normalising below.
            If P_blnEdit = False Then
                Exit Sub
            End If

            '// 更新フラグを更新
            F_UpdateFlg = True

            intRow = e.Position.Row
            intCol = e.Position.Column

            ' strInputValue keeps the text as typed. The padding steps below write to the cell but
            ' do not change this variable.
            strInputValue = CStr(eshList.Cells(intCol, intRow).Text)

            Me.Cursor = Cursors.WaitCursor

            Select Case intCol
                Case LIST_COL_NO.CUST_CD
                    If strInputValue <> "" Then
                        ' "12" becomes "0012". Text that is already 4 characters is unchanged, so
                        ' padding twice gives the same result.
                        eshList.Cells(intCol, intRow).Text = strInputValue.PadLeft(4, "0"c)
                    End If
                Case LIST_COL_NO.SALES_USER_CD
                    If strInputValue <> "" Then
                        ' "5" becomes "005". An empty entry also clears the name in the next
                        ' column (intCol + 1, which is SALES_USER_NM in the enum order).
                        eshList.Cells(intCol, intRow).Text = strInputValue.PadLeft(3, "0"c)
                    Else
                        eshList.Cells(intCol + 1, intRow).Text = ""
                    End If

                    ' The length check uses the text as typed, before padding. Typing "005"
                    ' triggers the name lookup, while typing "5" only pads the cell in this pass.
                    If strInputValue.Length = 3 Then
                        eshList.Cells(LIST_COL_NO.SALES_USER_CD + 1, intRow).Text = G_fncGetMasterName(MASTER_NO.USER, strInputValue)
                        ' An empty name from the lookup clears the code, so a code that finds no
                        ' user is not kept.
                        If eshList.Cells(LIST_COL_NO.SALES_USER_CD + 1, intRow).Text = "" Then
                            eshList.Cells(intCol, intRow).Text = ""
                        End If
                    End If
                Case LIST_COL_NO.TAX_FLG
                    ' An empty tax flag leaves the unit and rounding cells as they are. The
                    ' Finally still restores the cursor.
                    If strInputValue = "" Then
                        Exit Sub
                    End If

                    ' Tax-free rows get the same treatment as in P_fncDisp: the unit and rounding
                    ' cells become grey labels and lose both their values and their hidden names.
                    If G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_FLG, intRow), CType(2, TargetMember)) = TAX_FLG.TAX_FREE Then
                        ' Both cells are given the same LabelEditor instance, and the Using block
                        ' disposes it once assigned.
                        Using Lbl As New LabelEditor
                            Lbl.WordWrap = True
                            Lbl.UseAmpersand = False
                            eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).Editor = Lbl
                            eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).Editor = Lbl
                            eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).BackColor = G_stcUserInfo.objSheetDisabledBackColor
                            eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).BackColor = G_stcUserInfo.objSheetDisabledBackColor

                        End Using
                        ' The hidden name columns are cleared as well, so a later Excel export
                        ' shows no stale unit or rounding text.
                        eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).Text = ""
                        eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).Text = ""
                        eshList.Cells(LIST_COL_NO.TAX_UNIT_NM, intRow).Text = ""
                        eshList.Cells(LIST_COL_NO.TAX_ROUND_NM, intRow).Text = ""
                    Else
                        ' For taxed rows each cell gets its own non-editable combo, loaded under
                        ' the kind strings "TAX_UNIT" and "TAX_ROUND". These are the same KIND_CD
                        ' values the P_fncDisp query reads from SAT004.
                        Using cboEdit As New SuperiorComboEditor
                            '//セルの編集可・不可
                            cboEdit.Editable = False
                            G_fncSetSupComboEditor(4, cboEdit, "TAX_UNIT", 1, True)
                            'セルにセット
                            eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).Editor = cboEdit
                        End Using

                        Using cboEdit As New SuperiorComboEditor
                            '//セルの編集可・不可
                            cboEdit.Editable = False
                            G_fncSetSupComboEditor(4, cboEdit, "TAX_ROUND", 1, True)
                            'セルにセット
                            eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).Editor = cboEdit
                        End Using

                        ' The required colour returns because btnReg_Click requires unit and
                        ' rounding when the row is taxed.
                        eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).BackColor = G_stcUserInfo.objSheetNeedColor
                        eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).BackColor = G_stcUserInfo.objSheetNeedColor
                    End If
            End Select

            Exit Sub

        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmMST003_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try
            ' Ctrl+F moves focus to the search box of the MDI parent. DirectCast throws if the
            ' parent is another form type, and the Catch below then shows the error.
            If e.Control AndAlso e.KeyCode = Keys.F AndAlso Me.MdiParent IsNot Nothing Then
                DirectCast(Me.MdiParent, frmREG010).txtSearch.Focus()
            End If
        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Down on the last row while a cell is being edited adds one row below it, copied
    ''' from the row above, so the user can keep typing past the end of the grid.
    ''' </summary>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown

        Dim intRow As Integer
        Dim intLastRow As Integer
        Dim objRange As GrapeCity.Win.ElTabelle.Range

        ' Both values are read before the Try, from the sheet that raised the event.
        intRow = CType(sender, TORVAVIK.Win.Controls.SheetEx).ActivePosition.Row
        intLastRow = CType(sender, TORVAVIK.Win.Controls.SheetEx).MaxRows - 1
        Try
            ' Down outside edit mode is left to the sheet's normal navigation.
            If e.KeyCode = Keys.Down AndAlso _
               (eshList.EditType <> GrapeCity.Win.ElTabelle.EditType.None OrElse eshList.EditState = True) Then

                ' On any row other than the last, Down just moves to the next row as usual.
                If intRow <> intLastRow Then
                    Exit Sub
                End If

                ' MaxRows then grows by one, for example from 50 (rows 0–49) to 51. Row 49 is then
                ' copied into the new row 50 across every column, and a thin border is added.
                ' sender is typed Object, so those calls rely on late binding.
                eshList.Redraw = False

                '// 行追加
                eshList.MaxRows += 1

                '// 最終行の前１行をコピー
                sender.Copy(New GrapeCity.Win.ElTabelle.Range(0, CType(sender, TORVAVIK.Win.Controls.SheetEx).MaxRows - 2, CType(sender, TORVAVIK.Win.Controls.SheetEx).MaxColumns - 1, CType(sender, TORVAVIK.Win.Controls.SheetEx).MaxRows - 2), New GrapeCity.Win.ElTabelle.Position(0, sender.MaxRows - 1), GrapeCity.Win.ElTabelle.DataTransferMode.Formula)

                '枠線を設定
                sender.Rows(sender.MaxRows - 1).SetBorder(New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)

                ' The added row makes the grid count as changed, even though it may be saved as a
                ' blank row that is skipped.
                F_UpdateFlg = True

            End If

        Catch ex As Exception

            ' Unlike the other handlers, this one calls MsgBox directly with Critical style.
            MsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            ' Runs for every key press, not only for Down on the last row, so Redraw ends True
            ' each time.
            CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = True
        End Try

    End Sub

#End Region

#Region "ローカルイベント"

    ''' <summary>
    '''  行ヘッダークリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshListRowHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        ' Double-clicking a row header inserts a copy of that row directly below it. For example,
        ' header row 3 gives a new row 4 holding row 3's values and formatting. The copy has the
        ' same customer code, so btnReg_Click reports a duplicate until one of them is changed.
        Dim intRow As Integer
        Try
            intRow = e.Row + 1
            ' A negative row index is ignored, and nothing is inserted.
            If e.Row >= 0 Then
                '// 画面描画停止
                eshList.Redraw = False
                eshList.InsertRow(intRow, False)
                ' Columns 0 to 26 span every column in LIST_COL_NO, ending at MEMO. This bound is
                ' fixed here and must follow any change to SCREEN_COL_MAX.
                eshList.Copy(New GrapeCity.Win.ElTabelle.Range(0, e.Row, 26, e.Row), New GrapeCity.Win.ElTabelle.Position(0, intRow), GrapeCity.Win.ElTabelle.DataTransferMode.All)
                ' The inserted copy makes the grid count as changed.
                F_UpdateFlg = True
            End If

            Exit Sub
        Catch ex As Exception
            G_fncMsgBox(MyBase.Text & "でエラーが発生しました。" & ControlChars.CrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        Finally
            '// 画面描画再開
            eshList.Redraw = True
        End Try
    End Sub
#End Region

#Region "初期処理"

    ''' <summary>
    ''' シートフォーマット設定
    ''' </summary>
    ''' <param name="eshSheet">対象シート</param>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        ' Some settings go through eshSheet and others through eshList directly. The only caller
        ' passes eshList, so both reach the same sheet.
        Dim aryKeyCode() As Integer                     '// キーコードを設定する配列
        ' This is only the starting row count. P_fncDisp later sets MaxRows to the number of
        ' loaded rows, but never fewer than 50.
        Const SCREEN_ROW_MAX As Integer = 50            '// 最大行数
        ' Must equal the number of LIST_COL_NO members, 27, or the last columns in the enum would
        ' not exist.
        Const SCREEN_COL_MAX As Integer = 27            '// 最大カラム数


        '-----------------------------------------------------------------------
        '入力値（共通）
        '-----------------------------------------------------------------------
        '// Enter押下で下に移動するように設定
        ReDim aryKeyCode(0)
        aryKeyCode(0) = 12
        ' Binds Enter to the action code in aryKeyCode.
        eshSheet.ShortCuts.Add(Keys.Enter, aryKeyCode)
        '// クリップボード使用可能
        eshSheet.AllowClipboard = True

        '-----------------------------------------------------------------------
        '見栄え（共通）
        '-----------------------------------------------------------------------
        '// カラム数設定
        eshSheet.MaxColumns = SCREEN_COL_MAX
        '// 行数設定
        eshSheet.MaxRows = SCREEN_ROW_MAX
        '// フォント設定
        eshSheet.Font = New Font("ＭＳ ゴシック", 9)
        '// 文字色設定
        eshSheet.ForeColor = Color.Black
        '// Disable時の文字色設定
        eshSheet.DisabledForeColor = Color.Black
        '// ソート設定
        eshSheet.AutoSort = True
        '// テキスト部分選択使用可
        eshSheet.HighlightEditText = True
        '// 行ヘッダー表示
        eshSheet.RowHeaders.Visible = True
        '// カラムヘッダーリサイズを許可
        eshSheet.ColumnHeaders.AllowResize = True
        '// 行ヘッダーハイライト表示
        eshSheet.RowHeaders.HighLight = True
        '// 行ヘッダーフォント設定
        eshList.RowHeaders.Font = New Font("ＭＳ ゴシック", 9)
        '// 列ヘッダーフォント設定
        eshList.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9)

        '-----------------------------------------------------------------------
        '見栄え（部分固有）
        '-----------------------------------------------------------------------

        '// 列ヘッダー見出し
        eshList.ColumnHeaders(LIST_COL_NO.CUST_CD, 0).Value = "得意先コード"
        ' Each twin pair (ZIP, output type, tax flag, unit, rounding, unsettled flag) gets the
        ' same caption, so the exported sheet has the same headings as the screen.
        eshList.ColumnHeaders(LIST_COL_NO.CUST_NM, 0).Value = "得意先名"
        eshList.ColumnHeaders(LIST_COL_NO.CUST_NM_KANA, 0).Value = "得意名（カナ）"
        eshList.ColumnHeaders(LIST_COL_NO.FORMAL_NM1, 0).Value = "得意先正式名１"
        eshList.ColumnHeaders(LIST_COL_NO.FORMAL_NM2, 0).Value = "得意先正式名２"
        eshList.ColumnHeaders(LIST_COL_NO.FORMAL_NM3, 0).Value = "得意先正式名３"
        eshList.ColumnHeaders(LIST_COL_NO.ZIP_CD, 0).Value = "郵便番号"
        eshList.ColumnHeaders(LIST_COL_NO.ZIP_CD_TEXT, 0).Value = "郵便番号"
        eshList.ColumnHeaders(LIST_COL_NO.ADDRESS1, 0).Value = "住所１"
        eshList.ColumnHeaders(LIST_COL_NO.ADDRESS2, 0).Value = "住所２"
        eshList.ColumnHeaders(LIST_COL_NO.ADDRESS3, 0).Value = "住所３"
        eshList.ColumnHeaders(LIST_COL_NO.TEL, 0).Value = "電話番号"
        eshList.ColumnHeaders(LIST_COL_NO.FAX, 0).Value = "ファックス"
        eshList.ColumnHeaders(LIST_COL_NO.SALES_USER_CD, 0).Value = "営業担当者コード"
        eshList.ColumnHeaders(LIST_COL_NO.SALES_USER_NM, 0).Value = "営業担当者名"
        eshList.ColumnHeaders(LIST_COL_NO.OUTTYP_FLG_NM, 0).Value = "帳票出力タイプ"
        eshList.ColumnHeaders(LIST_COL_NO.OUTTYP_FLG, 0).Value = "帳票出力タイプ"
        eshList.ColumnHeaders(LIST_COL_NO.PRICE_RANK_CD, 0).Value = "価格ランクコード"
        eshList.ColumnHeaders(LIST_COL_NO.TAX_FLG, 0).Value = "消費税フラグ"
        eshList.ColumnHeaders(LIST_COL_NO.TAX_FLG_NM, 0).Value = "消費税フラグ"
        eshList.ColumnHeaders(LIST_COL_NO.TAX_UNIT, 0).Value = "消費税計算単位"
        eshList.ColumnHeaders(LIST_COL_NO.TAX_UNIT_NM, 0).Value = "消費税計算単位"
        eshList.ColumnHeaders(LIST_COL_NO.TAX_ROUND, 0).Value = "消費税端数処理"
        eshList.ColumnHeaders(LIST_COL_NO.TAX_ROUND_NM, 0).Value = "消費税端数処理"
        eshList.ColumnHeaders(LIST_COL_NO.UNSETTLE_FLG, 0).Value = "諸口フラグ"
        eshList.ColumnHeaders(LIST_COL_NO.UNSETTLE_FLG_NM, 0).Value = "諸口フラグ"
        eshList.ColumnHeaders(LIST_COL_NO.MEMO, 0).Value = "備考"


        '//  列幅調整
        eshList.Columns(LIST_COL_NO.CUST_CD).Width = 100
        ' Text twins get the same width as their editable partners, so the export layout matches
        ' the screen.
        eshList.Columns(LIST_COL_NO.CUST_NM).Width = 200
        eshList.Columns(LIST_COL_NO.CUST_NM_KANA).Width = 200
        eshList.Columns(LIST_COL_NO.FORMAL_NM1).Width = 200
        eshList.Columns(LIST_COL_NO.FORMAL_NM2).Width = 200
        eshList.Columns(LIST_COL_NO.FORMAL_NM3).Width = 200
        eshList.Columns(LIST_COL_NO.ZIP_CD).Width = 70
        eshList.Columns(LIST_COL_NO.ZIP_CD_TEXT).Width = 70
        eshList.Columns(LIST_COL_NO.ADDRESS1).Width = 100
        eshList.Columns(LIST_COL_NO.ADDRESS2).Width = 100
        eshList.Columns(LIST_COL_NO.ADDRESS3).Width = 100
        eshList.Columns(LIST_COL_NO.TEL).Width = 100
        eshList.Columns(LIST_COL_NO.FAX).Width = 100
        eshList.Columns(LIST_COL_NO.SALES_USER_CD).Width = 100
        eshList.Columns(LIST_COL_NO.SALES_USER_NM).Width = 100
        eshList.Columns(LIST_COL_NO.OUTTYP_FLG).Width = 100
        eshList.Columns(LIST_COL_NO.OUTTYP_FLG_NM).Width = 100
        eshList.Columns(LIST_COL_NO.PRICE_RANK_CD).Width = 100
        eshList.Columns(LIST_COL_NO.TAX_FLG).Width = 100
        eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Width = 100
        eshList.Columns(LIST_COL_NO.TAX_UNIT).Width = 100
        eshList.Columns(LIST_COL_NO.TAX_ROUND).Width = 100
        eshList.Columns(LIST_COL_NO.TAX_ROUND_NM).Width = 100
        eshList.Columns(LIST_COL_NO.UNSETTLE_FLG).Width = 100
        eshList.Columns(LIST_COL_NO.UNSETTLE_FLG_NM).Width = 100
        eshList.Columns(LIST_COL_NO.MEMO).Width = 100

        '名称の列を隠す
        eshList.Columns(LIST_COL_NO.ZIP_CD_TEXT).Hidden = True
        ' These twins stay hidden except while btnExcelOutput_Click runs.
        eshList.Columns(LIST_COL_NO.OUTTYP_FLG_NM).Hidden = True
        eshList.Columns(LIST_COL_NO.TAX_FLG_NM).Hidden = True
        eshList.Columns(LIST_COL_NO.TAX_UNIT_NM).Hidden = True
        eshList.Columns(LIST_COL_NO.TAX_ROUND_NM).Hidden = True
        eshList.Columns(LIST_COL_NO.UNSETTLE_FLG_NM).Hidden = True

        '必須項目色
        eshSheet.Columns(LIST_COL_NO.CUST_CD).BackColor = G_stcUserInfo.objSheetNeedColor
        ' Required colours here match what btnReg_Click insists on: code, name, formal name 1,
        ' output type, tax flag and unsettled flag.
        eshSheet.Columns(LIST_COL_NO.CUST_NM).BackColor = G_stcUserInfo.objSheetNeedColor
        eshSheet.Columns(LIST_COL_NO.FORMAL_NM1).BackColor = G_stcUserInfo.objSheetNeedColor
        eshSheet.Columns(LIST_COL_NO.OUTTYP_FLG).BackColor = G_stcUserInfo.objSheetNeedColor
        eshSheet.Columns(LIST_COL_NO.TAX_FLG).BackColor = G_stcUserInfo.objSheetNeedColor


        ' Unit and rounding start in the required colour. For tax-free rows P_fncDisp and
        ' ValueChanged replace it with the disabled colour on each cell.
        eshSheet.Columns(LIST_COL_NO.TAX_UNIT).BackColor = G_stcUserInfo.objSheetNeedColor
        eshSheet.Columns(LIST_COL_NO.TAX_ROUND).BackColor = G_stcUserInfo.objSheetNeedColor
        eshSheet.Columns(LIST_COL_NO.UNSETTLE_FLG).BackColor = G_stcUserInfo.objSheetNeedColor

        ' The hidden twins get the required colour too, so they look the same as their partners
        ' when shown for export.
        eshSheet.Columns(LIST_COL_NO.OUTTYP_FLG_NM).BackColor = G_stcUserInfo.objSheetNeedColor


        eshSheet.Columns(LIST_COL_NO.TAX_FLG_NM).BackColor = G_stcUserInfo.objSheetNeedColor

        eshSheet.Columns(LIST_COL_NO.TAX_UNIT_NM).BackColor = G_stcUserInfo.objSheetNeedColor

        eshSheet.Columns(LIST_COL_NO.TAX_ROUND_NM).BackColor = G_stcUserInfo.objSheetNeedColor

        eshSheet.Columns(LIST_COL_NO.UNSETTLE_FLG_NM).BackColor = G_stcUserInfo.objSheetNeedColor


        '入力制限
        G_fncSetTextEditor(eshList, LIST_COL_NO.CUST_CD, 4, ImeMode.Disable, True)    '得意先コード
        ' The code is limited to 4 characters with the IME off, matching the 4-character check in
        ' btnReg_Click. Names and memo allow 60, kana 120, addresses 40, and price rank 2.
        G_fncSetTextEditor(eshList, LIST_COL_NO.CUST_NM, 60, ImeMode.Hiragana, False)                          '得意先名
        G_fncSetTextEditor(eshList, LIST_COL_NO.CUST_NM_KANA, 120, ImeMode.Katakana, False) '得意名（カナ）
        G_fncSetTextEditor(eshList, LIST_COL_NO.FORMAL_NM1, 60, ImeMode.Hiragana, False)                       '得意先正式名１
        G_fncSetTextEditor(eshList, LIST_COL_NO.FORMAL_NM2, 60, ImeMode.Hiragana, False)                       '得意先正式名２
        G_fncSetTextEditor(eshList, LIST_COL_NO.FORMAL_NM3, 60, ImeMode.Hiragana, False)                       '得意先正式名３
        ' The masked editor here gives the "___-____" text that the Excel export treats as an
        ' empty postal code.
        G_fncSetZipMaskEditor(eshList, LIST_COL_NO.ZIP_CD)                            '郵便番号
        G_fncSetTextEditor(eshList, LIST_COL_NO.ADDRESS1, 40, ImeMode.Hiragana, False)                         '住所１
        G_fncSetTextEditor(eshList, LIST_COL_NO.ADDRESS2, 40, ImeMode.Hiragana, False)                         '住所２
        G_fncSetTextEditor(eshList, LIST_COL_NO.ADDRESS3, 40, ImeMode.Hiragana, False)                         '住所３
        G_fncSetTelTextEditor(eshList, LIST_COL_NO.TEL)                               '電話番号
        G_fncSetTelTextEditor(eshList, LIST_COL_NO.FAX)                               'ファックス
        G_fncSetTextEditor(eshList, LIST_COL_NO.PRICE_RANK_CD, 2, ImeMode.Off, False)    '価格ランクコード
        G_fncSetTextEditor(eshList, LIST_COL_NO.MEMO, 60, ImeMode.Hiragana, False)                             '備考
        G_fncSetLabelEditor(eshList, LIST_COL_NO.SALES_USER_NM)                       '営業担当者名
        ' In trial mode the sales user code is a read-only label with no required colour. This
        ' matches the skipped validation and the insert that stores the logged-in user code.
        If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial Then                       'OEM版は試用版と同じ項目を設定する
            G_fncSetLabelEditor(eshList, LIST_COL_NO.SALES_USER_CD)                   '営業担当者コード
        Else
            G_fncSetTextEditor(eshList, LIST_COL_NO.SALES_USER_CD, 3, ImeMode.Disable, True)    '担当者コード
            eshSheet.Columns(LIST_COL_NO.SALES_USER_CD).BackColor = G_stcUserInfo.objSheetNeedColor
        End If
        ' The kind strings passed here ("BMT003.OUTTYP_FLG", "TAX_FLG", "TAX_UNIT", "TAX_ROUND",
        ' "UNSETTLE_FLG") are the same KIND_CD values the P_fncDisp query filters SAT004 on.
        G_fncSetSuperiorComboEditor(eshList, LIST_COL_NO.OUTTYP_FLG, 4, "BMT003.OUTTYP_FLG", False, ImeMode.Disable, True) '帳票出力タイプ
        G_fncSetSuperiorComboEditor(eshList, LIST_COL_NO.TAX_FLG, 4, "TAX_FLG", False, ImeMode.Disable, True)       '消費税フラグ
        G_fncSetSuperiorComboEditor(eshList, LIST_COL_NO.TAX_UNIT, 4, "TAX_UNIT", False, ImeMode.Disable, True)       '消費税計算単位
        G_fncSetSuperiorComboEditor(eshList, LIST_COL_NO.TAX_ROUND, 4, "TAX_ROUND", False, ImeMode.Disable, True)       '消費税端数処理
        G_fncSetSuperiorComboEditor(eshList, LIST_COL_NO.UNSETTLE_FLG, 4, "UNSETTLE_FLG", False, ImeMode.Disable, True)       '諸口フラグ


        ' No path here returns False. An exception goes up to the Catch in the Load handler.
        Return True
    End Function

#End Region

#Region "共通処理"

    ''' <summary>
    ''' シートへのデータセット処理
    ''' </summary>
    ''' <returns>true:成功,false:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncDisp() As Boolean

        ' Reloads the whole table into the grid. Code columns come back as NULL and names come
        ' back through lookup joins. The loop then selects each combo item by that name text,
        ' locks tax-free rows, pads the grid to 50 rows, draws borders and resets the edit flags.
        Dim sql As New StringBuilder
        Dim intRow As Integer = 0

        Try
            sql = New StringBuilder

            '// 初期値
            intRow = 0
            ' Turns off ValueChanged handling until loading is complete.
            P_blnEdit = False

            '// SQL文生成
            sql.Append(ControlChars.CrLf).Append("SELECT BMT003.CUST_CD ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.CUST_NM ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.CUST_NM_KANA ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.FORMAL_NM1 ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.FORMAL_NM2 ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.FORMAL_NM3 ")
            ' The mask column is selected as '' and the stored code goes into ZIP_CD_TEXT. The
            ' loop below then copies that text into the mask cell.
            sql.Append(ControlChars.CrLf).Append("      ,''             AS ZIP_CD ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.ZIP_CD  AS ZIP_CD_TEXT ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.ADDRESS1 ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.ADDRESS2 ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.ADDRESS3 ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.TEL ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.FAX ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.SALES_USER_CD ")
            sql.Append(ControlChars.CrLf).Append("      ,TMP004.USER_NM         AS SALES_USER_NM ")
            ' Each flag code is selected as NULL, and its SAT004 display text goes to the _NM
            ' column instead. The combo is then set from that text with TargetMember 0.
            sql.Append(ControlChars.CrLf).Append("      ,NULL                   AS OUTTYP_FLG ")
            sql.Append(ControlChars.CrLf).Append("      ,TMP008.VALUE1          AS OUTTYP_FLG_NM ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.PRICE_RANK_CD ")
            sql.Append(ControlChars.CrLf).Append("      ,NULL                   AS TAX_FLG ")
            sql.Append(ControlChars.CrLf).Append("      ,TMP010.VALUE1          AS TAX_FLG_NM ")
            sql.Append(ControlChars.CrLf).Append("      ,NULL                   AS TAX_UNIT ")
            sql.Append(ControlChars.CrLf).Append("      ,TMP011.VALUE1          AS TAX_UNIT_NM ")
            sql.Append(ControlChars.CrLf).Append("      ,NULL                   AS TAX_ROUND ")
            sql.Append(ControlChars.CrLf).Append("      ,TMP012.VALUE1          AS TAX_ROUND_NM ")
            sql.Append(ControlChars.CrLf).Append("      ,NULL                   AS UNSETTLE_FLG ")
            sql.Append(ControlChars.CrLf).Append("      ,TMP013.VALUE1          AS UNSETTLE_FLG_NM ")
            sql.Append(ControlChars.CrLf).Append("      ,BMT003.MEMO ")
            sql.Append(ControlChars.CrLf).Append("FROM ")
            ' Each of the five LEFT OUTER JOINs closes one of the five opening parentheses, so the
            ' joins nest one level at a time. LEFT joins keep customers that have no matching user
            ' or lookup row, and their name columns come back empty.
            sql.Append(ControlChars.CrLf).Append("     (((((BMT003")
            ' Brings in the sales user's name from BMT001, matched on user code.
            sql.Append(ControlChars.CrLf).Append("     LEFT OUTER JOIN    BMT001 AS TMP004 ")
            sql.Append(ControlChars.CrLf).Append("     ON   BMT003.SALES_USER_CD = TMP004.USER_CD ")
            sql.Append(ControlChars.CrLf).Append("     ) ")
            sql.Append(ControlChars.CrLf).Append("     LEFT OUTER JOIN ")
            sql.Append(ControlChars.CrLf).Append("         (SELECT * ")
            sql.Append(ControlChars.CrLf).Append("          FROM   SAT004 ")
            ' SAT004 holds several lookup kinds. Each subquery keeps only one kind before matching
            ' its FLG_ID to the customer's flag column.
            sql.Append(ControlChars.CrLf).Append("          WHERE  KIND_CD = 'BMT003.OUTTYP_FLG' ")
            sql.Append(ControlChars.CrLf).Append("         ) TMP008 ")
            sql.Append(ControlChars.CrLf).Append("     ON  BMT003.OUTTYP_FLG   = TMP008.FLG_ID ")
            sql.Append(ControlChars.CrLf).Append("     ) ")
            sql.Append(ControlChars.CrLf).Append("     LEFT OUTER JOIN ")
            sql.Append(ControlChars.CrLf).Append("         (SELECT * ")
            sql.Append(ControlChars.CrLf).Append("          FROM   SAT004 ")
            sql.Append(ControlChars.CrLf).Append("          WHERE  KIND_CD = 'TAX_FLG' ")
            sql.Append(ControlChars.CrLf).Append("         ) TMP010 ")
            sql.Append(ControlChars.CrLf).Append("     ON  BMT003.TAX_FLG      = TMP010.FLG_ID ")
            sql.Append(ControlChars.CrLf).Append("     ) ")
            sql.Append(ControlChars.CrLf).Append("     LEFT OUTER JOIN ")
            sql.Append(ControlChars.CrLf).Append("         (SELECT * ")
            sql.Append(ControlChars.CrLf).Append("          FROM   SAT004 ")
            sql.Append(ControlChars.CrLf).Append("          WHERE  KIND_CD = 'TAX_UNIT' ")
            sql.Append(ControlChars.CrLf).Append("         ) TMP011 ")
            sql.Append(ControlChars.CrLf).Append("     ON  BMT003.TAX_UNIT     = TMP011.FLG_ID ")
            sql.Append(ControlChars.CrLf).Append("     ) ")
            sql.Append(ControlChars.CrLf).Append("     LEFT OUTER JOIN ")
            sql.Append(ControlChars.CrLf).Append("         (SELECT * ")
            sql.Append(ControlChars.CrLf).Append("          FROM   SAT004 ")
            sql.Append(ControlChars.CrLf).Append("          WHERE  KIND_CD = 'TAX_ROUND' ")
            sql.Append(ControlChars.CrLf).Append("         ) TMP012 ")
            sql.Append(ControlChars.CrLf).Append("     ON  BMT003.TAX_ROUND    = TMP012.FLG_ID ")
            sql.Append(ControlChars.CrLf).Append("     ) ")
            sql.Append(ControlChars.CrLf).Append("     LEFT OUTER JOIN ")
            sql.Append(ControlChars.CrLf).Append("         (SELECT * ")
            sql.Append(ControlChars.CrLf).Append("          FROM   SAT004 ")
            sql.Append(ControlChars.CrLf).Append("          WHERE  KIND_CD = 'UNSETTLE_FLG' ")
            sql.Append(ControlChars.CrLf).Append("         ) TMP013 ")
            sql.Append(ControlChars.CrLf).Append("     ON  BMT003.UNSETTLE_FLG = TMP013.FLG_ID ")
            ' Sorts by OUT_ORDER and then CUST_CD. P_fncInsertSql writes OUT_ORDER 0 for every
            ' row, so after a save the rows come back in CUST_CD order.
            sql.Append("ORDER BY BMT003.OUT_ORDER, BMT003.CUST_CD ")

            '// シートクリア
            eshList.MaxRows = 0

            ' This and MaxRows = 0 on the line above empty the grid, so rows from an earlier load
            ' do not remain.
            eshList.DataSource = Nothing

            '// シートへのデータセット
            G_fncSqlToSheet(sql.ToString, eshList, True, -1, -1)

            '// コンボ
            If eshList.MaxRows > 0 Then
                G_fncSetSupComboValue(eshList.Cells(LIST_COL_NO.OUTTYP_FLG, intRow), eshList.Cells(LIST_COL_NO.OUTTYP_FLG_NM, intRow).Text, CType(0, TargetMember))
            End If

            ' The loop runs over the loaded rows only, before the grid is padded to 50 rows.
            For intRow = 0 To eshList.MaxRows - 1
                ' Moves the stored postal code into the mask cell users edit.
                eshList.Cells(LIST_COL_NO.ZIP_CD, intRow).Text = eshList.Cells(LIST_COL_NO.ZIP_CD_TEXT, intRow).Text
                ' TargetMember 0 selects the combo item whose display text matches the loaded
                ' name. Later reads with TargetMember 2 return that item's value, which is what
                ' gets saved.
                G_fncSetSupComboValue(eshList.Cells(LIST_COL_NO.OUTTYP_FLG, intRow), eshList.Cells(LIST_COL_NO.OUTTYP_FLG_NM, intRow).Text, CType(0, TargetMember))
                G_fncSetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_FLG, intRow), eshList.Cells(LIST_COL_NO.TAX_FLG_NM, intRow).Text, CType(0, TargetMember))
                G_fncSetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow), eshList.Cells(LIST_COL_NO.TAX_UNIT_NM, intRow).Text, CType(0, TargetMember))
                G_fncSetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow), eshList.Cells(LIST_COL_NO.TAX_ROUND_NM, intRow).Text, CType(0, TargetMember))
                G_fncSetSupComboValue(eshList.Cells(LIST_COL_NO.UNSETTLE_FLG, intRow), eshList.Cells(LIST_COL_NO.UNSETTLE_FLG_NM, intRow).Text, CType(0, TargetMember))
                ' The value read back from the tax flag decides locking. For a row whose flag name
                ' matches the tax-free item, unit and rounding become grey labels.
                If G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_FLG, intRow), CType(2, TargetMember)) = TAX_FLG.TAX_FREE Then
                    Using Lbl As New LabelEditor
                        Lbl.WordWrap = True
                        Lbl.UseAmpersand = False
                        eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).Editor = Lbl
                        eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).Editor = Lbl
                        eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).BackColor = G_stcUserInfo.objSheetDisabledBackColor
                        eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).BackColor = G_stcUserInfo.objSheetDisabledBackColor

                    End Using
                    ' Unit, rounding and their names are cleared so that a tax-free row holds no
                    ' unit or rounding text.
                    eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow).Text = ""
                    eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow).Text = ""
                    eshList.Cells(LIST_COL_NO.TAX_UNIT_NM, intRow).Text = ""
                    eshList.Cells(LIST_COL_NO.TAX_ROUND_NM, intRow).Text = ""
                End If
            Next

            '// 50行設定
            If eshList.MaxRows < 50 Then
                ' A table with 12 rows shows 50 rows, the rest blank. A table with 120 rows stays
                ' at 120.
                eshList.MaxRows = 50
            End If

            '// 枠線を設定
            eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, eshList.MaxColumns - 1, eshList.MaxRows - 1), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)

            '// 初期値
            P_strNoTmp = eshList.ActiveCell.Text
            ' From here ValueChanged handles edits again. The grid now matches the database, so
            ' F_UpdateFlg returns to False.
            P_blnEdit = True
            F_UpdateFlg = False

            Return True

        Catch ex As Exception
            ' Rethrows to the caller's Catch (Load, btnDisplay or btnReg), which shows the
            ' message. In btnReg it also triggers the rollback.
            Throw
        Finally

        End Try

    End Function

#End Region

#Region "SQL実行処理"

    ''' <summary>
    ''' INSERT文実行処理
    ''' </summary>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncInsertSql() As Boolean

        ' Replaces the whole table with the grid contents: first the delete, then one INSERT per
        ' non-blank row. The only caller, btnReg_Click, runs this between BeginTransaction and
        ' Commit, so the delete only takes effect together with the inserts.
        Dim blnReturn As Boolean
        Dim sql As New StringBuilder
        Dim intRow As Integer

        Try

            ' Every BMT003 row is removed. P_fncDisp loads the table with no filter, so the grid
            ' held all rows before the user edited it.
            P_fncDeleteSql()

            blnReturn = False

            ' Loops over every grid row, including the blank padding rows that the check below
            ' skips.
            For intRow = 0 To eshList.MaxRows - 1
                ' Uses the same blank-row rule as the validation in btnReg_Click.
                If eshList.Cells(LIST_COL_NO.CUST_CD, intRow).Text.CompareTo(String.Empty) = 0 AndAlso _
                eshList.Cells(LIST_COL_NO.CUST_NM, intRow).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                sql = New StringBuilder

                ' One INSERT statement is built per row.
                sql.Append("	INSERT INTO ")
                sql.Append("	BMT003( ")
                sql.Append("	     [CUST_CD]")
                sql.Append("	    ,[DEL_FLG]")
                sql.Append("	    ,[DEL_DT]")
                sql.Append("	    ,[UPDT_DT]")
                sql.Append("	    ,[UPDT_USER]")
                sql.Append("	    ,[ISRT_DT]")
                sql.Append("	    ,[ISRT_USER]")
                sql.Append("	    ,[CUST_NM]")
                sql.Append("	    ,[CUST_NM_KANA]")
                sql.Append("	    ,[FORMAL_NM1]")
                sql.Append("	    ,[FORMAL_NM2]")
                sql.Append("	    ,[FORMAL_NM3]")
                sql.Append("	    ,[ZIP_CD]")
                sql.Append("	    ,[ADDRESS1]")
                sql.Append("	    ,[ADDRESS2]")
                sql.Append("	    ,[ADDRESS3]")
                sql.Append("	    ,[TEL]")
                sql.Append("	    ,[FAX]")
                sql.Append("	    ,[SALES_USER_CD]")
                sql.Append("	    ,[OUTTYP_FLG]")
                sql.Append("	    ,[PRICE_RANK_CD]")
                sql.Append("	    ,[TAX_FLG]")
                sql.Append("	    ,[TAX_UNIT]")
                sql.Append("	    ,[TAX_ROUND]")
                sql.Append("	    ,[UNSETTLE_FLG]")
                sql.Append("	    ,[OUT_ORDER]")
                sql.Append("	    ,[MEMO]")
                sql.Append(") VALUES (")
                ' Each text value is passed through UtilString.ToSql before it is appended.
                sql.Append(" ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.CUST_CD, intRow).Text))
                ' DEL_FLG is 0 and DEL_DT is NULL, so every saved row is written as not deleted.
                sql.Append(",0 ")
                sql.Append(",NULL ")
                ' Update time and user are the time and user of this save.
                sql.Append(",NOW() ")
                sql.Append(", ").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                ' Every row is re-created on each save, so the insert time and insert user also
                ' show the latest save rather than the row's first creation.
                sql.Append(",NOW() ")
                sql.Append(", ").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.CUST_NM, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.CUST_NM_KANA, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.FORMAL_NM1, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.FORMAL_NM2, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.FORMAL_NM3, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.ZIP_CD, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.ADDRESS1, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.ADDRESS2, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.ADDRESS3, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.TEL, intRow).Text))
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.FAX, intRow).Text))
                ' In trial mode the sales user column cannot be edited, so the logged-in user code
                ' is stored in it.
                If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial Then    'OEM版とトライアル版は営業担当者コードが必ず入力できない為固定コードを設定する
                    sql.Append(", ").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                Else
                    sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.SALES_USER_CD, intRow).Text))
                End If
                ' Combo columns store the item's value (TargetMember 2) as an integer. An empty
                ' combo stores NULL.
                If eshList.Cells(LIST_COL_NO.OUTTYP_FLG, intRow).Text <> "" Then
                    sql.Append(",").Append(UtilNumber.ToInt(G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.OUTTYP_FLG, intRow), CType(2, TargetMember))))
                Else
                    sql.Append(", NULL")
                End If
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.PRICE_RANK_CD, intRow).Text))
                ' Writes three values, in this order: tax flag, unit and rounding. A taxed row
                ' stores all three. A tax-free row stores the flag with two NULLs, and an empty
                ' flag gives three NULLs.
                If eshList.Cells(LIST_COL_NO.TAX_FLG, intRow).Text <> "" Then
                    sql.Append(",").Append(UtilNumber.ToInt(G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_FLG, intRow), CType(2, TargetMember))))
                    ' Unit and rounding are saved only for taxed rows, matching the rows where
                    ' btnReg_Click required them.
                    If G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_FLG, intRow), CType(2, TargetMember)) = TAX_FLG.TAXATION Then
                        sql.Append(",").Append(UtilNumber.ToInt(G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_UNIT, intRow), CType(2, TargetMember))))
                        sql.Append(",").Append(UtilNumber.ToInt(G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.TAX_ROUND, intRow), CType(2, TargetMember))))
                    Else
                        sql.Append(", NULL")
                        sql.Append(", NULL")
                    End If
                Else
                    sql.Append(", NULL")
                    sql.Append(", NULL")
                    sql.Append(", NULL")
                End If
                If eshList.Cells(LIST_COL_NO.UNSETTLE_FLG, intRow).Text <> "" Then
                    sql.Append(",").Append(UtilNumber.ToInt(G_fncGetSupComboValue(eshList.Cells(LIST_COL_NO.UNSETTLE_FLG, intRow), CType(2, TargetMember))))
                Else
                    sql.Append(", NULL")
                End If
                ' OUT_ORDER is 0 for every row, so after a reload the order falls back to CUST_CD.
                sql.Append(",0 ")
                sql.Append(", ").Append(UtilString.ToSql(eshList.Cells(LIST_COL_NO.MEMO, intRow).Text))
                sql.Append(");")

                ' Each row runs on its own. A failure throws to the Catch below, and the caller
                ' rolls back the delete and any earlier inserts.
                G_objDbClient.ExecuteNonQuery(sql.ToString)


            Next

            ' Set only after every row has been inserted. Any failure throws instead of returning
            ' False.
            blnReturn = True


        Catch ex As Exception
            Throw
        Finally
        End Try


        ' The caller does not read this result; failures arrive as exceptions.
        Return blnReturn

    End Function

    ''' <summary>
    ''' DELETE文実行処理
    ''' </summary>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    Private Function P_fncDeleteSql() As Boolean

        ' Issues one DELETE with no WHERE clause, removing every row of BMT003. The only caller,
        ' P_fncInsertSql, re-inserts the grid rows straight afterwards within the same
        ' transaction.
        Dim sql As New StringBuilder
        Dim blnReturn As Boolean

        Try
            blnReturn = False
            '// Delete文生成
            sql.Append(ControlChars.CrLf).Append("DELETE FROM BMT003")

            '// Delete文実行
            G_objDbClient.ExecuteNonQuery(sql.ToString)

            ' A database error skips this line and is rethrown to P_fncInsertSql and then to
            ' btnReg_Click, which rolls back.
            blnReturn = True
        Catch ex As Exception
            Throw
        Finally
        End Try


        ' P_fncInsertSql ignores this value and relies on exceptions for failure.
        Return blnReturn

    End Function


#End Region


End Class
