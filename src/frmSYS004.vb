Imports System.Text
Imports TORVAVIK.Common.Utility.UtilString

''' <summary>
''' パスワード変更
''' </summary>
Public Class frmSYS004

    ''' <summary>
    ''' パスワードを変更する氏名コード（空の時はログインユーザー）
    ''' </summary>
    Friend F_No1 As String = ""
    ''' <summary>
    ''' Dirty flag. The change handler sets it, and Load and a successful save clear it. FormClosing
    ''' asks the user to confirm only while it is True.
    ''' </summary>
    Private P_blnUpdateFlg As Boolean

#Region " 初期処理 "
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub frmSYS004_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Change tracking is hooked up before the controls are cleared. The flag is then reset
        ' after the clear, so the form opens unmarked even if clearing raises change
        ' notifications.
        Try
            ''引数設定
            P_fncSetChangedHandle((Me))

            ' InputMan全体の設定　
            G_fncSetInputManConfig(iedPswd1, 1)
            G_fncSetInputManConfig(iedPswd2, 1)
            ''コントロールクリア
            G_fncClearControl((Me))

            ''更新ステータス変数クリア
            P_blnUpdateFlg = False
            ''デフォルト（引数がない時）
            If F_No1 = "" Then F_No1 = G_stcUserInfo.strUserCd

        Catch ex As Exception
            Dim strTitle As String = My.Application.Info.Title
            G_fncMsgBox(Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, strTitle)
        End Try

    End Sub
#End Region

#Region " 登録ボタン押下 "

    ''' <summary>
    ''' 登録ボタン押下 
    ''' </summary>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' Validation order: both boxes must be filled, then they must match. Any failure exits
        ' before the database is touched.
        Try

            '入力チェック
            If G_fncNeedCheck(iedPswd1, lblPswd1.Text, True, Nothing, Nothing, False, False) = False Then Exit Sub
            If G_fncNeedCheck(iedPswd2, lblPswd2.Text, True, Nothing, Nothing, False, False) = False Then Exit Sub

            ' On a mismatch the focus goes to the confirmation box. The first entry is kept.
            If iedPswd1.Text <> iedPswd2.Text Then
                G_fncMsgBox(lblPswd2.Text & "が誤っています。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
                iedPswd2.Focus()
                Exit Sub
            End If

            'メッセージを出し　ＯＫの時更新処理
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                'カーソル変更
                Me.Cursor = Cursors.WaitCursor

                'データベース更新処理を行う
                G_objDbClient.BeginTransaction()
                '追加・更新処理
                Try
                    ' One UPDATE writes the first box's value and a database-side NOW() timestamp
                    ' to the row whose USER_CD equals F_No1. The affected-row count is not
                    ' checked, so a code with no matching row still reaches the success message.
                    Dim sb As New StringBuilder

                    '_________Ｔｒｙボックス
                    sb.Append(" UPDATE BMT001 ")
                    sb.Append(" SET    [PSWD]         = ").Append(iedPswd1.ToSql())
                    sb.Append("       ,[PSWD_UPDT_DT] = NOW() ")
                    sb.Append(" WHERE  [USER_CD]      = ").Append(ToSql(F_No1))
                    '_________sql文の実行
                    G_objDbClient.ExecuteNonQuery(sb.ToString)
                    ' Commit runs before the success message. Any exception from the execute or
                    ' the commit lands in the inner Catch, which rolls back.
                    G_objDbClient.Commit()

                    G_fncMsgBox("登録しました。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, My.Application.Info.Title)

                    ' Clearing the flag before Close keeps FormClosing from showing its
                    ' unsaved-changes prompt after a successful save.
                    P_blnUpdateFlg = False

                    ''初期化
                    Me.Close()

                Catch ex As Exception
                    ' After a rollback the form stays open with its inputs intact, so the user can
                    ' retry.
                    G_objDbClient.Rollback()
                    G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
                End Try

            Else
                ' Answering No changes nothing. The outer Finally still restores the cursor.
                Exit Sub
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Finally runs on every exit path, including the early Exit Subs, so the wait cursor
            ' set before the update never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region " 閉じるボタン押下 "
    ''' <summary>
    ''' 閉じるボタン押下 
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            'Close
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region " 閉じるとき "
    ''' <summary>
    ''' フォーム閉じるとき
    ''' </summary>
    Private Sub frmSYS004_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            '閉じる時、保存されていないメッセージの判定
            If P_blnUpdateFlg = True Then
                ' DefaultButton2 makes No the default choice, so pressing Enter cancels the close
                ' and keeps unsaved input.
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            G_fncMsgBox(Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region " 閉じた後"
    ''' <summary>
    ''' フォーム閉じた後
    ''' </summary>
    Private Sub frmSYS004_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing here releases the form as soon as it closes, whatever way it was closed.
        Try
            '閉じた後dispose
            Me.Dispose()

        Catch ex As Exception
            G_fncMsgBox(Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region " 項目変更イベント "
    ''' <summary>
    ''' 項目変更イベント
    ''' </summary>
    Protected Overrides Sub TextChanged_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any edit marks the form as changed, so a later close prompts for confirmation.
        Try
            '画面状況変更
            P_blnUpdateFlg = True

        Catch ex As Exception
            G_fncMsgBox(Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub
#End Region

End Class
