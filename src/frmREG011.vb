' Partial declaration of the frmREG011 form, derived from frmBase: it declares the form's input,
' label and button controls, a title format, a processing mode that starts as MODE.INSERT, and
' working arrays and strings. The constructor calls InitializeComponent, and Dispose releases the
' component container before handing disposal to the base form.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Resources
Imports System.ComponentModel
Imports System.Windows.Forms

Imports TORVAVIK.OleDb
Imports TORVAVIK.Common
Imports TORVAVIK.Win.Forms
Imports TORVAVIK.Win.Controls

Imports PelreFen.modBaseStructure
Imports PelreFen.modDataSet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmREG011
    Inherits frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose (disposing True) and only if it
        ' was created; when disposing is False, only the base call below runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs on every path, after this form's own container has been released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, methods with Handles clauses attach to
    ''' whichever control the field currently holds, and assigning a new control to a field moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents icoKindDivision As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents icoDeliveryPlace As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents btnEstNo As System.Windows.Forms.Button
    Friend WithEvents grpTabBasic As System.Windows.Forms.GroupBox
    Friend WithEvents lblEstMemo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedEstMemo As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents lblMemo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents iedMemo As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents iedStaffCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents icoCondMemo As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents lblCondMemo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents icoSubtitle As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents lblStaffNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblSubtitle As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnStaffCd As System.Windows.Forms.Button
    Friend WithEvents lblStaffCd As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblDeliveryPlace As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblEstNo As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblValidDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents idaValidDt As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents lblEstDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents idaEstDt As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents lblUpdtDtTitle As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblUpdtUserNmTitle As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblUpdtDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblUpdtUserNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents icoKind As TORVAVIK.Win.Controls.ComboEx
    ''' <summary>
    ''' These two DateEx fields are separate controls, each with its own event bindings.
    ''' </summary>
    Friend WithEvents idaParReserveDt1Time As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents idaParReserveDt1 As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents lblParReserveDt1Name As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnDetailCopyAdd As System.Windows.Forms.Button
    Friend WithEvents btnCustHonorific As System.Windows.Forms.Button
    Friend WithEvents btnSubtitle As System.Windows.Forms.Button
    Friend WithEvents btnCondMemo As System.Windows.Forms.Button
    Friend WithEvents btnDeliveryPlace As System.Windows.Forms.Button
    Friend WithEvents btnSalesCostRate As System.Windows.Forms.Button

#Region " 定数定義"

    'タイトル
    Private Const P_TITLE As String = "見積書作成 - {0}" '{0}には処理区分'
#End Region

#Region " メンバー定数"

    ''' <summary>
    ''' The array is Nothing until something assigns it, so code must check for that before indexing
    ''' or reading its bounds.
    ''' </summary>
    Private P_stcGroup() As Group                       'グループセット用

    ''' <summary>
    ''' The mode starts as MODE.INSERT, so a newly constructed form is in that mode until it is
    ''' changed; per its comment, P_TITLE's {0} placeholder takes the processing category.
    ''' </summary>
    Private P_bytMode As MODE = MODE.INSERT             '処理区分

    ''' <summary>
    ''' Like P_stcGroup, this temporary ItemsDetail array stays Nothing until it is first assigned.
    ''' </summary>
    Private P_stcSelItemsDetail() As ItemsDetail        '物品詳細格納エリア（一時保管用）

    ''' <summary>
    ''' Both strings are Nothing until they are first assigned.
    ''' </summary>
    Private P_strFormalNm2 As String
    Private P_strFormalNm3 As String

#End Region

#Region " コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
#End Region

End Class
