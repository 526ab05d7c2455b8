' Declares an input form derived from frmBase, with its labels, edit box and five masked detail
' inputs, along with private state for mode, status, a detail sheet, group data and item records;
' the constructor initializes the form's components.
Option Strict Off
Option Explicit On

Imports TORVAVIK.Common
Imports TORVAVIK.Common.Connection
Imports TORVAVIK.Common.[Const]
Imports TORVAVIK.Common.Variable
Imports TORVAVIK.OleDb



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmINP001
    Inherits frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, not during finalization, and only
        ' if the container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's disposal runs in every case, after this form's own components are
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblQuantityUnit As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblItemsCd As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedItemsCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblItemsNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblTaxFlg As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblSalesCostFlg As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblGroupNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents imaDetail1Value As TORVAVIK.Win.Controls.MaskEx
    Friend WithEvents imaDetail5Value As TORVAVIK.Win.Controls.MaskEx
    Friend WithEvents imaDetail4Value As TORVAVIK.Win.Controls.MaskEx
    Friend WithEvents imaDetail3Value As TORVAVIK.Win.Controls.MaskEx
    Friend WithEvents imaDetail2Value As TORVAVIK.Win.Controls.MaskEx

#Region "変数定義"
    '***** インスタンス *****
    Private P_blnValueChange As Boolean = False                  'フォームの値が変わったかのフラグ
    '***** 共通対応 *****
    Private P_bytMode As MODE                                    'モード
    Private P_intStatus As STATUS                                'ステータス
    Private P_eshDetail As eshDetailSheet                        'ディテールシート
    ''' <summary>
    ''' The array is declared without bounds, so it stays Nothing until something sizes it.
    ''' </summary>
    Private P_stcGroup() As modBaseStructure.Group               'グループ情報構造体
    Private P_stcItemsDetail As modBaseStructure.ItemsDetail     '伝票明細情報構造体
    Private P_stcItemsMaster As modBaseStructure.ItemsMaster     '伝票情報構造体
#End Region

    ''' <summary>
    ''' The WithEvents control fields start as Nothing, so they must not be used before
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
