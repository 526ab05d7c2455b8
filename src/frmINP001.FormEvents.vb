' Event handlers for an item entry form, run in two modes chosen by P_bytMode. On load, the group
' combo is filled and the mode decides the rest. Update mode loads one existing detail into a
' locked item tree and can make everything read-only. Add mode lists every item except an
' all-nines code. Typing a code clears the tree selection and searches for it, and choosing a
' third-level node reads its master record into P_stcItemsMaster to set up the quantity, five
' detail slots, prices and flags. Every handler catches its own exceptions and reports them in a
' message box captioned with the form text.
Option Explicit On 

Imports GrapeCity.Win.Input
Imports ISJ.Common.Utility
Imports ISJ.Common.UtilDB
Imports ISJ.OleDb.dao001

'==============================================================================
'   Description :   項目登録
'
'==============================================================================
Partial Public Class frmINP001
    Inherits PelreFen.frmBase

#Region " 宣言セクション "

#End Region

#Region " プロパティ "

    ''' <summary>
    ''' Wraps P_bytMode, which the Load handler reads once to choose between update and add layouts,
    ''' so it has to be set before the form loads to change that layout.
    ''' </summary>
    Friend Property F_Mode() As MODE
        Get
            Return (P_bytMode)
        End Get
        Set(ByVal Value As MODE)
            P_bytMode = Value
        End Set
    End Property

#End Region

