' Sets up and reads the item-detail area of this input form. P_fncDetailClear hides and empties
' both detail groups. P_fncDetailConfig then prepares one detail row at a time, showing the single
' editor that the row's DETAIL_ID2 value selects. P_fncGetItemsDetail builds an ItemsDetail record
' from P_stcItemsMaster, the on-screen controls and P_stcItemsDetail, and works out price and cost
' on the way. P_fncGetUnitPrice and P_fncQuantityCalc pass that record to shared helpers and write
' the results back into the unit price, unit cost and quantity controls. Detail values are read
' only from the Edit controls, so P_fncSetEditValue copies number, combo and mask entries into
' them.
Partial Public Class frmINP001
    Inherits frmBase

#Region "画面項目の値を設定するメソッド"
	Private Function P_fncDetailClear() As Boolean
		Try
			P_fncDetailClear = False

			' The group selection is saved here and restored at the end, so clearing the detail
			' area leaves the user's group choice as it was.
			Dim o_intGroupNo As Integer
			o_intGroupNo = icoGroupNm.SelectedIndex

			G_fncClearControl(grpDetail)
			G_fncClearControl(grpSub)

			G_fncControlVisible(grpDetail, False)
			G_fncControlVisible(grpSub, False)

			' P_fncSetChildCombo acts only on a combo whose Tag is "CHILD_DETAIL_PCD". An empty
			' Tag stops these combos from refilling a child combo until they are set up again.
			icoDetail1Value.Tag = ""
			icoDetail2Value.Tag = ""
			icoDetail3Value.Tag = ""
			icoDetail4Value.Tag = ""
			icoDetail5Value.Tag = ""

			' Each of the four editor variants in all five rows gets setting 0. That is the same
			' value P_fncDetailConfig gives to rows not marked DETAIL_ID1.NEED.
			G_fncSetInputManConfig(iedDetail1Value, 0)
			G_fncSetInputManConfig(inuDetail1Value, 0)
			G_fncSetInputManConfig(icoDetail1Value, 0)
			G_fncSetInputManConfig(imaDetail1Value, 0)

			G_fncSetInputManConfig(iedDetail2Value, 0)
			G_fncSetInputManConfig(inuDetail2Value, 0)
			G_fncSetInputManConfig(icoDetail2Value, 0)
			G_fncSetInputManConfig(imaDetail2Value, 0)

			G_fncSetInputManConfig(iedDetail3Value, 0)
			G_fncSetInputManConfig(inuDetail3Value, 0)
			G_fncSetInputManConfig(icoDetail3Value, 0)
			G_fncSetInputManConfig(imaDetail3Value, 0)

			G_fncSetInputManConfig(iedDetail4Value, 0)
			G_fncSetInputManConfig(inuDetail4Value, 0)
			G_fncSetInputManConfig(icoDetail4Value, 0)
			G_fncSetInputManConfig(imaDetail4Value, 0)

			G_fncSetInputManConfig(iedDetail5Value, 0)
			G_fncSetInputManConfig(inuDetail5Value, 0)
			G_fncSetInputManConfig(icoDetail5Value, 0)
			G_fncSetInputManConfig(imaDetail5Value, 0)

			lblSalesCostFlg.Visible = False
			lblTaxFlg.Visible = False

			' After this, titles, calc strings and flags read from P_stcItemsMaster are empty
			' until a new item is loaded.
			P_stcItemsMaster.Clear()

			icoGroupNm.SelectedIndex = o_intGroupNo

			P_fncDetailClear = True
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Prepares one detail row. When the title is non-empty, it shows the label and the editor that
	''' matches DETAIL_ID2, applies setting 1 to all four editors for DETAIL_ID1.NEED and 0
	''' otherwise, and formats the number or mask editor. A row with an empty title is left exactly
	''' as it was.
	''' </summary>
	Private Function P_fncDetailConfig(ByRef strDetailTitle As String, _
									  ByRef lblDetailTitle As System.Windows.Forms.Label, _
									  ByRef iedDetailValue As GrapeCity.Win.Input.Edit, _
									  ByRef inuDetailValue As GrapeCity.Win.Input.Number, _
									  ByRef icoDetailValue As TORVAVIK.Win.Controls.ComboEx, _
									  ByRef imaDetailValue As GrapeCity.Win.Input.Mask, _
									  ByRef bytDetailId1 As DETAIL_ID1, _
									  ByRef bytDetailId2 As DETAIL_ID2 _
									 ) As Boolean
		Try
			P_fncDetailConfig = False

			If strDetailTitle <> "" Then
				lblDetailTitle.Text = strDetailTitle
				lblDetailTitle.Visible = True

				' EDIT, NUMBER and MASK each show their own control, and COMBO and COMBO_LIST
				' share the combo. Any other DETAIL_ID2 value shows no editor.
				iedDetailValue.Visible = (bytDetailId2 = DETAIL_ID2.EDIT)
				inuDetailValue.Visible = (bytDetailId2 = DETAIL_ID2.NUMBER)
				icoDetailValue.Visible = ((bytDetailId2 = DETAIL_ID2.COMBO) OrElse _
										  (bytDetailId2 = DETAIL_ID2.COMBO_LIST))
				imaDetailValue.Visible = (bytDetailId2 = DETAIL_ID2.MASK)

				If bytDetailId1 = DETAIL_ID1.NEED Then
					G_fncSetInputManConfig(iedDetailValue, 1)
					G_fncSetInputManConfig(inuDetailValue, 1)
					G_fncSetInputManConfig(icoDetailValue, 1)
					G_fncSetInputManConfig(imaDetailValue, 1)
				Else
					G_fncSetInputManConfig(iedDetailValue, 0)
					G_fncSetInputManConfig(inuDetailValue, 0)
					G_fncSetInputManConfig(icoDetailValue, 0)
					G_fncSetInputManConfig(imaDetailValue, 0)
				End If

				' P_fncSetEditValue cuts combo text to this MaxLength, so changing it changes how
				' much text reaches the detail value.
				iedDetailValue.MaxLength = 30

				' COMBO_LIST limits the entry to list items. The other combo kinds allow free
				' text, highlight it all on entry and cap it at 30.
				If bytDetailId2 = DETAIL_ID2.COMBO_LIST Then
					icoDetailValue.DropDownStyle = ComboBoxStyle.DropDownList
				Else
					icoDetailValue.DropDownStyle = ComboBoxStyle.DropDown
					icoDetailValue.HighlightText = GrapeCity.Win.Input.HighlightText.All
					icoDetailValue.MaxLength = 30
				End If

				'数字型のNumberExプロパティを使用
				If inuDetailValue.Visible = True Then
					Dim o_intPos As Integer
					Dim o_bytIntercept As Boolean = True

					' o_intPos is the digit count. With 12, "9".PadLeft(12, "9"c) gives
					' "999999999999", so the range becomes -999999999999 to 999999999999.
					If o_bytIntercept = True Then
						o_intPos = 12
					Else
						o_intPos = 30
					End If

					If o_bytIntercept = True Then
						inuDetailValue.MaxValue = CDec("9".PadLeft(o_intPos, "9"c))
					Else
						Dim o_strMinusPart As String = "9".PadLeft(0, "9"c)
						inuDetailValue.MaxValue = CDec(("9." & o_strMinusPart).PadLeft(o_intPos, "9"c))
					End If

					inuDetailValue.MinValue = inuDetailValue.MaxValue * -1

					' The edit format and the display format use the same pattern from
					' G_fncGetFormatString(12, 0). "-" is given as the negative sign and the other
					' affixes are empty.
					Dim o_fmtNumberFormat As GrapeCity.Win.Input.NumberFormat = New GrapeCity.Win.Input.NumberFormat( _
						G_fncGetFormatString(o_intPos, 0), _
						"", _
						"", _
						"-", _
						"", _
						"", _
						"" _
					)

					inuDetailValue.Format = o_fmtNumberFormat

					Dim o_fmtNumberDisplayFormat As GrapeCity.Win.Input.NumberDisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat( _
						G_fncGetFormatString(o_intPos, 0), _
						"", _
						"", _
						"-", _
						"", _
						"", _
						"" _
					)

					inuDetailValue.DisplayFormat = o_fmtNumberDisplayFormat

					o_fmtNumberFormat.Dispose()
					o_fmtNumberDisplayFormat.Dispose()
				End If

				' This block only formats the mask editor, using the pattern set for
				' DETAIL_ID2.MASK.
				If imaDetailValue.Visible = True Then
					If bytDetailId2 = DETAIL_ID2.MASK Then
						Dim o_fmtMaskFormat As GrapeCity.Win.Input.MaskFormat = New GrapeCity.Win.Input.MaskFormat("\(\D{2}\C/\D{2}\C\)×\D{3}台", "", "")

						imaDetailValue.Format = o_fmtMaskFormat
					Else
						Dim o_fmtMaskFormat As GrapeCity.Win.Input.MaskFormat = New GrapeCity.Win.Input.MaskFormat("", "", "")

						imaDetailValue.Format = o_fmtMaskFormat
					End If
				End If
			End If


			P_fncDetailConfig = True
		Catch ex As Exception
			Throw
		End Try
	End Function
