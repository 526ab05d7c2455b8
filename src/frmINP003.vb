' Lets the user edit a list of groups in a modal dialog. F_fncShow receives the caller's Group
' array, the load handler fills the list from it, and the buttons add, rename, reorder and delete
' list entries. Each list item carries the name as its content, the group's number as its value
' (-1 for a name added here) and the in-use marker as its description. Only OK writes the list
' back into P_stcGroup, renumbering groups by position, and F_fncShow then hands that array back
' to the caller. Closing any other way returns the array as it came in, with a False result.
Option Explicit On

Imports TORVAVIK.Common.modCommonSQL
Imports TORVAVIK.Common.modCommonConst
Imports TORVAVIK.Common.modCommonFunction

Friend Class frmINP003

#Region "定数・変数定義 =========================================================="
    '-------------------------------------------------------------------------------
    ' 定数定義
    '-------------------------------------------------------------------------------
    Private Const P_USE_STRING As String = "【使用中】"
    ''' <summary>
    ''' Add refuses new entries once the list holds this many, so the list cannot grow past 99
    ''' through this form.
    ''' </summary>
    Private Const P_MAX_GROUP_CNT As Integer = 99

    '-------------------------------------------------------------------------------
    ' 変数定義
    '-------------------------------------------------------------------------------
    Private P_stcGroup() As Group                   'グループ情報

#End Region