#Region " イベント処理 "
    '************************************************************
    '　機能：FORMを閉じた時
    '
    '　引数：(In)sender As Object　　　：イベント発生元
    '　　　：(In)e As FormClosedEventArgs：ｲﾍﾞﾝﾄ引数
    '
    '　戻値：なし
    '
    '************************************************************
    Private Sub frmINP001_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    '************************************************************
    '　機能:FORM表示時
    '　引数:(In)sender As Object       :イベント発生元
    '      :(In)e As EventArgs        :イベント引数
    '　戻値:なし
    '************************************************************
    Private Sub frmINP001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Runs before the mode branch, so the group combo is filled in both modes.
            Call G_fncSetGroupCombo(Me.icoGroupNm, P_stcGroup)
            '明細項目セット
            If P_bytMode = MODE.UPDATE Then
                ' Update mode fills the tree only with items whose code equals the code of the
                ' detail being edited, joined into the filter after conversion by ToSql.
                Call G_fncSetItemList(Me.treItemList, " BMT022.ITEMS_CD = " & P_stcItemsDetail.strItemsCd.ToSql(), True, False)
                ' Clearing first means fields left from a previous use are reset before
                ' P_stcItemsDetail is written into them.
                Call P_fncClear()
                Call P_fncSetItemsDetail(P_stcItemsDetail)
                Call G_fncSetInputManConfig(Me.iedItemsCd, 2)

                ' The tree is locked so a different item cannot be picked while an existing detail
                ' is being updated.
                Me.treItemList.Enabled = False
                Me.btnClear.Text = "再表示"
                Me.btnOk.Text = "Ｏ　Ｋ"
                ' The redisplay button is shown only while the status is UN_START and stays hidden
                ' for every other status.
                Me.btnClear.Visible = P_intStatus = STATUS.UN_START

                ' In reference status both groups are passed to G_fncControlEnabled with 2 and OK
                ' is hidden, so no save can be started from this form.
                If P_intStatus = STATUS.REFERENCE Then
                    Call G_fncControlEnabled(Me.grpDetail, 2)
                    Call G_fncControlEnabled(Me.grpSub, 2)
                    Me.btnOk.Visible = False
                End If
            Else
                ' The excluded code is a run of nines as long as the code box allows, for example
                ' MaxLength 5 gives "99999".
                Call G_fncSetItemList(Me.treItemList, " BMT022.ITEMS_CD <> " & "9".PadLeft(Me.iedItemsCd.MaxLength, "9"c).ToSql(), True, True)
                Call P_fncClear()
                Call G_fncSetInputManConfig(Me.iedItemsCd, 1)
                Me.treItemList.Enabled = True
                Me.btnClear.Text = "クリア"
                Me.btnOk.Text = "追　加"
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    '************************************************************
    '　機能:検索ボタンの活性状態変更時
    '　引数:(In)sender As Object       :イベント発生元
    '      :(In)e As EventArgs        :イベント引数
    '　戻値::なし
    '　機能説明:未確定モードのボタン行制御
    '************************************************************
    Private Sub btnSrc_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGroupNm.EnabledChanged
        Try
            ' With late binding, Visible simply follows Enabled, so the group button disappears
            ' whenever it is disabled; only btnGroupNm is wired to this handler.
            sender.Visible = sender.Enabled
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub chkFlg_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTaxFlg.EnabledChanged, chkSalesCostFlg.EnabledChanged
        Try
            Select Case True
                Case sender.Equals(chkSalesCostFlg)
                    ' The label shows only for a disabled box that is checked, for example Enabled
                    ' False and Checked True shows it, while an enabled box hides it whatever its
                    ' state.
                    Me.lblSalesCostFlg.Visible = Not Me.chkSalesCostFlg.Enabled AndAlso Me.chkSalesCostFlg.Checked
                Case sender.Equals(chkTaxFlg)
                    Me.lblTaxFlg.Visible = Not Me.chkTaxFlg.Enabled AndAlso Me.chkTaxFlg.Checked
            End Select
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub


    '************************************************************
    '　機能：値の変更時
    '　引数：(In)sender As System.Object        ：イベント発生元
    '　　　：(In)e As System.EventArgs          ：イベント引数
    '　戻値：なし
    '************************************************************
    Private Sub iedItemsCd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iedItemsCd.TextChanged
        Try
            ' The name label is emptied on every edit; it is filled again only by AfterSelect from
            ' the node's ToolTipText.
            Me.lblItemsNm.Text = ""
            ' When AfterSelect writes a node's Tag into this box, the text equals the selected
            ' node's Tag and no search runs, which keeps selection and typing from re-triggering
            ' each other; an empty box also skips the search.
            If Me.iedItemsCd.Text <> "" AndAlso (treItemList.SelectedNode Is Nothing OrElse Me.iedItemsCd.Text <> treItemList.SelectedNode.Tag) Then
                '一覧の選択クリア
                Me.treItemList.SelectedNode = Nothing
                ' The selection is cleared just before the search, so a node that no longer
                ' matches the typed code does not stay selected.
                Call P_fncSearchNode(Me.treItemList.Nodes, Me.iedItemsCd.Text)
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub

    '************************************************************
    '　機能：ノードの選択時
    '　引数：(In)sender As System.Object        ：イベント発生元
    '　　　：(In)e As System.Windows.Forms.TreeViewEventArgs
    '　戻値：なし
    '************************************************************
    Private Sub treItemList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treItemList.AfterSelect
        Try
            ' Writing the code here raises TextChanged, whose guard sees the matching Tag and does
            ' nothing further.
            Me.iedItemsCd.Text = e.Node.Tag
            Me.lblItemsNm.Text = e.Node.ToolTipText

            ' Details are cleared for any node, but only level 2 nodes load a master, so picking a
            ' root or second-level node leaves the detail area empty.
            Call P_fncDetailClear()
            If e.Node.Level = 2 Then
                Call P_stcItemsMaster.GetMaster(Me.iedItemsCd.Text)
                Me.lblGroupNm.Visible = True
                Me.btnGroupNm.Visible = True
                Me.icoGroupNm.Visible = True
                Me.lblQuantityTitle.Text = P_stcItemsMaster.strQuantityTitle
                Me.lblQuantityTitle.Visible = True
                Me.inuQuantityValue.Visible = True
                ' A calc id of 0 configures the quantity box with 1; any other id uses 2.
                If P_stcItemsMaster.intCalcId = 0 Then
                    Call G_fncSetInputManConfig(Me.inuQuantityValue, 1)
                Else
                    Call G_fncSetInputManConfig(Me.inuQuantityValue, 2)
                End If
                Me.lblQuantityUnit.Text = P_stcItemsMaster.strQuantityUnit
                Me.lblQuantityUnit.Visible = True
                ' The same call is repeated for slots 1 to 5, each with its own title, label,
                ' text, number, combo and mask controls and its pair of id bytes from the master.
                Call P_fncDetailConfig(P_stcItemsMaster.strDetail1Title, Me.lblDetail1Title, _
                                        Me.iedDetail1Value, Me.inuDetail1Value, _
                                        Me.icoDetail1Value, Me.imaDetail1Value, _
                                        P_stcItemsMaster.bytDetail1Id1, P_stcItemsMaster.bytDetail1Id2)
                Call P_fncDetailConfig(P_stcItemsMaster.strDetail2Title, Me.lblDetail2Title, _
                                        Me.iedDetail2Value, Me.inuDetail2Value, _
                                        Me.icoDetail2Value, Me.imaDetail2Value, _
                                        P_stcItemsMaster.bytDetail2Id1, P_stcItemsMaster.bytDetail2Id2)
                Call P_fncDetailConfig(P_stcItemsMaster.strDetail3Title, Me.lblDetail3Title, _
                                        Me.iedDetail3Value, Me.inuDetail3Value, _
                                        Me.icoDetail3Value, Me.imaDetail3Value, _
                                        P_stcItemsMaster.bytDetail3Id1, P_stcItemsMaster.bytDetail3Id2)
                Call P_fncDetailConfig(P_stcItemsMaster.strDetail4Title, Me.lblDetail4Title, _
                                        Me.iedDetail4Value, Me.inuDetail4Value, _
                                        Me.icoDetail4Value, Me.imaDetail4Value, _
                                        P_stcItemsMaster.bytDetail4Id1, P_stcItemsMaster.bytDetail4Id2)
                Call P_fncDetailConfig(P_stcItemsMaster.strDetail5Title, Me.lblDetail5Title, _
                                        Me.iedDetail5Value, Me.inuDetail5Value, _
                                        Me.icoDetail5Value, Me.imaDetail5Value, _
                                        P_stcItemsMaster.bytDetail5Id1, P_stcItemsMaster.bytDetail5Id2)
                Me.lblUnitPrice.Visible = True
                Me.inuUnitPrice.Visible = True
                Call G_fncSetInputManConfig(Me.inuUnitPrice, 0)
                Me.lblUnitCost.Visible = True
                Me.inuUnitCost.Visible = True
                Me.lblSalesCostFlg.Visible = False
                Me.chkSalesCostFlg.Visible = True
                ' Sales cost always starts checked, while tax starts checked only when the
                ' master's bytTaxFlg is 0.
                Me.chkSalesCostFlg.Checked = True
                Me.lblTaxFlg.Visible = False
                Me.chkTaxFlg.Visible = True
                Me.chkTaxFlg.Checked = (P_stcItemsMaster.bytTaxFlg = 0)
                Me.lblDetailMemo.Visible = True
                Me.iedDetailMemo.Visible = True
                Dim ntfPrice As NumberFormat
                Dim ndfPrice As NumberDisplayFormat
                ' With decimals, the first argument is decimals plus 10, so 2 decimals gives
                ' G_fncGetFormatString(12, 2); with none it is 9 and 0.
                If P_stcItemsMaster.bytUnitPriceDec > 0 Then
                    ntfPrice = New NumberFormat(G_fncGetFormatString(P_stcItemsMaster.bytUnitPriceDec + 10, P_stcItemsMaster.bytUnitPriceDec), "", "", "-", "", "", "")
                    ndfPrice = New NumberDisplayFormat(G_fncGetFormatString(P_stcItemsMaster.bytUnitPriceDec + 10, P_stcItemsMaster.bytUnitPriceDec), "", "", "-", "", "", "")
                Else
                    ntfPrice = New NumberFormat(G_fncGetFormatString(9, P_stcItemsMaster.bytUnitPriceDec), "", "", "-", "", "", "")
                    ndfPrice = New NumberDisplayFormat(G_fncGetFormatString(9, P_stcItemsMaster.bytUnitPriceDec), "", "", "-", "", "", "")
                End If
                ' Unit price and unit cost share the same pair of format objects, so both use the
                ' item's price precision.
                Me.inuUnitPrice.Format = ntfPrice
                Me.inuUnitPrice.DisplayFormat = ndfPrice
                Me.inuUnitCost.Format = ntfPrice
                Me.inuUnitCost.DisplayFormat = ndfPrice
                ' The master's default price and cost are written only after both formats are
                ' assigned.
                Me.inuUnitPrice.SetValue(P_stcItemsMaster.dblDefPrice)
                Me.inuUnitCost.SetValue(P_stcItemsMaster.dblDefCost)

                ' Only combos made visible by the P_fncDetailConfig calls above are passed; hidden
                ' ones go as Nothing, so this call has to follow those calls.
                Call G_fncSetBMT023Combo( _
                    IIf(Me.icoDetail1Value.Visible, Me.icoDetail1Value, Nothing), P_stcItemsMaster.strDetail1Pcd, True, _
                    IIf(Me.icoDetail2Value.Visible, Me.icoDetail2Value, Nothing), P_stcItemsMaster.strDetail2Pcd, True, _
                    IIf(Me.icoDetail3Value.Visible, Me.icoDetail3Value, Nothing), P_stcItemsMaster.strDetail3Pcd, True, _
                    IIf(Me.icoDetail4Value.Visible, Me.icoDetail4Value, Nothing), P_stcItemsMaster.strDetail4Pcd, True, _
                    IIf(Me.icoDetail5Value.Visible, Me.icoDetail5Value, Nothing), P_stcItemsMaster.strDetail5Pcd, True)
                ntfPrice.Dispose()
                ndfPrice.Dispose()
                ' The change flag is cleared after all defaults are written, so it starts False
                ' for the newly loaded item.
                P_blnValueChange = False
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, 16, My.Application.Info.Title)
        End Try
    End Sub


#End Region

End Class
