Imports System.Reflection
Imports GrapeCity.Win.ElTabelle

''' <summary>
''' The masters of customers, the company, items, item prices and item-detail codes: each job
''' from the main window's menu, typed in through the grids, then the checks and rules they rest on.
''' </summary>
Public Class ItemMasterTests

    ''' <summary>
    ''' The main window every master screen opens in, shown once per test by the constructor.
    ''' </summary>
    Private ReadOnly main As frmREG010

    ''' <summary>
    ''' User "999" is loaded before the main window opens, and the login dialog it shows is answered
    ''' by closing it. Messages are pumped until that handler has run. Customers saved later take
    ''' this user as their sales user.
    ''' </summary>
    Public Sub New()
        NewDatabase()
        G_fncGetUserInfo("999")
        Dim blnLogin As Boolean
        Dialogs(GetType(frmSYS002)) = Sub(f)
                                          blnLogin = True
                                          f.Close()
                                      End Sub
        main = New frmREG010
        main.Show()
        PumpUntil(Function() blnLogin)
    End Sub

    ' ---- typing into a grid as a user does: the keys reach the grid's view ----

    ''' <summary>Types a text (or picks a list entry) into a cell and presses Enter.</summary>
    Private Shared Sub Type(ByVal sheet As Sheet, ByVal intCol As Integer, ByVal intRow As Integer, ByVal strText As String)
        ' Only the first character goes in as a key. A text cell then gets the whole text. A list
        ' cell keeps the entry that first character picked, so list texts given here must differ
        ' in their first character, as 課税 and 非課税 do.
        Dim box As Control = TypeKey(sheet, intCol, intRow, strText(0))
        ' With no edit box left, the key has already set the list cell and there is nothing to
        ' confirm with Enter.
        If box Is Nothing Then Return ' a list cell takes the entry at once
        If TypeOf box Is TextBox Then box.Text = strText
        Press(box, Keys.Enter)
    End Sub

    ''' <summary>Types one key into a cell: it starts the edit (in a list it picks the entry that starts with it); gives the edit box.</summary>
    Private Shared Function TypeKey(ByVal sheet As Sheet, ByVal intCol As Integer, ByVal intRow As Integer, ByVal chrKey As Char) As Control
        sheet.ActivePosition = New Position(intCol, intRow)
        Dim grd = DirectCast(View(sheet), DataGridView)
        Application.DoEvents()
        ' A displayed width of 0 means the cell lies outside the shown columns, so the view
        ' scrolls to it first and the key lands on a visible cell.
        If grd.GetCellDisplayRectangle(intCol, intRow, False).Width = 0 Then grd.FirstDisplayedScrollingColumnIndex = intCol ' scrolled to, as a user does
        Application.DoEvents()
        grd.Focus()
        ' OnKeyPress is protected, so reflection calls it to deliver the key as if typed.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grd, {New KeyPressEventArgs(chrKey)})
        ' The edit box is taken as the grid's last text or combo child, and it is Nothing when the
        ' key needs no box.
        Return grd.Controls.OfType(Of Control)().LastOrDefault(Function(c) TypeOf c Is TextBox OrElse TypeOf c Is ComboBox)
    End Function

    ''' <summary>
    ''' Raises a left double click two pixels inside the cell's top-left corner through the grid's
    ''' protected handler, then lets the screen react.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal sheet As Sheet, ByVal intCol As Integer, ByVal intRow As Integer)
        Dim grd = DirectCast(View(sheet), DataGridView)
        Dim rc As Rectangle = grd.GetCellDisplayRectangle(intCol, intRow, False)
        GetType(DataGridView).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(grd, {New MouseEventArgs(MouseButtons.Left, 2, rc.X + 2, rc.Y + 2, 0)})
        Application.DoEvents()
    End Sub

    ' ---- the jobs ----

    <Fact>
    Public Sub Customers_TwoTypedIn_ShowAgainAfterReopening()
        Dim mst003 = Open(Of frmMST003)(main, main.mnuMST003)
        ' Row 0's code "1" is saved as "0001". Both rows get 内訳書 and 通常 and differ only in their
        ' tax setting.
        For Each r In {New With {.Row = 0, .Cd = "1", .Nm = "顧客一", .Tax = "課税"}, New With {.Row = 1, .Cd = "0002", .Nm = "顧客二", .Tax = "非課税"}}
            Type(mst003.eshList, 0, r.Row, r.Cd)
            Type(mst003.eshList, 1, r.Row, r.Nm)
            Type(mst003.eshList, 3, r.Row, "株式会社" & r.Nm)
            Type(mst003.eshList, 15, r.Row, "内訳書")
            Type(mst003.eshList, 18, r.Row, r.Tax)
            Type(mst003.eshList, 24, r.Row, "通常")
        Next
        ' 非課税 then 課税 again: the unit gets its list back, and F2 opens it with nothing chosen.
        Type(mst003.eshList, 18, 0, "非課税")
        Type(mst003.eshList, 18, 0, "課税")
        ' Column 20 holds the tax unit, and opening it with F2 shows no entry picked.
        mst003.eshList.ActivePosition = New Position(20, 0)
        Press(View(mst003.eshList), Keys.F2)
        Dim cbo = View(mst003.eshList).Controls.OfType(Of ComboBox)().Last()
        Assert.Equal(-1, cbo.SelectedIndex)
        Press(cbo, Keys.Escape)
        ' Three registrations follow. The first is refused for the missing unit, the second for
        ' the missing rounding, and the third saves.
        mst003.btnReg.PerformClick()
        Type(mst003.eshList, 20, 0, "伝票単位")
        mst003.btnReg.PerformClick()
        Type(mst003.eshList, 22, 0, "四捨五入")
        mst003.btnReg.PerformClick()

        ' I0002 comes before the first registration, and the other four messages follow the three
        ' clicks in order.
        Assert.Equal({G_MSG_CD_I0002, "消費税計算単位を入力してください。", "消費税端数処理を入力してください。", "登録します。よろしいですか？", "登録しました。"}, Messages)
        ' 伝票単位 is stored as TAX_UNIT 0 and 四捨五入 as TAX_ROUND 5. The tax-exempt row leaves both
        ' NULL, read back as empty through IFNULL, and both rows carry the logged-in user 999.
        Assert.Equal("0001|顧客一|999|0|0|0|5|0,0002|顧客二|999|0|1|||0", Scalar("SELECT GROUP_CONCAT(CUST_CD || '|' || CUST_NM || '|' || SALES_USER_CD || '|' || OUTTYP_FLG || '|' || TAX_FLG || '|' || IFNULL(TAX_UNIT, '') || '|' || IFNULL(TAX_ROUND, '') || '|' || UNSETTLE_FLG) FROM (SELECT * FROM BMT003 ORDER BY CUST_CD)"))
        mst003.Close()
        Dim again = Open(Of frmMST003)(main, main.mnuMST003)
        ' The reopened screen reads the saved rows back into the same columns.
        Assert.Equal({"0001", "顧客一", "株式会社顧客一", "内訳書", "課税", "伝票単位", "四捨五入"}, {0, 1, 3, 15, 18, 20, 22}.Select(Function(c) again.eshList.Cells(c, 0).Text))
        Assert.Equal({"0002", "顧客二", "非課税", ""}, {0, 1, 18, 20}.Select(Function(c) again.eshList.Cells(c, 1).Text))
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub Company_NameTwoRatesLogoAndSettleDay_ShowAgainAfterReopening()
        ' A small PNG is written under "img" so that the logo path names a real file.
        Dim strLogo As String = IO.Path.Combine(IO.Directory.CreateDirectory("img").FullName, "logo.png")
        Using bmp As New Bitmap(8, 8) : bmp.Save(strLogo) : End Using
        Dim mst011 = Open(Of frmMST011)(main, main.mnuMST011)
        ' An empty company name is refused first, with nothing saved.
        mst011.iedCompanyNm.Text = ""
        mst011.btnReg.PerformClick()
        mst011.iedCompanyNm.Text = "株式会社見積"
        mst011.iedAddress1.Text = "東京都"
        mst011.iedUserNm.Text = "見積太郎"
        mst011.icoSettleD.Text = "15日"
        mst011.inuSettleM.Value = 9
        Dim sh = mst011.eshList
        Dim intRows As Integer = sh.MaxRows
        ' Down on the last row appends a row, at index intRows, for each new start date.
        sh.ActivePosition = New Position(0, intRows - 1)
        Press(View(sh), Keys.Down)
        Type(sh, 0, intRows, "2030/04/01")
        ' A rate typed as 12.5 is a percentage: G_fncGetTaxRate later returns 0.125 and the
        ' reopened list shows 12.50.
        Type(sh, 1, intRows, "12.5")
        Press(View(sh), Keys.Down)
        Type(sh, 0, intRows + 1, "2031/04/01")
        Type(sh, 1, intRows + 1, "15")
        mst011.iedLogoFilePath.Text = strLogo ' (Mono's file dialog can hang on Open while it draws thumbnails: typed here)
        mst011.btnReg.PerformClick()

        Assert.Equal({"会社名を入力してください。", "登録します。よろしいですか？", "登録しました。"}, Messages)
        Assert.Equal("株式会社見積|東京都|9|15|" & strLogo, Scalar("SELECT COMPANY_NM || '|' || ADDRESS1 || '|' || SETTLE_M || '|' || SETTLE_D || '|' || LOGO_FILE_PATH FROM BMT011"))
        ' Saving the company also updates the logged-in user's name held in memory.
        Assert.Equal("見積太郎", G_stcUserInfo.strUserNm)
        Assert.Equal(0.125, G_fncGetTaxRate(#4/1/2030#))
        ' 1 May 2031 comes after the 2031/04/01 start, so 15% applies.
        Assert.Equal(0.15, G_fncGetTaxRate(#5/1/2031#))
        mst011.Close()
        Dim again = Open(Of frmMST011)(main, main.mnuMST011)
        Assert.Equal({"株式会社見積", "見積太郎", "15日", strLogo}, {again.iedCompanyNm.Text, again.iedUserNm.Text, again.icoSettleD.Text, again.iedLogoFilePath.Text})
        Assert.Equal({"2030/04/01", "12.50", "2031/04/01", "15.00"}, {again.eshList.Cells(0, intRows).Text, again.eshList.Cells(1, intRows).Text, again.eshList.Cells(0, intRows + 1).Text, again.eshList.Cells(1, intRows + 1).Text})
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub Company_OnlyRoundingChanged_CloseAsksFirst()
        ' Opening and closing with nothing changed asks nothing.
        Open(Of frmMST011)(main, main.mnuMST011).Close()
        Assert.Empty(Messages)
        Dim mst011 = Open(Of frmMST011)(main, main.mnuMST011)
        ' Moving the rounding to the next entry is the only change, and that alone makes Close
        ' ask.
        mst011.icoTaxRound.SelectedIndex = mst011.icoTaxRound.SelectedIndex + 1
        Answers.Enqueue(DialogResult.No)
        mst011.Close()

        Assert.Equal({"保存されていません。よろしいですか？"}, Messages)
        Assert.False(mst011.IsDisposed)
        mst011.Close()
    End Sub

    <Fact>
    Public Sub SearchBox_FindsTheNextCellHoldingTheText_OnFromTheTop()
        ' Three customers. The search goes on through the cells after the active one and wraps
        ' back to the top past the last.
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT003 (CUST_CD, CUST_NM, DEL_FLG) VALUES ('0001', 'Acme', 0), ('0002', 'Beta Works', 0), ('0003', 'Gamma Build', 0)")
        Dim sh = Open(Of frmMST003)(main, main.mnuMST003).eshList
        Dim found As New List(Of String)
        ' "Build" matches only Gamma Build. From there the first "e" wraps to Acme, the next finds
        ' Beta Works, and the next wraps past Gamma Build, which holds no "e", back to Acme.
        For Each strText In {"Build", "e", "e", "e"}
            main.txtSearch.Text = strText
            Press(main.txtSearch.TextBox, Keys.Enter)
            found.Add(sh(sh.ActivePosition.Column, sh.ActivePosition.Row).Text)
        Next
        Assert.Equal({"Gamma Build", "Acme", "Beta Works", "Acme"}, found)
        ' A match moves the focus into the sheet.
        Assert.True(sh.ContainsFocus)
        main.txtSearch.Text = "Zeta"
        Press(main.txtSearch.TextBox, Keys.Enter)
        ' After the message the next keys go into the box, also once a window manager activates the window again
        ' and Mono gives the open screen the focus.
        Assert.True(main.txtSearch.Focused)
        main.ActiveMdiChild.Focus()
        Application.DoEvents()
        Assert.True(main.txtSearch.Focused)
        ' A hidden column is not searched: the users' passwords.
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT001 (USER_CD, USER_NM, PSWD, DEL_FLG) VALUES ('001', 'Sato', 'secret', 0)")
        ' 'secret' sits only in the hidden password column, so searching for it finds nothing.
        Open(Of frmMST001)(main, main.mnuMST001)
        main.txtSearch.Text = "secret"
        Press(main.txtSearch.TextBox, Keys.Enter)
        ' Nor a list that isn't shown: the company's tax rates beyond the edge of its narrow view.
        Dim rates = Open(Of frmMST011)(main, main.mnuMST011).eshList
        Dim objActive As Position = rates.ActivePosition
        main.txtSearch.Text = "10"
        Press(main.txtSearch.TextBox, Keys.Enter)
        Assert.Equal({objActive.Column, objActive.Row}, {rates.ActivePosition.Column, rates.ActivePosition.Row})
        Assert.False(rates.ContainsFocus)
        Assert.Equal({"該当データが存在しません。", "該当データが存在しません。"}, Messages)
    End Sub

    <Fact>
    Public Sub Items_ArrowsCrossHiddenColumns_TabAndScrollBarShowCellsWhole()
        Dim sh = Open(Of frmMST022)(main, main.mnuMST022).eshList
        Dim grd = View(sh)
        ' A cell shows whole when it lies within the view, left of the vertical scroll bar.
        Dim isWhole = Function(c As Integer) As Boolean
                          Dim rc As Rectangle = grd.GetCellDisplayRectangle(c, 0, False)
                          Return rc.Width = grd.Columns(c).Width AndAlso rc.Right <= grd.Controls.OfType(Of VScrollBar)().First().Left
                      End Function
        sh.ActivePosition = New Position(44, 0) ' 単位数値: left of it, 数量単位 and a hidden column
        Press(grd, Keys.Left)
        ' Left skips the hidden column 43 to reach 42, and Right crosses it back to 44.
        Assert.Equal(42, sh.ActivePosition.Column)
        Press(grd, Keys.Right)
        Assert.Equal(44, sh.ActivePosition.Column)
        ' The scroll bar at its right end shows the last column whole.
        sh.ActivePosition = New Position(0, 0)
        Dim bar = grd.Controls.OfType(Of HScrollBar)().First()
        ' Maximum − LargeChange + 1 is the furthest a user can scroll. Setting Value alone raises
        ' no Scroll event, so OnScroll is invoked through reflection.
        bar.Value = bar.Maximum - bar.LargeChange + 1
        GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {New ScrollEventArgs(ScrollEventType.ThumbPosition, bar.Value)})
        Assert.True(isWhole(sh.MaxColumns - 1))
        ' Tab along the row shows each cell it reaches whole.
        sh.ActivePosition = New Position(0, 0)
        Dim lstCut As New List(Of Integer)
        ' Tab is pressed at most once per column. The loop stops when Tab wraps to the next row,
        ' and every cell reached before that must show whole.
        For i As Integer = 1 To sh.MaxColumns
            Press(grd, Keys.Tab)
            If sh.ActivePosition.Row > 0 Then Exit For
            If Not isWhole(sh.ActivePosition.Column) Then lstCut.Add(sh.ActivePosition.Column)
        Next
        Assert.Empty(lstCut)
        ' Tab from the last column wraps to row 1.
        Assert.Equal(1, sh.ActivePosition.Row)
    End Sub

    <Fact>
    Public Sub ItemUnit_TypedFreeText_KeepsItsFirstKeyAndEditsAgain()
        Dim sh = Open(Of frmMST022)(main, main.mnuMST022).eshList
        ' Column 42 is an editable list. The first key becomes its text, with the caret after it
        ' and nothing selected, so the next key appends rather than replaces.
        Dim cbo = DirectCast(TypeKey(sh, 42, 0, "p"c), ComboBox) ' 数量単位, an editable list
        Assert.Equal({"p", "1", "0"}, {cbo.Text, CStr(cbo.SelectionStart), CStr(cbo.SelectionLength)}) ' the next key goes after it
        cbo.Text = "pcs"
        Press(cbo, Keys.Enter)
        sh.ActivePosition = New Position(42, 0)
        ' F2 reopens the edit with the free text kept, and Escape leaves the stored value as it
        ' was.
        Press(View(sh), Keys.F2)
        cbo = View(sh).Controls.OfType(Of ComboBox)().Last()
        Assert.Equal("pcs", cbo.Text)
        Press(cbo, Keys.Escape)
        Assert.Equal("pcs", sh(42, 0).Text)
    End Sub

    ''' <summary>Codes "001" 色 with 赤 and 青, typed in on the code master and saved.</summary>
    Private Function TypeCodes() As frmMST023
        Dim mst023 = Open(Of frmMST023)(main, main.mnuMST023)
        ' Both rows sit under parent "1" named 色. Parent and child codes are padded to three
        ' digits when saved.
        For Each r In {New With {.Row = 0, .Cd = "1", .Nm = "赤"}, New With {.Row = 1, .Cd = "2", .Nm = "青"}}
            Type(mst023.eshList, 0, r.Row, "1")
            Type(mst023.eshList, 1, r.Row, "色")
            Type(mst023.eshList, 2, r.Row, r.Cd)
            Type(mst023.eshList, 3, r.Row, r.Nm)
        Next
        mst023.btnReg.PerformClick()
        Return mst023
    End Function

    <Fact>
    Public Sub Codes_TwoTypedIn_ShowAgainAfterReopening()
        TypeCodes().Close()
        Assert.Equal("001|001|色|赤,001|002|色|青", Scalar("SELECT GROUP_CONCAT(DETAIL_PCD || '|' || DETAIL_CODE || '|' || PCD_NM || '|' || DETAIL_CODE_NM) FROM (SELECT * FROM BMT023 ORDER BY DETAIL_CODE)"))
        Dim again = Open(Of frmMST023)(main, main.mnuMST023)
        ' Row 1 of the reopened master shows the second code, 002 青.
        Assert.Equal({"001", "色", "002", "青"}, {0, 1, 2, 3}.Select(Function(c) again.eshList.Cells(c, 1).Text))
        Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Messages)
    End Sub

    <Fact>
    Public Sub Items_TwoLevelsTwoItemsWithComboDetailAndCustomerPrice_ShowAgainAfterReopening()
        ' The codes are saved first so the item rows have a detail code 001 named 色 to refer to.
        TypeCodes().Close()
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT003 (CUST_CD, CUST_NM, DEL_FLG) VALUES ('0001', '顧客一', 0)")
        Dim mst022 = Open(Of frmMST022)(main, main.mnuMST022)
        Dim sh = mst022.eshList
        ' Each item code joins level 1, level 2 and column 4, each padded to two digits, so 01, 01
        ' and 01 give 010101. The name joins the two level names with 標準.
        For Each r In {New With {.Row = 0, .L1 = "1", .N1 = "建具", .L2 = "1", .N2 = "ドア"}, New With {.Row = 1, .L1 = "2", .N1 = "家具", .L2 = "1", .N2 = "棚"}}
            For Each c In {New With {.Col = 0, .Text = r.L1}, New With {.Col = 1, .Text = r.N1}, New With {.Col = 2, .Text = r.L2}, New With {.Col = 3, .Text = r.N2},
                           New With {.Col = 4, .Text = "1"}, New With {.Col = 5, .Text = "標準"}, New With {.Col = 6, .Text = "色"}, New With {.Col = 7, .Text = "必須入力"},
                           New With {.Col = 9, .Text = "コンボ"}, New With {.Col = 11, .Text = "1"}, New With {.Col = 41, .Text = "数量"}, New With {.Col = 42, .Text = "個"},
                           New With {.Col = 44, .Text = "1"}, New With {.Col = 45, .Text = "数量入力"}, New With {.Col = 47, .Text = "0"}, New With {.Col = 50, .Text = "課税"}}
                Type(sh, c.Col, r.Row, c.Text)
            Next
        Next
        ' The quantity takes the seeded pattern (typed quantity); the price formula list is typed in through the list edit of its column.
        Dialogs(GetType(frmMST000)) = Sub(f)
                                          Dim mst000 = DirectCast(f, frmMST000)
                                          Type(mst000.eshList, 1, 0, "通常")
                                          Type(mst000.eshList, 2, 0, "A")
                                          mst000.btnReg.PerformClick()
                                          mst000.btnClose.PerformClick()
                                          If mst000.Visible Then mst000.Close()
                                      End Sub
        ' Moving right from the tax column picks the price-formula column, whose list edit the
        ' button opens; 通常 is then chosen there for both rows.
        sh.ActivePosition = New Position(50, 0)
        Press(View(sh), Keys.Right)
        mst022.btnMst000.PerformClick()
        Type(sh, 52, 0, "通常")
        Type(sh, 52, 1, "通常")
        ' A price row for the customer, typed in the price entry of the first item.
        Dialogs(GetType(frmMST024)) = Sub(f)
                                          Dim mst024 = DirectCast(f, frmMST024)
                                          ' 得意先 with customer code 1 is saved as FUNC_ID 2 and
                                          ' SUBKEY_CD 0001, the same kind of row the estimate
                                          ' price test treats as a customer price.
                                          Type(mst024.eshList, 0, 0, "得意先")
                                          Type(mst024.eshList, 2, 0, "1")
                                          Type(mst024.eshList, 4, 0, "指定なし")
                                          Type(mst024.eshList, 7, 0, "指定なし")
                                          Type(mst024.eshList, 27, 0, "1500")
                                          mst024.btnOk.PerformClick()
                                          If mst024.Visible Then mst024.Close()
                                      End Sub
        sh.ActivePosition = New Position(0, 0)
        mst022.btnMst024.PerformClick()
        mst022.btnReg.PerformClick()

        ' Only the last two messages belong to saving the items.
        Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Messages.Skip(5))
        Assert.Equal("010101|建具ドア標準|0|色|1|2|001,020101|家具棚標準|0|色|1|2|001", Scalar("SELECT GROUP_CONCAT(ITEMS_CD || '|' || ITEMS_NM || '|' || CALC_ID || '|' || DETAIL1_TITLE || '|' || DETAIL1_ID1 || '|' || DETAIL1_ID2 || '|' || DETAIL1_PCD) FROM (SELECT * FROM BMT022 ORDER BY ITEMS_CD)"))
        Assert.Equal("010101|2|0001|1500", Scalar("SELECT ITEMS_CD || '|' || FUNC_ID || '|' || SUBKEY_CD || '|' || CAST(PRICE1 AS INTEGER) FROM BMT024"))
        mst022.Close()
        Dim again = Open(Of frmMST022)(main, main.mnuMST022)
        Assert.Equal({"01", "建具", "01", "ドア", "01", "標準", "色", "必須入力", "コンボ", "001", "色"}, {0, 1, 2, 3, 4, 5, 6, 7, 9, 11, 12}.Select(Function(c) again.eshList.Cells(c, 0).Text))
        Assert.Equal("02", again.eshList.Cells(0, 1).Text)
        Assert.NotNull(again.eshList.Rows(0).Tag)
        ' Prices taken from the price entry are a change: closing asks first.
        Dialogs(GetType(frmMST024)) = Sub(f) DirectCast(f, frmMST024).btnOk.PerformClick()
        again.eshList.ActivePosition = New Position(0, 0)
        again.btnMst024.PerformClick()
        Answers.Enqueue(DialogResult.No)
        again.Close()
        Assert.Equal("保存されていません。よろしいですか？", Messages.Last())
    End Sub

    ' ---- the rules the jobs rest on ----

    <Fact>
    Public Sub CustomerChecks_CodeLengthRequiredFieldsAndDuplicates_SaveNothing()
        Dim mst003 = Open(Of frmMST003)(main, main.mnuMST003)
        Dim sh = mst003.eshList
        ' The first registration is refused for the missing code and the second for the missing
        ' formal name. Row 0 is then filled and copied over columns 0 to 26 into row 1, so the
        ' third registration meets a duplicate code, reported with 1-based row numbers.
        Type(sh, 1, 0, "顧客一")
        mst003.btnReg.PerformClick()
        Type(sh, 0, 0, "1")
        mst003.btnReg.PerformClick()
        Type(sh, 3, 0, "正式名")
        Type(sh, 15, 0, "内訳書")
        Type(sh, 18, 0, "非課税")
        Type(sh, 24, 0, "通常")
        sh.Copy(New Range(0, 0, 26, 0), New Position(0, 1), DataTransferMode.All)
        mst003.btnReg.PerformClick()

        Assert.Equal({G_MSG_CD_I0002, "得意先コードを入力してください。", "得意先正式名１を入力してください。",
                      "得意先コードが重複している為、登録できません。" & vbCrLf & "（1行目と2行目）"}, Messages)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM BMT003"))
    End Sub

    <Fact>
    Public Sub CodeChecks_UnknownChildNodeAndDuplicateKey()
        Dim mst023 = Open(Of frmMST023)(main, main.mnuMST023)
        Dim sh = mst023.eshList
        ' Two identical rows. Row 0 also gets child code 9, which is cleared on leaving the cell.
        For Each r In {0, 1}
            Type(sh, 0, r, "1")
            Type(sh, 1, r, "色")
            Type(sh, 2, r, "1")
            Type(sh, 3, r, "赤")
        Next
        Type(sh, 4, 0, "9")
        mst023.btnReg.PerformClick()

        Assert.Equal({"品目詳細ｺｰﾄﾞが重複している為、登録できません。" & vbCrLf & "（1行目と2行目）"}, Messages)
        Assert.Equal("", sh.Cells(4, 0).Text) ' a child code that is no setting code is cleared when the cell is left
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM BMT023"))
    End Sub

    <Fact>
    Public Sub PriceEntry_SameKeyAndConditionTwice_IsRefusedAndNothingHandedBack()
        ' prices starts as Nothing and must stay so when the entry is refused.
        Dim prices() As modBaseStructure.PriceMaster = Nothing
        Dim item As New modBaseStructure.ItemsMaster
        item.Clear()
        item.strItemsCd = "010101"
        Dialogs(GetType(frmMST024)) = Sub(f)
                                          Dim mst024 = DirectCast(f, frmMST024)
                                          For Each r In {0, 1}
                                              Type(mst024.eshList, 0, r, "標準")
                                              Type(mst024.eshList, 4, r, "指定なし")
                                              Type(mst024.eshList, 27, r, "100")
                                          Next
                                          mst024.btnOk.PerformClick()
                                          ' OK on duplicate rows keeps the entry open, so the
                                          ' handler closes it itself, and F_fncShow then returns
                                          ' False.
                                          Assert.True(mst024.Visible)
                                          mst024.Close()
                                      End Sub
        Using mst024 As New frmMST024
            Assert.False(mst024.F_fncShow(prices, item))
        End Using
        Assert.Contains(Messages, Function(m) m.Contains("条件値が重複している為"))
        Assert.Null(prices)
    End Sub

    <Fact>
    Public Sub TaxRate_IsTheLatestStartingOnOrBeforeTheDate()
        ' 8% applies through 30 September 2019 and 10% from 1 October. A time of day on 1 April
        ' 1989 still gets 3%, and a date before the first start gets 0.
        Assert.Equal(0.08, G_fncGetTaxRate(#9/30/2019#))
        Assert.Equal(0.1, G_fncGetTaxRate(#10/1/2019#))
        Assert.Equal(0.03, G_fncGetTaxRate(#4/1/1989 11:00:00 AM#))
        Assert.Equal(0.0, G_fncGetTaxRate(#3/31/1989#))
    End Sub

    <Fact>
    Public Sub CompanyRates_SameDayTwiceOrNoRate_IsRefused()
        Dim mst011 = Open(Of frmMST011)(main, main.mnuMST011)
        Dim sh = mst011.eshList
        mst011.iedAddress1.Text = "東京都"
        mst011.iedUserNm.Text = "見積太郎"
        ' Down on the last row adds a row for a new start date.
        sh.ActivePosition = New Position(0, sh.MaxRows - 1)
        Press(View(sh), Keys.Down)
        ' 2019/10/01 is already a start date, so registering is refused. The same row retyped as
        ' 2035 with no rate is refused next.
        Type(sh, 0, sh.MaxRows - 1, "2019/10/01")
        mst011.btnReg.PerformClick()
        Type(sh, 0, sh.MaxRows - 1, "2035/01/01")
        mst011.btnReg.PerformClick()
        Assert.Equal({"同じ日付は登録できません。", "税率を入力してください。"}, Messages)
        ' Neither refused registration added a row to the rate table.
        Assert.Equal("4", Scalar("SELECT COUNT(*) FROM BMT014"))
    End Sub

End Class
