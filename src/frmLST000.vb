' A modal picker lists the rows of a master chosen by number, lets the user filter them by code,
' name and optional class, and hands back the row that was picked. A caller opens it through
' F_fncShow, which shows one list, or F_fncShowDouble, which adds a detail sub-list; both load
' P_stcMasterInfo, set up the layout and filters, clear P_stcReturn and then block in ShowDialog.
' During ShowDialog the Load handler runs P_fncListDisp, which builds a SELECT from
' P_stcMasterInfo and fills eshList; P_subSubListDisp then fills eshSubList for the active main
' row. OK or a double-click goes through P_fncSelectRow, which copies the row's cells into
' P_stcReturn and closes the form; the show function hands back P_stcReturn from its Finally
' block. P_stcMasterInfo, P_strWhere and P_blnSysCodeDisp must be set before ShowDialog, because
' Load and every query read them.
Imports TORVAVIK
Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility
Imports PelreFen.modBaseConstant
Imports PelreFen.modBaseFunction
Imports PelreFen.modBaseStructure
Imports PelreFen.modBaseVariable
Imports GrapeCity.Win.BaseGrid
Imports GrapeCity.Win.MultiRow

Public Class frmLST000
    ''' <summary>オープンモード  0:シングル、1:ダブル</summary> 
    Private P_bytMode As Byte
    ''' <summary>戻り値</summary>
    Private P_stcReturn As Lst000_Return

    ' マスタ情報
    Private P_stcMasterInfo As MasterInfo       ' マスタ情報
    ''' <summary>WHERE式 外部指定分</summary>
    Private P_strWhere As String
    ''' <summary>システムコード表示モード</summary>
    Private P_blnSysCodeDisp As Boolean         ' システムコード表示モード
    ''' <summary>処理中メッセージ表示モード</summary>
    Private P_blnMsg As Boolean

    ''' <summary>閉じた後の処理</summary>
    Private Sub frmLST000_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
        Catch objException As Exception
            ' Each event handler reports an exception in a message box with the form caption and
            ' exception text and does not rethrow, so an error in a handler leaves the dialog
            ' open.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>ロード時</summary>
    Private Sub frmLST000_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim blnMstBtnVisible As Boolean
            blnMstBtnVisible = False

            ' The first fill, which runs inside Load, therefore passes False to G_fncSqlToSheet;
            ' the flag is set back to True once the list is shown.
            P_blnMsg = False

            ' 並び替え
            AddHandler eshList.ColumnHeaders.HeaderClick, AddressOf ColumnHeaders_HeadersClick
            AddHandler eshList.ColumnHeaders.HeaderDoubleClick, AddressOf ColumnHeaders_HeadersClick

            ' Only the table BMT023 gets the master button, and btnMST_Click opens its editor only
            ' for the same table name.
            Select Case P_stcMasterInfo.strTableNm
                Case "BMT023"                       ' バンクマスタ
                    blnMstBtnVisible = True
            End Select

            btnMST.Visible = blnMstBtnVisible

            ' リスト表示
            P_fncListDisp()

            P_blnMsg = True

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>表示ボタン</summary> 
    Private Sub btnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisp.Click
        Try
            ' リスト表示
            P_fncListDisp()

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>マスタボタン</summary> 
    Private Sub btnMST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMST.Click
        Try
            P_blnMsg = False

            Select Case P_stcMasterInfo.strTableNm
                Case "BMT023"                       ' バンクマスタ
                    ' The editor form is shown modally and disposed when the Using block ends; the
                    ' list is then reloaded so that edits made there appear.
                    Using objMST023 As New frmMST023
                        objMST023.ShowDialog(Me)
                    End Using
            End Select

            ' リスト表示
            P_fncListDisp()

            P_blnMsg = True

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>ＯＫボタン</summary> 
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Takes the active rows of both grids; in single mode P_fncSelectRow ignores the
            ' sub-list row.
            P_fncSelectRow(eshList.ActivePosition.Row, eshSubList.ActivePosition.Row)

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>戻るボタン</summary> 
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            ' Closing here leaves P_stcReturn cleared, so the caller gets blnReturn False.
            Me.Close()

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>イベント：セルの選択状態が解除されたとき</summary> 
    Private Sub eshList_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles eshList.LeaveCell
        Try
            ' Uses the new position, so the sub-list follows the cell being entered rather than
            ' the one being left.
            P_subSubListDisp(e.NewPosition.Row)

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>イベント：セルをダブルクリックしたとき</summary> 
    Private Sub eshList_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        Try
            ' The double-clicked main row is paired with the sub-list's active row; in double mode
            ' nothing is chosen while that row is negative.
            P_fncSelectRow(e.Row, eshSubList.ActivePosition.Row)

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>イベント：ヘッダークリックソート</summary> 
    Friend Sub ColumnHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        Try
            P_subSubListDisp(eshList.ActivePosition.Row)

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>イベント：セルをダブルクリックしたとき</summary> 
    Private Sub eshSubList_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshSubList.CellDoubleClick
        Try
            ' The double-clicked sub-list row is paired with the active main row.
            P_fncSelectRow(eshList.ActivePosition.Row, e.Row)

        Catch objException As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------------
    ''' <summary>処理モード表示(シングル)</summary>
    ''' <param name="intMasterNo">  (I/ )マスタNo.</param>
    ''' <param name="strCode">      (I/O)検索画面で入力されたコード</param>
    ''' <param name="strName">      (I/O)検索画面で入力された名称</param>
    ''' <param name="strWhere">     (I/ )追加WHERE句</param>
    ''' <param name="blnSysCodeDisp">(I/)システムコード表示モード</param>
    ''' <returns>Lst000_Return      (戻り値)選択付帯情報</returns>
    ''' <remarks>処理モードを表示する</remarks>
    '''--------------------------------------------------------------------------------------
    Friend Function F_fncShow(ByRef intMasterNo As Integer, _
                              Optional ByRef strCode As String = "", _
                              Optional ByRef strName As String = "", _
                              Optional ByRef strWhere As String = "", _
                              Optional ByRef blnSysCodeDisp As Boolean = False) As Lst000_Return

        Try
            ' 画面情報の初期化
            P_bytMode = 0

            ' マスタ情報取得
            P_stcMasterInfo = G_fncGetMasterInfo(intMasterNo)

            ' An empty master name means the number gave no definition; the form is then never
            ' shown, and P_stcReturn is returned untouched, so on a new form blnReturn is False.
            If P_stcMasterInfo.strMasterName <> "" Then
                Me.Text = P_stcMasterInfo.strMasterName & "一覧"

                ' フォームの設定
                lblCode.Text = P_stcMasterInfo.strCodeNm
                lblName.Text = P_stcMasterInfo.strNameNm

                ' 画面初期位置設定
                eshList.Height = 376                    ' リスト（大）
                eshSubList.Enabled = False              ' 明細リスト

                eshList.ColumnHeaders(1).Value = P_stcMasterInfo.strNameNm
                ' The Tag keeps only the text after the first dot, so "T.CODE" becomes "CODE";
                ' with no dot IndexOf gives -1, so Substring(0) keeps the whole name.
                iedCode.Tag = P_stcMasterInfo.strCodeColNm.Substring(P_stcMasterInfo.strCodeColNm.IndexOf(".") + 1)

                ' 外部よりの引数設定
                iedCode.Text = strCode
                iedName.Text = strName
                P_strWhere = strWhere
                P_blnSysCodeDisp = blnSysCodeDisp

                ' マスタ毎に定型Where句があれば追加
                If P_stcMasterInfo.strDefWhere <> "" Then
                    If P_strWhere <> "" Then
                        P_strWhere += " AND " + P_stcMasterInfo.strDefWhere
                    Else
                        P_strWhere = P_stcMasterInfo.strDefWhere
                    End If
                End If

                ' 区分情報がある場合の処理
                If P_stcMasterInfo.strClassCodeNm <> "" Then
                    Me.Width = 680                  ' 画面幅設定
                    ' This runs before ShowDialog but after P_strWhere and P_blnSysCodeDisp are
                    ' set, because the combo's query uses both of them.
                    P_fncSetClassCombo()            ' 区分コンボ設定
                    ' 画面項目設定
                    lblClassNm.Text = P_stcMasterInfo.strClassNameNm
                    lblClassNm.Visible = True
                    icoClassNm.Visible = True
                    ' リストヘッダ設定
                    eshList.ColumnHeaders(3).Value = P_stcMasterInfo.strClassNameNm
                    ' 表示列設定
                    eshList.Columns(3).Hidden = False
                Else
                    ' Without a class, the narrow width and the hidden class column 3 match the
                    ' single-table query.
                    Me.Width = 518                  ' 画面幅設定
                    ' 画面項目設定
                    lblClassNm.Visible = False      ' 選択した物を非表示に
                    icoClassNm.Visible = False      ' 選択した物を非表示に
                    ' 表示列設定
                    eshList.Columns(3).Hidden = True
                    ' 情報クリア
                    P_stcMasterInfo.strClassCodeNm = ""
                    P_stcMasterInfo.strClassNameNm = ""
                    P_stcMasterInfo.strClassCodeColNm = ""
                    P_stcMasterInfo.strClassNameColNm = ""
                End If

                ' Clearing here gives a dialog closed without a choice blnReturn False and empty
                ' strings, not stale values.
                P_stcReturn.Clear()
                ' Blocks until P_fncSelectRow or the back button closes the form; Load and the
                ' first list fill run inside this call.
                Call Me.ShowDialog()

            End If

        Catch objException As Exception
            ' エラーが発生した場合の処理
            Throw
        Finally
            ' Runs even when an exception is rethrown; in that case the caller receives the
            ' exception, not this value.
            F_fncShow = P_stcReturn
        End Try
    End Function
    '''--------------------------------------------------------------------------------------
    ''' <summary>処理モード表示(ダブル)</summary>
    ''' <param name="intMasterNo">  (I/ )マスタNo.</param>
    ''' <param name="strCode">      (I/O)検索画面で入力されたコード</param>
    ''' <param name="strName">      (I/O)検索画面で入力された名称</param>
    ''' <param name="strWhere">     (I/ )追加WHERE句</param>
    ''' <param name="blnSysCodeDisp">(I/)システムコード表示モード</param>
    ''' <returns>Lst000_Return      (戻り値)選択付帯情報</returns>
    ''' <remarks>処理モードを表示する</remarks>
    '''--------------------------------------------------------------------------------------
    Friend Function F_fncShowDouble(ByRef intMasterNo As Integer, _
                                    Optional ByRef strCode As String = "", _
                                    Optional ByRef strName As String = "", _
                                    Optional ByRef strWhere As String = "", _
                                    Optional ByRef blnSysCodeDisp As Boolean = False) As Lst000_Return

        Try
            ' 画面情報の初期化
            P_bytMode = 1

            ' マスタ情報取得
            P_stcMasterInfo = G_fncGetMasterInfo(intMasterNo)
            ' Double mode also needs a sub-code caption; without one, nothing is shown, as with an
            ' unknown master.
            If (P_stcMasterInfo.strMasterName <> "") AndAlso _
               (P_stcMasterInfo.strSubCodeNm <> "") Then
                Me.Text = P_stcMasterInfo.strMasterName & "一覧"

                ' フォームの設定
                lblCode.Text = P_stcMasterInfo.strCodeNm
                lblName.Text = P_stcMasterInfo.strNameNm

                ' 画面初期位置設定
                eshList.Height = 184                    ' リスト（小）
                eshSubList.Enabled = True               ' 明細リスト

                eshList.ColumnHeaders(1).Value = P_stcMasterInfo.strNameNm
                eshSubList.ColumnHeaders(1).Value = P_stcMasterInfo.strSubNameNm

                ' With no name caption, the name filter is disabled and the name column is hidden;
                ' the code column takes over its width, so 80 + 120 gives a 200-wide code column.
                If P_stcMasterInfo.strNameNm = "" Then
                    iedName.Enabled = False
                    eshList.Columns(0).Width = eshList.Columns(0).Width + eshList.Columns(1).Width
                    eshList.Columns(1).Hidden = True
                End If

                iedCode.Tag = P_stcMasterInfo.strCodeColNm.Substring(P_stcMasterInfo.strCodeColNm.IndexOf(".") + 1)

                ' 外部よりの引数設定
                iedCode.Text = strCode
                iedName.Text = strName
                P_strWhere = strWhere
                P_blnSysCodeDisp = blnSysCodeDisp

                ' Double mode never shows a class, so the class fields are blanked here just as in
                ' the no-class branch of F_fncShow.
                Me.Width = 518                  ' 画面幅設定
                ' 画面項目設定
                lblClassNm.Visible = False      ' 選択した物を非表示に
                icoClassNm.Visible = False      ' 選択した物を非表示に
                ' 表示列設定
                eshList.Columns(3).Hidden = True
                ' 情報クリア
                P_stcMasterInfo.strClassCodeNm = ""
                P_stcMasterInfo.strClassNameNm = ""
                P_stcMasterInfo.strClassCodeColNm = ""
                P_stcMasterInfo.strClassNameColNm = ""

                P_stcReturn.Clear()
                Call Me.ShowDialog()

            End If

        Catch objException As Exception
            ' エラーが発生した場合の処理
            Throw
        Finally
            F_fncShowDouble = P_stcReturn
        End Try
    End Function

    ''' <summary>
    ''' 選択処理
    ''' </summary>
    ''' <param name="intRow">(I) リスト選択行</param>
    ''' <param name="intSubRow">(I) リスト選択行（サブ)</param>
    ''' <returns>True:成功、False:失敗</returns>
    Private Function P_fncSelectRow(ByRef intRow As Integer, Optional ByRef intSubRow As Integer = -1) As Boolean
        ' A negative intRow means no main row is selected; nothing is returned, the form stays
        ' open, and the result is still True.
        Try
            P_fncSelectRow = False

            ' リストの選択行チェック
            If intRow >= 0 Then
                If P_bytMode = 0 Then                               ' データモード:シングル
                    P_stcReturn.blnReturn = True
                    P_stcReturn.strCode = eshList.Item(0, intRow).Text      ' 戻りコード
                    P_stcReturn.strName = eshList.Item(1, intRow).Text      ' 戻り名称
                    ' 区分コード有りの場合
                    If P_stcMasterInfo.strClassCodeNm <> "" Then
                        ' Grid columns 2 and 3 hold CLASS_CD and CLASS_NM, in the order
                        ' P_fncListDisp selects them.
                        P_stcReturn.strClassCode = eshList.Item(2, intRow).Text     ' 戻り区分コード
                        P_stcReturn.strClassName = eshList.Item(3, intRow).Text     ' 戻り区分名称
                    End If

                    ' Closing ends ShowDialog in the show function, which then returns the fields
                    ' set above.
                    Call Me.Close()
                End If
                ' Double mode needs a sub-list row too; when intSubRow is -1, no selection is made
                ' and the dialog stays open.
                If P_bytMode = 1 AndAlso intSubRow >= 0 Then              ' データモード:ダブル

                    P_stcReturn.blnReturn = True
                    P_stcReturn.strCode = eshList.Item(0, intRow).Text          ' 戻りコード
                    P_stcReturn.strName = eshList.Item(1, intRow).Text          ' 戻り名称
                    P_stcReturn.strSubCode = eshSubList.Item(0, intSubRow).Text     ' 戻りサブコード
                    P_stcReturn.strSubName = eshSubList.Item(1, intSubRow).Text     ' 戻りサブ名称

                    Call Me.Close()
                End If
            End If

            ' True only means no exception occurred, not that a row was returned; callers tell the
            ' two apart through P_stcReturn.blnReturn.
            P_fncSelectRow = True

        Catch
            ' エラーが発生した場合の処理
            Throw
        End Try
    End Function


    ''' <summary>リスト表示</summary>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks>リストを表示する</remarks>
    Private Function P_fncListDisp() As Boolean

        ' Builds and runs the main-list SELECT from P_stcMasterInfo, the search boxes, the class
        ' combo and P_strWhere, then refreshes the sub-list for the active row.
        Dim objSb As New System.Text.StringBuilder

        Try
            ' マウスポインタの設定
            Me.Cursor = Cursors.WaitCursor

            ' 戻り値
            P_fncListDisp = False


            ' 画面クリア
            eshList.Redraw = False                                            ' 再描画OFF
            ' Emptying the grid first means the grid is already cleared when the query fails, and
            ' the exception then reaches the caller.
            eshList.MaxRows = 0                                               ' 行クリア
            eshList.DataSource = Nothing


            ' 抽出条件編集
            Dim strWhere As String
            ' Each condition below is prefixed with strWhere, which then becomes " AND ", so the
            ' first condition present gets WHERE; if no condition applies, the query has no WHERE
            ' clause.
            strWhere = " WHERE "

            ' 抽出項目編集
            objSb.Append(" SELECT ")
            objSb.Append(P_stcMasterInfo.strCodeColNm).Append(" AS CODE ")
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strNameColNm).Append(" AS NAME ")
            If P_stcMasterInfo.strClassCodeColNm <> "" Then       ' 区分コード
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strClassCodeColNm).Append(" AS CLASS_CD ")
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strClassNameColNm).Append(" AS CLASS_NM ")
            End If
            objSb.Append(" FROM ")
            objSb.Append(P_stcMasterInfo.strView).Append(" ")
            objSb.Append(P_stcMasterInfo.strTableNm)
            ' With a class, the sub-table is added to FROM with a comma; no condition joining the
            ' two tables is added here, so any link between them can come only from P_strWhere.
            If P_stcMasterInfo.strClassCodeColNm <> "" Then
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strSubTableNm)
            End If

            ' 抽出条件編集
            If P_blnSysCodeDisp = False Then
                ' With a MaxLength of 5, this gives the condition code <> '99999', quoted by
                ' utilString.ToSql.
                objSb.Append(strWhere).Append(P_stcMasterInfo.strCodeColNm).Append(" <> ").Append(utilString.ToSql("9".PadLeft(iedCode.MaxLength, "9"c)))
                strWhere = " AND "
            End If
            If P_stcMasterInfo.blnDelFlg Then
                ' DEL_FLG is qualified with the table name because a second table may be in FROM.
                objSb.Append(strWhere).Append(P_stcMasterInfo.strTableNm).Append(".DEL_FLG = 0 ")
                strWhere = " AND "
            End If
            ' マスタコード
            If iedCode.Text <> "" Then
                objSb.Append(strWhere).Append(P_stcMasterInfo.strCodeColNm)
                ' The code filter uses the Front member of SqlStringMember and the name filter the
                ' Middle member; each box turns its own text into the LIKE operand.
                objSb.Append(" LIKE ").Append(iedCode.ToSql(SqlStringMember.Front))
                strWhere = " AND "
            End If
            ' マスタ名称
            If iedName.Text <> "" Then
                objSb.Append(strWhere).Append(P_stcMasterInfo.strNameColNm)
                objSb.Append(" LIKE ").Append(iedName.ToSql(SqlStringMember.Middle))
                strWhere = " AND "
            End If
            ' マスタ区分
            If icoClassNm.Visible AndAlso icoClassNm.SelectedIndex > -1 AndAlso icoClassNm.Text <> "" Then
                objSb.Append(strWhere)
                ' Compares the class column with the selected item's Value, converted to a string
                ' and quoted by utilString.ToSql.
                objSb.Append(P_stcMasterInfo.strClassCodeColNm).Append(" = " & utilString.ToSql(CType(icoClassNm.SelectedItem, GrapeCity.Win.Input.ListItemBase).Value.ToString()) & " ")
                strWhere = " AND "
            End If
            ' 外部指定WHERE
            If P_strWhere <> "" Then
                objSb.Append(strWhere).Append(" (").Append(P_strWhere).Append(") ")
                strWhere = " AND "
            End If

            ' ソート編集
            objSb.Append(" GROUP BY ")
            objSb.Append(P_stcMasterInfo.strCodeColNm)
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strNameColNm)
            If P_stcMasterInfo.strClassCodeColNm <> "" Then       ' 区分コード
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")
            End If

            objSb.Append(" ORDER BY ")
            ' OUT_ORDER is not grouped, so each group sorts by its smallest OUT_ORDER and then by
            ' code; a code whose rows have OUT_ORDER 3 and 1 sorts as 1.
            objSb.Append(" MIN(").Append(P_stcMasterInfo.strTableNm).Append(".OUT_ORDER) ")
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strCodeColNm)
            If P_stcMasterInfo.strClassCodeColNm <> "" Then       ' 区分コード
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")
            End If

            ' リスト表示
            G_fncSqlToSheet(objSb.ToString(), eshList, P_blnMsg, -1, -1)

            ' 明細リスト
            P_subSubListDisp(eshList.ActivePosition.Row)

            P_fncListDisp = True

        Catch
            ' エラーが発生した場合の処理
            Throw
        Finally
            ' Redraw and the cursor are restored even when the query throws, so the grid never
            ' stays frozen.
            eshList.Redraw = True                                           ' 再描画ON

            ' マウスポインタの設定
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>サブリスト表示</summary>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks>リストを表示する</remarks>
    Private Function P_subSubListDisp(ByRef intRow As Integer) As Boolean

        Dim objSb As New System.Text.StringBuilder

        Try
            ' マウスポインタの設定
            Me.Cursor = Cursors.WaitCursor

            ' 戻り値
            P_subSubListDisp = False


            ' 画面クリア
            eshSubList.Redraw = False                                            ' 再描画OFF
            eshSubList.MaxRows = 0                                               ' 行クリア
            eshSubList.DataSource = Nothing

            ' サブリストの表示
            If P_bytMode = 1 AndAlso intRow >= 0 Then

                ' 抽出項目編集
                objSb.Append(" SELECT ")
                objSb.Append(P_stcMasterInfo.strSubCodeColNm).Append(" AS CODE ")
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strSubNameColNm).Append(" AS NAME ")
                objSb.Append(" FROM ")
                objSb.Append(P_stcMasterInfo.strView).Append(" ")
                objSb.Append(P_stcMasterInfo.strTableNm)
                objSb.Append(" WHERE ")
                ' The main row's code is read back from column 0 of the grid and quoted, so it
                ' must still hold the value loaded as CODE.
                objSb.Append(P_stcMasterInfo.strCodeColNm).Append(" = ").Append(utilString.ToSql(eshList.Item(0, intRow).Text))

                ' 抽出条件編集
                If P_blnSysCodeDisp = False Then
                    ' This uses the same all-nines exclusion as the main list, so a hidden system
                    ' code shows no sub rows either.
                    objSb.Append(" AND ").Append(P_stcMasterInfo.strCodeColNm).Append(" <> ").Append(utilString.ToSql("9".PadLeft(iedCode.MaxLength, "9"c)))
                End If

                If P_stcMasterInfo.blnDelFlg = True Then
                    ' DEL_FLG is not qualified here because FROM names only one table.
                    objSb.Append(" AND DEL_FLG = 0 ")
                End If
                ' 外部指定WHERE
                If P_strWhere <> "" Then
                    objSb.Append(" AND (").Append(P_strWhere).Append(") ")
                End If

                ' ソート編集
                objSb.Append(" ORDER BY ")
                ' No GROUP BY is used here, so each sub row is listed in its own OUT_ORDER and
                ' then by sub code.
                objSb.Append(" OUT_ORDER ")
                objSb.Append(", ")
                objSb.Append(P_stcMasterInfo.strSubCodeColNm)

                ' リスト表示
                G_fncSqlToSheet(objSb.ToString(), eshSubList, P_blnMsg, -1, -1)


            End If

            P_subSubListDisp = True

        Catch
            ' エラーが発生した場合の処理
            Throw
        Finally
            eshSubList.Redraw = True                                           ' 再描画ON

            ' マウスポインタの設定
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>区分コンボ情報の設定</summary>
    ''' <returns>True:成功、False:失敗</returns>
    Private Function P_fncSetClassCombo() As Boolean

        Try
            ' Fills the class combo with one entry for each class pair found in the table and
            ' sub-table, under the same system-code, delete-flag and caller conditions as the main
            ' list but without the code, name or class filters.
            Dim objSb As New System.Text.StringBuilder

            ' 戻り値
            P_fncSetClassCombo = False

            ' 区分コンボクリア
            icoClassNm.Items.Clear()
            ' The blank first item lets the user pick no class, which P_fncListDisp treats as no
            ' class filter.
            icoClassNm.SetItem("", "")


            ' 抽出条件編集
            Dim strWhere As String
            strWhere = " WHERE "

            ' 抽出項目編集
            objSb.Append(" SELECT ")
            objSb.Append(P_stcMasterInfo.strClassCodeColNm).Append(" AS CLASS_CD ")
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strClassNameColNm).Append(" AS CLASS_NM ")
            objSb.Append(" FROM ")
            objSb.Append(P_stcMasterInfo.strTableNm)
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strSubTableNm)

            ' 抽出条件編集
            If P_blnSysCodeDisp = False Then
                objSb.Append(strWhere).Append(P_stcMasterInfo.strCodeColNm).Append(" <> ").Append(utilString.ToSql("9".PadLeft(iedCode.MaxLength, "9"c)))
                strWhere = " AND "
            End If
            If P_stcMasterInfo.blnDelFlg Then
                objSb.Append(strWhere).Append(P_stcMasterInfo.strTableNm).Append(".DEL_FLG = 0 ")
                strWhere = " AND "
            End If
            ' 外部指定WHERE
            If P_strWhere <> "" Then
                objSb.Append(strWhere).Append(" (").Append(P_strWhere).Append(") ")
                strWhere = " AND "
            End If

            ' ソート編集
            objSb.Append(" GROUP BY ")
            ' The class code and name are grouped, so each class appears once; the classes are
            ' ordered by their smallest OUT_ORDER and then by code and name.
            objSb.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")

            objSb.Append(" ORDER BY ")
            objSb.Append(" MIN(").Append(P_stcMasterInfo.strTableNm).Append(".OUT_ORDER) ")
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strClassCodeColNm).Append(" ")
            objSb.Append(", ")
            objSb.Append(P_stcMasterInfo.strClassNameColNm).Append(" ")

            ' sql実行
            Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(objSb.ToString())

                Do While dbReader.Read()
                    ' Appending "" turns a null column into an empty string before the name and
                    ' code are added as an item.
                    icoClassNm.SetItem(dbReader("CLASS_NM") & "", dbReader("CLASS_CD") & "")

                Loop

            End Using

            P_fncSetClassCombo = True

        Catch
            ' エラーが発生した場合の処理
            Throw
        Finally
            eshList.Redraw = True                                           ' 再描画ON
            ' マウスポインタの設定
            Me.Cursor = Cursors.Default
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------
    ' 構造体定義
    '-----------------------------------------------------------------------------------------------
    Friend Structure Lst000_Return
        ''' <summary>
        ''' The sub fields are filled only in double mode, and the class fields only in single mode
        ''' for a master with a class; any other field keeps the value Clear gave it.
        ''' </summary>
        Friend blnReturn As Boolean             ' 返戦成功時 True
        Friend strCode As String                ' コード
        Friend strName As String                ' 名称
        Friend strSubCode As String             ' サブコード
        Friend strSubName As String             ' サブ名称
        Friend strClassCode As String           ' 区分コード
        Friend strClassName As String           ' 区分名称

        ''' <summary>
        ''' Sets the strings to "" rather than Nothing, so after a cancelled dialog callers can
        ''' compare the fields with "" directly.
        ''' </summary>
        Friend Sub Clear()
            blnReturn = False
            strCode = ""
            strName = ""
            strSubCode = ""
            strSubName = ""
            strClassCode = ""
            strClassName = ""
        End Sub
    End Structure
End Class
