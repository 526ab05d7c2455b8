' Runs a modal search over the BDT011 table and hands one chosen EST_NO1 back to the caller.
' F_fncShow clears P_stcReturn, stores the caller's extra condition in P_strWhere and then shows
' the form. The display button builds a SELECT from the filter boxes plus that condition and loads
' the rows into eshList. A double-click or OK writes the row's EST_NO1 into P_stcReturn and closes
' the form, and F_fncShow then returns P_stcReturn.
Imports System.Text

Public Class frmSRC011

#Region "定数定義"
    ''' <summary>
    ''' Row cap passed as the last argument of G_fncSqlToSheet in btnDisp_Click.
    ''' </summary>
    Friend Const P_SEARCH_MAX_CNT As Int32 = 5000
    ''' <summary>
    ''' Grid column indexes, with EST_NO1 = 0. The other columns are addressed as EST_NO1 + 1 and +
    ''' 2, which follows the SELECT column order (EST_NO1, CUST_NM, BRAND_NM).
    ''' </summary>
    Private Enum LIST_COL_NO
        EST_NO1
    End Enum
#End Region

#Region "列挙体定義"
    Friend Enum MODE
        NORMAL = 1
    End Enum
#End Region

#Region "内部変数定義"
    ''' <summary>
    ''' Held as a Byte and converted both ways by F_Mode; NORMAL (1) is the only defined value.
    ''' </summary>
    Private P_bytMode As Byte = MODE.NORMAL
    ''' <summary>
    ''' Result for F_fncShow: cleared there on each call and filled only by P_fncSelectRow.
    ''' </summary>
    Private P_stcReturn As NoStructure

    ''' <summary>
    ''' Caller-supplied SQL condition; when it is empty or Nothing, btnDisp_Click adds nothing for
    ''' it.
    ''' </summary>
    Private P_strWhere As String

#End Region

#Region "プロパティー定義"
    Friend Property F_Mode() As MODE
        Get
            Return CType(P_bytMode, MODE)
        End Get
        Set(ByVal value As MODE)
            P_bytMode = CByte(value)
        End Set
    End Property
#End Region

#Region "フォームイベント定義"
    Private Sub frmSRC011_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    Private Sub frmSRC011_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            G_fncSystemProperty(Me)

            eshList.ColumnHeaders(LIST_COL_NO.EST_NO1, 0).Value = Me.lblEstNo.Text & "(主)"
            eshList.ColumnHeaders(LIST_COL_NO.EST_NO1 + 1, 0).Value = lblCustNm.Text
            eshList.ColumnHeaders(LIST_COL_NO.EST_NO1 + 2, 0).Value = lblBrandNm.Text

            Me.lblEstNo.Text = Me.lblEstNo.Text & "(主番号)"

            P_fncClear()


        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "ボタンイベント定義"
    Private Sub btnCustCd_Click(sender As Object, e As EventArgs) Handles btnCustCd.Click
        Try
            Using frm As New frmLST000
                Dim ret As frmLST000.Lst000_Return
                ' The code is copied only when the list reports a choice; cancelling leaves
                ' iedCustCd unchanged.
                ret = frm.F_fncShow(3, "", "", "", False)
                If ret.blnReturn = True Then
                    Me.iedCustCd.Text = ret.strCode
                End If
            End Using
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnDisp_Click(sender As Object, e As EventArgs) Handles btnDisp.Click
        Dim strSQL As StringBuilder = New StringBuilder
        Try
            Cursor = Cursors.WaitCursor

            eshList.Redraw = False

            ' The grid and count are reset before querying, so a failed query leaves an empty list
            ' rather than stale rows.
            eshList.MaxRows = 0
            eshList.DataSource = Nothing
            G_fncSetCount(Me.lblCount, Me.eshList)

            strSQL.Append(" SELECT BDT011.EST_NO1 ")
            strSQL.Append("       ,BDT011.CUST_NM ")
            strSQL.Append("       ,BDT011.BRAND_NM ")
            strSQL.Append(" FROM   BDT011 ")
            strSQL.Append(" WHERE  BDT011.EST_NO1 IS NOT NULL ")

            ' Each non-empty box adds one AND … LIKE clause. For example, with iedEstNo1 and
            ' iedBrandNm filled, the query becomes WHERE EST_NO1 IS NOT NULL AND EST_NO1 LIKE …
            ' AND BRAND_NM LIKE … ORDER BY EST_NO1. Number and code boxes use Forward matching,
            ' and name boxes use Both.
            If Me.iedEstNo1.Text <> "" Then
                strSQL.Append(" AND ")
                strSQL.Append(" BDT011.EST_NO1 LIKE ").Append(Me.iedEstNo1.ToSql(TORVAVIK.Common.Utility.SqlStringMember.Forward))
            End If

            If Me.iedCustCd.Text <> "" Then
                strSQL.Append(" AND ")
                strSQL.Append(" BDT011.CUST_CD LIKE ").Append(Me.iedCustCd.ToSql(TORVAVIK.Common.Utility.SqlStringMember.Forward))
            End If

            If Me.iedCustNm.Text <> "" Then
                strSQL.Append(" AND ")
                strSQL.Append(" BDT011.CUST_NM LIKE ").Append(Me.iedCustNm.ToSql(TORVAVIK.Common.Utility.SqlStringMember.Both))
            End If

            If Me.iedBrandNm.Text <> "" Then
                strSQL.Append(" AND ")
                strSQL.Append(" BDT011.BRAND_NM LIKE ").Append(Me.iedBrandNm.ToSql(TORVAVIK.Common.Utility.SqlStringMember.Both))
            End If

            If P_strWhere <> "" Then
                strSQL.Append(" AND ")
                ' Parentheses keep any OR inside the caller's condition from combining with the
                ' ANDs before it.
                strSQL.Append(" (").Append(P_strWhere).Append(") ")
            End If

            strSQL.Append(" ORDER BY BDT011.EST_NO1 ")

            G_fncSqlToSheet(strSQL.ToString, Me.eshList, True, SearchMode.CellLock, P_SEARCH_MAX_CNT)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' Runs even when the query throws, so redraw, the count label and the cursor are
            ' always restored.
            eshList.Redraw = True
            G_fncSetCount(Me.lblCount, Me.eshList)
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        Try
            P_fncSelectRow(e.Row)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    Private Sub btnExcelOutput_Click(sender As Object, e As EventArgs) Handles btnExcelOutput.Click
        Try
            G_fncExcelOutput(eshList, "見積情報親一覧")
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Try
            P_fncClear()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' Uses the grid's active row; P_fncSelectRow ignores a negative row and keeps the form
            ' open.
            P_fncSelectRow(eshList.ActivePosition.Row)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Try
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "ユーザー関数"
    ''' <summary>
    ''' ShowDialog blocks until the form closes. The Finally then returns P_stcReturn, whose
    ''' blnReturn stays as Clear left it if no row was chosen.
    ''' </summary>
    Friend Function F_fncShow(Optional ByRef strWhere As String = "") As NoStructure
        Try
            P_stcReturn.Clear()

            P_strWhere = strWhere

            Me.ShowDialog()
        Catch ex As Exception
            Throw
        Finally
            F_fncShow = P_stcReturn
        End Try
    End Function
#End Region

#Region "内部関数定義"

    ''' <summary>
    ''' Sets the result and closes only for intRow &gt;= 0. It returns True whenever no exception
    ''' occurs, including for a negative row.
    ''' </summary>
    Private Function P_fncSelectRow(ByRef intRow As Integer) As Boolean
        Try
            P_fncSelectRow = False
            If intRow >= 0 Then
                P_stcReturn.blnReturn = True
                P_stcReturn.strNo1 = eshList(LIST_COL_NO.EST_NO1, intRow).Text
                Me.Close()
            End If
            P_fncSelectRow = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function P_fncClear() As Boolean
        Try
            ' Shared by Load and the clear button: it empties the controls and then refreshes the
            ' count label from the grid.
            G_fncClearControl(Me)

            G_fncSetCount(Me.lblCount, Me.eshList)

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