#Region "イベント処理定義 =========================================================="

    '-------------------------------------------------------------------------------
    '     ※ frmBase と同じイベントについては、先にそちらを読んで下さい。 ※
    '-------------------------------------------------------------------------------

    Private Sub frmINP003_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '   F y  [機能]　　 フォームロードイベント処理
    '       x  [引数]　　 sender : フォームのオブジェクト
    '                     e : フォームロードイベント
    '-------------------------------------------------------------------------------
    Private Sub frmINP003_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' P_stcGroup is set by F_fncShow before ShowDialog raises Load, so the list starts
            ' with the caller's groups.
            Call P_fncClear()          'グリッドクリア

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim intIndex As Integer

        Try
            ' A blank name or a list already holding 99 entries makes the click do nothing,
            ' without any message.
            If Trim(iedGroupNm.Text & "") <> "" And iliGroup.Items.Count < P_MAX_GROUP_CNT Then
                'リストにデータがある場合
                If iliGroup.Items.Count > 0 Then
                    For Each objItem As GrapeCity.Win.Input.ListItem In iliGroup.Items
                        ' The trimmed name is compared against every existing entry, so a
                        ' duplicate is refused before anything is added.
                        If Trim(iedGroupNm.Text & "") = objItem.Content Then
                            G_fncMsgBox("重複していない名称を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            iedGroupNm.Focus()
                            Exit Sub
                        End If
                    Next
                End If
                'グループ名称
                intIndex = iliGroup.Items.Add(Trim(iedGroupNm.Text & ""))
                ' -1 marks an entry that had no group number when the dialog opened; btnOk_Click
                ' passes it on as intOldGroupNo.
                iliGroup.Items.Item(intIndex).Value = -1
                iedGroupNm.Text = ""
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#Region "btnDisplay_Click　再表示"
    ''' <summary>
    ''' ボタンイベント処理（再表示）
    ''' </summary>
    ''' <param name="sender">コントロールオブジェクト</param>
    ''' <param name="e">イベントオブジェクト｛クリック｝</param>
    Private Sub btnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisplay.Click

        ' Rebuilds the list from P_stcGroup, which only OK changes, so this discards every add,
        ' rename, move and delete made since the dialog opened.
        Try
            '初期化
            Call P_fncClear()
            Exit Sub

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub
#End Region

    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim objItem As GrapeCity.Win.Input.ListItem

        Try
            If Not iliGroup.SelectedItem Is Nothing Then
                If Trim(iedGroupNm.Text & "") <> "" And Not iliGroup.SelectedItem Is Nothing Then
                    'リストにデータがある場合
                    If iliGroup.Items.Count > 0 Then
                        For Each objItem In iliGroup.Items
                            ' The selected entry itself is skipped so that saving it under its own
                            ' name is allowed.
                            If Not objItem.Equals(iliGroup.SelectedItem) Then
                                If Trim(iedGroupNm.Text & "") = objItem.Content Then
                                    G_fncMsgBox("重複していない名称を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    iedGroupNm.Focus()
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If

                    ' Only the content changes; value and description stay, so a renamed group
                    ' keeps its original number and in-use mark.
                    iliGroup.SelectedItem.Content = Trim(iedGroupNm.Text & "")
                    iedGroupNm.Text = ""
                End If
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub iliGroup_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles iliGroup.DoubleClick
        Try
            If Not iliGroup.SelectedItem Is Nothing Then
                ' Copies the name into the edit box so it can be changed and saved with the update
                ' button.
                iedGroupNm.Text = iliGroup.SelectedItem.Content
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnGroupUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGroupUp1.Click, btnGroupUp2.Click, btnGroupDown1.Click, btnGroupDown2.Click
        Const C_OK As Boolean = True
        Try
            ' One handler serves four buttons: Up1 and Down1 move the selected entry by a page,
            ' Up2 and Down2 by one position.
            If C_OK = sender.Equals(btnGroupUp1) Then
                iliGroup.ItemUpDown(TORVAVIK.Win.Controls.ListEx.ItemUpDownMember.PageUp)

            ElseIf C_OK = sender.Equals(btnGroupUp2) Then
                iliGroup.ItemUpDown(TORVAVIK.Win.Controls.ListEx.ItemUpDownMember.Up)

            ElseIf C_OK = sender.Equals(btnGroupDown1) Then
                iliGroup.ItemUpDown(TORVAVIK.Win.Controls.ListEx.ItemUpDownMember.PageDown)

            ElseIf C_OK = sender.Equals(btnGroupDown2) Then
                iliGroup.ItemUpDown(TORVAVIK.Win.Controls.ListEx.ItemUpDownMember.Down)
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim intLoop As Integer

        Try
            If Not iliGroup.SelectedItem Is Nothing Then
                If Not P_stcGroup Is Nothing AndAlso P_stcGroup.Length > 0 Then
                    For intLoop = 0 To P_stcGroup.Length - 1
                        ' The check runs against the array from when the dialog opened, matching
                        ' the entry's value with each group number and refusing only when that
                        ' group is flagged in use; an entry added here carries -1 as its value.
                        If iliGroup.SelectedItem.Value = P_stcGroup(intLoop).intGroupNo And P_stcGroup(intLoop).blnUseFlg Then
                            G_fncMsgBox("現在使用されているグループ名は、削除できません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    Next
                End If

                ' The entry leaves the list only; nothing reaches the caller until OK.
                iliGroup.Items.Remove(iliGroup.SelectedItem)
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub


#Region "btnOk_Click　ＯＫ"
    '----------------------------------------------------------------------------------------
    ' Subroutine Name : btnOk_Click
    ' 処理概要        : ボタンイベント処理
    '----------------------------------------------------------------------------------------
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim intIndex As Integer
        Dim intLoop As Integer
        Dim objItem As GrapeCity.Win.Input.ListItem

        Try
            Me.Cursor = Cursors.WaitCursor
            If iliGroup.Items.Count > 0 Then
                '重複チェック
                If iliGroup.Items.Count > 1 Then
                    ' Pairwise check over all entries; names loaded from the caller's array went
                    ' into the list without the duplicate check that add and update apply.
                    For intIndex = 0 To iliGroup.Items.Count - 1
                        For intLoop = intIndex + 1 To iliGroup.Items.Count - 1
                            If iliGroup.Items.Item(intIndex).Content = iliGroup.Items.Item(intLoop).Content Then
                                G_fncMsgBox("重複していない名称を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                ' Selects the first entry of the duplicated pair and leaves the
                                ' dialog open.
                                iliGroup.SelectedIndex = intIndex
                                Exit Sub
                            End If
                        Next
                    Next
                End If

                ' The array is rebuilt in list order. For a list of A (value 3, marked in use)
                ' followed by B (value -1), it becomes {1, A, 3, True} and {2, B, -1, False}:
                ' group numbers follow position, while the earlier number survives in
                ' intOldGroupNo.
                ReDim P_stcGroup(iliGroup.Items.Count - 1)
                intIndex = 0
                For Each objItem In iliGroup.Items
                    P_stcGroup(intIndex).intGroupNo = intIndex + 1
                    P_stcGroup(intIndex).strGroupNm = objItem.Content
                    P_stcGroup(intIndex).intOldGroupNo = objItem.Value
                    P_stcGroup(intIndex).blnUseFlg = (objItem.Description = P_USE_STRING)
                    intIndex = intIndex + 1
                Next
            Else
                ' An empty list is handed back as Nothing rather than a zero-length array.
                P_stcGroup = Nothing
            End If

            ' Set just before closing, so F_fncShow reports True only when this path completes.
            P_blnReturn = True
            Me.Close()

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#End Region

#Region "ユーザー定義関数 =========================================================="

    ''' <summary>
    ''' Shows the dialog modally and returns True only when it was closed through OK; stcGroup is
    ''' replaced by the edited array, by Nothing for an empty list, or left as given otherwise.
    ''' </summary>
    Friend Function F_fncShow(ByRef stcGroup() As Group) As Boolean
        Try
            P_blnReturn = False
            P_stcGroup = stcGroup
            Me.ShowDialog()

        Catch ex As Exception
            ' Errors are rethrown to the caller, but the Finally block still copies the array back
            ' and sets the result first.
            Throw

        Finally
            stcGroup = P_stcGroup
            F_fncShow = P_blnReturn
        End Try
    End Function

    ''' <summary>
    ''' Resets the name box and refills the list from P_stcGroup, one item per group, restoring the
    ''' value and in-use mark that btnOk_Click and btnDel_Click rely on.
    ''' </summary>
    Private Function P_fncClear() As Boolean
        Dim intIndex As Integer
        Dim intLoop As Integer

        Try
            Me.Cursor = Cursors.WaitCursor
            iedGroupNm.Text = ""        'グループ名称
            iliGroup.Items.Clear()      'リストボックスクリア

            If Not P_stcGroup Is Nothing AndAlso P_stcGroup.Length > 0 Then
                For intLoop = 0 To P_stcGroup.Length - 1
                    intIndex = iliGroup.Items.Add(P_stcGroup(intLoop).strGroupNm)
                    iliGroup.Items.Item(intIndex).Value = P_stcGroup(intLoop).intGroupNo
                    iliGroup.Items.Item(intIndex).Description = IIf(P_stcGroup(intLoop).blnUseFlg = True, P_USE_STRING, "")
                Next
            End If

            Exit Function

        Catch ex As Exception
            ' Unlike the event handlers, errors are rethrown so the calling handler shows them in
            ' its own message.
            Throw

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

End Class
