' Builds and prints a paginated estimate report with ActiveReports, loading the layout from the
' resource named in InitializeReport and binding its section controls to fields by position.
' ReportStart reads the heading row from BDT012 and the item lines from BDT013, then expands each
' item into one to six rows grouped by GROUP_NO, with a 小計 row closing each group. It pads the
' rows so every page holds exactly P_DETAIL_MAX rows and counts the pages into P_intPageCnt as it
' goes. PageStart compares that count with the current page number so the totals footer shows only
' on the last page, and Detail_Format reuses P_intDetailCnt to find each page's last row.
' G_fncRunDocument must store the estimate key before calling Run, because ReportStart's queries
' read it.
Imports TORVAVIK.Common.Utility

Public Class rptREG011_01
    Inherits DataDynamics.ActiveReports.ActiveReport

    '*********************************************************************************
    '　処理名　：帳票クラス
    '
    '　機能　：帳票の属性、イベントを定義する
    '
    '　備考　：
    '
    '*********************************************************************************

#Region "定数宣言"

    ''' <summary>
    ''' Rows per page, counting blank padding rows. ReportStart's page breaks and Detail_Format's
    ''' heavy bottom rule both depend on it, so it must match the number of detail rows the layout
    ''' fits on one page.
    ''' </summary>
    Private Const P_DETAIL_MAX As Integer = 46                          '最大明細数に合わせて変更

#End Region

#Region "メンバ変数定義"

    ''' <summary>
    ''' Has two uses. During ReportStart it is the row position on the page being planned, from 1 to
    ''' P_DETAIL_MAX. It is then reset to 0, and during rendering Detail_Format uses it to count the
    ''' rows printed on the current page.
    ''' </summary>
    Private P_intDetailCnt As Integer           '明細
    ''' <summary>
    ''' Set by ReportStart to the total number of pages its row planning produces, starting at 1.
    ''' PageStart treats the page whose number equals it as the last page.
    ''' </summary>
    Private P_intPageCnt As Integer             'ページ数
    Private P_stcNoStructure As NoStructure     '帳票情報
    ''' <summary>
    ''' Cleared by G_fncRunDocument before each Run, so a failure from an earlier run does not carry
    ''' over to its result.
    ''' </summary>
    Private P_blnStartError As Boolean          'Set when ReportStart fails

    ''' <summary>
    ''' WithEvents is needed on Detail because Detail_Format is attached with Handles Detail.Format.
    ''' All three section fields are assigned in InitializeReport.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    Private txtEstNo As DataDynamics.ActiveReports.TextBox
    Private txtEstDt As DataDynamics.ActiveReports.TextBox
    Private lblEstNo As DataDynamics.ActiveReports.Label
    Private lblEstDt As DataDynamics.ActiveReports.Label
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
    Private lblTitle As DataDynamics.ActiveReports.Label
    Private txtItemsNm As DataDynamics.ActiveReports.TextBox
    Private txtSubTotal As DataDynamics.ActiveReports.TextBox
    Private txtUnitPrice As DataDynamics.ActiveReports.TextBox
    Private txtPrice As DataDynamics.ActiveReports.TextBox
    Private txtUnit As DataDynamics.ActiveReports.TextBox
    Private txtQuantityValue As DataDynamics.ActiveReports.TextBox
    Private txtDetail1Value As DataDynamics.ActiveReports.TextBox
    Private txtDetail1Title As DataDynamics.ActiveReports.TextBox
    Private txtLine As DataDynamics.ActiveReports.TextBox
    Private Line33 As DataDynamics.ActiveReports.Line
    Private Line34 As DataDynamics.ActiveReports.Line
    Private Line35 As DataDynamics.ActiveReports.Line
    Private Line36 As DataDynamics.ActiveReports.Line
    Private Line32 As DataDynamics.ActiveReports.Line
    Private linBottom As DataDynamics.ActiveReports.Line
    Private Line37 As DataDynamics.ActiveReports.Line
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
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The counters set here are overwritten in ReportStart. The section fields are cleared and
        ' then filled from the loaded layout by InitializeReport.
        MyBase.New()

        '初期設定
        P_intDetailCnt = 0                          'ページをまたがった時に明細をカウント
        P_intPageCnt = 0

        PageHeader = Nothing
        Detail = Nothing
        PageFooter = Nothing

        'レイアウトファイル読込
        Call InitializeReport()
    End Sub

    ''' <summary>
    ''' レイアウトファイルの読込
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitializeReport()
        ' Loads the layout from the named resource, resolved against this class's type. Every
        ' control lookup below assumes the sections and control order of that layout.
        Me.LoadLayout(Me.GetType, "PelreFen.rptREG011_01.rpx")

        'セクションヘッダーを取得
        PageHeader = DirectCast(Me.Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)

        'セクションディテールを取得
        Detail = DirectCast(Me.Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)

        PageFooter = DirectCast(Me.Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)

        '各コントロールを取得
        With PageHeader
            ' Each control is taken by its index in the section's Controls collection, not by
            ' name. If the layout's control order changes, DirectCast throws when the type
            ' differs, or it silently binds the wrong control of the same type.
            txtEstNo = DirectCast(.Controls(0), DataDynamics.ActiveReports.TextBox)
            txtEstDt = DirectCast(.Controls(1), DataDynamics.ActiveReports.TextBox)

            lblEstNo = DirectCast(.Controls(2), DataDynamics.ActiveReports.Label)
            lblEstDt = DirectCast(.Controls(3), DataDynamics.ActiveReports.Label)

            lblPage2 = DirectCast(.Controls(4), DataDynamics.ActiveReports.Label)
            lblPage3 = DirectCast(.Controls(5), DataDynamics.ActiveReports.Label)
            lblPage1 = DirectCast(.Controls(6), DataDynamics.ActiveReports.Label)

            txtPage = DirectCast(.Controls(7), DataDynamics.ActiveReports.TextBox)
            txtAllPage = DirectCast(.Controls(8), DataDynamics.ActiveReports.TextBox)

            lblHeader5 = DirectCast(.Controls(9), DataDynamics.ActiveReports.Label)
            lblHeader4 = DirectCast(.Controls(10), DataDynamics.ActiveReports.Label)
            lblHeader3 = DirectCast(.Controls(11), DataDynamics.ActiveReports.Label)
            lblHeader2 = DirectCast(.Controls(12), DataDynamics.ActiveReports.Label)
            lblHeader1 = DirectCast(.Controls(13), DataDynamics.ActiveReports.Label)

            Line29 = DirectCast(.Controls(14), DataDynamics.ActiveReports.Line)
            Line30 = DirectCast(.Controls(15), DataDynamics.ActiveReports.Line)
            Line31 = DirectCast(.Controls(16), DataDynamics.ActiveReports.Line)
            Line56 = DirectCast(.Controls(17), DataDynamics.ActiveReports.Line)
            Line57 = DirectCast(.Controls(18), DataDynamics.ActiveReports.Line)
            Line59 = DirectCast(.Controls(19), DataDynamics.ActiveReports.Line)
            Line60 = DirectCast(.Controls(20), DataDynamics.ActiveReports.Line)
            Line58 = DirectCast(.Controls(21), DataDynamics.ActiveReports.Line)

            lblTitle = DirectCast(.Controls(22), DataDynamics.ActiveReports.Label)
        End With

        With Detail
            ' txtLine receives the row-kind marker that ReportStart writes into the Line column.
            ' Detail_Format reads it to pick each row's bottom rule, and linBottom is the rule it
            ' changes.
            txtItemsNm = DirectCast(.Controls(0), DataDynamics.ActiveReports.TextBox)
            txtSubTotal = DirectCast(.Controls(1), DataDynamics.ActiveReports.TextBox)

            txtUnitPrice = DirectCast(.Controls(2), DataDynamics.ActiveReports.TextBox)
            txtPrice = DirectCast(.Controls(3), DataDynamics.ActiveReports.TextBox)

            txtUnit = DirectCast(.Controls(4), DataDynamics.ActiveReports.TextBox)
            txtQuantityValue = DirectCast(.Controls(5), DataDynamics.ActiveReports.TextBox)
            txtDetail1Value = DirectCast(.Controls(6), DataDynamics.ActiveReports.TextBox)
            txtDetail1Title = DirectCast(.Controls(7), DataDynamics.ActiveReports.TextBox)
            txtLine = DirectCast(.Controls(8), DataDynamics.ActiveReports.TextBox)

            Line33 = DirectCast(.Controls(9), DataDynamics.ActiveReports.Line)
            Line34 = DirectCast(.Controls(10), DataDynamics.ActiveReports.Line)
            Line35 = DirectCast(.Controls(11), DataDynamics.ActiveReports.Line)
            Line36 = DirectCast(.Controls(12), DataDynamics.ActiveReports.Line)
            Line32 = DirectCast(.Controls(13), DataDynamics.ActiveReports.Line)

            linBottom = DirectCast(.Controls(14), DataDynamics.ActiveReports.Line)
            Line37 = DirectCast(.Controls(15), DataDynamics.ActiveReports.Line)
        End With

        With PageFooter
            ' Footer totals. txtDiscount and txtTax get values in ReportStart, and PageStart sets
            ' the visibility of all these controls on every page.
            txtDiscount = DirectCast(.Controls(0), DataDynamics.ActiveReports.TextBox)
            lblDiscount = DirectCast(.Controls(1), DataDynamics.ActiveReports.Label)

            lblTax = DirectCast(.Controls(2), DataDynamics.ActiveReports.Label)
            txtTax = DirectCast(.Controls(3), DataDynamics.ActiveReports.TextBox)

            lblTotal = DirectCast(.Controls(4), DataDynamics.ActiveReports.Label)
            txtTotal = DirectCast(.Controls(5), DataDynamics.ActiveReports.TextBox)

            linPageFooter1 = DirectCast(.Controls(6), DataDynamics.ActiveReports.Line)
            linPageFooter4 = DirectCast(.Controls(7), DataDynamics.ActiveReports.Line)
            linPageFooter7 = DirectCast(.Controls(8), DataDynamics.ActiveReports.Line)
            linPageFooter5 = DirectCast(.Controls(9), DataDynamics.ActiveReports.Line)
            linPageFooter6 = DirectCast(.Controls(10), DataDynamics.ActiveReports.Line)
            linPageFooter2 = DirectCast(.Controls(11), DataDynamics.ActiveReports.Line)
            linPageFooter3 = DirectCast(.Controls(12), DataDynamics.ActiveReports.Line)
            linPageFooter9 = DirectCast(.Controls(13), DataDynamics.ActiveReports.Line)
            linPageFooter8 = DirectCast(.Controls(14), DataDynamics.ActiveReports.Line)
            linPageFooter10 = DirectCast(.Controls(15), DataDynamics.ActiveReports.Line)
        End With
    End Sub

    ''' <summary>
    ''' ページが始まる前に発生するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rptREG011_01_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PageStart
        Const THIS_METHOD_NAME As String = "rptREG011_01_PageStart"

        ' PageStart runs for each page after ReportStart has finished, so P_intPageCnt already
        ' holds the final page count. Example: with 3 planned pages, pages 1 and 2 hide the totals
        ' and page 3 shows them.
        Try
            '最終ページの場合
            If P_intPageCnt = Me.PageNumber Then
                'メインコントロールを表示する
                txtTotal.Visible = True
                ' The discount shows only when its formatted text is not "0", so a zero discount
                ' leaves the last page with just the total and tax.
                txtDiscount.Visible = (txtDiscount.Text <> "0")
            Else
                'メインコントロールを表示しない
                txtTotal.Visible = False
                txtDiscount.Visible = False
            End If

            '付帯コントロールを表示する（フッター）
            txtTotal.Visible = txtTotal.Visible
            ' The tax box, every label and the first six footer lines follow the total's
            ' visibility. The discount label and the last four lines follow the discount's
            ' visibility.
            txtTax.Visible = txtTotal.Visible
            txtDiscount.Visible = txtDiscount.Visible

            lblTotal.Visible = txtTotal.Visible
            lblTax.Visible = txtTotal.Visible
            lblDiscount.Visible = txtDiscount.Visible

            linPageFooter1.Visible = txtTotal.Visible
            linPageFooter2.Visible = txtTotal.Visible
            linPageFooter3.Visible = txtTotal.Visible
            linPageFooter4.Visible = txtTotal.Visible
            linPageFooter5.Visible = txtTotal.Visible
            linPageFooter6.Visible = txtTotal.Visible

            ' These four lines frame the discount box, so they are hidden together with it
            ' whenever the discount is zero or the page is not the last.
            linPageFooter7.Visible = txtDiscount.Visible
            linPageFooter8.Visible = txtDiscount.Visible
            linPageFooter9.Visible = txtDiscount.Visible
            linPageFooter10.Visible = txtDiscount.Visible
        Catch ex As Exception
            ' The error is shown here and not rethrown, so rendering goes on with whatever
            ' visibility was set before the failure.
            Dim strMsg As String = My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' レポートが始まる前に発生するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rptREG011_01_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Const THIS_METHOD_NAME As String = "rptREG011_01_ReportStart"

        ' Builds the whole detail table in memory before rendering starts. Blank rows, group
        ' headers, item rows, detail rows and subtotals are laid out while P_intDetailCnt tracks
        ' the position on the page, so the page count is known before the first page prints.
        Try

            Dim intCnt As Integer
            Dim strMsg As String
            Dim intStyle As Integer
            Dim strTitle As String
            Dim intPriceCol As Integer
            Dim intGroupNo As Integer
            Dim intGSubTotal As Long

            Dim drwDetail() As String
            Dim dtsDetail As DataSet
            Dim strSql As System.Text.StringBuilder
            Dim ctlItem As Object   'コントロール
            Dim ctlPageFooter As Object
            Dim ctlPageHeader As Object

            ' drwDetail has nine elements, one for each Detail column, in the order they are added
            ' below: 0 ItemsNm, 1 Detail1Title, 2 Detail1Value, 3 QuantityValue, 4 Unit, 5
            ' UnitPrice, 6 Price, 7 SubTotal, 8 Line. A freshly ReDim'd array holds only Nothing,
            ' so it adds a blank row.
            ReDim drwDetail(8)

            'プロパティ設定
            G_fncSystemPropertyReport(Sections("PageHeader").Controls)

            '初期処理
            P_intPageCnt = 1            '起動時に１ページ目を表示
            ' Page counting starts at 1 because the first page exists even before any row is
            ' planned.
            P_intDetailCnt = 0

            '■透明なテキストボックスをクリアする
            For Each ctlPageHeader In Me.Sections("PageHeader").Controls
                ' Only text boxes with a transparent background are cleared, which removes their
                ' design-time text. Boxes with any other background keep their layout text. The
                ' loop variables are Object, so Text and BackColor are resolved by late binding.
                If TypeOf ctlPageHeader Is DataDynamics.ActiveReports.TextBox AndAlso CType(ctlPageHeader.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                    ctlPageHeader.Text = ""
                End If
            Next

            '■透明なテキストボックスをクリアする
            For Each ctlItem In Me.Sections("Detail").Controls
                If TypeOf ctlItem Is DataDynamics.ActiveReports.TextBox AndAlso CType(ctlItem.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                    ctlItem.Text = ""
                End If
            Next

            '■透明なテキストボックスをクリアする
            For Each ctlPageFooter In Me.Sections("PageFooter").Controls
                If TypeOf ctlPageFooter Is DataDynamics.ActiveReports.TextBox AndAlso CType(ctlPageFooter.BackColor, System.Drawing.Color) = System.Drawing.Color.Transparent Then
                    ctlPageFooter.Text = ""
                End If
            Next

            '■SQL文に変数を設定する
            strSql = New System.Text.StringBuilder

            '頭書き部
            With strSql
                ' Heading query for one estimate, keyed by EST_NO1 and EST_NO2 from the structure
                ' stored by G_fncRunDocument.
                .Append(" SELECT BDT012.EST_DT ")

                .Append("       ,BDT012.DISCOUNT ")
                .Append("       ,BDT012.EST_SUM ")

                .Append(" FROM   BDT012 ")

                ' Each key value is turned into SQL text by UtilString.ToSql and appended straight
                ' into the statement.
                .Append(" WHERE  BDT012.EST_NO1 = ").Append(UtilString.ToSql(P_stcNoStructure.strNo1))
                .Append(" AND    BDT012.EST_NO2 = ").Append(UtilString.ToSql(P_stcNoStructure.strNo2))

            End With

            '■データの取得
            Using dtrReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)
                ' Only the first returned row is read. The estimate number is shown as strNo1 and
                ' strNo2 joined by a hyphen, so "A01" and "3" give "A01-3".
                If dtrReader.Read = True Then
                    '項目のセット
                    txtEstNo.Text = P_stcNoStructure.strNo1 & "-" & P_stcNoStructure.strNo2
                    ' The date is formatted as year, month and day with the Japanese unit
                    ' characters, for example 2桁 month and day padded to two digits.
                    txtEstDt.Text = UtilDate.ToString(dtrReader.Item("EST_DT"), "yyyy年MM月dd日")
                    txtDiscount.Value = UtilNumber.ToLong(dtrReader.Item("DISCOUNT"))
                    ' The tax is taken from G_fncGetEstTax with the same key, not from this
                    ' query's columns.
                    txtTax.Value = G_fncGetEstTax(P_stcNoStructure.strNo1, P_stcNoStructure.strNo2)

                Else
                    ' When no heading row is found, a message is shown and the method goes on, so
                    ' the detail query below still runs and the discount and tax boxes keep their
                    ' cleared values.
                    strMsg = "該当データが存在しません。"
                    intStyle = MsgBoxStyle.Information
                    strTitle = My.Application.Info.Title

                    G_fncMsgBox(strMsg, intStyle, strTitle)
                End If
            End Using

            '明細データテーブルの作成
            dtsDetail = New DataSet

            ' The column names and their order define the drwDetail indexes used below, and the
            ' layout's Detail controls take their values from these columns.
            dtsDetail.Tables.Add("Detail")
            dtsDetail.Tables("Detail").Columns.Add("ItemsNm")
            dtsDetail.Tables("Detail").Columns.Add("Detail1Title")
            dtsDetail.Tables("Detail").Columns.Add("Detail1Value")
            dtsDetail.Tables("Detail").Columns.Add("QuantityValue")
            dtsDetail.Tables("Detail").Columns.Add("Unit")
            dtsDetail.Tables("Detail").Columns.Add("UnitPrice")
            dtsDetail.Tables("Detail").Columns.Add("Price")
            dtsDetail.Tables("Detail").Columns.Add("SubTotal")
            dtsDetail.Tables("Detail").Columns.Add("Line")

            '■SQL文に変数を設定する
            strSql = New System.Text.StringBuilder

            With strSql
                ' One row per item line, with its group name from BDT014 and its item name and up
                ' to five detail titles from BMT022. Both joins are LEFT OUTER, so a line with no
                ' matching group or item still appears, with those fields empty.
                .Append(" SELECT BDT013.DETAIL1_VALUE ")
                .Append("       ,BDT013.DETAIL2_VALUE ")
                .Append("       ,BDT013.DETAIL3_VALUE ")
                .Append("       ,BDT013.DETAIL4_VALUE ")
                .Append("       ,BDT013.DETAIL5_VALUE ")
                .Append("       ,BDT013.QUANTITY_VALUE ")
                .Append("       ,BDT013.UNIT ")
                .Append("       ,BDT013.UNIT_PRICE ")
                .Append("       ,BDT013.PRICE ")
                .Append("       ,BDT013.GROUP_NO ")
                .Append("       ,BDT014.GROUP_NM ")
                .Append("       ,BMT022.ITEMS_NM          AS BMT022_ITEMS_NM ")
                .Append("       ,BMT022.DETAIL1_TITLE     AS BMT022_DETAIL1_TITLE ")
                .Append("       ,BMT022.DETAIL2_TITLE     AS BMT022_DETAIL2_TITLE ")
                .Append("       ,BMT022.DETAIL3_TITLE     AS BMT022_DETAIL3_TITLE ")
                .Append("       ,BMT022.DETAIL4_TITLE     AS BMT022_DETAIL4_TITLE ")
                .Append("       ,BMT022.DETAIL5_TITLE     AS BMT022_DETAIL5_TITLE ")

                .Append(" FROM   (BDT013 ")
                .Append("         LEFT OUTER JOIN BDT014 ")
                .Append("             ON (BDT014.EST_NO1     = BDT013.EST_NO1 ")
                .Append("             AND BDT014.EST_NO2     = BDT013.EST_NO2 ")
                .Append("             AND BDT014.GROUP_NO    = BDT013.GROUP_NO)) ")

                .Append("         LEFT OUTER JOIN BMT022 ")
                .Append("             ON (BMT022.ITEMS_CD    = BDT013.ITEMS_CD) ")

                .Append(" WHERE  BDT013.EST_NO1  = ").Append(UtilString.ToSql(P_stcNoStructure.strNo1))
                .Append(" AND    BDT013.EST_NO2  = ").Append(UtilString.ToSql(P_stcNoStructure.strNo2))

                .Append(" ORDER  BY ")

                ' With bytMode3 = 1, rows are sorted by GROUP_NO first, so each group forms one
                ' run with a single header and subtotal. Otherwise ITEMS_CD leads, so GROUP_NO can
                ' change back and forth between rows, and each change starts a new header and
                ' subtotal block.
                If P_stcNoStructure.bytMode3 = 1 Then
                    .Append("    BDT013.GROUP_NO ")
                    .Append("   ,BDT013.ITEMS_CD ")
                    .Append("   ,BDT013.DETAIL1_VALUE ")
                    .Append("   ,BDT013.DETAIL2_VALUE ")
                    .Append("   ,BDT013.DETAIL3_VALUE ")
                    .Append("   ,BDT013.DETAIL4_VALUE ")
                    .Append("   ,BDT013.DETAIL5_VALUE ")
                    .Append("   ,BDT013.DETAIL_NO ")

                Else
                    .Append("    BDT013.ITEMS_CD ")
                    .Append("   ,BDT013.DETAIL1_VALUE ")
                    .Append("   ,BDT013.GROUP_NO ")

                    .Append("   ,BDT013.DETAIL2_VALUE ")
                    .Append("   ,BDT013.DETAIL3_VALUE ")
                    .Append("   ,BDT013.DETAIL4_VALUE ")
                    .Append("   ,BDT013.DETAIL5_VALUE ")
                    .Append("   ,BDT013.DETAIL_NO ")

                End If

            End With

            '■データの取得
            Using dtrReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)
                With dtrReader
                    ' -1 marks that no group has been seen yet, so the first row opens a header
                    ' without emitting a subtotal before it.
                    intGroupNo = -1
                    P_intDetailCnt = 0

                    ' Each reader row may add a subtotal for the previous group, a header for a
                    ' new group, padding, one item row and 0 to 5 detail rows. P_intDetailCnt is
                    ' advanced for every row added.
                    Do Until .Read = False
                        'グループが変わった場合
                        If intGroupNo <> UtilNumber.ToInt(.Item("GROUP_NO")) Then
                            '最初のグループでなければ前グループの小計を出力
                            If intGroupNo <> -1 Then
                                '行カウントを加算
                                P_intDetailCnt += 1

                                '改ページすべきか
                                If P_intDetailCnt > P_DETAIL_MAX Then
                                    ' A subtotal that would fall on row 47 moves to row 1 of the
                                    ' next page. No padding is needed because the previous page is
                                    ' already full.
                                    P_intPageCnt += 1
                                    P_intDetailCnt = 1
                                End If

                                ReDim drwDetail(8)
                                ' Subtotal row, with marker "3". Only the name and SubTotal
                                ' columns are filled, and the running sum is reset for the next
                                ' group.
                                drwDetail(0) = "小計"           '商品名

                                drwDetail(7) = intGSubTotal.ToString '商品価格小計

                                drwDetail(8) = "3"               '区切り状態

                                '小計リセット
                                intGSubTotal = 0

                                'データ行を追加
                                dtsDetail.Tables("Detail").Rows.Add(drwDetail)

                            End If

                            '行カウントを加算
                            P_intDetailCnt += 1

                            'グループヘッダがページ最終行に来る場合は空行を追加して改ページ
                            If P_intDetailCnt >= P_DETAIL_MAX Then
                                ' A header must not be the last row on a page. When it would land
                                ' on row 46, one blank row fills that slot. When it would land on
                                ' row 47 (after a subtotal on row 46), no blank is needed. Either
                                ' way the header becomes row 1 of a new page.
                                If P_intDetailCnt = P_DETAIL_MAX Then
                                    ReDim drwDetail(8)

                                    dtsDetail.Tables("Detail").Rows.Add(drwDetail)
                                End If

                                P_intPageCnt += 1
                                P_intDetailCnt = 1
                            End If

                            'グループヘッダ行を追加
                            ReDim drwDetail(8)
                            ' The group name is wrapped in 【】. An empty name still produces a
                            ' header row with marker "1", just with no text.
                            drwDetail(0) = IIf((.Item("GROUP_NM") & "") <> "", "【" & .Item("GROUP_NM") & "】", "")      'グループタイトル
                            drwDetail(8) = "1"                                          'グループ

                            dtsDetail.Tables("Detail").Rows.Add(drwDetail)

                        End If

                        '明細を作成する行数
                        Select Case True
                            ' The highest-numbered detail pair whose title and value are both
                            ' non-empty sets the row count, including the item row. Example:
                            ' DETAIL3 filled and DETAIL4/5 empty gives 4, meaning the item row
                            ' plus detail rows 1 to 3, printed even if a lower pair is empty.
                            Case (.Item("BMT022_DETAIL5_TITLE") & "") <> "" AndAlso (.Item("DETAIL5_VALUE") & "") <> ""
                                intPriceCol = 6

                            Case (.Item("BMT022_DETAIL4_TITLE") & "") <> "" AndAlso (.Item("DETAIL4_VALUE") & "") <> ""
                                intPriceCol = 5

                            Case (.Item("BMT022_DETAIL3_TITLE") & "") <> "" AndAlso (.Item("DETAIL3_VALUE") & "") <> ""
                                intPriceCol = 4

                            Case (.Item("BMT022_DETAIL2_TITLE") & "") <> "" AndAlso (.Item("DETAIL2_VALUE") & "") <> ""
                                intPriceCol = 3

                            Case (.Item("BMT022_DETAIL1_TITLE") & "") <> "" AndAlso (.Item("DETAIL1_VALUE") & "") <> ""
                                intPriceCol = 2

                            Case Else
                                intPriceCol = 1

                        End Select

                        '改ページすべきか
                        If P_intDetailCnt + intPriceCol > P_DETAIL_MAX Then
                            ' An item block is never split across pages. Example: with the count
                            ' at 44 and a block of 4 rows (44+4 = 48 > 46), blank rows 45 and 46
                            ' are added, the page count goes up, and the count becomes 4 on the
                            ' new page.
                            ReDim drwDetail(8)

                            'ページ最終行まで空行を追加
                            Do While P_intDetailCnt < P_DETAIL_MAX
                                P_intDetailCnt += 1

                                dtsDetail.Tables("Detail").Rows.Add(drwDetail)

                            Loop

                            P_intPageCnt += 1
                            ' The count is set to the block size before the rows are added, so it
                            ' already points past the block's last row.
                            P_intDetailCnt = intPriceCol
                        Else
                            P_intDetailCnt = P_intDetailCnt + intPriceCol
                        End If

                        '商品行
                        If intPriceCol >= 1 Then
                            ReDim drwDetail(8)
                            ' Item row: name, quantity, unit, unit price and price. When the item
                            ' has no detail rows, this row itself carries marker "2" so the gray
                            ' separator appears under it.
                            drwDetail(0) = .Item("BMT022_ITEMS_NM") & ""

                            drwDetail(3) = .Item("QUANTITY_VALUE") & ""
                            drwDetail(4) = .Item("UNIT") & ""
                            drwDetail(5) = .Item("UNIT_PRICE") & ""
                            drwDetail(6) = .Item("PRICE") & ""

                            If intPriceCol = 1 Then
                                drwDetail(8) = "2"

                            End If

                            dtsDetail.Tables("Detail").Rows.Add(drwDetail)

                        End If

                        '明細項目行（名称・値）
                        For intCnt = 1 To intPriceCol - 1

                            ReDim drwDetail(8)
                            ' Detail rows take their title from BMT022 and their value from BDT013
                            ' by number. The last one gets marker "2", which closes the item's
                            ' block with a separator. After the block, the item's PRICE is added
                            ' to the group subtotal.
                            drwDetail(1) = .Item("BMT022_DETAIL" & intCnt.ToString & "_TITLE") & ""
                            drwDetail(2) = .Item("DETAIL" & intCnt.ToString & "_VALUE") & ""

                            If intCnt = intPriceCol - 1 Then
                                drwDetail(8) = "2"
                            End If

                            dtsDetail.Tables("Detail").Rows.Add(drwDetail)

                        Next 'intCnt

                        '小計を加算
                        intGSubTotal = intGSubTotal + UtilNumber.ToLong(.Item("PRICE"))

                        'グループ番号を保持
                        intGroupNo = UtilNumber.ToInt(.Item("GROUP_NO"))

                    Loop

                    '最終グループを処理
                    '行カウントを加算
                    P_intDetailCnt += 1

                    '改ページすべきか
                    If P_intDetailCnt > P_DETAIL_MAX Then
                        ' The final subtotal is added after the loop even when the reader returned
                        ' no rows. In that case it is one 小計 row with a subtotal of 0.
                        P_intPageCnt += 1
                        P_intDetailCnt = 1
                    End If

                    ReDim drwDetail(8)

                    drwDetail(0) = "小計"           '商品名

                    drwDetail(7) = intGSubTotal.ToString '商品価格小計

                    drwDetail(8) = "3"               '区切り状態

                    '小計リセット
                    intGSubTotal = 0

                    'データ行を追加
                    dtsDetail.Tables("Detail").Rows.Add(drwDetail)

                End With
            End Using

            'ページ最終行まで空行を追加
            ReDim drwDetail(8)
            ' Fills the last page up to P_DETAIL_MAX. Example: ending at row 30 adds 16 blank
            ' rows, so Detail_Format reaches row 46 on every page. The count is then set back to 0
            ' because Detail_Format reuses it as the row counter during rendering.
            Do Until P_intDetailCnt >= P_DETAIL_MAX
                P_intDetailCnt += 1

                dtsDetail.Tables("Detail").Rows.Add(drwDetail)

            Loop

            ' A non-zero discount moves the discount box to 0.625 cm and the tax box to 1.25 cm,
            ' so both fit in the footer. With a zero discount, the layout positions stay as they
            ' are.
            If txtDiscount.Text <> "0" Then
                txtDiscount.Top = CmToInch(0.625)
                lblDiscount.Top = CmToInch(0.625)
                txtTax.Top = CmToInch(1.25)
                lblTax.Top = CmToInch(1.25)
            End If

            'データソースを指定
            DataSource = dtsDetail.Tables("Detail")

            '明細数カウントは元に戻す
            P_intDetailCnt = 0

            dtsDetail.Dispose()

        Catch ex As Exception
            ' Setting the flag makes G_fncRunDocument return False. The report's DataSource may
            ' already be set or still unset at this point, depending on where the failure
            ' happened.
            P_blnStartError = True
            Dim strMsg As String = My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' フォーマットイベント:明細表示処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param> 
    ''' <remarks></remarks>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Const THIS_METHOD_NAME As String = "Detail_Format"

        Try
            ' Called once for each table row. The same section controls are reused for every row,
            ' so the rule and background are set on every call and nothing carries over from the
            ' previous row.
            P_intDetailCnt = P_intDetailCnt + 1

            ' Every page holds exactly P_DETAIL_MAX rows because of the padding in ReportStart, so
            ' reaching that count means the page's last row. It gets a 3-point black rule whatever
            ' its marker, and the count restarts for the next page.
            If P_intDetailCnt = P_DETAIL_MAX Then
                'ページ最終行の場合，太線を引く
                linBottom.Visible = True
                linBottom.LineWeight = 3
                linBottom.LineColor = System.Drawing.Color.Black

                P_intDetailCnt = 0

            Else
                ' Markers written in ReportStart: "1" is a group header and "3" a subtotal, both
                ' with a thin black rule. "2" ends an item block, with a thin gray rule. Blank and
                ' padding rows have no rule.
                Select Case txtLine.Text
                    Case "1", "3"
                        '3:計or1:ヘッダ部分の場合
                        linBottom.Visible = True
                        linBottom.LineWeight = 1
                        linBottom.LineColor = System.Drawing.Color.Black

                    Case "2"
                        '2:明細の最終行の場合，区切り線を引く
                        linBottom.Visible = True
                        linBottom.LineWeight = 1
                        linBottom.LineColor = System.Drawing.Color.Gray

                    Case Else
                        linBottom.Visible = False

                End Select
            End If


            ' Group header rows get a light gray name background. Every other row gets
            ' Transparent, which also undoes a gray set on an earlier row.
            If txtLine.Text = "1" Then
                'ヘッダー背景色変更
                txtItemsNm.BackColor = System.Drawing.Color.FromArgb(235, 235, 235)
            Else
                txtItemsNm.BackColor = System.Drawing.Color.Transparent
            End If

        Catch ex As Exception
            Dim strMsg As String = My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 実行ドキュメント
    ''' </summary>
    ''' <param name="stcNoStructure">帳票情報</param>
    ''' <param name="strPrinterName">プリンタ名</param>
    ''' <param name="strReportTitle">帳票印刷名</param>
    ''' <returns></returns>
    ''' <remarks>実行ドキュメントクラス</remarks>
    Public Function G_fncRunDocument(ByRef stcNoStructure As NoStructure, ByRef strPrinterName As String, ByRef strReportTitle As String) As Boolean
        Const THIS_METHOD_NAME As String = "G_fncRunDocument" '本処理名

        Try
            G_fncRunDocument = False
            ' The key must be stored before Run, because ReportStart reads P_stcNoStructure for
            ' both queries.
            P_stcNoStructure = stcNoStructure

            '帳票プリンタを設定
            Document.Printer.PrinterName = strPrinterName
            ' The printer name and document name are set on the report's Document before Run, so
            ' the produced document carries them.
            Document.Printer.DocumentName = strReportTitle

            '帳票を実行
            P_blnStartError = False
            Me.Run()

            ' Errors inside the report's event handlers are shown there and do not reach this
            ' Catch; a failed ReportStart makes the result False, so its empty pages are not added.
            G_fncRunDocument = Not P_blnStartError

        Catch ex As Exception
            Dim strMsg As String = My.Application.Info.Title & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, My.Application.Info.Title)
            G_fncRunDocument = False
        End Try
    End Function

End Class
