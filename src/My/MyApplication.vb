' Ties the shared database connection to the application's lifetime. Startup opens the global
' client on the data file and then clears the logged-in user info. Shutdown closes and disposes
' that client, then compacts the database.
Namespace My
Partial Friend Class MyApplication
    ''' <summary>
    ''' If any step throws, the message is shown first. The process ends only when no connected
    ''' client exists, so a failure after connecting lets startup continue.
    ''' </summary>
    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        '---------------------------------------------------------------------------
        'アプリケーション起動時の追加処理
        '---------------------------------------------------------------------------

        '起動処理
        Try

            'データベース接続
            G_objDbClient = New ISJ.OleDb.OleDbClient("PelreFen.dat", "DB_PASSWORD_PLACEHOLDER")

            'ログインユーザー情報クリア
            G_stcUserInfo.Clear()

        Catch ex As Exception

            ' Style 16 is the critical-stop message box.
            Call G_fncMsgBox(ex.Message, 16, My.Application.Info.Title)

            'データベース未接続時
            If G_objDbClient Is Nothing OrElse Not G_objDbClient.IsConnect Then

                'メッセージ表示（データベース接続）
                Call G_fncMsgBox("データベース接続に失敗しました。", 16, My.Application.Info.Title)

                'アプリケーション終了
                End

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Compaction runs only after Close and Dispose succeed; an exception from either skips it.
    ''' </summary>
    Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        '---------------------------------------------------------------------------
        'アプリケーション終了時の追加処理
        '---------------------------------------------------------------------------

        '終了処理
        Try

            'データベース切断
            G_objDbClient.Close() : G_objDbClient.Dispose()

            'データベース最適化
            Call G_fncCompactDatabase()

        Catch ex As Exception

            ' Errors are only reported here; shutdown proceeds regardless.
            Call G_fncMsgBox(ex.Message, 16, My.Application.Info.Title)

        End Try

    End Sub

End Class
End Namespace
