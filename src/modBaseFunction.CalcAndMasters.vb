' Computes line amounts from a quantity and a unit price, either by simple multiplication or
' through a text formula whose letters stand for values, and looks up names and configuration
' values in database tables through SQL built as strings. G_fncSumCalc groups the quantity into
' units, then either multiplies or passes a substituted formula to G_fncCalcFormula, and
' afterwards rounds by mode and clamps to limits. G_fncCodeToName and G_fncGetMasterName first get
' table and column names from G_fncGetMasterInfo, then run the query through
' G_objDbClient.ExecuteReader and take the NAME of the first row. The SAT001 helpers read one
' VALUE column or replace a row by deleting and then inserting it, and G_fncGetUserInfo fills the
' shared G_stcUserInfo structure. Every method rethrows any exception after its own handling.
Imports System.Text
Imports TORVAVIK.Common.Utility
Imports PelreFen.modBaseConstant
Imports PelreFen.modBaseVariable
Imports PelreFen.modBaseDraw
Imports PelreFen.modBaseStructure
Imports System.Data.Common
Imports TORVAVIK.Common.Enums

Partial Public Module modBaseFunction

    '-------------------------------------------------------------------------------
    ' 機能：商品金額計算
    '
    ' 引数：lngQuantityValue：数量
    ' 　　：dblUnitPrice：単価
    ' 戻値：商品金額
    '
    ' 備考：
    '-------------------------------------------------------------------------------
    Public Function G_fncSumCalc( _
            ByRef lngQuantityValue As Long, _
            ByRef dblUnitPrice As Double, _
            Optional ByRef bytTaxRound As TAX_ROUND = TAX_ROUND.ROUND, _
            Optional ByRef intUnit As Integer = 1, _
            Optional ByRef intPos As Integer = 0, _
            Optional ByRef dblMaxValue As Double = 0, _
            Optional ByRef dblMinValue As Double = 0, _
            Optional ByRef strPriceCalcStr As String = "", _
            Optional ByRef strA As String = "", _
            Optional ByRef strB As String = "", _
            Optional ByRef strC As String = "", _
            Optional ByRef strD As String = "", _
            Optional ByRef strE As String = "", _
            Optional ByRef strF As String = "") As Double
        ' Despite its prefix this is a Double holding the working amount; it stays 0 when the unit
        ' price is zero.
        Dim lngA As Double

        Dim intQuantity As Integer

        Try
            ' A zero unit price skips the formula, but the clamps below still run, so with
            ' dblMinValue 50 a zero price returns 50 rather than 0.
            If dblUnitPrice = 0 Then
                lngA = 0
            Else
                ' An intUnit of 0 means no grouping; otherwise the quantity is divided with
                ' floating division and passed to DecCeil, e.g. 25 pieces with intUnit 10 gives
                ' 2.5 before DecCeil.
                If intUnit = 0 Then
                    intQuantity = lngQuantityValue
                Else
                    intQuantity = DecCeil(lngQuantityValue / intUnit)
                End If

                ' The formula path sends quantity and price as text from ToString, which
                ' G_fncCalcFormula puts in place of # and @.
                If strPriceCalcStr <> "" Then
                    ' The three rounding modes make the same formula call and differ only in the
                    ' helper. Every mode other than CEIL and FLOOR, ROUND included, falls
                    ' to DecRound. intPos is passed through unchanged.
                    Select Case bytTaxRound
                        Case TAX_ROUND.CEIL
                            lngA = DecCeil(G_fncCalcFormula(strPriceCalcStr _
                                            , strA _
                                            , strB _
                                            , strC _
                                            , strD _
                                            , strE _
                                            , strF _
                                            , intQuantity.ToString _
                                            , dblUnitPrice.ToString) _
                                            , intPos)


                        Case TAX_ROUND.FLOOR
                            lngA = DecFloor(G_fncCalcFormula(strPriceCalcStr _
                                            , strA _
                                            , strB _
                                            , strC _
                                            , strD _
                                            , strE _
                                            , strF _
                                            , intQuantity.ToString _
                                            , dblUnitPrice.ToString) _
                                            , intPos)
                        Case Else
                            lngA = DecRound(G_fncCalcFormula(strPriceCalcStr _
                                            , strA _
                                            , strB _
                                            , strC _
                                            , strD _
                                            , strE _
                                            , strF _
                                            , intQuantity.ToString _
                                            , dblUnitPrice.ToString) _
                                            , intPos)
                    End Select
                Else
                    ' Without a formula the amount is quantity times unit price, rounded to intPos
                    ' by the chosen mode, e.g. 3 × 120.5 = 361.5 goes to DecRound under the
                    ' default ROUND.
                    Select Case bytTaxRound
                        Case TAX_ROUND.CEIL
                            lngA = DecCeil(UtilNumber.ToDouble(intQuantity) * dblUnitPrice, intPos)

                        Case TAX_ROUND.FLOOR
                            lngA = DecFloor(UtilNumber.ToDouble(intQuantity) * dblUnitPrice, intPos)
                        Case Else
                            lngA = DecRound(UtilNumber.ToDouble(intQuantity) * dblUnitPrice, intPos)
                    End Select

                End If
            End If
            ' A limit of 0 means no limit, so zero itself cannot be used as a cap. Max is applied
            ' before min, so when min exceeds max the min wins: with max 100, min 200 and result
            ' 150, the value becomes 100 and then 200.
            If dblMaxValue <> 0 AndAlso lngA > dblMaxValue Then
                lngA = dblMaxValue
            End If
            If dblMinValue <> 0 AndAlso lngA < dblMinValue Then
                lngA = dblMinValue
            End If

            Return lngA

        Catch objException As Exception
            lngA = 0
            Throw
        End Try
    End Function

    ''' <summary>計算式の計算</summary>
    ''' <param name="strCalcStr">計算式</param>
    ''' <param name="strA">置換値1</param>
    ''' <param name="strB">置換値2</param>
    ''' <param name="strC">置換値3</param>
    ''' <param name="strD">置換値4</param>
    ''' <param name="strE">置換値5</param>
    ''' <param name="strF">置換値6</param>
    ''' <param name="strQuantityValue">数量</param>
    ''' <param name="strUnitPrice">単価</param>
    ''' <returns>計算結果</returns>
    Public Function G_fncCalcFormula( _
            ByRef strCalcStr As String, _
            Optional ByRef strA As String = "", _
            Optional ByRef strB As String = "", _
            Optional ByRef strC As String = "", _
            Optional ByRef strD As String = "", _
            Optional ByRef strE As String = "", _
            Optional ByRef strF As String = "", _
            Optional ByRef strQuantityValue As String = "", _
            Optional ByRef strUnitPrice As String = "") As Double

        Dim intIdx As Integer

        Dim strChar As String = ""

        Dim strCalcStrAddVal As String

        Dim dblCalcVal As Double = 0

        Try
            ' An empty formula returns 0 without calling CalcFormula.
            If strCalcStr <> "" Then
                strCalcStrAddVal = ""

                ' The formula is scanned one character at a time. Uppercase A to F, # and @ are
                ' placeholders and every other character is copied unchanged; e.g. "#*@*A/100"
                ' with quantity "3", price "120" and an empty A becomes "3*120*0/100". Values are
                ' appended to a separate string, so letters inside a substituted value are not
                ' replaced again.
                For intIdx = 0 To strCalcStr.Length - 1
                    strChar = strCalcStr.Substring(intIdx, 1)
                    Select Case strChar
                        Case "A"
                            ' A value that is empty or fails IsNumeric is written as "0", so a
                            ' number still stands where the placeholder was; the same rule applies
                            ' to every placeholder below.
                            If strA <> "" AndAlso IsNumeric(strA) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strA

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If

                        Case "B"
                            If strB <> "" AndAlso IsNumeric(strB) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strB

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If

                        Case "C"
                            If strC <> "" AndAlso IsNumeric(strC) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strC

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If

                        Case "D"
                            If strD <> "" AndAlso IsNumeric(strD) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strD

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If

                        Case "E"
                            If strE <> "" AndAlso IsNumeric(strE) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strE

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If
                        Case "F"
                            If strF <> "" AndAlso IsNumeric(strF) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strF

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If

                        Case "#"
                            If strQuantityValue <> "" AndAlso IsNumeric(strQuantityValue) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strQuantityValue

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If

                        Case "@"
                            If strUnitPrice <> "" AndAlso IsNumeric(strUnitPrice) = True Then

                                strCalcStrAddVal = strCalcStrAddVal & strUnitPrice

                            Else

                                strCalcStrAddVal = strCalcStrAddVal & "0"

                            End If

                        Case Else
                            strCalcStrAddVal = strCalcStrAddVal & strCalcStr.Substring(intIdx, 1)
                    End Select
                Next
                ' The fully substituted string is evaluated by CalcFormula, and its result is
                ' returned unrounded; G_fncSumCalc applies the rounding.
                dblCalcVal = CalcFormula(strCalcStrAddVal)

            End If


            Return dblCalcVal

        Catch objException As Exception
            dblCalcVal = 0
            Throw
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 機能：コードから名称を取得
    '
    ' 引数：intMasterNo：マスタ番号
    ' 　　：objCode：コードテキストボックスオブジェクト
    ' 　　：strMsg：マスタ名
    ' 　　：strWhere：追加条件
    ' 戻値：名称
    '
    ' 備考：
    '-------------------------------------------------------------------------------
    Public Function G_fncCodeToName( _
            ByRef intMasterNo As MASTER_NO, _
            ByRef objCode As Object, _
            Optional ByRef strMsg As String = "", _
            Optional ByRef strWhere As String = "") As String

        Dim strRtn As String = ""       '処理結果

        Dim sql As StringBuilder        '結合SQL文作成用

        Dim objMaster As MasterInfo     'マスター情報

        Dim objDataReader As DbDataReader 'データリーダ

        Try
            sql = New StringBuilder()

            ' objCode is late-bound and must expose Text and Focus. Appending "" turns Nothing
            ' into an empty string, and a code that is blank or only whitespace skips the query
            ' and returns "".
            If Len(Trim(objCode.Text & "")) <> Len("") Then
                ' All table and column names in the query come from G_fncGetMasterInfo for this
                ' master number.
                objMaster = G_fncGetMasterInfo(intMasterNo)

                sql.Append("SELECT ")
                ' The aliases CODE and NAME let the reader read the same column name for every
                ' master.
                sql.Append(objMaster.strCodeColNm & " AS CODE, ")
                sql.Append(objMaster.strNameColNm & " AS NAME ")
                sql.Append("FROM ")
                ' strView is placed in the FROM clause just before the table name.
                sql.Append(objMaster.strView & " ")
                sql.Append(objMaster.strTableNm & " ")
                sql.Append("WHERE ")
                ' objCode.text works in lowercase because late-bound member lookup ignores case.
                sql.Append(objMaster.strCodeColNm & " = " & ToSql(objCode.text) & " ")

                ' When the master is flagged, logically deleted rows are excluded. DEL_FLG is
                ' unqualified, so it resolves against the FROM source.
                If objMaster.blnDelFlg = True Then
                    'DELETE_FLAG=0を追加
                    sql.Append("AND ")
                    sql.Append("DEL_FLG = 0 ")
                End If

                If strWhere <> "" Then
                    'Where指定があれば追加
                    sql.Append("AND ")
                    ' The caller's condition is wrapped in parentheses so that an OR inside it
                    ' cannot escape the preceding AND conditions.
                    sql.Append(" (").Append(strWhere).Append(") ")
                End If


                'SQL実行
                objDataReader = G_objDbClient.ExecuteReader(sql.ToString)
                ' The Finally disposes the reader even when Read, the message box or the control
                ' calls throw, and the outer Catch then rethrows.
                Try
                    ' Only the first matching row is read; any further rows are ignored.
                    If objDataReader.Read() = True Then
                        ' Appending "" makes a NULL name come back as an empty string.
                        strRtn = objDataReader.Item("NAME") & ""
                    Else
                        ' When no row is found and a master label is given, the user is told,
                        ' focus returns to the control and its text is cleared, and "" is
                        ' returned. With no label the miss is silent.
                        If strMsg <> "" Then
                            Dim strMsgText As String = "入力された" & strMsg & "は該当データが存在しません。"
                            G_fncMsgBox(strMsgText, MsgBoxStyle.Information, My.Application.Info.Title)
                            objCode.Focus()
                            objCode.Text = ""
                        End If
                    End If
                    'リソース開放
                Finally
                    If Not objDataReader Is Nothing Then
                        objDataReader.Dispose()
                    End If
                End Try
            End If
        Catch objException As Exception
            Throw
        End Try
        Return strRtn
    End Function

    '-------------------------------------------------------------------------------
    ' 機能：マスタ情報取得
    '
    ' 引数：intMasterNo：マスタ番号
    ' 戻値：マスタ情報
    '
    ' 備考：
    '-------------------------------------------------------------------------------
    Public Function G_fncGetMasterInfo _
          (ByRef intMasterNo As MASTER_NO) As MasterInfo
        ' The structure is created and then reset with Clear, so every case starts from the same
        ' blank state.
        Dim objMaster As New MasterInfo
        Try
            objMaster.Clear()

            Dim strName As String = ""
            Dim idx As Integer
            ' Each case sets display labels and sometimes column names. strName is the prefix for
            ' the default column names, and it stays empty for CODE, DETAIL_PCD and KIND_DIVISION
            ' because those cases set both column names. Unlisted numbers set nothing here.
            Select Case intMasterNo
                Case MASTER_NO.USER
                    objMaster.strMasterName = "氏名"
                    objMaster.strNameNm = "氏名"
                    strName = "USER"
                Case MASTER_NO.SECTION
                    objMaster.strMasterName = "部門"
                    strName = "SECTION"
                ' CUST also fills class, sub-table and default-join fields that relate BMT001 to
                ' BMT003; the lookups in this module do not read them.
                Case MASTER_NO.CUST
                    objMaster.strMasterName = "得意先"
                    strName = "CUST"
                    objMaster.strClassCodeNm = "営業担当者コード"
                    objMaster.strClassNameNm = "営業担当者名"
                    objMaster.strClassCodeColNm = "BMT003.SALES_USER_CD"
                    objMaster.strClassNameColNm = "BMT001.USER_NM"
                    objMaster.strSubTableNm = "BMT001"
                    objMaster.strDefWhere = " BMT001.USER_CD = BMT003.SALES_USER_CD "
                Case MASTER_NO.COMPANY
                    objMaster.strMasterName = "会社情報"
                    objMaster.strCodeNm = "会社コード"
                    objMaster.strNameNm = "会社名"
                    strName = "COMPANY"
                Case MASTER_NO.CODE
                    objMaster.strMasterName = "コード"
                    objMaster.strCodeNm = "種別コード"
                    objMaster.strNameNm = "種別名"
                    objMaster.strSubCodeNm = "コード"
                    objMaster.strSubNameNm = "値１"
                    objMaster.strCodeColNm = "KIND_CD"
                    objMaster.strNameColNm = "KIND_NM"
                    objMaster.strSubCodeColNm = "CODE"
                    objMaster.strSubNameColNm = "VALUE1"
                Case MASTER_NO.LEVEL
                    objMaster.strMasterName = "品目レベル"
                    strName = "LEVEL"
                Case MASTER_NO.ITEMS
                    objMaster.strMasterName = "品目"
                    strName = "ITEMS"
                Case MASTER_NO.DETAIL_PCD
                    objMaster.strMasterName = "品目詳細設定"
                    ' 品目詳細設定マスタ
                    ' ・コード体系：品目詳細設定の選択項目に
                    '   品目詳細設定コード, 品目詳細設定コード名称（種別コード,種別名称）
                    ' ・規定選択項目に品目詳細コード, 品目詳細コード名称（コード,値１）それぞれ指定
                    ' ・物理名はテーブル名から編集するため、ここでは指定していない
                    objMaster.strCodeNm = "品目詳細設定コード"
                    objMaster.strNameNm = "品目詳細設定名"
                    objMaster.strSubCodeNm = "品目詳細コード"
                    objMaster.strSubNameNm = "品目詳細名"
                    objMaster.strCodeColNm = "DETAIL_PCD"
                    objMaster.strNameColNm = "PCD_NM"
                    objMaster.strSubCodeColNm = "DETAIL_CODE"        '規約の選択項目に設定
                    objMaster.strSubNameColNm = "DETAIL_CODE_NM"     '規約の選択項目に設定
                    ' Only DETAIL_PCD sets blnDelFlg explicitly, so its lookups omit the DEL_FLG =
                    ' 0 condition; other masters keep whatever Clear left.
                    objMaster.blnDelFlg = False

                Case MASTER_NO.KIND_DIVISION

                    objMaster.strMasterName = "構成品種別"
                    objMaster.strCodeNm = "種別区分"
                    objMaster.strNameNm = "種別区分名"
                    objMaster.strCodeColNm = "KIND_DIVISION"
                    objMaster.strNameColNm = "KIND_DIVISION_NM"


                Case Else

            End Select

            ' Defaults are derived only for a master that received a label above, so an unlisted
            ' number returns the cleared structure.
            If objMaster.strMasterName <> "" Then
                ' The enum value becomes a number for the table name, e.g. a member whose value is
                ' 3 gets "BMT003".
                idx = intMasterNo
                ' Each field is filled only while still empty, so values set by a case above win
                ' over the derived defaults.
                If objMaster.strTableNm = "" Then
                    objMaster.strTableNm = "BMT" & idx.ToString("000")
                End If
                If objMaster.strCodeNm = "" Then
                    objMaster.strCodeNm = objMaster.strMasterName & "コード"
                End If
                If objMaster.strNameNm = "" Then
                    objMaster.strNameNm = objMaster.strMasterName & "名"
                End If
                If objMaster.strCodeColNm = "" Then
                    ' Default column names are qualified with the table, e.g. "BMT003.CUST_CD" for
                    ' strName "CUST" on table BMT003, whereas the CODE case sets the bare
                    ' "KIND_CD".
                    objMaster.strCodeColNm = objMaster.strTableNm & "." & strName & "_CD"
                End If
                If objMaster.strNameColNm = "" Then
                    objMaster.strNameColNm = objMaster.strTableNm & "." & strName & "_NM"
                End If
            End If

        Catch objException As Exception
            Throw
        Finally
            ' The return value is assigned in Finally, so it is set on normal completion, and an
            ' exception still propagates after this assignment.
            G_fncGetMasterInfo = objMaster
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 機能：コードから名称を取得
    '
    ' 引数：intMasterNo：マスター番号 
    ' 　　：strCode：コード
    ' 戻値：名称
    '
    ' 備考：
    '-------------------------------------------------------------------------------
    Public Function G_fncGetMasterName( _
            ByRef intMasterNo As MASTER_NO, _
            ByRef strCode As String) As String

        Dim strRtn As String = ""

        '処理結果
        Dim sql As StringBuilder        '結合SQL文作成用

        Dim objMaster As MasterInfo     'マスター情報

        Dim objDataReader As DbDataReader    'データリーダ

        Try
            sql = New StringBuilder()

            ' Unlike G_fncCodeToName this checks the untrimmed length, so a code of spaces still
            ' runs a query. This lookup also adds no view, no extra condition and no message.
            If Len(strCode) <> Len("") Then
                objMaster = G_fncGetMasterInfo(intMasterNo)

                sql.Append("SELECT ")
                sql.Append(objMaster.strCodeColNm & " AS CODE, ")
                sql.Append(objMaster.strNameColNm & " AS NAME ")
                sql.Append("FROM ")
                sql.Append(objMaster.strTableNm & " ")
                sql.Append("WHERE ")

                ' The code is inserted as the literal produced by ToSql.
                sql.Append(objMaster.strCodeColNm & " = " & ToSql(strCode) & " ")

                If objMaster.blnDelFlg = True Then
                    'DELETE_FLAG=0を追加
                    sql.Append("AND ")
                    sql.Append("DEL_FLG = 0 ")
                End If

                'SQL実行
                objDataReader = G_objDbClient.ExecuteReader(sql.ToString)
                Try
                    ' A missing row yields "", and a NULL name becomes "" through the
                    ' concatenation.
                    If objDataReader.Read() = True Then
                        strRtn = objDataReader.Item("NAME") & ""
                    Else
                        strRtn = ""
                    End If
                    'リソース開放
                Finally
                    If Not objDataReader Is Nothing Then
                        objDataReader.Dispose()
                    End If
                End Try
            End If
        Catch objException As Exception
            Throw
        End Try
        Return strRtn
    End Function

    ''' <summary>码表内容取得</summary>
    ''' <param name="strKindCd">种类代码</param>
    ''' <param name="strCode">代码</param>
    ''' <returns>内容</returns>
    Public Function G_fncGetSystemConfig(ByRef strKindCd As String, Optional ByRef strCode As String = "*", Optional ByRef bytValueNo As Byte = 1) As String
        '-------------------------------------------------------------------------------
        ' 机能：取得码表内容
        '
        ' 引数：strKind:种类
        ' 　　：strCode:代码
        ' 　　：bytValueNo:ＮＯ
        ' 戻値：内容
        '
        ' 备注：
        '-------------------------------------------------------------------------------

        Dim strCodeValue As String

        Dim sql As StringBuilder

        Dim objDataReader As DbDataReader

        Try

            strCodeValue = ""
            ' bytValueNo picks the column by its number, VALUE1 by default, and the alias VALUE_
            ' lets the reader use one fixed name whichever column was chosen.
            sql = New StringBuilder()

            '获取码表内容的ＳＱＬ创建
            sql.Append(" SELECT VALUE").Append(bytValueNo.ToString).Append(" AS VALUE_ ")
            sql.Append("   FROM SAT001 ")
            sql.Append("  WHERE KIND_CD = ").Append(ToSql(strKindCd))
            ' When the caller passes only the kind, strCode defaults to "*", so the row whose CODE
            ' is "*" is read.
            sql.Append("    AND CODE    = ").Append(ToSql(strCode))

            '执行取得码表内容的ＳＱＬ
            objDataReader = G_objDbClient.ExecuteReader(sql.ToString)
            Try
                ' Only the first row is read; when no row exists the method returns "".
                If objDataReader.Read() = True Then
                    strCodeValue = objDataReader.Item("VALUE_") & ""
                End If
            Finally
                If Not objDataReader Is Nothing Then
                    objDataReader.Dispose()
                End If

            End Try
        Catch objException As Exception
            strCodeValue = ""
            Throw
        End Try

        Return strCodeValue

    End Function

    ''' <summary>码表内容设定</summary>
    ''' <param name="strKindCd">种类代码</param>
    ''' <param name="strKindNm">种类名称</param>
    ''' <param name="strCode"> 代码</param>
    ''' <param name="strValue1">内容１</param>
    ''' <param name="strValue2">内容２</param>
    ''' <param name="strValue3">内容３</param>
    ''' <param name="strValue4">内容４</param>
    ''' <param name="strValue5">内容５</param>
    ''' <param name="strValue6">内容６</param>
    ''' <param name="strValue7">内容７</param>
    ''' <param name="strValue8">内容８</param>
    ''' <param name="strValue9">内容９</param>
    ''' <param name="strValue10">内容１０</param>
    ''' <param name="lngOutOrder">输出顺序</param>
    ''' <param name="strMemo">備考</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function G_fncSetSystemConfig(ByRef strKindCd As String, _
        ByRef strKindNm As String, _
        ByRef strCode As String, _
        ByRef strValue1 As String, _
        Optional ByRef strValue2 As String = "", _
        Optional ByRef strValue3 As String = "", _
        Optional ByRef strValue4 As String = "", _
        Optional ByRef strValue5 As String = "", _
        Optional ByRef strValue6 As String = "", _
        Optional ByRef strValue7 As String = "", _
        Optional ByRef strValue8 As String = "", _
        Optional ByRef strValue9 As String = "", _
        Optional ByRef strValue10 As String = "", _
        Optional ByRef lngOutOrder As Long = 0, _
        Optional ByRef strMemo As String = "") As Boolean
        '-------------------------------------------------------------------------------
        ' 机能：设置码表内容
        '
        ' 引数：strKind:种类
        ' 　　：strKindNm:种类名称
        ' 　　：strCode:代码
        ' 　　：strValue1:内容１
        ' 　　：strValue2:内容２
        ' 　　：strValue3:内容３
        ' 　　：strValue4:内容４
        ' 　　：strValue5:内容５
        ' 　　：strValue6:内容６
        ' 　　：strValue7:内容７
        ' 　　：strValue8:内容８
        ' 　　：strValue9:内容９
        ' 　　：strValue10:内容１０
        ' 　　：lngOutOrder:输出顺序
        ' 　　：strMemo:备考
        ' 戻値：処理結果
        '
        ' 备注：
        '-------------------------------------------------------------------------------
        Dim sql As StringBuilder
        Try
            ' The result stays False until both statements have run, but any failure rethrows, so
            ' in practice a caller sees either True or an exception.
            G_fncSetSystemConfig = False
            sql = New StringBuilder()

            '码表数据删除的ＳＱＬ创建
            sql.Append(" DELETE FROM SAT001 ")
            ' The row is replaced by deleting on KIND_CD and CODE and then inserting, so every
            ' column is rewritten; values the caller omits are written as ToSql of an empty string
            ' rather than kept.
            sql.Append(" WHERE  [KIND_CD] = ").Append(ToSql(strKindCd))
            sql.Append(" AND    [CODE]    = ").Append(ToSql(strCode))
            '执行码表数据删除的ＳＱＬ
            G_objDbClient.ExecuteNonQuery(sql.ToString)
            sql = New StringBuilder()

            '码表数据设置的ＳＱＬ创建
            sql.Append(" INSERT INTO	SAT001 ")
            sql.Append(" ( ")
            sql.Append("     [KIND_CD] ")
            sql.Append("    ,[CODE] ")
            sql.Append("    ,[KIND_NM] ")
            sql.Append("    ,[VALUE1] ")
            sql.Append("    ,[VALUE2] ")
            sql.Append("    ,[VALUE3] ")
            sql.Append("    ,[VALUE4] ")
            sql.Append("    ,[VALUE5] ")
            sql.Append("    ,[VALUE6] ")
            sql.Append("    ,[VALUE7] ")
            sql.Append("    ,[VALUE8] ")
            sql.Append("    ,[VALUE9] ")
            sql.Append("    ,[VALUE10] ")
            sql.Append("    ,[OUT_ORDER] ")
            sql.Append("    ,[MEMO] ")
            sql.Append(" ) ")
            sql.Append(" VALUES ")
            sql.Append(" ( ")
            sql.Append("     ").Append(ToSql(strKindCd))
            sql.Append("    ,").Append(ToSql(strCode))
            sql.Append("    ,").Append(ToSql(strKindNm))
            sql.Append("    ,").Append(ToSql(strValue1))
            sql.Append("    ,").Append(ToSql(strValue2))
            sql.Append("    ,").Append(ToSql(strValue3))
            sql.Append("    ,").Append(ToSql(strValue4))
            sql.Append("    ,").Append(ToSql(strValue5))
            sql.Append("    ,").Append(ToSql(strValue6))
            sql.Append("    ,").Append(ToSql(strValue7))
            sql.Append("    ,").Append(ToSql(strValue8))
            sql.Append("    ,").Append(ToSql(strValue9))
            sql.Append("    ,").Append(ToSql(strValue10))
            ' The output order is appended as plain numeric text, not through ToSql.
            sql.Append("    ,").Append(lngOutOrder.ToString)
            sql.Append("    ,").Append(ToSql(strMemo))
            sql.Append(" ) ")
            '执行码表数据设置的ＳＱＬ
            G_objDbClient.ExecuteNonQuery(sql.ToString)
            G_fncSetSystemConfig = True

        Catch objException As Exception
            Throw
        End Try
    End Function


    '-------------------------------------------------------------------------------

    ''' <summary>ログインユーザー情報作成</summary>
    ''' <param name="strUserCd">担当者ID</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Public Function G_fncGetUserInfo(strUserCd As String) As Boolean
        '-------------------------------------------------------------------------------
        ' 機能：ログインユーザー情報作成
        '
        ' 引数：strUserCd:担当者ID
        ' 戻値：処理結果
        '
        ' 備考：
        '-------------------------------------------------------------------------------

        Dim sql As StringBuilder        'sql作成用

        Dim objDataReader As DbDataReader

        Try
            ' The result is True for a blank or unknown user as well; only an exception signals
            ' failure.
            G_fncGetUserInfo = False
            sql = New StringBuilder()

            'グローバル変数クリア
            G_stcUserInfo.Clear()

            'ユーザー情報設定
            G_stcUserInfo.strUserCd = strUserCd
            ' After Clear only the user code is set, so when the code is blank or no row matches,
            ' the shared structure holds just that code with the other fields as Clear left them.
            If strUserCd <> "" AndAlso strUserCd <> Nothing Then
                'SQL作成
                sql.Append(" SELECT BMT001.USER_CD ")
                sql.Append("       ,BMT001.USER_NM ")
                sql.Append("       ,BMT001.USER_NM_KANA ")
                sql.Append("       ,BMT001.PSWD ")
                sql.Append("       ,BMT002.SECTION_CD ")
                sql.Append("       ,BMT002.SECTION_NM ")
                sql.Append("       ,BMT002.SECTION_NM_S ")
                sql.Append("   FROM BMT001 ")
                ' The outer join keeps a user whose section is missing or deleted; the SECTION
                ' columns are then NULL and become "" through the concatenation below.
                sql.Append("         LEFT OUTER JOIN BMT002 ")
                sql.Append("             ON (BMT002.SECTION_CD    = BMT001.SECTION_CD ")
                sql.Append("             AND BMT002.DEL_FLG       = 0 ) ")
                sql.Append("  WHERE BMT001.USER_CD       = " & ToSql(strUserCd))
                ' Logically deleted users return no row, which leaves the name empty.
                sql.Append("    AND BMT001.DEL_FLG       = 0 ")

                'SQL実行
                objDataReader = G_objDbClient.ExecuteReader(sql.ToString)
                Try

                    ' Only the name and section fields are copied into G_stcUserInfo; the password
                    ' and kana columns are selected but not stored.
                    If objDataReader.Read() = True Then
                        G_stcUserInfo.strUserNm = objDataReader.Item("USER_NM") & ""
                        G_stcUserInfo.strSectionCd = objDataReader.Item("SECTION_CD") & ""
                        G_stcUserInfo.strSectionNm = objDataReader.Item("SECTION_NM") & ""

                    End If
                Finally
                    If Not objDataReader Is Nothing Then
                        objDataReader.Dispose()
                    End If
                End Try
            End If
            G_fncGetUserInfo = True
        Catch objException As Exception
            Throw
        End Try

    End Function

End Module