#End Region

#Region "コントロールから値を取得する"
	''' <summary>
	''' Builds a snapshot of the current line. Item code, titles, decimals and unit rate come from
	''' P_stcItemsMaster, and customer and price rank come from P_stcItemsDetail. Detail values come
	''' only from the Edit controls' Text, so number, combo and mask entries appear here only after
	''' P_fncSetEditValue has copied them.
	''' </summary>
	Private Function P_fncGetItemsDetail() As ItemsDetail
		Try
			Dim o_stcItemsDetail As ItemsDetail

			o_stcItemsDetail.Clear()

			o_stcItemsDetail.strSetItemsCd = P_stcItemsMaster.strSetItemsCd
			o_stcItemsDetail.strQuantityTitle = P_stcItemsMaster.strQuantityTitle

			o_stcItemsDetail.strDetail1Title = P_stcItemsMaster.strDetail1Title
			o_stcItemsDetail.strDetail2Title = P_stcItemsMaster.strDetail2Title
			o_stcItemsDetail.strDetail3Title = P_stcItemsMaster.strDetail3Title
			o_stcItemsDetail.strDetail4Title = P_stcItemsMaster.strDetail4Title
			o_stcItemsDetail.strDetail5Title = P_stcItemsMaster.strDetail5Title

			o_stcItemsDetail.bytUnitPriceDec = P_stcItemsMaster.bytUnitPriceDec

			o_stcItemsDetail.intUnitRateValue = P_stcItemsMaster.intUnitRateValue

			o_stcItemsDetail.strItemsCd = iedItemsCd.Text
			o_stcItemsDetail.strItemsNm = lblItemsNm.Text

			' The quantity used for price and cost is the whole number that UtilNumber.ToLong
			' gives for the control's value.
			o_stcItemsDetail.lngQuantityValue = TORVAVIK.Common.Utility.UtilNumber.ToLong(inuQuantityValue.Value)

			o_stcItemsDetail.strDetail1Value = iedDetail1Value.Text
			o_stcItemsDetail.strDetail2Value = iedDetail2Value.Text
			o_stcItemsDetail.strDetail3Value = iedDetail3Value.Text
			o_stcItemsDetail.strDetail4Value = iedDetail4Value.Text
			o_stcItemsDetail.strDetail5Value = iedDetail5Value.Text

			o_stcItemsDetail.strUnit = lblQuantityUnit.Text

			o_stcItemsDetail.dblUnitPrice = inuUnitPrice.Value
			' Price and cost go through the same G_fncSumCalc call. It takes the quantity, the
			' user's tax rounding, the unit rate, the price calc string and the five detail
			' values. Only the unit value differs: unit price here, unit cost below.
			o_stcItemsDetail.intPrice = G_fncSumCalc(o_stcItemsDetail.lngQuantityValue, _
													o_stcItemsDetail.dblUnitPrice, _
													G_stcUserInfo.bytTaxRound, _
													o_stcItemsDetail.intUnitRateValue, _
													0, _
													999999999.0, _
													-999999999.0, _
													P_stcItemsMaster.strPriceCalcIdString, _
													o_stcItemsDetail.strDetail1Value, _
													o_stcItemsDetail.strDetail2Value, _
													o_stcItemsDetail.strDetail3Value, _
													o_stcItemsDetail.strDetail4Value, _
													o_stcItemsDetail.strDetail5Value, _
													"")

			o_stcItemsDetail.dblUnitCost = inuUnitCost.Value
			o_stcItemsDetail.intCost = G_fncSumCalc(o_stcItemsDetail.lngQuantityValue, _
													o_stcItemsDetail.dblUnitCost, _
													G_stcUserInfo.bytTaxRound, _
													o_stcItemsDetail.intUnitRateValue, _
													0, _
													999999999.0, _
													-999999999.0, _
													P_stcItemsMaster.strPriceCalcIdString, _
													o_stcItemsDetail.strDetail1Value, _
													o_stcItemsDetail.strDetail2Value, _
													o_stcItemsDetail.strDetail3Value, _
													o_stcItemsDetail.strDetail4Value, _
													o_stcItemsDetail.strDetail5Value, _
													"")

			' Group number and name are set only when a group is selected. Otherwise they keep the
			' values left by Clear().
			If icoGroupNm.SelectedItem Is Nothing = False Then
				o_stcItemsDetail.intGroupNo = TORVAVIK.Common.Utility.UtilNumber.ToInt(icoGroupNm.SelectedItem.Value)
				o_stcItemsDetail.strGroupNm = icoGroupNm.SelectedItem.Content
			End If

			' Each checkbox is stored as 1 when checked and 0 when not.
			o_stcItemsDetail.bytSalesCostFlg = IIf(chkSalesCostFlg.Checked = True, 1, 0)
			o_stcItemsDetail.bytTaxFlg = IIf(chkTaxFlg.Checked = True, 1, 0)
			o_stcItemsDetail.strDetailMemo = iedDetailMemo.Text

			o_stcItemsDetail.strCustCd = P_stcItemsDetail.strCustCd
			o_stcItemsDetail.strPriceRankCd = P_stcItemsDetail.strPriceRankCd

			P_fncGetItemsDetail = o_stcItemsDetail

			o_stcItemsDetail = Nothing
		Catch ex As Exception
			P_fncGetItemsDetail = Nothing
			Throw
		End Try
	End Function
