Imports System.IO
Imports System.Reflection
Imports NPOI.HSSF.UserModel

''' <summary>
''' The master screens for users, sections, component kinds, code lists and combo lists, the master
''' lookup and the Excel output, run from the main window's menu or through their callers' F_fncShow.
''' </summary>
Public Class MasterTests
    Implements IDisposable

    ''' <summary>
    ''' The main window that every test opens its screens from; the constructor creates it and
    ''' Dispose disposes it.
    ''' </summary>
    Private ReadOnly Main As frmREG010

    ''' <summary>
    ''' Each test starts on a new database with user 999 loaded. The frmSYS002 handler sets blnLogin
    ''' and closes that dialog, and PumpUntil is given blnLogin as its condition, so the constructor
    ''' returns only after the login dialog has been handled.
    ''' </summary>
    Public Sub New()
        NewDatabase()
        G_fncGetUserInfo("999")
        Main = New frmREG010
        Dim blnLogin As Boolean
        ' Registered before Main.Show, so a login dialog that appears while the window is being
        ' shown already has a handler.
        Dialogs(GetType(frmSYS002)) = Sub(f)
                                           blnLogin = True
                                           f.Close()
                                       End Sub
        Main.Show()
        PumpUntil(Function() blnLogin)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The MDI children go first so no screen a test opened outlives its parent window.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In Main.MdiChildren
            frm.Dispose()
        Next
        Main.Dispose()
    End Sub

    ''' <summary>
    ''' Calls a protected On* method by reflection, so the control runs its own handling as if the
    ''' input were real. GetMethod returns Nothing for a wrong name, and the Invoke then fails.
    ''' </summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    ''' <summary>Clicks a cell (moving there, which ends any edit) and types the text into it.</summary>
    Private Shared Sub Type(ByVal sheet As Control, ByVal intCol As Integer, ByVal intRow As Integer, ByVal strText As String)
        ' DoEvents lets queued messages run before the current cell changes.
        Application.DoEvents()
        Dim grd As DataGridView = View(sheet)
        ' Setting CurrentCell commits any edit still open in the cell being left.
        grd.CurrentCell = grd(intCol, intRow)
        ' With empty text the cell is only selected; tests use this to end an edit or to select a
        ' row.
        If strText = "" Then Return
        ' Only the first character goes in as a key press, which opens the cell's editor; the
        ' whole text is then set on that editor directly.
        Raise(grd, "OnKeyPress", New KeyPressEventArgs(strText(0)))
        ' A read-only cell opens no TextBox editor, so typing into it throws the message that
        ' tests assert on.
        Dim txt = grd.Controls.OfType(Of TextBox)().FirstOrDefault()
        If txt Is Nothing Then Throw New Exception("The cell takes no typing.")
        txt.Text = strText
        Dim keyTab As Keys = Keys.Tab
        ' Tab through ProcessCmdKey commits the editor's text and moves on, as a user's Tab would;
        ' an empty Message is passed with the key.
        grd.GetType().GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grd, {New Message(), keyTab})
    End Sub

    ''' <summary>Types a row of texts from the first column on, then moves on to the next row's first cell.</summary>
    Private Shared Sub TypeRow(ByVal sheet As Control, ByVal intRow As Integer, ByVal ParamArray strTexts() As String)
        ' Text i goes into column i of intRow. For example, TypeRow(sheet, 0, "1", "営業部") fills
        ' cells (0,0) and (1,0) and then selects (0,1).
        For i As Integer = 0 To strTexts.Length - 1
            Type(sheet, i, intRow, strTexts(i))
        Next
        ' Selecting column 0 of the next row, without typing, moves the current cell out of this
        ' row.
        Type(sheet, 0, intRow + 1, "")
    End Sub

    Private Shared Sub DoubleClick(ByVal sheet As Control, ByVal intCol As Integer, ByVal intRow As Integer)
        Dim grd As DataGridView = View(sheet)
        ' Column -1 gives the row header's rectangle, and the click lands 3 pixels inside its
        ' top-left corner.
        Dim rc As Rectangle = grd.GetCellDisplayRectangle(intCol, intRow, False)
        ' A click count of 2 marks this as a double click, and handlers that hit-test at X and Y
        ' find this cell.
        Raise(grd, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, rc.X + 3, rc.Y + 3, 0))
    End Sub

    Private Shared Sub HeaderClick(ByVal sheet As Control, ByVal intCol As Integer)
        Dim grd As DataGridView = View(sheet)
        ' Row index -1 is the column header row.
        Dim rc As Rectangle = grd.GetCellDisplayRectangle(intCol, -1, False)
        Raise(grd, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, rc.X + 3, rc.Y + 3, 0))
    End Sub

    ''' <summary>
    ''' Only a key-down is sent; no key press or key-up follows.
    ''' </summary>
    Private Shared Sub Key(ByVal sheet As Control, ByVal keyData As Keys)
        Raise(View(sheet), "OnKeyDown", New KeyEventArgs(keyData))
    End Sub

    ''' <summary>
    ''' Holds the latest exception caught in a dialog handler until Check rethrows it.
    ''' </summary>
    Private Failure As Exception

    ''' <summary>What to do on a dialog when it opens; a failure closes it and is thrown by Check.</summary>
    Private Sub OnDialog(Of T As Form)(ByVal act As Action(Of T))
        ' Catching the exception and disposing the dialog lets the showing call return. The test
        ' learns of the failure only when it calls Check.
        Dialogs(GetType(T)) = Sub(f)
                                  Try
                                      act(DirectCast(f, T))
                                  Catch ex As Exception
                                      Failure = ex
                                      f.Dispose()
                                  End Try
                              End Sub
    End Sub

    ''' <summary>
    ''' Call this after any call that shows a handled dialog; without it, an assertion that fails
    ''' inside a dialog would go unnoticed.
    ''' </summary>
    Private Sub Check()
        If Failure IsNot Nothing Then Throw New Exception("In a dialog", Failure)
    End Sub

    ''' <summary>Answers the save dialog of the Excel output as a user: types the file over the proposed name and accepts.</summary>
    Private Shared Sub SaveAs(ByVal strFile As String)
        ' The handler is keyed by the non-public nested type DialogForm of CommonDialog, which is
        ' found by reflection.
        Dialogs(GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)) =
            Sub(f)
                ' A breadth-first walk: lst grows while it is read by index, so controls at every
                ' depth are reached.
                Dim lst As New List(Of Control) From {f}
                Dim i As Integer = 0
                Do While i < lst.Count
                    lst.AddRange(lst(i).Controls.Cast(Of Control)())
                    i += 1
                Loop
                ' The file-name box is the first combo whose proposed text ends in .xls; First
                ' throws if no such combo exists.
                lst.OfType(Of ComboBox)().First(Function(c) c.Text.EndsWith(".xls")).Text = strFile
                ' The dialog's AcceptButton is its default button, so this confirms the typed
                ' name.
                DirectCast(f.AcceptButton, Button).PerformClick()
            End Sub
    End Sub

    ''' <summary>The rows of a query, fields joined by | and rows by ;.</summary>
    Private Shared Function Rows(ByVal strSql As String) As String
        ' Each value goes through ToString, so a DBNull field comes out empty, as in the
        ' "002|技術部||" row of the sections test.
        Dim lst As New List(Of String)
        Using rdr = G_objDbClient.ExecuteReader(strSql)
            While rdr.Read()
                lst.Add(String.Join("|", Enumerable.Range(0, rdr.FieldCount).Select(Function(n) rdr(n).ToString())))
            End While
        End Using
        ' A query that returns no rows gives an empty string.
        Return String.Join(";", lst)
    End Function

    ''' <summary>
    ''' Reads the first sheet of an .xls (HSSF) workbook. A missing row becomes "" so that list
    ''' indexes match sheet rows, and each row joins only the cells it holds.
    ''' </summary>
    Private Shared Function ReadXls(ByVal strFile As String) As List(Of String)
        Using fs As New FileStream(strFile, FileMode.Open, FileAccess.Read)
            Dim book As New HSSFWorkbook(fs)
            Dim sh = book.GetSheetAt(0)
            Dim rows As New List(Of String)
            For r As Integer = 0 To sh.LastRowNum
                Dim row = sh.GetRow(r)
                rows.Add(If(row Is Nothing, "", String.Join("|", row.Cells.Select(Function(c) c.ToString()))))
            Next
            Return rows
        End Using
    End Function

    <Fact>
    Public Sub Sections_TypedInEditMode_SavedAndShownAgain_ThenExported()
        Dim mst002 = Open(Of frmMST002)(Main, Main.mnuMST002)
        Assert.True(mst002.btnReg.Visible)
        ' The code typed as "1" is stored as "001", as the query below shows.
        TypeRow(mst002.eshList, 0, "1", "営業部", "営業", "本社")
        ' Row 1 gets a code but a blank name, so the first 登録 is refused.
        TypeRow(mst002.eshList, 1, "002", "")
        mst002.btnReg.PerformClick()
        ' The first click records only the missing-name message.
        Assert.Equal({"部門名を入力してください。"}, Messages)
        TypeRow(mst002.eshList, 1, "002", "技術部")
        mst002.btnReg.PerformClick()
        Assert.Contains("登録しました。", Messages)
        ' The short name and memo of row 002 were never typed, so they come back as empty fields.
        Assert.Equal("001|営業部|営業|本社;002|技術部||", Rows("SELECT SECTION_CD, SECTION_NM, SECTION_NM_S, MEMO FROM BMT002 ORDER BY 1"))
        mst002.btnClose.PerformClick()

        mst002 = Open(Of frmMST002)(Main, Main.mnuMST002)
        ' Reopening shows both saved rows followed by one blank row.
        Assert.Equal({"001", "002", ""}, {mst002.eshList(0, 0).Text, mst002.eshList(0, 1).Text, mst002.eshList(0, 2).Text})
        Dim strFile As String = Path.Combine(Environment.CurrentDirectory, "sections.xls")
        ' The save handler must be in place before the click that opens the save dialog.
        SaveAs(strFile)
        mst002.btnExcelOutput.PerformClick()
        ' The sheet's first three rows are the column headers and then the two saved sections.
        Assert.Equal({"部門コード|部門名|部門名略|備考", "001|営業部|営業|本社", "002|技術部||"}, ReadXls(strFile).Take(3))
        Assert.Empty(Errors())
        ' The folder chosen in the save dialog is stored under SYSTEM_FILE_OUT_PATH.
        Assert.Equal(Environment.CurrentDirectory, G_fncGetSystemConfig("SYSTEM_FILE_OUT_PATH", "*", 1))
        Check()
    End Sub

    <Fact>
    Public Sub Users_TypedWithSectionPickedAndLookedUp_SavedAndShownAgain()
        ' Seeded sections let a typed section code resolve to a section name.
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT002 (SECTION_CD, DEL_FLG, SECTION_NM) VALUES ('001', 0, '営業部'), ('002', 0, '技術部')")
        Dim mst001 = Open(Of frmMST001)(Main, Main.mnuMST001)
        Assert.Equal(50, mst001.eshList.MaxRows)
        TypeRow(mst001.eshList, 0, "1", "山田", "ヤマダ", "2")
        ' The section typed as "2" shows as "002" in column 3, with its name in column 4.
        Assert.Equal({"001", "002", "技術部"}, {mst001.eshList(0, 0).Text, mst001.eshList(3, 0).Text, mst001.eshList(4, 0).Text})
        TypeRow(mst001.eshList, 1, "002", "")
        ' The picker's handler double-clicks the name of its row 0, which picks section 001.
        OnDialog(Of frmMST002)(Sub(pick)
                                           DoubleClick(pick.eshList, 1, 0)
                                       End Sub)
        ' Double-clicking the section name cell of row 1 opens frmMST002 as a picker.
        DoubleClick(mst001.eshList, 4, 1)
        Assert.Equal({"001", "営業部"}, {mst001.eshList(3, 1).Text, mst001.eshList(4, 1).Text})
        mst001.btnReg.PerformClick()
        Assert.Equal("氏名を入力してください。", Messages.Last())
        TypeRow(mst001.eshList, 1, "002", "佐藤")
        mst001.btnReg.PerformClick()
        Assert.Contains("登録しました。", Messages)
        mst001.btnClose.PerformClick()

        mst001 = Open(Of frmMST001)(Main, Main.mnuMST001)
        Assert.Equal({"001|山田|ヤマダ|002|技術部", "002|佐藤||001|営業部"},
                     {0, 1}.Select(Function(r) String.Join("|", Enumerable.Range(0, 5).Select(Function(c) mst001.eshList(c, r).Text))))
        ' The save left the existing user 999 in place: it is the next code above 002.
        Assert.Equal("999", Scalar("SELECT MIN(USER_CD) FROM BMT001 WHERE USER_CD > '002'"))
        Check()
    End Sub

    <Fact>
    Public Sub ComponentKinds_Renamed_SavedWithDivisionJoined()
        Dim mst111 = Open(Of frmMST111)(Main, Main.mnuMST111)
        ' The screen opens on the seeded kind with code 0.
        Assert.Equal("0|指定なし", mst111.eshList(0, 0).Text & "|" & mst111.eshList(1, 0).Text)
        ' Both columns fit the sheet: a Tab to the name leaves the code in view.
        Press(View(mst111.eshList), Keys.Tab)
        Assert.Equal(1, mst111.eshList.ActivePosition.Column)
        Assert.True(View(mst111.eshList).GetCellDisplayRectangle(0, 0, False).Width > 0, "the code column scrolled away")
        ' The code is the key that 登録 updates by: it takes no typing.
        Assert.Equal("The cell takes no typing.", Assert.Throws(Of Exception)(Sub() Type(mst111.eshList, 0, 0, "5")).Message)
        Type(mst111.eshList, 1, 0, "本体")
        ' Selecting column 0 again commits the edited name before 登録.
        Type(mst111.eshList, 0, 0, "")
        mst111.btnReg.PerformClick()
        Assert.Contains("登録しました。", Messages)
        ' The saved division name is the kind name with 00 appended.
        Assert.Equal("本体|本体00", Scalar("SELECT KIND_NM || '|' || KIND_DIVISION_NM FROM BMT111"))
        mst111.btnClose.PerformClick()
        mst111 = Open(Of frmMST111)(Main, Main.mnuMST111)
        Assert.Equal("本体", mst111.eshList(1, 0).Text)
        Check()
    End Sub

    <Fact>
    Public Sub CodeList_FormulasChecked_SavedInOrder()
        OnDialog(Of frmMST000)(Sub(mst000)
                                           ' Selects the seeded row without typing.
                                           Type(mst000.eshList, 1, 0, "") ' the seeded pattern
                                           Key(mst000.eshList, Keys.Down)
                                           Type(mst000.eshList, 1, 1, "面積")
                                           Type(mst000.eshList, 2, 1, "A*B")
                                           Key(mst000.eshList, Keys.Down)
                                           Type(mst000.eshList, 1, 2, "周長")
                                           Type(mst000.eshList, 2, 2, "(A+B)*2")
                                           ' This 登録 is refused because the formula contains the
                                           ' number 2; the first expected message names it.
                                           mst000.btnReg.PerformClick()
                                           ' Replacing 2 with C makes the formula acceptable.
                                           Type(mst000.eshList, 2, 2, "(A+B)*C")
                                           Type(mst000.eshList, 1, 2, "")
                                           ' btnUp2 moves 周長 above 面積. After the save, FLG_ID and
                                           ' OUT_ORDER follow the new order: 0 数量入力, 1 周長, 2 面積.
                                           mst000.btnUp2.PerformClick()
                                           mst000.btnReg.PerformClick()
                                           mst000.btnClose.PerformClick()
                                       End Sub)
        Dim mst = New frmMST000
        mst.F_fncShow("BMT022.CALC_ID", "計算式")
        Check()
        ' The first three messages are the formula rejection, the confirmation and the completion.
        Assert.Equal({"計算式が誤っています。「2」は登録できません。", "登録します。よろしいですか？", "登録しました。"}, Messages.Take(3))
        Assert.Equal("0|数量入力|;1|周長|(A+B)*C;2|面積|A*B", Rows("SELECT FLG_ID, VALUE1, VALUE2 FROM SAT004 WHERE KIND_CD = 'BMT022.CALC_ID' ORDER BY OUT_ORDER"))
    End Sub

    <Fact>
    Public Sub ComboList_TypedMovedAndSaved_LengthLimited()
        OnDialog(Of frmMST015)(Sub(mst015)
                                           Type(mst015.eshList, 0, 0, "個")
                                           Key(mst015.eshList, Keys.Down)
                                           Type(mst015.eshList, 0, 1, "セット箱")
                                           ' Selecting row 0 commits row 1 and puts 個 in place for
                                           ' btnDown2, which moves it below セット箱.
                                           Type(mst015.eshList, 0, 0, "")
                                           mst015.btnDown2.PerformClick()
                                           mst015.btnReg.PerformClick()
                                           mst015.btnClose.PerformClick()
                                       End Sub)
        Dim mst = New frmMST015
        ' With a limit of 4, the four-character セット箱 is saved as セッ, so the limit counts each of
        ' these full-width characters as two.
        mst.F_fncShow("BMT022.UNIT", "単位", 4)
        Check()
        Assert.Equal("セッ;個", Rows("SELECT VALUE1 FROM BMT015 WHERE KIND_CD = 'BMT022.UNIT' ORDER BY OUT_ORDER"))
    End Sub

    <Fact>
    Public Sub Lookup_SearchesAndReturnsPick_AndOpensDetailMaster()
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT001 (USER_CD, DEL_FLG, USER_NM) VALUES ('001', 0, '山田'), ('002', 0, '佐藤')")
        OnDialog(Of frmLST000)(Sub(lst)
                                           ' On opening, the lookup lists both seeded user codes.
                                           Assert.Equal("001;002", String.Join(";", Enumerable.Range(0, lst.eshList.MaxRows).Select(Function(r) lst.eshList(0, r).Text)))
                                           ' List cells take no typing, so row 0 still reads 001.
                                           Assert.Equal("The cell takes no typing.", Assert.Throws(Of Exception)(Sub() Type(lst.eshList, 0, 0, "Beta")).Message)
                                           Assert.Equal("001", lst.eshList(0, 0).Text)
                                           ' The name filter 佐 narrows the list to one row.
                                           lst.iedName.Text = "佐"
                                           lst.btnDisp.PerformClick()
                                           Assert.Equal(1, lst.eshList.MaxRows)
                                           ' Double-clicking row 0 returns that user as the pick.
                                           DoubleClick(lst.eshList, 1, 0)
                                       End Sub)
        Dim rc = New frmLST000().F_fncShow(MASTER_NO.USER)
        Check()
        Assert.True(rc.blnReturn)
        Assert.Equal("002|佐藤", rc.strCode & "|" & rc.strName)

        OnDialog(Of frmLST000)(Sub(lst)
                                           ' Back after Ok leaves nothing picked, so blnReturn is
                                           ' False.
                                           lst.btnOk.PerformClick()
                                           lst.btnBack.PerformClick()
                                       End Sub)
        Assert.False(New frmLST000().F_fncShowDouble(MASTER_NO.DETAIL_PCD).blnReturn)
        Assert.Empty(Errors())

        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT023 (DETAIL_PCD, DETAIL_CODE, PCD_NM, DETAIL_CODE_NM) VALUES ('01', 'A', '色', '赤'), ('01', 'B', '色', '青')")
        Dim blnOpened As Boolean
        ' The detail master opened from the lookup is only recorded and then closed.
        Dialogs(GetType(frmMST023)) = Sub(f)
                                           blnOpened = True
                                           f.Close()
                                       End Sub
        OnDialog(Of frmLST000)(Sub(lst)
                                           lst.btnMST.PerformClick()
                                           ' Selects row 1 of the sub list, which holds B, without
                                           ' typing.
                                           Type(lst.eshSubList, 0, 1, "")
                                           lst.btnOk.PerformClick()
                                       End Sub)
        rc = New frmLST000().F_fncShowDouble(MASTER_NO.DETAIL_PCD)
        Check()
        Assert.True(blnOpened)
        ' The code and name come from the parent 01/色, and the sub code and sub name come from the
        ' chosen row B/青.
        Assert.Equal("01|色|B|青", String.Join("|", rc.strCode, rc.strName, rc.strSubCode, rc.strSubName))
        Check()
    End Sub

    <Fact>
    Public Sub Users_ChecksBeforeSaving_NothingWritten()
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT002 (SECTION_CD, DEL_FLG, SECTION_NM) VALUES ('001', 0, '営業部')")
        Dim mst001 = Open(Of frmMST001)(Main, Main.mnuMST001)
        ' Code 999 is refused, as the first expected message shows.
        TypeRow(mst001.eshList, 0, "999", "別人")
        mst001.btnReg.PerformClick()
        TypeRow(mst001.eshList, 0, "1", "山田", "", "001")
        ' Both rows use code 1, which gives the duplicate message; section 9 does not exist, so it
        ' is cleared.
        TypeRow(mst001.eshList, 1, "1", "佐藤", "", "9")
        Assert.Equal("", mst001.eshList(3, 1).Text)
        mst001.btnReg.PerformClick()
        ' With the duplicate fixed and all sections deleted, section 001 in row 0 fails as
        ' 部門コードが誤っています.
        Type(mst001.eshList, 0, 1, "2")
        G_objDbClient.ExecuteNonQuery("DELETE FROM BMT002")
        mst001.btnReg.PerformClick()
        Assert.Equal({"氏名コードに 999 は登録できません。", "氏名コードが重複している為、登録できません。" & vbCrLf & "（1行目と2行目）", "部門コードが誤っています。"}, Messages.Skip(1))
        ' None of the three clicks wrote anything: only the pre-existing user 999 is in the table.
        Assert.Equal("999", Rows("SELECT USER_CD FROM BMT001"))
        Check()
    End Sub

    <Fact>
    Public Sub Users_HeaderClick_SortsUpThenDown()
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT001 (USER_CD, DEL_FLG, USER_NM) VALUES ('001', 0, '山田'), ('002', 0, '佐藤'), ('003', 0, '鈴木')")
        Dim mst001 = Open(Of frmMST001)(Main, Main.mnuMST001)
        ' Collects the names in column 1, skipping blank rows.
        Dim names = Function() String.Join("|", Enumerable.Range(0, mst001.eshList.MaxRows).Select(Function(r) mst001.eshList(1, r).Text).Where(Function(t) t <> ""))
        ' The first header click sorts ascending and the second sorts descending.
        HeaderClick(mst001.eshList, 1)
        Assert.Equal("佐藤|山田|鈴木", names())
        HeaderClick(mst001.eshList, 1)
        Assert.Equal("鈴木|山田|佐藤", names())
        Assert.Equal("鈴木", mst001.eshList(1, 0).Text)
        Check()
    End Sub

    <Fact>
    Public Sub Users_RowHeaderCopiesRow_DownAddsRow_CloseAsks()
        Dim mst001 = Open(Of frmMST001)(Main, Main.mnuMST001)
        TypeRow(mst001.eshList, 0, "1", "山田")
        ' Double-clicking the row header of row 0 copies that row into a new row 1, which raises
        ' the row count from 50 to 51.
        DoubleClick(mst001.eshList, -1, 0)
        Assert.Equal({"001", "山田", "001", "山田", ""}, {mst001.eshList(0, 0).Text, mst001.eshList(1, 0).Text, mst001.eshList(0, 1).Text, mst001.eshList(1, 1).Text, mst001.eshList(0, 2).Text})
        Assert.Equal(51, mst001.eshList.MaxRows)
        ' Row 50 is the last of 51 rows, so pressing Down there adds row 52.
        Type(mst001.eshList, 0, 50, "")
        Key(mst001.eshList, Keys.Down)
        Assert.Equal(52, mst001.eshList.MaxRows)
        ' The queued No keeps the form open on the first unsaved-changes prompt; with nothing
        ' queued, the second prompt lets the form close.
        Answers.Enqueue(DialogResult.No)
        mst001.btnClose.PerformClick()
        Assert.False(mst001.IsDisposed)
        mst001.btnClose.PerformClick()
        Assert.True(mst001.IsDisposed)
        Assert.Equal({"保存されていません。よろしいですか？", "保存されていません。よろしいですか？"}, Messages.Skip(1))
        Check()
    End Sub

End Class
