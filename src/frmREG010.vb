''' <summary>
''' メイン画面
''' </summary>
''' <remarks>
''' The MDI window that the program starts with: it shows the login over itself, and its menu
''' opens every screen as its MDI child.
''' </remarks>
Public Class frmREG010

#Region "イベント"
    ''' <summary>
    ''' Serves as the program's MDI main window. Once it is shown it runs the login dialog, and it
    ''' closes itself when no user code is set afterwards. Each menu handler builds a new child
    ''' screen with this window as its MDI parent; the estimate items pass a mode to the new screen
    ''' first. Re-login closes the children, clears the shared user info and logs in again. The
    ''' search box searches the list sheet of the active child screen, starting after the active
    ''' cell and wrapping around.
    ''' </summary>
    Private Sub frmREG010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The window caption comes from the assembly title, and every error message below repeats
        ' it through Me.Text.
        Me.Text = My.Application.Info.Title
    End Sub

    Private Sub frmREG010_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Login runs on Shown, after Load, so the dialog opens over a main window that is
            ' already visible and can be its owner.
            Call P_fncLogin()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub mnuEst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEstInsert.Click, mnuEstRef.Click, mnuEstKindIns.Click, mnuEstVersionUp.Click, mnuEstUpdate.Click, mnuEstDelete.Click, mnuEstReference.Click
        Try
            ' Select Case True compares the sender with each menu item, so one handler can serve
            ' all seven estimate items.
            Select Case True
                Case sender Is mnuEstInsert : F_fncShowNewREG011(frmREG011.MODE.INSERT)
                Case sender Is mnuEstRef : F_fncShowNewREG011(frmREG011.MODE.EST_REF)
                Case sender Is mnuEstKindIns : F_fncShowNewREG011(frmREG011.MODE.KIND_INS)
                Case sender Is mnuEstVersionUp : F_fncShowNewREG011(frmREG011.MODE.VERSION_UP)
                Case sender Is mnuEstUpdate : F_fncShowNewREG011(frmREG011.MODE.UPDATE)
                Case sender Is mnuEstDelete : F_fncShowNewREG011(frmREG011.MODE.DELETE)
                Case sender Is mnuEstReference : F_fncShowNewREG011(frmREG011.MODE.REFERENCE)
            End Select
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub mnuChild_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMST001.Click, mnuMST002.Click, mnuMST003.Click, mnuMST011.Click, mnuMST022.Click, mnuMST023.Click, mnuMST111.Click, mnuSYS004.Click, mnuSYS901.Click, mnuSYS902.Click
        Try
            ' Every menu item listed in Handles has its own case here, so frm is set before it is
            ' used below.
            Dim frm As Form = Nothing
            Select Case True
                Case sender Is mnuMST001 : frm = New frmMST001
                Case sender Is mnuMST002 : frm = New frmMST002
                Case sender Is mnuMST003 : frm = New frmMST003
                Case sender Is mnuMST011 : frm = New frmMST011
                Case sender Is mnuMST022 : frm = New frmMST022
                Case sender Is mnuMST023 : frm = New frmMST023
                Case sender Is mnuMST111 : frm = New frmMST111
                Case sender Is mnuSYS004 : frm = New frmSYS004
                Case sender Is mnuSYS901 : frm = New frmSYS901
                Case sender Is mnuSYS902 : frm = New frmSYS902
            End Select
            frm.MdiParent = Me
            frm.Show()
            '部門マスタは編集モードで開く
            If TypeOf frm Is frmMST002 Then CType(frm, frmMST002).btnEdit.PerformClick()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub mnuReLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReLogin.Click
        Try
            If G_fncMsgBox(G_MSG_CD_Q1001, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub
            ' Children close one at a time, and the check after each Close stops the loop at the
            ' first child that stays open.
            For Each frm As Form In Me.MdiChildren
                frm.Close()
                ' A child that keeps itself open (unsaved edits) stops the re-login.
                If Not frm.IsDisposed AndAlso frm.Visible Then Exit Sub
            Next
            ' The user info is cleared before the dialog opens, so the user-code check in
            ' P_fncLogin reflects only this login.
            G_stcUserInfo.Clear()
            Call P_fncLogin()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 検索：開いている画面の一覧(eshList)で、アクティブセルの次から入力文字を含むセルを探す
    ''' </summary>
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        Try
            If e.KeyCode <> Keys.Enter OrElse txtSearch.Text = "" OrElse Me.ActiveMdiChild Is Nothing Then Exit Sub
            Dim frm As Form = Me.ActiveMdiChild
            ' Find with True also searches nested containers, and only the first control named
            ' eshList is used.
            Dim sh As GrapeCity.Win.ElTabelle.Sheet = TryCast(frm.Controls.Find("eshList", True).FirstOrDefault(), GrapeCity.Win.ElTabelle.Sheet)
            ' A list that isn't shown (hidden, or beyond the edge of a narrowed screen) is not searched.
            If sh Is Nothing OrElse Not sh.Visible OrElse Not frm.ClientRectangle.IntersectsWith(frm.RectangleToClient(sh.RectangleToScreen(sh.ClientRectangle))) Then Exit Sub
            e.SuppressKeyPress = True
            ' Cells are numbered row by row. With 3 rows and 4 columns, intCount is 12, and an
            ' active cell at row 1, column 2 gives intStart 6.
            Dim intCount As Integer = sh.MaxRows * sh.MaxColumns
            Dim intStart As Integer = sh.ActivePosition.Row * sh.MaxColumns + sh.ActivePosition.Column
            For intLoop As Integer = 1 To intCount
                ' Mod wraps the scan. With intStart 6 it visits cells 7 to 11, then 0 to 6, so the
                ' active cell itself is checked last.
                Dim intCell As Integer = (intStart + intLoop) Mod intCount
                ' Cell 7 with 4 columns maps back to row 1, column 3.
                Dim intRow As Integer = intCell \ sh.MaxColumns
                Dim intCol As Integer = intCell Mod sh.MaxColumns
                ' Hidden columns are skipped. The sheet indexer takes the column first and the row
                ' second.
                If Not sh.Columns(intCol).Hidden AndAlso sh(intCol, intRow).Text.Contains(txtSearch.Text) Then
                    sh.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intCol, intRow)
                    sh.Focus()
                    Exit Sub
                End If
            Next
            ' The caret goes back into the box; under Mono no key reaches any control until it does. With a window
            ' manager the window is activated again only after the message, and Mono then focuses the open screen.
            Dim hdlFocus As EventHandler = Nothing
            ' The handler removes itself, so it runs only the first time the screen gets focus.
            hdlFocus = Sub(objSender, ea)
                           RemoveHandler frm.GotFocus, hdlFocus
                           ' BeginInvoke posts the focus change until after the GotFocus handling
                           ' has finished.
                           Me.BeginInvoke(New MethodInvoker(AddressOf txtSearch.Focus))
                       End Sub
            AddHandler frm.GotFocus, hdlFocus
            ' This message appears only when the loop finds no matching cell.
            G_fncMsgBox(G_MSG_CD_I0002, MsgBoxStyle.Information, My.Application.Info.Title)
            txtSearch.Focus()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub mnuEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnd.Click
        Me.Close()
    End Sub
#End Region

#Region "ユーザー定義関数"
    ''' <summary>
    ''' 見積書作成画面を指定モードで開く
    ''' </summary>
    Friend Function F_fncShowNewREG011(ByVal bytMode As frmREG011.MODE) As Boolean
        ' Each call builds a new screen, so several estimate screens can be open at once. The mode
        ' is set before Show.
        Dim frm As New frmREG011
        frm.F_Mode = bytMode
        frm.MdiParent = Me
        frm.Show()
        Return True
    End Function

    ''' <summary>
    ''' ログイン画面を表示し、ログインしなかった時は終了する
    ''' </summary>
    Private Function P_fncLogin() As Boolean
        Using frm As New frmSYS002
            frm.ShowDialog(Me)
        End Using
        ' An empty user code after the dialog closes the main window.
        If G_stcUserInfo.strUserCd = "" Then Me.Close()
        ' 構成品追加 chooses another kind, which the trial edition locks (frmREG011.ScreenControl.vb).
        mnuEstKindIns.Enabled = (G_stcUserInfo.bytPelreFenType <> PELREFEN_TYPE.Trial)
        Return True
    End Function
#End Region

End Class