#End Region

#Region "計算"
	''' <summary>
	''' Looks up the unit price for the current snapshot through G_fncGetUnitPrice. Price and cost
	''' controls change only when blnReturn is True, otherwise the entered values stay. The function
	''' returns True either way.
	''' </summary>
	Private Function P_fncGetUnitPrice() As Boolean
		Try
			P_fncGetUnitPrice = False

			'単価決定処理
			Dim o_stcItemsDetail As ItemsDetail = P_fncGetItemsDetail()
			o_stcItemsDetail = G_fncGetUnitPrice(o_stcItemsDetail)
			If o_stcItemsDetail.blnReturn = True Then
				inuUnitPrice.SetValue(o_stcItemsDetail.dblUnitPrice)
				inuUnitCost.SetValue(o_stcItemsDetail.dblUnitCost)
			End If

			o_stcItemsDetail = Nothing

			P_fncGetUnitPrice = True
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Recomputes the quantity from the item's calc string and the five detail values. When
	''' strCalcIdString is empty, the quantity the user typed stays as it is.
	''' </summary>
	Private Function P_fncQuantityCalc() As Boolean
		Dim o_stcItemsDetail As ItemsDetail
		Try
			P_fncQuantityCalc = False

			'数量計算を実行
			If (P_stcItemsMaster.strCalcIdString <> "") Then
				o_stcItemsDetail = P_fncGetItemsDetail()

				'マスクの場合、特殊記号は「0」として数量計算
				If (P_stcItemsMaster.bytDetail1Id2 = DETAIL_ID2.MASK) Then
					o_stcItemsDetail.strDetail1Value = G_fncGetDetailMask(o_stcItemsDetail.strDetail1Value, DETAIL_ID2.MASK)
				End If
				If (P_stcItemsMaster.bytDetail2Id2 = DETAIL_ID2.MASK) Then
					o_stcItemsDetail.strDetail2Value = G_fncGetDetailMask(o_stcItemsDetail.strDetail2Value, DETAIL_ID2.MASK)
				End If
				If (P_stcItemsMaster.bytDetail3Id2 = DETAIL_ID2.MASK) Then
					o_stcItemsDetail.strDetail3Value = G_fncGetDetailMask(o_stcItemsDetail.strDetail3Value, DETAIL_ID2.MASK)
				End If
				If (P_stcItemsMaster.bytDetail4Id2 = DETAIL_ID2.MASK) Then
					o_stcItemsDetail.strDetail4Value = G_fncGetDetailMask(o_stcItemsDetail.strDetail4Value, DETAIL_ID2.MASK)
				End If
				If (P_stcItemsMaster.bytDetail5Id2 = DETAIL_ID2.MASK) Then
					o_stcItemsDetail.strDetail5Value = G_fncGetDetailMask(o_stcItemsDetail.strDetail5Value, DETAIL_ID2.MASK)
				End If

				' The result replaces the on-screen quantity. Price and cost are derived from that
				' quantity only when P_fncGetItemsDetail next runs.
				inuQuantityValue.SetValue(G_fncCalcFormula(P_stcItemsMaster.strCalcIdString, _
														   o_stcItemsDetail.strDetail1Value, _
														   o_stcItemsDetail.strDetail2Value, _
														   o_stcItemsDetail.strDetail3Value, _
														   o_stcItemsDetail.strDetail4Value, _
														   o_stcItemsDetail.strDetail5Value, _
														   "", "", "") _
								 )
			End If

			o_stcItemsDetail = Nothing

			P_fncQuantityCalc = True
		Catch ex As Exception
			Throw
		End Try
	End Function
#End Region

#Region "その他のメソッド"
	''' <summary>
	''' Searches the tree depth-first for the node whose Tag equals strItemsCd and selects it. At
	''' each level a node's own Tag is checked before its children are searched. The function
	''' returns True whenever no exception occurs, whether or not a node was found.
	''' </summary>
	Private Function P_fncSearchNode(ByRef objNodes As System.Windows.Forms.TreeNodeCollection, ByRef strItemsCd As String) As Boolean
		Try
			P_fncSearchNode = False

			Dim o_objNode As System.Windows.Forms.TreeNode

			For Each o_objNode In objNodes
				If o_objNode.Tag = strItemsCd Then
					treItemList.SelectedNode = o_objNode
					Exit For
				End If

				If o_objNode.GetNodeCount(False) > 0 Then
					P_fncSearchNode(o_objNode.Nodes, strItemsCd)
				End If
			Next

			P_fncSearchNode = True
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Acts only when the parent combo's Tag is "CHILD_DETAIL_PCD" and the child is visible. It
	''' then clears the child's selection and refills it with G_fncSetBMT023Combo, keyed by the
	''' parent item's Description. If nothing is selected or the Description is empty, the child's
	''' items are emptied instead.
	''' </summary>
	Private Function P_fncSetChildCombo(ByRef icoDetailValue As GrapeCity.Win.Input.Combo, _
									   ByRef icoDetailValueChild As GrapeCity.Win.Input.Combo _
									   ) As Boolean
		Try
			If (icoDetailValue.Tag = "CHILD_DETAIL_PCD") AndAlso (icoDetailValueChild.Visible = True) Then
				icoDetailValueChild.SelectedIndex = -1

				If ((icoDetailValue.SelectedItem Is Nothing = False) AndAlso (icoDetailValue.SelectedItem.Description <> "")) Then
					G_fncSetBMT023Combo(icoDetailValueChild, icoDetailValue.SelectedItem.Description, _
										True, Nothing, "", True, Nothing, "", True, Nothing, "", True, Nothing, "", True)
				Else
					icoDetailValueChild.Items.Clear()
				End If
			End If
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Copies a NumberEx, ComboEx or MaskEx value into the Edit control that P_fncGetItemsDetail
	''' reads. Types are matched exactly with GetType Is, so an instance of a derived type copies
	''' nothing. A NumberEx with no value gives empty text.
	''' </summary>
	Private Function P_fncSetEditValue(ByRef iedDetailValue As GrapeCity.Win.Input.Edit, ByRef objDetailValue As Object) As Boolean
		Try
			P_fncSetEditValue = False

			If objDetailValue.GetType Is GetType(TORVAVIK.Win.Controls.NumberEx) Then
				If CType(objDetailValue, TORVAVIK.Win.Controls.NumberEx).Value Is Nothing Then
					iedDetailValue.Text = ""
				Else
					iedDetailValue.Text = CType(objDetailValue, TORVAVIK.Win.Controls.NumberEx).Value.ToString()
				End If
			End If

			If objDetailValue.GetType Is GetType(TORVAVIK.Win.Controls.ComboEx) Then
				' A free-text combo has its text cut to the Edit's MaxLength with
				' UtilString.LeftB, and the cut text is written back so both controls match. A
				' list combo is copied only when UtilString.LenB of its text is within MaxLength.
				' Otherwise its selection is cleared and the Edit keeps its old text.
				If CType(objDetailValue, TORVAVIK.Win.Controls.ComboEx).DropDownStyle = ComboBoxStyle.DropDown Then
					iedDetailValue.Text = TORVAVIK.Common.Utility.UtilString.LeftB(CType(objDetailValue, TORVAVIK.Win.Controls.ComboEx).Text, iedDetailValue.MaxLength)
					CType(objDetailValue, TORVAVIK.Win.Controls.ComboEx).Text = iedDetailValue.Text
				Else
					If TORVAVIK.Common.Utility.UtilString.LenB(CType(objDetailValue, TORVAVIK.Win.Controls.ComboEx).Text) <= iedDetailValue.MaxLength Then
						iedDetailValue.Text = CType(objDetailValue, TORVAVIK.Win.Controls.ComboEx).Text
					Else
						CType(objDetailValue, TORVAVIK.Win.Controls.ComboEx).SelectedIndex = -1
					End If
				End If
			End If

			If objDetailValue.GetType Is GetType(TORVAVIK.Win.Controls.MaskEx) Then
				iedDetailValue.Text = CType(objDetailValue, TORVAVIK.Win.Controls.MaskEx).Text
			End If

			P_fncSetEditValue = True
		Catch ex As Exception
			Throw
		End Try
	End Function
#End Region

End Class
