Imports System.Reflection
Imports DataDynamics.ActiveReports

''' <summary>
''' Estimate printing: the print dialog, the printer choice, the preview and the estimate report
''' with its line statement, run on an estimate saved by SQL.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Each test gets a fresh database. User 999's info is loaded directly, so no login window is
    ''' shown and G_stcUserInfo is filled before any report code runs.
    ''' </summary>
    Public Sub New()
        NewDatabase()
        G_fncGetUserInfo("999")
    End Sub

    ''' <summary>
    ''' Saves estimate E000001-0001 for customer C001, line n in group lineGroups(n - 1) (named
    ''' 工事g): item I0nn 品目n, quantity n, unit price 1000, price n * 1000.
    ''' </summary>
    Private Shared Sub SaveEstimate(ByVal lineGroups As IEnumerable(Of Integer), Optional ByVal lngDiscount As Long = 0)
        ' The customer row carries OUTTYP_FLG 0. The BDT011 header carries the formal name,
        ' honorific and BRAND_NM that the report prints; BRAND_NM also names the single line of
        ' the set output.
        Dim sql As New List(Of String) From {
            "INSERT INTO BMT003 (CUST_CD, CUST_NM, OUTTYP_FLG, TAX_FLG, TAX_UNIT, TAX_ROUND) VALUES ('C001', '山田建設', 0, 0, 0, 3)",
            "INSERT INTO BDT011 (EST_NO1, CUST_CD, CUST_NM, FORMAL_NM1, CUST_HONORIFIC, BRAND_NM) VALUES ('E000001', 'C001', '山田建設', '山田建設株式会社', '御中', '本社改修')"}
        ' n serves as the detail number, the item number and the quantity at once. lngSum collects
        ' the line prices, so with TwoGroups it ends at 1000 × (1 + … + 20) = 210,000.
        Dim lngSum As Long = 0, n As Integer = 0
        ' Distinct writes one BDT014 row per group, however many lines share it: {1, 2, 1, 2}
        ' writes groups 1 and 2 once each.
        For Each g As Integer In lineGroups.Distinct()
            sql.Add(String.Format("INSERT INTO BDT014 (EST_NO1, EST_NO2, GROUP_NO, GROUP_NM) VALUES ('E000001', '0001', {0}, '工事{0}')", g))
        Next
        ' Lines keep their input order here, so detail order can differ from group order, which
        ' GroupOrder_OnlyForGroupSort relies on.
        For Each g As Integer In lineGroups
            n += 1
            lngSum += n * 1000
            ' {0:000} pads the item code to three digits (n = 7 gives I007) while the name stays
            ' unpadded (品目7), the form the assertions search for.
            sql.Add(String.Format("INSERT INTO BMT022 (ITEMS_CD, ITEMS_NM, DETAIL1_TITLE) VALUES ('I{0:000}', '品目{0}', '仕様')", n))
            sql.Add(String.Format("INSERT INTO BDT013 (EST_NO1, EST_NO2, DETAIL_NO, ITEMS_CD, QUANTITY_VALUE, DETAIL1_VALUE, UNIT, UNIT_PRICE, PRICE, GROUP_NO, TAX_FLG) " &
                                  "VALUES ('E000001', '0001', {0}, 'I{0:000}', {0}, 'A', '個', 1000, {1}, {2}, 0)", n, n * 1000, g))
        Next
        ' EST_SUM is stored net of the discount: TwoGroups with a 10,000 discount stores 200,000.
        sql.Add(String.Format("INSERT INTO BDT012 (EST_NO1, EST_NO2, EST_DT, VALID_DT, SALES_COST, DISCOUNT, EST_SUM) " &
                              "VALUES ('E000001', '0001', '2024-05-01 00:00:00', '2024-05-31 00:00:00', 0, {0}, {1})", lngDiscount, lngSum - lngDiscount))
        ' The statements run in list order, so the customer and header rows exist before their
        ' lines and the totals row.
        sql.ForEach(Sub(s) G_objDbClient.ExecuteNonQuery(s))
    End Sub

    Private Shared Function TwoGroups() As IEnumerable(Of Integer)
        Return Enumerable.Repeat(1, 12).Concat(Enumerable.Repeat(2, 8))
    End Function

    ''' <summary>The controls a laid-out page holds (the page keeps them for drawing only).</summary>
    Private Shared Function Items(ByVal page As Document.Page) As List(Of ARControl)
        ' The page has only a non-public Items property for its laid-out controls, so it is read
        ' by reflection.
        Return DirectCast(GetType(Document.Page).GetProperty("Items", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(page), List(Of ARControl))
    End Function

    ''' <summary>What the page shows: the non-empty texts of its controls, or of those with the given name.</summary>
    Private Shared Function Texts(ByVal page As Document.Page, Optional ByVal strName As String = Nothing) As List(Of String)
        ' Empty texts are dropped, so a control that is laid out but blank counts as absent in the
        ' Assert.Empty checks.
        Return Items(page).OfType(Of TextControl)().Where(Function(c) strName Is Nothing OrElse c.Name = strName).
            Select(Function(c) c.Text).Where(Function(s) s <> "").ToList()
    End Function

    ''' <summary>Detail rows on the page (each row draws its right border Line37).</summary>
    Private Shared Function Rows(ByVal page As Document.Page) As Integer
        ' Counting the Line37 controls counts every row, including filler rows that carry no text.
        Return Items(page).Where(Function(c) c.Name = "Line37").Count()
    End Function

    ''' <summary>Where the text of each page of a PDF ends on the right, in points (poppler's pdftotext); none while the file can't be read yet.</summary>
    Private Shared Function TextRights(ByVal strPdf As String) As List(Of Double)
        ' pdftotext with -bbox writes each word with its bounding box as HTML to standard output;
        ' -q keeps warnings off that stream.
        Dim psi As New ProcessStartInfo("pdftotext", "-q -bbox """ & strPdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim strHtml As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' A nonzero exit, as while the file is still being written, gives an empty list, so
            ' callers poll until the page count appears.
            If p.ExitCode <> 0 Then Return New List(Of Double)
            ' The text before the first "<page " is header and is skipped. Each page yields its
            ' largest xMax, and a page without words yields 0 through DefaultIfEmpty.
            Return strHtml.Split({"<page "}, StringSplitOptions.None).Skip(1).
                Select(Function(s) Text.RegularExpressions.Regex.Matches(s, "xMax=""([0-9.]+)""").Cast(Of Text.RegularExpressions.Match)().
                    Select(Function(m) Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)).DefaultIfEmpty(0).Max()).ToList()
        End Using
    End Function

    ''' <summary>Runs the estimate report of the print dialog's owner, as the report dialog does.</summary>
    Private Shared Function RunReport(ByVal bytMode1 As Byte, ByVal bytMode2 As Byte, ByVal bytMode3 As Byte) As Document.Pages
        ' The tests use bytMode1 1 for the set output. For bytMode3 they pass 1 or
        ' Const_Report.ESTIMATION, which gather lines by group, or ESTIMATION_NO_ITEM, which keeps
        ' detail order.
        Dim no As New NoStructure With {.strNo1 = "E000001", .strNo2 = "0001", .bytMode1 = bytMode1, .bytMode2 = bytMode2, .bytMode3 = bytMode3}
        Using dlg As New frmREG011_01
            ' rpt is typed Object, so G_fncRunDocument and Document are late-bound calls on
            ' whatever report the dialog returns.
            Dim rpt As Object = dlg.G_fncGetReport()
            Assert.True(rpt.G_fncRunDocument(no, "PDF", "見積書"))
            ' The pages are returned after the dialog is disposed; callers only read the controls
            ' laid out on them.
            Return rpt.Document.Pages
        End Using
    End Function

    <Fact>
    Public Sub PrintFromDialog_PreviewsThenPrintsEstimateAndLineStatement_AndStampsDate()
        SaveEstimate(TwoGroups())
        ' The lblCondMemo caption is changed so the test can see the report read it: page 1 must
        ' show 支払方法.
        G_objDbClient.ExecuteNonQuery("UPDATE SAT001 SET VALUE2 = '支払方法' WHERE KIND_CD = 'SYSTEM_PROPERTY' AND VALUE3 = 'lblCondMemo'")
        Dim pdfDir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        ' Counting the files beforehand lets the test detect the new PDF without knowing its name;
        ' a missing folder counts as zero.
        Dim pdfs As Integer = If(IO.Directory.Exists(pdfDir), IO.Directory.GetFiles(pdfDir).Length, 0)
        Dim preview As Document.Pages = Nothing
        ' This snapshot of open forms is compared after the run to find any window the print path
        ' left open.
        Dim forms As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
        ' Each handler runs once, when TestSupport's watcher sees that form shown modally. The
        ' chain runs from this dialog to frmRPT000 and then to the preview frmRPT000_01.
        Dialogs(GetType(frmREG011_01)) = Sub(f)
                                              Dim dlg = DirectCast(f, frmREG011_01)
                                              Assert.Equal("内訳書", dlg.icoOuttypFlg.Text)
                                              dlg.chkDetail.Checked = True
                                              dlg.btnOk.PerformClick()
                                          End Sub
        Dialogs(GetType(frmRPT000)) = Sub(f)
                                          Dim rpt = DirectCast(f, frmRPT000)
                                          Assert.Equal("PDF", rpt.iliPrinter.SelectedItem.Content)
                                          rpt.btnView.PerformClick()
                                          ' Back is clicked only after the View call has returned,
                                          ' by which time the preview handler has printed.
                                          rpt.btnBack.PerformClick()
                                      End Sub
        Dialogs(GetType(frmRPT000_01)) = Sub(f)
                                             Dim vie = DirectCast(f, frmRPT000_01).vieReport
                                             ' The pages are kept before printing, so the
                                             ' assertions check what the preview showed.
                                             preview = vie.Document.Pages
                                             vie.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)().
                                                 Single(Function(t) t.Text = " 印刷 (PDF)").PerformClick()
                                         End Sub

        ' With the last argument False, the type shows 内訳書 and chkDetail can be checked, unlike
        ' the second test.
        Assert.True(New frmREG011_01().F_fncShow("E000001", "0001", "C001", Const_Report.ESTIMATION, False))

        Assert.Empty(Errors())
        ' No form is left open (a hidden print status window would keep the program from ending).
        Assert.Empty(Application.OpenForms.Cast(Of Form)().Except(forms).Select(Function(f) f.Text))
        ' The estimate's two pages, then the line statement.
        Assert.Equal(3, preview.Count)
        ' p1 holds the header fields and group 1; p2 holds group 2 and the totals.
        Dim p1 = preview(0), p2 = preview(1)
        Assert.Equal({"1", "2"}, Texts(p1, "txtPage").Concat(Texts(p1, "txtAllPage")))
        Assert.Equal({"2", "2"}, Texts(p2, "txtPage").Concat(Texts(p2, "txtAllPage")))
        ' ¥231,000 is the 210,000 of lines plus the 21,000 of tax asserted on page 2.
        Assert.Equal({"山田建設株式会社", "御中", "E000001-0001", "2024年05月01日", "¥231,000-", "支払方法"},
                     {"txtFormalNm", "txtCustHonorific", "txtEstNo", "txtEstDt", "txtEstSum", "lblCondMemo"}.Select(Function(s) Texts(p1, s).Single()))
        ' Filtering the expected list through Contains shows which texts are missing when the
        ' assertion fails. txtTotal stays blank on page 1 because totals print only on the last
        ' page.
        Assert.Equal({"【工事1】", "品目1", "品目12", "小計", "78,000"}, {"【工事1】", "品目1", "品目12", "小計", "78,000"}.Where(Function(s) Texts(p1).Contains(s)))
        Assert.Empty(Texts(p1, "txtTotal"))
        Assert.Equal({"【工事2】", "品目20", "132,000"}, {"【工事2】", "品目20", "132,000"}.Where(Function(s) Texts(p2).Contains(s)))
        Assert.Equal({"210,000", "21,000"}, Texts(p2, "txtTotal").Concat(Texts(p2, "txtTax")))
        Assert.Equal({"明　細　書", "品目20"}, {"明　細　書", "品目20"}.Where(Function(s) Texts(preview(2)).Contains(s)))
        ' Printing stamps today's date into PRINTOUT_DT; only the day is compared, so the time of
        ' day doesn't matter.
        Assert.Equal(Now.ToString("yyyy/MM/dd"), CDate(Scalar("SELECT PRINTOUT_DT FROM BDT012 WHERE EST_NO1 = 'E000001'")).ToString("yyyy/MM/dd"))
        ' The PDF appears after printing returns, so messages are pumped for up to ten seconds
        ' before its existence is asserted.
        PumpUntil(Function() IO.Directory.GetFiles(pdfDir).Length > pdfs)
        Assert.True(IO.Directory.GetFiles(pdfDir).Length > pdfs, "no PDF under ~/PDF")
        ' Every page printed at the preview's size: its text reaches past the middle of the A4 paper.
        Dim strPdf As String = IO.Directory.GetFiles(pdfDir).OrderBy(Function(s) IO.File.GetLastWriteTime(s)).Last()
        ' Waits until pdftotext reads all three pages.
        PumpUntil(Function() TextRights(strPdf).Count = 3)
        ' 595 points is the A4 width, so each page's text must end between 297.5 and 595 points.
        Assert.All(TextRights(strPdf), Sub(x) Assert.InRange(x, 595 / 2, 595))
    End Sub

    <Fact>
    Public Sub SalesCostLocksTypeAndDetail_NoPrinterChosenDoesNothing()
        SaveEstimate(TwoGroups())
        Dim blnPreview As Boolean = False
        Dialogs(GetType(frmREG011_01)) = Sub(f)
                                              Dim dlg = DirectCast(f, frmREG011_01)
                                              ' With the last F_fncShow argument True, the dialog
                                              ' shows 完成セット and disables chkDetail. OK then leads
                                              ' to the printer dialog, and Back leaves.
                                              Assert.Equal("完成セット", dlg.icoOuttypFlg.Text)
                                              Assert.False(dlg.chkDetail.Enabled)
                                              dlg.btnOk.PerformClick()
                                              dlg.btnBack.PerformClick()
                                          End Sub
        Dialogs(GetType(frmRPT000)) = Sub(f)
                                          Dim rpt = DirectCast(f, frmRPT000)
                                          ' With no printer chosen, the View and Print clicks must
                                          ' produce no preview, no message and no print date.
                                          rpt.iliPrinter.SelectedIndex = -1
                                          rpt.btnView.PerformClick()
                                          rpt.btnPrint.PerformClick()
                                          rpt.btnBack.PerformClick()
                                      End Sub
        Dialogs(GetType(frmRPT000_01)) = Sub(f) blnPreview = True

        Call New frmREG011_01().F_fncShow("E000001", "0001", "C001", Const_Report.ESTIMATION, True)

        Assert.False(blnPreview)
        Assert.Empty(Messages)
        ' Scalar turns a null PRINTOUT_DT into "", so this shows the date was never stamped.
        Assert.Equal("", Scalar("SELECT PRINTOUT_DT FROM BDT012 WHERE EST_NO1 = 'E000001'"))
    End Sub

    <Fact>
    Public Sub Pages_HoldFourteenRowsThenTwentyFour_TotalsOnLastOnly()
        ' 30 lines in one group: header, 13 lines; 17 lines, subtotal, 6 filler rows.
        SaveEstimate(Enumerable.Repeat(1, 30), lngDiscount:=5000)
        Dim pages = RunReport(0, 0, 1)

        Assert.Equal({14, 24}, pages.Select(AddressOf Rows))
        Assert.Contains("品目13", Texts(pages(0)))
        Assert.Contains("品目14", Texts(pages(1)))
        Assert.Empty(Texts(pages(0), "txtDiscount").Concat(Texts(pages(0), "txtTax")))
        Assert.Equal({"5,000", "465,000"}, Texts(pages(1), "txtDiscount").Concat(Texts(pages(1), "txtTotal")))
        ' The estimate number heads the continuation page only.
        Assert.Equal("E000001-0001", Texts(pages(1), "txtEstNoPage").Single())
        Assert.Empty(Texts(pages(0), "txtEstNoPage"))
    End Sub

    <Fact>
    Public Sub GroupHeader_NeverLastRowOfPage()
        ' Group 1: header, 11 lines, subtotal = 13 rows; group 2's header would be row 14.
        SaveEstimate(Enumerable.Repeat(1, 11).Concat(Enumerable.Repeat(2, 3)))
        Dim pages = RunReport(0, 0, 1)

        ' Page 1 keeps its 14 rows: group 1's 13 rows plus one filler in place of the header. Page
        ' 2 holds group 2's 5 rows and 19 fillers.
        Assert.Equal({14, 24}, pages.Select(AddressOf Rows))
        Assert.DoesNotContain("【工事2】", Texts(pages(0)))
        Assert.Equal("【工事2】", Texts(pages(1), "txtGroupNm").First())
    End Sub

    <Fact>
    Public Sub SetOutput_PrintsOneSummaryLine()
        SaveEstimate(TwoGroups(), lngDiscount:=10000)
        ' bytMode1 1 folds the whole estimate into one line on a single page.
        Dim pages = RunReport(1, 0, 1)

        Assert.Single(pages)
        Assert.DoesNotContain("品目1", Texts(pages(0)))
        ' The line uses BRAND_NM as its name and shows quantity 1 of 式. Both unit price and price
        ' show the 210,000 line sum, with the 10,000 discount not taken off.
        Assert.Equal({"本社改修", "1", "式", "210,000", "210,000"},
                     {"txtItemsNm", "txtQuantityValue", "txtUnit", "txtUnitPrice", "txtPrice"}.Select(Function(s) Texts(pages(0), s).Single()))
    End Sub

    <Fact>
    Public Sub GroupOrder_OnlyForGroupSort()
        SaveEstimate({1, 2, 1, 2})

        ' Collects group headers and item names in layout order, skipping blank controls.
        Dim names = Function(page As Document.Page) Items(page).OfType(Of TextControl)().
            Where(Function(c) (c.Name = "txtGroupNm" OrElse c.Name = "txtItemsNm") AndAlso c.Text <> "").Select(Function(c) c.Text)
        ' With ESTIMATION, lines gather under their group: 1 and 3 under 工事1, 2 and 4 under 工事2,
        ' each block ending in a subtotal.
        Dim grouped = names(RunReport(0, 0, Const_Report.ESTIMATION)(0))
        Assert.Equal({"【工事1】", "品目1", "品目3", "小計", "【工事2】", "品目2", "品目4", "小計"}, grouped)
        ' With ESTIMATION_NO_ITEM, lines keep detail order, so each group change opens a new
        ' header and subtotal: four blocks of one line each.
        Dim byItem = names(RunReport(0, 0, Const_Report.ESTIMATION_NO_ITEM)(0))
        Assert.Equal({"【工事1】", "品目1", "小計", "【工事2】", "品目2", "小計", "【工事1】", "品目3", "小計", "【工事2】", "品目4", "小計"}, byItem)
    End Sub

End Class
