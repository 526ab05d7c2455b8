' Estimate records are searched and one is picked from a modal dialog. A caller runs F_fncShow,
' which resets P_stcReturn, keeps an optional extra WHERE fragment in P_strWhere and blocks in
' ShowDialog. While it is open, btnDisp_Click builds an SQL query from the criteria controls plus
' that fragment and loads the rows into eshList. A double-click (in NORMAL mode) or the OK button
' passes a row to P_fncSelectRow, which copies the two estimate number parts into P_stcReturn and
' closes the form. F_fncShow then returns P_stcReturn from its Finally block.
Option Explicit On 

Imports TORVAVIK.Win
Imports TORVAVIK.Win.Controls
Imports TORVAVIK.Common.Utility

Public Class frmSRC012
    Inherits frmBase

#Region " 定数定義 "

    ''' <summary>
    ''' 最大表示件数
    ''' </summary>
    ''' <remarks></remarks>
    Friend Const P_SEARCH_MAX_CNT As Integer = 5000

    ''' <summary>
    ''' シート列位置
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum LIST_COL_NO
        ''' <summary>
        ''' These sheet positions line up with the eighth and ninth items of the SELECT list in
        ''' btnDisp_Click (EST_NO is item 0 and STAFF_NM is item 6). If that list is reordered,
        ''' these values must move with it, or P_fncSelectRow will return the wrong columns.
        ''' </summary>
        EST_NO1 = 7
        EST_NO2 = 8
    End Enum

    ''' <summary>
    ''' モード
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum MODE
        ''' <summary>
        ''' NORMAL is the only mode defined, and P_bytMode starts at 1, so a new form is already in
        ''' NORMAL mode. eshList_CellDoubleClick selects a row only in this mode.
        ''' </summary>
        NORMAL = 1
    End Enum

#End Region

#Region " 変数定義 "

    ''' <summary>
    ''' モード
    ''' </summary>
    ''' <remarks></remarks>
    Dim P_bytMode As Byte = 1

#End Region

#Region " プロパティ "

    ''' <summary>
    ''' モードプロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property F_Mode() As MODE
        Set(ByVal Value As MODE)
            ' The enum value is stored in a Byte, so only values from 0 to 255 fit. A larger value
            ' would fail on the conversion.
            P_bytMode = Value
        End Set
        Get
            ' The stored Byte is converted back to MODE. When the property has never been set, it
            ' reads as NORMAL.
            Return P_bytMode
        End Get
    End Property

    ''' <summary>
    ''' 読み取り結果保存用
    ''' </summary>
    ''' <remarks></remarks>
    Private P_stcReturn As NoStructure

    ''' <summary>
    ''' 検索条件保存用
    ''' </summary>
    ''' <remarks></remarks>
    Private P_strWhere As String

#End Region

#Region " フォーム関連のイベント "

    ''' <summary>
    ''' フォームが閉じられた時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmSRC012_FormClosed(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' フォームが初期表示される時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmSRC012_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Call G_fncSystemProperty(Me)

            'リストの見出し統制
            Me.eshList.ColumnHeaders(0, 0).Value = Me.lblEstNo.Text
            ' Each header takes the text of the matching criteria label, so the list titles follow
            ' the search panel. Column 1 keeps its designer header, and the staff column takes its
            ' title from the lookup button.
            Me.eshList.ColumnHeaders(2, 0).Value = Me.lblCustNm.Text
            Me.eshList.ColumnHeaders(3, 0).Value = Me.lblEstDt.Text
            Me.eshList.ColumnHeaders(4, 0).Value = Me.lblBrandNm.Text
            Me.eshList.ColumnHeaders(5, 0).Value = Me.lblSubtitle.Text
            Me.eshList.ColumnHeaders(6, 0).Value = Me.btnStaffCd.Text

            'サブタイトルのコンボ初期設定
            Call G_fncSetCombo( _
                    15, _
                    Me.icoSubtitle, Me.icoSubtitle.Tag, _
                    1, True, Nothing, "", _
                    1, True, Nothing, "", _
                    1, True, Nothing, "", _
                    1, True, Nothing, "", _
                    1, True, Nothing, "", _
                    1, True)

            ' For the Trial user type, the staff code box is set up through G_fncSetInputManConfig
            ' with argument 2, and the lookup button is disabled. The staff code can then not be
            ' picked from the list.
            If G_stcUserInfo.bytPelreFenType = PELREFEN_TYPE.Trial Then
                Call G_fncSetInputManConfig(Me.iedStaffCd, 2)
                Me.btnStaffCd.Enabled = False
            End If

            '項目の初期化
            Call P_fncClear()

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 担当者検索ボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnStaffCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnStaffCd.Click

        Try
            ' The lookup form is opened with kind 1 and returns both a code and a name. When
            ' blnReturn is False, as on cancel, both fields keep their current values. Using
            ' disposes the lookup form once the selection has been read.
            Using frmLST000 As New frmLST000
                Dim stcReturnCode As frmLST000.Lst000_Return _
                        = frmLST000.F_fncShow(1, "", "", "", False)
                If stcReturnCode.blnReturn = True Then
                    Me.iedStaffCd.Text = stcReturnCode.strCode
                    Me.lblStaffNm.Text = stcReturnCode.strName
                End If
            End Using

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 担当者入力ボックスで入力後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub iedStaffCd_Validating(ByVal sender As System.Object, _
            ByVal e As System.ComponentModel.CancelEventArgs) Handles iedStaffCd.Validating

        Try
            ' This runs when focus leaves the box, so a typed code also refreshes the name label
            ' through the USER master lookup. e.Cancel is never set, so focus is never held in the
            ' box.
            Me.lblStaffNm.Text = G_fncCodeToName(MASTER_NO.USER, Me.iedStaffCd, "", "")
        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 得意先検索ボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCustCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnCustCd.Click

        Try
            ' The lookup uses kind 3 and copies only the code; this form has no customer name
            ' label to fill.
            Using frmLST000 As New frmLST000
                Dim stcReturnCode As frmLST000.Lst000_Return _
                        = frmLST000.F_fncShow(3, "", "", "", False)
                If stcReturnCode.blnReturn = True Then
                    Me.iedCustCd.Text = stcReturnCode.strCode
                End If
            End Using

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 表示ボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnDisp.Click

        Dim strBuf As New Text.StringBuilder

        Try
            '日付の範囲チェック
            If G_fncDateCompareCheck(Me.idaEstDtFrom, Me.idaEstDtTo, Me.lblEstDt.Text) = False Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Me.eshList.Redraw = False

            ' The sheet is emptied before the query runs, so a failing query leaves an empty list
            ' rather than the rows of an earlier search.
            Me.eshList.MaxRows = 0
            Me.eshList.DataSource = Nothing

            Call G_fncSetCount(Me.lblCount, Me.eshList)

            'SQL文の設定
            strBuf.Append(" SELECT BDT012.EST_NO1 & '-' & BDT012.EST_NO2 AS EST_NO ")
            strBuf.Append("       ,BMT111.KIND_DIVISION_NM ")
            strBuf.Append("       ,BDT011.CUST_NM ")
            strBuf.Append("       ,BDT012.EST_DT ")
            strBuf.Append("       ,BDT011.BRAND_NM ")
            strBuf.Append("       ,BDT012.SUBTITLE ")
            strBuf.Append("       ,BDT012.STAFF_NM ")
            strBuf.Append("       ,BDT012.EST_NO1 ")
            strBuf.Append("       ,BDT012.EST_NO2 ")
            strBuf.Append("       ,BDT011.CUST_CD ")
            ' The inner join matches on EST_NO1 alone, so each BDT011 row is paired with every
            ' BDT012 row that shares its EST_NO1.
            strBuf.Append(" FROM   (BDT011 ")
            strBuf.Append("         INNER JOIN BDT012 ")
            strBuf.Append("             ON (BDT011.EST_NO1 = BDT012.EST_NO1)) ")
            ' The left join keeps rows whose KIND_DIVISION has no BMT111 entry; for those rows
            ' KIND_DIVISION_NM comes back null.
            strBuf.Append("         LEFT OUTER JOIN BMT111 ")
            strBuf.Append("             ON (BMT111.KIND_DIVISION = BDT012.KIND_DIVISION) ")

            ' Because of the inner join on EST_NO1, this condition never excludes a row. It gives
            ' every optional filter below a fixed clause to follow with " AND ".
            strBuf.Append(" WHERE  BDT011.EST_NO1 IS NOT NULL ")

            '見積No１～２
            If Me.iedEstNo1.Text <> "" Then
                strBuf.Append(" AND ")
                ' ToSql supplies the literal that follows LIKE. Code fields pass
                ' SqlStringMember.Normal, while the name and subtitle fields further down pass
                ' After, so the two groups are matched differently.
                strBuf.Append(" BDT012.EST_NO1 LIKE ").Append(Me.iedEstNo1.ToSql(SqlStringMember.Normal))
            End If
            If Me.iedEstNo2.Text <> "" Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT012.EST_NO2 LIKE ").Append(Me.iedEstNo2.ToSql(SqlStringMember.Normal))
            End If
            '担当者CD
            If Me.iedStaffCd.Text <> "" Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT012.STAFF_CD LIKE ").Append(Me.iedStaffCd.ToSql(SqlStringMember.Normal))
            End If
            '得意先CD
            If Me.iedCustCd.Text <> "" Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT011.CUST_CD LIKE ").Append(Me.iedCustCd.ToSql(SqlStringMember.Normal))
            End If
            '得意先名
            If Me.iedCustNm.Text <> "" Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT011.CUST_NM LIKE ").Append(Me.iedCustNm.ToSql((SqlStringMember.After)))
            End If
            'ブランド名
            If Me.iedBrandNm.Text <> "" Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT011.BRAND_NM LIKE ").Append(Me.iedBrandNm.ToSql((SqlStringMember.After)))
            End If
            'サブタイトル
            If Me.icoSubtitle.Text <> "" Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT012.SUBTITLE LIKE ").Append(Me.icoSubtitle.ToSql((SqlStringMember.After)))
            End If
            '見積作成日～
            If Me.idaEstDtFrom.Value Is Nothing = False Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT012.EST_DT >= ").Append(Me.idaEstDtFrom.ToSql())
            End If
            If Me.idaEstDtTo.Value Is Nothing = False Then
                strBuf.Append(" AND ")
                strBuf.Append(" BDT012.EST_DT <= ").Append(Me.idaEstDtTo.ToSql((SqlDateMember.After)))
            End If
            '呼出元の検索条件指定
            If P_strWhere <> "" Then
                strBuf.Append(" AND ")
                strBuf.Append(" (").Append(P_strWhere).Append(") ")
            End If

            ' Rows are sorted by estimate number, first part and then second part.
            strBuf.Append(" ORDER BY BDT012.EST_NO1, BDT012.EST_NO2 ")

            ' The finished SQL is loaded into eshList, with P_SEARCH_MAX_CNT passed along with
            ' True and 32.
            Call G_fncSqlToSheet(strBuf.ToString(), Me.eshList, True, 32, P_SEARCH_MAX_CNT)

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' These steps run on success, on an error and on an early exit, so the count label,
            ' sheet redraw and cursor are always restored.
            Call G_fncSetCount(Me.lblCount, Me.eshList)
            Me.eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' リストのセルがダブルクリックされた時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eshList_CellDoubleClick(ByVal sender As System.Object, _
            ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick

        Try
            ' Double-click selection depends on the mode, while the OK button selects the active
            ' row in any mode.
            If Me.F_Mode = MODE.NORMAL Then
                Call P_fncSelectRow(e.Row)
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' Excel出力ボタンのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnExcelOutput.Click

        Try
            ' The current contents of eshList are exported under the title 見積情報一覧.
            Call G_fncExcelOutput(Me.eshList, "見積情報一覧")

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' クリアボタンをクリックした時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnClear.Click

        Try
            '項目の初期化
            Call P_fncClear()

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' ＯＫボタンをクリックした時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnOk.Click

        Try
            ' When there is no active row, the row index is below zero and P_fncSelectRow leaves
            ' the form open.
            Call P_fncSelectRow(Me.eshList.ActivePosition.Row)

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 戻るボタンをクリックした時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnBack.Click

        Try
            Me.Close()

        Catch ex As Exception
            '例外が発生した時の処理
            Call G_fncMsgBox( _
                    Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                    "内容：" & ex.Message, _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " メソッド "

    ''' <summary>
    ''' フォームをモーダルで開く
    ''' </summary>
    ''' <param name="strWhere"></param>
    ''' <remarks></remarks>
    Friend Function F_fncShow(Optional ByRef strWhere As String = "") As NoStructure

        ' ShowDialog blocks until Close is called by P_fncSelectRow or btnBack_Click. Only then
        ' does the Finally block hand back P_stcReturn.
        Try

            '結果を初期化しておく
            P_stcReturn.Clear()
            ' strWhere is declared ByRef but is only read. It is kept until btnDisp_Click adds it
            ' to each query.
            P_strWhere = strWhere

            Me.ShowDialog()

        Catch ex As Exception
            '例外が発生した時の処理
            Throw
        Finally
            '取得した内容を返す
            F_fncShow = P_stcReturn
        End Try

    End Function

    ''' <summary>
    ''' 一覧から行選択
    ''' </summary>
    ''' <param name="intRow"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncSelectRow(ByRef intRow As Integer) As Boolean

        Try
            P_fncSelectRow = False

            ' A negative index means no row is chosen: nothing is written, and the form stays
            ' open. For example, ActivePosition.Row at -1 leaves P_stcReturn as F_fncShow cleared
            ' it.
            If intRow >= 0 Then
                '戻り値を設定
                P_stcReturn.blnReturn = True
                ' The values are read from sheet columns 7 and 8 of the chosen row. These hold
                ' EST_NO1 and EST_NO2 separately, not the joined EST_NO shown in column 0.
                P_stcReturn.strNo1 = Me.eshList(LIST_COL_NO.EST_NO1, intRow).Text
                P_stcReturn.strNo2 = Me.eshList(LIST_COL_NO.EST_NO2, intRow).Text

                '画面を閉じる
                Me.Close()
            End If

            ' The function returns True whether or not a row was taken; neither caller uses the
            ' value.
            P_fncSelectRow = True

        Catch ex As Exception
            '例外が発生した時の処理
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 項目の初期化
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncClear() As Boolean

        Try
            ' Every control on the form is cleared through G_fncClearControl. The count label is
            ' then refreshed, so it matches the sheet after the clear.
            Call G_fncClearControl(Me)
            Call G_fncSetCount(Me.lblCount, Me.eshList)

        Catch ex As Exception
            '例外が発生した時の処理
            Throw
        End Try

    End Function

#End Region

End Class
