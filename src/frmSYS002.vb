''' <summary>
''' Login form for the application. On load it clears the user code and password fields, and if
''' BMT001 holds exactly one non-deleted user it fills both fields from the row whose code is "999".
''' OK checks the entered code against BMT001 and opens the password registration dialog frmSYS004
''' if that user has no password; otherwise it compares the password and loads the user's info when
''' it matches. After a successful check, if the owner is frmREG010, it asks that owner to open a
''' new entry screen in insert mode, then closes. The event handlers show any exception in a
''' critical message box, while the two check functions rethrow so their errors reach the handler
''' that called them.
''' </summary>
Public Class frmSYS002

    '#################################################################################
    '#機能　: ログイン画面
    '#機能ID: SYS002
    '#################################################################################
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' The check returns True only when the code exists, a password is stored and the
            ' entered password matches. Each failing branch has already shown a message and moved
            ' focus, so the form simply stays open.
            If Me.P_fncInputCheck = True Then
                ' The new entry screen opens only when this form was shown with a frmREG010 owner;
                ' with any other owner, or none, a successful login just closes the form.
                If Not Me.Owner Is Nothing AndAlso TypeOf Me.Owner Is frmREG010 Then
                    DirectCast(Me.Owner, frmREG010).F_fncShowNewREG011(frmREG011.MODE.INSERT)
                End If
                Me.Close()
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmSYS002_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Disposing on FormClosed releases the form whether it was closed by End, by OK or by
            ' the window's close button.
            Me.Dispose()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmSYS002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '画面項目をクリアする
            iedUserCd.Text = ""
            iedPswd.Text = ""
            ' This runs after the fields are cleared, so a prefilled code and password replace the
            ' empty values.
            Call Me.P_fncDefaultCheck()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub picTitle_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTitle.DoubleClick
        Try
            Using dia As New frmSYS005
                dia.ShowDialog()
            End Using

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Function P_fncInputCheck() As Boolean
        Dim strSQL As New System.Text.StringBuilder
        Dim P_Drd As System.Data.Common.DbDataReader

        Try
            ' The result stays False on every early exit, and only the matching-password branch
            ' sets it to True.
            P_fncInputCheck = False
            If iedUserCd.Text = "" Then
                G_fncMsgBox(lblUserCd.Text & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                iedUserCd.Focus()
                Exit Function
            End If

            '氏名コードがBMT001：氏名基本テーブルに存在するかを検証
            strSQL.Append(" SELECT BMT001.USER_CD ")
            strSQL.Append("       ,BMT001.PSWD ")
            strSQL.Append("   FROM BMT001 ")
            ' ToSql on the input control supplies the literal for the entered code, and DEL_FLG =
            ' 0 keeps deleted users from matching.
            strSQL.Append("  WHERE BMT001.USER_CD = ").Append(iedUserCd.ToSql)
            strSQL.Append("    AND BMT001.DEL_FLG = 0 ")

            P_Drd = G_objDbClient.ExecuteReader(strSQL.ToString)

            Using (P_Drd)
                '存在してない場合、ワーニングメッセージ
                If P_Drd.Read() Then
                    'パスワードの有無
                    If P_Drd("PSWD") & "" = "" Then
                        G_fncMsgBox("パスワードを登録してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Using f As New frmSYS004
                            ' The user code is passed to frmSYS004 through F_No1. The function
                            ' still returns False, so the user must press OK again after
                            ' registering.
                            f.F_No1 = P_Drd("USER_CD") & ""
                            f.ShowDialog()
                        End Using
                        iedPswd.Focus()
                        Exit Function
                    Else
                        'データチェックが正常の場合、パスワードもチェックをする
                        If P_Drd("PSWD") & "" = iedPswd.Text Then
                            ' User info is loaded for the matched code before the result is set to
                            ' True.
                            G_fncGetUserInfo(P_Drd("USER_CD") & "")
                            P_fncInputCheck = True
                        Else
                            G_fncMsgBox(lblPswd.Text & "が誤っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            iedPswd.Focus()
                            Exit Function
                        End If
                    End If
                Else
                    G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, My.Application.Info.Title)
                    iedUserCd.Focus()
                    Exit Function
                End If
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function

    'ログイン画面表示されていた時、パスワード必須入力や入力チェックが無効にする
    Private Function P_fncDefaultCheck() As Boolean
        Dim strSQL As System.Text.StringBuilder
        Dim P_Drd As System.Data.Common.DbDataReader
        Try

            '件数カウント
            Dim lRecCnt As Integer = TORVAVIK.Common.Utility.UtilNumber.ToInt(G_objDbClient.ExecuteScalar(" SELECT COUNT(USER_CD) AS CNT FROM BMT001 WHERE BMT001.DEL_FLG = 0 "))
            If lRecCnt = 1 Then
                strSQL = New System.Text.StringBuilder
                strSQL.Append(" SELECT BMT001.USER_CD ")
                strSQL.Append("       ,BMT001.PSWD ")
                strSQL.Append("   FROM BMT001 ")
                ' Only code "999" is looked up. If the single active user has another code, Read
                ' returns False and the fields stay empty.
                strSQL.Append("  WHERE BMT001.USER_CD = ").Append(TORVAVIK.Common.Utility.UtilString.ToSql("999"))
                strSQL.Append("    AND BMT001.DEL_FLG = 0 ")

                P_Drd = G_objDbClient.ExecuteReader(strSQL.ToString)
                Using (P_Drd)
                    If P_Drd.Read Then
                        iedUserCd.Text = P_Drd!USER_CD & ""
                        iedPswd.Text = P_Drd!PSWD & ""
                    End If
                End Using
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
