' Helpers that walk a form's control tree and set up grid cell editors. The four tree helpers each
' loop over objArgs.Controls and call themselves on any child that has children, so one call on a
' form reaches controls nested in panels and group boxes. G_fncControlEnabled hands input controls
' to G_fncSetInputManConfig, which turns a kind number from 0 to 4 into enabled, read-only and
' color settings. The editor helpers build an ElTabelle editor, set its limits and assign it to
' one cell or to a whole SheetEx column. Colors are read from G_stcUserInfo at call time, so they
' follow whatever it holds then.
Option Explicit On
Imports GrapeCity.Win.ElTabelle.Editors
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.OleDb
Imports GrapeCity.Win.BaseGrid
Imports GrapeCity.Win.MultiRow

Partial Public Module modBaseFunction

#Region "基本関数定数定義"
    ''' <summary>
    ''' ファンクションボタンのフォーカスカラー設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncButtonFocus(ByRef objArgs As System.Windows.Forms.Control, _
                                     ByRef btnButton As System.Windows.Forms.Button) As Boolean
        ' Colors the function buttons that share the pressed button's Tag. The pressed one gets
        ' objReverceColor and the others get a color chosen by their Tag group. Buttons with a
        ' different Tag are left alone, so one call repaints only the pressed button's group. The
        ' method returns C_TRUE when the walk finishes and rethrows any exception, so callers see
        ' either True or an exception.
        Try
            Dim sts_Ctl As Control
            G_fncButtonFocus = C_FALSE
            For Each sts_Ctl In objArgs.Controls

                ' GetType Is matches the exact Button type only, so a class derived from Button is
                ' not recolored here, though it is still searched for children below.
                If sts_Ctl.GetType Is GetType(System.Windows.Forms.Button) AndAlso _
                    sts_Ctl.Tag = btnButton.Tag Then

                    ' Example: pressing a button tagged "1" paints it objReverceColor, and every
                    ' other "1" button in the same container gets that container's own BackColor,
                    ' so they blend into it. A tag that matches no Case leaves the button's color
                    ' unchanged.
                    Select Case sts_Ctl.Tag
                        Case "0", "3"
                            If btnButton.Equals(sts_Ctl) Then
                                CType(sts_Ctl, Button).BackColor = G_stcUserInfo.objReverceColor
                            Else
                                CType(sts_Ctl, Button).BackColor = G_stcUserInfo.objFuncColor
                            End If
                        Case "1"
                            If btnButton.Equals(sts_Ctl) Then
                                CType(sts_Ctl, Button).BackColor = G_stcUserInfo.objReverceColor
                            Else
                                CType(sts_Ctl, Button).BackColor = objArgs.BackColor
                            End If
                        Case "2", "4", "5", "6", "7", "8", "9"
                            If btnButton.Equals(sts_Ctl) Then
                                CType(sts_Ctl, Button).BackColor = G_stcUserInfo.objReverceColor
                            Else
                                CType(sts_Ctl, Button).BackColor = G_stcUserInfo.objGroupColor
                            End If
                    End Select

                End If

                ' Recursion runs for every control with children, matched or not, and passes the
                ' same btnButton, so a group spread over nested containers is repainted in full.
                ' In case "1" the blend color then comes from the nested container, because it
                ' becomes objArgs.
                If sts_Ctl.HasChildren Then
                    Call G_fncButtonFocus(sts_Ctl, btnButton)
                End If
            Next

            G_fncButtonFocus = C_TRUE

        Catch objException As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ｺﾝﾄﾛｰﾙのEnabled制御
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncControlEnabled(ByRef objArgs As System.Windows.Forms.Control, _
                                        ByRef bytKind As Byte) As Boolean
        ' Applies one kind number to every supported control under objArgs. Input controls get the
        ' full kind handling in G_fncSetInputManConfig. Lists, buttons, check boxes and radio
        ' buttons are enabled for kinds 0 and 1 and disabled for anything else. Example: kind 4
        ' leaves input boxes enabled but read-only and disables the buttons, while kind 2 disables
        ' both.
        Try
            G_fncControlEnabled = C_FALSE

            For Each stsControl As Control In objArgs.Controls

                ' Children are handled before the control's own type is checked. A container that
                ' is not one of the listed types is only descended into, and its own Enabled stays
                ' as it was.
                If stsControl.HasChildren Then
                    Call G_fncControlEnabled(stsControl, bytKind)
                End If
                ' Select Case True runs only the first Case whose test is True, so each control
                ' gets a single branch.
                Select Case True
                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.ComboEx, _
                            TypeOf stsControl Is TORVAVIK.Win.Controls.DateEx, _
                            TypeOf stsControl Is TORVAVIK.Win.Controls.EditEx, _
                            TypeOf stsControl Is TORVAVIK.Win.Controls.MaskEx, _
                             TypeOf stsControl Is TORVAVIK.Win.Controls.NumberEx
                        ' The kind number passes straight through, so these controls follow the
                        ' five-way table there rather than the simple on/off rule used below.
                        Call G_fncSetInputManConfig(stsControl, bytKind)

                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.ListEx
                        CType(stsControl, TORVAVIK.Win.Controls.ListEx).Enabled = _
                                       (bytKind = 0 OrElse bytKind = 1)

                    Case TypeOf stsControl Is System.Windows.Forms.Button
                        CType(stsControl, System.Windows.Forms.Button).Enabled = _
                                        (bytKind = 0 OrElse bytKind = 1)

                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.CheckBoxEx
                        CType(stsControl, TORVAVIK.Win.Controls.CheckBoxEx).Enabled = _
                                       (bytKind = 0 OrElse bytKind = 1)

                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.RadioButtonEx
                        CType(stsControl, TORVAVIK.Win.Controls.RadioButtonEx).Enabled = _
                                      (bytKind = 0 OrElse bytKind = 1)

                End Select
            Next

            G_fncControlEnabled = C_TRUE

        Catch objException As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ｺﾝﾄﾛｰﾙのVisible制御
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncControlVisible(ByRef objArgs As System.Windows.Forms.Control, _
                                        ByRef blnVisible As Boolean) As Boolean
        ' Only the controls inside objArgs change. objArgs keeps its own Visible value, so hiding
        ' a panel's contents still leaves the panel itself shown.
        Try
            G_fncControlVisible = C_FALSE

            For Each stsControl As Control In objArgs.Controls

                ' Visible is set on each child, and recursion reaches nested controls.
                stsControl.Visible = blnVisible

                If stsControl.HasChildren Then
                    Call G_fncControlVisible(stsControl, blnVisible)
                End If
            Next

            G_fncControlVisible = C_TRUE

        Catch objException As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ｺﾝﾄﾛｰﾙの入力値クリア
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncClearControl(ByRef objArgs As System.Windows.Forms.Control) As Boolean
        ' Empties the input controls under objArgs in the way each type needs: text set to empty,
        ' combo selection removed, number set to zero, date set to Nothing and check box
        ' unchecked.
        Try
            G_fncClearControl = C_FALSE

            For Each stsControl As Control In objArgs.Controls
                ' Only a control that matches none of the earlier Cases reaches the HasChildren
                ' Case. Recursion therefore descends into plain containers but never into the
                ' children of a matched input control or label.
                Select Case True
                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.EditEx
                        stsControl.Text = ""
                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.ComboEx
                        ' The selection is dropped and then the Text is emptied, so neither a
                        ' selected item nor leftover text remains.
                        CType(stsControl, TORVAVIK.Win.Controls.ComboEx).SelectedIndex = -1
                        stsControl.Text = ""
                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.NumberEx
                        ' Zero, since the callers sum and compare the cleared values.
                        CType(stsControl, TORVAVIK.Win.Controls.NumberEx).Value = 0
                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.DateEx
                        CType(stsControl, TORVAVIK.Win.Controls.DateEx).Value = Nothing
                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.MaskEx
                        CType(stsControl, TORVAVIK.Win.Controls.MaskEx).Value = ""
                    Case TypeOf stsControl Is TORVAVIK.Win.Controls.CheckBoxEx
                        CType(stsControl, TORVAVIK.Win.Controls.CheckBoxEx).Checked = False
                    ' Tag & "" turns a missing Tag into a string before the lookup. IsDefined with
                    ' a string checks member names of CODE_DIGIT with exact case, so a label whose
                    ' Tag names no member keeps its text.
                    Case TypeOf stsControl Is Label AndAlso [Enum].IsDefined(GetType(CODE_DIGIT), stsControl.Tag & "")
                        ' The name shown for a code: captions keep their text.
                        stsControl.Text = ""
                    Case stsControl.HasChildren
                        Call G_fncClearControl(stsControl)
                End Select
            Next

            G_fncClearControl = C_TRUE

        Catch objException As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' InputManコントロールの属性設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetInputManConfig(ByRef objArgs As Object, _
                                                ByRef bytKind As Byte) As Boolean
        ' Sets Enabled, ReadOnly and four colors on objArgs according to one kind number. objArgs
        ' is typed Object, so these properties are bound at run time, and an object lacking any of
        ' them raises an error that is rethrown. A kind outside 0 to 4 matches no Case, changes
        ' nothing and still returns C_TRUE.
        Try
            G_fncSetInputManConfig = C_FALSE
            Select Case bytKind
                ' Kind 0 is a plain editable field with the system window colors.
                Case 0
                    objArgs.Enabled = True
                    objArgs.ReadOnly = False
                    objArgs.BackColor = SystemColors.Window
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
                ' Kind 1 differs from kind 0 only in its background, which is objNeedColor from
                ' G_stcUserInfo.
                Case 1
                    objArgs.Enabled = True
                    objArgs.ReadOnly = False
                    objArgs.BackColor = G_stcUserInfo.objNeedColor
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
                ' Kind 2 disables the control but sets DisabledForeColor to WindowText, so its
                ' value keeps the normal text color instead of the gray used in kind 3.
                Case 2
                    objArgs.Enabled = False
                    objArgs.ReadOnly = False
                    objArgs.BackColor = SystemColors.Window
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.WindowText
                Case 3
                    objArgs.Enabled = False
                    objArgs.ReadOnly = False
                    objArgs.BackColor = SystemColors.Window
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
                ' Kind 4 keeps the control enabled, so it can still take focus, while ReadOnly
                ' blocks edits and the Control background sets it apart from editable fields.
                Case 4
                    objArgs.Enabled = True
                    objArgs.ReadOnly = True
                    objArgs.BackColor = SystemColors.Control
                    objArgs.ForeColor = SystemColors.WindowText
                    objArgs.DisabledBackColor = SystemColors.Control
                    objArgs.DisabledForeColor = SystemColors.GrayText
            End Select

            G_fncSetInputManConfig = C_TRUE
        Catch objException As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' シート行削除時のフィールドカラー設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSheetDelRowColor(ByRef eshArgs As GrapeCity.Win.ElTabelle.Sheet, _
                                            ByRef intDelFlgCol As Integer) As Boolean
        ' Paints every cell of each row whose flag column reads exactly "1" with
        ' objSheetDelRowColor. Other rows are not touched, so a row whose flag is cleared keeps
        ' the delete color until the caller repaints it. Example: with MaxRows 3 and a flag of "1"
        ' only in row 1, only columns 0 to MaxColumns - 1 of row 1 are repainted.
        Try
            G_fncSheetDelRowColor = C_FALSE

            For intRow As Integer = 0 To eshArgs.MaxRows - 1
                ' The sheet indexer takes the column first, then the row.
                If eshArgs(intDelFlgCol, intRow).Text = "1" Then
                    For intCol As Integer = 0 To eshArgs.MaxColumns - 1
                        eshArgs(intCol, intRow).BackColor = G_stcUserInfo.objSheetDelRowColor
                    Next
                End If
            Next

            G_fncSheetDelRowColor = C_TRUE

        Catch objException As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' TextEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetTextEditor(ByRef objCell As GrapeCity.Win.ElTabelle.Cell, _
                                            ByRef intMaxLength As Integer, _
                                            ByRef objImeMode As System.Windows.Forms.ImeMode, _
                                            Optional ByRef blnIsCode As Boolean = C_FALSE) As Boolean
        ' Builds a single-line text editor for one cell. With LengthAsByte set, intMaxLength is
        ' counted in bytes, so a double-byte character uses two of it. blnIsCode adds the fixed
        ' code format, and without it no format is set.
        Try

            Using edtText As New TextEditor
                With edtText
                    .WordWrap = False
                    .MultiLine = False
                    .LengthAsByte = True
                    .MaxLength = intMaxLength
                    If blnIsCode = True Then
                        .Format = "9A@"
                    End If
                End With
                objCell.ImeMode = objImeMode
                objCell.Editor = edtText
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 電話番号TextEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetTelTextEditor(ByRef objCell As GrapeCity.Win.ElTabelle.Cell) As Boolean
        ' Telephone cells get the same single-line, byte-counted editor with a fixed length of 13
        ' and the "#" format. The IME is disabled so no conversion input is used.
        Try

            Using edtText As New TextEditor
                With edtText
                    .WordWrap = False
                    .MultiLine = False
                    .LengthAsByte = True
                    .MaxLength = 13
                    .Format = "#"
                End With
                objCell.ImeMode = ImeMode.Disable
                objCell.Editor = edtText
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NumberEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetNumberEditor(ByRef objCell As GrapeCity.Win.ElTabelle.Cell, _
                                        ByRef bytLength As Byte, _
                                        ByRef bytDec As Byte, _
                                        ByRef decMinValue As Decimal, _
                                        ByRef decMaxValue As Decimal) As Boolean
        ' The format string comes from G_fncGetFormatString, which receives the total length and
        ' the number of decimal places. The same NumberFormat object serves as DisplayFormat, so a
        ' cell shows its value in the layout it is edited in. MinValue and MaxValue bound the
        ' values the editor takes.
        Try

            Using edtNum As New NumberEditor
                With edtNum
                    .Format = New NumberFormat(G_fncGetFormatString(bytLength, bytDec), "", "", "-")
                    .DisplayFormat = .Format
                    .MinValue = decMinValue
                    .MaxValue = decMaxValue
                End With
                objCell.ImeMode = ImeMode.Disable
                objCell.Editor = edtNum
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' SuperiorComboEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetSuperiorComboEditor(ByRef objCell As GrapeCity.Win.ElTabelle.Cell, _
                                                    ByRef bytKind As Byte, _
                                                    ByRef strKindCd As String, _
                                                    ByRef blnEditable As Boolean, _
                                                    ByRef objImeMode As ImeMode, _
                                                    Optional ByRef blnBlank As Boolean = C_TRUE) As Boolean
        ' Fills a drop-down editor and gives it to the cell. Kind 23 is filled by
        ' G_fncSetBMT023SupComboEditor and every other kind by G_fncSetSupComboEditor with a fixed
        ' argument of 1, and both receive blnBlank. Editable is set before filling, and strKindCd
        ' is kept in the cell's Tag next to the editor.
        Try

            Using edtCombo As New SuperiorComboEditor
                edtCombo.Editable = blnEditable
                If bytKind = 23 Then
                    Call G_fncSetBMT023SupComboEditor(edtCombo, strKindCd, blnBlank, "")
                Else
                    Call G_fncSetSupComboEditor(bytKind, edtCombo, strKindCd, 1, blnBlank)
                End If
                objCell.Tag = strKindCd
                objCell.Editor = edtCombo
                objCell.ImeMode = objImeMode
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' LabelEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetLabelEditor(ByRef objCell As GrapeCity.Win.ElTabelle.Cell) As Boolean
        Try

            ' UseAmpersand False shows an & as written instead of treating it as a mnemonic
            ' marker. BackColor and DisabledBackColor get the same sheet-disabled color, so the
            ' cell looks the same whether or not it is enabled.
            Using lbl As New LabelEditor
                lbl.WordWrap = False
                lbl.UseAmpersand = False
                objCell.Editor = lbl
                objCell.BackColor = G_stcUserInfo.objSheetDisabledBackColor
                objCell.DisabledBackColor = G_stcUserInfo.objSheetDisabledBackColor
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' MaskEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetMaskEditor(ByRef objCell As GrapeCity.Win.ElTabelle.Cell, ByRef strFormat As String) As Boolean
        Try

            ' strFormat is used as given as the mask pattern. PromptChar is a space so unfilled
            ' positions show blank, and IME input is off.
            Using edtMask As New MaskEditor
                edtMask.Format = New MaskFormat(strFormat, "")
                edtMask.HighlightText = HighlightText.OnWhenPromptChar
                edtMask.PromptChar = " "c
                objCell.ImeMode = ImeMode.Disable
                objCell.Editor = edtMask
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 郵便番号MaskEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetZipMaskEditor(ByRef objCell As GrapeCity.Win.ElTabelle.Cell) As Boolean
        Try

            ' Postal code cells use a fixed mask. Unlike G_fncSetMaskEditor, this method does not
            ' set PromptChar, so the editor's default prompt character shows in unfilled
            ' positions.
            Using edtMask As New MaskEditor
                edtMask.Format = New MaskFormat("\D{3}-\D{4}", "")
                edtMask.HighlightText = HighlightText.OnWhenPromptChar
                objCell.ImeMode = ImeMode.Disable
                objCell.Editor = edtMask
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' TextEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetTextEditor(ByRef eshList As TORVAVIK.Win.Controls.SheetEx, _
                                            ByRef intCol As Integer, _
                                            ByRef intMaxLength As Integer, _
                                            ByRef objImeMode As System.Windows.Forms.ImeMode, _
                                            Optional ByRef blnIsCode As Boolean = C_FALSE) As Boolean
        ' Column form of the cell text editor above. The settings are the same but are applied
        ' through eshList.Columns(intCol), so every cell in that column shares them, and intCol
        ' has to be a column index that exists in the sheet.
        Try

            Using edtText As New TextEditor
                With edtText
                    .WordWrap = False
                    .MultiLine = False
                    .LengthAsByte = True
                    .MaxLength = intMaxLength
                    If blnIsCode = True Then
                        .Format = "9A@"
                    End If
                End With
                eshList.Columns(intCol).ImeMode = objImeMode
                eshList.Columns(intCol).Editor = edtText
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 電話番号TextEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetTelTextEditor(ByRef eshList As TORVAVIK.Win.Controls.SheetEx, _
                                            ByRef intCol As Integer) As Boolean
        ' Column form of the telephone editor, with the same length, format and IME settings
        ' applied to column intCol.
        Try

            Using edtText As New TextEditor
                With edtText
                    .WordWrap = False
                    .MultiLine = False
                    .LengthAsByte = True
                    .MaxLength = 13
                    .Format = "#"
                End With
                eshList.Columns(intCol).ImeMode = ImeMode.Disable
                eshList.Columns(intCol).Editor = edtText
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NumberEditor設定
    ''' </summary>
    ''' <returns>
    ''' True: 成功
    ''' False: 失敗
    ''' </returns>
    Public Function G_fncSetNumberEditor(ByRef eshList As TORVAVIK.Win.Controls.SheetEx, _
                                        ByRef intCol As Integer, _
                                        ByRef bytLength As Byte, _
                                        ByRef bytDec As Byte, _
                                        ByRef decMinValue As Decimal, _
                                        ByRef decMaxValue As Decimal) As Boolean
        ' Column form of the number editor. The format, display format and bounds match the cell
        ' version and apply to every cell of column intCol.
        Try

            Using edtNum As New NumberEditor
                With edtNum
                    .Format = New NumberFormat(G_fncGetFormatString(bytLength, bytDec), "", "", "-")
                    .DisplayFormat = .Format
                    .MinValue = decMinValue
                    .MaxValue = decMaxValue
                End With
                eshList.Columns(intCol).ImeMode = ImeMode.Disable
                eshList.Columns(intCol).Editor = edtNum
            End Using

        Catch objException As Exception
            Throw
        End Try

    End Function

#End Region

End Module
