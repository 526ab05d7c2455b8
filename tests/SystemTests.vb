Imports System.Reflection

''' <summary>
''' The system screens: system properties (the colours and the estimate captions) and the
''' interface screen, opened from the main window's menu.
''' </summary>
Public Class SystemTests
    Implements IDisposable

    ''' <summary>
    ''' The window the constructor logs in with; each screen under test is opened as its MDI child.
    ''' </summary>
    Private ReadOnly Main As frmREG010

    Public Sub New()
        NewDatabase()
        Main = LogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The children are disposed before the main window, so no form stays visible for the next
        ' test's watcher.
        For Each frm As Form In Main.MdiChildren
            frm.Dispose()
        Next
        Main.Dispose()
    End Sub

    ''' <summary>Answers the next colour dialog: the colour typed into its Red, Green and Blue boxes, then OK.</summary>
    Private Shared Sub ChooseColour(ByVal objColor As Color)
        ' The colour dialog's window is a non-public nested type of CommonDialog, found by
        ' reflection so Dialogs can be keyed on it.
        Dialogs(GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)) =
            Sub(f)
                ' The fourth to sixth text boxes are taken as the red, green and blue entries.
                Dim txtRgb = f.Controls.OfType(Of TextBox)().Skip(3).ToArray()
                Dim intRgb = {objColor.R, objColor.G, objColor.B}
                For i As Integer = 0 To 2
                    ' A key press is raised before each text is set, as typing into the box would.
                    Raise(txtRgb(i), "OnKeyPress", New KeyPressEventArgs("0"c))
                    txtRgb(i).Text = intRgb(i).ToString()
                Next
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
            End Sub
    End Sub

    ''' <summary>Types a text into a sheet cell as a user does and ends the edit with Enter.</summary>
    Private Shared Sub Type(ByVal sheet As Control, ByVal intCol As Integer, ByVal intRow As Integer, ByVal strText As String)
        Dim grd As DataGridView = sheet.Controls.OfType(Of DataGridView)().First()
        ' Making the cell current and raising KeyPress with the first character starts the edit,
        ' so the grid's editing TextBox exists to take the full text; Enter then commits it.
        grd.CurrentCell = grd(intCol, intRow)
        Raise(grd, "OnKeyPress", New KeyPressEventArgs(strText(0)))
        grd.Controls.OfType(Of TextBox)().First().Text = strText
        Raise(grd, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ' The On... event raisers are protected, so they are found by name on the control's
        ' runtime type and invoked by reflection.
        ctl.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    <Fact>
    Public Sub Register_TwoColoursAndCaption_ShowOnEstimateEntryOpenedNext()
        Dim sys901 = Open(Of frmSYS901)(Main, Main.mnuSYS901)
        ChooseColour(Color.FromArgb(0, 0, 160))
        sys901.btnFuncColor.PerformClick()
        ' The colour dialog is answered through the watcher, so the test waits until the label
        ' shows the new colour.
        PumpUntil(Function() sys901.lblFuncColor.BackColor.B = 160)
        ChooseColour(Color.FromArgb(255, 0, 0))
        sys901.btnGroupFColor.PerformClick()
        PumpUntil(Function() sys901.lblGroupFColor.BackColor.R = 255)
        ' btnSample4's back colour follows the function colour; btnSample2's fore colour follows
        ' the group fore colour.
        Assert.Equal(Color.FromArgb(0, 0, 160).ToArgb(), sys901.btnSample4.BackColor.ToArgb())
        Assert.Equal(Color.Red.ToArgb(), sys901.btnSample2.ForeColor.ToArgb())
        ' Column 2 of row 0 holds the caption of property 01.
        Type(sys901.eshList, 2, 0, "件名")
        sys901.btnReg.PerformClick()

        ' Colours are stored as red + green×256 + blue×65536, so (0, 0, 160) gives 160×65536 =
        ' 10485760 in VALUE1 and red gives 255 in VALUE4.
        Assert.Equal("10485760|255", Scalar("SELECT VALUE1 || '|' || VALUE4 FROM SAT001 WHERE KIND_CD = 'SYSTEM_COLOR' AND CODE = '*'"))
        Assert.Equal("件名", Scalar("SELECT VALUE2 FROM SAT001 WHERE KIND_CD = 'SYSTEM_PROPERTY' AND CODE = '01'"))
        sys901.btnClose.PerformClick()
        Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Messages)

        ' A frmREG011 opened after registering shows the new colours and caption, so they are read
        ' when the screen opens.
        Dim reg011 = Open(Of frmREG011)(Main, Main.mnuEstInsert)
        Assert.Equal(Color.FromArgb(0, 0, 160).ToArgb(), reg011.btnReg.BackColor.ToArgb())
        Assert.Equal(Color.Red.ToArgb(), reg011.btnTabBasic.ForeColor.ToArgb())
        Assert.Equal("件名", reg011.lblBrandNm.Text)

        sys901 = Open(Of frmSYS901)(Main, Main.mnuSYS901)
        Assert.Equal(Color.FromArgb(0, 0, 160).ToArgb(), sys901.lblFuncColor.BackColor.ToArgb())
        Assert.Equal(Color.Red.ToArgb(), sys901.lblGroupFColor.BackColor.ToArgb())
        Assert.Equal("件名", sys901.eshList(2, 0).Text)
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub Colours_AreStoredAsWin32Numbers_DefaultsUntilSaved()
        Dim sys901 = Open(Of frmSYS901)(Main, Main.mnuSYS901)
        ' Before any save the label shows the default (0, 112, 112).
        Assert.Equal(Color.FromArgb(0, 112, 112).ToArgb(), sys901.lblFuncColor.BackColor.ToArgb())
        sys901.btnReg.PerformClick()
        ' red + green * 256 + blue * 65536, the six in the order VALUE1..VALUE6
        Assert.Equal("7368704|16777215|12307593|0|7383691|13495295",
                     Scalar("SELECT VALUE1 || '|' || VALUE2 || '|' || VALUE3 || '|' || VALUE4 || '|' || VALUE5 || '|' || VALUE6 FROM SAT001 WHERE KIND_CD = 'SYSTEM_COLOR'"))

        ' 255 is pure red, and 16711680 is 255×65536, pure blue; btnDisplay reloads both from the
        ' table.
        G_objDbClient.ExecuteNonQuery("UPDATE SAT001 SET VALUE1 = '255', VALUE3 = '16711680' WHERE KIND_CD = 'SYSTEM_COLOR'")
        sys901.btnDisplay.PerformClick()
        Assert.Equal(Color.Red.ToArgb(), sys901.lblFuncColor.BackColor.ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), sys901.pnlSample1.BackColor.ToArgb())
        ' Reloading the user info reads the same row: VALUE1 becomes objFuncColor and VALUE3
        ' becomes objGroupColor.
        G_fncGetUserInfo("999")
        Assert.Equal(Color.Red.ToArgb(), G_stcUserInfo.objFuncColor.ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), G_stcUserInfo.objGroupColor.ToArgb())
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub StandardReset_CopiesStandardCaptions_SavedOnlyByRegister_CloseAsksWhenEdited()
        G_objDbClient.ExecuteNonQuery("UPDATE SAT001 SET VALUE2 = '件名' WHERE KIND_CD = 'SYSTEM_PROPERTY' AND CODE = '01'")
        Dim sys901 = Open(Of frmSYS901)(Main, Main.mnuSYS901)
        Type(sys901.eshList, 2, 1, "納品日")
        ' No answers the unsaved-changes question, so the form stays open with its edit.
        Answers.Enqueue(DialogResult.No)
        sys901.btnClose.PerformClick()
        Assert.Equal("保存されていません。よろしいですか？", Messages.Single())
        Assert.False(sys901.IsDisposed)

        ' btnDefault fills column 2 with the standard captions without touching the table; the
        ' stored 件名 stays until btnReg.
        sys901.btnDefault.PerformClick()
        Assert.Equal({"商品名", "納期", "納入場所", "支払条件内容"}, Enumerable.Range(0, 4).Select(Function(r) sys901.eshList(2, r).Text).ToArray())
        Assert.Equal("件名", Scalar("SELECT VALUE2 FROM SAT001 WHERE KIND_CD = 'SYSTEM_PROPERTY' AND CODE = '01'"))
        sys901.btnReg.PerformClick()
        ' After registering, each caption VALUE2 equals VALUE1, the column the standard captions
        ' match.
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM SAT001 WHERE KIND_CD = 'SYSTEM_PROPERTY' AND VALUE2 <> VALUE1"))
        Assert.Empty(Errors())
    End Sub

    <Fact>
    Public Sub Interface_OpensWithGroupsDisabled_AndCloses()
        Dim sys902 = Open(Of frmSYS902)(Main, Main.mnuSYS902)
        ' All three groups start disabled, leaving only the close button usable.
        Assert.False(sys902.grpMaster.Enabled Or sys902.grpEst.Enabled Or sys902.grpMasterConfig.Enabled)
        Assert.True(sys902.btnClose.Enabled)
        ' iedEstNo1To sits 8 pixels right of lblEstNo2's right edge.
        Assert.Equal(sys902.lblEstNo2.Right + 8, sys902.iedEstNo1To.Left)
        sys902.btnClose.PerformClick()
        Assert.True(sys902.IsDisposed)
        Assert.Empty(Errors())
    End Sub

End Class
