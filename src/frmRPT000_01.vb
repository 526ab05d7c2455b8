' Shows a prepared ActiveReports document in a modal preview and tells the caller whether the user
' chose to print. F_fncShow clears P_blnReturn, binds the document, titles the form from it and
' blocks in ShowDialog. The Load handler then swaps some default toolbar tools for custom print
' and close buttons. The click handler sets P_blnReturn only for print before closing, and
' F_fncShow returns that flag; no printing happens in this form.
Option Strict On
Option Explicit On

Imports DataDynamics.ActiveReports.Toolbar
Imports DataDynamics.ActiveReports.Viewer

Public Class frmRPT000_01

#Region "列挙体"

    ''' <summary>
    '''　ToolのボタンのID
    ''' </summary>
    ''' <remarks>ツールバーに追加したボタンのID</remarks>
    Private Enum TOOL_ID
        ''' <summary>
        ''' CANCEL takes 101 by auto-increment, and ToolClick tells the buttons apart by these Ids.
        ''' </summary>
        PRINT = 100   '印刷
        CANCEL        '閉じる
    End Enum

#End Region

#Region "フォームイベントの処理"

    ''' <summary>
    '''　フォームが閉じられたときの処理を行います。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmRPT000_01_FormClosed(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ''中身のReportをクリアするために両オブジェクトを破棄する。
            Me.Dispose()
        Catch ex As System.Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    '''　フォームロード時の処理を行います。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmRPT000_01_Load(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objToolButtonPrint As New DataDynamics.ActiveReports.Toolbar.Button()
        Dim objToolButtonCancel As New DataDynamics.ActiveReports.Toolbar.Button()
        Try
            Me.Cursor = Cursors.WaitCursor
            'デフォルトの印刷ボタンを削除します。
            With Me.vieReport.Toolbar.Tools
                ' Each RemoveAt shifts the later tools left, so these four calls remove original
                ' tools 0, 2, 4 and 5; a toolbar with fewer than six tools throws into the Catch.
                .RemoveAt(0)
                .RemoveAt(1)
                .RemoveAt(2)
                .RemoveAt(2)
            End With
            '主ボタン(ボタン)の設定
            With objToolButtonPrint
                ' Load runs inside ShowDialog, after F_fncShow has assigned the document, so this
                ' is the passed document's printer.
                .Caption = " 印刷 (" & vieReport.Document.Printer.PrinterName & ")"
                .ToolTip = "印刷(" & vieReport.Document.Printer.PrinterName & ")"
                .ImageIndex = 1
                .ButtonStyle = ButtonStyle.TextAndIcon
                .Id = CLng(TOOL_ID.PRINT)
            End With
            Me.vieReport.Toolbar.Tools.Insert(0, objToolButtonPrint)
            '終了ボタンの設定
            With objToolButtonCancel
                .Caption = " 閉じる "
                .ToolTip = "閉じる"
                .ButtonStyle = ButtonStyle.Text
                .Id = CLng(TOOL_ID.CANCEL)
            End With
            ' After the removals and the print insert, index 2 puts close after print and the
            ' surviving original tool 1.
            Me.vieReport.Toolbar.Tools.Insert(2, objToolButtonCancel)
        Catch ex As System.Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    '''　ツールバーがクリックされたときの処理を行います。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub vieReport_ToolClick(ByVal sender As Object, _
                                    ByVal e As ToolClickEventArgs) Handles vieReport.ToolClick
        Try
            Me.Cursor = Cursors.WaitCursor
            Select Case e.Tool.Id
                Case CLng(TOOL_ID.PRINT)
                    ' Only this path sets the flag; closing the window any other way leaves it
                    ' False.
                    Me.P_blnReturn = True
                    Me.Close()
                Case CLng(TOOL_ID.CANCEL)
                    Me.Close()
            End Select
        Catch ex As System.Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    Friend Function F_fncShow(ByRef objActiveReport As DataDynamics.ActiveReports.Document.Document) As Boolean
        Try
            ''アクティブレポートの設定
            Me.P_blnReturn = False
            Me.vieReport.Document = objActiveReport
            Me.Text = objActiveReport.Printer.DocumentName
            Call Me.ShowDialog()
        Catch ex As Exception
            ' Throw rethrows the exception with its stack intact, so the caller receives the
            ' exception rather than a result.
            Throw
        Finally
            F_fncShow = Me.P_blnReturn
        End Try
    End Function
End Class
