Imports System.IO

''' <summary>
''' The start: a new database, the main window with the login, password registration, the menu and
''' the compaction at shutdown.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' No user info is loaded, so each test starts logged out, as the program does.
    ''' </summary>
    Public Sub New()
        NewDatabase()
    End Sub

    <Fact>
    Public Sub StartOnNewDatabase_RunsAsTrialWithDefaultColoursAndCompany()
        ' A new database runs as Trial. Its default function colour (0, 112, 112) matches the
        ' 7368704 stored in SAT001 (112×256 + 112×65536).
        Assert.Equal(PELREFEN_TYPE.Trial, G_stcUserInfo.bytPelreFenType)
        Assert.Equal(Color.FromArgb(255, 0, 112, 112), G_stcUserInfo.objFuncColor)
        ' The company name comes from the BMT011 row with code '*'.
        Assert.Equal(Scalar("SELECT COMPANY_NM FROM BMT011 WHERE COMPANY_CD = '*'"), G_stcUserInfo.strCompanyNm)
    End Sub

    <Fact>
    Public Sub FirstLogin_RegistersPassword_ThenOpensEstimateEntry()
        ' User 999 starts with an empty password, so logging in raises W1001 and frmSYS004 for
        ' registration; this handler registers pw1 twice.
        Dialogs(GetType(frmSYS004)) = Sub(f)
                                           Dim sys004 = DirectCast(f, frmSYS004)
                                           sys004.iedPswd1.Text = "pw1"
                                           sys004.iedPswd2.Text = "pw1"
                                           sys004.btnReg.PerformClick()
                                       End Sub
        Dialogs(GetType(frmSYS002)) = Sub(f)
                                           Dim sys002 = DirectCast(f, frmSYS002)
                                           Assert.Equal("999", sys002.iedUserCd.Text)
                                           ' The first OK leads to registration; the second logs
                                           ' in with the new password.
                                           sys002.btnOk.PerformClick()
                                           sys002.iedPswd.Text = "pw1"
                                           sys002.btnOk.PerformClick()
                                       End Sub
        Dim main As New frmREG010
        main.Show()
        ' The login is done once the main window has opened its first child.
        PumpUntil(Function() main.MdiChildren.Length > 0)

        Assert.Contains(G_MSG_CD_W1001, Messages)
        Assert.Equal("pw1", Scalar("SELECT PSWD FROM BMT001 WHERE USER_CD = '999'"))
        Assert.Equal("999", G_stcUserInfo.strUserCd)
        Dim reg011 = DirectCast(Assert.Single(main.MdiChildren), frmREG011)
        ' That child is frmREG011 in INSERT mode, and mnuEstKindIns is disabled while it is open.
        Assert.Equal(frmREG011.MODE.INSERT, reg011.F_Mode)
        Assert.False(main.mnuEstKindIns.Enabled)
        Assert.Empty(Errors())
        main.Close()
    End Sub

    <Fact>
    Public Sub Login_RefusesEmptyUnknownAndWrongEntries()
        G_objDbClient.ExecuteNonQuery("UPDATE BMT001 SET PSWD = 'pw1' WHERE USER_CD = '999'")
        ' The form is shown without being modal, so the test drives it directly while the watcher
        ' answers each message box.
        Dim login = Shown(Of frmSYS002)()
        login.iedUserCd.Text = ""
        login.btnOk.PerformClick()
        login.iedUserCd.Text = "123"
        login.btnOk.PerformClick()
        login.iedUserCd.Text = "999"
        login.iedPswd.Text = "pw2"
        login.btnOk.PerformClick()

        ' The three refusals come in order: an empty code gives the user-code label with W0001,
        ' the unknown code 123 gives I0002, and a wrong password gives the password label with
        ' W0002. No user is loaded afterwards.
        Assert.Equal({login.lblUserCd.Text & G_MSG_CD_W0001, G_MSG_CD_I0002, login.lblPswd.Text & G_MSG_CD_W0002}, Messages)
        Assert.Equal("", G_stcUserInfo.strUserCd)
        login.Close()
    End Sub

    <Fact>
    Public Sub PasswordChange_NeedsBothFieldsEqual()
        Dim sys004 = Shown(Of frmSYS004)()
        sys004.iedPswd1.Text = "a"
        sys004.iedPswd2.Text = "b"
        sys004.btnReg.PerformClick()

        ' Mismatched entries are refused with the second field's label, and nothing is written to
        ' BMT001.
        Assert.Equal({sys004.lblPswd2.Text & G_MSG_CD_W0002}, Messages)
        Assert.Equal("", Scalar("SELECT PSWD FROM BMT001 WHERE USER_CD = '999'"))
        ' Yes is queued for any question the close asks.
        Answers.Enqueue(DialogResult.Yes)
        sys004.Close()
    End Sub

    <Fact>
    Public Sub ReLogin_ClosesEveryWindowAndShowsLoginAgain()
        G_objDbClient.ExecuteNonQuery("UPDATE BMT001 SET PSWD = 'pw1' WHERE USER_CD = '999'")
        Dim intLogins As Integer = 0
        ' Counts each time the login opens; it must open twice, at start and after re-login.
        Dialogs(GetType(frmSYS002)) = Sub(f)
                                           intLogins += 1
                                           DirectCast(f, frmSYS002).iedPswd.Text = "pw1"
                                           DirectCast(f, frmSYS002).btnOk.PerformClick()
                                       End Sub
        Dim main As New frmREG010
        main.Show()
        PumpUntil(Function() main.MdiChildren.Length > 0)
        ' A second child is opened, so re-login has more than the first screen to close.
        main.mnuMST001.PerformClick()
        main.mnuReLogin.PerformClick()
        ' Waiting for exactly one child after the second login shows that the earlier children
        ' were closed. Q1001 is answered Yes by default.
        PumpUntil(Function() intLogins = 2 AndAlso main.MdiChildren.Length = 1)

        Assert.Contains(G_MSG_CD_Q1001, Messages)
        Assert.Equal(2, intLogins)
        Assert.IsType(Of frmREG011)(Assert.Single(main.MdiChildren))
        main.Close()
    End Sub

    <Fact>
    Public Sub Menu_OpensEachScreenAsChild()
        ' User info is loaded directly and main is never shown, so no login runs and the menu
        ' items are clicked on a hidden window.
        G_fncGetUserInfo("999")
        Dim main As New frmREG010
        Dim items = {main.mnuMST001, main.mnuMST002, main.mnuMST003, main.mnuMST011, main.mnuMST022, main.mnuMST023, main.mnuMST111, main.mnuSYS004, main.mnuSYS901, main.mnuSYS902}
        For Each item In items
            item.PerformClick()
        Next

        ' The children appear in click order, one per menu item.
        Assert.Equal({GetType(frmMST001), GetType(frmMST002), GetType(frmMST003), GetType(frmMST011), GetType(frmMST022), GetType(frmMST023), GetType(frmMST111), GetType(frmSYS004), GetType(frmSYS901), GetType(frmSYS902)},
                     main.MdiChildren.Select(Function(f) f.GetType()).ToArray())
        Assert.Empty(Errors())
        main.Dispose()
    End Sub

    <Fact>
    Public Sub Shutdown_CompactsDatabase()
        ' About 200 KB is written and then deleted, leaving free space in the file that compaction
        ' should give back.
        G_objDbClient.ExecuteNonQuery("CREATE TABLE T (X TEXT)")
        For i = 1 To 200
            G_objDbClient.ExecuteNonQuery("INSERT INTO T VALUES ('" & New String("x"c, 1000) & "')")
        Next
        G_objDbClient.ExecuteNonQuery("DELETE FROM T")
        ' The client is closed and disposed first, so it doesn't hold the file while it is
        ' compacted.
        G_objDbClient.Close() : G_objDbClient.Dispose()
        Dim lngBefore As Long = New FileInfo(F_DB_DATASOURCE).Length

        Assert.True(G_fncCompactDatabase())
        Assert.True(New FileInfo(F_DB_DATASOURCE).Length < lngBefore)
        Assert.False(File.Exists("PelreFen.dat.tmp"))
        ' A new client is opened for the check below and for the next NewDatabase, which closes
        ' it.
        G_objDbClient = New TORVAVIK.OleDb.OleDbClient(F_DB_DATASOURCE, F_DB_PASSWORD)
        Assert.Equal("999", Scalar("SELECT USER_CD FROM BMT001"))
    End Sub

End Class
