' Maintains the company record in BMT011, the current user's name in BMT001 and a list of tax
' rates by start date in BMT014, through a form with a narrow and a wide layout. Load fills the
' combos, formats the two-column sheet and calls P_fncDisp, which resets the controls with
' P_fncClear and then reads both tables back. The register button validates the fields and sheet
' rows. Inside one transaction, P_fncInsertUpdate then deletes the stored rows through P_fncDelete
' and inserts them again from the screen. P_blnChangeFlg is set by value changes and sheet row
' additions and cleared by P_fncClear and P_fncDisp, and the closing prompt reads it before
' unsaved edits are discarded.
Imports GrapeCity.Win.Input
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.Common.Utility
Imports System.Text
Public Class frmMST011

#Region "列挙体"

    ''' <summary>
    ''' リスト列番号定数
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum LIST_COL_NO As Integer
        ''' <summary>
        ''' START_DT is sheet column 0, and TAX_RATE takes the next value, 1. MAX_ROW is set
        ''' explicitly to 6, the same count P_fncSheetFormat gives MaxRows, and is not a column
        ''' index.
        ''' </summary>
        START_DT = 0
        TAX_RATE
        MAX_ROW = 6
    End Enum

#End Region

#Region " イベント "

    ''' <summary>
    ''' フォームが閉じられた時に発生します
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks>解放処理</remarks>
    Private Sub frmMST011_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Runs after the close has gone through, so FormClosing has already had its chance to
        ' cancel.
        Try

            '解放処理
            Me.Dispose()

        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
            "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' フォームが閉じる動作を始めた時に発生します
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub frmMST011_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' 変更フラグ確認
            If P_blnChangeFlg = True Then
                ' DefaultButton2 makes No the default answer. Any result other than Yes, including
                ' No, sets e.Cancel and keeps the form open with its edits.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then e.Cancel = True
            End If

        Catch ex As Exception      '例外が発生した時の処理
            ' Failures are only reported, so the close goes ahead unless e.Cancel was already set.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' フォームが表示される直前に発生します
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub frmMST011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The order matters. Change handlers are wired and combos filled before P_fncDisp, which
        ' selects combo items by stored value and clears P_blnChangeFlg at its end, so loading
        ' itself never leaves the form marked as edited.
        Try

            ' 試用版の場合
            lblUserNm.Visible = (G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial)
            ' The user-name label and input are shown only in the Trial edition; in other editions
            ' they stay hidden, though P_fncDisp still fills the input.
            iedUserNm.Visible = (G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial)

            ' Tag 1 means the wide layout. Clicking flips it, so a non-empty user name leaves the
            ' form in the narrow layout (Tag 0, width 492), while an empty name keeps Tag 1
            ' without changing the designer width.
            btnSwitch.Tag = 1
            If G_stcUserInfo.strUserNm.CompareTo(String.Empty) <> 0 Then btnSwitch.PerformClick()

            ' 入力制御
            P_fncSetChangedHandle(grpTabBase)

            ' Both combos must be filled here, before P_fncClear sets SelectedIndex 0 on them and
            ' P_fncDisp restores the stored values.
            Call G_fncSetCombo(4, icoTaxRound, "TAX_ROUND")
            Call G_fncSetCombo(1, icoSettleD, "DEC_DT")

            '初期表示
            P_fncSheetFormat(eshList)
            Call P_fncDisp()

        Catch ex As Exception
            ' 例外が発生した時の処理
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
            "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the date column at a fixed 100 pixels and gives the tax-rate column the remaining
    ''' sheet width less 22 pixels.
    ''' </summary>
    Private Sub frmMST011_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Try

            eshList.Columns(LIST_COL_NO.START_DT).Width = 100
            ' Example: a sheet 400 pixels wide gives 400 - 100 - 22 = 278 for the tax-rate column.
            Dim intWidth As Integer = eshList.Width - eshList.Columns(LIST_COL_NO.START_DT).Width - 22
            ' A sheet narrower than 122 pixels leaves the rate column at its previous width rather
            ' than setting zero or a negative value.
            If intWidth > 0 Then eshList.Columns(LIST_COL_NO.TAX_RATE).Width = intWidth

            ' The wide layout is 784 pixels, just under this limit, so the toggle shows in both of
            ' its own layouts and hides only when the user drags the form to 785 pixels or wider.
            btnSwitch.Visible = (Me.Width < 785)

            Debug.Print(btnSwitch.Visible & "::" & Me.Width)

        Catch ex As Exception
            ' 例外が発生した時の処理
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' ボタンクリック時に発生します
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub btnSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwitch.Click

        Try

            ' Tag works as a two-state switch: 0 is the narrow layout, and anything else is
            ' treated as wide. Each click moves to the other state, and the button caption names
            ' the layout the next click will show.
            If UtilNumber.ToInt(btnSwitch.Tag) = 0 Then
                btnSwitch.Tag = 1
                btnSwitch.Text = "<< 簡易"
                Me.Width = 784
            Else
                btnSwitch.Tag = 0
                btnSwitch.Text = "詳細 >>"
                Me.Width = 492
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' シートのキーダウン時に発生します
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub eshList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown

        ' sender is typed Object, so these reads are late bound. They are taken before the Try, so
        ' a failure here is not caught by the handler below.
        Dim R As Integer = sender.ActivePosition.Row
        Dim MR As Integer = sender.MaxRows - 1

        Try
            ' Redraw is turned off for the duration of the key handling and restored in Finally,
            ' which also runs on every Exit Sub inside the Try.
            CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = False

            Select Case e.KeyCode
                Case 40 '↓
                    ' A non-zero EditType means a cell editor (such as a combo) is open, and the
                    ' arrow key is left to that editor.
                    If CType(sender, TORVAVIK.Win.Controls.SheetEx).EditType <> 0 Then Exit Sub   ' コンボボックス編集中の場合は、そのまま
                    If R <> MR Then Exit Sub    ' 最終行ではない場合、そのまま

                    ' Pressing Down on the last row appends an empty row, so the list grows one
                    ' row at a time. Example: with 6 rows and the cursor on row 5, MaxRows becomes
                    ' 7.
                    sender.MaxRows += 1

                    P_blnChangeFlg = True  '変更フラグON

                ' Delete outside edit mode runs the sheet key action with value 14. If that leaves
                ' the cell in edit state, a Delete keystroke is sent to it, and e.Handled stops
                ' the sheet from handling the original key itself.
                Case 46 ' Delete
                    If sender.EditState = False Then
                        sender.KeyAction(CType(14, GrapeCity.Win.ElTabelle.KeyAction))

                        ' 現在のセルの編集を開始してからSENDKEYでDELETEキーを入力
                        If sender.EditState = True Then SendKeys.Send("{DELETE}")
                        e.Handled = True ' それ以降の処理はしない
                    End If
            End Select
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            CType(sender, TORVAVIK.Win.Controls.SheetEx).Redraw = True
        End Try

    End Sub

    '''<summary>btnClear クリックイベント</summary>
    '''<remarks>入力内容のクリア</remarks>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        Try

            ' P_fncClear resets the controls but not the sheet contents beyond ensuring one row
            ' exists, and it clears P_blnChangeFlg.
            Call P_fncClear()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, _
                MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    '''<summary>btnReg クリック</summary>
    '''<remarks>登録処理</remarks>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        ' Checks run in a fixed order and stop at the first failure. Company name and address 1
        ' only exit. The later fields also switch from the narrow layout (Tag 0) to the wide one
        ' before exiting.
        Try
            ' 必須チェック
            G_fncSetStatusLabel("")

            If G_fncNeedCheck(iedCompanyNm, lblCompanyNm.Text) = False Then Exit Sub
            If G_fncNeedCheck(iedAddress1, lblAddress1.Text) = False Then Exit Sub
            ' The extra True argument, passed only for the user-name and the two combo checks,
            ' changes how G_fncNeedCheck treats those controls; its meaning lies in that helper.
            If G_fncNeedCheck(iedUserNm, lblUserNm.Text, , , , True) = False Then
                If btnSwitch.Tag = 0 Then Call btnSwitch.PerformClick()
                Exit Sub
            End If
            If G_fncNeedCheck(icoTaxRound, lblTaxRound.Text, , , , , True) = False Then
                If btnSwitch.Tag = 0 Then Call btnSwitch.PerformClick()
                Exit Sub
            End If
            If G_fncNeedCheck(inuSettleM, lblSettleM.Text) = False Then
                If btnSwitch.Tag = 0 Then Call btnSwitch.PerformClick()
                Exit Sub
            End If
            If G_fncNeedCheck(icoSettleD, lblSettleD.Text, , , , , True) = False Then
                If btnSwitch.Tag = 0 Then Call btnSwitch.PerformClick()
                Exit Sub
            End If

            ' Every row with a start date must have a tax rate, and no two dated rows may fall on
            ' the same day. Rows without a date are skipped whatever their rate holds.
            For loopCnt As Integer = LIST_COL_NO.START_DT To eshList.MaxRows - 1
                ' Skip
                If eshList(LIST_COL_NO.START_DT, loopCnt).Value Is Nothing = True Then Continue For
                If eshList(LIST_COL_NO.TAX_RATE, loopCnt).Value Is Nothing OrElse eshList(LIST_COL_NO.TAX_RATE, loopCnt).Value.ToString = "" Then
                    G_fncMsgBox("税率を入力してください。", MsgBoxStyle.Information, My.Application.Info.Title)
                    eshList.ActivePosition = New Position(LIST_COL_NO.TAX_RATE, loopCnt)
                    eshList.Focus()
                    If btnSwitch.Tag = 0 Then Call btnSwitch.PerformClick()
                    Exit Sub
                End If
                ' Dates are compared on their day part only, so two values on the same day with
                ' different times still count as duplicates.
                Dim DateWk As Date = UtilDate.ToDate(eshList(LIST_COL_NO.START_DT, loopCnt).Value).Date
                ' Each dated row is compared with every other dated row, so a pair is found from
                ' whichever row the outer loop reaches first. Example: if rows 0 and 3 share a
                ' day, the check at row 0 moves the cursor to row 3.
                For dateChk As Integer = LIST_COL_NO.START_DT To eshList.MaxRows - 1
                    If eshList(LIST_COL_NO.START_DT, dateChk).Value Is Nothing = True Then Continue For
                    If dateChk = loopCnt Then Continue For
                    Dim DateWk2 As Date = (UtilDate.ToDate(eshList(LIST_COL_NO.START_DT, dateChk).Value)).Date
                    If DateWk.CompareTo(DateWk2) = 0 Then
                        G_fncMsgBox("同じ日付は登録できません。", MsgBoxStyle.Information, My.Application.Info.Title)
                        eshList.ActivePosition = New Position(LIST_COL_NO.START_DT, dateChk)
                        eshList.Focus()
                        If btnSwitch.Tag = 0 Then Call btnSwitch.PerformClick()
                        Exit Sub
                    End If
                Next
            Next

            '登録確認
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub

            ' The wait cursor is restored in the outer Finally, which also runs when the user
            ' declines the confirmation.
            Me.Cursor = Cursors.WaitCursor

            ' Everything from the delete-and-insert through Commit forms one transaction, so a
            ' failure in any statement rolls back the delete of the old rows as well.
            G_objDbClient.BeginTransaction()

            '登録処理
            Try
                P_fncInsertUpdate()
                G_objDbClient.Commit()

                G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

                ' The user info is refreshed before P_fncDisp, because P_fncDisp fills the
                ' user-name field from G_stcUserInfo.strUserNm.
                G_fncGetUserInfo(G_stcUserInfo.strUserCd)

                Call P_fncDisp()
            Catch ex As Exception
                ' The rollback happens here, and Throw passes the same exception to the outer
                ' Catch, which reports it.
                G_objDbClient.Rollback()
                Throw
            End Try

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '''<summary>btnLogoFilePath クリック</summary>
    '''<remarks>ロゴファイル選択ダイアログの表示</remarks>
    Private Sub btnLogoFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogoFilePath.Click

        Try
            ' The dialog starts at the current path in the text box. Its result is not checked, so
            ' the text box takes whatever FileName holds when the dialog closes.
            Using OFD As New OpenFileDialog

                OFD.Title = "ファイルを選択"
                OFD.Filter = "イメージファイル(*.gif,*.jpg,*.jpeg,*.bmp,*.wmf,*.png)|*.gif;*.jpg;*.jpeg;*.bmp;*.wmf;*.png|すべてのファイル(*.*)|*.*"
                OFD.RestoreDirectory = True
                OFD.FileName = iedLogoFilePath.Text

                OFD.ShowDialog()

                iedLogoFilePath.Text = OFD.FileName
            End Using

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, _
                MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    '''<summary>btnClose クリックイベント</summary>
    '''<remarks>終了処理</remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try

            ' Close raises FormClosing, where unsaved changes can cancel it.
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " メソッド "

    '''<summary>P_fncSheetFormat シートフォーマット設定</summary>
    '''<param name="eshSheet">対象シート</param>
    '''<remarks>シートのフォーマット設定を行う</remarks>
    Private Function P_fncSheetFormat _
        ( _
            ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx _
        ) As Boolean

        ' Sets up eshList as a two-column grid: start date and tax rate. Enter is mapped to
        ' StartEdit, so pressing it opens the cell editor instead of moving the cursor.
        Try
            ' Enter キーにて編集開始
            Dim ReturnKeyArray(0) As Integer
            ReturnKeyArray(0) = GrapeCity.Win.ElTabelle.KeyAction.StartEdit
            eshSheet.ShortCuts.Add(Keys.Enter, ReturnKeyArray)

            eshSheet.KeepHighlighted = False                          ' フォーカス
            eshSheet.MaxColumns = 2
            ' Six empty rows to start with; P_fncDisp later replaces this with the number of
            ' stored rows.
            eshSheet.MaxRows = 6
            eshSheet.ImeMode = Windows.Forms.ImeMode.Disable
            eshSheet.Font = New Font("ＭＳ ゴシック", 9)
            eshSheet.ForeColor = Color.Black
            eshSheet.DisabledForeColor = Color.Black                  ' 使用不可の文字色
            eshSheet.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.Column '選択単位
            ' Locked cells can be neither selected nor entered with the cursor.
            eshSheet.SelectableArea = GrapeCity.Win.ElTabelle.SelectableArea.AllLocked  'Lockのセルは選択と移動をさせない
            eshSheet.HighlightEditText = True
            eshSheet.RowHeaders.Visible = False
            eshSheet.ScrollBars = ScrollBars.Vertical
            eshSheet.ColumnHeaders.AllowResize = False
            eshSheet.RowHeaders.AllowResize = False
            eshSheet.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9)

            ' 見出し設定
            eshSheet.ColumnHeaders(LIST_COL_NO.START_DT, 0).Value = "執行開始日付"       ' 1列目
            eshSheet.ColumnHeaders(LIST_COL_NO.TAX_RATE, 0).Value = "税率（％）"             ' 2列目

            ' 日付型コントロールの設定
            Using datNumSheet As New GrapeCity.Win.ElTabelle.Editors.DateEditor

                ' Dates are typed and shown as yyyy/MM/dd, with no dropdown calendar.
                datNumSheet.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("yyyy/MM/dd")
                datNumSheet.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("yyyy/MM/dd")

                datNumSheet.ShowDropDown = GrapeCity.Win.ElTabelle.Editors.Visibility.Never

                eshSheet.Columns(LIST_COL_NO.START_DT).Editor = datNumSheet       ' 1列目
            End Using

            ' 数値型コントロールの設定
            Using intNumSheet As New GrapeCity.Win.ElTabelle.Editors.NumberEditor

                ' Rates are limited to 0 through 999.99 and shown with two decimals. Example: an
                ' entry of 8 displays as 8.00, and 1000 is outside the range.
                intNumSheet.MaxValue = 999.99D
                intNumSheet.MinValue = 0

                intNumSheet.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat("##0.00")
                intNumSheet.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.NumberFormat("##0.00")

                ' The editor objects are disposed at the end of their Using blocks, after they are
                ' assigned to the columns.
                eshSheet.Columns(LIST_COL_NO.TAX_RATE).Editor = intNumSheet            ' 2列目
            End Using

            Return True

        Catch
            ' Every catch-and-rethrow block in these methods passes the exception unchanged to the
            ' event handler that called them, which reports it.
            Throw
        End Try

    End Function

