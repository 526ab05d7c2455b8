' Helpers for a grid control (SheetEx) and for standalone input controls: the first group installs
' a column editor (dropdown list, read-only label or masked text) on one column, and the second
' group checks required input and date order. G_fncNeedCheck and G_fncSheetNeedCheck never take a
' "required" flag; they read it from the control's or cell's BackColor matching
' G_stcUserInfo.objNeedColor, so a screen must paint required fields in that color for the checks
' to run. On a failed check the validators show a warning box, can make a parent container
' visible, move focus and return False. G_fncDateCompareCheck strips the time from two dates and
' then passes them to G_fncReserveDtCheck, while G_fncSetReserveDt merges a separate date control
' and time control into one value.
Option Explicit On

Imports GrapeCity.Win.ElTabelle.Editors

Imports PelreFen.modBaseVariable
Imports System.ComponentModel
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.Win
Imports System.Runtime.InteropServices
Imports TORVAVIK.Win.Controls
Imports TORVAVIK.Common, TORVAVIK.Common.Utility
Partial Public Module modBaseFunction

#Region "スーパー砲滝コンボボックス定義"
    ''' <summary>
    ''' スーパー砲滝コンボボックス定義
    ''' </summary>
    ''' <param name="eshList"></param>
    ''' <param name="intCol"></param>
    ''' <param name="strKindCd"></param>
    ''' <param name="objImeMode"></param>
    ''' <param name="blnBlank"></param>
    ''' <returns>
    ''' True:正常終了
    ''' False:異常終了
    ''' </returns>
    ''' <remarks></remarks>
    Public Function G_fncSetSuperiorComboEditor(ByRef eshList As TORVAVIK.Win.Controls.SheetEx _
                                              , ByRef intCol As Integer, ByRef bytKind As Byte _
                                              , ByRef strKindCd As String, ByRef blnEditable As Boolean _
                                              , ByRef objImeMode As System.Windows.Forms.ImeMode _
                                              , Optional ByRef blnBlank As Boolean = True) As Boolean

        Try
            With eshList
                'スーパー砲滝コンボボックス定義
                Using objComboEditor As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor
                    'コードリスト取得
                    objComboEditor.Editable = blnEditable
                    ' Kind 23 goes to G_fncSetBMT023SupComboEditor with an empty string as its
                    ' last argument; every other kind goes to G_fncSetSupComboEditor with 1. Both
                    ' calls get strKindCd and blnBlank unchanged, and Editable is set before the
                    ' list is filled.
                    If bytKind = 23 Then
                        '事業所の場合（事業所検索）
                        Call G_fncSetBMT023SupComboEditor(objComboEditor, strKindCd, blnBlank, "")
                    Else
                        '規定分類の場合　（分類検索）
                        Call G_fncSetSupComboEditor(bytKind, objComboEditor, strKindCd, 1, blnBlank)
                    End If
                    '事業所コード設定
                    eshList.Columns(intCol).Tag = strKindCd
                    eshList.Columns(intCol).Editor = objComboEditor
                    ' The IME mode comes from the caller here, unlike the mask editors below,
                    ' which always disable the IME.
                    eshList.Columns(intCol).ImeMode = objImeMode

                End Using

            End With

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace intact;
            ' nothing is handled in this function. The other Catch blocks in this module work the
            ' same way.
            Throw

        End Try

    End Function
#End Region

#Region "使用不可コントロールの設定"
    ''' <summary>
    ''' 使用不可コントロールの設定
    ''' </summary>
    ''' <param name="eshList"></param>
    ''' <param name="intCol"></param>
    ''' <returns>
    ''' True:正常終了
    ''' False:異常終了
    ''' </returns>
    ''' <remarks></remarks>
    Public Function G_fncSetLabelEditor(ByRef eshList As TORVAVIK.Win.Controls.SheetEx _
                                        , ByRef intCol As Integer) As Boolean

        Try
            'ラベルエディターを設定したセルをあらかじめ設定しておく
            Using objLabel As GrapeCity.Win.ElTabelle.Editors.LabelEditor = New GrapeCity.Win.ElTabelle.Editors.LabelEditor()
                ' Word wrap is off, so a long value stays on one line in the cell.
                objLabel.WordWrap = False
                objLabel.UseAmpersand = False            ' & の前の文字にアンダーライン設定しない
                eshList.Columns(intCol).Editor = objLabel

                ' The normal and disabled back colors are both set to the disabled color, so the
                ' column looks the same whether or not it is enabled.
                eshList.Columns(intCol).BackColor = modBaseVariable.G_stcUserInfo.objSheetDisabledBackColor                                'バックカラー
                eshList.Columns(intCol).DisabledBackColor = modBaseVariable.G_stcUserInfo.objSheetDisabledBackColor                        '使用不可バックカラー


            End Using

        Catch ex As Exception
            Throw

        End Try

    End Function

#End Region
#Region "マスクエディターの設定"

    ''' <summary>
    ''' マスクエディターの設定
    ''' </summary>
    ''' <param name="eshList"></param>
    ''' <param name="strFormat"></param>
    ''' <param name="intCol"></param>
    ''' <returns>
    ''' True:正常終了
    ''' False:異常終了
    ''' </returns>
    ''' <remarks></remarks>
    Public Function G_fncSetMaskEditor(ByRef eshList As TORVAVIK.Win.Controls.SheetEx _
                                        , ByRef intCol As Integer _
                                        , ByRef strFormat As String) As Boolean
        Try
            With eshList
                '年月セル設定制御（マスクエディター）
                Using objMask As GrapeCity.Win.ElTabelle.Editors.MaskEditor = New GrapeCity.Win.ElTabelle.Editors.MaskEditor()
                    ' strFormat is the mask pattern; the two empty strings fill the remaining
                    ' MaskFormat arguments.
                    objMask.Format = (New GrapeCity.Win.ElTabelle.Editors.MaskFormat(strFormat, "", ""))
                    'フォーカスが入る時に文字列を選択する
                    objMask.HighlightText = GrapeCity.Win.ElTabelle.Editors.HighlightText.Normal

                    ' A space as the prompt character shows unfilled mask positions as blanks
                    ' rather than as the editor's default prompt.
                    objMask.PromptChar = " "c
                    '半角英数限定
                    .Columns(intCol).ImeMode = System.Windows.Forms.ImeMode.Disable

                    ' The editor is assigned only after its format, highlight and prompt are set,
                    ' so the column gets the finished configuration.
                    .Columns(intCol).Editor = objMask
                End Using
            End With

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' マスクエディターの設定
    ''' </summary>
    ''' <param name="eshList"></param>
    ''' <param name="intCol"></param>
    ''' <returns>
    ''' True:正常終了
    ''' False:異常終了
    ''' </returns>
    ''' <remarks></remarks>
    Public Function G_fncSetZipMaskEditor(ByRef eshList As TORVAVIK.Win.Controls.SheetEx _
                                        , ByRef intCol As Integer) As Boolean
        Try
            With eshList
                '郵便番号セル設定制御（マスクエディター）
                Using objMask As GrapeCity.Win.ElTabelle.Editors.MaskEditor = New GrapeCity.Win.ElTabelle.Editors.MaskEditor()
                    ' The fixed pattern takes three positions, a literal hyphen, then four
                    ' positions. PromptChar is not set here, so the editor's default prompt
                    ' applies, unlike in G_fncSetMaskEditor.
                    objMask.Format = (New GrapeCity.Win.ElTabelle.Editors.MaskFormat("\D{3}-\D{4}", "", ""))
                    'フォーカスが入る時に文字列を選択する
                    objMask.HighlightText = GrapeCity.Win.ElTabelle.Editors.HighlightText.Normal

                    '半角英数限定
                    .Columns(intCol).ImeMode = System.Windows.Forms.ImeMode.Disable

                    .Columns(intCol).Editor = objMask

                End Using
            End With
        Catch ex As Exception
            Throw

        End Try

    End Function

