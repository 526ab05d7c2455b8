' Builds an estimate document from database rows and can append the pages of a separate stamp
' report. A caller passes an estimate key to G_fncRunDocument or G_fncGetDocument, which store it
' and call Run. ReportStart fills the header fields from one query and builds an in-memory Detail
' table of group headers, items, subtotals and blank padding rows. While it builds that table, it
' counts rows against a per-page capacity. PageStart compares that count with PageNumber to toggle
' the footer controls, and Detail_Format reuses the row counter to draw a heavy line under each
' page's final row.
Option Explicit On

Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility

Imports DataDynamics.ActiveReports

''' <summary>
''' Estimate report. The layout comes from the embedded PelreFen.rptREG011.rpx. Rows are counted
''' while the data is built so that the page count is known before printing, and the totals footer
''' shows only on the last page.
''' </summary>
Public Class rptREG011
	Inherits ActiveReport

#Region "クラス変数"
	' 定数
    Private Const P_DETAIL_MAX1 As Integer = 14
	''' <summary>
	''' Row capacity of every page after the first; page 1 uses P_DETAIL_MAX1 (14). ReportStart's
	''' page counting and padding and Detail_Format's heavy-line check all rely on these two
	''' figures, so a change to the detail layout height must be matched here.
	''' </summary>
	Private Const P_DETAIL_MAX2 As Integer = 24
	' モジュール変数
	Private P_intDetailMax As Integer = 0 ' 明細最大行
	''' <summary>
	''' Row position on the current page, held together with the capacity in P_intDetailMax.
	''' ReportStart uses it while building rows and then resets it to zero, so Detail_Format can
	''' reuse it as a per-page counter during printing.
	''' </summary>
	Private P_intDetailCnt As Integer = 0 ' 明細行
	''' <summary>
	''' Number of pages counted while the rows are built. It starts at 1 in ReportStart and rises on
	''' each overflow; PageStart treats equality with PageNumber as the final page.
	''' </summary>
	Private P_intPageCnt As Integer = 0 ' 改ページカウンタ
	''' <summary>
	''' Estimate key and mode flags. It must be stored before Run, because ReportStart reads strNo1
	''' and strNo2 for both queries, bytMode1 to choose the detail content and bytMode3 to choose
	''' the row order.
	''' </summary>
	Private P_stcNoStructure As NoStructure ' 伝票番号
	''' <summary>
	''' Set when ReportStart fails, so G_fncGetDocument reports failure instead of success.
	''' </summary>
	Private P_blnStartError As Boolean = False
#End Region

#Region "レポートコントロール"
    ''' <summary>
    ''' The section fields are filled from the loaded layout in InitializeReport. WithEvents is what
    ''' lets Detail_Format attach to the Format event of the Detail section.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    ''' <summary>
    ''' Every control field below is assigned by position in InitializeReport, not by name, so the
    ''' field names only describe the expected control.
    ''' </summary>
    Private lblEstTax As DataDynamics.ActiveReports.Label
    Private lblEstPriceSum As DataDynamics.ActiveReports.Label
    Private lblEstSumTitle As DataDynamics.ActiveReports.Label
    Private lblBrandNm As DataDynamics.ActiveReports.Label
    Private lblValidDt As DataDynamics.ActiveReports.Label
    Private lblCondMemo As DataDynamics.ActiveReports.Label
    Private lblDeliveryPlace As DataDynamics.ActiveReports.Label
    Private lblParReserveDt1Name As DataDynamics.ActiveReports.Label
    Private txtCustHonorific As DataDynamics.ActiveReports.TextBox
    Private txtBrandNm As DataDynamics.ActiveReports.TextBox
    Private txtCompanyNm As DataDynamics.ActiveReports.TextBox
    Private txtFormalNm As DataDynamics.ActiveReports.TextBox
    Private txtCustCharge As DataDynamics.ActiveReports.TextBox
    Private txtEndDt As DataDynamics.ActiveReports.TextBox
    Private txtDeliveryPlace As DataDynamics.ActiveReports.TextBox
    Private txtEstSum As DataDynamics.ActiveReports.TextBox
    Private txtCondMemo As DataDynamics.ActiveReports.TextBox
    Private txtValidDt As DataDynamics.ActiveReports.TextBox
    Private txtTelFax As DataDynamics.ActiveReports.TextBox
    Private Shape3 As DataDynamics.ActiveReports.Shape
    Private Line26 As DataDynamics.ActiveReports.Line
    Private Line27 As DataDynamics.ActiveReports.Line
    Private txtAddress1 As DataDynamics.ActiveReports.TextBox
    Private txtAddress2 As DataDynamics.ActiveReports.TextBox
    Private Line54 As DataDynamics.ActiveReports.Line
    Private txtEnterprise As DataDynamics.ActiveReports.TextBox
    Private linValidDt As DataDynamics.ActiveReports.Line
    Private txtSubtitle As DataDynamics.ActiveReports.TextBox
    Private Line4 As DataDynamics.ActiveReports.Line
    Private txtEstNo As DataDynamics.ActiveReports.TextBox
    Private txtEstDt As DataDynamics.ActiveReports.TextBox
    Private imgLogo As DataDynamics.ActiveReports.Picture
    Private Line53 As DataDynamics.ActiveReports.Line
    Private Line66 As DataDynamics.ActiveReports.Line
    Private Line62 As DataDynamics.ActiveReports.Line
    Private Line63 As DataDynamics.ActiveReports.Line
    Private Line64 As DataDynamics.ActiveReports.Line
    Private txtEstTax As DataDynamics.ActiveReports.TextBox
    Private txtEstPriceSum As DataDynamics.ActiveReports.TextBox
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Line2 As DataDynamics.ActiveReports.Line
    Private lblEstNo As DataDynamics.ActiveReports.Label
    Private lblEstDt As DataDynamics.ActiveReports.Label
    Private lblText1 As DataDynamics.ActiveReports.Label
    Private lblText2 As DataDynamics.ActiveReports.Label
    Private lblText3 As DataDynamics.ActiveReports.Label
    Private lblTitle As DataDynamics.ActiveReports.Label
    Private lblEstNoPage As DataDynamics.ActiveReports.Label
    Private txtEstNoPage As DataDynamics.ActiveReports.TextBox
    Private lblPage2 As DataDynamics.ActiveReports.Label
    Private lblPage3 As DataDynamics.ActiveReports.Label
    Private lblPage1 As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtAllPage As DataDynamics.ActiveReports.TextBox
    Private lblHeader5 As DataDynamics.ActiveReports.Label
    Private lblHeader4 As DataDynamics.ActiveReports.Label
    Private lblHeader3 As DataDynamics.ActiveReports.Label
    Private lblHeader2 As DataDynamics.ActiveReports.Label
    Private lblHeader1 As DataDynamics.ActiveReports.Label
    Private Line29 As DataDynamics.ActiveReports.Line
    Private Line30 As DataDynamics.ActiveReports.Line
    Private Line31 As DataDynamics.ActiveReports.Line
    Private Line56 As DataDynamics.ActiveReports.Line
    Private Line57 As DataDynamics.ActiveReports.Line
    Private Line59 As DataDynamics.ActiveReports.Line
    Private Line60 As DataDynamics.ActiveReports.Line
    Private Line58 As DataDynamics.ActiveReports.Line
    Private txtLine As DataDynamics.ActiveReports.TextBox
    Private txtPrice As DataDynamics.ActiveReports.TextBox
    Private txtSubTotal As DataDynamics.ActiveReports.TextBox
    Private txtGroupNm As DataDynamics.ActiveReports.TextBox
    Private txtItemsNm As DataDynamics.ActiveReports.TextBox
    Private txtQuantityValue As DataDynamics.ActiveReports.TextBox
    Private txtUnit As DataDynamics.ActiveReports.TextBox
    Private txtUnitPrice As DataDynamics.ActiveReports.TextBox
    Private Line33 As DataDynamics.ActiveReports.Line
    Private Line34 As DataDynamics.ActiveReports.Line
    Private Line35 As DataDynamics.ActiveReports.Line
    Private Line36 As DataDynamics.ActiveReports.Line
    Private txtDetail1Value As DataDynamics.ActiveReports.TextBox
    Private txtDetail1Title As DataDynamics.ActiveReports.TextBox
    Private Line32 As DataDynamics.ActiveReports.Line
    Private linBottom As DataDynamics.ActiveReports.Line
    Private Line37 As DataDynamics.ActiveReports.Line
    Private lblEstMemo As DataDynamics.ActiveReports.Label
    Private txtEstMemo As DataDynamics.ActiveReports.TextBox
    Private txtDiscount As DataDynamics.ActiveReports.TextBox
    Private lblDiscount As DataDynamics.ActiveReports.Label
    Private lblTax As DataDynamics.ActiveReports.Label
    Private txtTax As DataDynamics.ActiveReports.TextBox
    Private lblTotal As DataDynamics.ActiveReports.Label
    Private txtTotal As DataDynamics.ActiveReports.TextBox
    Private linPageFooter1 As DataDynamics.ActiveReports.Line
    Private linPageFooter4 As DataDynamics.ActiveReports.Line
    Private linPageFooter7 As DataDynamics.ActiveReports.Line
    Private linPageFooter5 As DataDynamics.ActiveReports.Line
    Private linPageFooter6 As DataDynamics.ActiveReports.Line
    Private linPageFooter2 As DataDynamics.ActiveReports.Line
    Private linPageFooter3 As DataDynamics.ActiveReports.Line
    Private linPageFooter9 As DataDynamics.ActiveReports.Line
    Private linPageFooter8 As DataDynamics.ActiveReports.Line
    Private linPageFooter10 As DataDynamics.ActiveReports.Line
    Private Line As DataDynamics.ActiveReports.Line
