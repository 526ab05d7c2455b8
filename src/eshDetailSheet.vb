' Shows and edits the detail lines of one estimate in a grid where each item takes two rows. The
' even row holds the group, the item code and name, and the stacked titles and values. The odd row
' below it holds the memo and the unit cost, cost, unit price and price. Rows are loaded from the
' database in one pass and written by a single routine that either appends a new pair or
' overwrites an existing one. The item record is kept in the even row's Tag, and its sort keys are
' copied into hidden columns on both rows. Reading, repricing, deleting and sorting all snap any
' row index down to the even row of its pair.
Option Explicit On

Imports TORVAVIK.Common.Utility
Imports PelreFen.modBaseConstant
Imports PelreFen.modBaseFunction
Imports PelreFen.modBaseStructure
Imports PelreFen.modBaseVariable
Imports TORVAVIK.Win.Controls
Imports GrapeCity.Win.ElTabelle

Public Class eshDetailSheet
    Inherits TORVAVIK.Win.Controls.SheetEx

    ''' <summary>
    ''' Mixes layout constants with column indexes, and several names share a value on purpose.
    ''' Index 0 is the group name on the even row and the memo on the odd row, and index 4 is the
    ''' detail value above and the unit price below. Which field an index means therefore depends on
    ''' the parity of the row it is used with.
    ''' </summary>
    Public Enum COL As Byte
        ''' <summary>
        ''' Rows per item. The whole class assumes it equals the two header rows set in G_fncFormat,
        ''' and several methods hard-code the literal 2 instead of this value.
        ''' </summary>
        DETAIL_ROW_CNT = 2

        ''' <summary>
        ''' Right edge of each item's outline border. With END_COL it also sizes the sort key array
        ''' in G_fncSort: 15 - 9 + 1 = 7 as the upper bound, giving eight slots.
        ''' </summary>
        DETAIL_DISP_COL_END = 9

        DISP_GROUP_NM = 0
        DISP_ITEMS_CD = 1
        DISP_DETAIL_TITLE = 2
        DISP_DETAIL_VALUE = 4

        ' Fixed Column
        DISP_MEMO = 0
        DISP_BLANK22 = 1
        DISP_UNIT_COST = 2
        DISP_COST = 3
        DISP_UNIT_PRICE = 4
        DISP_PRICE = 5

        ''' <summary>
        ''' Hidden columns 6 to 15 are written identically on both rows of a pair, except ROW_NO.
        ''' Sorting on them keeps each pair together.
        ''' </summary>
        ITEMS_CD = 6
        ITEMS_NM = 7
        QUANTITY_VALUE = 8
        DETAIL1_VALUE = 9
        DETAIL2_VALUE = 10
        DETAIL3_VALUE = 11
        DETAIL4_VALUE = 12
        DETAIL5_VALUE = 13
        GROUP_NO = 14
        ROW_NO = 15

        ''' <summary>
        ''' Last column index, so the sheet gets END_COL + 1 = 16 columns.
        ''' </summary>
        END_COL = 15
    End Enum


    ''' <summary>
    ''' One-time layout of the empty sheet. It must run before any rows are added, because
    ''' G_fncSetDetail relies on the column count and the header row count set here.
    ''' </summary>
    Public Function G_fncFormat() As Boolean
        Try

            ' Starts with no data rows. Rows are only created two at a time by G_fncSetDetail.
            Me.MaxColumns = COL.END_COL + 1
            Me.MaxRows = 0
            Me.Font = New Font("ＭＳ ゴシック", 9)

            Me.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9)

            Me.SelectionType = SelectionType.Range
            Me.SelectableArea = SelectableArea.Data
            Me.HighlightEditText = True

            Me.RowHeaders.Visible = False
            Me.ScrollBars = ScrollBars.Vertical

            Me.ColumnHeaders.AllowResize = False
            ' Two header rows mirror the two rows of each item. G_fncSetDetail sizes its border,
            ' and decides whether to hide the odd row, from this count.
            Me.ColumnHeaders.MaxRows = 2

            ' Widths are set per index, so index 4 serves both the detail value and the unit
            ' price, and index 2 serves both the title and the unit cost. The item column's 400 is
            ' only a starting width that G_fncResize replaces.
            Me.Columns(COL.DISP_GROUP_NM).Width = 130
            Me.Columns(COL.DISP_ITEMS_CD).Width = 400
            Me.Columns(COL.DISP_DETAIL_TITLE).Width = 100
            Me.Columns(COL.DISP_DETAIL_VALUE).Width = 100

            Me.Columns(COL.DISP_COST).Width = 100
            Me.Columns(COL.DISP_PRICE).Width = 100

            ' Merge
            Me.ColumnHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(COL.DISP_DETAIL_TITLE, 0, COL.DISP_DETAIL_TITLE + 1, 0))
            ' These header merges match the merges G_fncSetDetail applies to each new pair:
            ' columns 2–3 and 4–5 on the even row, and 0–1 for the memo on the odd row.
            Me.ColumnHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(COL.DISP_DETAIL_VALUE, 0, COL.DISP_DETAIL_VALUE + 1, 0))
            Me.ColumnHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(COL.DISP_MEMO, 1, COL.DISP_MEMO + 1, 1))

            ' Header row 0 captions the even data rows and header row 1 captions the odd rows.
            ' G_fncSort later adds and strips a "▲" marker on the first two captions of row 0.
            Me.ColumnHeaders(COL.DISP_GROUP_NM, 0).Value = "グループ名"
            Me.ColumnHeaders(COL.DISP_ITEMS_CD, 0).Value = "品　目"
            Me.ColumnHeaders(COL.DISP_DETAIL_TITLE, 0).Value = "タイトル"
            Me.ColumnHeaders(COL.DISP_DETAIL_VALUE, 0).Value = "値"

            ' 備考
            Me.ColumnHeaders(COL.DISP_MEMO, 1).Value = "備考"

            Me.ColumnHeaders(COL.DISP_UNIT_COST, 1).Value = "原価単価"
            Me.ColumnHeaders(COL.DISP_COST, 1).Value = "原価金額"
            Me.ColumnHeaders(COL.DISP_UNIT_PRICE, 1).Value = "売価単価"
            Me.ColumnHeaders(COL.DISP_PRICE, 1).Value = "売価金額"

            ' 隠し列
            Me.Columns(COL.ITEMS_CD).Hidden = True
            ' Sort-key columns are hidden but still filled on every row by G_fncSetDetail.
            Me.Columns(COL.ITEMS_NM).Hidden = True
            Me.Columns(COL.QUANTITY_VALUE).Hidden = True
            Me.Columns(COL.DETAIL1_VALUE).Hidden = True
            Me.Columns(COL.DETAIL2_VALUE).Hidden = True
            Me.Columns(COL.DETAIL3_VALUE).Hidden = True
            Me.Columns(COL.DETAIL4_VALUE).Hidden = True
            Me.Columns(COL.DETAIL5_VALUE).Hidden = True
            Me.Columns(COL.GROUP_NO).Hidden = True
            Me.Columns(COL.ROW_NO).Hidden = True

            ' A single editor bounded 0 to 9999999999 is shared by both numbering columns.
            Dim edtNumber As New GrapeCity.Win.ElTabelle.Editors.NumberEditor

            edtNumber.MaxValue = 9999999999D
            edtNumber.MinValue = 0D
            Me.Columns(COL.GROUP_NO).Editor = edtNumber
            Me.Columns(COL.ROW_NO).Editor = edtNumber
            edtNumber = Nothing

            ' Sizes the item column to the current control width once the fixed widths above are
            ' in place.
            G_fncResize()

        Catch ex As Exception
            Throw
         End Try
    End Function
    ''' <summary>
    ''' Gives the item column whatever width remains after the five other visible widths and a
    ''' further 22 are taken from the control width. It is meant to be called again whenever the
    ''' sheet is resized.
    ''' </summary>
    Public Function G_fncResize() As Boolean
        Try

            G_fncResize = False

            Me.Redraw = False

            Dim intWidth As Integer
            ' With the widths from G_fncFormat the fixed part is 130 + 100 + 100 + 100 + 100 =
            ' 530. A control 1000 wide therefore gives 1000 - 530 - 22 = 448.
            intWidth = Me.Width _
                - (Me.Columns(COL.DISP_GROUP_NM).Width _
                  + Me.Columns(COL.DISP_DETAIL_TITLE).Width _
                  + Me.Columns(COL.DISP_COST).Width _
                  + Me.Columns(COL.DISP_PRICE).Width _
                  + Me.Columns(COL.DISP_DETAIL_VALUE).Width _
                   ) - 22
                   
            ' On a control too narrow to leave a positive width, the item column keeps its
            ' previous width rather than going to zero or below.
            If intWidth > 0 Then
                Me.Columns(COL.DISP_ITEMS_CD).Width = intWidth
            End If

            Me.Redraw = True

            G_fncResize = True

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Loads every detail line of the estimate identified by the two numbers and appends each as a
    ''' new row pair. Existing rows are not cleared first, so callers must empty the sheet
    ''' themselves to avoid duplicates.
    ''' </summary>
    Public Function G_fncDisp(ByRef strNo1 As String, ByRef strNo2 As String, Optional ByRef blnDelItemsCdDisp As Boolean = True) As Boolean
        Try

            G_fncDisp = False

            Dim sql As New System.Text.StringBuilder

            ' Takes every BDT013 column, plus the group name from BDT014 and the item master
            ' fields from BMT022. The left joins keep a detail line even when its group or item
            ' master row is missing; those fields then come back null.
            sql.Append(" SELECT BDT013.* ")
            sql.Append("       ,BDT014.GROUP_NM          AS GROUP_NM ")
            sql.Append("       ,BMT022.ITEMS_NM          AS BMT022_ITEMS_NM ")
            sql.Append("       ,BMT022.QUANTITY_TITLE    AS BMT022_QUANTITY_TITLE ")
            sql.Append("       ,BMT022.DETAIL1_TITLE     AS BMT022_DETAIL1_TITLE ")
            sql.Append("       ,BMT022.DETAIL2_TITLE     AS BMT022_DETAIL2_TITLE ")
            sql.Append("       ,BMT022.DETAIL3_TITLE     AS BMT022_DETAIL3_TITLE ")
            sql.Append("       ,BMT022.DETAIL4_TITLE     AS BMT022_DETAIL4_TITLE ")
            sql.Append("       ,BMT022.DETAIL5_TITLE     AS BMT022_DETAIL5_TITLE ")
            sql.Append("       ,BMT022.UNIT_RATE_VALUE   AS BMT022_UNIT_RATE_VALUE ")
            sql.Append("       ,BMT022.UNIT_PRICE_DEC    AS BMT022_UNIT_PRICE_DEC ")
            sql.Append("       ,BMT022.SET_ITEMS_CD      AS BMT022_SET_ITEMS_CD ")
            sql.Append(" FROM   (BDT013 ")
            sql.Append("         LEFT OUTER JOIN BDT014 ")
            sql.Append("             ON (BDT014.EST_NO1  = BDT013.EST_NO1 ")
            sql.Append("             AND BDT014.EST_NO2  = BDT013.EST_NO2 ")
            sql.Append("             AND BDT014.GROUP_NO = BDT013.GROUP_NO)) ")
            sql.Append("         LEFT OUTER JOIN BMT022 ")
            sql.Append("             ON (BMT022.ITEMS_CD = BDT013.ITEMS_CD) ")
            ' Both estimate numbers are spliced into the SQL text through UtilString.ToSql rather
            ' than passed as parameters.
            sql.Append(" WHERE  BDT013.EST_NO1   = ").Append(UtilString.ToSql(strNo1))
            sql.Append(" AND    BDT013.EST_NO2   = ").Append(UtilString.ToSql(strNo2))
            ' Only lines with a positive DETAIL_NO are shown.
            sql.Append(" AND    BDT013.DETAIL_NO > 0 ")
            ' Applies only when deleted items are to be hidden. Because BMT022 is left-joined, a
            ' line with no master row has a null DEL_FLG, and it is dropped by this filter as
            ' well.
            If blnDelItemsCdDisp = False Then
                sql.Append(" AND BMT022.DEL_FLG = 0 ")
            End If
            ' Gives the same order G_fncSort produces for the item-code sort, with DETAIL_NO in
            ' place of the row number as the final tie-breaker.
            sql.Append(" ORDER  BY ")
            sql.Append("        BDT013.ITEMS_CD ")
            sql.Append("       ,BDT013.DETAIL1_VALUE ")
            sql.Append("       ,BDT013.DETAIL2_VALUE ")
            sql.Append("       ,BDT013.DETAIL3_VALUE ")
            sql.Append("       ,BDT013.DETAIL4_VALUE ")
            sql.Append("       ,BDT013.DETAIL5_VALUE ")
            sql.Append("       ,BDT013.DETAIL_NO ")

            ' Redraw stays off for the whole read, so appending many pairs repaints once at the
            ' end rather than once per row.
            Using dbr As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(sql.ToString)
                Me.Redraw = False

                ' One record is cleared and refilled for each database row and handed to
                ' G_fncSetDetail.
                Dim stcDetail As New ItemsDetail

                While dbr.Read = True
                    stcDetail.Clear()

                    ' Every loaded line gets detail number 0, whatever DETAIL_NO holds in the
                    ' database. G_fncReplacePrice tests this field when told to reprice only
                    ' zero-numbered lines.
                    stcDetail.lngDetailNo = 0
                    ' Concatenating with "" turns a null column into an empty string. The detail
                    ' title and value tests in G_fncSetDetail depend on that.
                    stcDetail.strItemsCd = dbr("ITEMS_CD") & ""
                    stcDetail.strItemsNm = dbr("BMT022_ITEMS_NM") & ""
                    stcDetail.strQuantityTitle = dbr("BMT022_QUANTITY_TITLE") & ""
                    stcDetail.strDetail1Title = dbr("BMT022_DETAIL1_TITLE") & ""
                    stcDetail.strDetail2Title = dbr("BMT022_DETAIL2_TITLE") & ""
                    stcDetail.strDetail3Title = dbr("BMT022_DETAIL3_TITLE") & ""
                    stcDetail.strDetail4Title = dbr("BMT022_DETAIL4_TITLE") & ""
                    stcDetail.strDetail5Title = dbr("BMT022_DETAIL5_TITLE") & ""
                    stcDetail.lngQuantityValue = UtilNumber.ToLong(dbr("QUANTITY_VALUE"))
                    stcDetail.strDetail1Value = dbr("DETAIL1_VALUE") & ""
                    stcDetail.strDetail2Value = dbr("DETAIL2_VALUE") & ""
                    stcDetail.strDetail3Value = dbr("DETAIL3_VALUE") & ""
                    stcDetail.strDetail4Value = dbr("DETAIL4_VALUE") & ""
                    stcDetail.strDetail5Value = dbr("DETAIL5_VALUE") & ""
                    stcDetail.strUnit = dbr("UNIT") & ""
                    stcDetail.dblUnitPrice = UtilNumber.ToDouble(dbr("UNIT_PRICE"))
                    stcDetail.intPrice = UtilNumber.ToInt(dbr("PRICE"))
                    stcDetail.dblUnitCost = UtilNumber.ToDouble(dbr("UNIT_COST"))
                    stcDetail.intCost = UtilNumber.ToInt(dbr("COST"))
                    stcDetail.intGroupNo = UtilNumber.ToInt(dbr("GROUP_NO"))
                    stcDetail.strGroupNm = dbr("GROUP_NM") & ""

                    ' The stored flag is inverted. A database 0 becomes 1 and any other value
                    ' becomes 0, so a stored 1 is held as 0.
                    If UtilNumber.ToByte(dbr("SALES_COST_FLG")) = 0 Then
                        stcDetail.bytSalesCostFlg = 1
                    Else
                        stcDetail.bytSalesCostFlg = 0
                    End If

                    ' Inverted the same way as the sales/cost flag: a stored 0 becomes 1, anything
                    ' else 0.
                    If UtilNumber.ToByte(dbr("TAX_FLG")) = 0 Then
                        stcDetail.bytTaxFlg = 1
                    Else
                        stcDetail.bytTaxFlg = 0
                    End If

                    stcDetail.strDetailMemo = dbr("DETAIL_MEMO") & ""
                    stcDetail.strSetItemsCd = dbr("BMT022_SET_ITEMS_CD") & ""

                    ' 計算で使う項目
                    stcDetail.bytUnitPriceDec = UtilNumber.ToByte(dbr("BMT022_UNIT_PRICE_DEC"))
                    ' The decimal count chooses the unit price format in G_fncSetDetail. The unit
                    ' rate is passed to G_fncSumCalc when prices are recomputed.
                    stcDetail.intUnitRateValue = UtilNumber.ToInt(dbr("BMT022_UNIT_RATE_VALUE"))

                    ' Appends at the bottom, since no row is passed.
                    G_fncSetDetail(stcDetail)

                End While

                stcDetail = Nothing
                Me.Redraw = True
            End Using

            G_fncDisp = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Writes one item into a row pair and returns the even row used. With no row (-1), it appends
    ''' two rows and builds their merges, editors, locks and border. With a row, it overwrites the
    ''' existing pair and reuses the formatting already there, so that row must already exist.
    ''' Redraw is toggled only when blnRedraw is True.
    ''' </summary>
    Public Function G_fncSetDetail( _
                      ByRef stcItemsDetail As ItemsDetail _
                    , Optional ByRef intRow As Integer = -1 _
                    , Optional ByRef blnRedraw As Boolean = False) As Integer
        Try

            If blnRedraw = True Then
                Me.Redraw = False
            End If

            Dim intTargetRow As Integer
            If intRow > -1 Then
                ' Any row of a pair maps to its even row. For example, row 5 gives Fix(5 / 2) * 2
                ' = 4, and row 4 stays 4.
                intTargetRow = CInt(Fix(intRow / COL.DETAIL_ROW_CNT) * COL.DETAIL_ROW_CNT)
            Else
                ' それ以外の場合、最終行に表示
                Me.MaxRows += COL.DETAIL_ROW_CNT
                ' For example, with 4 rows MaxRows becomes 6 and the new pair is rows 4 and 5.
                intTargetRow = Me.MaxRows - COL.DETAIL_ROW_CNT

                ' Title and value each span two columns on the even row, matching the header
                ' merges.
                Me.Merge(New GrapeCity.Win.ElTabelle.Range(COL.DISP_DETAIL_TITLE, intTargetRow, COL.DISP_DETAIL_TITLE + 1, intTargetRow))
                Me.Merge(New GrapeCity.Win.ElTabelle.Range(COL.DISP_DETAIL_VALUE, intTargetRow, COL.DISP_DETAIL_VALUE + 1, intTargetRow))

                Me.Merge(New GrapeCity.Win.ElTabelle.Range(COL.DISP_MEMO, intTargetRow + 1, COL.DISP_MEMO + 1, intTargetRow + 1))

                ' The unit editor is built per pair because its decimal places come from this
                ' item's master.
                Dim edtNumber As New GrapeCity.Win.ElTabelle.Editors.NumberEditor

                ' 単価
                If stcItemsDetail.bytUnitPriceDec = 0 Then
                    ' An item with no unit price decimals uses the same format call as the amount
                    ' columns.
                    edtNumber.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat( _
                                              G_fncGetFormatString(9, 0) _
                                            , "" _
                                            , "" _
                                            , "-" _
                                            , "" _
                                            , "" _
                                            , "")
                Else
                    ' The first argument grows with the decimal count. With 2 decimals the call is
                    ' G_fncGetFormatString(12, 2).
                    edtNumber.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat( _
                                              G_fncGetFormatString(CType(stcItemsDetail.bytUnitPriceDec + 10, Byte), stcItemsDetail.bytUnitPriceDec) _
                                            , "" _
                                            , "" _
                                            , "-" _
                                            , "" _
                                            , "" _
                                            , "")
                End If

                edtNumber.DisplayFormat = edtNumber.Format

                ' 明細
                Dim edtNumberM As New GrapeCity.Win.ElTabelle.Editors.NumberEditor
                ' Amount cells always use the (9, 0) format, whatever the item's decimals.
                edtNumberM.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat( _
                                          G_fncGetFormatString(9, 0) _
                                        , "" _
                                        , "" _
                                        , "-" _
                                        , "" _
                                        , "" _
                                        , "")
                edtNumberM.DisplayFormat = edtNumberM.Format

                ' The unit cost and unit price cells share one editor instance, and so do the cost
                ' and price cells.
                Me(COL.DISP_UNIT_PRICE, intTargetRow + 1).Editor = edtNumber
                Me(COL.DISP_PRICE, intTargetRow + 1).Editor = edtNumberM

                Me(COL.DISP_UNIT_COST, intTargetRow + 1).Editor = edtNumber
                Me(COL.DISP_COST, intTargetRow + 1).Editor = edtNumberM
           
                ' Editor 設定（文字）
                Dim edtText As New GrapeCity.Win.ElTabelle.Editors.TextEditor
                ' Multi-line text is needed because the item cell and the title and value cells
                ' hold line breaks.
                edtText.MultiLine = True

                ' グリッドに設定
                Me(COL.DISP_ITEMS_CD, intTargetRow).Editor = edtText
                ' Index 4 on the even row is the detail value column, though it is named
                ' DISP_UNIT_PRICE here.
                Me(COL.DISP_DETAIL_TITLE, intTargetRow).Editor = edtText
                Me(COL.DISP_UNIT_PRICE, intTargetRow).Editor = edtText

                ' Top alignment keeps the stacked lines of each column aligned with each other.
                Me(COL.DISP_GROUP_NM, intTargetRow).AlignVertical = AlignVertical.Top
                Me(COL.DISP_ITEMS_CD, intTargetRow).AlignVertical = AlignVertical.Top
                Me(COL.DISP_DETAIL_TITLE, intTargetRow).AlignVertical = AlignVertical.Top
                Me(COL.DISP_UNIT_PRICE, intTargetRow).AlignVertical = AlignVertical.Top

                ' 行ロック
                Me(COL.DISP_GROUP_NM, intTargetRow).Enabled = False
                ' The even-row cells are locked, so only the code changes them.
                Me(COL.DISP_ITEMS_CD, intTargetRow).Enabled = False
                Me(COL.DISP_DETAIL_TITLE, intTargetRow).Enabled = False
                Me(COL.DISP_UNIT_PRICE, intTargetRow).Enabled = False

                ' 行ロック
                Me(COL.DISP_GROUP_NM, intTargetRow + 1).Enabled = False
                ' On the odd row, among the cells set here, only the unit price stays editable.
                ' Index 0 is the memo column, which is also locked.
                Me(COL.DISP_UNIT_COST, intTargetRow + 1).Enabled = False
                Me(COL.DISP_COST, intTargetRow + 1).Enabled = False
                Me(COL.DISP_UNIT_PRICE, intTargetRow + 1).Enabled = True
                Me(COL.DISP_PRICE, intTargetRow + 1).Enabled = False

                ' The outline spans columns 0–9 and as many rows as there are header rows. With
                ' the two header rows from G_fncFormat this boxes exactly the pair.
                Me.SetBorder(New GrapeCity.Win.ElTabelle.Range(COL.DISP_GROUP_NM, intTargetRow, COL.DETAIL_DISP_COL_END, intTargetRow + Me.ColumnHeaders.MaxRows - 1), New BorderLine(Color.Black, BorderLineStyle.Thin), Borders.Outline)

            End If

            ' Grid設定
            Me(COL.DISP_GROUP_NM, intTargetRow).Text = stcItemsDetail.strGroupNm
            ' The item cell shows the code, then the name on a second line indented by two spaces.
            Me(COL.DISP_ITEMS_CD, intTargetRow).Text = stcItemsDetail.strItemsCd & vbCrLf _
                                                     & "  " & stcItemsDetail.strItemsNm

            Dim sbTitle As New System.Text.StringBuilder
            Dim sbValue As New System.Text.StringBuilder

            ' The quantity is always the first line, even when its title is empty.
            sbTitle.Append(stcItemsDetail.strQuantityTitle)
            ' For example, quantity 1234 with unit "個" shows "1,234 個". With an empty unit, Trim
            ' removes the trailing space and leaves "1,234".
            sbValue.Append(Trim(stcItemsDetail.lngQuantityValue.ToString("#,##0") & " " & stcItemsDetail.strUnit))
            ' A detail line is added only when both its title and its value are non-empty. Titles
            ' and values are always added in pairs, so line N of the title cell matches line N of
            ' the value cell.
            If stcItemsDetail.strDetail1Title <> "" _
            AndAlso stcItemsDetail.strDetail1Value <> "" Then
                sbTitle.Append(vbCrLf).Append(stcItemsDetail.strDetail1Title)
                sbValue.Append(vbCrLf).Append(stcItemsDetail.strDetail1Value)
            End If
            If stcItemsDetail.strDetail2Title <> "" _
            AndAlso stcItemsDetail.strDetail2Value <> "" Then
                sbTitle.Append(vbCrLf).Append(stcItemsDetail.strDetail2Title)
                sbValue.Append(vbCrLf).Append(stcItemsDetail.strDetail2Value)
            End If
            If stcItemsDetail.strDetail3Title <> "" _
            AndAlso stcItemsDetail.strDetail3Value <> "" Then
                sbTitle.Append(vbCrLf).Append(stcItemsDetail.strDetail3Title)
                sbValue.Append(vbCrLf).Append(stcItemsDetail.strDetail3Value)
            End If
            If stcItemsDetail.strDetail4Title <> "" _
            AndAlso stcItemsDetail.strDetail4Value <> "" Then
                sbTitle.Append(vbCrLf).Append(stcItemsDetail.strDetail4Title)
                sbValue.Append(vbCrLf).Append(stcItemsDetail.strDetail4Value)
            End If
            If stcItemsDetail.strDetail5Title <> "" _
            AndAlso stcItemsDetail.strDetail5Value <> "" Then
                sbTitle.Append(vbCrLf).Append(stcItemsDetail.strDetail5Title)
                sbValue.Append(vbCrLf).Append(stcItemsDetail.strDetail5Value)
            End If

            Me(COL.DISP_DETAIL_TITLE, intTargetRow).Text = sbTitle.ToString
            Me(COL.DISP_DETAIL_VALUE, intTargetRow).Text = sbValue.ToString

            ' These figures come straight from the record. Price and cost are only recomputed by
            ' G_fncPriceCalc or G_fncReplacePrice.
            Me(COL.DISP_UNIT_COST, intTargetRow + 1).Value = stcItemsDetail.dblUnitCost
            Me(COL.DISP_COST, intTargetRow + 1).Value = stcItemsDetail.intCost
            Me(COL.DISP_UNIT_PRICE, intTargetRow + 1).Value = stcItemsDetail.dblUnitPrice
            Me(COL.DISP_PRICE, intTargetRow + 1).Value = stcItemsDetail.intPrice

            ' マイナス表示
            If stcItemsDetail.dblUnitCost < 0 Then
                ' The cells are disabled, so DisabledForeColor is what actually shows. Negative
                ' figures turn red, and others use the user's configured color.
                Me(COL.DISP_UNIT_COST, intTargetRow + 1).DisabledForeColor = Color.Red
            Else
                Me(COL.DISP_UNIT_COST, intTargetRow + 1).DisabledForeColor = G_stcUserInfo.objSheetDisabledForeColor
            End If
            If stcItemsDetail.intCost < 0 Then
                Me(COL.DISP_COST, intTargetRow + 1).DisabledForeColor = Color.Red
            Else
                Me(COL.DISP_COST, intTargetRow + 1).DisabledForeColor = G_stcUserInfo.objSheetDisabledForeColor
            End If
            If stcItemsDetail.dblUnitPrice < 0 Then
                Me(COL.DISP_UNIT_PRICE, intTargetRow + 1).DisabledForeColor = Color.Red
            Else
                Me(COL.DISP_UNIT_PRICE, intTargetRow + 1).DisabledForeColor = G_stcUserInfo.objSheetDisabledForeColor
            End If
            If stcItemsDetail.intPrice < 0 Then
                Me(COL.DISP_PRICE, intTargetRow + 1).DisabledForeColor = Color.Red
            Else
                Me(COL.DISP_PRICE, intTargetRow + 1).DisabledForeColor = G_stcUserInfo.objSheetDisabledForeColor
            End If

            ' The memo sits in index 0 of the odd row, merged across columns 0–1.
            Me(COL.DISP_MEMO, intTargetRow + 1).Text = stcItemsDetail.strDetailMemo

            ' The sort keys are written to the even row, and repeated on the odd row below.
            Me(COL.ITEMS_CD, intTargetRow).Text = stcItemsDetail.strItemsCd
            Me(COL.ITEMS_NM, intTargetRow).Text = stcItemsDetail.strItemsNm
            Me(COL.QUANTITY_VALUE, intTargetRow).Value = stcItemsDetail.lngQuantityValue
            Me(COL.DETAIL1_VALUE, intTargetRow).Text = stcItemsDetail.strDetail1Value
            Me(COL.DETAIL2_VALUE, intTargetRow).Text = stcItemsDetail.strDetail2Value
            Me(COL.DETAIL3_VALUE, intTargetRow).Text = stcItemsDetail.strDetail3Value
            Me(COL.DETAIL4_VALUE, intTargetRow).Text = stcItemsDetail.strDetail4Value
            Me(COL.DETAIL5_VALUE, intTargetRow).Text = stcItemsDetail.strDetail5Value
            Me(COL.GROUP_NO, intTargetRow).Value = stcItemsDetail.intGroupNo
            ' ROW_NO records the position at write time. G_fncSort renumbers it before sorting,
            ' and uses it as the last key to keep the even row ahead of the odd row.
            Me(COL.ROW_NO, intTargetRow).Value = intTargetRow

            ' Identical keys on the odd row make it sort next to its even row.
            Me(COL.ITEMS_CD, intTargetRow + 1).Text = stcItemsDetail.strItemsCd
            Me(COL.ITEMS_NM, intTargetRow + 1).Text = stcItemsDetail.strItemsNm
            Me(COL.QUANTITY_VALUE, intTargetRow + 1).Value = stcItemsDetail.lngQuantityValue
            Me(COL.DETAIL1_VALUE, intTargetRow + 1).Text = stcItemsDetail.strDetail1Value
            Me(COL.DETAIL2_VALUE, intTargetRow + 1).Text = stcItemsDetail.strDetail2Value
            Me(COL.DETAIL3_VALUE, intTargetRow + 1).Text = stcItemsDetail.strDetail3Value
            Me(COL.DETAIL4_VALUE, intTargetRow + 1).Text = stcItemsDetail.strDetail4Value
            Me(COL.DETAIL5_VALUE, intTargetRow + 1).Text = stcItemsDetail.strDetail5Value
            Me(COL.GROUP_NO, intTargetRow + 1).Value = stcItemsDetail.intGroupNo
            ' The odd row's number is one greater than the even row's, so it always follows after
            ' sorting.
            Me(COL.ROW_NO, intTargetRow + 1).Value = UtilNumber.ToInt(intTargetRow + 1)

            ' Only the even row carries the record, and G_fncGetDetail reads it from there.
            Me.Rows(intTargetRow).Tag = stcItemsDetail

            ' Grows the even row to fit its tallest multi-line cell.
            Me.Rows(intTargetRow).Height = Me.Rows(intTargetRow).MaxContentHeight

            ' With a single header row, the money row is hidden and each item shows one row.
            If Me.ColumnHeaders.MaxRows = 1 Then
                Me.Rows(intTargetRow + 1).Hidden = True
            End If

            If blnRedraw = True Then
                Me.Redraw = True
            End If

            ' Callers use the returned even row to address the pair they just wrote.
            G_fncSetDetail = intTargetRow

        Catch ex As Exception

            ' The -1 is set before the exception is rethrown.
            G_fncSetDetail = -1
            Throw

        End Try
    End Function
    ''' <summary>
    ''' Rebuilds a pair's record from the Tag on its even row, with the four money fields replaced
    ''' by the current odd-row cells. A unit price typed by the user is therefore picked up here.
    ''' Every other field, such as quantity and detail values, comes from the Tag, not from the
    ''' hidden columns.
    ''' </summary>
    Public Function G_fncGetDetail( _
                    ByRef intRow As Integer _
                ) As ItemsDetail
        Try

            Dim stcItemsDetail As New ItemsDetail
            Dim intTargetRow As Integer

            ' 偶数行に補正する
            intTargetRow = CInt(Fix(intRow / 2) * 2)

            ' Starts from an empty record, so a pair without a record in its Tag still returns
            ' cleared fields plus the money cells.
            stcItemsDetail.Clear()

            If TypeOf (Me.Rows(intTargetRow).Tag) Is ItemsDetail Then
                stcItemsDetail = CType(Me.Rows(intTargetRow).Tag, ItemsDetail)
            End If

            ' 値をセット
            stcItemsDetail.dblUnitPrice = CDbl(Me(COL.DISP_UNIT_PRICE, intTargetRow + 1).Value)
            ' CDbl and CInt convert whatever the cells hold, so the values shown, not the Tag's
            ' values, win.
            stcItemsDetail.intPrice = CInt(Me(COL.DISP_PRICE, intTargetRow + 1).Value)

            stcItemsDetail.dblUnitCost = CDbl(Me(COL.DISP_UNIT_COST, intTargetRow + 1).Value)
            stcItemsDetail.intCost = CInt(Me(COL.DISP_COST, intTargetRow + 1).Value)

            ' The returned record can be passed back to G_fncSetDetail with the same row to write
            ' changes.
            G_fncGetDetail = stcItemsDetail

        Catch ex As Exception

            G_fncGetDetail = Nothing
            Throw

        End Try
    End Function
    ''' <summary>
    ''' Deletes the pair containing the given row, whichever of its two rows is passed. ROW_NO
    ''' values of the rows below are not renumbered here; G_fncSort renumbers them before it sorts.
    ''' </summary>
    Public Function G_fncDelDetail( _
                      ByRef intRow As Integer _
                    , Optional ByRef blnRedraw As Boolean = False _
                ) As Boolean
        Try

            G_fncDelDetail = False

            If blnRedraw = True Then
                Me.Redraw = False
            End If

            Dim intTargetRow As Integer

            ' 偶数行に補正する
            intTargetRow = CInt(Fix(intRow / 2) * 2)

            ' Always removes two rows starting at the even row, so a pair is never split.
            Me.RemoveRow(intTargetRow, COL.DETAIL_ROW_CNT)

            If blnRedraw = True Then
                Me.Redraw = True
            End If

            G_fncDelDetail = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Collects one record per pair, in the current display order. An empty sheet returns Nothing
    ''' rather than an empty array.
    ''' </summary>
    Public Function G_fncGetDetailAll() As ItemsDetail()
        Try

            G_fncGetDetailAll = Nothing

            If Me.MaxRows > 0 Then
                Dim intCount As Integer = 0

                Dim objItems() As ItemsDetail = Nothing
                ReDim objItems(0)

                ' Steps over the even rows only. For example, 6 rows give indices 0, 2 and 4, so
                ' the array has 3 elements.
                For intCnt As Integer = 0 To Me.MaxRows - 1 Step 2
                    ReDim Preserve objItems(intCount)

                    objItems(intCount) = G_fncGetDetail(intCnt)
                    intCount += 1
                Next

                G_fncGetDetailAll = objItems
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sorts the pairs either by item code or by group number, then by item code and the five
    ''' detail values. The current order breaks remaining ties. A "▲" on a header caption shows
    ''' which key is active. Mode 0 reapplies the current key and mode 9 switches to the other key.
    ''' Mode 1 sorts by item code, and any other value sorts by group.
    ''' </summary>
    Public Function G_fncSort( _
                    Optional ByRef bytMode As Byte = 0 _
                ) As Boolean
        Try

            Dim stcItems() As GrapeCity.Win.ElTabelle.SortItem
            ' The upper bound comes from END_COL - DETAIL_DISP_COL_END + 1 = 7, giving the eight
            ' slots filled below. Changing either enum value changes this size and can break the
            ' assignments below.
            ReDim stcItems(CInt(COL.END_COL - COL.DETAIL_DISP_COL_END) + 1)

            G_fncSort = False

            Me.Redraw = False
            Me.Cursor = Cursors.WaitCursor

            Dim bytFlg As Byte

            ' Mode 0 keeps the active key. When neither caption is marked, which is the state
            ' right after G_fncFormat, it falls to the group sort.
            If bytMode = 0 Then
                If Me.ColumnHeaders(COL.DISP_ITEMS_CD, 0).Value.ToString.Contains("▲") = True Then
                    bytFlg = 1
                Else
                    bytFlg = 2
                End If
            ElseIf bytMode = 9 Then
                If Me.ColumnHeaders(COL.DISP_ITEMS_CD, 0).Value.ToString.Contains("▲") = True Then
                    bytFlg = 2
                Else
                    bytFlg = 1
                End If
            Else
                ' Only 1 selects the item sort below. Every other value, such as 2 or 3, sorts by
                ' group.
                bytFlg = bytMode
            End If

            ' Both markers are stripped and the captions trimmed first, so the three leading
            ' spaces and " ▲" added earlier never pile up.
            Me.ColumnHeaders(COL.DISP_GROUP_NM, 0).Value = Trim(Me.ColumnHeaders(COL.DISP_GROUP_NM, 0).Value.ToString.Replace("▲", ""))
            Me.ColumnHeaders(COL.DISP_ITEMS_CD, 0).Value = Trim(Me.ColumnHeaders(COL.DISP_ITEMS_CD, 0).Value.ToString.Replace("▲", ""))

            ' Renumbering every row to its current position makes ROW_NO a stable final key. It
            ' also keeps each even row ahead of its odd partner after deletions.
            For cnt As Integer = 0 To Me.MaxRows - 1 Step 1
                Me.Item(COL.ROW_NO, cnt).Value = cnt
            Next

            ' The item sort repeats ITEMS_CD as the second key, which has no extra effect. The
            ' group sort orders by GROUP_NO, then by item code.
            If bytFlg = 1 Then
                stcItems(0) = New GrapeCity.Win.ElTabelle.SortItem(COL.ITEMS_CD, False, SortOrder.Ascending)

                Me.ColumnHeaders(COL.DISP_ITEMS_CD, 0).Value = "   " & Me.ColumnHeaders(COL.DISP_ITEMS_CD, 0).Value & " " & "▲"
            Else
                stcItems(0) = New GrapeCity.Win.ElTabelle.SortItem(COL.GROUP_NO, False, SortOrder.Ascending)

                Me.ColumnHeaders(COL.DISP_GROUP_NM, 0).Value = "   " & Me.ColumnHeaders(COL.DISP_GROUP_NM, 0).Value & " " & "▲"
            End If

            ' Both rows of a pair hold the same values in these key columns, so only ROW_NO
            ' separates them.
            stcItems(1) = New GrapeCity.Win.ElTabelle.SortItem(COL.ITEMS_CD, False, SortOrder.Ascending)
            stcItems(2) = New GrapeCity.Win.ElTabelle.SortItem(COL.DETAIL1_VALUE, False, SortOrder.Ascending)
            stcItems(3) = New GrapeCity.Win.ElTabelle.SortItem(COL.DETAIL2_VALUE, False, SortOrder.Ascending)
            stcItems(4) = New GrapeCity.Win.ElTabelle.SortItem(COL.DETAIL3_VALUE, False, SortOrder.Ascending)
            stcItems(5) = New GrapeCity.Win.ElTabelle.SortItem(COL.DETAIL4_VALUE, False, SortOrder.Ascending)
            stcItems(6) = New GrapeCity.Win.ElTabelle.SortItem(COL.DETAIL5_VALUE, False, SortOrder.Ascending)
            stcItems(7) = New GrapeCity.Win.ElTabelle.SortItem(COL.ROW_NO, False, SortOrder.Ascending)

            Me.Sort(stcItems)

            ' Sort orverで線を引き直し
            For intCnt As Integer = 0 To Me.MaxRows - COL.DETAIL_ROW_CNT Step COL.DETAIL_ROW_CNT
                ' Each pair's outline is redrawn after the sort. The loop stops at MaxRows - 2, so
                ' it covers every even row and does nothing on an empty sheet.
                Me.SetBorder(New GrapeCity.Win.ElTabelle.Range(COL.DISP_GROUP_NM _
                                                             , intCnt _
                                                             , COL.DETAIL_DISP_COL_END _
                                                             , intCnt + COL.DETAIL_ROW_CNT - 1) _
                                        , New GrapeCity.Win.ElTabelle.BorderLine(Color.Black, BorderLineStyle.Thin) _
                                        , GrapeCity.Win.ElTabelle.Borders.Outline)
            Next

            stcItems = Nothing

            ' The cursor and Redraw are restored only on the success path.
            Me.Cursor = Cursors.Default
            Me.Redraw = True

            G_fncSort = True

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Recomputes the price of the pair containing intRow from its quantity, its current unit
    ''' price, the tax rounding and the item master's calculation string. It then writes the pair
    ''' back in place. Only the price changes; the cost is left as it was.
    ''' </summary>
    Public Function G_fncPriceCalc( _
                      ByRef intRow As Integer _
                    , ByRef bytTaxRound As TAX_ROUND _
                ) As Boolean
        Try

            Dim stcDetail As ItemsDetail
            Dim stcMaster As New ItemsMaster

            G_fncPriceCalc = False

            ' 値を取得
            stcDetail = G_fncGetDetail(intRow)

            ' The master is loaded by item code for its calculation string, which is passed to
            ' G_fncSumCalc.
            stcMaster.GetMaster(stcDetail.strItemsCd)

            ' Passes the fixed values 0, 999999999 and -999999999 and an empty last argument,
            ' together with the five detail values. The result is truncated to Integer by CInt.
            stcDetail.intPrice = CInt(G_fncSumCalc(stcDetail.lngQuantityValue _
                                                   , stcDetail.dblUnitPrice _
                                                   , bytTaxRound _
                                                   , stcDetail.intUnitRateValue _
                                                   , 0 _
                                                   , 999999999.0 _
                                                   , -999999999.0 _
                                                   , stcMaster.strPriceCalcIdString _
                                                   , stcDetail.strDetail1Value _
                                                   , stcDetail.strDetail2Value _
                                                   , stcDetail.strDetail3Value _
                                                   , stcDetail.strDetail4Value _
                                                   , stcDetail.strDetail5Value _
                                                   , ""))

            ' 計算済みの値を設定する。
            G_fncSetDetail(stcDetail, intRow)

            ' The rewrite goes through G_fncSetDetail with the original row, so no rows are added
            ' and the Tag holds the new price.
            G_fncPriceCalc = True

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Looks up unit prices for every pair with the given customer and price rank, then recomputes
    ''' price and cost. When blnNoZeroOnly is True, only lines whose detail number is 0 get new unit
    ''' prices; lines loaded by G_fncDisp all have 0. bytKind 1 replaces the unit price, 2 the unit
    ''' cost and 0 both; any other value replaces neither.
    ''' </summary>
    Public Function G_fncReplacePrice( _
                      ByRef strCustCd As String _
                    , ByRef strPriceRankCd As String _
                    , ByRef bytTaxRound As TAX_ROUND _
                    , Optional ByRef blnNoZeroOnly As Boolean = False _
                    , Optional ByRef bytKind As Byte = 1 _
                      ) As Boolean
        Dim stcDetail As New ItemsDetail
        Dim stcMaster As New ItemsMaster

        Try

            ' 単価検索処理で使用
            Dim stcGetUnitPriceStc As New ItemsDetail

            ' An empty sheet does nothing and still returns True.
            If Me.MaxRows > 0 Then

                ' Visits the even row of each pair.
                For intCnt As Integer = 0 To Me.MaxRows - 1 Step 2

                    stcDetail.Clear()
                    stcGetUnitPriceStc.Clear()

                    stcDetail = G_fncGetDetail(intCnt)
                    stcMaster.GetMaster(stcDetail.strItemsCd)

                    ' Lines that fail this test keep their current unit values but are still
                    ' recomputed below.
                    If stcDetail.lngDetailNo = 0 OrElse blnNoZeroOnly = False Then

                        stcDetail.strCustCd = strCustCd
                        stcDetail.strPriceRankCd = strPriceRankCd
                        ' The customer and price rank are set on the record before lookup, so
                        ' G_fncGetUnitPrice sees them.
                        stcGetUnitPriceStc = G_fncGetUnitPrice(stcDetail)

                        ' Kind 1 or 0 takes the looked-up unit price.
                        If bytKind = 1 OrElse bytKind = 0 Then
                            stcDetail.dblUnitPrice = stcGetUnitPriceStc.dblUnitPrice
                        End If

                        ' Kind 2 or 0 takes the looked-up unit cost.
                        If bytKind = 2 OrElse bytKind = 0 Then
                            stcDetail.dblUnitCost = stcGetUnitPriceStc.dblUnitCost
                        End If
                    End If

                    ' Price and cost are recomputed for every pair with the same arguments,
                    ' differing only in the unit value passed. So a pair skipped above is still
                    ' recalculated from its existing units.
                    stcDetail.intPrice = CInt(G_fncSumCalc(stcDetail.lngQuantityValue _
                                                           , stcDetail.dblUnitPrice _
                                                           , bytTaxRound _
                                                           , stcDetail.intUnitRateValue _
                                                           , 0 _
                                                           , 999999999.0 _
                                                           , -999999999.0 _
                                                           , stcMaster.strPriceCalcIdString _
                                                           , stcDetail.strDetail1Value _
                                                           , stcDetail.strDetail2Value _
                                                           , stcDetail.strDetail3Value _
                                                           , stcDetail.strDetail4Value _
                                                           , stcDetail.strDetail5Value _
                                                           , ""))

                    ' The cost uses the unit cost in place of the unit price, with the same
                    ' bounds, master string and detail values.
                    stcDetail.intCost = CInt(G_fncSumCalc(stcDetail.lngQuantityValue _
                                               , stcDetail.dblUnitCost _
                                               , bytTaxRound _
                                               , stcDetail.intUnitRateValue _
                                               , 0 _
                                               , 999999999.0 _
                                               , -999999999.0 _
                                               , stcMaster.strPriceCalcIdString _
                                               , stcDetail.strDetail1Value _
                                               , stcDetail.strDetail2Value _
                                               , stcDetail.strDetail3Value _
                                               , stcDetail.strDetail4Value _
                                               , stcDetail.strDetail5Value _
                                               , ""))


                    ' 計算済みの値を設定する。
                    G_fncSetDetail(stcDetail, intCnt)

                    ' 初期化
                    stcDetail = Nothing
                    stcGetUnitPriceStc = Nothing

                Next

            End If

            ' True means every pair was visited; any failure is rethrown instead.
            G_fncReplacePrice = True

        Catch ex As Exception
            Throw

        Finally
            stcDetail = Nothing
            stcMaster = Nothing
        End Try
    End Function
End Class
