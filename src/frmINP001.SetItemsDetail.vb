' Loads one item-detail record into the form's input controls: the detail area is cleared, the
' item tree is searched for the item code, and each field is written to its control. Each of the
' five detail values goes through P_fncSetValue, which picks the control to fill from the matching
' Id2 byte in P_stcItemsMaster, so that master must hold the current item's settings before the
' call. Both functions return True only once every step has run. The enums give Byte values for a
' screen status and an input mode.
Imports TORVAVIK.Common.ModBaseFunction
Imports TORVAVIK.Win.Controls

Partial Public Class frmINP001
    Inherits frmBase
#Region "private変数定義"
    '************************************************
    '*　名称　：プライベート変数                     *
    '************************************************
#End Region

#Region "コントロール"
#End Region

#Region "private関数定義"
    '************************************************
    '*　名称　：明細項目セット関数                     *
    '************************************************
    Private Function P_fncSetItemsDetail( _
           ByRef stcItemsDetail As modBaseStructure.ItemsDetail) As Boolean
        Try
            P_fncSetItemsDetail = False
            '項目をクリア
            P_fncDetailClear()
            'パラメータを設定
            P_fncSearchNode(treItemList.Nodes, stcItemsDetail.strItemsCd)
            iedItemsCd.Text = stcItemsDetail.strItemsCd
            ' intGroupNo is passed as text together with a TargetMember cast from 2, which sets
            ' what the combo compares that text against.
            icoGroupNm.SetSelectedIndex(stcItemsDetail.intGroupNo.ToString, CType(2, GrapeCity.Win.Input.TargetMember))                 'グループ

            inuQuantityValue.SetValue(stcItemsDetail.lngQuantityValue)                  '数量
            ' The five calls are alike: each pairs one detail string with its Id2 byte and that
            ' slot's four controls, so a sixth slot would need a new call of the same shape.
            Call P_fncSetValue(stcItemsDetail.strDetail1Value, _
                               P_stcItemsMaster.bytDetail1Id2, _
                               iedDetail1Value, _
                               inuDetail1Value, _
                               icoDetail1Value, _
                               imaDetail1Value)
            Call P_fncSetValue(stcItemsDetail.strDetail2Value, _
                               P_stcItemsMaster.bytDetail2Id2, _
                               iedDetail2Value, _
                               inuDetail2Value, _
                               icoDetail2Value, _
                               imaDetail2Value)
            Call P_fncSetValue(stcItemsDetail.strDetail3Value, _
                               P_stcItemsMaster.bytDetail3Id2, _
                               iedDetail3Value, _
                               inuDetail3Value, _
                               icoDetail3Value, _
                               imaDetail3Value)
            Call P_fncSetValue(stcItemsDetail.strDetail4Value, _
                               P_stcItemsMaster.bytDetail4Id2, _
                               iedDetail4Value, _
                               inuDetail4Value, _
                               icoDetail4Value, _
                               imaDetail4Value)
            Call P_fncSetValue(stcItemsDetail.strDetail5Value, _
                               P_stcItemsMaster.bytDetail5Id2, _
                               iedDetail5Value, _
                               inuDetail5Value, _
                               icoDetail5Value, _
                               imaDetail5Value)
            inuUnitPrice.SetValue(stcItemsDetail.dblUnitPrice)                          '単価
            inuUnitCost.SetValue(stcItemsDetail.dblUnitCost)                            '仕入値
            ' Only a stored value of exactly 1 ticks a box, so 0 or any other byte, such as 2,
            ' leaves it unticked.
            chkSalesCostFlg.Checked = (stcItemsDetail.bytSalesCostFlg = 1)
            chkTaxFlg.Checked = (stcItemsDetail.bytTaxFlg = 1)                          '課税計算
            iedDetailMemo.Text = stcItemsDetail.strDetailMemo                           'メモ
            P_fncSetItemsDetail = True
        Catch ex As Exception
            ' Throw rethrows the exception with its stack trace, so the False set at the start
            ' never reaches a caller; failure is seen only as the exception.
            Throw
        End Try
    End Function
    '************************************************
    '*　名称　：明細の詳細設定関数                     *
    '************************************************
    Private Function P_fncSetValue( _
             ByRef strDetailValue As String, _
             ByRef bytDetailId2 As Byte, _
             ByRef iedDetailValue As EditEx, _
             ByRef inuDetailValue As NumberEx, _
             ByRef icoDetailValue As ComboEx, _
             ByRef imaDetailValue As MaskEx _
            ) As Boolean
        Try
            P_fncSetValue = False
            ' The edit control always gets the raw string, whatever Id2 is, and the Select below
            ' may copy the same string into one typed control.
            iedDetailValue.Text = strDetailValue
            ' Only Id2 values 1, 2, 4 and 5 write a second control; 3, 0 or any other byte leaves
            ' just the edit control set.
            Select Case bytDetailId2
                Case 1
                    inuDetailValue.SetValue(strDetailValue)
                Case 2
                    ' Selection and text are reset first, so the empty-text test below cannot see
                    ' text left over from the previous item; if SetSelectedIndex leaves the text
                    ' empty, the raw value is shown as free text.
                    icoDetailValue.SelectedIndex = -1
                    icoDetailValue.Text = ""
                    icoDetailValue.SetSelectedIndex(strDetailValue)
                    If icoDetailValue.Text = "" Then
                        icoDetailValue.Text = strDetailValue
                    End If
                Case 4
                    ' Unlike case 2, the combo is not reset and has no free-text fallback here.
                    icoDetailValue.SetSelectedIndex(strDetailValue)
                Case 5
                    imaDetailValue.Text = strDetailValue
            End Select
            P_fncSetValue = True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "列挙対応"
    ''' <summary>
    ''' The values are Byte-typed and not consecutive: there is no member for 2 or 3.
    ''' </summary>
    Friend Enum STATUS As Byte
        ''' <summary>未開始</summary>
        UN_START = 1
        ''' <summary>参照中</summary>
        REFERENCE = 4
    End Enum
    Friend Enum MODE As Byte
        ''' <summary>新規入力</summary>
        INSERT = 1
        ''' <summary>更新中</summary>
        UPDATE = 2
    End Enum
#End Region

End Class
