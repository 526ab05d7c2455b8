' Drives a modal dialog for adding or editing one item detail line. F_fncShowAdd or
' F_fncShowUpdate first store the mode, the group array, the detail record and the detail sheet in
' form fields, then open the dialog. The event handlers read and change those fields, and each
' Finally block hands the group array and the result back to the caller. Input controls set
' P_blnValueChange when they change, and Validating clears it after running the quantity and price
' recalculation once. Event handlers show errors in a message box; the Friend and private methods
' rethrow them.
Imports TORVAVIK.Common.Utility.UtilString
Imports TORVAVIK.Common.Utility.UtilFunction
Imports TORVAVIK.Common.Business.BusinessFunction
Imports TORVAVIK.Common.Business.BusinessConstant

Partial Public Class frmINP001
  Inherits PelreFen.frmBase

  '-----メンバー定数------
  '-----メンバー変数------

  '-----プロパティ-----

  '-----イベント-----
  ''' <summary>
  '''   項目グループの編集
  ''' </summary>
  Private Sub btnGroupNm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGroupNm.Click
    ' Marks each group as used or unused from the current detail rows, then opens the group
    ' editor. If the editor is accepted, the code remaps each row's group through intOldGroupNo
    ' and rebuilds the group combo, keeping the selection on the renumbered group.
    Dim blnFind As Boolean
    Dim intGroupLoop As Integer
    Dim intGroupNo As Integer
    Dim intRow As Integer
    Dim stcDetail() As ItemsDetail
    Dim stcDetailItem As ItemsDetail
    Dim stcGroupItem As Group

    Try
      ' -1 means no combo selection was read, so the reselect block further down is skipped.
      intGroupNo = -1
      stcDetail = Nothing
      stcDetail = Me.P_eshDetail.G_fncGetDetailAll()

      '使用中のグループを確認
      If Not Me.P_stcGroup Is Nothing Then
        For intGroupLoop = 0 To Me.P_stcGroup.Length - 1
          ' Rows are later matched on intOldGroupNo, and a row is only remapped when its group
          ' number is above 0, so a group still holding -1 after the editor matches no row.
          Me.P_stcGroup(intGroupLoop).intOldGroupNo = -1
          ' blnUseFlg becomes True if at least one detail row carries this group number. When the
          ' sheet returns no details, every group stays False.
          Me.P_stcGroup(intGroupLoop).blnUseFlg = False
          If Not stcDetail Is Nothing Then
            For Each stcDetailItem In stcDetail
              If Me.P_stcGroup(intGroupLoop).intGroupNo = stcDetailItem.intGroupNo Then
                Me.P_stcGroup(intGroupLoop).blnUseFlg = True
                Exit For
              End If
            Next
          End If
        Next
      End If

      Using frmGroup As New frmINP003
        ' Rows and the combo are changed only when F_fncShow returns True. A cancelled editor
        ' leaves the sheet untouched.
        If frmGroup.F_fncShow(Me.P_stcGroup) Then
          Me.Cursor = Cursors.WaitCursor

          '明細のグループを置き換え
          ReDim stcDetail(0)
          ' Repainting is switched off while many rows are rewritten and switched back on after
          ' the loop.
          Me.P_eshDetail.Redraw = False
          ' Step 2 reads sheet rows 0, 2, 4 and so on. For example, with MaxRows 6, rows 0, 2 and
          ' 4 are read.
          For intRow = 0 To Me.P_eshDetail.MaxRows - 1 Step 2
            stcDetail(0) = Me.P_eshDetail.G_fncGetDetail(intRow)
            ' Rows with group 0 have no group, so they are neither remapped nor written back.
            If stcDetail(0).intGroupNo > 0 Then
              blnFind = False
              For Each stcGroupItem In Me.P_stcGroup
                If stcGroupItem.intOldGroupNo = stcDetail(0).intGroupNo Then
                  stcDetail(0).intGroupNo = stcGroupItem.intGroupNo
                  stcDetail(0).strGroupNm = stcGroupItem.strGroupNm
                  blnFind = True
                  Exit For
                End If
              Next
              ' Example: a row with group 3 and a group whose intOldGroupNo is 3 and intGroupNo is
              ' 2 gets number 2 and that group's name. If no group has old number 3, the row falls
              ' back to group 0 with an empty name.
              If Not blnFind Then
                stcDetail(0).intGroupNo = 0
                stcDetail(0).strGroupNm = ""
              End If
              ' The changed record is written back to the same row it was read from.
              Me.P_eshDetail.G_fncSetDetail(stcDetail(0), intRow, False)
            End If
          Next
          Me.P_eshDetail.Redraw = True

          '項目グループコンボを再設定
          If Not Me.icoGroupNm.SelectedItem Is Nothing Then intGroupNo = CInt(Me.icoGroupNm.SelectedItem.Value)
          ' The selected value is captured before the combo is rebuilt, so the old group number
          ' can be translated into its new one.
          G_fncSetGroupCombo(Me.icoGroupNm, Me.P_stcGroup)
          If intGroupNo > -1 AndAlso Not Me.P_stcGroup Is Nothing Then
            blnFind = False
            For Each stcGroupItem In Me.P_stcGroup
              ' If no group's intOldGroupNo matches, the selected group no longer exists and the selection is cleared.
              If stcGroupItem.intOldGroupNo = intGroupNo Then
                intGroupNo = stcGroupItem.intGroupNo
                blnFind = True
                Exit For
              End If
            Next
            ' Example: a selected old number 3 mapped to new number 2 reselects "2". A value of 0
            ' or below is reselected as it is, even when no group matched it.
            If blnFind OrElse intGroupNo <= 0 Then
              Me.icoGroupNm.SetSelectedIndex(intGroupNo.ToString(), GrapeCity.Win.Input.TargetMember.Value)
            Else
              Me.icoGroupNm.SelectedIndex = -1
            End If
          End If
        End If
      End Using

    Catch objException As Exception
      ' Every event handler in this class reports failures this way, with the form title and the
      ' exception message, instead of letting the exception escape.
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    Finally
      ' The Finally block restores the cursor whether the editor was cancelled, accepted or
      ' failed.
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  '''   数量・項目の変更
  ''' </summary>
  Private Sub Value_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      iedDetail1Value.TextChanged, inuQuantityValue.ValueChanged, _
      iedDetail5Value.TextChanged, iedDetail4Value.TextChanged, iedDetail3Value.TextChanged, iedDetail2Value.TextChanged, _
      inuDetail5Value.ValueChanged, inuDetail4Value.ValueChanged, inuDetail3Value.ValueChanged, inuDetail2Value.ValueChanged, inuDetail1Value.ValueChanged, _
      icoDetail5Value.SelectedIndexChanged, icoDetail5Value.TextChanged, _
      icoDetail4Value.SelectedIndexChanged, icoDetail4Value.TextChanged, _
      icoDetail3Value.SelectedIndexChanged, icoDetail3Value.TextChanged, _
      icoDetail2Value.SelectedIndexChanged, icoDetail2Value.TextChanged, _
      icoDetail1Value.SelectedIndexChanged, icoDetail1Value.TextChanged, _
      imaDetail1Value.ValueChanged, imaDetail5Value.ValueChanged, imaDetail4Value.ValueChanged, imaDetail3Value.ValueChanged, imaDetail2Value.ValueChanged
    ' Any change in a detail or quantity control sets P_blnValueChange, and Value_Validating
    ' relies on it. Only a change in combo N refreshes combo N+1 through P_fncSetChildCombo. Combo
    ' 5 has no child and matches no case.
    Try
      Me.P_blnValueChange = True

      '子コンボの設定
      Select Case True
        ' Select Case True runs the first case whose comparison is True, so each sender triggers
        ' at most one refresh.
        Case sender.Equals(Me.icoDetail1Value)
          Call Me.P_fncSetChildCombo(Me.icoDetail1Value, Me.icoDetail2Value)
        Case sender.Equals(Me.icoDetail2Value)
          Call Me.P_fncSetChildCombo(Me.icoDetail2Value, Me.icoDetail3Value)
        Case sender.Equals(Me.icoDetail3Value)
          Call Me.P_fncSetChildCombo(Me.icoDetail3Value, Me.icoDetail4Value)
        Case sender.Equals(Me.icoDetail4Value)
          Call Me.P_fncSetChildCombo(Me.icoDetail4Value, Me.icoDetail5Value)
      End Select

    Catch objException As Exception
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Try
  End Sub

  ''' <summary>
  '''   数量・項目の確定
  ''' </summary>
  Private Sub Value_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
      iedDetail1Value.Validating, inuQuantityValue.Validating, _
      iedDetail5Value.Validating, iedDetail4Value.Validating, iedDetail3Value.Validating, iedDetail2Value.Validating, _
      inuDetail5Value.Validating, inuDetail4Value.Validating, inuDetail3Value.Validating, inuDetail2Value.Validating, inuDetail1Value.Validating, _
      icoDetail5Value.Validating, icoDetail4Value.Validating, icoDetail3Value.Validating, icoDetail2Value.Validating, icoDetail1Value.Validating, _
      imaDetail1Value.Validating, imaDetail5Value.Validating, imaDetail4Value.Validating, imaDetail3Value.Validating, imaDetail2Value.Validating
    ' On leaving a control, the code reformats mask input, copies the value into the matching
    ' iedDetail field and recalculates if anything changed.
    Try
      'マスク項目の編集
      If (sender.Equals(Me.imaDetail1Value) AndAlso Me.P_stcItemsMaster.bytDetail1Id2 = DETAIL_ID2.MASK) OrElse _
         (sender.Equals(Me.imaDetail2Value) AndAlso Me.P_stcItemsMaster.bytDetail2Id2 = DETAIL_ID2.MASK) OrElse _
         (sender.Equals(Me.imaDetail3Value) AndAlso Me.P_stcItemsMaster.bytDetail3Id2 = DETAIL_ID2.MASK) OrElse _
         (sender.Equals(Me.imaDetail4Value) AndAlso Me.P_stcItemsMaster.bytDetail4Id2 = DETAIL_ID2.MASK) OrElse _
         (sender.Equals(Me.imaDetail5Value) AndAlso Me.P_stcItemsMaster.bytDetail5Id2 = DETAIL_ID2.MASK) Then
        ' The value is reformatted through G_fncSetDetailMask only when the item master defines
        ' this detail slot as the MASK type.
        CType(sender, GrapeCity.Win.Input.Mask).Value = G_fncSetDetailMask(CType(sender, GrapeCity.Win.Input.Mask).Value.ToString(), DETAIL_ID2.MASK)
      End If

      '入力値を項目へ設定
      Select Case True
        ' The numeric, combo and mask variants of detail N copy their value into iedDetailN. That
        ' is the field btnOk_Click checks for required input. The iedDetail controls and the
        ' quantity control match no case.
        Case sender.Equals(Me.inuDetail1Value), sender.Equals(Me.icoDetail1Value), sender.Equals(Me.imaDetail1Value)
          Call Me.P_fncSetEditValue(Me.iedDetail1Value, sender)
        Case sender.Equals(Me.inuDetail2Value), sender.Equals(Me.icoDetail2Value), sender.Equals(Me.imaDetail2Value)
          Call Me.P_fncSetEditValue(Me.iedDetail2Value, sender)
        Case sender.Equals(Me.inuDetail3Value), sender.Equals(Me.icoDetail3Value), sender.Equals(Me.imaDetail3Value)
          Call Me.P_fncSetEditValue(Me.iedDetail3Value, sender)
        Case sender.Equals(Me.inuDetail4Value), sender.Equals(Me.icoDetail4Value), sender.Equals(Me.imaDetail4Value)
          Call Me.P_fncSetEditValue(Me.iedDetail4Value, sender)
        Case sender.Equals(Me.inuDetail5Value), sender.Equals(Me.icoDetail5Value), sender.Equals(Me.imaDetail5Value)
          Call Me.P_fncSetEditValue(Me.iedDetail5Value, sender)
      End Select

      '数量・単価の再計算
      If Me.P_blnValueChange Then
        Call Me.P_fncQuantityCalc()
        Call Me.P_fncGetUnitPrice()
      End If
      Me.P_blnValueChange = False

    Catch objException As Exception
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Try
  End Sub

  ''' <summary>
  '''   単価の変更
  ''' </summary>
  Private Sub inuUnit_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inuUnitCost.ValueChanged, inuUnitPrice.ValueChanged
    Try
      'マイナスは赤字で表示
      If Not sender Is Nothing AndAlso Not CType(sender, GrapeCity.Win.Input.Number).Value Is Nothing AndAlso CType(sender, GrapeCity.Win.Input.Number).Value < 0 Then
        CType(sender, GrapeCity.Win.Input.Number).DisabledForeColor = Color.Red
      Else
        CType(sender, GrapeCity.Win.Input.Number).DisabledForeColor = CType(sender, GrapeCity.Win.Input.Number).ForeColor
      End If

    Catch objException As Exception
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Try
  End Sub

  ''' <summary>
  '''   クリアボタン
  ''' </summary>
  Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
    ' Clears the screen, collapses the tree and drops the group selection. In UPDATE mode the
    ' record passed in at open is reloaded, so Clear restores the original values rather than
    ' leaving the fields blank.
    Try
      Call Me.P_fncClear()
      Me.treItemList.CollapseAll()
      Me.icoGroupNm.SelectedIndex = -1
      If Me.P_bytMode = MODE.UPDATE Then Call Me.P_fncSetItemsDetail(Me.P_stcItemsDetail)

    Catch objException As Exception
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Try
  End Sub

  ''' <summary>
  '''   OKボタン
  ''' </summary>
  Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
    Dim stcItemsDetail As ItemsDetail

    Try
      ' Each check below has the form "blnFalse = condition", which is True when the condition is
      ' False. That means the check failed and the handler exits without running the checks after
      ' it.
      Dim blnFalse As Boolean = False

      '項目コードの必須チェック
      If blnFalse = G_fncNeedCheck(Me.iedItemsCd, Me.lblItemsCd.Text, True, Nothing, Nothing, False, False) Then
        Exit Sub
      End If

      '項目の選択チェック
      If blnFalse = (Me.lblItemsNm.Text <> "" AndAlso LenB(Me.iedItemsCd.Text) = Me.iedItemsCd.MaxLength) Then
        G_fncMsgBox(Me.lblItemsCd.Text & "を選択してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        If Me.treItemList.Enabled Then Me.treItemList.Focus()
        Exit Sub
      End If

      '数量の入力チェック
      If blnFalse = (Not Me.inuQuantityValue.Value Is Nothing AndAlso Me.inuQuantityValue.Value <> 0) Then
        G_fncMsgBox(Me.lblQuantityTitle.Text & "を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        If Me.inuQuantityValue.Enabled Then Me.inuQuantityValue.Focus()
        Exit Sub
      End If

      '明細１の必須チェック
      If blnFalse = G_fncNeedCheck(Me.iedDetail1Value, Me.lblDetail1Title.Text, True, Nothing, Nothing, False, False) Then
        If Me.iedDetail1Value.Visible Then Me.iedDetail1Value.Focus()
        If Me.icoDetail1Value.Visible Then Me.icoDetail1Value.Focus()
        If Me.inuDetail1Value.Visible Then Me.inuDetail1Value.Focus()
        If Me.imaDetail1Value.Visible Then Me.imaDetail1Value.Focus()
        Exit Sub
      End If

      '明細２の必須チェック
      If blnFalse = G_fncNeedCheck(Me.iedDetail2Value, Me.lblDetail2Title.Text, True, Nothing, Nothing, False, False) Then
        If Me.iedDetail2Value.Visible Then Me.iedDetail2Value.Focus()
        If Me.icoDetail2Value.Visible Then Me.icoDetail2Value.Focus()
        If Me.inuDetail2Value.Visible Then Me.inuDetail2Value.Focus()
        If Me.imaDetail2Value.Visible Then Me.imaDetail2Value.Focus()
        Exit Sub
      End If

      '明細３の必須チェック
      If blnFalse = G_fncNeedCheck(Me.iedDetail3Value, Me.lblDetail3Title.Text, True, Nothing, Nothing, False, False) Then
        If Me.iedDetail3Value.Visible Then Me.iedDetail3Value.Focus()
        If Me.icoDetail3Value.Visible Then Me.icoDetail3Value.Focus()
        If Me.inuDetail3Value.Visible Then Me.inuDetail3Value.Focus()
        If Me.imaDetail3Value.Visible Then Me.imaDetail3Value.Focus()
        Exit Sub
      End If

      '明細４の必須チェック
      If blnFalse = G_fncNeedCheck(Me.iedDetail4Value, Me.lblDetail4Title.Text, True, Nothing, Nothing, False, False) Then
        If Me.iedDetail4Value.Visible Then Me.iedDetail4Value.Focus()
        If Me.icoDetail4Value.Visible Then Me.icoDetail4Value.Focus()
        If Me.inuDetail4Value.Visible Then Me.inuDetail4Value.Focus()
        If Me.imaDetail4Value.Visible Then Me.imaDetail4Value.Focus()
        Exit Sub
      End If

      '明細５の必須チェック
      If blnFalse = G_fncNeedCheck(Me.iedDetail5Value, Me.lblDetail5Title.Text, True, Nothing, Nothing, False, False) Then
        If Me.iedDetail5Value.Visible Then Me.iedDetail5Value.Focus()
        If Me.icoDetail5Value.Visible Then Me.icoDetail5Value.Focus()
        If Me.inuDetail5Value.Visible Then Me.inuDetail5Value.Focus()
        If Me.imaDetail5Value.Visible Then Me.imaDetail5Value.Focus()
        Exit Sub
      End If

      '単価の変更確認
      If Me.P_bytMode = MODE.UPDATE AndAlso Me.inuUnitPrice.Value <> Me.P_stcItemsDetail.dblUnitPrice Then
        If G_fncMsgBox("単価が変更されています。置き換えますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
          Me.inuUnitPrice.SetValue(Me.P_stcItemsDetail.dblUnitPrice)
        End If
      End If

      ' In INSERT mode the record is written to the sheet with row -1 and the screen is cleared
      ' for the next entry, while the dialog stays open. In UPDATE mode the original detail number
      ' is carried onto the new record, which is stored and returned when the dialog closes.
      stcItemsDetail = Me.P_fncGetItemsDetail()
      If Me.P_bytMode = MODE.INSERT Then
        '明細へ追加
        Me.P_stcItemsDetail.blnReturn = True
        Me.P_eshDetail.G_fncSetDetail(stcItemsDetail, -1, True)
        Call Me.P_fncClear()
        If Me.iedItemsCd.Enabled Then Me.iedItemsCd.Focus()
      Else
        '明細を更新
        stcItemsDetail.blnReturn = True
        stcItemsDetail.lngDetailNo = Me.P_stcItemsDetail.lngDetailNo
        Me.P_stcItemsDetail = stcItemsDetail
        Me.Close()
      End If
      stcItemsDetail = Nothing

    Catch objException As Exception
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Try
  End Sub

  ''' <summary>
  '''   戻るボタン
  ''' </summary>
  Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
    Try
      ' Closing here never sets blnReturn, so callers see False in the record or in the return
      ' value.
      Me.Close()

    Catch objException As Exception
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Try
  End Sub

  '-----パブリックメソッド-----
  ''' <summary>
  '''   初期処理です。
  ''' </summary>
  ''' <param name="stcItemsDetail">項目明細</param>
  ''' <param name="stcGroup">項目グループ</param>
  ''' <returns>True:データあり/False:データなし</returns>
  Friend Function F_fncShowAdd(ByRef stcItemsDetail As ItemsDetail, ByRef stcGroup() As Group, ByRef eshDetail As GrapeCity.Win.ElTabelle.Sheet) As Boolean
    ' The form fields are set before the modal ShowDialog because the event handlers read them.
    ' The Finally block writes P_stcGroup back to the caller's array, even when an exception is
    ' rethrown.
    Try
      '初期値設定
      Me.P_bytMode = MODE.INSERT                          '処理区分
      Me.P_intStatus = STATUS.UN_START
      Me.P_stcGroup = stcGroup                            '項目グループ
      Me.P_stcItemsDetail = stcItemsDetail                '項目明細
      ' The flag is reset so that the result is True only if OK added at least one line in this
      ' session.
      Me.P_stcItemsDetail.blnReturn = False               'ついかステータス
      Me.P_eshDetail = eshDetail

      '-----処理-----
      Me.ShowDialog()

    Catch objException As Exception
      Throw
    Finally
      stcGroup = Me.P_stcGroup
      F_fncShowAdd = Me.P_stcItemsDetail.blnReturn
    End Try
  End Function

  ''' <summary>
  '''   初期処理です。
  ''' </summary>
  ''' <param name="stcItemsDetail">項目明細</param>
  ''' <param name="intStatus">処理状態</param>
  Friend Function F_fncShowUpdate(ByRef stcItemsDetail As ItemsDetail, _
                                  ByRef stcGroup() As Group, _
                                  ByRef eshDetail As GrapeCity.Win.ElTabelle.Sheet, _
                                  Optional ByRef intStatus As STATUS = STATUS.UN_START) As ItemsDetail
    ' Works like F_fncShowAdd but in UPDATE mode, with the status supplied by the caller (UN_START
    ' by default). It returns the whole record, so the caller tells OK from Back by its blnReturn
    ' flag. intStatus is read but never written back.
    Try
      '初期値設定処理
      Me.P_bytMode = MODE.UPDATE                      '処理区分
      Me.P_intStatus = intStatus
      Me.P_stcGroup = stcGroup
      Me.P_stcItemsDetail = stcItemsDetail            '項目明細
      Me.P_stcItemsDetail.blnReturn = False           'ついかステータス
      Me.P_eshDetail = eshDetail

      Me.ShowDialog()

    Catch objExcepton As Exception
      Throw
    Finally
      stcGroup = Me.P_stcGroup
      F_fncShowUpdate = Me.P_stcItemsDetail
    End Try
  End Function

  '-----プライベートメソッド-----
  ''' <summary>
  '''   画面をクリアする
  ''' </summary>
  ''' <returns>クリア結果</returns>
  Private Function P_fncClear() As Boolean
    ' Clears the item code, the item name and the tree selection, then clears the detail fields
    ' through P_fncDetailClear. It returns True on success, and any exception goes up to the
    ' calling handler's message box.
    Try
      P_fncClear = False
      '項目を全てクリア
      Me.iedItemsCd.Text = ""
      lblItemsNm.Text = ""
      treItemList.SelectedNode = Nothing

      Call Me.P_fncDetailClear()

      P_fncClear = True
    Catch objException As Exception
      Throw
    End Try
  End Function


End Class
