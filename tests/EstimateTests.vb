''' <summary>
''' Estimate entry: the screen in each mode from the main window, its line, group, name, copy and
''' search dialogs, and the rules its totals, prices, taxes and numbers rest on.
''' </summary>
Public Class EstimateTests
    Implements IDisposable

    ''' <summary>
    ''' The main window for the whole test: every screen the tests drive opens as one of its MDI
    ''' children, and Dispose releases it.
    ''' </summary>
    Private ReadOnly Main As frmREG010

    ''' <summary>
    ''' Each test starts from a new database seeded with one customer, one level, two items and one
    ''' price row, then logs in. After login the estimate screen is the main window's only child,
    ''' which NewEstimate and several tests rely on.
    ''' </summary>
    Public Sub New()
        NewDatabase()
        ' These rows set the prices the totals rest on. A00001 takes 120 and cost 70 from its
        ' price row (FUNC_ID 0, sub key '*'). A00002 has no price row and takes its defaults, 500
        ' and 300, as the price test confirms.
        For Each strSql In {
            "INSERT INTO BMT003 (CUST_CD, DEL_FLG, CUST_NM, FORMAL_NM1, SALES_USER_CD, PRICE_RANK_CD, TAX_FLG, TAX_UNIT, TAX_ROUND, UNSETTLE_FLG, OUTTYP_FLG, OUT_ORDER) VALUES ('0001', 0, '山田商事', '山田商事株式会社', '999', '01', 0, 0, 5, 0, 0, 1)",
            "INSERT INTO BMT021 (LEVEL_CD, DEL_FLG, LEVEL_NM, LVL1_CD, LVL2_CD, LVL1_NM, LVL2_NM, OUT_ORDER) VALUES ('0101', 0, '部材', '01', '01', '建材', '部材', 1)",
            "INSERT INTO BMT022 (ITEMS_CD, DEL_FLG, ITEMS_NM, LEVEL_CD, END_LVL_CD, END_LVL_NM, QUANTITY_TITLE, QUANTITY_UNIT, UNIT_RATE_VALUE, CALC_ID, UNIT_PRICE_DEC, TAX_FLG, PRICE_CALC_ID, DEF_PRICE, DEF_COST, OUT_ORDER) VALUES ('A00001', 0, 'ボルト', '0101', '01', 'ボルト', '数量', '個', 1, 0, 0, 0, 0, 100, 60, 1)",
            "INSERT INTO BMT022 (ITEMS_CD, DEL_FLG, ITEMS_NM, LEVEL_CD, END_LVL_CD, END_LVL_NM, QUANTITY_TITLE, QUANTITY_UNIT, UNIT_RATE_VALUE, CALC_ID, UNIT_PRICE_DEC, TAX_FLG, PRICE_CALC_ID, DEF_PRICE, DEF_COST, OUT_ORDER) VALUES ('A00002', 0, 'ナット', '0101', '02', 'ナット', '数量', '個', 1, 0, 0, 0, 0, 500, 300, 2)",
            "INSERT INTO BMT024 (ITEMS_PRICE_CD, FUNC_ID, SUBKEY_CD, ITEMS_CD, PRICE1, PRICE2) VALUES ('A00001-0', 0, '*', 'A00001', 120, 70)"}
            G_objDbClient.ExecuteNonQuery(strSql)
        Next
        Main = LogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
    End Sub

    ''' <summary>Types into a field and leaves it, as the user does.</summary>
    Private Shared Sub Type(ByVal ctl As Control, ByVal strText As String, ByVal ctlNext As Control)
        ' Focusing the field, setting its text and then focusing the next control makes the
        ' screen's own leave handling run, as it would for a user. DoEvents lets that queued work
        ' finish before the test reads the result.
        ctl.Focus()
        ctl.Text = strText
        ctlNext.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>Adds lines through the line dialog (item code, quantity, group combo index, 0 none), making the groups at the first line.</summary>
    Private Shared Sub AddLines(ByVal reg As frmREG011, ByVal strGroups() As String, ByVal ParamArray lines()() As Object)
        ' The group handler is registered before the line dialog opens it from its group button.
        ' Names are added in order, so the first becomes combo index 1 and the second index 2,
        ' with index 0 left for no group.
        Dialogs(GetType(frmINP003)) = Sub(f)
                                          Dim inp3 = DirectCast(f, frmINP003)
                                          For Each strGroup In strGroups
                                              inp3.iedGroupNm.Text = strGroup
                                              inp3.btnAdd.PerformClick()
                                          Next
                                          inp3.btnOk.PerformClick()
                                      End Sub
        Dialogs(GetType(frmINP001)) = Sub(f)
                                          Dim inp = DirectCast(f, frmINP001)
                                          ' The dialog stays open across lines: each OK stores one
                                          ' line and the next line is typed into the same dialog,
                                          ' and Back closes it after the last.
                                          For Each line In lines
                                              Type(inp.iedItemsCd, CStr(line(0)), inp.inuQuantityValue)
                                              ' The groups are made only once, while the first
                                              ' line is typed, so the group combo holds them
                                              ' before any line sets its index.
                                              If line Is lines(0) AndAlso strGroups.Length > 0 Then inp.btnGroupNm.PerformClick()
                                              Type(inp.inuQuantityValue, CStr(line(1)), inp.iedDetailMemo)
                                              inp.icoGroupNm.SelectedIndex = CInt(line(2))
                                              inp.btnOk.PerformClick()
                                          Next
                                          inp.btnBack.PerformClick()
                                      End Sub
        ' The registered handlers run while their dialogs are open, so the lines are on the sheet
        ' once this click returns.
        reg.btnDetailAdd.PerformClick()
    End Sub

    ''' <summary>The estimate of the login screen: three lines in two groups, a discount, saved.</summary>
    Private Function NewEstimate() As frmREG011
        Dim reg = DirectCast(Main.MdiChildren.Single(), frmREG011)
        Type(reg.iedCustCd, "0001", reg.iedBrandNm)
        reg.iedBrandNm.Text = "倉庫改修"
        reg.btnTabDetail.PerformClick()
        ' Totals traced: A00001 ×10 at 120 is 1200 (cost 700) and A00002 ×2 at 500 is 1000 (cost
        ' 600), both in group 1. A00001 ×5 is 600 (cost 350) in group 2. The sum is 2800, and less
        ' the 200 discount it is 2600.
        AddLines(reg, {"基礎", "仕上"}, {"A00001", 10, 1}, {"A00002", 2, 1}, {"A00001", 5, 2})
        Type(reg.inuDiscount, "200", reg.inuSalesCost)
        reg.btnReg.PerformClick()
        Return reg
    End Function

    ''' <summary>Opens the screen from the menu; its search lists the estimates and picks the given row.</summary>
    Private Function Open(ByVal mnu As ToolStripMenuItem, ByVal intRow As Integer) As frmREG011
        ' One handler serves both search dialogs. It lists the estimates, then confirms the row
        ' asked for, or backs out when the list is shorter, so the screen then opens with no
        ' estimate loaded.
        Dim search As Action(Of Form) = Sub(f)
                                            Dim btnDisp = DirectCast(f.Controls.Find("btnDisp", True)(0), Button)
                                            Dim eshList = DirectCast(f.Controls.Find("eshList", True)(0), GrapeCity.Win.ElTabelle.Sheet)
                                            btnDisp.PerformClick()
                                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, intRow)
                                            DirectCast(f.Controls.Find(If(eshList.MaxRows > intRow, "btnOk", "btnBack"), True)(0), Button).PerformClick()
                                        End Sub
        Dialogs(GetType(frmSRC011)) = search
        Dialogs(GetType(frmSRC012)) = search
        ' With no menu item, only the search handlers are registered, for a search that another
        ' dialog opens later.
        If mnu Is Nothing Then Return Nothing
        mnu.PerformClick()
        ' The menu click opens the screen and runs its search before returning, so the active
        ' child is the screen with the picked estimate loaded.
        Return DirectCast(Main.ActiveMdiChild, frmREG011)
    End Function

    <Fact>
    Public Sub Insert_AfterLogin_SavesEstimateWithNewNumber()
        Dim reg = NewEstimate()

        ' A new number is the two-digit year followed by a five-digit counter starting at 00001,
        ' and a first estimate gets branch 0001.
        Dim strNo1 As String = Date.Today.ToString("yy") & "00001"
        Assert.Equal({G_MSG_CD_Q0001, G_MSG_CD_I0001}, Messages)
        Assert.Equal({strNo1, "0001"}, {reg.iedEstNo1.Text, reg.iedEstNo2.Text})
        Assert.Equal("山田商事", Scalar("SELECT CUST_NM FROM BDT011"))
        ' The branch holds the traced totals (2800, 200, 2600), SEQ_NO 1 and APPROVAL_FLG 0.
        Assert.Equal("2800,200,2600,00,1,0", Scalar("SELECT EST_PRICE || ',' || DISCOUNT || ',' || EST_SUM || ',' || KIND_DIVISION || ',' || SEQ_NO || ',' || APPROVAL_FLG FROM BDT012"))
        ' Detail numbers follow neither entry order nor group: the A00002 line, typed second, is
        ' stored third, after both A00001 lines.
        Assert.Equal("A00001,10,1200,700,1;A00001,5,600,350,2;A00002,2,1000,600,1",
                     Scalar("SELECT group_concat(ITEMS_CD || ',' || QUANTITY_VALUE || ',' || PRICE || ',' || COST || ',' || GROUP_NO, ';') FROM (SELECT * FROM BDT013 ORDER BY DETAIL_NO)"))
        Assert.Equal("1基礎,2仕上", Scalar("SELECT group_concat(GROUP_NO || GROUP_NM) FROM BDT014"))
        ' Only the counter's digits after the first two are compared with those of the estimate
        ' number.
        Assert.Equal(strNo1.Substring(2), Scalar("SELECT CRNT_NO FROM SAT002 WHERE CODE = 'BDT011'").Substring(2))
        ' Once the estimate is saved, the register button is disabled.
        Assert.False(reg.btnReg.Enabled)
    End Sub

    <Fact>
    Public Sub Update_FoundBySearch_ChangesLine()
        NewEstimate()
        Messages.Clear()
        Dim reg = Open(Main.mnuEstUpdate, 0)
        Assert.Equal("見積書作成 - 修正", reg.Text)
        ' The sum read back is the saved 2600, shown with a thousands separator.
        Assert.Equal("2,600", reg.lblEstSum.Text)
        reg.btnTabDetail.PerformClick()
        reg.eshDetail.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 0)
        Dialogs(GetType(frmINP001)) = Sub(f)
                                          Dim inp = DirectCast(f, frmINP001)
                                          Type(inp.inuQuantityValue, "20", inp.iedDetailMemo)
                                          inp.btnOk.PerformClick()
                                      End Sub
        ' The first line's quantity goes from 10 to 20, which makes it 2400. The price becomes
        ' 2400 + 1000 + 600 = 4000 and the sum, less 200, is 3800.
        reg.btnDetailUpd.PerformClick()
        reg.btnReg.PerformClick()

        ' An update asks Q0002 and reports I0003, where an insert uses Q0001 and I0001.
        Assert.Equal({G_MSG_CD_Q0002, G_MSG_CD_I0003}, Messages)
        Assert.Equal("4000,3800", Scalar("SELECT EST_PRICE || ',' || EST_SUM FROM BDT012"))
        Assert.Equal("20", Scalar("SELECT QUANTITY_VALUE FROM BDT013 WHERE DETAIL_NO = 1"))
        ' A deleted line is a change too: closing asks first.
        reg.Close()
        reg = Open(Main.mnuEstUpdate, 0)
        reg.btnTabDetail.PerformClick()
        reg.eshDetail.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 0)
        reg.btnDetailDel.PerformClick()
        ' Answering No to the unsaved-changes question cancels the close, so the form is still
        ' alive.
        Answers.Enqueue(DialogResult.No)
        reg.Close()
        Assert.Equal("保存されていません。よろしいですか？", Messages.Last())
        Assert.False(reg.IsDisposed)
    End Sub

    <Fact>
    Public Sub Reference_TypedNumberPaddedToItsDigitsAndFound_ClearEmptiesNames()
        NewEstimate().Close()
        ' Row 99 lies past the single listed estimate, so the search backs out and the reference
        ' screen opens empty.
        Dim reg = Open(Main.mnuEstReference, 99)
        Assert.Equal("", reg.lblCustNm.Text)
        Type(reg.iedEstNo1, Date.Today.ToString("yy") & "00001", reg.iedEstNo2)
        ' Only "1" is typed as the branch, and the screen pads it to its four digits, "0001".
        Type(reg.iedEstNo2, "1", reg.btnDisp)
        reg.btnDisp.PerformClick()

        Assert.Equal({"0001", "山田商事", "999"}, {reg.iedEstNo2.Text, reg.lblCustNm.Text, reg.iedStaffCd.Text})
        Assert.NotEqual("", reg.lblStaffNm.Text)
        ' Clear empties the customer and the looked-up names, and the charge label goes back to
        ' its caption.
        reg.btnClear.PerformClick()
        Assert.Equal({"", "", "", "得意先担当者"}, {reg.iedCustCd.Text, reg.lblCustNm.Text, reg.lblStaffNm.Text, reg.lblCustCharge.Text})
    End Sub

    <Fact>
    Public Sub VersionUp_AddsNextBranch_DeleteRemovesOnlyIt()
        NewEstimate()
        Messages.Clear()
        ' Version up saves a second branch 0002 with SEQ_NO 2. It copies the three lines, which
        ' leaves six rows in BDT013.
        Dim reg = Open(Main.mnuEstVersionUp, 0)
        reg.btnReg.PerformClick()
        reg.Close()
        Assert.Equal("0001:1,0002:2", Scalar("SELECT group_concat(EST_NO2 || ':' || SEQ_NO) FROM (SELECT * FROM BDT012 ORDER BY EST_NO2)"))
        Assert.Equal("6", Scalar("SELECT COUNT(*) FROM BDT013"))

        ' Row 1 of the search is branch 0002.
        reg = Open(Main.mnuEstReference, 1)
        Assert.Equal({"見積書作成 - 照会", "0002", "山田商事"}, {reg.Text, reg.iedEstNo2.Text, reg.lblCustNm.Text})
        ' Reference mode disables both registering and adding lines.
        Assert.False(reg.btnReg.Enabled)
        Assert.False(reg.btnDetailAdd.Enabled)
        reg.Close()
        ' In delete mode the register button becomes the delete button.
        reg = Open(Main.mnuEstDelete, 1)
        Assert.Equal("削　除", reg.btnReg.Text)
        reg.btnReg.PerformClick()

        Assert.Equal({G_MSG_CD_Q0001, G_MSG_CD_I0001, G_MSG_CD_Q0003, G_MSG_CD_I0004}, Messages)
        ' Deleting branch 0002 keeps the header and the first branch with its three lines and two
        ' groups, which gives 1,1,3,2.
        Assert.Equal("1,1,3,2", Scalar("SELECT (SELECT COUNT(*) FROM BDT011) || ',' || (SELECT COUNT(*) FROM BDT012) || ',' || (SELECT COUNT(*) FROM BDT013) || ',' || (SELECT COUNT(*) FROM BDT014)"))
        ' Deleting the last remaining branch removes the header too.
        Open(Main.mnuEstDelete, 0).btnReg.PerformClick()
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM BDT011"))
    End Sub

    <Fact>
    Public Sub CopyLines_FromAnotherEstimate_AddsThePickedLines()
        NewEstimate()
        Messages.Clear()
        Main.mnuEstInsert.PerformClick()
        Dim reg = DirectCast(Main.ActiveMdiChild, frmREG011)
        reg.btnTabDetail.PerformClick()
        Dim intListed As Integer
        ' Only the search handlers are installed here, so the estimate search opened from the line
        ' copy dialog picks row 0, the saved estimate.
        Open(Nothing, 0)
        Dialogs(GetType(frmINP007)) = Sub(f)
                                          Dim inp7 = DirectCast(f, frmINP007)
                                          inp7.btnEst.PerformClick()
                                          ' Each line fills two sheet rows, so the source's three
                                          ' lines list as 6 rows.
                                          intListed = inp7.eshDetail.MaxRows
                                          Dim grd = inp7.eshDetail.Controls.OfType(Of DataGridView)().First()
                                          ' Row 2 is the top row of the second stored line, A00001
                                          ' ×5. A visible column is used because DataGridView
                                          ' cannot make a hidden cell current.
                                          grd.CurrentCell = grd(grd.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Visible).Index, 2)
                                          inp7.btnImport.PerformClick()
                                          inp7.btnBack.PerformClick()
                                      End Sub
        reg.btnDetailSelAdd.PerformClick()

        Assert.Equal(6, intListed)
        ' The single imported line fills two rows.
        Assert.Equal(2, reg.eshDetail.MaxRows)
        Assert.Equal("A00001", reg.eshDetail.G_fncGetDetail(0).strItemsCd)
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub Header_CustomerPicked_FormalNamesEditedForOneOffCustomer()
        ' A second customer, 0002, with UNSETTLE_FLG 1. The list dialog below picks it as row 1.
        G_objDbClient.ExecuteNonQuery("INSERT INTO BMT003 (CUST_CD, DEL_FLG, CUST_NM, FORMAL_NM1, SALES_USER_CD, PRICE_RANK_CD, TAX_FLG, TAX_UNIT, TAX_ROUND, UNSETTLE_FLG, OUTTYP_FLG, OUT_ORDER) VALUES ('0002', 0, '諸口', '諸口', '999', '01', 0, 0, 5, 1, 0, 2)")
        Dim reg = DirectCast(Main.MdiChildren.Single(), frmREG011)
        Dialogs(GetType(frmLST000)) = Sub(f)
                                          Dim lst = DirectCast(f, frmLST000)
                                          lst.eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 1)
                                          lst.btnOk.PerformClick()
                                      End Sub
        reg.btnCustCd.PerformClick()
        Assert.Equal({"0002", "諸口"}, {reg.iedCustCd.Text, reg.lblCustNm.Text})
        ' The formal-name dialog edits the name, and its OK writes the name back into the header
        ' field.
        Dialogs(GetType(frmINP002)) = Sub(f)
                                          Dim inp2 = DirectCast(f, frmINP002)
                                          inp2.iedFormalNm1.Text = "田中工務店"
                                          inp2.btnOk.PerformClick()
                                      End Sub
        reg.btnFormalNm.PerformClick()

        Assert.Equal("田中工務店", reg.iedFormalNm1.Text)
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub Lines_CopyDeleteRepriceAndClear_KeepTotals()
        Dim reg = DirectCast(Main.MdiChildren.Single(), frmREG011)
        Type(reg.iedCustCd, "0001", reg.iedBrandNm)
        reg.btnTabDetail.PerformClick()
        ' No groups are made, so every line has group index 0.
        AddLines(reg, {}, {"A00001", 10, 0}, {"A00002", 2, 0})
        reg.eshDetail.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 0)
        ' Copy-adding the first line gives three lines in six rows, and 1200 + 1000 + 1200 = 3400.
        reg.btnDetailCopyAdd.PerformClick()
        Assert.Equal({6, 3400}, {reg.eshDetail.MaxRows, CInt(reg.lblPriceSum.ToLong)})

        reg.eshDetail.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 2)
        ' Row 2 is the top row of the copy, so deleting it takes off 1200, leaving 4 rows and
        ' 2200.
        reg.btnDetailDel.PerformClick()
        Assert.Equal({4, 2200}, {reg.eshDetail.MaxRows, CInt(reg.lblPriceSum.ToLong)})

        ' Repricing reads the price table again. A00001 ×10 at 150 makes 1500, plus A00002's 1000,
        ' for 2500.
        G_objDbClient.ExecuteNonQuery("UPDATE BMT024 SET PRICE1 = 150 WHERE ITEMS_CD = 'A00001'")
        reg.btnReplacePrice.PerformClick()
        Assert.Equal(2500, CInt(reg.lblPriceSum.ToLong))

        ' Clearing removes every line and zeroes the total.
        reg.btnDetailClear.PerformClick()
        Assert.Equal({0, 0}, {reg.eshDetail.MaxRows, CInt(reg.lblPriceSum.ToLong)})
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub DetailSheet_KeysPassMergesAndHiddenColumns_LockedValueTakesNoTyping()
        Dim reg = DirectCast(Main.MdiChildren.Single(), frmREG011)
        reg.btnTabDetail.PerformClick()
        AddLines(reg, {}, {"A00001", 10, 0}, {"A00002", 2, 0})
        Dim sh = reg.eshDetail
        sh.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, 0)
        Dim lstReached As New List(Of String)
        ' Nine Tab presses from the first cell of the first line; the positions reached are
        ' checked against the merged layout below.
        For i As Integer = 1 To 9
            Press(View(sh), Keys.Tab)
            lstReached.Add(sh.ActivePosition.Column & "," & sh.ActivePosition.Row)
        Next
        ' A line's top row merges title 2-3 and value 4-5, its bottom row memo 0-1; 6 on are hidden.
        Assert.Equal({"1,0", "2,0", "4,0", "0,1", "2,1", "3,1", "4,1", "5,1", "0,2"}, lstReached)
        ' Column 5 on the bottom row is the last visible column, so Right stays there.
        sh.ActivePosition = New GrapeCity.Win.ElTabelle.Position(5, 1)
        Press(View(sh), Keys.Right)
        Assert.Equal(5, sh.ActivePosition.Column)
        ' The covered half of the locked value (as a click makes it active) takes no typing.
        sh.ActivePosition = New GrapeCity.Win.ElTabelle.Position(5, 0)
        ' OnKeyPress is protected on Control, so it is called through reflection to deliver the
        ' key as if typed into the view.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(View(sh), {New KeyPressEventArgs("1"c)})
        Assert.False(sh.EditState)
    End Sub

    <Fact>
    Public Sub Register_ChecksCustomerLinesQuantityAndDates()
        Dim reg = DirectCast(Main.MdiChildren.Single(), frmREG011)
        ' Four refusals follow, in this order. First the customer is missing. Then, with a
        ' customer, there are no lines. Then the line dialog refuses the empty quantity of the
        ' first line, so only one line (two rows) reaches the sheet. Last, the valid date falls
        ' before the estimate date.
        reg.btnReg.PerformClick()
        Type(reg.iedCustCd, "0001", reg.iedBrandNm)
        reg.iedBrandNm.Text = "倉庫改修"
        reg.btnReg.PerformClick()
        reg.idaValidDt.Value = reg.idaEstDt.Value.AddDays(-1)
        reg.btnTabDetail.PerformClick()
        AddLines(reg, {}, {"A00002", "", 0}, {"A00002", 1, 0})
        reg.btnReg.PerformClick()

        Assert.Equal(4, Messages.Count)
        Assert.Equal(reg.lblCust.Text & G_MSG_CD_W0001, Messages(0))
        Assert.Equal("１件以上の明細を入力してください。", Messages(1))
        Assert.Equal("数量を入力してください。", Messages(2))
        Assert.Equal(2, reg.eshDetail.MaxRows)
        Assert.Contains(reg.lblValidDt.Text, Messages(3))
        ' None of the refused registrations saved a header.
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM BDT011"))
    End Sub

    <Fact>
    Public Sub Numbering_ContinuesTheYearsCounter_CostOverTotalIsFlagged()
        Dim strYy As String = Date.Today.ToString("yy")
        ' This year's counter already stands at yy00041, so the estimate takes yy00042 and the
        ' counter is moved to it.
        G_objDbClient.ExecuteNonQuery("INSERT INTO SAT002 (CODE, SUB_CD, CRNT_NO, START_NO, END_NO) VALUES ('BDT011', '" & strYy & "000', " & strYy & "00041, " & strYy & "00001, " & strYy & "99999)")
        ' A cost of 900 exceeds A00002's price of 500. This raises W0017 and saves the branch with
        ' APPROVAL_FLG 1, where the insert test has 0.
        G_objDbClient.ExecuteNonQuery("UPDATE BMT022 SET DEF_COST = 900")
        Dim reg = DirectCast(Main.MdiChildren.Single(), frmREG011)
        Type(reg.iedCustCd, "0001", reg.iedBrandNm)
        reg.iedBrandNm.Text = "倉庫改修"
        reg.btnTabDetail.PerformClick()
        AddLines(reg, {}, {"A00002", 1, 0})
        reg.btnReg.PerformClick()

        Assert.Equal(strYy & "00042", reg.iedEstNo1.Text)
        Assert.Equal(strYy & "00042", Scalar("SELECT CRNT_NO FROM SAT002"))
        Assert.Contains(G_MSG_CD_W0017, Messages)
        Assert.Equal("1", Scalar("SELECT APPROVAL_FLG FROM BDT012"))
        G_objDbClient.ExecuteNonQuery("UPDATE BMT011 SET SETTLE_M = 12, SETTLE_D = '31'")
        ' With settle month 12 and day 31, 15 November 2024 falls in settle year 2024.
        Assert.Equal(2024, G_fncGetSettleYear(#11/15/2024#, 0))
    End Sub

    <Fact>
    Public Sub SumCalc_RoundsByUnitAndMode_FormulaUsesDetailValues()
        Assert.Equal(32.0, G_fncSumCalc(25, 10.5, TAX_ROUND.ROUND, 10))
        Assert.Equal(31.0, G_fncSumCalc(25, 10.3, TAX_ROUND.CEIL, 10))
        Assert.Equal(30.0, G_fncSumCalc(25, 10.3, TAX_ROUND.FLOOR, 10))
        Assert.Equal(5.0, G_fncSumCalc(25, 0, TAX_ROUND.ROUND, 1, 0, 0, 5))
        Assert.Equal(100.0, G_fncSumCalc(25, 10, TAX_ROUND.ROUND, 1, 0, 100))
        ' With A as 1200 and B as 900, 1200 × 900 / 1000 = 1080. A value that is not a number
        ' makes the formula give 0.
        Assert.Equal(1080.0, G_fncCalcFormula("A*B/1000", "1200", "900"))
        Assert.Equal(0.0, G_fncCalcFormula("A*B", "x", "3"))
        ' 2160 is that 1080 times 2, the value passed as the first argument.
        Assert.Equal(2160.0, G_fncSumCalc(2, 1.0, TAX_ROUND.ROUND, 1, 0, 0, 0, "A*B/1000*#", "1200", "900"))
    End Sub

    <Fact>
    Public Sub GetPrice_CustomerBeforeRankBeforeGeneral_CostOnlyGeneral()
        ' Two more price rows for A00001. One is for price rank '01' (FUNC_ID 1) at 110. The other
        ' is for customer '0001' (FUNC_ID 2) at 100, with quantity condition 1 on 10.
        For Each strSql In {
            "INSERT INTO BMT024 (ITEMS_PRICE_CD, FUNC_ID, SUBKEY_CD, ITEMS_CD, PRICE1, PRICE2) VALUES ('A00001-1', 1, '01', 'A00001', 110, 10)",
            "INSERT INTO BMT024 (ITEMS_PRICE_CD, FUNC_ID, SUBKEY_CD, ITEMS_CD, QUANTITY_DC_ID, QUANTITY_VALUE, PRICE1, PRICE2) VALUES ('A00001-2', 2, '0001', 'A00001', 1, 10, 100, 10)"}
            G_objDbClient.ExecuteNonQuery(strSql)
        Next
        Dim dblPrice, dblCost As Double
        Dim blnRet As Boolean
        Dim results As New List(Of String)
        For Each c In {({"0001", "01", "A00001", "10"}), ({"0001", "01", "A00001", "5"}), ({"0002", "02", "A00001", "10"}), ({"0001", "01", "A00002", "10"})}
            G_fncGetPrice(c(0), c(1), c(2), CLng(c(3)), "", "", "", "", "", dblPrice, dblCost, blnRet)
            results.Add(dblPrice & "/" & dblCost)
        Next
        ' Customer 0001 at quantity 10 meets the customer row and gets 100. At quantity 5 it
        ' misses that row's condition and falls to rank 01, 110. Customer 0002 at rank 02 matches
        ' neither and gets the general 120. A00002 has no rows and takes its defaults. Cost stays
        ' 70, the general row's PRICE2, although the other rows hold 10.
        Assert.Equal({"100/70", "110/70", "120/70", "500/300"}, results)
    End Sub

    <Fact>
    Public Sub EstTax_BySlipOrLine_WithTheCustomersRounding()
        ' An estimate dated 10 January 2020, when the rate table gives 10%. It has two taxable
        ' lines of 1005 (TAX_FLG 0), one line of 777 with TAX_FLG 1 that adds no tax, and a
        ' discount of 10.
        For Each strSql In {
            "INSERT INTO BDT011 (EST_NO1, CUST_CD) VALUES ('T1', '0001')",
            "INSERT INTO BDT012 (EST_NO1, EST_NO2, EST_DT, SALES_COST, DISCOUNT) VALUES ('T1', '0001', '2020-01-10 00:00:00', 0, 10)",
            "INSERT INTO BDT013 (EST_NO1, EST_NO2, DETAIL_NO, PRICE, TAX_FLG) VALUES ('T1', '0001', 1, 1005, 0), ('T1', '0001', 2, 1005, 0), ('T1', '0001', 3, 777, 1)"}
            G_objDbClient.ExecuteNonQuery(strSql)
        Next
        Dim results As New List(Of Long)
        For Each c In {"0, 5", "1, 5", "1, 3", "1, 1"}
            ' Each pass sets the customer's tax unit and rounding. TAX_UNIT 0 taxes the whole slip
            ' and 1 taxes each line, and the customer test shows 0 and 5 are saved for 伝票単位 and
            ' 四捨五入.
            G_objDbClient.ExecuteNonQuery("UPDATE BMT003 SET TAX_UNIT = " & c.Split(","c)(0) & ", TAX_ROUND = " & c.Split(","c)(1))
            results.Add(G_fncGetEstTax("T1", "0001"))
        Next
        G_objDbClient.ExecuteNonQuery("UPDATE BMT003 SET TAX_FLG = 1")
        results.Add(G_fncGetEstTax("T1", "0001"))
        ' By slip, (1005 + 1005 − 10) × 10% is exactly 200. By line, each 1005 gives 100.5.
        ' Rounded up to 101 each less 1 for the discount that is 201, and rounded down to 100 each
        ' it is 199. TAX_ROUND 5 and 1 both give 201 here and 3 gives 199. A customer with TAX_FLG
        ' 1 gets no tax.
        Assert.Equal({200L, 201L, 199L, 201L, 0L}, results)
    End Sub

End Class