#End Region

#Region "必須チェック"
    ''' <summary>
    ''' 必須チェック
    ''' </summary>
    ''' <returns>
    ''' True:入力済み
    ''' False:未入力
    ''' </returns>
    Public Function G_fncNeedCheck(ByRef objArgs As Object _
                                        , ByRef strTitle As String _
                                        , Optional ByRef blnZeroNg As Boolean = True _
                                        , Optional ByRef idaTime As TORVAVIK.Win.Controls.DateEx = Nothing _
                                        , Optional ByRef objParent As Object = Nothing _
                                        , Optional ByRef blnVisibleOnly As Boolean = False _
                                        , Optional ByRef blnDropDownStyleText As Boolean = False) As Boolean
        Try
            ' The result starts as False, so each Exit Function below reports a failed check
            ' without setting it again.
            G_fncNeedCheck = False

            ' By default the check runs even on hidden controls. The visibility test matters only
            ' when blnVisibleOnly is True, and then a hidden control passes.
            If objArgs.Visible OrElse blnVisibleOnly = False Then
                ' Select Case True takes the first type that matches. A control of any other type
                ' has no condition and falls through to True.
                Select Case True
                    Case TypeOf objArgs Is TORVAVIK.Win.Controls.ComboEx
                        ' For a DropDownList combo, "empty" means no item is selected
                        ' (SelectedIndex -1). With blnDropDownStyleText True, a required combo
                        ' whose Text is empty also fails, even if an index is set.
                        If CType(objArgs, TORVAVIK.Win.Controls.ComboEx).DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList Then
                            If CType(objArgs, TORVAVIK.Win.Controls.ComboEx).BackColor = G_stcUserInfo.objNeedColor AndAlso CType(objArgs, TORVAVIK.Win.Controls.ComboEx).SelectedIndex = -1 Then
                                G_fncMsgBox(strTitle & "を選択してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                ' Showing the parent first lets the control receive focus when it
                                ' sits on a hidden panel or page; focus is moved only if the
                                ' control is enabled.
                                If Not objParent Is Nothing Then objParent.Visible = True
                                If CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Enabled = True Then CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Focus()
                                Exit Function
                            ElseIf blnDropDownStyleText = True AndAlso CType(objArgs, TORVAVIK.Win.Controls.ComboEx).BackColor = G_stcUserInfo.objNeedColor AndAlso CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Text = "" Then
                                G_fncMsgBox(strTitle & "を選択してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                If Not objParent Is Nothing Then objParent.Visible = True
                                If CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Enabled = True Then CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Focus()
                                Exit Function
                            End If
                        Else

                            ' An editable combo counts as empty only on empty Text, and the
                            ' message asks for input (入力) instead of selection (選択).
                            If CType(objArgs, TORVAVIK.Win.Controls.ComboEx).BackColor = G_stcUserInfo.objNeedColor AndAlso CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Text = "" Then
                                G_fncMsgBox(strTitle & "を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                If Not objParent Is Nothing Then objParent.Visible = True
                                If CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Enabled = True Then CType(objArgs, TORVAVIK.Win.Controls.ComboEx).Focus()
                                Exit Function
                            End If
                        End If
                    Case TypeOf objArgs Is TORVAVIK.Win.Controls.EditEx
                        ' A text box fails only when it is required and its Text is exactly empty;
                        ' whitespace counts as input.
                        If CType(objArgs, TORVAVIK.Win.Controls.EditEx).BackColor = G_stcUserInfo.objNeedColor AndAlso CType(objArgs, TORVAVIK.Win.Controls.EditEx).Text = "" Then
                            G_fncMsgBox(strTitle & "を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            If Not objParent Is Nothing Then objParent.Visible = True
                            If CType(objArgs, TORVAVIK.Win.Controls.EditEx).Enabled = True Then CType(objArgs, TORVAVIK.Win.Controls.EditEx).Focus()
                            Exit Function
                        End If
                    Case TypeOf objArgs Is TORVAVIK.Win.Controls.NumberEx
                        ' A number fails when its Value is Nothing, or when it is 0 and blnZeroNg
                        ' is True. For example, a required field holding 0 fails by default but
                        ' passes when the caller sets blnZeroNg to False.
                        If CType(objArgs, TORVAVIK.Win.Controls.NumberEx).BackColor = G_stcUserInfo.objNeedColor AndAlso (CType(objArgs, TORVAVIK.Win.Controls.NumberEx).Value Is Nothing OrElse (CType(objArgs, TORVAVIK.Win.Controls.NumberEx).Value = 0 AndAlso blnZeroNg = True)) Then
                            G_fncMsgBox(strTitle & "を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            If Not objParent Is Nothing Then objParent.Visible = True
                            If CType(objArgs, TORVAVIK.Win.Controls.NumberEx).Enabled = True Then CType(objArgs, TORVAVIK.Win.Controls.NumberEx).Focus()
                            Exit Function
                        End If
                    Case TypeOf objArgs Is TORVAVIK.Win.Controls.DateEx
                        ' A required, empty date fails. The message adds （日付） only when a time
                        ' control is paired with it, which tells the user which half to fill.
                        If CType(objArgs, TORVAVIK.Win.Controls.DateEx).BackColor = G_stcUserInfo.objNeedColor AndAlso CType(objArgs, TORVAVIK.Win.Controls.DateEx).Value Is Nothing Then
                            If idaTime Is Nothing Then
                                G_fncMsgBox(strTitle & "を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            Else
                                G_fncMsgBox(strTitle & "（日付）を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            End If

                            If Not objParent Is Nothing Then objParent.Visible = True
                            If CType(objArgs, TORVAVIK.Win.Controls.DateEx).Enabled = True Then CType(objArgs, TORVAVIK.Win.Controls.DateEx).Focus()
                            Exit Function
                        ElseIf Not idaTime Is Nothing Then
                            ' This branch runs only when the date passed the first test. A
                            ' required, empty time fails first. Then the next two branches reject
                            ' a half-filled pair even when that half is not colored as required: a
                            ' time without a date, or a date without a time.
                            If idaTime.BackColor = G_stcUserInfo.objNeedColor AndAlso idaTime.Value Is Nothing Then
                                G_fncMsgBox(strTitle & "（時間）を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                If Not objParent Is Nothing Then objParent.Visible = True
                                If idaTime.Enabled = True Then idaTime.Focus()
                                Exit Function
                            ElseIf CType(objArgs, TORVAVIK.Win.Controls.DateEx).Value Is Nothing AndAlso Not idaTime.Value Is Nothing Then
                                G_fncMsgBox(strTitle & "（日付）を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                If Not objParent Is Nothing Then objParent.Visible = True
                                If CType(objArgs, TORVAVIK.Win.Controls.DateEx).Enabled = True Then CType(objArgs, TORVAVIK.Win.Controls.DateEx).Focus()
                                Exit Function
                            ElseIf Not CType(objArgs, TORVAVIK.Win.Controls.DateEx).Value Is Nothing AndAlso idaTime.Value Is Nothing Then
                                G_fncMsgBox(strTitle & "（時間）を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                If Not objParent Is Nothing Then objParent.Visible = True
                                If idaTime.Enabled = True Then idaTime.Focus()
                                Exit Function
                            End If
                        End If
                End Select
            End If

            ' Reached when no case above exited, so the control is either not required or filled.
            G_fncNeedCheck = True

        Catch ex As Exception
            Throw
        End Try


    End Function

#End Region

    ''' <summary>
    ''' 予約日付と予約時間のチェックをする
    ''' </summary>
    ''' <param name="idaReserveDt1"></param>
    ''' <param name="strReserveDt1"></param>
    ''' <param name="idaReserveDt2"></param>
    ''' <param name="strReserveDt2"></param>
    ''' <param name="objParent"></param>
    ''' <returns></returns>
    Public Function G_fncReserveDtCheck(ByRef idaReserveDt1 As TORVAVIK.Win.Controls.DateEx, ByRef strReserveDt1 As String, ByRef idaReserveDt2 As TORVAVIK.Win.Controls.DateEx, ByRef strReserveDt2 As String, Optional ByRef objParent As Object = Nothing) As Boolean
        Try
            Dim datReserveDt As GrapeCity.Win.Input.DateTimeEx = Nothing
            ' Two-element arrays pair each date control with its title, so the loop below can
            ' report and focus whichever entry is out of order.
            Dim idaReserveDt(1) As TORVAVIK.Win.Controls.DateEx
            Dim strReserveDt(1) As String

            G_fncReserveDtCheck = False

            '予約日付配列に取り込む
            idaReserveDt(0) = idaReserveDt1
            idaReserveDt(1) = idaReserveDt2

            '予約タイトルを配列に取り込む
            strReserveDt(0) = strReserveDt1
            strReserveDt(1) = strReserveDt2

            'From Toのチェックを行う
            If Not idaReserveDt1.Value Is Nothing AndAlso Not idaReserveDt1.Value Is Nothing Then
                ' The first date becomes the starting point for the comparison; if it is empty,
                ' the second date is accepted without comparison.
                datReserveDt = idaReserveDt1.Value
            End If

            ' With two entries the loop runs once (i = 1). Each entry is compared with the latest
            ' non-empty date before it.
            For i As Integer = 1 To strReserveDt.Length - 1
                If Not idaReserveDt(i) Is Nothing AndAlso Not idaReserveDt(i).Value Is Nothing Then
                    ' The comparison is strict, so equal values pass. For example, a first value
                    ' of day 10 and a second of day 9 show the message with the second title and
                    ' focus the second control.
                    If Not datReserveDt Is Nothing AndAlso idaReserveDt(i).Value < datReserveDt Then
                        G_fncMsgBox(strReserveDt(i) + "の日付が正しくありません。" _
                                                        , MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly _
                                                        , My.Application.Info.Title)
                        If Not objParent Is Nothing Then objParent.Visible = True
                        If idaReserveDt(i).Enabled = True Then idaReserveDt(i).Focus()
                        Exit Function
                    Else
                        ' The accepted value becomes the new comparison point for any later entry.
                        datReserveDt = idaReserveDt(i).Value
                    End If
                End If
            Next

            G_fncReserveDtCheck = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 予約日付と予約時間をコードにする
    ''' </summary>
    ''' <param name="idaReserveDt"></param>
    ''' <param name="idaReserveDtTime"></param>
    ''' <returns></returns>
    Public Function G_fncSetReserveDt(ByRef idaReserveDt As TORVAVIK.Win.Controls.DateEx, ByRef idaReserveDtTime As TORVAVIK.Win.Controls.DateEx) As GrapeCity.Win.Input.DateTimeEx
        Try
            ' If either half is empty, the date control's value is returned unchanged, which can
            ' be Nothing, and any time of day it carries is kept.
            If idaReserveDt.Value Is Nothing OrElse idaReserveDtTime.Value Is Nothing Then
                G_fncSetReserveDt = idaReserveDt.Value
            Else
                ' The date is formatted as yyyy/MM/dd and the time as HH:mm, the two are joined by
                ' a space, and UtilDate.ToDate parses the result. For example, a time of 14:35:50
                ' gives 14:35 on the chosen date, so seconds are always dropped.
                G_fncSetReserveDt = GrapeCity.Win.Input.DateTimeEx.FromDateTime(UtilDate.ToDate(idaReserveDt.Value.ToString("yyyy/MM/dd") & " " & idaReserveDtTime.Value.ToString("HH:mm")))
            End If

        Catch ex As Exception
            G_fncSetReserveDt = Nothing
            Throw
        End Try
    End Function

    ''' <summary>
    ''' スプレッドのコントロールのチェック
    ''' </summary>
    ''' <param name="eshSheet"></param>
    ''' <param name="objCell"></param>
    ''' <param name="strTitle"></param>
    ''' <returns>
    ''' True:入力済み
    ''' False:未入力
    ''' </returns>
    Public Function G_fncSheetNeedCheck(ByRef eshSheet As GrapeCity.Win.ElTabelle.Sheet _
                                        , ByRef objCell As GrapeCity.Win.ElTabelle.Cell _
                                        , ByRef strTitle As String) As Boolean
        Try
            G_fncSheetNeedCheck = False

            ' Only cells painted with the required color are checked; any other cell passes
            ' immediately.
            If objCell.BackColor = G_stcUserInfo.objNeedColor Then
                Select Case True
                    ' Text boxes and SuperiorCombo dropdowns both count as empty only on empty
                    ' display text.
                    Case TypeOf objCell.Editor Is GrapeCity.Win.ElTabelle.Editors.TextEditor, TypeOf objCell.Editor Is GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor
                        If objCell.Text = "" Then
                            ' Redraw is switched back on before the message box, so the sheet
                            ' repaints while the dialog is open.
                            eshSheet.Redraw = True
                            G_fncMsgBox(strTitle & "を入力してください。" _
                                                , MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly _
                                                , My.Application.Info.Title)
                            ' Focus goes to the sheet as a whole; this function does not move the
                            ' active cell to the failing one.
                            eshSheet.Focus()
                            Exit Function
                        End If
                    Case TypeOf objCell.Editor Is GrapeCity.Win.ElTabelle.Editors.NumberEditor
                        ' Unlike G_fncNeedCheck, a zero here is always rejected; there is no
                        ' option to allow it.
                        If objCell.Text = "" OrElse objCell.Value = 0 Then
                            eshSheet.Redraw = True
                            G_fncMsgBox(strTitle & "を入力してください。" _
                                    , MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly _
                                    , My.Application.Info.Title)
                            eshSheet.Focus()
                            Exit Function
                        End If
                    Case TypeOf objCell.Editor Is GrapeCity.Win.ElTabelle.Editors.DateEditor
                        ' A date cell fails when either its text is empty or its value is Nothing.
                        If objCell.Text = "" OrElse objCell.Value Is Nothing Then
                            eshSheet.Redraw = True
                            G_fncMsgBox(strTitle & "を入力してください。" _
                                    , MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly _
                                    , My.Application.Info.Title)
                            eshSheet.Focus()
                            Exit Function
                        End If

                    Case TypeOf objCell.Editor Is GrapeCity.Win.ElTabelle.Editors.MaskEditor
                        ' A mask cell is judged by its Value rather than its Text, so prompt
                        ' characters shown in the text do not count as input.
                        If objCell.Value = "" OrElse objCell.Value Is Nothing Then
                            eshSheet.Redraw = True
                            G_fncMsgBox(strTitle & "を入力してください。" _
                                        , MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly _
                                        , My.Application.Info.Title)
                            eshSheet.Focus()
                            Exit Function
                        End If
                    ' Check box cells have no condition, so a required check box always passes.
                    Case TypeOf objCell.Editor Is GrapeCity.Win.ElTabelle.Editors.CheckBoxEditor
                End Select
            End If

            ' Reached when the cell is not required or its editor's content counts as filled.
            G_fncSheetNeedCheck = True

        Catch ex As Exception
            Throw

        End Try

    End Function

