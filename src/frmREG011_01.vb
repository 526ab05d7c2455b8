' Dialog that lets the user choose the output type and detail option for printing one estimate,
' opens the report form and records the print date. A caller sets the private input fields through
' F_fncShow, which then opens the dialog modally, so Load and the OK handler read values that are
' already in place. Load picks the starting output type from either the locked rule or the
' customer record, then runs the selection handler so the detail label matches. OK opens frmRPT000
' and, when that returns True, writes the print date in its own transaction before closing.
Imports TORVAVIK.Common.Utility

Public Class frmREG011_01

#Region "入力パラメータ"

    ''' <summary>
    ''' Assigned only by F_fncShow. P_strCustCd drives the customer lookup in Load. The two estimate
    ''' numbers key both the report and the print-date update. P_blnLockOuttypFlg chooses between a
    ''' fixed output type and the customer's own type.
    ''' </summary>
    Private P_strEstNo1 As String
    Private P_strEstNo2 As String
    Private P_strCustCd As String
    Private P_bytSort As Byte
    Private P_blnLockOuttypFlg As Boolean

#End Region

#Region "フォームイベント"

    '''******************************************************************************
    ''' <summary>
    ''' 処理名　：フォームクローズイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の状態</param>
    ''' <remarks>
    ''' <para>作成情報：2012/03/05</para>
    ''' <para>更新情報：</para>
    ''' <para>｜更新日 ：</para>
    ''' <para>｜更新内容：</para>
    ''' </remarks>
    '''******************************************************************************
    Private Sub frmREG011_01_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally

        End Try

    End Sub

    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： フォーム起動時の処理
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の状態</param>
    ''' <remarks>
    ''' <para>管理者　： </para>
    ''' <para>作成日　： 2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Private Sub frmREG011_01_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim objCustMaster As CustMaster

        ' The customer record is built before the branch, although only the unlocked path reads
        ' its bytOuttypFlg.
        Try

            ' 得意先マスタの取得
            objCustMaster = New CustMaster(P_strCustCd)

            ' コンボボックスにタイプを設定
            G_fncSetCombo(4, Me.icoOuttypFlg, "BMT003.OUTTYP_FLG")

            ' ＊印の場合は、強制「見積金額」稟議金額表示固定
            lblLockOuttypFlg.Visible = P_blnLockOuttypFlg
            ' Locked path: input config 2 is applied and index 1 is selected whatever the
            ' customer's type is. The detail checkbox is disabled, and because it is unchecked
            ' below, detail output stays off.
            If P_blnLockOuttypFlg = True Then
                ' 計上商品有り
                G_fncSetInputManConfig(Me.icoOuttypFlg, 2)
                ' The Items.Count guard skips the selection when the combo has no entries, leaving
                ' nothing selected.
                If Me.icoOuttypFlg.Items.Count > 0 Then
                    Me.icoOuttypFlg.SetSelectedIndex(1)
                End If
                ' 明細書出力チェック外し
                chkDetail.Enabled = False
            Else
                ' Unlocked path: input config 1 is applied, the customer's stored output type
                ' decides the starting selection, and the user may tick the detail checkbox.
                G_fncSetInputManConfig(Me.icoOuttypFlg, 1)

                If Me.icoOuttypFlg.Items.Count > 0 Then
                    ' 得意先マスタ登録されている帳票出力タイプを設定
                    Me.icoOuttypFlg.SetSelectedIndex(objCustMaster.bytOuttypFlg.ToString())
                End If
                chkDetail.Enabled = True
            End If

            ' 明細書出力
            chkDetail.Checked = False

            ' Called directly so lblDetail matches the starting selection, whether or not the
            ' selection changes above raised the event. The handler ignores both arguments, so
            ' passing Nothing is accepted.
            icoOuttypFlg_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： 帳票出力タイプ選択時
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の状態</param>
    ''' <remarks>
    ''' <para>管理者　： </para>
    ''' <para>作成日　： 2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Private Sub icoOuttypFlg_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icoOuttypFlg.SelectedIndexChanged
        ' lblDetail shows only when the selected value is present and converts to byte 0. A
        ' Nothing value short-circuits before CByte runs, and any other value, such as 1, hides
        ' the label.
        Try
            ' 計上商品有り
            If Me.icoOuttypFlg.SelectedItem.Value IsNot Nothing AndAlso CByte(Me.icoOuttypFlg.SelectedItem.Value) = 0 Then
                lblDetail.Visible = True
            Else
                lblDetail.Visible = False
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： OKボタン押下時処理
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の状態</param>
    ''' <remarks>
    ''' <para>管理者　： </para>
    ''' <para>作成日　： 2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim objFrm As frmRPT000

        Try
            ' レポート画面作成
            objFrm = New frmRPT000
            ' The inner Finally disposes the report form whether F_fncShow returns normally,
            ' fails, or the print update throws. The outer Catch then shows the error message.
            Try
                With objFrm

                    ' Passes this form as owner, the document title, both estimate numbers, the
                    ' combo's value converted to Byte, 1 or 0 for the detail checkbox, and the
                    ' caller's sort order.
                    If .F_fncShow(Me, "見積書", P_strEstNo1, P_strEstNo2,
                              CByte(Me.icoOuttypFlg.SelectedItem.Value),
                              IIf(chkDetail.Checked, 1, 0),
                              P_bytSort) Then


                        ' The print date is written only after the report form returns True. If
                        ' the update throws, the dialog stays open and the message box reports the
                        ' error.
                        If P_fncPrintOutUpdate() Then

                            ' メニューに戻る
                            Me.Close()
                        End If
                    End If
                End With
            Finally
                If objFrm IsNot Nothing Then
                    objFrm.Dispose()
                End If
            End Try
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： 戻るボタン押下時処理
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の状態</param>
    ''' <remarks>
    ''' <para>管理者　： </para>
    ''' <para>作成日　： 2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        ' Back closes without writing a print date, which F_fncShow reports the same way as OK.
        Try
            ' メニューに戻る
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "ユーザー定義関数"

    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： レポート取得
    ''' </summary>
    ''' <returns>レポート名</returns>
    ''' <remarks>
    ''' <para>管理者　： </para>
    ''' <para>作成日　： 2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Public Function G_fncGetReport() As Object

        Try
            ' Each call builds a new rptREG011 instance. The return type is Object, so a caller
            ' must cast it to reach the report's members.
            Return New rptREG011

        Catch ex As Exception

            G_fncGetReport = Nothing

            Throw
        End Try

    End Function

    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： 画面表示
    ''' </summary>
    ''' <param name="strEstNo1">見積書番号１</param>
    ''' <param name="strEstNo2">見積書番号２</param>
    ''' <param name="strCustCd">得意先コード</param>
    ''' <param name="bytSort">並び順</param>
    ''' <param name="blnLockOuttypFlg">帳票出力タイプ固定有無</param>
    ''' <returns>
    ''' 成功時　：True, 失敗時　：False
    ''' </returns>
    ''' <remarks>
    ''' <para>管理者　：</para>
    ''' <para>作成日　：2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Friend Function F_fncShow(ByRef strEstNo1 As String, _
                              ByRef strEstNo2 As String, _
                              ByRef strCustCd As String, _
                              ByRef bytSort As Byte, _
                              ByRef blnLockOuttypFlg As Boolean) As Boolean

        Try

            F_fncShow = False

            ' These must be assigned before ShowDialog, because Load runs inside ShowDialog and
            ' reads them.
            P_strEstNo1 = strEstNo1
            P_strEstNo2 = strEstNo2
            P_strCustCd = strCustCd
            P_bytSort = bytSort
            P_blnLockOuttypFlg = blnLockOuttypFlg

            ' 画面表示
            Me.ShowDialog()

            ' ShowDialog blocks until the form closes. True therefore only means the dialog was
            ' shown and closed, and it is the same after OK or Back.
            F_fncShow = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： 印刷処理
    ''' </summary>
    ''' <returns>
    ''' 成功時　：True, 失敗時　：False
    ''' </returns>
    ''' <remarks>
    ''' <para>管理者　： </para>
    ''' <para>作成日　： 2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Private Function P_fncPrintOutUpdate() As Boolean

        Dim objStb As System.Text.StringBuilder

        Try
            ' カーソル変更
            Me.Cursor = Cursors.WaitCursor

            ' 更新用SQL
            objStb = New System.Text.StringBuilder
            objStb.Append(" UPDATE  BDT012 ")
            ' The server time from Sysdate is formatted as year/month/day and parsed back with
            ' CDate, which drops the time part. An afternoon server time is therefore stored as
            ' midnight of the same day.
            objStb.Append(" SET     [PRINTOUT_DT] = ").Append(UtilDate.ToSql(CDate(G_objDbClient.Sysdate.ToString("yyyy/MM/dd"))))
            ' Keyed on both numbers, so every BDT012 row for this estimate pair gets the same
            ' print date.
            objStb.Append(" WHERE   [EST_NO1]     = ").Append(UtilString.ToSql(P_strEstNo1))
            objStb.Append(" AND		[EST_NO2]     = ").Append(UtilString.ToSql(P_strEstNo2))

            ' トランザクション開始
            G_objDbClient.BeginTransaction()

            ' Commits on success. On any error it rolls back and rethrows, so btnOk_Click shows
            ' the message and keeps the dialog open.
            Try
                '--------------------------------------------------------------------------
                ' 処理追加
                G_objDbClient.ExecuteNonQuery(objStb.ToString)

                ' コミット
                G_objDbClient.Commit()

                ' No path returns False: success returns True after the commit, and every failure
                ' throws.
                P_fncPrintOutUpdate = True

            Catch ex As Exception
                ' ロールバック
                G_objDbClient.Rollback()

                Throw
            End Try

        Catch ex As Exception
            Throw
        Finally
            ' Restores the normal cursor after both success and failure.
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

End Class
