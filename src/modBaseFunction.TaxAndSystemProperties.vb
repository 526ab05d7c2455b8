' Shared module routines that read tables through the shared G_objDbClient and push the results
' into combo boxes, tax calculations and control captions. G_fncGetEstTax depends on
' G_fncGetTaxRate for the rate effective on the estimate date, and it passes each amount to
' G_fncSumCalc. The two system property routines run the same SAT001 query: one updates a form's
' labels and the other updates a report section's controls. Every routine rethrows any exception,
' so callers see database or cast errors directly instead of a False or zero result.
Imports System.Text

Imports TORVAVIK.Common.Utility

Imports PelreFen.modBaseVariable

Imports TORVAVIK.Win
Imports TORVAVIK.Win.Controls
Imports TORVAVIK.Win.Constants

Imports DataDynamics.ActiveReports

Imports GrapeCity.Win.Input


Partial Public Module modBaseFunction


    '**
    '-------------------------------------------------------------------------------
    '　機能：部材種別区分１を基に部材種類/部材種別区分コンボボックスをセットする
    '　引数：icoSrcKindDivision - 部材種別区分１コンボボックス（ｲﾝ）
    '　　：icoKind - 部材種類コンボボックス（ｲﾝ）
    '　　：icoKindDivision - 部材種別区分コンボボックス（ｲﾝ）
    '　戻値：True - 正常、False - 異常
    '　機能：
    '　備考：
    '-------------------------------------------------------------------------------
    Public Function G_fncSetBMT111ComboAll( _
                    ByRef icoSrcKindDivision As ComboEx, _
                    ByRef icoKind As ComboEx, _
                    ByRef icoKindDivision As ComboEx) As Boolean

        ' 返り値の初期値設定
        G_fncSetBMT111ComboAll = False

        ' The Catch only rethrows, so a failure partway through the reader leaves the combos
        ' partly filled and the caller gets the exception, not False.
        Try
            Dim strSql As New StringBuilder
            Dim objDbData As System.Data.Common.DbDataReader = Nothing
            Dim strKindCode As String

            '--------------------------------------------------------------------
            'コンボボックス要素を初期化する
            '--------------------------------------------------------------------
            icoSrcKindDivision.Items.Clear()
            ' All three lists are cleared before filling, so calling this again on the same combos
            ' rebuilds them instead of appending duplicates.
            icoKind.Items.Clear()

            icoKindDivision.Items.Clear()

            'コンボボックスに要素を追加する

            '部材種別区分1の先頭には空白要素を追加する
            icoSrcKindDivision.SetItem("", -1, "")

            '========================================================================================================================================
            '部材種類マスタを呼び出す
            strSql.Append(" SELECT KIND_DIVISION ")                              ' 部材種別区分
            ' One query feeds all three combos, so each row must carry both the division columns
            ' and the kind columns.
            strSql.Append("       ,KIND_CD ")                                    ' 部材種類コード
            strSql.Append("       ,KIND_NM ")                                    ' 部材種類名称
            strSql.Append("       ,DIVISION_NM ")                                    ' 部材種別区分名称
            strSql.Append(" FROM   BMT111 ")

            strSql.Append(" WHERE  DEL_FLG = 0 ")
            ' The rows are not sorted by KIND_CD, so the duplicate check on kinds further down
            ' only collapses repeats that happen to arrive next to each other.
            strSql.Append(" ORDER  BY ")
            strSql.Append("        OUT_ORDER ")
            strSql.Append("       ,KIND_DIVISION ")

            '部材種類マスタから該当レコードを取得
            objDbData = G_objDbClient.ExecuteReader(strSql.ToString)
            Using objDbData
                'レコード件数分、処理を行う
                strKindCode = ""
                ' Each row adds one item to the source division combo and one to the division
                ' combo, with no duplicate check. A KIND_DIVISION value that appears on three rows
                ' therefore shows three times in the source division list.
                Do Until Not objDbData.Read
                    '部材種別区分１
                    icoSrcKindDivision.SetItem((objDbData("KIND_DIVISION") & ""), (objDbData("KIND_DIVISION") & ""))
                    '部材種別区分
                    icoKindDivision.SetItem((objDbData("DIVISION_NM") & ""), (objDbData("KIND_DIVISION") & ""), (objDbData("KIND_CD") & ""))
                    '部材種類
                    If strKindCode <> (objDbData("KIND_CD") & "") Then
                        ' A kind is added only when its code differs from the previous row's code.
                        ' For example, rows with codes A, A, B, A produce the kind items A, B, A.
                        icoKind.SetItem((objDbData("KIND_CD") & ":") & (objDbData("KIND_NM")), (objDbData("KIND_CD") & ""))
                    End If
                    ' Remember this row's code even when no kind item was added, so the next row
                    ' is compared against it.
                    strKindCode = (objDbData("KIND_CD") & "")
                Loop
            End Using

            ' True is set only after every row has been read without error.
            G_fncSetBMT111ComboAll = True

        Catch ex As Exception
            Throw

        End Try

    End Function


    '**
    '-------------------------------------------------------------------------------
    '　機能：消費税率を取得する関数。
    '　引数：[objStartDt]…FROM〜の日付が入ったオブジェクト　例：発生日付
    '　戻値：消費税率 例：0.05（処理が失敗した場合は0が返される）
    '　機能：
    '　備考：
    '-------------------------------------------------------------------------------
    Public Function G_fncGetTaxRate(Optional ByRef objStartDt As Object = Nothing) As Double

        ' Zero stays the result when no BMT014 row has a START_DT on or before the chosen date.
        G_fncGetTaxRate = 0

        Try
            Dim dtmStartDt As Date
            Dim sbSql As Text.StringBuilder
            Dim drData As System.Data.Common.DbDataReader

            '引数がない場合、処理日をセットする
            If objStartDt IsNot Nothing AndAlso IsDate(objStartDt) Then
                dtmStartDt = ToDate(objStartDt)
            Else
                dtmStartDt = G_objDbClient.Sysdate()
            End If

            sbSql = New Text.StringBuilder
            sbSql.Append(" SELECT TAX_RATE ")
            sbSql.Append(" FROM   BMT014, ")
            sbSql.Append("           (SELECT MAX(START_DT) AS START_DT ")
            sbSql.Append("            FROM   BMT014 ")
            ' The subquery finds the latest START_DT that is not after the chosen date. The outer
            ' query then returns the rate row(s) with exactly that start date, which makes it the
            ' rate in force on that day.
            sbSql.Append("            WHERE  START_DT <= " & UtilDate.ToSql(dtmStartDt) & ") AS A ")
            sbSql.Append(" WHERE  BMT014.START_DT = A.START_DT ")
            drData = G_objDbClient.ExecuteReader(sbSql.ToString)
            Using drData

                ' Only the first row read is used if several BMT014 rows share the same START_DT.
                If drData.Read Then
                    ' TAX_RATE is stored as a percentage and converted to a fraction. For example,
                    ' a stored 8 becomes 0.08.
                    G_fncGetTaxRate = ToDouble(drData("TAX_RATE") & "") / 100
                End If

            End Using

        Catch ex As Exception
            Throw

        End Try

    End Function


    '**
    '-------------------------------------------------------------------------------
    '　機能：見積書の請負額（消費税込）を求める
    '　　：
    '　引数：
    '　戻値：請負額（消費税込）
    '　機能：
    '　備考：金額計算方法に沿いながら、単価計(4/4)と同じ計算方法で計算を行う
    '-------------------------------------------------------------------------------
    Public Function G_fncGetEstTax(ByRef strNo1 As String, _
                                    ByRef strNo2 As String) As Long

        ' Zero is returned when the estimate row is not found, or when the customer's TAX_FLG is
        ' not 0.
        G_fncGetEstTax = 0                              ' 返り値の初期値設定

        Try
            Dim sbSql As New Text.StringBuilder

            ' 見積案件情報の検索
            sbSql.Append(" SELECT BDT012.EST_DT ")
            sbSql.Append("       ,BDT012.SALES_COST ")                          ' 販売額
            sbSql.Append("       ,BDT012.DISCOUNT ")                            ' 値引額
            sbSql.Append("       ,BMT003.TAX_FLG ")
            sbSql.Append("       ,BMT003.TAX_UNIT ")                            ' 消費税単位区分
            sbSql.Append("       ,BMT003.TAX_ROUND ")                           ' 消費税端数区分
            sbSql.Append(" FROM   (BDT011 ")
            sbSql.Append("         INNER JOIN BDT012 ")
            sbSql.Append("             ON (BDT011.EST_NO1 = BDT012.EST_NO1)) ")
            ' This is an outer join, so an estimate whose customer has no BMT003 row is still
            ' read, and its tax columns come back null.
            sbSql.Append("         LEFT OUTER JOIN BMT003 ")
            sbSql.Append("             ON (BMT003.CUST_CD = BDT011.CUST_CD) ")
            sbSql.Append(" WHERE  BDT012.EST_NO1 = " & UtilString.ToSql(strNo1))
            sbSql.Append(" AND    BDT012.EST_NO2 = " & UtilString.ToSql(strNo2))

            Using drData As System.Data.Common.DbDataReader = _
                      G_objDbClient.ExecuteReader(sbSql.ToString)

                If drData.Read Then

                    ' The tax-inclusive amount is computed only when TAX_FLG is 0. Any other value
                    ' leaves the result at zero.
                    If ToByte(drData("TAX_FLG") & "") = 0 Then

                        Dim dblTaxRate As Double                    ' 消費税率
                        Dim lngPrice As Long                        ' 請負額

                        lngPrice = 0
                        ' 消費税率を求める
                        dblTaxRate = G_fncGetTaxRate(drData("EST_DT") & "")


                        ' 消費税単位が明細ごとの場合
                        If ToByte(drData("TAX_UNIT") & "") = 1 Then

                            ' 明細ごとの計算
                            sbSql = New Text.StringBuilder
                            sbSql.Append(" SELECT BDT013.PRICE ")       ' 請負希望単価
                            sbSql.Append(" FROM   BDT013 ")
                            sbSql.Append(" WHERE  BDT013.EST_NO1 = " & UtilString.ToSql(strNo1))
                            sbSql.Append(" AND    BDT013.EST_NO2 = " & UtilString.ToSql(strNo2))
                            ' Only lines with TAX_FLG 0 are included in the taxed amount.
                            sbSql.Append(" AND    BDT013.TAX_FLG = 0 ")     ' 2009/03/19修正

                            ' The outer reader drData is still open while this second reader runs,
                            ' so the database client must allow two readers at once on its
                            ' connection.
                            Using drData2 As System.Data.Common.DbDataReader = _
                                G_objDbClient.ExecuteReader(sbSql.ToString)
                                Do While drData2.Read

                                    ' Each line price goes through G_fncSumCalc with the same rate
                                    ' and the customer's TAX_ROUND setting, and the results are
                                    ' accumulated.
                                    lngPrice = lngPrice + G_fncSumCalc(ToLong(drData2("PRICE")), dblTaxRate, ToByte(drData("TAX_ROUND") & ""), _
                                                                       1, 0, _
                                                                       0, 0, _
                                                                       "", "", "", _
                                                                       "", "", "", "")

                                Loop
                            End Using

                            ' 販売額・値引額分の計算
                            lngPrice = lngPrice + G_fncSumCalc(ToLong(drData("SALES_COST")) - ToLong(drData("DISCOUNT")), dblTaxRate, ToByte(drData("TAX_ROUND") & ""), _
                                                           1, 0, _
                                                           0, 0, _
                                                           "", "", "", _
                                                           "", "", "", "")

                        Else
                            ' 集計計算
                            sbSql = New Text.StringBuilder
                            sbSql.Append(" SELECT SUM(BDT013.PRICE) AS PRICE ")  ' 請負希望単価
                            sbSql.Append(" FROM   BDT013 ")
                            sbSql.Append(" WHERE  BDT013.EST_NO1 = " & UtilString.ToSql(strNo1))
                            sbSql.Append(" AND    BDT013.EST_NO2 = " & UtilString.ToSql(strNo2))
                            sbSql.Append(" AND    BDT013.TAX_FLG = 0 ")      ' 2009/03/19修正

                            Using drData2 As System.Data.Common.DbDataReader = _
                               G_objDbClient.ExecuteReader(sbSql.ToString)

                                ' SUM returns a single row even when no lines match, so one Read
                                ' is enough.
                                If drData2.Read Then
                                    lngPrice = ToLong(drData2("PRICE"))
                                End If

                            End Using

                            ' 販売額・値引額分の計算
                            lngPrice = lngPrice + ToLong(drData("SALES_COST")) - ToLong(drData("DISCOUNT"))

                            ' One call on the whole total means rounding happens once, unlike the
                            ' per-line branch.
                            lngPrice = G_fncSumCalc(lngPrice, dblTaxRate, ToByte(drData("TAX_ROUND") & ""), _
                                                                      1, 0, _
                                                                      0, 0, _
                                                                      "", "", "", _
                                                                      "", "", "", "")

                        End If

                        ' The result is assigned only inside the TAX_FLG branch.
                        G_fncGetEstTax = lngPrice

                    End If

                End If
            End Using

        Catch ex As Exception
            Throw

        End Try

    End Function


    '　機能：システムプロパティ情報を元に、全フォームへの適用を行う
    '　　　　主にプロジェクト名の適用などを行う
    '　引数：
    '　戻値：
    '　機能：
    '　備考：
    Public Function G_fncSystemProperty(ByRef frmForm As Form) As Boolean
        Try
            Dim sbSql As New Text.StringBuilder
            Dim objDbData As System.Data.Common.DbDataReader

            '　SYSTEM_PROPERTYデータを取得し、１件ごとにフォームから検索し
            'Name値と一致するコントロールが存在する場合、Text値を置き換える
            sbSql.Append(" SELECT * FROM SAT001 WHERE KIND_CD = " & UtilString.ToSql("SYSTEM_PROPERTY"))
            objDbData = G_objDbClient.ExecuteReader(sbSql.ToString)

            Using objDbData
                Do Until Not objDbData.Read
                    ' Find with True also searches nested child containers. Only the first match
                    ' is changed, and it must be a LabelEx, or the cast raises an exception that
                    ' the Catch rethrows.
                    If frmForm.Controls.Find(objDbData("VALUE3") & "", True).Length > 0 Then
                        CType(frmForm.Controls.Find(objDbData("VALUE3") & "", True)(0), LabelEx).Text = objDbData("VALUE2") & ""
                    End If
                Loop
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function


    '　機能：システムプロパティ情報をコレクションから検索し、
    '　　　　Text値を置き換える
    '　引数：
    '　戻値：
    '　機能：
    '　備考：
    Public Function G_fncSystemPropertyReport(ByRef objSectionCollection As ControlCollection) As Boolean
        Try
            Dim sbSql As New Text.StringBuilder
            Dim objDbData As System.Data.Common.DbDataReader
            Dim objControl As Object

            'SYSTEM_PROPERTYデータを取得し、１件ごとにフォームから検索し
            'Name値と一致するコントロールが存在する場合、Text値を置き換える
            sbSql.Append(" SELECT * FROM SAT001 WHERE KIND_CD = " & UtilString.ToSql("SYSTEM_PROPERTY"))
            objDbData = G_objDbClient.ExecuteReader(sbSql.ToString)

            Using objDbData
                Do Until Not objDbData.Read
                    ' Only the top level of the passed section collection is searched, and
                    ' objControl is late-bound, so Name is resolved at run time.
                    For Each objControl In objSectionCollection
                        If objControl.Name = (objDbData("VALUE3") & "") Then
                            ' The control is fetched again by name for the assignment, and Exit
                            ' For stops after the first matching control for this row.
                            objSectionCollection.Item(objDbData("VALUE3") & "").Text = objDbData("VALUE2") & ""
                            Exit For
                        End If
                    Next
                Loop
            End Using

        Catch ex As Exception
            Throw
        End Try
    End Function
End Module
