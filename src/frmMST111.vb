' Loads the distinct kind codes and names from BMT111 into the eshList grid, lets the user edit
' the names, and writes them back. Load calls P_fncClear to fill the grid and reset F_UpdateFlg.
' Any cell edit sets that flag, and closing the form while it is set asks for confirmation. The
' register button updates one code per grid row inside a single transaction and then reloads the
' grid through P_fncClear, which clears the flag again.
Imports TORVAVIK.Common.Utility.UtilString

Public Class frmMST111

#Region " 列挙 "

    ''' <summary>
    ''' フィールドのカラム
    ''' </summary>
    Private Enum LIST_COL_NO
        ''' <summary>構成品種コード</summary>
        KIND_CD = 0
        ''' <summary>構成品種名称</summary>
        KIND_NM = 1
    End Enum

#End Region

#Region " フォームイベント "

    ''' <summary>
    ''' フォームを閉じた時のイベント
    ''' </summary>
    Private Sub frmMST111_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' The form disposes itself once closing has actually gone ahead, after FormClosing did
            ' not cancel it.
            Me.Dispose()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' フォームが閉じる前に発生するイベント
    ''' </summary>
    Private Sub frmMST111_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Only unsaved edits trigger the prompt. No is the default button, so pressing Enter
            ' keeps the form open.
            If F_UpdateFlg = True Then
                If G_fncMsgBox("保存されていません。よろしいですか？", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' フォームが表示されるときのイベント
    ''' </summary>
    Private Sub frmMST111_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            '初期化処理
            P_fncClear()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " オブジェクトイベント "

    ''' <summary>
    ''' スプレッド内容変更イベント
    ''' </summary>
    Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged

        Try
            ' Any edit counts as unsaved, even typing a value back to what it was, because nothing
            ' compares it against the database.
            Me.F_UpdateFlg = True
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try

    End Sub


#End Region

#Region " ボタンイベント "

    ''' <summary>
    ''' Excel出力ボタンクリックイベント
    ''' </summary>
    Private Sub btnExcelOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExcelOutput.Click

        Try
            ' Exports the grid's rows as they are shown, including edits that have not been
            ' registered yet.
            G_fncExcelOutput(eshList, P_fncGetMasterExcelName())
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 登録ボタンクリックイベント
    ''' </summary>
    Private Sub btnReg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReg.Click

        ' The outer Finally puts the cursor back whether the user declines, the update fails or
        ' everything succeeds.
        Try

            Try

                'ソート解除
                eshList.ClearSortString()

                '確認
                G_fncSetStatusLabel("")
                If G_fncMsgBox("登録します。よろしいですか？", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    '更新開始
                    G_objDbClient.BeginTransaction()

                    Try

                        ' With zero rows the loop body never runs, so an empty transaction is
                        ' committed and the success message is still shown.
                        For intLoop As Integer = 0 To eshList.MaxRows - 1

                            Dim builder As New System.Text.StringBuilder

                            builder.Append(" UPDATE  BMT111 ")
                            ' Each cell value is passed through ToSql before it is embedded in the
                            ' statement text.
                            builder.Append(" SET" & vbTab & vbTab & "[UPDT_DT]          = NOW() ")
                            builder.Append("        ,[UPDT_USER]        = " & ToSql(G_stcUserInfo.strUserCd))
                            ' The & is inside the SQL text, so the database concatenates the new
                            ' name with each row's own DIVISION_NM. For example, name "A" and
                            ' DIVISION_NM "X" store "AX".
                            builder.Append("        ,[KIND_DIVISION_NM] = " & ToSql(eshList(LIST_COL_NO.KIND_NM, intLoop).Text) & " & [DIVISION_NM] ")
                            builder.Append("        ,[KIND_NM]          = " & ToSql(eshList(LIST_COL_NO.KIND_NM, intLoop).Text))
                            ' The grid holds distinct codes, but this WHERE matches every BMT111
                            ' row with that code. Each of those rows gets the same KIND_NM plus
                            ' its own division suffix.
                            builder.Append(" WHERE   [KIND_CD]          = " & ToSql(eshList(LIST_COL_NO.KIND_CD, intLoop).Text))

                            '更新処理実行
                            G_objDbClient.ExecuteNonQuery(builder.ToString())

                        Next

                        'コミット
                        G_objDbClient.Commit()

                        ' The reload afterwards drops the sort and edits and resets the unsaved
                        ' flag.
                        G_fncMsgBox("登録しました。", vbInformation, My.Application.Info.Title)

                        'クリア
                        P_fncClear()

                    Catch ex As Exception
                        'ロールバック
                        G_objDbClient.Rollback()

                        G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)

                    End Try

                End If

            Catch ex As Exception
                G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
            End Try

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' 閉じるボタンクリックイベント
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click

        Try
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " 処理 "

    ''' <summary>
    ''' 初期化
    ''' </summary>
    Private Function P_fncClear() As Boolean

        Dim builder As New System.Text.StringBuilder

        Try
            Me.Cursor = Cursors.WaitCursor

            '描画停止
            eshList.Redraw = False

            '全ての行を削除
            eshList.MaxRows = 0
            ' Setting MaxRows to 0 and then detaching the data source empties the grid before it
            ' is refilled.
            eshList.DataSource = Nothing

            ' DISTINCT collapses BMT111 rows that repeat the same code and name into one grid
            ' line.
            builder.Append(" SELECT DISTINCT ")
            builder.Append("        BMT111.KIND_CD ")
            builder.Append("       ,BMT111.KIND_NM ")
            builder.Append(" FROM   BMT111 ")
            builder.Append(" ORDER  BY ")
            builder.Append("        BMT111.KIND_CD ")

            G_fncSqlToSheet(builder.ToString, eshList, True, -1, -1)

            ' The flag is reset only after the grid has been filled, so the freshly loaded rows
            ' count as saved.
            Me.F_UpdateFlg = False

        Catch ex As Exception
            ' The exception is rethrown so the caller, Load or the register handler, shows the
            ' error message.
            Throw
        Finally
            ' Redraw and the cursor are restored even when the query fails, so the grid does not
            ' stay frozen.
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Function

#End Region


End Class