#End Region

#Region "コンストラクタ"
	''' <summary>
	''' Clears the section fields, then lets InitializeReport assign them from the layout before any
	''' event can fire.
	''' </summary>
	Public Sub New()
        ' 初期化
        ReportHeader = Nothing
        PageHeader = Nothing
        Detail = Nothing
        PageFooter = Nothing
        ReportFooter = Nothing

        ' AR任されたサブルーチン名を変えることが1xの時と違ってできる
        InitializeReport()
    End Sub
#End Region

#Region "ActiveReports レイアウト・デザイナで作成したレポートコントロールの定義"
	''' <summary>
	''' Loads the layout embedded as a resource, then binds each field to a section control by its
	''' index. The index order here therefore mirrors the control order saved in the layout. Adding,
	''' removing or reordering a control in the designer shifts the indexes, and then a DirectCast
	''' throws InvalidCastException or silently binds another control of the same type.
	''' </summary>
	Public Sub InitializeReport()
        ' スーパークラスのLoadLayoutは外して 自分のレイアウトファイルを読む
        ' ファイル名の記述は"名前空間.ファイル"という末尾に.rpxをつけた文字列が必要
        LoadLayout(Me.GetType, "PelreFen.rptREG011.rpx")

        ' These names must match the section names saved in the layout; every control lookup below
        ' goes through these fields.
        ReportHeader = DirectCast(Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
		PageHeader = DirectCast(Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
		Detail = DirectCast(Sections("Detail"), DataDynamics.ActiveReports.Detail)
		PageFooter = DirectCast(Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
		ReportFooter = DirectCast(Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)

        ' Report header controls, indexes 0 through 46. They hold the customer, the company, the
        ' estimate number and date, and the sum boxes that ReportStart fills.
        lblEstTax = DirectCast(ReportHeader.Controls(0), DataDynamics.ActiveReports.Label)
		lblEstPriceSum = DirectCast(ReportHeader.Controls(1), DataDynamics.ActiveReports.Label)
		lblEstSumTitle = DirectCast(ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
		lblBrandNm = DirectCast(ReportHeader.Controls(3), DataDynamics.ActiveReports.Label)
		lblValidDt = DirectCast(ReportHeader.Controls(4), DataDynamics.ActiveReports.Label)
		lblCondMemo = DirectCast(ReportHeader.Controls(5), DataDynamics.ActiveReports.Label)
		lblDeliveryPlace = DirectCast(ReportHeader.Controls(6), DataDynamics.ActiveReports.Label)
		lblParReserveDt1Name = DirectCast(ReportHeader.Controls(7), DataDynamics.ActiveReports.Label)
		txtCustHonorific = DirectCast(ReportHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
		txtBrandNm = DirectCast(ReportHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
		txtCompanyNm = DirectCast(ReportHeader.Controls(10), DataDynamics.ActiveReports.TextBox)
		txtFormalNm = DirectCast(ReportHeader.Controls(11), DataDynamics.ActiveReports.TextBox)
		txtCustCharge = DirectCast(ReportHeader.Controls(12), DataDynamics.ActiveReports.TextBox)
		txtEndDt = DirectCast(ReportHeader.Controls(13), DataDynamics.ActiveReports.TextBox)
        txtDeliveryPlace = DirectCast(ReportHeader.Controls(14), DataDynamics.ActiveReports.TextBox)
		txtEstSum = DirectCast(ReportHeader.Controls(15), DataDynamics.ActiveReports.TextBox)
		txtCondMemo = DirectCast(ReportHeader.Controls(16), DataDynamics.ActiveReports.TextBox)
		txtValidDt = DirectCast(ReportHeader.Controls(17), DataDynamics.ActiveReports.TextBox)
		txtTelFax = DirectCast(ReportHeader.Controls(18), DataDynamics.ActiveReports.TextBox)
		Shape3 = DirectCast(ReportHeader.Controls(19), DataDynamics.ActiveReports.Shape)
        Line26 = DirectCast(ReportHeader.Controls(20), DataDynamics.ActiveReports.Line)
        Line27 = DirectCast(ReportHeader.Controls(21), DataDynamics.ActiveReports.Line)
		txtAddress1 = DirectCast(ReportHeader.Controls(22), DataDynamics.ActiveReports.TextBox)
		txtAddress2 = DirectCast(ReportHeader.Controls(23), DataDynamics.ActiveReports.TextBox)
		Line54 = DirectCast(ReportHeader.Controls(24), DataDynamics.ActiveReports.Line)
		txtEnterprise = DirectCast(ReportHeader.Controls(25), DataDynamics.ActiveReports.TextBox)
        linValidDt = DirectCast(ReportHeader.Controls(26), DataDynamics.ActiveReports.Line)
        txtSubtitle = DirectCast(ReportHeader.Controls(27), DataDynamics.ActiveReports.TextBox)
		Line4 = DirectCast(ReportHeader.Controls(28), DataDynamics.ActiveReports.Line)
		txtEstNo = DirectCast(ReportHeader.Controls(29), DataDynamics.ActiveReports.TextBox)
		txtEstDt = DirectCast(ReportHeader.Controls(30), DataDynamics.ActiveReports.TextBox)
		imgLogo = DirectCast(ReportHeader.Controls(31), DataDynamics.ActiveReports.Picture)
		Line53 = DirectCast(ReportHeader.Controls(32), DataDynamics.ActiveReports.Line)
		Line66 = DirectCast(ReportHeader.Controls(33), DataDynamics.ActiveReports.Line)
		Line62 = DirectCast(ReportHeader.Controls(34), DataDynamics.ActiveReports.Line)
		Line63 = DirectCast(ReportHeader.Controls(35), DataDynamics.ActiveReports.Line)
		Line64 = DirectCast(ReportHeader.Controls(36), DataDynamics.ActiveReports.Line)
		txtEstTax = DirectCast(ReportHeader.Controls(37), DataDynamics.ActiveReports.TextBox)
		txtEstPriceSum = DirectCast(ReportHeader.Controls(38), DataDynamics.ActiveReports.TextBox)
		Line1 = DirectCast(ReportHeader.Controls(39), DataDynamics.ActiveReports.Line)
		Line2 = DirectCast(ReportHeader.Controls(40), DataDynamics.ActiveReports.Line)
		lblEstNo = DirectCast(ReportHeader.Controls(41), DataDynamics.ActiveReports.Label)
		lblEstDt = DirectCast(ReportHeader.Controls(42), DataDynamics.ActiveReports.Label)
		lblText1 = DirectCast(ReportHeader.Controls(43), DataDynamics.ActiveReports.Label)
		lblText2 = DirectCast(ReportHeader.Controls(44), DataDynamics.ActiveReports.Label)
		lblText3 = DirectCast(ReportHeader.Controls(45), DataDynamics.ActiveReports.Label)
		lblTitle = DirectCast(ReportHeader.Controls(46), DataDynamics.ActiveReports.Label)

		' Page header controls, indexes 0 through 19; PageStart toggles the estimate-number pair
		' per page.
		lblEstNoPage = DirectCast(PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
		txtEstNoPage = DirectCast(PageHeader.Controls(1), DataDynamics.ActiveReports.TextBox)
		lblPage2 = DirectCast(PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
		lblPage3 = DirectCast(PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        lblPage1 = DirectCast(PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        txtPage = DirectCast(PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        txtAllPage = DirectCast(PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        lblHeader5 = DirectCast(PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        lblHeader4 = DirectCast(PageHeader.Controls(8), DataDynamics.ActiveReports.Label)
        lblHeader3 = DirectCast(PageHeader.Controls(9), DataDynamics.ActiveReports.Label)
        lblHeader2 = DirectCast(PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        lblHeader1 = DirectCast(PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Line29 = DirectCast(PageHeader.Controls(12), DataDynamics.ActiveReports.Line)
        Line30 = DirectCast(PageHeader.Controls(13), DataDynamics.ActiveReports.Line)
        Line31 = DirectCast(PageHeader.Controls(14), DataDynamics.ActiveReports.Line)
        Line56 = DirectCast(PageHeader.Controls(15), DataDynamics.ActiveReports.Line)
        Line57 = DirectCast(PageHeader.Controls(16), DataDynamics.ActiveReports.Line)
        Line59 = DirectCast(PageHeader.Controls(17), DataDynamics.ActiveReports.Line)
        Line60 = DirectCast(PageHeader.Controls(18), DataDynamics.ActiveReports.Line)
        Line58 = DirectCast(PageHeader.Controls(19), DataDynamics.ActiveReports.Line)

        ' Detail controls, indexes 0 through 16. Detail_Format changes txtGroupNm and linBottom on
        ' every row based on txtLine.
        txtLine = DirectCast(Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
		txtPrice = DirectCast(Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
		txtSubTotal = DirectCast(Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
		txtGroupNm = DirectCast(Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
		txtItemsNm = DirectCast(Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        txtQuantityValue = DirectCast(Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        txtUnit = DirectCast(Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        txtUnitPrice = DirectCast(Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Line33 = DirectCast(Detail.Controls(8), DataDynamics.ActiveReports.Line)
        Line34 = DirectCast(Detail.Controls(9), DataDynamics.ActiveReports.Line)
        Line35 = DirectCast(Detail.Controls(10), DataDynamics.ActiveReports.Line)
        Line36 = DirectCast(Detail.Controls(11), DataDynamics.ActiveReports.Line)
        txtDetail1Value = DirectCast(Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        txtDetail1Title = DirectCast(Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Line32 = DirectCast(Detail.Controls(14), DataDynamics.ActiveReports.Line)
        linBottom = DirectCast(Detail.Controls(15), DataDynamics.ActiveReports.Line)
        Line37 = DirectCast(Detail.Controls(16), DataDynamics.ActiveReports.Line)

        ' Page footer controls, indexes 0 through 18. PageStart toggles the total, tax and
        ' discount boxes with their labels and lines, and ReportStart may move the discount and
        ' tax boxes down.
        lblEstMemo = DirectCast(PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
        txtEstMemo = DirectCast(PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        txtDiscount = DirectCast(PageFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        lblDiscount = DirectCast(PageFooter.Controls(3), DataDynamics.ActiveReports.Label)
        lblTax = DirectCast(PageFooter.Controls(4), DataDynamics.ActiveReports.Label)
        txtTax = DirectCast(PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        lblTotal = DirectCast(PageFooter.Controls(6), DataDynamics.ActiveReports.Label)
        txtTotal = DirectCast(PageFooter.Controls(7), DataDynamics.ActiveReports.TextBox)
        linPageFooter1 = DirectCast(PageFooter.Controls(8), DataDynamics.ActiveReports.Line)
        linPageFooter4 = DirectCast(PageFooter.Controls(9), DataDynamics.ActiveReports.Line)
        linPageFooter7 = DirectCast(PageFooter.Controls(10), DataDynamics.ActiveReports.Line)
        linPageFooter5 = DirectCast(PageFooter.Controls(11), DataDynamics.ActiveReports.Line)
        linPageFooter6 = DirectCast(PageFooter.Controls(12), DataDynamics.ActiveReports.Line)
        linPageFooter2 = DirectCast(PageFooter.Controls(13), DataDynamics.ActiveReports.Line)
        linPageFooter3 = DirectCast(PageFooter.Controls(14), DataDynamics.ActiveReports.Line)
        linPageFooter9 = DirectCast(PageFooter.Controls(15), DataDynamics.ActiveReports.Line)
        linPageFooter8 = DirectCast(PageFooter.Controls(16), DataDynamics.ActiveReports.Line)
        linPageFooter10 = DirectCast(PageFooter.Controls(17), DataDynamics.ActiveReports.Line)
        Line = DirectCast(PageFooter.Controls(18), DataDynamics.ActiveReports.Line)
    End Sub
#End Region

#Region "サブルーチン"
	' -------------------------------------------------------------------------------
	' レポート ページスタート
	' 機能     :合計欄・値引欄の表示を制御する
	' 返り値   :なし
	' 機能説明 :
	' 備考     :
	' -------------------------------------------------------------------------------
	Private Sub rptREG011_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
		' Runs at the start of each printed page and recomputes footer visibility from the page
		' number alone. The tax box, the labels and the footer lines are all set from txtTotal or
		' txtDiscount, so those two boxes decide the whole footer.
		Try
			' 単価・金額の表示制御
			If P_intPageCnt = Me.PageNumber Then
				txtTotal.Visible = True
				' A discount whose text is "0" stays hidden even on the last page, together with
				' its label and lines.
				txtDiscount.Visible = Not (txtDiscount.Text = "0")
			Else
				txtTotal.Visible = False
				txtDiscount.Visible = False
			End If

			txtTotal.Visible = txtTotal.Visible
			txtTax.Visible = txtTotal.Visible
			txtDiscount.Visible = txtDiscount.Visible

			' linPageFooter1 to linPageFooter6 follow the total, and linPageFooter7 to
			' linPageFooter10 follow the discount.
			lblTotal.Visible = txtTotal.Visible
			lblTax.Visible = txtTotal.Visible
			lblDiscount.Visible = txtDiscount.Visible
			linPageFooter1.Visible = txtTotal.Visible
			linPageFooter2.Visible = txtTotal.Visible
			linPageFooter3.Visible = txtTotal.Visible
            linPageFooter4.Visible = txtTotal.Visible
            linPageFooter5.Visible = txtTotal.Visible
            linPageFooter6.Visible = txtTotal.Visible

            linPageFooter7.Visible = txtDiscount.Visible
            linPageFooter8.Visible = txtDiscount.Visible
            linPageFooter9.Visible = txtDiscount.Visible
            linPageFooter10.Visible = txtDiscount.Visible

            ' The estimate number repeats in the page header only from page 2 on, because page 1
            ' already shows it in the report header.
            txtEstNoPage.Visible = (Me.PageNumber > 1)
            lblEstNoPage.Visible = (Me.PageNumber > 1)

        Catch ex As Exception
            ' The error is shown in a message box and caught here, so page rendering continues.
            Call G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf &
                    "内容：" & ex.Message,
                    MsgBoxStyle.Critical,
                    My.Application.Info.Title)
        End Try
    End Sub

    ' -------------------------------------------------------------------------------
    ' レポート スタート
    ' 機能     : 1.レポートヘッダーの背景を透過
    '            2.ページヘッダーの背景を透過
    '            3.明細セクションの背景を透過
    '            4.ページフッターの背景を透過
    '            5.レポートフッターの背景を透過
    '            6.データを取得する
    ' 返り値   :なし
    ' 機能説明 :
    ' 備考     :
    ' -------------------------------------------------------------------------------
    Private Sub rptREG011_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
		' Runs once when Run starts, before any section is formatted, and prepares everything the
		' layout shows: it clears transparent text boxes, fills the company and estimate header
		' fields, builds the Detail table with its page counting, and binds it as the data source.
		' The counters must be set before the rows are counted, and DataSource is assigned last.
		Try
			' Row buffer of 10 values, in the same order as the Detail table columns: GroupNm,
			' ItemsNm, Detail1Title, Detail1Value, QuantityValue, Unit, UnitPrice, Price,
			' SubTotal, Line. It is re-dimensioned before each new row so no value carries over.
			' After the header query it holds the one-line summary used when bytMode1 is not 0.
			Dim strNo(9) As String ' データ
            Dim objReportHeaderControls As ControlCollection
            Dim objReportHeaderControlsItem As Object

            Dim objPageHeaderControls As ControlCollection
            Dim objPageHeaderControlsItem As Object

            Dim objDetailControls As ControlCollection
            Dim objDetailControlsItem As Object

            Dim objPageFooterControls As ControlCollection
            Dim objPageFooterControlsItem As Object

            Dim objReportFooterControls As ControlCollection
            Dim objReportFooterControlsItem As Object

            ' コントロールのコレクションを取得します。
            ' 透過する場合は""をインプットに置き換える処理を行います。
            objReportHeaderControls = Sections("ReportHeader").Controls
            Call G_fncSystemPropertyReport(objReportHeaderControls)

            ' The page-header caption copies the report header's caption, so both show the same
            ' text.
            lblEstNoPage.Text = lblEstNo.Text

			' カウンタ変数を初期化
			P_intPageCnt = 1
			' The counters start at page 1 with the first-page capacity of 14. Any later overflow
			' switches P_intDetailMax to 24 for good.
			P_intDetailCnt = 0
			P_intDetailMax = P_DETAIL_MAX1
            ' In every section, each TextBox with a transparent background has its design-time
            ' text cleared. Only values assigned below or bound from the data source then appear
            ' in those boxes.
            For Each objReportHeaderControlsItem In Sections("ReportHeader").Controls
                If TypeOf objReportHeaderControlsItem Is DataDynamics.ActiveReports.TextBox Then
                    If CType(objReportHeaderControlsItem.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objReportHeaderControlsItem.Text = ""
                    End If
                End If
            Next

            objPageHeaderControls = Sections("PageHeader").Controls
            For Each objPageHeaderControlsItem In objPageHeaderControls
                If TypeOf objPageHeaderControlsItem Is DataDynamics.ActiveReports.TextBox Then
                    If CType(objPageHeaderControlsItem.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objPageHeaderControlsItem.Text = ""
                    End If
                End If
            Next

            objDetailControls = Sections("Detail").Controls
            For Each objDetailControlsItem In objDetailControls
                If TypeOf objDetailControlsItem Is DataDynamics.ActiveReports.TextBox Then
                    If CType(objDetailControlsItem.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objDetailControlsItem.Text = ""
                    End If
                End If
            Next

            objPageFooterControls = Sections("PageFooter").Controls
            For Each objPageFooterControlsItem In objPageFooterControls
                If TypeOf objPageFooterControlsItem Is DataDynamics.ActiveReports.TextBox Then
                    If CType(objPageFooterControlsItem.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objPageFooterControlsItem.Text = ""
                    End If
                End If
            Next

            ' The report footer gets the same treatment as the other sections.
            objReportFooterControls = Sections("ReportFooter").Controls
            For Each objReportFooterControlsItem In objReportFooterControls
                If TypeOf objReportFooterControlsItem Is DataDynamics.ActiveReports.TextBox Then
                    If CType(objReportFooterControlsItem.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                        objReportFooterControlsItem.Text = ""
                    End If
                End If
            Next


            ' 会社情報を取得
            Dim stcCompanyMaster As New CompanyMaster("")
			' Company details come from CompanyMaster, not from the estimate. The address and
			' phone lines below are trimmed, so a missing ZIP or TEL leaves no leading space; for
			' example, an empty TEL with a FAX number gives "FAX" followed by that number.
			txtCompanyNm.Text = stcCompanyMaster.strCompanyNm
			txtEnterprise.Text = stcCompanyMaster.strEnterprise

            ' 住所の構成
            txtAddress1.Text = Trim(IIf(stcCompanyMaster.strZipCd = "", "", "〒" & stcCompanyMaster.strZipCd) & " " &
                         stcCompanyMaster.strAddress1)
            ' 住所2行目
            txtAddress2.Text = stcCompanyMaster.strAddress2 &
                         stcCompanyMaster.strAddress3

            ' 電話ファクスの構成
            txtTelFax.Text = Trim(IIf(stcCompanyMaster.strTel = "", "", "TEL " & stcCompanyMaster.strTel) &
                        IIf(stcCompanyMaster.strFax = "", "", " FAX " & stcCompanyMaster.strFax))

            ' 会社ロゴを取得
            imgLogo.Image = G_fncGetImageFile(stcCompanyMaster.strLogoFilePath)

            ' Header query: one BDT011 row joined to its BDT012 row. The left join to BMT003 keeps
            ' the estimate even when no customer row matches.
            Dim strSQL As New System.Text.StringBuilder
            strSQL.Append(" SELECT BDT011.FORMAL_NM1        AS BDT011_FORMAL_NM1 ")
            strSQL.Append("       ,BDT011.FORMAL_NM2        AS BDT011_FORMAL_NM2 ")
            strSQL.Append("       ,BDT011.FORMAL_NM3        AS BDT011_FORMAL_NM3 ")
            strSQL.Append("       ,BDT011.CUST_CHARGE       AS BDT011_CUST_CHARGE ")
            strSQL.Append("       ,BDT011.CUST_HONORIFIC    AS BDT011_CUST_HONORIFIC ")
            strSQL.Append("       ,BDT011.BRAND_NM          AS BDT011_BRAND_NM ")
            strSQL.Append("       ,BDT011.RESERVE_DT1       AS BDT011_RESERVE_DT1 ")
            strSQL.Append("       ,BDT012.EST_DT ")
            strSQL.Append("       ,BDT012.SUBTITLE ")
            strSQL.Append("       ,BDT012.DELIVERY_PLACE ")
            strSQL.Append("       ,BDT012.COND_MEMO ")
            strSQL.Append("       ,BDT012.VALID_DT ")
            strSQL.Append("       ,BDT012.DISCOUNT ")
            strSQL.Append("       ,BDT012.EST_SUM ")
            strSQL.Append("       ,BDT012.EST_MEMO ")
            strSQL.Append("       ,BMT003.ZIP_CD ")
            strSQL.Append("       ,BMT003.ADDRESS1 ")
            strSQL.Append("       ,BMT003.ADDRESS2 ")
            strSQL.Append("       ,BMT003.ADDRESS3 ")
            strSQL.Append("       ,BMT003.TEL ")
            strSQL.Append("       ,BMT003.FAX ")
            strSQL.Append(" FROM   (BDT011 ")
            strSQL.Append("         INNER JOIN BDT012 ")
            strSQL.Append("             ON (BDT011.EST_NO1 = BDT012.EST_NO1)) ")
            strSQL.Append("         LEFT OUTER JOIN BMT003 ")
            strSQL.Append("             ON (BMT003.CUST_CD = BDT011.CUST_CD) ")
            ' Both key parts filter BDT012, while BDT011 is joined only on EST_NO1.
            strSQL.Append(" WHERE  BDT012.EST_NO1 = ").Append(UtilString.ToSql(P_stcNoStructure.strNo1))
            strSQL.Append(" AND    BDT012.EST_NO2 = ").Append(UtilString.ToSql(P_stcNoStructure.strNo2))

            ' Only the first row is read. If none matches, a message is shown and the header
            ' fields keep their cleared text. ReportStart still goes on to build the detail rows,
            ' and the report still runs.
            Using routDataReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSQL.ToString)
				If routDataReader.Read Then
					' Tax is fetched by key outside the query. It fills both tax boxes and is
					' added to EST_SUM for the grand total.
					Dim lngEstTax As Long = G_fncGetEstTax(P_stcNoStructure.strNo1, P_stcNoStructure.strNo2)
					' The estimate number prints as strNo1 and strNo2 joined by a hyphen; the page
					' header shows the same string.
					txtEstNo.Text = (P_stcNoStructure.strNo1 & "-" & P_stcNoStructure.strNo2)
					txtEstNoPage.Text = txtEstNo.Text
					txtEstDt.Text = UtilDate.ToString(routDataReader("EST_DT"), "yyyy年MM月dd日")
                    txtFormalNm.Text = routDataReader("BDT011_FORMAL_NM1") &
                                       IIf(IsDBNull(routDataReader("BDT011_FORMAL_NM2")), "", vbCrLf & routDataReader("BDT011_FORMAL_NM2")) &
                                       IIf(IsDBNull(routDataReader("BDT011_FORMAL_NM3")), "", vbCrLf & routDataReader("BDT011_FORMAL_NM3"))
                    ' Appending an empty string turns a DBNull column into empty text; this idiom
                    ' repeats for each optional text column.
                    txtCustHonorific.Text = routDataReader("BDT011_CUST_HONORIFIC") & ""
					' A value X gives "御担当 X 様", and DBNull gives empty text.
					txtCustCharge.Text = IIf(IsDBNull(routDataReader("BDT011_CUST_CHARGE")), "", "御担当 " & routDataReader("BDT011_CUST_CHARGE") & " 様")
                    txtBrandNm.Text = routDataReader("BDT011_BRAND_NM") & ""
                    txtSubtitle.Text = routDataReader("SUBTITLE") & ""
                    txtEndDt.Text = UtilDate.ToString(routDataReader("BDT011_RESERVE_DT1"), "yyyy年MM月dd日")
                    txtDeliveryPlace.Text = routDataReader("DELIVERY_PLACE") & ""
                    txtCondMemo.Text = routDataReader("COND_MEMO") & ""
                    txtValidDt.Text = UtilDate.ToString(routDataReader("VALID_DT"), "yyyy年MM月dd日")
					' Worked example: EST_SUM 100000 with tax 10000 puts 110000 in txtEstSum,
					' 10000 in txtEstTax and txtTax, and 100000 in txtEstPriceSum.
					txtEstSum.Value = UtilNumber.ToLong(routDataReader("EST_SUM")) + lngEstTax
					txtEstTax.Value = lngEstTax
					txtEstPriceSum.Value = UtilNumber.ToLong(routDataReader("EST_SUM"))
					txtEstMemo.Text = routDataReader("EST_MEMO") & ""
					' PageStart and the footer shift below both test this box's text against "0".
					txtDiscount.Value = UtilNumber.ToLong(routDataReader("DISCOUNT"))
					txtTax.Value = lngEstTax
                    ' 合計の計算
                    ReDim strNo(9)
                    ' Summary row, added only when bytMode1 is not 0. The brand name is the item,
                    ' the quantity is 1 and the unit is 式. Unit price and price are both EST_SUM
                    ' plus DISCOUNT; for example, 95000 and 5000 give 100000. Line "2" formats it
                    ' as an item row.
                    strNo(0) = ""
                    strNo(1) = routDataReader("BDT011_BRAND_NM") & ""
                    strNo(2) = ""
                    strNo(3) = ""
                    strNo(4) = "1"
                    strNo(5) = "式" ' 単位
                    strNo(6) = (UtilNumber.ToLong(routDataReader("EST_SUM")) + UtilNumber.ToLong(routDataReader("DISCOUNT"))).ToString
                    strNo(7) = strNo(6)
                    strNo(8) = "" ' 小計の初期
                    strNo(9) = "2"

                Else
                    Call G_fncMsgBox("該当データが存在しません。", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
			End Using
            ' Without a logo image the company name text shows instead, so exactly one of the two
            ' is visible.
            If imgLogo.Image Is Nothing Then
                imgLogo.Visible = False
                txtCompanyNm.Visible = True
            Else
                imgLogo.Visible = True
                txtCompanyNm.Visible = False
            End If

            ' レポート出力データセットを作成
            Dim objDataSet As New DataSet
            ' Rows.Add fills columns by position from strNo, so this column order must match the
            ' buffer indexes.
            objDataSet.Tables.Add("Detail")
            objDataSet.Tables("Detail").Columns.Add("GroupNm")
            objDataSet.Tables("Detail").Columns.Add("ItemsNm")
            objDataSet.Tables("Detail").Columns.Add("Detail1Title")
            objDataSet.Tables("Detail").Columns.Add("Detail1Value")
            objDataSet.Tables("Detail").Columns.Add("QuantityValue")
            objDataSet.Tables("Detail").Columns.Add("Unit")
            objDataSet.Tables("Detail").Columns.Add("UnitPrice")
            objDataSet.Tables("Detail").Columns.Add("Price")
            objDataSet.Tables("Detail").Columns.Add("SubTotal")
            objDataSet.Tables("Detail").Columns.Add("Line")

            ' 見積データの取得 --------------------------------------------------
            Dim intGroupNo As Integer
            ' Running PRICE sum of the item rows since the last group change. It is reset each
            ' time a subtotal row is emitted.
            Dim lngSubTotal As Long = 0
            ' When bytMode1 is 0, every BDT013 line is listed under group headers with subtotals.
            ' Any other value prints only the summary row built from the header query.
            If (P_stcNoStructure.bytMode1 = 0) Then
                strSQL = New System.Text.StringBuilder
                strSQL.Append(" SELECT BDT013.DETAIL1_VALUE ")
                strSQL.Append("       ,BDT013.QUANTITY_VALUE ")
                strSQL.Append("       ,BDT013.UNIT ")
                strSQL.Append("       ,BDT013.UNIT_PRICE ")
                strSQL.Append("       ,BDT013.PRICE ")
                strSQL.Append("       ,BDT013.GROUP_NO ")
                strSQL.Append("       ,BDT014.GROUP_NM ")
                strSQL.Append("       ,BMT022.ITEMS_NM          AS BMT022_ITEMS_NM ")
                strSQL.Append("       ,BMT022.DETAIL1_TITLE     AS BMT022_DETAIL1_TITLE ")
                strSQL.Append(" FROM   (BDT013 ")
                strSQL.Append("         LEFT OUTER JOIN BDT014 ")
                strSQL.Append("             ON (BDT014.EST_NO1     = BDT013.EST_NO1 ")
                strSQL.Append("             AND BDT014.EST_NO2     = BDT013.EST_NO2 ")
                strSQL.Append("             AND BDT014.GROUP_NO    = BDT013.GROUP_NO)) ")
                strSQL.Append("         LEFT OUTER JOIN BMT022 ")
                strSQL.Append("             ON (BMT022.ITEMS_CD    = BDT013.ITEMS_CD) ")
                strSQL.Append(" WHERE  BDT013.EST_NO1  = ").Append(UtilString.ToSql(P_stcNoStructure.strNo1))
                strSQL.Append(" AND    BDT013.EST_NO2  = ").Append(UtilString.ToSql(P_stcNoStructure.strNo2))
                strSQL.Append(" ORDER  BY ")
                ' With bytMode3 = 1 the rows sort by group first, so each group forms one run.
                ' Otherwise they sort by item first, so one GROUP_NO can recur in several separate
                ' runs, and each run gets its own header and subtotal row.
                If P_stcNoStructure.bytMode3 = 1 Then
                    strSQL.Append("    BDT013.GROUP_NO ")
                    strSQL.Append("   ,BDT013.ITEMS_CD ")
                    strSQL.Append("   ,BDT013.DETAIL1_VALUE ")
                    strSQL.Append("   ,BDT013.DETAIL_NO ")
                Else
                    strSQL.Append("    BDT013.ITEMS_CD ")
                    strSQL.Append("   ,BDT013.DETAIL1_VALUE ")
                    strSQL.Append("   ,BDT013.GROUP_NO ")
                    strSQL.Append("   ,BDT013.DETAIL_NO ")
                End If
                Using routDataReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSQL.ToString)
                    ' -1 stands for no group yet, so the first group change emits a header without
                    ' a preceding subtotal.
                    intGroupNo = -1
                    P_intDetailCnt = 0

                    Do While routDataReader.Read
                        ' A change of GROUP_NO closes the previous run with a subtotal row and
                        ' opens a new run with a header row.
                        If intGroupNo <> UtilNumber.ToInt(routDataReader("GROUP_NO")) Then
                            If intGroupNo <> -1 Then
                                ' The subtotal row takes a slot. If the page is already full, the
                                ' subtotal becomes row 1 of a new page and the page count rises.
                                P_intDetailCnt = P_intDetailCnt + 1
                                If P_intDetailCnt > P_intDetailMax Then
                                    P_intDetailMax = P_DETAIL_MAX2
                                    P_intPageCnt = P_intPageCnt + 1
                                    P_intDetailCnt = 1
                                End If
                                ReDim strNo(9)
                                strNo(1) = "小計"
                                ' Subtotal row: "小計" in the item column, the run's PRICE sum in
                                ' SubTotal, and Line "3", which Detail_Format draws without a
                                ' bottom line.
                                strNo(8) = lngSubTotal.ToString ' 小計の初期
                                strNo(9) = "3" ' レコード判定用
                                lngSubTotal = 0
                                objDataSet.Tables("Detail").Rows.Add(strNo)
                            End If

                            ' Header rows use a stricter test than item rows: landing exactly on
                            ' the last slot also pushes the header to the next page.
                            P_intDetailCnt = P_intDetailCnt + 1
                            If P_intDetailCnt >= P_intDetailMax Then
                                ' When the header would take the page's last slot, a blank row
                                ' fills that slot instead, so the header starts the next page
                                ' above its items. For example, with 13 rows used on page 1, the
                                ' header brings the count to 14, a blank row becomes row 14, the
                                ' page count rises, and the header prints as row 1 of page 2.
                                If P_intDetailCnt = P_intDetailMax Then
                                    ReDim strNo(9)
                                    objDataSet.Tables("Detail").Rows.Add(strNo)
                                End If
                                P_intDetailMax = P_DETAIL_MAX2
                                P_intPageCnt = P_intPageCnt + 1
                                P_intDetailCnt = 1
                            End If

                            ReDim strNo(9)
                            ' An empty or null GROUP_NM gives an empty header cell; otherwise the
                            ' name is wrapped in 【 】. Line "1" marks the row as a header for
                            ' Detail_Format.
                            strNo(0) = IIf(routDataReader("GROUP_NM") & "" <> "", "【" & routDataReader("GROUP_NM") & "】", "")
                            strNo(9) = "1"
                            objDataSet.Tables("Detail").Rows.Add(strNo)
                        End If

                        ' Item rows may use the last slot; only an overflow, a count above the
                        ' maximum, moves an item to the next page.
                        P_intDetailCnt = P_intDetailCnt + 1
                        If P_intDetailCnt > P_intDetailMax Then
                            P_intDetailMax = P_DETAIL_MAX2
                            P_intPageCnt = P_intPageCnt + 1
                            P_intDetailCnt = 1
                        End If

                        ReDim strNo(9)
                        strNo(0) = ""
                        strNo(1) = routDataReader("BMT022_ITEMS_NM") & ""

                        strNo(2) = routDataReader("BMT022_DETAIL1_TITLE") & ""
                        strNo(3) = routDataReader("DETAIL1_VALUE") & ""
                        strNo(4) = routDataReader("QUANTITY_VALUE") & ""

                        strNo(5) = routDataReader("UNIT") & ""
                        strNo(6) = routDataReader("UNIT_PRICE") & ""
                        strNo(7) = routDataReader("PRICE") & ""
                        strNo(8) = ""        '小計
                        strNo(9) = "2"
                        ' Only item rows add to the running subtotal; header, subtotal and blank
                        ' rows add nothing.
                        lngSubTotal = lngSubTotal + UtilNumber.ToLong(routDataReader("PRICE"))
                        objDataSet.Tables("Detail").Rows.Add(strNo)

                        ' The group is recorded after the row is added, so the next record is
                        ' compared against this one.
                        intGroupNo = UtilNumber.ToInt(routDataReader("GROUP_NO"))
                    Loop

                    ' The closing subtotal is added even when the query returns no rows. That case
                    ' gives one subtotal row of 0, and the count becomes 1.
                    P_intDetailCnt = P_intDetailCnt + 1
                    If P_intDetailCnt > P_intDetailMax Then
                        P_intDetailMax = P_DETAIL_MAX2
                        P_intPageCnt = P_intPageCnt + 1
                        P_intDetailCnt = 1
                    End If

                    ReDim strNo(9)
                    strNo(1) = "小計"
                    strNo(8) = lngSubTotal.ToString ' 小計の初期
                    strNo(9) = "3" ' レコード判定用
                    lngSubTotal = 0
                    objDataSet.Tables("Detail").Rows.Add(strNo)
                End Using
            Else
                ' Summary mode puts one row on page 1. If the header query found nothing, strNo is
                ' still the empty array from its declaration, so a blank row is added.
                P_intDetailCnt = 1
                objDataSet.Tables("Detail").Rows.Add(strNo)
            End If

            ' 見積データの取得 --------------------------------------------------

            ' 20090619追(フォームが改ページされないように空行を追加)
            ReDim strNo(9)
            ' Fills the last page with blank rows until the count reaches the capacity, so every
            ' page carries a full grid. For example, 5 rows on page 1 get 9 blank rows to reach
            ' 14. Detail_Format's heavy line then falls on each page's final row, and the page
            ' count stays as predicted.
            Do While P_intDetailCnt < P_intDetailMax
                P_intDetailCnt = P_intDetailCnt + 1
                objDataSet.Tables("Detail").Rows.Add(strNo)
            Loop

            ' 値引きがあればコントロールの位置をシフト
            If txtDiscount.Text <> "0" Then
                ' A non-zero discount moves the discount box and label to 0.625 cm, and the tax
                ' box and label to 1.25 cm, from the footer top. The values are converted to the
                ' report's inch units.
                txtDiscount.Top = CmToInch(0.625)
                lblDiscount.Top = CmToInch(0.625)
                txtTax.Top = CmToInch(1.25)
                lblTax.Top = CmToInch(1.25)
            End If

            ' データソース設定
            Me.DataSource = objDataSet.Tables("Detail")

            ' Resets the counter so Detail_Format counts from zero during printing. Without this
            ' reset, the build count would shift the heavy page line.
            P_intDetailCnt = 0

            ' データセットクラス破棄
            objDataSet.Dispose()

        Catch ex As Exception
            ' Records the failure for G_fncGetDocument, because the exception is caught here and
            ' never reaches Run's caller.
            P_blnStartError = True
            Call G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf &
                    "内容：" & ex.Message,
                    MsgBoxStyle.Critical,
                    My.Application.Info.Title)
        End Try
    End Sub

    ' -------------------------------------------------------------------------------
    ' 明細セクション　フォーマット
    ' 機能     : 1.ページの最終行に太線を表示する
    '            2.行の種類に応じて罫線と背景色を設定する
    ' 返り値   :なし
    ' 機能説明 :
    ' 備考     :
    ' -------------------------------------------------------------------------------
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Runs once per Detail row as it is laid out and counts the rows on the current page. At
        ' row 14 on page 1, or row 24 on later pages, it draws a heavy black line and resets the
        ' count, since ReportStart arranged exactly that many rows per page. Other rows get a thin
        ' black line for group headers, a thin gray line for items, and no line for subtotal or
        ' blank rows.
        Try
            ' This count continues from the zero set at the end of ReportStart.
            P_intDetailCnt = P_intDetailCnt + 1
            '1ページ目 最大14行 2ページ目 最大24行
            If (P_intDetailCnt = P_DETAIL_MAX1 AndAlso Me.PageNumber = 1) OrElse (P_intDetailCnt = P_DETAIL_MAX2 AndAlso Me.PageNumber > 1) Then
                ' ページの最後の行を表示
                linBottom.Visible = True
                linBottom.LineWeight = 3
                linBottom.LineColor = System.Drawing.Color.Black
                P_intDetailCnt = 0
            Else
                ' The values matched are the row kinds that ReportStart stores in the Line column:
                ' 1 for a header, 2 for an item, 3 for a subtotal, and empty for padding.
                Select Case txtLine.Text
                    Case "1"
                        linBottom.Visible = True
                        linBottom.LineWeight = 1
                        linBottom.LineColor = System.Drawing.Color.Black
                    Case "2"
                        linBottom.Visible = True
                        linBottom.LineWeight = 1
                        linBottom.LineColor = System.Drawing.Color.Gray
                    Case Else
                        linBottom.Visible = False
                End Select
            End If

            ' Only header rows get the gray fill. Every other row is set back to transparent,
            ' because the same control is reused for every row.
            If txtLine.Text = "1" Then
                'グループ名の行を灰色にする
                txtGroupNm.BackColor = System.Drawing.Color.FromArgb(235, 235, 235)
            Else
                txtGroupNm.BackColor = System.Drawing.Color.Transparent
            End If
        Catch ex As Exception
            Call G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf &
                    "内容：" & ex.Message,
                    MsgBoxStyle.Critical,
                    My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "CL独自"
    ' -------------------------------------------------------------------------------
    ' 見積書　実行
    ' 機能     : 1.見積書を作成します。
    ' 　　　     2.必要な場合は印紙のレポートを追加します。
    ' 返り値   : True  - 成功
    ' 　　　   : False - 失敗
    ' 機能説明 :
    ' 備考     :
    ' -------------------------------------------------------------------------------
    Public Function G_fncRunDocument(ByRef stcNoStructure As NoStructure, ByRef strPrinterName As String, ByRef strReportTitle As String) As Boolean
        ' Renders a new rptREG011 through G_fncGetDocument and copies its pages into this
        ' instance's Document. When bytMode2 is 1, it then appends the stamp report's pages. This
        ' instance is never Run itself. The result is True unless an exception escapes, even when
        ' the inner document fails and adds no pages.
        Try
            G_fncRunDocument = False

            P_stcNoStructure = stcNoStructure

            ' プリンタ名設定
            Me.Document.Printer.PrinterName = strPrinterName
            ' ドキュメント名設定
            Me.Document.Printer.DocumentName = strReportTitle

            ' 文書作成
            Using objReport As New rptREG011()
                ' Pages are copied only when the inner report reports success; the inner instance
                ' is disposed once its pages have been copied.
                If objReport.G_fncGetDocument(stcNoStructure, strPrinterName, strReportTitle) Then
                    ' ページ追加
                    Me.Document.Pages.AddRange(objReport.Document.Pages)
                End If
            End Using

            ' 印紙が必要な場合は印紙のレポートを作成する
            If stcNoStructure.bytMode2 = 1 Then
                ' The stamp report is built by its own G_fncRunDocument, and its pages follow the
                ' estimate pages.
                Using objReport As New rptREG011_01
                    If objReport.G_fncRunDocument(stcNoStructure, strPrinterName, strReportTitle) Then
                        ' ページ追加
                        Me.Document.Pages.AddRange(objReport.Document.Pages)
                    End If
                End Using
            End If

            G_fncRunDocument = True

        Catch ex As Exception
            Call G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf &
                    "内容：" & ex.Message,
                    MsgBoxStyle.Critical,
                    My.Application.Info.Title)
            G_fncRunDocument = False
        End Try
    End Function

    ' -------------------------------------------------------------------------------
    ' 見積書　作成
    ' 機能     : 1.見積書データを取得します。
    ' 　　　     2.見積書を作成します。
    ' 返り値   : True  - 成功
    ' 　　　   : False - 失敗
    ' 機能説明 :
    ' 備考     :
    ' -------------------------------------------------------------------------------
    Public Function G_fncGetDocument(ByRef stcNoStructure As NoStructure, ByRef strPrinterName As String, ByRef strReportTitle As String) As Boolean
        ' Stores the key, sets the printer and the document name, and then calls Run. Run fires
        ' ReportStart and then PageStart and Detail_Format for the pages. The result is True only
        ' when ReportStart recorded no error.
        Try
            G_fncGetDocument = False

            P_stcNoStructure = stcNoStructure

            ' プリンタ名設定
            Me.Document.Printer.PrinterName = strPrinterName
            ' ドキュメント名設定
            Me.Document.Printer.DocumentName = strReportTitle

            ' 帳票の表示処理
            P_blnStartError = False
            ' The error flag was cleared just before this call, so a failure from an earlier run
            ' on the same instance is not reported again.
            Run()

            G_fncGetDocument = Not P_blnStartError

        Catch ex As Exception
            Call G_fncMsgBox(My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf &
                    "内容：" & ex.Message,
                    MsgBoxStyle.Critical,
                    My.Application.Info.Title)
            G_fncGetDocument = False
        End Try
    End Function
#End Region
End Class