#Region "Clearイベント"

    '''<summary>P_fncClear デフォルトクリア</summary>
    '''<remarks>入力欄を初期表示の状態に戻す</remarks>
    Private Function P_fncClear() As Boolean

        ' Puts every input back to its starting state. Both P_fncDisp and the clear button use it.
        Try
            ' コントロールのクリア
            G_fncClearControl(Me)

            ' The sheet always keeps at least one row, so there is a row to type into and to
            ' extend with the Down key.
            If eshList.MaxRows = 0 Then eshList.MaxRows += 1
            ' Index 0 is the first combo entry, which is why the combos must already be filled
            ' (see Load).
            icoTaxRound.SelectedIndex = 0
            icoSettleD.SelectedIndex = 0

            ' 通常版ならユーザ情報をセットする
            If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Normal Then
                ' Only the Normal edition prefills the user name here; P_fncDisp overwrites it
                ' from the same source in every edition.
                iedUserNm.Text = G_stcUserInfo.strUserNm
            End If

            ' インプットマン
            G_fncSetInputManConfig(iedCompanyNm, IME_MODE.ToHiragana)
            G_fncSetInputManConfig(iedAddress1, IME_MODE.ToHiragana)

            G_fncSetInputManConfig(iedUserNm, IME_MODE.ToHiragana)      ' ユーザー名
            G_fncSetInputManConfig(icoTaxRound, IME_MODE.ToHiragana)
            G_fncSetInputManConfig(inuSettleM, IME_MODE.ToHiragana)
            G_fncSetInputManConfig(icoSettleD, IME_MODE.ToHiragana)

            ' Cleared last, so value changes raised by the clearing above do not leave the form
            ' marked as edited.
            P_blnChangeFlg = False

            Return True

        Catch
            Throw
        End Try

    End Function

