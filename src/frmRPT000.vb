' A modal dialog that lets the user pick an installed printer and print a report, either directly
' or after a preview step. F_fncShow stores the caller's numbers and modes, sets the title, and
' shows the form over the given owner. The print handler asks that owner for the report through
' late binding, runs it with the stored values and chosen printer, then prints it. The dialog's
' result is whether a print was issued.
Option Explicit On

Imports TORVAVIK.Common
Imports TORVAVIK.Win.Controls
Imports System.Windows.Forms

Partial Public Class frmRPT000

    '*==============================================*
    '*                変数宣言                      *
    '*==============================================*
    Dim P_stcNoStructure As NoStructure

    '*==============================================*
    '*                フォームイベント              *
    '*==============================================*
    '    モジュール名  :  フォームクロース時エラー処理
    '----------------------------------------------*
    Private Sub frmRPT000_FormClosed(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                            Handles MyBase.FormClosed
        Try

            Exit Sub

        Catch ex As Exception

            ' Every handler reports errors the same way: the form title, a CR+LF line break, then
            ' the exception message.
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & Chr(13) & Chr(10) & _
                                        "内容：" & ex.Message, _
                             MsgBoxStyle.Critical, _
                             My.Application.Info.Title)

        End Try
    End Sub

    '    モジュール名  :  フォームロード時エラー処理
    '----------------------------------------------*
    Private Sub frmRPT000_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                        Handles Me.Load
        Dim intIndex As Integer             '追加インデックス
        Dim strName As String               '文字列バッファ
        Dim objDocument As DataDynamics.ActiveReports.ActiveReport = Nothing

        Try

            ' A temporary report is created only to read its document's printer name so the
            ' matching list entry can be preselected. The Finally block disposes it.
            objDocument = _
              New DataDynamics.ActiveReports.ActiveReport()

            Me.Cursor = Cursors.WaitCursor
            iliPrinter.Items.Clear()

            For Each strName In System.Drawing.Printing.PrinterSettings.InstalledPrinters

                'アイテム追加
                intIndex = iliPrinter.Items.Add(strName)

                ' Items.Add returns the new item's index. If no name matches, nothing is selected,
                ' and btnPrint_Click then does nothing.
                If strName.ToString = objDocument.Document.Printer.PrinterName Then
                    iliPrinter.SelectedIndex = intIndex
                End If

            Next

            ' This box's state becomes the first argument of Document.Print in btnPrint_Click.
            chkProperty.Checked = False

            Exit Sub

        Catch ex As Exception

            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & Chr(13) & Chr(10) & _
                                        "内容：" & ex.Message, _
                             MsgBoxStyle.Critical, _
                             My.Application.Info.Title)

        Finally
            ' The report is Nothing here if its construction threw.
            If objDocument IsNot Nothing Then
                objDocument.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three events. Only btnView takes the preview path, so a double-click on
    ''' the printer list acts like Print.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
            Handles btnPrint.Click, btnView.Click, iliPrinter.DoubleClick

        ' Declared As Object, so calls such as G_fncGetReport and G_fncRunDocument are resolved at
        ' run time against Me.Owner and whatever it returns.
        Dim objMain As Object               'Main用オブジェクト
        Dim objReport As Object

        Dim blnView As Boolean              'プレビューボタンFlg

        Try

            '親画面取得
            objMain = Me.Owner
            Me.Cursor = Cursors.WaitCursor

            'プリンタ指定あり
            If Me.iliPrinter.SelectedItem IsNot Nothing Then
                ' On the view path, the report is run once and its document is shown in
                ' frmRPT000_01. Printing follows only if that form's F_fncShow returns True.
                If sender.Equals(btnView) Then
                    'レポート取得
                    objReport = objMain.G_fncGetReport
                    'レポートの実行
                    objReport.G_fncRunDocument(P_stcNoStructure, Me.iliPrinter.SelectedItem.Content, Me.Text)
                    Using objReportProperty As New frmRPT000_01
                        If objReportProperty.F_fncShow(objReport.Document) Then
                            blnView = True
                        End If
                    End Using

                Else
                    blnView = True
                End If

                ' A new report is fetched and run again rather than reusing the previewed one.
                If blnView Then
                    'レポート取得
                    objReport = objMain.G_fncGetReport
                    'レポートの実行
                    objReport.G_fncRunDocument(P_stcNoStructure, Me.iliPrinter.SelectedItem.Content, Me.Text)
                    'ドキュメントの印刷
                    objReport.Document.Print(chkProperty.Checked, True)
                    ' The dialog is not closed here, so the user can print again before pressing
                    ' Back.
                    P_blnReturn = True
                End If
            End If

            Exit Sub

        Catch ex As Exception

            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & Chr(13) & Chr(10) & _
                                        "内容：" & ex.Message, _
                             MsgBoxStyle.Critical, _
                             My.Application.Info.Title)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                        Handles btnBack.Click
        Try

            ' Closing ends ShowDialog in F_fncShow, which then returns P_blnReturn.
            Call Me.Close()
            Exit Sub

        Catch ex As Exception

            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & Chr(13) & Chr(10) & _
                                        "内容：" & ex.Message, _
                             MsgBoxStyle.Critical, _
                             My.Application.Info.Title)

        End Try
    End Sub

    '*==============================================*
    '*                一般関数                      *
    '*==============================================*
    '----------------------------------------------*
    Friend Function F_fncShow(ByRef frmForm As Form, _
                              ByRef strReportTitle As String, _
                              ByRef strNo1 As String, _
                     Optional ByRef strNo2 As String = "", _
                     Optional ByRef bytMode1 As Byte = 0, _
                     Optional ByRef bytMode2 As Byte = 0, _
                     Optional ByRef bytMode3 As Byte = 0) As Boolean

        Try

            ' Reset first so that closing without printing returns False.
            P_blnReturn = False
            ' Clear runs before the fields are assigned, so every member not set below starts from
            ' its cleared state.
            P_stcNoStructure.Clear()

            P_stcNoStructure.strNo1 = strNo1
            P_stcNoStructure.strNo2 = strNo2
            P_stcNoStructure.bytMode1 = bytMode1
            P_stcNoStructure.bytMode2 = bytMode2
            P_stcNoStructure.bytMode3 = bytMode3

            Me.Text = strReportTitle
            ' This call blocks until the form closes. frmForm becomes Me.Owner, which
            ' btnPrint_Click uses to obtain the report.
            Call Me.ShowDialog(frmForm)

        Catch ex As Exception

            ' The error is rethrown to the caller, and the Finally block still runs.
            Throw
        Finally
            ' The result is read before Dispose. Because the form is disposed here, each instance
            ' supports only one F_fncShow call.
            F_fncShow = P_blnReturn
            Me.Dispose()
        End Try
    End Function
End Class
