''' <summary>
''' A modal dialog that holds a list of item detail records, lets the user bring in more records
''' from a chosen estimate, and moves the records they pick into a parent sheet. F_fncShow stores
''' the parent sheet and the caller's record array, then shows the form. Load fills this read-only,
''' row-select sheet from that array. Picking rows, by double-click or the import button, copies
''' each picked record to the parent sheet and deletes it here. On close the records that remain are
''' read back into the array, which F_fncShow hands back through ByRef together with whether any
''' record was moved.
''' </summary>
Public Class frmINP007

    ''' <summary>
    ''' 明細エクセルシート
    ''' </summary>
    Private P_eshParentDetail As eshDetailSheet

    ''' <summary>
    ''' 明細
    ''' </summary>
    Private P_stcItemsDetail As modBaseStructure.ItemsDetail()

#Region " イベント "

    ''' <summary>フォームクロース処理を行います。</summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">フォームクローズ イベント パラメータ</param>
    Private Sub frmINP007_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' intCnt counts records read back, and is used both as the next array index and as the
            ' array's upper bound.
            Dim intCnt As Integer = 0
            ' Starts from Nothing so the array holds only what the sheet has now; with zero rows
            ' it stays Nothing, which Load treats as an empty list.
            P_stcItemsDetail = Nothing
            ' Each record spans two sheet rows, so only even rows start a record; MaxRows 6 gives
            ' rows 0, 2 and 4, read into indices 0 to 2.
            For intRow As Integer = 0 To Me.eshDetail.MaxRows - 1 Step 2
                ' Grows the array by one slot per record, and Preserve keeps the records already
                ' read.
                ReDim Preserve P_stcItemsDetail(intCnt)
                P_stcItemsDetail(intCnt) = Me.eshDetail.G_fncGetDetail(intRow)
                intCnt += 1
            Next
        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' ロード処理を行います。
    ''' </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub frmINP007_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '明細フォーマット
            Me.eshDetail.G_fncFormat()

            '参照モード
            Me.eshDetail.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Reference

            '行選択
            Me.eshDetail.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.Row

            ' A Nothing array, whether the caller passed none or the last close left no rows,
            ' shows as an empty sheet.
            If Me.P_stcItemsDetail Is Nothing Then
                Me.eshDetail.MaxRows = 0
            Else
                '--------------------------------------------------
                '明細に表示
                '--------------------------------------------------
                Dim stcIt As modBaseStructure.ItemsDetail
                For Each stcIt In Me.P_stcItemsDetail
                    ' Records are added in array order, using the same call that P_fncSelectRow
                    ' uses to add to the parent sheet.
                    Me.eshDetail.G_fncSetDetail(stcIt, -1, False)
                Next
            End If

        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' リサイズ処理を行います。
    ''' </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub frmINP007_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            '------------------------------------------
            'リサイズ
            '------------------------------------------
            Me.eshDetail.G_fncResize()
        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 見積取込ボタン押下処理を行います。
    ''' </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub btnEst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEst.Click
        Try

            ' Builds an EXISTS condition for the search form. It keeps only estimates that have at
            ' least one BDT013 line whose item is in BMT022 with DEL_FLG 0. The condition refers
            ' to BDT012 by name, so the search query it is placed into must contain that table.
            With New Text.StringBuilder
                .Append(" EXISTS ( ")
                .Append(" SELECT BDT013.EST_NO1 ")
                .Append(" FROM   BDT013 ")
                .Append("       ,BMT022 ")
                .Append(" WHERE  BMT022.ITEMS_CD = BDT013.ITEMS_CD ")
                .Append(" AND    BMT022.DEL_FLG  = 0 ")
                .Append(" AND    BDT013.EST_NO1  = BDT012.EST_NO1 ")
                .Append(" AND    BDT013.EST_NO2  = BDT012.EST_NO2 ")
                .Append(" ) ")
                Dim frmSrc As New frmSRC012
                Try
                    ' The search form's result carries both parts of the estimate number, and they
                    ' are used only when blnReturn is True.
                    Dim t_stcNo As modBaseStructure.NoStructure = frmSrc.F_fncShow(.ToString)
                    If t_stcNo.blnReturn = True Then
                        '選択した見積を取り込み
                        Me.eshDetail.G_fncDisp(t_stcNo.strNo1, t_stcNo.strNo2, False)
                    End If
                Finally
                    ' Runs in Finally, so the search form is disposed even when showing it or
                    ' loading the estimate throws.
                    If frmSrc IsNot Nothing Then
                        DirectCast(frmSrc, System.IDisposable).Dispose()
                    End If
                End Try
            End With
        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 明細行ダブルクリック処理を行います。
    ''' </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub eshDetail_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshDetail.CellDoubleClick
        Try
            '選択行を取り込み
            Me.P_fncSelectRow()
        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' クリアボタン押下処理を行います。
    ''' </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ' AndAlso means the question is only asked when there are rows; DefaultButton2 makes
            ' No the default answer.
            If Me.eshDetail.MaxRows > 0 AndAlso _
                G_fncMsgBox("クリアします。よろしいですか？", _
                    MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) _
                    = MsgBoxResult.Yes Then
                ' Empties the sheet; if the form is then closed, FormClosed leaves the caller's
                ' array as Nothing.
                Me.eshDetail.MaxRows = 0
            End If
        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 取込ボタン押下処理を行います。
    ''' </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            '選択行を取り込み
            Me.P_fncSelectRow()
        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 戻るボタン押下処理を行います。
    ''' </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            ' Closing raises FormClosed, which saves the remaining rows before F_fncShow
            ' continues.
            Me.Close()
        Catch ex As Exception
            'メッセージボックスを表示する
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                "内容：" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region " ファンクション "

    ''' <summary>
    ''' 画面表示処理を行います。
    ''' </summary>
    ''' <param name="eshParentDetail">親明細シート</param>
    ''' <param name="stcItemsDetail">項目明細</param>
    ''' <returns>True(取込有り) False(取込なし)</returns>
    Friend Function F_fncShow(ByRef eshParentDetail As GrapeCity.Win.ElTabelle.Sheet, _
        ByRef stcItemsDetail As modBaseStructure.ItemsDetail()) As Boolean
        ' P_blnReturn is reset for each call, so it becomes True only when P_fncSelectRow moves a
        ' record during this showing.
        Try
            '戻り値
            Me.P_blnReturn = False

            '親明細エクセルシート
            Me.P_eshParentDetail = eshParentDetail

            '項目明細
            Me.P_stcItemsDetail = stcItemsDetail

            'フォームモードで表示
            Me.ShowDialog()

        Catch ex As Exception
            ' Rethrows to the caller, yet the Finally block still copies back the array and the
            ' result.
            Throw
        Finally
            ' Copies back only after ShowDialog returns, so the caller gets the rows FormClosed
            ' read back, not the array it passed in.
            stcItemsDetail = Me.P_stcItemsDetail
            '戻り値
            F_fncShow = Me.P_blnReturn
        End Try
    End Function

#End Region

#Region " 共通 "

    ''' <summary>
    ''' 行数選択処理を行います。
    ''' </summary>
    ''' <returns>True(明細有り) False(明細なし)</returns>
    Private Function P_fncSelectRow() As Boolean

        Dim stcItDtl As modBaseStructure.ItemsDetail 'アイテム明細

        Try
            'データ有りの場合
            If Me.eshDetail.MaxRows > 0 Then

                '再描画停止
                Me.eshDetail.Redraw = False
                ' Redraw is switched off on both sheets while records are moved, and switched back
                ' on after the deletes.
                Me.P_eshParentDetail.Redraw = False

                Dim intRow As Integer '行No
                Dim intCnt As Integer = 0
                ' Collects the first-row index of each moved record, so deletion can wait until
                ' the scan ends.
                Dim lngNo() As Integer = New Integer() {}  '行No
                For intRow = 0 To Me.eshDetail.MaxRows - 1 Step 2
                    ' A record counts as picked if either of its two rows is selected.
                    If Me.eshDetail.Rows(intRow).Selected = True OrElse _
                    Me.eshDetail.Rows(intRow + 1).Selected = True Then
                        '明細
                        stcItDtl = Me.eshDetail.G_fncGetDetail(intRow)

                        ' Detail number and group are cleared so the record carries none of this
                        ' list's numbering or grouping into the parent sheet.
                        stcItDtl.lngDetailNo = 0
                        stcItDtl.intGroupNo = 0
                        stcItDtl.strGroupNm = ""

                        Me.P_eshParentDetail.G_fncSetDetail(stcItDtl, -1, False)

                        '選択した行削除
                        ReDim Preserve lngNo(intCnt)
                        lngNo(intCnt) = intRow
                        intCnt += 1
                        ' Marks that at least one record was moved, which F_fncShow returns as
                        ' True.
                        Me.P_blnReturn = True
                    End If
                Next

                ' Deletes from the last collected index back to the first, so each delete leaves
                ' the lower indices still to be deleted unchanged. For records at rows 0 and 4,
                ' deleting row 0 first would shift the second record to row 2.
                For intRow = lngNo.Length - 1 To 0 Step -1
                    Me.eshDetail.G_fncDelDetail(lngNo(intRow), False)
                Next

                '再描画
                Me.eshDetail.Redraw = True
                Me.P_eshParentDetail.Redraw = True

            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