#Region "DateExのチェック"
    ''' <summary>
    ''' DateExのチェック処理
    ''' </summary>
    ''' <param name="idaFrom">開始日</param>
    ''' <param name="idaTo">終了日</param>
    ''' <returns>
    ''' True:チェックＯＫ
    ''' False:チェックＮＧ
    ''' </returns>
    ''' <remarks></remarks>
    Public Function G_fncDateCompareCheck(ByRef idaFrom As TORVAVIK.Win.Controls.DateEx, ByRef idaTo As TORVAVIK.Win.Controls.DateEx, ByRef strTitle As String) As Boolean
        Try
            G_fncDateCompareCheck = False

            '開始日が入力されている場合日付のみにする
            If Not idaFrom.Value Is Nothing Then
                ' The truncated value is written back into the control, so the caller's From and
                ' To controls lose their time of day as a side effect.
                idaFrom.Value = idaFrom.Value.Date
            End If
            '終了日が入力されている場合日付のみにする
            If Not idaTo.Value Is Nothing Then
                idaTo.Value = idaTo.Value.Date
            End If

            '予約日付と予約時間のチェックをする
            If G_fncReserveDtCheck(idaFrom, strTitle, idaTo, strTitle) = False Then
                ' The same title is passed for both roles, so a To date earlier than the From date
                ' shows strTitle followed by の日付が正しくありません and focuses idaTo. Because the times
                ' were stripped, two values on the same day always pass.
                Exit Function
            End If

            ' Reached only when both dates are in order or at least one of them is empty.
            G_fncDateCompareCheck = True

        Catch ex As Exception
            Throw

        End Try

    End Function
#End Region
End Module