#End Region

    '''<summary>P_fncDisp データの再表示</summary>
    '''<remarks>データの再表示</remarks>
    Private Function P_fncDisp() As Boolean

        ' Reloads the screen from the database. It clears first, so fields whose columns are
        ' missing or empty stay at their cleared values.
        Try

            P_fncClear()

            iedUserNm.Text = G_stcUserInfo.strUserNm

            Dim objSqlDataReader As Data.Common.DbDataReader = Nothing
            Dim sqlSelect As New StringBuilder

            sqlSelect.Append(vbCrLf).Append("SELECT")
            sqlSelect.Append(vbCrLf).Append("     BMT011.COMPANY_NM")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.PRESIDENT_NM")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.ENTERPRISE")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.ZIP_CD")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.ADDRESS1")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.ADDRESS2")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.ADDRESS3")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.TEL")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.FAX")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.TAX_ROUND")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.SETTLE_M")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.SETTLE_D")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.LOGO_FILE_PATH")
            sqlSelect.Append(vbCrLf).Append("    ,BMT011.MEMO")
            sqlSelect.Append(vbCrLf).Append("FROM BMT011")
            ' The company row is keyed by the literal "*" in COMPANY_CD, the same key that
            ' P_fncDelete removes and P_fncInsertUpdate inserts.
            sqlSelect.Append(vbCrLf).Append("WHERE COMPANY_CD = ").Append(ToSql("*"))

            Using objReader As Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sqlSelect.ToString)

                With objReader

                    ' Only the first row read is used. If there is none, the fields keep the
                    ' values P_fncClear gave them.
                    If .Read() Then
                        iedCompanyNm.Text = .Item("COMPANY_NM").ToString
                        iedEnterprise.Text = .Item("ENTERPRISE").ToString
                        iedPresidentNm.Text = .Item("PRESIDENT_NM").ToString
                        imaZipCd.Text = .Item("ZIP_CD").ToString
                        iedAddress1.Text = .Item("ADDRESS1").ToString
                        iedAddress2.Text = .Item("ADDRESS2").ToString
                        iedAddress3.Text = .Item("ADDRESS3").ToString
                        iedTel.Text = .Item("TEL").ToString
                        iedFax.Text = .Item("FAX").ToString
                        ' The tax-rounding and closing-day combos are positioned by the stored
                        ' value as text, and the closing month goes through UtilNumber.ToInt into
                        ' the numeric input.
                        icoTaxRound.SetSelectedIndex(.Item("TAX_ROUND").ToString())
                        inuSettleM.Value = UtilNumber.ToInt(.Item("SETTLE_M").ToString)
                        icoSettleD.SetSelectedIndex(.Item("SETTLE_D").ToString)
                        iedMemo.Text = .Item("MEMO").ToString
                        iedLogoFilePath.Text = .Item("LOGO_FILE_PATH").ToString
                    End If

                End With

            End Using

            objSqlDataReader = Nothing

            ' 執行開始日付 税率格納シート
            eshList.MaxRows = 0
            ' The sheet is emptied and unbound before G_fncSqlToSheet loads the stored rates, so
            ' no old rows remain.
            eshList.DataSource = Nothing

            objSqlDataReader = Nothing

            Dim sqlSelect2 As New StringBuilder

            sqlSelect2.Append(vbCrLf).Append("SELECT")
            sqlSelect2.Append(vbCrLf).Append("     BMT014.START_DT")
            sqlSelect2.Append(vbCrLf).Append("    ,BMT014.TAX_RATE ")
            sqlSelect2.Append(vbCrLf).Append("FROM BMT014")
            ' Rows come back in start-date order, so the list shows the rates in date order
            ' whatever order they were typed in.
            sqlSelect2.Append(vbCrLf).Append("ORDER  BY BMT014.START_DT")

            Call G_fncSqlToSheet(sqlSelect2.ToString, eshList)

            ' 必要なら1行追加
            If eshList.MaxRows = 0 Then eshList.MaxRows += 1

            objSqlDataReader = Nothing

            ' Cleared after loading, since filling the controls raises the same value-change
            ' notifications as user edits.
            P_blnChangeFlg = False

        Catch
            Throw
        End Try

    End Function

