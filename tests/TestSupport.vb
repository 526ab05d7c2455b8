Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a new PelreFen.dat made from the shipped schema and opened as the
''' program's start opens it, and the modal message boxes and dialogs answered as they open.
''' </summary>
Public Module TestSupport

    ''' <summary>The text of every message box shown since NewDatabase.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>How the next message boxes are answered; Yes (or OK) when empty.</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>What to do with a dialog of the given type when it opens (once per dialog).</summary>
    Public ReadOnly Dialogs As New Dictionary(Of Type, Action(Of Form))

    Private ReadOnly Handled As New HashSet(Of Form)
    Private ReadOnly Unexpected As New Dictionary(Of Form, Date)
    Private Watcher As Timer

    Public Sub NewDatabase()
        ' Mono leaves many GDI+ objects (a string format per text drawn) to the finalizer thread; finalized
        ' while a test draws, they have crashed the test host in libgdiplus. Each test starts with none pending.
        GC.Collect() : GC.WaitForPendingFinalizers()
        If G_objDbClient IsNot Nothing Then G_objDbClient.Close() : G_objDbClient.Dispose()
        Dim strSql As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PelreFen.sql"))
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "PelreFen.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        Environment.CurrentDirectory = strDir
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & F_DB_DATASOURCE)
            cn.Open()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End Using
        End Using
        G_objDbClient = New TORVAVIK.OleDb.OleDbClient(F_DB_DATASOURCE, F_DB_PASSWORD)
        G_stcUserInfo.Clear()
        Messages.Clear() : Answers.Clear() : Dialogs.Clear() : Handled.Clear() : Unexpected.Clear()
        If Watcher Is Nothing Then
            Watcher = New Timer With {.Interval = 30}
            AddHandler Watcher.Tick, AddressOf Watch
            Watcher.Start()
        End If
    End Sub

    ''' <summary>Starts the main window and logs user 999 in with password pw, as a user does; gives it once its first screen is open.</summary>
    Public Function LogIn() As frmREG010
        G_objDbClient.ExecuteNonQuery("UPDATE BMT001 SET PSWD = 'pw' WHERE USER_CD = '999'")
        Dialogs(GetType(frmSYS002)) = Sub(f)
                                          DirectCast(f, frmSYS002).iedPswd.Text = "pw"
                                          DirectCast(f, frmSYS002).btnOk.PerformClick()
                                      End Sub
        Dim main As New frmREG010
        main.Show()
        PumpUntil(Function() main.MdiChildren.Length > 0)
        Return main
    End Function

    ''' <summary>Opens a screen from the main window's menu, lets it load, and gives it.</summary>
    Public Function Open(Of T As Form)(ByVal main As frmREG010, ByVal item As ToolStripMenuItem) As T
        item.PerformClick()
        Application.DoEvents()
        Return main.MdiChildren.OfType(Of T)().Last()
    End Function

    ''' <summary>The DataGridView a user sees, clicks and types in a sheet.</summary>
    Public Function View(ByVal sheet As Control) As DataGridView
        Return sheet.Controls.OfType(Of DataGridView)().First()
    End Function

    ''' <summary>Presses a key on a control as the keyboard does: the command keys first, then KeyDown.</summary>
    Public Sub Press(ByVal ctl As Control, ByVal key As Keys)
        Dim msg As Message = Message.Create(ctl.Handle, &H100, CType(CInt(key And Keys.KeyCode), IntPtr), IntPtr.Zero)
        If Not ctl.PreProcessMessage(msg) Then
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(key)})
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>The first value of a one-value query.</summary>
    Public Function Scalar(ByVal strSql As String) As String
        Return G_objDbClient.ExecuteScalar(strSql) & ""
    End Function

    ''' <summary>Lets the forms run until the condition holds (10 seconds at most).</summary>
    Public Sub PumpUntil(ByVal blnDone As Func(Of Boolean))
        Dim dtEnd As Date = Now.AddSeconds(10)
        Do Until blnDone() OrElse Now > dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Shows a form as the program does and lets it load.</summary>
    Public Function Shown(Of T As {Form, New})(Optional ByVal frmParent As Form = Nothing) As T
        Dim frm As New T
        If frmParent IsNot Nothing Then frm.MdiParent = frmParent
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Error messages that the screens' own handlers showed.</summary>
    Public Function Errors() As List(Of String)
        Return Messages.Where(Function(s) s.Contains("エラーが発生しました")).ToList()
    End Function

    Private Sub Watch(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Visible OrElse Handled.Contains(frm) Then Continue For
            Dim fld As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If fld IsNot Nothing Then
                Handled.Add(frm)
                Messages.Add(CStr(fld.GetValue(frm)))
                Dim answer As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes)
                frm.BeginInvoke(New Action(Sub() frm.DialogResult = answer))
            ElseIf Dialogs.ContainsKey(frm.GetType()) AndAlso frm.Modal Then
                Handled.Add(frm)
                Dim act As Action(Of Form) = Dialogs(frm.GetType())
                frm.BeginInvoke(New Action(Sub() act(frm)))
            ElseIf frm.Modal Then
                ' A dialog no test expects is closed after a while, so a run never hangs on it.
                If Not Unexpected.ContainsKey(frm) Then Unexpected(frm) = Now
                If Now > Unexpected(frm).AddSeconds(3) Then
                    Handled.Add(frm)
                    Messages.Add("unexpected dialog " & frm.GetType().Name)
                    frm.BeginInvoke(New Action(Sub() frm.Close()))
                End If
            End If
        Next
    End Sub

End Module
