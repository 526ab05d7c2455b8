' Holds one-record structures for the item, customer and company master tables, plus working
' records for estimate detail lines, groups, master screen settings, numbering input and the
' signed-in user's display settings. The three master records load themselves through GetMaster.
' It takes its key from the argument or from the record's own code field, wipes every field with
' Clear, runs one SELECT through G_objDbClient and copies the first returned row into the fields.
' UserInfo.Clear also reads colour settings and a configuration value and loads the company record
' with code "*", so the shared database client must be usable before it is called. PriceMaster
' does no database work; it turns its item code, five detail values and quantity into one lookup
' key.
Option Explicit On

Imports ISJ.Common
Imports ISJ.Common.Utility

''-------------------------------------------------------------------------------
''システムで使用するStructure項目定義
''-------------------------------------------------------------------------------
Public Module modBaseStructure

    ''-------------------------------------------------------------------------------
    ''品目マスタ項目定義
    ''-------------------------------------------------------------------------------
    Public Structure ItemsMaster
        ''-------------------------------------------------------------------------------
        ''BMT022.ITEMS_CD        :品目コードテーブル.品目コード
        ''BMT022.ITEMS_NM        :品目コードテーブル.品目名称
        ''BMT022.LEVEL_CD        :品目コードテーブル.階層コード
        ''BMT022.END_LVL_CD      :品目コードテーブル.最下層コード
        ''BMT022.END_LVL_NM      :品目コードテーブル.最下層名称
        ''BMT022.DETAIL1_TITLE   :品目コードテーブル.単価マスタ仕訳名１
        ''BMT022.DETAIL1_ID1     :品目コードテーブル.単価マスタ仕訳識別子１
        ''BMT022.DETAIL1_ID2     :品目コードテーブル.単価マスタ仕訳識別子２
        ''BMT022.DETAIL1_PCD     :品目コードテーブル.単価マスタ仕訳コード１
        ''BMT022.DETAIL2_TITLE   :品目コードテーブル.単価マスタ仕訳名２
        ''BMT022.DETAIL2_ID1     :品目コードテーブル.単価マスタ仕訳識別子１
        ''BMT022.DETAIL2_ID2     :品目コードテーブル.単価マスタ仕訳識別子２
        ''BMT022.DETAIL2_PCD     :品目コードテーブル.単価マスタ仕訳コード２
        ''BMT022.DETAIL3_TITLE   :品目コードテーブル.単価マスタ仕訳名３
        ''BMT022.DETAIL3_ID1     :品目コードテーブル.単価マスタ仕訳識別子１
        ''BMT022.DETAIL3_ID2     :品目コードテーブル.単価マスタ仕訳識別子２
        ''BMT022.DETAIL3_PCD     :品目コードテーブル.単価マスタ仕訳コード３
        ''BMT022.DETAIL4_TITLE   :品目コードテーブル.単価マスタ仕訳名４
        ''BMT022.DETAIL4_ID1     :品目コードテーブル.単価マスタ仕訳識別子１
        ''BMT022.DETAIL4_ID2     :品目コードテーブル.単価マスタ仕訳識別子２
        ''BMT022.DETAIL4_PCD     :品目コードテーブル.単価マスタ仕訳コード４
        ''BMT022.DETAIL5_TITLE   :品目コードテーブル.単価マスタ仕訳名５
        ''BMT022.DETAIL5_ID1     :品目コードテーブル.単価マスタ仕訳識別子１
        ''BMT022.DETAIL5_ID2     :品目コードテーブル.単価マスタ仕訳識別子２
        ''BMT022.DETAIL5_PCD     :品目コードテーブル.単価マスタ仕訳コード５
        ''BMT022.QUANTITY_TITLE  :品目コードテーブル.単価マスタ数量仕訳名
        ''BMT022.QUANTITY_UNIT   :品目コードテーブル.単価マスタ数量仕訳単位
        ''BMT022.UNIT_RATE_VALUE :品目コードテーブル.単価端数処理方法
        ''BMT022.CALC_ID         :品目コードテーブル.項目算出方式
        ''BMT022.UNIT_PRICE_DEC  :品目コードテーブル.単価小数点桁数
        ''BMT022.SET_ITEMS_CD    :品目コードテーブル.セット品コード
        ''BMT022.TAX_FLG         :品目コードテーブル.課税非課税区分
        ''-------------------------------------------------------------------------------
        Dim strItemsCd As String
        ''' <summary>
        ''' These are plain Dim members of a Structure, so they are public, and every copy of the
        ''' record carries its own values. Each one mirrors a BMT022 column listed above, except
        ''' strCalcIdString, strPriceCalcIdString and strSetItemsNm, which GetMaster fills from
        ''' joined rows.
        ''' </summary>
        Dim strItemsNm As String

        Dim strLevelCd As String
        Dim strEndLvlCd As String
        Dim strEndLvlNm As String

        Dim strDetail1Title As String
        ''' <summary>
        ''' Each of the five detail slots stores its two identifiers as the DETAIL_ID1 and
        ''' DETAIL_ID2 enums. Clear sets them to FREE and EDIT. GetMaster casts the stored byte into
        ''' the enum with CType, which does no range check, so any byte read from the table is kept
        ''' as it is.
        ''' </summary>
        Dim bytDetail1Id1 As DETAIL_ID1
        Dim bytDetail1Id2 As DETAIL_ID2
        Dim strDetail1Pcd As String
        Dim strDetail2Title As String
        Dim bytDetail2Id1 As DETAIL_ID1
        Dim bytDetail2Id2 As DETAIL_ID2
        Dim strDetail2Pcd As String
        Dim strDetail3Title As String
        Dim bytDetail3Id1 As DETAIL_ID1
        Dim bytDetail3Id2 As DETAIL_ID2
        Dim strDetail3Pcd As String
        Dim strDetail4Title As String
        Dim bytDetail4Id1 As DETAIL_ID1
        Dim bytDetail4Id2 As DETAIL_ID2
        Dim strDetail4Pcd As String
        Dim strDetail5Title As String
        Dim bytDetail5Id1 As DETAIL_ID1
        Dim bytDetail5Id2 As DETAIL_ID2
        Dim strDetail5Pcd As String
        Dim strQuantityTitle As String
        Dim strQuantityUnit As String

        Dim intUnitRateValue As Integer
        Dim intCalcId As Integer            ''項目算出方式ID
        Dim strCalcIdString As String       ''項目算出方式 SAT004.VALUE2
        Dim bytUnitPriceDec As Byte         ''単価小数点桁数
        Dim strSetItemsCd As String
        ''' <summary>
        ''' Name of the item whose code is in strSetItemsCd, taken from the self-join of BMT022 in
        ''' GetMaster.
        ''' </summary>
        Dim strSetItemsNm As String
        Dim bytTaxFlg As Byte               ''課税非課税区分

        Dim intPriceCalcId As Integer       ''単価算出方式ID
        ''' <summary>
        ''' Filled from the second SAT004 join, aliased TMP004, which matches on PRICE_CALC_ID
        ''' instead of CALC_ID.
        ''' </summary>
        Dim strPriceCalcIdString As String  ''単価算出方式 SAT004.VALUE2

        ''' <summary>
        ''' Standard price and cost are Double, so they keep fractions as read from the table.
        ''' </summary>
        Dim dblDefPrice As Double           ''標準単価 BMT022.DEF_PRICE
        Dim dblDefCost As Double            ''標準原価 BMT022.DEF_COST

        Dim lngOutOrder As Long             ''出力順 BMT022.OUT_ORDER
        Dim strMemo As String               ''備考 BMT022.MEMO
        Dim bytDelFlg As Byte               ''削除フラグ BMT022.DEL_FLG

        ''-------------------------------------------------------------------------------
        ''品目マスタ項目を初期化する。
        ''-------------------------------------------------------------------------------
        Public Sub Clear()
            ' Clear resets every field: strings become empty, numbers become zero and each detail
            ' slot returns to FREE/EDIT. GetMaster calls it before querying, so a lookup that
            ' finds no row leaves the record in exactly this state instead of keeping values from
            ' an earlier load.
            strItemsCd = ""

            strItemsNm = ""

            strLevelCd = ""
            strEndLvlCd = ""
            strEndLvlNm = ""

            strDetail1Title = ""
            bytDetail1Id1 = DETAIL_ID1.FREE
            bytDetail1Id2 = DETAIL_ID2.EDIT
            strDetail1Pcd = ""
            strDetail2Title = ""
            bytDetail2Id1 = DETAIL_ID1.FREE
            bytDetail2Id2 = DETAIL_ID2.EDIT
            strDetail2Pcd = ""
            strDetail3Title = ""
            bytDetail3Id1 = DETAIL_ID1.FREE
            bytDetail3Id2 = DETAIL_ID2.EDIT
            strDetail3Pcd = ""
            strDetail4Title = ""
            bytDetail4Id1 = DETAIL_ID1.FREE
            bytDetail4Id2 = DETAIL_ID2.EDIT
            strDetail4Pcd = ""
            strDetail5Title = ""
            bytDetail5Id1 = DETAIL_ID1.FREE
            bytDetail5Id2 = DETAIL_ID2.EDIT
            strDetail5Pcd = ""
            strQuantityTitle = ""
            strQuantityUnit = ""

            intUnitRateValue = 0
            intCalcId = 0
            strCalcIdString = ""
            bytUnitPriceDec = 0
            strSetItemsCd = ""
            strSetItemsNm = ""
            bytTaxFlg = 0

            intPriceCalcId = 0
            strPriceCalcIdString = ""

            dblDefPrice = 0             'BMT022.DEF_PRICE
            dblDefCost = 0              'BMT022.DEF_COST

            lngOutOrder = 0
            strMemo = ""
            bytDelFlg = 0
        End Sub

        ''-------------------------------------------------------------------------------
        ''指定された品目コードの品目マスタから内容を取得する。
        ''-------------------------------------------------------------------------------
        Public Sub New(ByRef strInItemsCd As String)
            ' Because the constructor loads the record, New ItemsMaster(code) returns either a
            ' filled record or a cleared one when the code is empty or not found. A structure
            ' declared without this constructor skips Clear, so its strings hold Nothing rather
            ' than empty text.
            Try
                GetMaster(strInItemsCd)

            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''-------------------------------------------------------------------------------
        ''指定された品目コードの品目マスタから内容を取得する。
        ''-------------------------------------------------------------------------------
        Public Sub GetMaster(Optional ByRef strInItemsCd As String = "")
            ' GetMaster reads one BMT022 row together with the two calculation-method texts and
            ' the set item's name. Passing a code loads that item. Calling it with no argument
            ' reloads the record in place, using the code already stored in strItemsCd.
            Dim objSql As System.Text.StringBuilder
            Dim strKeyItemcd As String

            Try
                objSql = New System.Text.StringBuilder

                ''MasterKey、またはメンバー項目によってWHERE句を切り替える
                If strInItemsCd <> "" Then
                    ' A non-empty argument takes precedence over the stored code; for example
                    ' GetMaster("A1") on a record that holds "B2" loads A1.
                    strKeyItemcd = strInItemsCd
                Else
                    ' The key must be captured before Clear runs, because Clear empties
                    ' strItemsCd. If these steps were reversed, the key would be lost and the
                    ' query would be skipped.
                    strKeyItemcd = Me.strItemsCd    '品目コードを取得
                End If

                ''項目初期化
                Clear()

                ''マスタの取得
                If strKeyItemcd <> "" Then
                    ''SQL作成
                    objSql.Append(" SELECT BMT022.* ")
                    ' SAT004 is joined twice and the reader fetches columns by name, so each
                    ' lookup column gets its own alias to keep the two joins apart.
                    objSql.Append("       ,SAT004.VALUE1            AS SAT004_VALUE1 ")        ''項目算出方式区分ID
                    objSql.Append("       ,SAT004.VALUE2            AS SAT004_VALUE2 ")        ''項目算出方式
                    objSql.Append("       ,TMP004.VALUE1            AS TMP004_VALUE1 ")        ''単価算出方式区分ID
                    objSql.Append("       ,TMP004.VALUE2            AS TMP004_VALUE2 ")        ''単価算出方式
                    objSql.Append("       ,TMP022.ITEMS_NM          AS TMP022_ITEMS_NM ")
                    ' The nested parentheses group the joins left to right, each one wrapping the
                    ' result of the join before it. All three joins are LEFT OUTER, so the item
                    ' row comes back even when its CALC_ID, PRICE_CALC_ID or SET_ITEMS_CD has no
                    ' match; the joined columns are then null.
                    objSql.Append(" FROM   (((BMT022 ")
                    objSql.Append("         LEFT OUTER JOIN SAT004 ")
                    ' The first join keeps only SAT004 entries whose KIND_CD is the literal
                    ' 'BMT022.CALC_ID' and then matches FLG_ID to the item's CALC_ID; the second
                    ' join does the same for PRICE_CALC_ID.
                    objSql.Append("             ON (SAT004.KIND_CD      = 'BMT022.CALC_ID' ")
                    objSql.Append("             AND SAT004.FLG_ID       = BMT022.CALC_ID)) ")
                    objSql.Append("         LEFT OUTER JOIN SAT004 TMP004 ")
                    objSql.Append("             ON (TMP004.KIND_CD      = 'BMT022.PRICE_CALC_ID' ")
                    objSql.Append("             AND TMP004.FLG_ID       = BMT022.PRICE_CALC_ID)) ")
                    ' TMP022 is a second reference to BMT022, used to fetch the name of the item
                    ' whose code appears in this item's SET_ITEMS_CD.
                    objSql.Append("         LEFT OUTER JOIN BMT022 TMP022 ")
                    objSql.Append("             ON (TMP022.ITEMS_CD     = BMT022.SET_ITEMS_CD)) ")
                    ' The key is passed through UtilString.ToSql and appended to the statement
                    ' text; the query itself has no parameters.
                    objSql.Append(" WHERE  BMT022.ITEMS_CD = " & UtilString.ToSql(strKeyItemcd))

                    ' Using closes the reader whether the copy finishes or throws. Only the first
                    ' row is read.
                    Using objReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(objSql.ToString)
                        ' Read returns False when no item matches. In that case the record stays
                        ' cleared and no error is raised, so an empty strItemsCd after the call is
                        ' how a missing item shows.
                        If objReader.Read Then
                            ''項目に読み込んだ値を設定する
                            strItemsCd = objReader.Item("ITEMS_CD").ToString                    '品目コード
                            strItemsNm = objReader.Item("ITEMS_NM").ToString                    '品目名称
                            strLevelCd = objReader.Item("LEVEL_CD").ToString                    '階層コード
                            strEndLvlCd = objReader.Item("END_LVL_CD").ToString                    '最下層コード
                            strEndLvlNm = objReader.Item("END_LVL_NM").ToString                    '最下層名称
                            strDetail1Title = objReader.Item("DETAIL1_TITLE").ToString          '単価マスタ仕訳名１
                            ' UtilNumber.ToByte converts the column value, and CType then
                            ' reinterprets that byte as the enum.
                            bytDetail1Id1 = CType(UtilNumber.ToByte(objReader.Item("DETAIL1_ID1")), DETAIL_ID1)  '単価マスタ仕訳識別子１
                            bytDetail1Id2 = CType(UtilNumber.ToByte(objReader.Item("DETAIL1_ID2")), DETAIL_ID2)  '単価マスタ仕訳識別子２
                            strDetail1Pcd = objReader.Item("DETAIL1_PCD").ToString              '単価マスタ仕訳コード１
                            strDetail2Title = objReader.Item("DETAIL2_TITLE").ToString          '単価マスタ仕訳名２
                            bytDetail2Id1 = CType(UtilNumber.ToByte(objReader.Item("DETAIL2_ID1")), DETAIL_ID1)  '単価マスタ仕訳識別子１
                            bytDetail2Id2 = CType(UtilNumber.ToByte(objReader.Item("DETAIL2_ID2")), DETAIL_ID2)  '単価マスタ仕訳識別子２
                            strDetail2Pcd = objReader.Item("DETAIL2_PCD").ToString              '単価マスタ仕訳コード２
                            strDetail3Title = objReader.Item("DETAIL3_TITLE").ToString          '単価マスタ仕訳名３
                            bytDetail3Id1 = CType(UtilNumber.ToByte(objReader.Item("DETAIL3_ID1")), DETAIL_ID1)  '単価マスタ仕訳識別子１
                            bytDetail3Id2 = CType(UtilNumber.ToByte(objReader.Item("DETAIL3_ID2")), DETAIL_ID2)  '単価マスタ仕訳識別子２
                            strDetail3Pcd = objReader.Item("DETAIL3_PCD").ToString              '単価マスタ仕訳コード３
                            strDetail4Title = objReader.Item("DETAIL4_TITLE").ToString          '単価マスタ仕訳名４
                            bytDetail4Id1 = CType(UtilNumber.ToByte(objReader.Item("DETAIL4_ID1")), DETAIL_ID1)  '単価マスタ仕訳識別子１
                            bytDetail4Id2 = CType(UtilNumber.ToByte(objReader.Item("DETAIL4_ID2")), DETAIL_ID2)  '単価マスタ仕訳識別子２
                            strDetail4Pcd = objReader.Item("DETAIL4_PCD").ToString              '単価マスタ仕訳コード４
                            strDetail5Title = objReader.Item("DETAIL5_TITLE").ToString          '単価マスタ仕訳名５
                            bytDetail5Id1 = CType(UtilNumber.ToByte(objReader.Item("DETAIL5_ID1")), DETAIL_ID1)  '単価マスタ仕訳識別子１
                            bytDetail5Id2 = CType(UtilNumber.ToByte(objReader.Item("DETAIL5_ID2")), DETAIL_ID2)  '単価マスタ仕訳識別子２
                            strDetail5Pcd = objReader.Item("DETAIL5_PCD").ToString              '単価マスタ仕訳コード５
                            strQuantityTitle = objReader.Item("QUANTITY_TITLE").ToString        '単価マスタ数量仕訳名
                            strQuantityUnit = objReader.Item("QUANTITY_UNIT").ToString          '単価マスタ数量仕訳単位

                            intUnitRateValue = UtilNumber.ToInt(objReader.Item("UNIT_RATE_VALUE"))          '単価端数処理方法
                            ' CALC_ID is stored as a number here; its display text comes
                            ' separately from the SAT004_VALUE2 alias on the next line.
                            intCalcId = UtilNumber.ToInt(objReader.Item("CALC_ID"))              '項目算出方式
                            ' This column comes from the outer-joined SAT004 row, so it is empty
                            ' when CALC_ID has no lookup entry of that kind.
                            strCalcIdString = objReader.Item("SAT004_VALUE2").ToString
                            bytUnitPriceDec = UtilNumber.ToByte(objReader.Item("UNIT_PRICE_DEC"))            '単価小数点桁数
                            strSetItemsCd = objReader.Item("SET_ITEMS_CD").ToString                         'セット品コード
                            ' Empty when SET_ITEMS_CD is blank or names no existing item, because
                            ' the self-join is an outer join.
                            strSetItemsNm = objReader.Item("TMP022_ITEMS_NM").ToString                      'セット品名称
                            bytTaxFlg = UtilNumber.ToByte(objReader.Item("TAX_FLG"))                        '課税非課税区分

                            intPriceCalcId = UtilNumber.ToInt(objReader.Item("PRICE_CALC_ID"))              '単価算出方式
                            strPriceCalcIdString = objReader.Item("TMP004_VALUE2").ToString

                            dblDefPrice = UtilNumber.ToDouble(objReader.Item("DEF_PRICE"))                  '標準単価
                            dblDefCost = UtilNumber.ToDouble(objReader.Item("DEF_COST"))                    '標準原価

                            lngOutOrder = UtilNumber.ToLong(objReader.Item("OUT_ORDER"))                    '出力順
                            strMemo = objReader.Item("MEMO").ToString                                       '備考
                            bytDelFlg = UtilNumber.ToByte(objReader.Item("DEL_FLG"))                        '削除フラグ
                        End If
                    End Using
                End If

            Catch ex As Exception
                ' A bare Throw rethrows the original exception with its stack trace. Clear has
                ' already run by this point, so fields assigned before the failure keep their new
                ' values.
                Throw
            End Try
        End Sub

    End Structure   ''品目マスタ

    ''-------------------------------------------------------------------------------
    ''単価マスタ項目定義
    ''-------------------------------------------------------------------------------
    Public Structure PriceMaster
        ''-------------------------------------------------------------------------------
        ''単価マスタテーブル（見積用）
        ''-------------------------------------------------------------------------------
        '' 機能ID
        ''BMT042.SUBKEY_CD      :品目サブキーコード
        ''BMT042.SUBKEY_NM      :品目サブキー名称
        ''BMT042.ITEMS_CD       :品目コード
        ''BMT042.QUANTITY_VALUE :単価マスタ数量仕訳
        ''BMT042.DETAIL1_VALUE  :単価マスタ仕訳１
        ''BMT042.DETAIL2_VALUE  :単価マスタ仕訳２
        ''BMT042.DETAIL3_VALUE  :単価マスタ仕訳３
        ''BMT042.DETAIL4_VALUE  :単価マスタ仕訳４
        ''BMT042.DETAIL5_VALUE  :単価マスタ仕訳５
        ''BMT042.QUANTITY_DCID  :単価マスタ数量仕訳識別子（方式ID)
        ''BMT042.DETAIL1_DCID   :単価マスタ仕訳識別子１（方式ID)
        ''BMT042.DETAIL2_DCID   :単価マスタ仕訳識別子２（方式ID)
        ''BMT042.DETAIL3_DCID   :単価マスタ仕訳識別子３（方式ID)
        ''BMT042.DETAIL4_DCID   :単価マスタ仕訳識別子４（方式ID)
        ''BMT042.DETAIL5_DCID   :単価マスタ仕訳識別子５（方式ID)
        ''BMT042.PRICE1         :（見積-売上単価仕切率)
        ''BMT042.PRICE2         :（見積-売上単価リベート率)
        ''BMT042.MEMO           :単価マスタ備考
        ''-------------------------------------------------------------------------------

        Dim intFuncId As Integer            ''機能ID
        ''' <summary>
        ''' These fields mirror the BMT042 columns listed above. This structure has no loader, so
        ''' callers fill it directly and then use GetItemsPriceCd to build its key.
        ''' </summary>
        Dim strSubkeyCd As String
        Dim strSubkeyNm As String
        Dim strItemsCd As String
        ''' <summary>
        ''' Quantity is a Long and is appended last to the lookup key as a decimal number.
        ''' </summary>
        Dim lngQuantityValue As Long
        Dim strDetail1Value As String
        Dim strDetail2Value As String
        Dim strDetail3Value As String
        Dim strDetail4Value As String
        Dim strDetail5Value As String
        Dim intQuantityDcId As Integer              ''項目算出方式ID
        Dim intDetail1DcId As Integer               ''項目算出方式ID
        Dim intDetail2DcId As Integer               ''項目算出方式ID
        Dim intDetail3DcId As Integer               ''項目算出方式ID
        Dim intDetail4DcId As Integer               ''項目算出方式ID
        Dim intDetail5DcId As Integer               ''項目算出方式ID
        Dim dblPrice1 As Double             ''仕切
        Dim dblPrice2 As Double             ''リベート
        Dim strMemo As String               ''備考

        ''単価マスタデータを初期化する。
        Public Sub Clear()
            ' Clear resets strings to empty and numbers to zero. Afterwards GetItemsPriceCd
            ' returns the empty item code followed by five asterisks and "0".
            intFuncId = 0
            strSubkeyCd = ""
            strSubkeyNm = ""
            strItemsCd = ""
            lngQuantityValue = 0
            strDetail1Value = ""
            strDetail2Value = ""
            strDetail3Value = ""
            strDetail4Value = ""
            strDetail5Value = ""
            intQuantityDcId = 0         ''項目算出方式ID
            intDetail1DcId = 0
            intDetail2DcId = 0
            intDetail3DcId = 0
            intDetail4DcId = 0
            intDetail5DcId = 0
            dblPrice1 = 0
            dblPrice2 = 0
            strMemo = ""
        End Sub

        ''検索キーを作成する。
        Public Function GetItemsPriceCd() As String
            ' Builds the key by concatenating, with no separators: the item code, then each of the
            ' five detail values in order, with "*" for any empty value, then the quantity.
            ' Example: item "A01", detail1 "X", detail3 "Y", the others empty and quantity 10 give
            ' "A01X*Y**10".
            Dim strKey As String = ""

            Try
                strKey = strItemsCd

                ' A detail value that is Nothing also takes the "*" branch, because VB string
                ' comparison treats Nothing as equal to empty text. This matters for a PriceMaster
                ' that was never cleared.
                If strDetail1Value <> "" Then
                    strKey = strKey & strDetail1Value
                Else
                    strKey = strKey & "*"
                End If

                If strDetail2Value <> "" Then
                    strKey = strKey & strDetail2Value
                Else
                    strKey = strKey & "*"
                End If

                If strDetail3Value <> "" Then
                    strKey = strKey & strDetail3Value
                Else
                    strKey = strKey & "*"
                End If

                If strDetail4Value <> "" Then
                    strKey = strKey & strDetail4Value
                Else
                    strKey = strKey & "*"
                End If

                If strDetail5Value <> "" Then
                    strKey = strKey & strDetail5Value
                Else
                    strKey = strKey & "*"
                End If

                ' The quantity is appended in plain decimal form without grouping, so 1500 adds
                ' "1500" and a zero quantity still adds "0".
                strKey = strKey & lngQuantityValue.ToString

            Catch ex As Exception
                Throw
            End Try

            Return strKey
        End Function
    End Structure   ''単価マスタ

    ''-------------------------------------------------------------------------------
    ''取引先マスタ情報項目定義
    ''-------------------------------------------------------------------------------
    ''顧客マスタ（得意先）のみ対応
    Public Structure CustMaster
        ''-------------------------------------------------------------------------------
        ''BMT003.CUST_CD       :顧客コード
        ''BMT003.CUST_NM       :顧客名称
        ''BMT003.CUST_NM_KANA  :顧客名称カナ
        ''BMT003.FORMAL_NM1    :顧客正式名称１
        ''BMT003.FORMAL_NM2    :顧客正式名称２
        ''BMT003.FORMAL_NM3    :顧客正式名称３
        ''BMT003.ZIP_CD        :顧客郵便番号
        ''BMT003.ADDRESS1      :顧客住所１
        ''BMT003.ADDRESS2      :顧客住所２
        ''BMT003.ADDRESS3      :顧客住所３
        ''BMT003.TEL           :顧客電話番号
        ''BMT003.FAX           :顧客ファックス番号
        ''BMT003.SALES_USER_CD :営業担当者コード
        ''BMT001.USER_NM       :営業担当者名称
        ''BMT003.OUTTYP_FLG    :仕切表示フラグ
        ''BMT003.PRICE_RANK_CD :適用単価ランク
        ''BMT003.TAX_FLG       :税区分コード(課税非課税区分)
        ''BMT003.TAX_UNIT      :税区分コード（課税単位区分）
        ''BMT003.TAX_ROUND     :税端数処理
        ''BMT003.UNSETTLE_FLG  :請求区分フラグ
        ''BMT003.OUT_ORDER     :出力順
        ''BMT003.MEMO          :備考
        ''BMT003.DEL_FLG       :削除フラグ
        ''-------------------------------------------------------------------------------
        Dim strCustCd As String
        ''' <summary>
        ''' These fields mirror the BMT003 columns listed above, except strSalesUserNm, which comes
        ''' from BMT001 through the sales user code.
        ''' </summary>
        Dim strCustNm As String
        Dim strCustNmKana As String

        Dim strFormalNm1 As String
        Dim strFormalNm2 As String
        Dim strFormalNm3 As String

        Dim strZipCd As String
        Dim strAddress1 As String
        Dim strAddress2 As String
        Dim strAddress3 As String

        Dim strTel As String
        Dim strFax As String

        Dim strSalesUserCd As String
        Dim strSalesUserNm As String

        Dim bytOuttypFlg As Byte
        Dim strPriceRankCd As String
        Dim bytTaxFlg As Byte
        Dim bytTaxUnit As Byte
        Dim bytTaxRound As Byte
        Dim bytUnsettleFlg As Byte

        Dim lngOutOrder As Long
        Dim strMemo As String
        Dim bytDelFlg As Byte

        ''-------------------------------------------------------------------------------
        ''顧客マスタデータを初期化する。
        ''-------------------------------------------------------------------------------
        Public Sub Clear()
            ' Clear sets strings to empty and flags and numbers to zero. GetMaster calls it first,
            ' so a customer that is not found leaves no values from a previous load.
            strCustCd = ""
            strCustNm = ""
            strCustNmKana = ""
            strFormalNm1 = ""
            strFormalNm2 = ""
            strFormalNm3 = ""
            strZipCd = ""
            strAddress1 = ""
            strAddress2 = ""
            strAddress3 = ""
            strTel = ""
            strFax = ""
            strSalesUserCd = ""
            strSalesUserNm = ""
            bytOuttypFlg = 0
            strPriceRankCd = ""
            bytTaxFlg = 0
            bytTaxUnit = 0
            bytTaxRound = 0
            bytUnsettleFlg = 0
            lngOutOrder = 0
            strMemo = ""
            bytDelFlg = 0
        End Sub

        ''指定された顧客コードの顧客マスタから内容を取得する。
        Public Sub New(ByRef strInCustCd As String)
            ' This follows the same pattern as ItemsMaster: the record loads during construction,
            ' and any failure is rethrown unchanged.
            Try
                GetMaster(strInCustCd)

            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''指定された顧客コードの顧客マスタから内容を取得する。
        Public Sub GetMaster(Optional ByRef strInCustCd As String = "")
            ' GetMaster loads one BMT003 row plus the sales user's name. The key is the argument
            ' when one is given, otherwise the stored strCustCd, and it must be taken before Clear
            ' empties that field. An empty key skips the query and leaves the record cleared.
            Dim objSql As System.Text.StringBuilder
            Dim strKeyCd As String

            Try
                ' The StringBuilder is created unconditionally, but it is only filled and executed
                ' when the key is non-empty.
                objSql = New System.Text.StringBuilder

                ''マスタキーかメンバー項目によってWHERE句を切り替える
                If strInCustCd <> "" Then
                    strKeyCd = strInCustCd
                Else
                    strKeyCd = Me.strCustCd
                End If

                ''項目初期化
                Clear()

                ''顧客マスタの取得
                If strKeyCd <> "" Then
                    ''SQL作成
                    objSql.Append(" SELECT BMT003.* ")
                    ' The alias lets the reader fetch the joined user name as SALES_USER_NM,
                    ' alongside the BMT003 columns.
                    objSql.Append("       ,TMP001.USER_NM AS SALES_USER_NM ")
                    objSql.Append(" FROM   BMT003 ")
                    objSql.Append("         LEFT OUTER JOIN BMT001 TMP001 ")
                    ' The join is LEFT OUTER, so a customer with no sales user, or with a user
                    ' code missing from BMT001, still loads; SALES_USER_NM is then null and
                    ' becomes empty text.
                    objSql.Append("             ON (TMP001.USER_CD = BMT003.SALES_USER_CD) ")
                    objSql.Append(" WHERE  BMT003.CUST_CD = " & UtilString.ToSql(strKeyCd))

                    Using objReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(objSql.ToString)
                        If objReader.Read Then
                            ''項目に読み込んだ値を設定する
                            strCustCd = objReader.Item("CUST_CD").ToString
                            strCustNm = objReader.Item("CUST_NM").ToString
                            strCustNmKana = objReader.Item("CUST_NM_KANA").ToString
                            strFormalNm1 = objReader.Item("FORMAL_NM1").ToString
                            strFormalNm2 = objReader.Item("FORMAL_NM2").ToString
                            strFormalNm3 = objReader.Item("FORMAL_NM3").ToString

                            strZipCd = objReader.Item("ZIP_CD").ToString
                            strAddress1 = objReader.Item("ADDRESS1").ToString
                            strAddress2 = objReader.Item("ADDRESS2").ToString
                            strAddress3 = objReader.Item("ADDRESS3").ToString

                            strTel = objReader.Item("TEL").ToString
                            strFax = objReader.Item("FAX").ToString

                            strSalesUserCd = objReader.Item("SALES_USER_CD").ToString                       '営業担当者コード
                            strSalesUserNm = objReader.Item("SALES_USER_NM").ToString                       '営業担当者氏名

                            bytOuttypFlg = UtilNumber.ToByte(objReader.Item("OUTTYP_FLG"))
                            strPriceRankCd = objReader.Item("PRICE_RANK_CD").ToString                       '適用単価ランク
                            bytTaxFlg = UtilNumber.ToByte(objReader.Item("TAX_FLG"))
                            bytTaxUnit = UtilNumber.ToByte(objReader.Item("TAX_UNIT"))
                            bytTaxRound = UtilNumber.ToByte(objReader.Item("TAX_ROUND"))
                            bytUnsettleFlg = UtilNumber.ToByte(objReader.Item("UNSETTLE_FLG"))

                            lngOutOrder = UtilNumber.ToLong(objReader.Item("OUT_ORDER"))
                            strMemo = objReader.Item("MEMO").ToString
                            bytDelFlg = UtilNumber.ToByte(objReader.Item("DEL_FLG"))
                        End If
                    End Using
                End If

            Catch ex As Exception
                Throw
            End Try
        End Sub

    End Structure   ''顧客マスタ（得意先）

    ''-------------------------------------------------------------------------------
    ''会社名マスタ表の1レコード分の定義
    ''-------------------------------------------------------------------------------
    Public Structure CompanyMaster
        ''' <summary>
        ''' These fields hold one BMT011 row. bytTaxRound is typed as the TAX_ROUND enum, so the
        ''' stored byte is cast into it when loading.
        ''' </summary>
        Dim strCompanyCd As String
        Dim strCompanyNm As String
        Dim strPresidentNm As String
        Dim strEnterprise As String
        Dim strZipCd As String
        Dim strAddress1 As String
        Dim strAddress2 As String
        Dim strAddress3 As String
        Dim strTel As String
        Dim strFax As String

        Dim bytTaxRound As TAX_ROUND
        Dim strSettleM As String
        Dim strSettleD As String
        Dim strLogoFilePath As String

        ''--------------------------------------------------------------------------------
        ''会社名マスタデータを初期化する
        ''--------------------------------------------------------------------------------
        Public Sub Clear()
            ' Clear resets the company fields. GetMaster calls it before reading, so a company
            ' code with no row leaves these defaults in place.
            strCompanyCd = ""
            strCompanyNm = ""
            strPresidentNm = ""
            strEnterprise = ""
            strZipCd = ""
            strAddress1 = ""
            strAddress2 = ""
            strAddress3 = ""
            strTel = ""
            strFax = ""
            ' This field resets to the named TAX_ROUND.ROUND member. A record whose company row is
            ' not found ends up holding that value.
            bytTaxRound = TAX_ROUND.ROUND
            strSettleM = ""
            strSettleD = ""
            strLogoFilePath = ""
        End Sub

        ''会社名コードを指定したコンストラクタ.
        Public Sub New(ByRef strInCompanyCd As String)
            ' UserInfo.Clear constructs a CompanyMaster with "*" to obtain the company name.
            Try
                GetMaster(strInCompanyCd)

            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''-------------------------------------------------------------------------------
        ''指定された会社名コードの会社名マスタから内容を取得する。
        ''-------------------------------------------------------------------------------
        Public Sub GetMaster(Optional ByRef strInCompanyCd As String = "")
            ' Key precedence is the argument, then the stored strCompanyCd, then the literal "*".
            ' Calling GetMaster() on a cleared record therefore reads the row whose COMPANY_CD is
            ' "*", the same row UserInfo uses.
            Dim strKeyCd As String

            Try
                ''マスタキーかメンバー項目によってWHERE句を切り替える
                If strInCompanyCd <> "" Then
                    strKeyCd = strInCompanyCd
                ElseIf Me.strCompanyCd <> "" Then
                    strKeyCd = Me.strCompanyCd
                Else
                    strKeyCd = "*"
                End If

                ''項目初期化
                Call Clear()

                ''マスタの取得
                If strKeyCd <> "" Then
                    ' The fallback above always supplies a non-empty key, so the surrounding check
                    ' always lets this query run. Columns are then read by name from SELECT *.
                    Using objReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(" SELECT * FROM BMT011 WHERE COMPANY_CD = " & UtilString.ToSql(strKeyCd))
                        ' Only the first matching row is copied. When none exists, the fields keep
                        ' the values Clear gave them.
                        If objReader.Read Then
                            '' 会社名マスタ情報を構造体にセットする
                            Me.strCompanyCd = objReader("COMPANY_CD").ToString()
                            Me.strCompanyNm = objReader("COMPANY_NM").ToString()
                            Me.strPresidentNm = objReader("PRESIDENT_NM").ToString()
                            Me.strEnterprise = objReader("ENTERPRISE").ToString()
                            Me.strZipCd = objReader("ZIP_CD").ToString()
                            Me.strAddress1 = objReader("ADDRESS1").ToString()
                            Me.strAddress2 = objReader("ADDRESS2").ToString()
                            Me.strAddress3 = objReader("ADDRESS3").ToString()
                            Me.strTel = objReader("TEL").ToString()
                            Me.strFax = objReader("FAX").ToString()
                            ' TAX_ROUND is read as a byte and cast to the enum, and CType does not
                            ' check that the value is a defined member.
                            Me.bytTaxRound = CType(UtilNumber.ToByte(objReader("TAX_ROUND")), TAX_ROUND)
                            Me.strSettleM = objReader("SETTLE_M").ToString()
                            Me.strSettleD = objReader("SETTLE_D").ToString()
                            Me.strLogoFilePath = objReader("LOGO_FILE_PATH").ToString()
                        End If
                    End Using
                End If
            Catch ex As Exception
                Throw
            End Try
        End Sub

    End Structure  ''会社名情報

    ''-------------------------------------------------------------------------------
    ''第1階層のマスタを管理する構造体定義
    ''-------------------------------------------------------------------------------
    Public Structure Group
        Dim blnReturn As Boolean                ''戻り値(正常：True,エラー：False)
        Dim intGroupNo As Integer               ''グループNO.
        Dim strGroupNm As String                ''グループ名
        Dim intOldGroupNo As Integer
        Dim blnUseFlg As Boolean

        Public Sub Clear()
            ' Group has no loader; callers set and read the fields themselves. A Group used
            ' without Clear holds Nothing in strGroupNm rather than empty text.
            blnReturn = False
            intGroupNo = 0
            strGroupNm = ""
            intOldGroupNo = 0
            blnUseFlg = False
        End Sub
    End Structure   ''グループマスタ

    ''-------------------------------------------------------------------------------
    ''第2階層のマスタを管理する構造体定義
    ''-------------------------------------------------------------------------------
    Public Structure ItemsDetail
        ''' <summary>
        ''' Each instance carries the estimate header keys (both numbers, customer and price rank)
        ''' as well as one detail line, so every detail record repeats those header values.
        ''' </summary>
        Dim blnReturn As Boolean                ''戻り値(正常：True,エラー：False)
        '見積書ヘッダ
        Dim strNo1 As String                    '見積書No1
        Dim strNo2 As String                    '見積書No2
        Dim strCustCd As String                 ''顧客コード
        Dim strPriceRankCd As String            ''適用単価ランクコード
        '見積書品目明細
        Dim lngDetailNo As Long                 '明細No
        Dim strItemsCd As String                'BMT017.ITEMS_CD
        Dim strItemsNm As String                'BMT017.ITEMS_NM
        Dim strQuantityTitle As String          'BMT017.QUANTITY_TITLE
        Dim strDetail1Title As String           'BMT017.DETAIL1_TITLE
        Dim strDetail2Title As String           'BMT017.DETAIL2_TITLE
        Dim strDetail3Title As String           'BMT017.DETAIL3_TITLE
        Dim strDetail4Title As String           'BMT017.DETAIL4_TITLE
        Dim strDetail5Title As String           'BMT017.DETAIL5_TITLE
        Dim lngQuantityValue As Long            'BMT017.QUANTITY_VALUE
        Dim strDetail1Value As String           'BMT017.DETAIL1_VALUE
        Dim strDetail2Value As String           'BMT017.DETAIL2_VALUE
        Dim strDetail3Value As String           'BMT017.DETAIL3_VALUE
        Dim strDetail4Value As String           'BMT017.DETAIL4_VALUE
        Dim strDetail5Value As String           'BMT017.DETAIL5_VALUE
        Dim strUnit As String                   'BMT017.UNIT
        Dim dblUnitPrice As Double              ''売単価(課税後) BMT017.UNIT_PRICE
        ''' <summary>
        ''' Amounts are Integer while the unit values are Double, so the amounts hold whole numbers
        ''' within the Integer range and the unit values can carry fractions.
        ''' </summary>
        Dim intPrice As Integer                 ''売上金額(課税後)BMT017.PRICE
        Dim dblUnitCost As Double               ''原単価(課税後)BMT017.UNIT_COST
        Dim intCost As Integer                  ''原価金額(課税後)BMT017.COST

        Dim intGroupNo As Integer               'BMT017.GROUP_NO
        Dim strGroupNm As String                'BMT016.GROUP_NM
        Dim bytSalesCostFlg As Byte             'BMT017.SALES_COST_FLG
        Dim bytTaxFlg As Byte                   'BMT017.TAX_FLG
        Dim strDetailMemo As String             'BMT017.DETAIL_MEMO

        Dim strSetItemsCd As String             'BMT022.SET_ITEMS_CD 2011/06/09追加
        Dim bytUnitPriceDec As Byte             'BMT022.UNIT_PRICE_DEC 2011/06/16追加
        Dim intUnitRateValue As Integer         ''BMT022.UNIT_RATE_VALUE

        ''Structureを初期化する()
        Public Sub Clear()
            ' Most fields reset to empty or zero; the exceptions are the two flags further down.
            blnReturn = False

            strNo1 = ""
            strNo2 = ""
            strCustCd = ""
            strPriceRankCd = ""

            lngDetailNo = 0                 '明細NO.
            strItemsCd = ""                 '品目コード BMT017.ITEMS_CD
            strItemsNm = ""                 '品目名称 BMT017.ITEMS_NM
            strQuantityTitle = ""           '数量見出し BMT017.QUANTITY_TITLE
            strDetail1Title = ""
            strDetail2Title = ""
            strDetail3Title = ""
            strDetail4Title = ""
            strDetail5Title = ""
            lngQuantityValue = 0            ''BMT017.QUANTITY_VALUE数量仕訳
            strDetail1Value = ""            ''BMT017.DETAIL1_VALUE単価仕訳1
            strDetail2Value = ""            ''BMT017.DETAIL2_VALUE単価仕訳2
            strDetail3Value = ""            ''BMT017.DETAIL3_VALUE単価仕訳3
            strDetail4Value = ""            ''BMT017.DETAIL4_VALUE単価仕訳4
            strDetail5Value = ""            ''BMT017.DETAIL5_VALUE単価仕訳5
            strUnit = ""                    ''BMT017.UNIT単価単位
            dblUnitPrice = 0                ''BMT017.UNIT_PRICE	        単価[E]
            intPrice = 0                    ''BMT017.PRICE	            売上金額
            dblUnitCost = 0                 ''BMT017.UNIT_COST	        原単価[F]
            intCost = 0                     ''BMT017.COST	            原価金額[H]

            intGroupNo = 0
            strGroupNm = ""
            ' bytSalesCostFlg and bytTaxFlg reset to 1, not 0, so a new detail line starts with
            ' both flags set. ItemsMaster.Clear, by contrast, leaves its tax flag at 0.
            bytSalesCostFlg = 1
            bytTaxFlg = 1
            strDetailMemo = ""
            strSetItemsCd = ""
            bytUnitPriceDec = 0
            intUnitRateValue = 0


        End Sub
    End Structure '見積書用品目情報

    ''-------------------------------------------------------------------------------
    ''ユーザー情報を管理する構造体定義
    ''-------------------------------------------------------------------------------
    Public Structure UserInfo
        Dim strUserCd As String                 '利用者コード
        Dim strUserNm As String                 '利用者氏名
        Dim strSectionCd As String              'セクションコード
        Dim strSectionNm As String              'セクション名称
        Dim strCompanyNm As String              '会社名
        '-------------------------------------------------------------------------------
        '各コントロールフォームの色設定は、データベース上の見出し項目に保存された
        '値に基づいて設定する。
        '-------------------------------------------------------------------------------
        Dim objFuncColor As Color
        Dim objFuncFColor As Color
        Dim objGroupColor As Color
        Dim objGroupFColor As Color
        Dim objReverceColor As Color
        Dim objNeedColor As Color           '必須色（必須色 不入力で)
        Dim objSheetNeedColor As Color      'シート用必須色（必須色 不入力で)
        Dim objSheetHighlightColor As Color 'シート用強調色（移動可な色）
        Dim objSheetDisabledForeColor As Color 'シート用移動不可前景色（移動不可な色の前景色）
        Dim objSheetDisabledBackColor As Color  'シート用移動不可背景色（移動不可な色の背景色）
        Dim objSheetLineColor As Color          'シート用罫線色（ラインの色）
        Dim objSheetDelRowColor As Color        'シート用削除行色（削除行の色）
        Dim bytTaxRound As TAX_ROUND            '自社情報（端数処理方法）
        Dim bytPelreFenType As PELREFEN_TYPE        'ISJCALタイプ

        Public Sub Clear()
            ' Despite its name, Clear also loads data. It resets the user fields, sets built-in
            ' colours, reads the PELREFEN_TYPE configuration value, overrides six colours from the
            ' SYSTEM_COLOR row of SAT001 and copies the name of company "*". It therefore needs
            ' G_objDbClient to be ready, and any database error propagates out of Clear.
            Try
                ''利用者情報項目を初期化する
                strUserCd = ""
                strUserNm = ""
                strSectionCd = ""
                strSectionNm = ""
                strCompanyNm = ""

                ' These built-in colours remain in effect when no SYSTEM_COLOR row is found. An
                ' alpha of 255 makes them fully opaque.
                objFuncColor = Color.FromArgb(255, 0, 112, 112)
                objFuncFColor = Color.FromArgb(255, 255, 255, 255)                  'Color.White
                objGroupColor = Color.FromArgb(255, 137, 204, 187)
                objGroupFColor = Color.FromArgb(255, 0, 0, 0)                       'Color.Black
                objReverceColor = Color.FromArgb(255, 139, 170, 112)
                objNeedColor = Color.FromArgb(255, 255, 235, 205)                   'Color.BlanchedAlmond
                ''2011/10/28シート色設定追加 START
                objSheetNeedColor = Color.FromArgb(255, 255, 235, 205)              'Color.BlanchedAlmond
                ' The sheet colours from here down are not read from the database.
                ' objSheetNeedColor is the only one replaced later, by copying objNeedColor. The
                ' three-argument FromArgb sets alpha to 255.
                objSheetHighlightColor = Color.FromArgb(192, 192, 255)
                objSheetDisabledForeColor = Color.Black
                objSheetDisabledBackColor = Color.FromArgb(240, 240, 240)
                objSheetLineColor = Color.LightGray
                objSheetDelRowColor = Color.FromArgb(224, 224, 224)

                ''2011/10/28シート色設定追加 END
                bytTaxRound = TAX_ROUND.ROUND                                       '基本は四捨五入

                ''----------------------------------------------------------------------------
                ''ISJCALタイプ
                ''----------------------------------------------------------------------------
                bytPelreFenType = CType(UtilNumber.ToByte(G_fncGetSystemConfig("PELREFEN_TYPE", "*", 1)), PELREFEN_TYPE)

                '' システムの色設定を取得する
                Dim objSql As New System.Text.StringBuilder
                ' The SYSTEM_COLOR row with CODE "*" stores colours in VALUE1 to VALUE6. The
                ' assignments below map each column to one field, in that order.
                objSql.Append(" SELECT * ")
                objSql.Append(" FROM   SAT001 ")
                objSql.Append(" WHERE  KIND_CD = " & UtilString.ToSql("SYSTEM_COLOR"))
                objSql.Append(" AND    CODE    = " & UtilString.ToSql("*"))

                Using objReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(objSql.ToString)
                    If objReader.Read Then
                        ' Each value is appended to "" to make it a string, converted with
                        ' UtilNumber.ToLong, narrowed with CInt and then read by
                        ' ColorTranslator.FromWin32 as a Win32 colour with red in the low byte.
                        ' For example, 255 gives pure red and 65280 gives green. CInt throws
                        ' OverflowException if the stored number exceeds the Integer range.
                        objFuncColor = System.Drawing.ColorTranslator.FromWin32(CInt(UtilNumber.ToLong(objReader.Item("VALUE1") & "")))
                        objFuncFColor = System.Drawing.ColorTranslator.FromWin32(CInt(UtilNumber.ToLong(objReader.Item("VALUE2") & "")))
                        objGroupColor = System.Drawing.ColorTranslator.FromWin32(CInt(UtilNumber.ToLong(objReader.Item("VALUE3") & "")))
                        objGroupFColor = System.Drawing.ColorTranslator.FromWin32(CInt(UtilNumber.ToLong(objReader.Item("VALUE4") & "")))
                        objReverceColor = System.Drawing.ColorTranslator.FromWin32(CInt(UtilNumber.ToLong(objReader.Item("VALUE5") & "")))
                        objNeedColor = System.Drawing.ColorTranslator.FromWin32(CInt(UtilNumber.ToLong(objReader.Item("VALUE6") & "")))
                        ' This keeps the sheet's required-field colour in step with the form
                        ' colour. If no row is found, both keep the same built-in default.
                        objSheetNeedColor = objNeedColor
                    End If
                End Using

                ' Constructing the company record runs CompanyMaster.GetMaster with "*", which is
                ' a second query. If that row does not exist, strCompanyNm ends up empty.
                Dim objMaster As New CompanyMaster("*")
                ' Only the company name is copied; bytTaxRound keeps ROUND whatever TAX_ROUND
                ' value the company row holds.
                strCompanyNm = objMaster.strCompanyNm

            Catch ex As Exception
                Throw
            End Try
        End Sub
    End Structure

    ''-------------------------------------------------------------------------------
    ''マスタの情報を管理する構造体定義 ADD 2010.06.09
    ''-------------------------------------------------------------------------------
    Public Structure MasterInfo
        ''' <summary>
        ''' Each display label (the ...Nm fields) is paired with the column it refers to (the
        ''' ...ColNm fields), alongside table, sub-table and view names and any extra WHERE text.
        ''' </summary>
        Dim strMasterName As String             ''画面上に表示されるマスタ名称
        Dim strCodeNm As String                 ''コード名称
        Dim strNameNm As String                 ''名称名称
        Dim strSubCodeNm As String              ''第2コード名称
        Dim strSubNameNm As String              ''第2名称名称
        Dim strClassCodeNm As String            ''分類コード名称
        Dim strClassNameNm As String            ''分類名称
        Dim strTableNm As String                ''テーブル名
        Dim strSubTableNm As String             ''サブテーブル名
        Dim strCodeColNm As String              ''コードカラム名
        Dim strNameColNm As String              ''名称カラム名
        Dim strSubCodeColNm As String           ''第2コードカラム名
        Dim strSubNameColNm As String           ''第2名称カラム名
        Dim strClassCodeColNm As String         ''分類コードカラム名
        Dim strClassNameColNm As String         ''分類名称カラム名
        Dim blnDelFlg As Boolean                ''削除フラグを持っているかいないか
        Dim strDefWhere As String               ''デフォルトWHERE条件や外部制御コード等がある場合
        Dim strView As String                   ''ビュー指定の場合
        Dim strHiddenCodeNm As String           ''隠しコード名称
        Dim strHiddenCodeColNm As String        ''隠しコードカラム名

        ''Structureを初期化する()
        Public Sub Clear()
            ' Every text setting resets to empty, but blnDelFlg resets to True, so a cleared
            ' MasterInfo assumes the table has a delete flag until a caller sets it to False.
            strMasterName = ""
            strCodeNm = ""
            strNameNm = ""
            strSubCodeNm = ""
            strSubNameNm = ""
            strClassCodeNm = ""
            strClassNameNm = ""
            strTableNm = ""
            strSubTableNm = ""
            strCodeColNm = ""
            strNameColNm = ""
            strSubCodeColNm = ""
            strSubNameColNm = ""
            strClassCodeColNm = ""
            strClassNameColNm = ""
            blnDelFlg = True
            strDefWhere = ""
            strView = ""
            strHiddenCodeNm = ""
            strHiddenCodeColNm = ""

        End Sub
    End Structure

    ''-------------------------------------------------------------------------------
    ''No構文アクションの構造体を定義する
    ''-------------------------------------------------------------------------------
    Public Structure NoStructure
        Dim strNo1 As String                      'No1
        Dim strNo2 As String                      'No2
        Dim bytMode1 As Byte                      ''入力モード
        Dim bytMode2 As Byte                      ''入力モード
        Dim bytMode3 As Byte                      ''入力モード
        Dim blnReturn As Boolean                  '戻り値

        Public Sub Clear()
            ' Clear gives both number strings empty values, so members such as Length can be used
            ' on them. A NoStructure that was never cleared holds Nothing in those fields.
            strNo1 = ""
            strNo2 = ""
            bytMode1 = 0
            bytMode2 = 0
            bytMode3 = 0
            blnReturn = False
        End Sub

    End Structure

End Module