#Region "削除処理"

    '''<summary>P_fncDelete 対象データの物理削除</summary>
    '''<remarks>データの物理削除処理</remarks>
    Private Function P_fncDelete() As Boolean

        ' Removes the company row keyed "*" and every row in BMT014; the second DELETE has no
        ' WHERE, so the whole rate list goes. It runs only inside the caller's transaction.
        Try
            Dim sqlUpdate As New StringBuilder

            ' 削除クエリー
            sqlUpdate.Append(vbCrLf).Append("DELETE FROM BMT011 ")
            sqlUpdate.Append(vbCrLf).Append("WHERE  COMPANY_CD = ").Append(ToSql("*"))

            G_objDbClient.ExecuteNonQuery(sqlUpdate.ToString)

            ' The builder is emptied and reused for the second statement.
            sqlUpdate.Remove(0, sqlUpdate.Length)
            sqlUpdate.Append(vbCrLf).Append("DELETE FROM BMT014 ")

            G_objDbClient.ExecuteNonQuery(sqlUpdate.ToString)

            Return True

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "登録・修正処理"

    '''<summary>P_fncInsertUpdate 対象データの新規登録・更新登録</summary>
    '''<remarks>データの新規登録・更新登録処理</remarks>
    Private Function P_fncInsertUpdate() As Boolean

        ' Saves by replacing rather than updating: P_fncDelete removes the stored rows first, then
        ' the company row and each dated sheet row are inserted fresh.
        Try
            P_fncDelete()

            Dim objSqlDataReader2 As Data.Common.DbDataReader = Nothing
            Dim sqlInsert As New StringBuilder

            ' The column list and VALUES list both have 27 entries and must stay in the same
            ' order; adding or moving a column means changing both lists together.
            sqlInsert.Append(vbCrLf).Append("INSERT INTO BMT011")
            sqlInsert.Append(vbCrLf).Append("( ")
            sqlInsert.Append(vbCrLf).Append("     [COMPANY_CD]")
            sqlInsert.Append(vbCrLf).Append("    ,[DEL_FLG]")
            sqlInsert.Append(vbCrLf).Append("    ,[DEL_DT]")
            sqlInsert.Append(vbCrLf).Append("    ,[UPDT_DT]")
            sqlInsert.Append(vbCrLf).Append("    ,[UPDT_USER]")
            sqlInsert.Append(vbCrLf).Append("    ,[ISRT_DT]")
            sqlInsert.Append(vbCrLf).Append("    ,[ISRT_USER]")
            sqlInsert.Append(vbCrLf).Append("    ,[COMPANY_NM]")
            sqlInsert.Append(vbCrLf).Append("    ,[PRESIDENT_NM]")
            sqlInsert.Append(vbCrLf).Append("    ,[ENTERPRISE]")
            sqlInsert.Append(vbCrLf).Append("    ,[ZIP_CD]")
            sqlInsert.Append(vbCrLf).Append("    ,[ADDRESS1]")
            sqlInsert.Append(vbCrLf).Append("    ,[ADDRESS2]")
            sqlInsert.Append(vbCrLf).Append("    ,[ADDRESS3]")
            sqlInsert.Append(vbCrLf).Append("    ,[TEL]")
            sqlInsert.Append(vbCrLf).Append("    ,[FAX]")
            sqlInsert.Append(vbCrLf).Append("    ,[AM_FROM]")
            sqlInsert.Append(vbCrLf).Append("    ,[AM_TO]")
            sqlInsert.Append(vbCrLf).Append("    ,[PM_FROM]")
            sqlInsert.Append(vbCrLf).Append("    ,[PM_TO]")
            sqlInsert.Append(vbCrLf).Append("    ,[TRANS_ACCOUNT]")
            sqlInsert.Append(vbCrLf).Append("    ,[TAX_ROUND]")
            sqlInsert.Append(vbCrLf).Append("    ,[SETTLE_M]")
            sqlInsert.Append(vbCrLf).Append("    ,[SETTLE_D]")
            sqlInsert.Append(vbCrLf).Append("    ,[OUT_ORDER]")
            sqlInsert.Append(vbCrLf).Append("    ,[MEMO]")
            sqlInsert.Append(vbCrLf).Append("    ,[LOGO_FILE_PATH]")
            sqlInsert.Append(vbCrLf).Append(")")
            sqlInsert.Append(vbCrLf).Append("VALUES")
            sqlInsert.Append(vbCrLf).Append("( ")
            sqlInsert.Append(vbCrLf).Append("     ").Append(ToSql("*"))
            ' DEL_FLG is 0 and DEL_DT is NULL, and both update and insert stamps get NOW() and the
            ' current user code, because the row is always new.
            sqlInsert.Append(vbCrLf).Append("    ,0")
            sqlInsert.Append(vbCrLf).Append("    ,NULL")
            sqlInsert.Append(vbCrLf).Append("    ,NOW()")
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))
            sqlInsert.Append(vbCrLf).Append("    ,NOW()")
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedCompanyNm.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedPresidentNm.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedEnterprise.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(imaZipCd.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedAddress1.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedAddress2.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedAddress3.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedTel.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedFax.Text))
            ' AM_FROM, AM_TO, PM_FROM, PM_TO and TRANS_ACCOUNT are not edited on this form and are
            ' written as NULL on each save.
            sqlInsert.Append(vbCrLf).Append("    ,NULL")
            sqlInsert.Append(vbCrLf).Append("    ,NULL")
            sqlInsert.Append(vbCrLf).Append("    ,NULL")
            sqlInsert.Append(vbCrLf).Append("    ,NULL")
            sqlInsert.Append(vbCrLf).Append("    ,NULL")
            ' Tax rounding is written as an unquoted integer and the closing day through ToSql.
            ' Either one becomes NULL when its combo has no selection (SelectedIndex -1).
            If icoTaxRound.SelectedIndex > -1 Then
                sqlInsert.Append(vbCrLf).Append("    ,").Append(UtilNumber.ToInt(icoTaxRound.SelectedItem.Value))
            Else
                sqlInsert.Append(vbCrLf).Append("    ,NULL")
            End If
            sqlInsert.Append(vbCrLf).Append("    ,").Append(UtilNumber.ToInt(inuSettleM.Value))
            If icoSettleD.SelectedIndex > -1 Then
                sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(icoSettleD.SelectedItem.Value))
            Else
                sqlInsert.Append(vbCrLf).Append("    ,NULL")
            End If
            ' OUT_ORDER is always written as 0.
            sqlInsert.Append(vbCrLf).Append("    ,0")
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedMemo.Text))
            sqlInsert.Append(vbCrLf).Append("    ,").Append(ToSql(iedLogoFilePath.Text))
            sqlInsert.Append(vbCrLf).Append(")")

            G_objDbClient.ExecuteNonQuery(sqlInsert.ToString)

            objSqlDataReader2 = Nothing

            Dim objSqlDataReader3 As Data.Common.DbDataReader = Nothing
            Dim sqlUpdate As New StringBuilder

            ' 更新クエリー
            sqlUpdate.Remove(0, sqlUpdate.Length)
            ' The user name lives in BMT001, not BMT011, so it is saved by a separate UPDATE of
            ' the current user's row.
            sqlUpdate.Append(vbCrLf).Append("UPDATE  BMT001")
            sqlUpdate.Append(vbCrLf).Append("SET")
            sqlUpdate.Append(vbCrLf).Append("     [UPDT_DT]   = NOW() ")
            sqlUpdate.Append(vbCrLf).Append("    ,[UPDT_USER] = ").Append(ToSql(G_stcUserInfo.strUserCd))
            sqlUpdate.Append(vbCrLf).Append("    ,[USER_NM]   = ").Append(ToSql(iedUserNm.Text))
            sqlUpdate.Append(vbCrLf).Append("WHERE [USER_CD]  = ").Append(ToSql(G_stcUserInfo.strUserCd))

            G_objDbClient.ExecuteNonQuery(sqlUpdate.ToString)

            objSqlDataReader3 = Nothing

            ' 執行開始日付 税率格納シート
            Dim objSqlDataReader As Data.Common.DbDataReader = Nothing
            Dim sqlUpdate2 As New StringBuilder

            ' Rows without a start date are skipped. The duplicate-date and missing-rate checks
            ' are made only in btnReg_Click, so any other caller would have to apply them too.
            For loopCnt As Integer = 0 To eshList.MaxRows - 1

                ' 空行はスキップ
                If eshList(LIST_COL_NO.START_DT, loopCnt).Value Is Nothing = True Then Continue For

                sqlUpdate2.Remove(0, sqlUpdate2.Length)

                ' 登録クエリー
                sqlUpdate2.Append(vbCrLf).Append("INSERT INTO BMT014")
                sqlUpdate2.Append(vbCrLf).Append("( ")
                sqlUpdate2.Append(vbCrLf).Append("     [START_DT]")
                sqlUpdate2.Append(vbCrLf).Append("    ,[TAX_RATE]")
                sqlUpdate2.Append(vbCrLf).Append("    ,[UPDT_DT]")
                sqlUpdate2.Append(vbCrLf).Append("    ,[UPDT_USER]")
                sqlUpdate2.Append(vbCrLf).Append("    ,[ISRT_DT]")
                sqlUpdate2.Append(vbCrLf).Append("    ,[ISRT_USER]")
                sqlUpdate2.Append(vbCrLf).Append(")")
                sqlUpdate2.Append(vbCrLf).Append("VALUES")
                sqlUpdate2.Append(vbCrLf).Append("( ")
                sqlUpdate2.Append(vbCrLf).Append("     ").Append(UtilDate.ToSql(eshList(LIST_COL_NO.START_DT, loopCnt).Value))
                ' The rate is appended unquoted, using the cell value's text form. Example: a cell
                ' holding 10 gives the literal 10.
                sqlUpdate2.Append(vbCrLf).Append("    ,").Append(eshList(LIST_COL_NO.TAX_RATE, loopCnt).Value)
                sqlUpdate2.Append(vbCrLf).Append("    ,NOW()")
                sqlUpdate2.Append(vbCrLf).Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))
                sqlUpdate2.Append(vbCrLf).Append("    ,NOW()")
                sqlUpdate2.Append(vbCrLf).Append("    ,").Append(ToSql(G_stcUserInfo.strUserCd))
                sqlUpdate2.Append(vbCrLf).Append(")")

                G_objDbClient.ExecuteNonQuery(sqlUpdate2.ToString)

            Next

            objSqlDataReader = Nothing

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "ValueChanged関数"

    '''<summary>ValueChanged関数</summary>
    '''<remarks>入力項目に値が変わった場合の処理</remarks>
    Protected Overrides Sub TextChanged_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Any input value change marks the form as edited, which FormClosing then asks about.
            ' P_fncClear and P_fncDisp clear the flag after their own changes.
            P_blnChangeFlg = True

        Catch
            Throw
        End Try

    End Sub

#End Region

#End Region

End Class
