' Looks up an item's unit price and cost from the BMT024 price table, fills a group combo box,
' exports a grid sheet to an .xls file, builds numeric format strings and loads image files.
' G_fncGetUnitPrice wraps G_fncGetPrice. That function starts from the item master's default price
' and cost and replaces them with values from the first BMT024 rows whose conditions match the
' caller's details and quantity. The export works on a temporary copy of the sheet, reshapes it,
' saves and opens it. It then stores the chosen folder in the system configuration so the next
' save dialog starts there. Every method rethrows exceptions to its caller.
Imports System.Data.Common
Imports System.Text

Imports ISJ.Common.Utility
Imports ISJ.Win.Controls


Partial Public Module modBaseFunction
#Region "【価格ｔマスタ関連】"
    '------------------------------------------------------------------------------------------------------------------------
    ' 処 理 概 要：価格ｔマスタより単価情報を取得する。
    ' 戻 り 値   ：True  - 成功
    ' ：False - 失敗
    ' 作 成 情 報：2009/4/8
    ' 変 更 履 歴：
    '------------------------------------------------------------------------------------------------------------------------
    Function G_fncGetPrice( _
                    ByRef strSubkeyCd As String, _
                    ByRef strPriceRankCd As String, _
                    ByRef strItemsCd As String, _
                    ByRef lngQuantityValue As Long, _
                    ByRef strDetail1ValueIn As String, _
                    ByRef strDetail2ValueIn As String, _
                    ByRef strDetail3ValueIn As String, _
                    ByRef strDetail4ValueIn As String, _
                    ByRef strDetail5ValueIn As String, _
                    ByRef dblPrice1 As Double, _
                    ByRef dblPrice2 As Double, _
                    ByRef blnReturn As Boolean) As Boolean
        '------------------------------------------------------------------------------------------------------------------------
        ' 変数定義
        '------------------------------------------------------------------------------------------------------------------------
        Dim bytPrice1WeichtUp As Byte '売単価の優先順位
        ' Set to 1 once the cost has been taken from a row; together with the price flag it ends
        ' the row loop early.
        Dim bytPrice2WeichtUp As Byte '原単価の優先順位
        ' Reset to 1 for each row and cleared by the first condition that fails; later condition
        ' blocks are skipped once it is 0.
        Dim bytFlag As Byte '条件に当てはまり(1) or not (0)
        Dim sql As System.Text.StringBuilder
        Dim stcItemsMaster As modBaseStructure.ItemsMaster
        Dim drReader As DbDataReader
        Dim strDetail1Value As String
        Dim strDetail2Value As String
        Dim strDetail3Value As String
        Dim strDetail4Value As String
        Dim strDetail5Value As String

        Try

            ' Walks the candidate rows in priority order, so the first row whose conditions all
            ' hold supplies the price, and the first matching general row supplies the cost.
            G_fncGetPrice = False

            blnReturn = False

            '優先順位の初期化
            bytPrice1WeichtUp = 0
            bytPrice2WeichtUp = 0

            '2009.06.09 変数への代入を追加
            strDetail1Value = strDetail1ValueIn
            ' Working copies are padded below, so the caller's ByRef detail strings are never
            ' changed by this lookup.
            strDetail2Value = strDetail2ValueIn
            strDetail3Value = strDetail3ValueIn
            strDetail4Value = strDetail4ValueIn
            strDetail5Value = strDetail5ValueIn

            '初期化
            dblPrice1 = 0 ' 単価 
            dblPrice2 = 0 ' 原単価

            ' The item master supplies the type of each detail and the default price and cost used
            ' when no row matches.
            stcItemsMaster = New modBaseStructure.ItemsMaster(strItemsCd) '楽照チェック2009/07/13

            '明細１～５を検索用文字列に変換する
            If stcItemsMaster.bytDetail1Id2 = DETAIL_ID2.NUMBER Then
                ' Numeric details are left-padded to 30 characters with zeros (for example "42"
                ' becomes 28 zeros then "42"), so the exact-match test compares the padded text;
                ' the range test converts back to a number and is unaffected.
                strDetail1Value = strDetail1Value.PadLeft(30, "0"c)
            End If

            If stcItemsMaster.bytDetail2Id2 = DETAIL_ID2.NUMBER Then
                strDetail2Value = strDetail2Value.PadLeft(30, "0"c)
            End If

            If stcItemsMaster.bytDetail3Id2 = DETAIL_ID2.NUMBER Then
                strDetail3Value = strDetail3Value.PadLeft(30, "0"c)
            End If

            If stcItemsMaster.bytDetail4Id2 = DETAIL_ID2.NUMBER Then
                strDetail4Value = strDetail4Value.PadLeft(30, "0"c)
            End If

            If stcItemsMaster.bytDetail5Id2 = DETAIL_ID2.NUMBER Then
                strDetail5Value = strDetail5Value.PadLeft(30, "0"c)
            End If

            'マスタ上の標準価格数量取得
            dblPrice1 = stcItemsMaster.dblDefPrice
            ' These defaults are what the caller gets for any value that no matching row
            ' overrides.
            dblPrice2 = stcItemsMaster.dblDefCost
            sql = New StringBuilder

            sql.Append(" SELECT	BMT024.FUNC_ID, ")
            sql.Append(" 		BMT024.PRICE1, ")
            sql.Append(" 		BMT024.PRICE2, ")
            ' A NULL condition type is read as 0, meaning no condition, and it sorts after real
            ' conditions in the ORDER BY.
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL5_DC_ID), 0, BMT024.DETAIL5_DC_ID) AS DETAIL5_DC_ID, ")
            sql.Append(" 		DETAIL5_VALUE, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL4_DC_ID), 0, BMT024.DETAIL4_DC_ID) AS DETAIL4_DC_ID, ")
            sql.Append(" 		DETAIL4_VALUE, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL3_DC_ID), 0, BMT024.DETAIL3_DC_ID) AS DETAIL3_DC_ID, ")
            sql.Append(" 		DETAIL3_VALUE, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL2_DC_ID), 0, BMT024.DETAIL2_DC_ID) AS DETAIL2_DC_ID, ")
            sql.Append(" 		DETAIL2_VALUE, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL1_DC_ID), 0, BMT024.DETAIL1_DC_ID) AS DETAIL1_DC_ID, ")
            sql.Append(" 		DETAIL1_VALUE, ")
            sql.Append(" 		IIf(IsNull(BMT024.QUANTITY_DC_ID), 0, BMT024.QUANTITY_DC_ID) AS QUANTITY_DC_ID, ")
            sql.Append(" 		QUANTITY_VALUE ")
            sql.Append(" FROM	BMT024 ")
            sql.Append(" WHERE ")
            ' Three scopes are fetched for the item: general rows (FUNC_ID 0, subkey "*"),
            ' price-rank rows (FUNC_ID 1) and subkey rows (FUNC_ID 2).
            sql.Append(" 	((	FUNC_ID		= 0 ")
            sql.Append(" AND		SUBKEY_CD	= ").Append(UtilString.ToSql("*")).Append(") ")
            sql.Append(" OR	(	FUNC_ID		= 1 ")
            sql.Append(" AND		SUBKEY_CD	= ").Append(UtilString.ToSql(strPriceRankCd)).Append(") ")
            sql.Append(" OR	(	FUNC_ID		= 2 ")
            sql.Append(" AND		SUBKEY_CD	= ").Append(UtilString.ToSql(strSubkeyCd)).Append(" )) ")
            sql.Append(" AND		ITEMS_CD	= ").Append(UtilString.ToSql(strItemsCd))
            sql.Append(" ORDER BY ")
            ' Descending order puts subkey rows before rank rows before general rows. Within a
            ' scope, rows with conditions come before rows without, and higher thresholds come
            ' first, so the first match is the most specific one.
            sql.Append(" 		FUNC_ID								DESC, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL5_DC_ID), 0, BMT024.DETAIL5_DC_ID) DESC, ")
            sql.Append(" 		DETAIL5_VALUE						DESC, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL4_DC_ID), 0, BMT024.DETAIL4_DC_ID) DESC, ")
            sql.Append(" 		DETAIL4_VALUE						DESC, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL3_DC_ID), 0, BMT024.DETAIL3_DC_ID) DESC, ")
            sql.Append(" 		DETAIL3_VALUE						DESC, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL2_DC_ID), 0, BMT024.DETAIL2_DC_ID) DESC, ")
            sql.Append(" 		DETAIL2_VALUE						DESC, ")
            sql.Append(" 		IIf(IsNull(BMT024.DETAIL1_DC_ID), 0, BMT024.DETAIL1_DC_ID) DESC, ")
            sql.Append(" 		DETAIL1_VALUE						DESC, ")
            sql.Append(" 		IIf(IsNull(BMT024.QUANTITY_DC_ID), 0, BMT024.QUANTITY_DC_ID) DESC, ")
            sql.Append(" 		QUANTITY_VALUE						DESC ")

            drReader = G_objDbClient.ExecuteReader(sql.ToString())
            Try
                While drReader.Read()
                    '一致フラグの初期化                 
                    bytFlag = 1
                    '以下の条件判断の判断素子は上記の
                    '優先順位で行う。

                    If UtilNumber.ToByte(drReader("DETAIL5_DC_ID")) = 2 Then
                        ' Condition type 2 is an exact text match; appending "" turns a DBNull
                        ' value into an empty string before comparing.
                        If drReader("DETAIL5_VALUE") & "" = strDetail5Value Then
                            '一致
                        Else
                            bytFlag = 0
                        End If
                    ElseIf UtilNumber.ToByte(drReader("DETAIL5_DC_ID")) = 1 Then
                        ' Condition type 1 is a lower bound: the row matches when its stored value
                        ' is at most the caller's value. Type 0 adds no condition.
                        If UtilNumber.ToLong(drReader("DETAIL5_VALUE")) <= UtilNumber.ToLong(strDetail5Value) Then
                            '一致                         
                        Else
                            bytFlag = 0
                        End If
                    End If

                    ' Details 4 to 1 repeat the same test, each only while the row still matches.
                    If bytFlag = 1 Then

                        If UtilNumber.ToByte(drReader("DETAIL4_DC_ID")) = 2 Then
                            If drReader("DETAIL4_VALUE") & "" = strDetail4Value Then
                                '一致
                            Else
                                bytFlag = 0
                            End If
                        ElseIf UtilNumber.ToByte(drReader("DETAIL4_DC_ID")) = 1 Then
                            If UtilNumber.ToLong(drReader("DETAIL4_VALUE")) <= UtilNumber.ToLong(strDetail4Value) Then
                                '一致                               
                            Else
                                bytFlag = 0
                            End If
                        End If
                    End If

                    If bytFlag = 1 Then

                        If UtilNumber.ToByte(drReader("DETAIL3_DC_ID")) = 2 Then
                            If drReader("DETAIL3_VALUE") & "" = strDetail3Value Then
                                '一致
                            Else
                                bytFlag = 0
                            End If
                        ElseIf UtilNumber.ToByte(drReader("DETAIL3_DC_ID")) = 1 Then
                            If UtilNumber.ToLong(drReader("DETAIL3_VALUE")) <= UtilNumber.ToLong(strDetail3Value) Then
                                '一致                             
                            Else
                                bytFlag = 0
                            End If
                        End If
                    End If

                    If bytFlag = 1 Then

                        If UtilNumber.ToByte(drReader("DETAIL2_DC_ID")) = 2 Then
                            If drReader("DETAIL2_VALUE") & "" = strDetail2Value Then
                                '一致
                            Else
                                bytFlag = 0
                            End If
                        ElseIf UtilNumber.ToByte(drReader("DETAIL2_DC_ID")) = 1 Then
                            If UtilNumber.ToLong(drReader("DETAIL2_VALUE")) <= UtilNumber.ToLong(strDetail2Value) Then
                                '一致                             
                            Else
                                bytFlag = 0
                            End If
                        End If
                    End If

                    If bytFlag = 1 Then

                        If UtilNumber.ToByte(drReader("DETAIL1_DC_ID")) = 2 Then
                            If drReader("DETAIL1_VALUE") & "" = strDetail1Value Then
                                '一致
                            Else
                                bytFlag = 0
                            End If
                        ElseIf UtilNumber.ToByte(drReader("DETAIL1_DC_ID")) = 1 Then
                            If UtilNumber.ToLong(drReader("DETAIL1_VALUE")) <= UtilNumber.ToLong(strDetail1Value) Then
                                '一致
                            Else
                                bytFlag = 0
                            End If
                        End If
                    End If

                    If bytFlag = 1 Then

                        ' Quantity is compared as a number without padding. Example: rows with
                        ' lower bounds 100, 50 and 10 arrive in that order; for quantity 60, the
                        ' 100 row fails and the 50 row matches first.
                        If UtilNumber.ToByte(drReader("QUANTITY_DC_ID")) = 2 Then
                            If UtilNumber.ToLong(drReader("QUANTITY_VALUE")) = lngQuantityValue Then
                                '一致
                            Else
                                bytFlag = 0
                            End If
                        ElseIf UtilNumber.ToByte(drReader("QUANTITY_DC_ID")) = 1 Then
                            If UtilNumber.ToLong(drReader("QUANTITY_VALUE")) <= lngQuantityValue Then
                                '一致
                            Else
                                bytFlag = 0
                            End If
                        End If
                    End If
                    '価格ｔマスタに一致が存在した時、該当したリコードをあらかじめ取得していた、金額、単価にセットする。
                    If bytFlag = 1 AndAlso bytPrice1WeichtUp = 0 Then
                        '単価
                        dblPrice1 = UtilNumber.ToDouble(drReader("PRICE1"))
                        ' The price comes from the first matching row of any scope, which is the
                        ' most specific one under the sort order.
                        bytPrice1WeichtUp = 1
                    End If
                    ' The cost is taken only from general rows (FUNC_ID 0). A matching subkey or
                    ' rank row sets the price only, and the cost stays at the item default unless
                    ' a general row also matches.
                    If bytFlag = 1 AndAlso bytPrice2WeichtUp = 0 AndAlso UtilNumber.ToInt(drReader("FUNC_ID")) = 0 Then
                        'システム日付フラグの時のみ２をセットする。
                        dblPrice2 = UtilNumber.ToDouble(drReader("PRICE2"))
                        bytPrice2WeichtUp = 1
                    End If
                    ' Once both values are found, no later, less specific row can change them, so
                    ' reading stops.
                    If bytPrice1WeichtUp = 1 AndAlso bytPrice2WeichtUp = 1 Then
                        Exit While
                    End If
                End While
            Finally
                If drReader IsNot Nothing Then
                    ' The reader is disposed even when a condition check throws, so the connection
                    ' is not left with an open reader.
                    drReader.Dispose()
                End If
            End Try
            ' Both success indicators are set only after the rows have been read and the reader
            ' closed without error; failures leave as exceptions.
            G_fncGetPrice = True

            blnReturn = True

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' 呼び出し元関数名 ：単価の取得
    ''' 処理概要   ：汎用マスターより単価を取得する
    ''' 作成情報   ：2009/04/08
    ''' </summary>
    ''' <param name="stcItemsDetail"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 変更履歴   ：
    ''' </remarks>
    Public Function G_fncGetUnitPrice(ByRef stcItemsDetail As modBaseStructure.ItemsDetail) As modBaseStructure.ItemsDetail
        ' A fresh result is returned, so the caller's input structure receives no price values.
        Dim stcRetItemsDetail As New modBaseStructure.ItemsDetail

        Try

            stcRetItemsDetail.Clear()

            ' The customer code is passed as the subkey for FUNC_ID 2 rows. Price, cost and the
            ' success flag are written directly into the result's fields through ByRef.
            G_fncGetPrice(stcItemsDetail.strCustCd, _
                          stcItemsDetail.strPriceRankCd, _
                          stcItemsDetail.strItemsCd, _
                          stcItemsDetail.lngQuantityValue, _
                          stcItemsDetail.strDetail1Value, _
                          stcItemsDetail.strDetail2Value, _
                          stcItemsDetail.strDetail3Value, _
                          stcItemsDetail.strDetail4Value, _
                          stcItemsDetail.strDetail5Value, _
                          stcRetItemsDetail.dblUnitPrice, _
                          stcRetItemsDetail.dblUnitCost, _
                          stcRetItemsDetail.blnReturn)

        Catch ex As Exception
            Throw
        Finally
            ' Assigning in Finally makes the cleared or filled result the function value on the
            ' normal path.
            G_fncGetUnitPrice = stcRetItemsDetail
        End Try
    End Function
#End Region

#Region "コンボボックスの設定を行う"
    '------------------------------------------------------------------------------------------------------------------------
    ' 処 理 概 要：コンボボックスの設定を行う
    ' 作 成 情 報：2009/4/21
    ' 変 更 履 歴：
    '------------------------------------------------------------------------------------------------------------------------
    Function G_fncSetGroupCombo(ByRef icoCombo As ComboEx, _
                                ByRef stcGroup() As modBaseStructure.Group) As Boolean
        '------------------------------------------------------------------------------------------------------------------------
        ' 変数定義
        '------------------------------------------------------------------------------------------------------------------------
        Dim intLoopCnt As Integer

        ' Rebuilds the combo each time so that, after a leading blank entry with value 0, it holds
        ' exactly the given groups.
        Try
            '「すべて」「選択なし」の設定 
            icoCombo.Items.Clear()
            'コンボボックスに追加していく
            icoCombo.SetItem("", 0)

            ' A null or empty array leaves only the blank entry, and the method still returns
            ' True.
            If Not stcGroup Is Nothing AndAlso stcGroup.Length > 0 Then

                ' Groups are added in array order, with the name as text and the group number as
                ' value.
                For intLoopCnt = 0 To stcGroup.Length - 1

                    icoCombo.SetItem(stcGroup(intLoopCnt).strGroupNm, _
                                     stcGroup(intLoopCnt).intGroupNo)

                Next
            End If

            G_fncSetGroupCombo = True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "プリントイメージ取得関連"

    ''' <summary>
    ''' エルテーブルから、オブジェクトを作れないモジュールでも、顧客プリントを作れるように、用意されている関数
    ''' </summary>
    ''' <param name="eshSheet">シートオブジェクトを持つEsheetsオブジェクト</param>
    ''' <param name="strFileName">ファイル名(ファイル名用サニタイジングは行いません)</param>
    ''' <param name="blnHeaderOut">項目名設定の有無</param>
    ''' <param name="intLeftColumn">残したい左の列</param>
    ''' <param name="intRightColumn">残したい右の列</param>
    ''' <param name="blnHiddenOut">Hiddenセルを残すかどうか</param>
    ''' <returns>処理結果を返す。</returns>
    ''' <remarks></remarks>
    Public Function G_fncElTabelleSaveXlsFile(ByRef eshSheet As ISJ.Win.Controls.SheetEx, ByRef strFileName As String, Optional ByRef blnHeaderOut As Boolean = True, Optional ByRef intLeftColumn As Integer = -1, Optional ByRef intRightColumn As Integer = -1, Optional ByRef blnHiddenOut As Boolean = False) As Boolean

        Dim strOutString As String = ""
        Dim shsSheet As New ISJ.Win.Controls.SheetEx 'Eシートを一時的にこいつにコピーする
        Dim intColumn As Integer
        Dim strEditTitle As String = ""

        Try
            ' False is the result if the user cancels the save dialog; True is set only after
            ' saving and storing the folder succeed.
            G_fncElTabelleSaveXlsFile = False

            ' The last-used output folder is read from the system configuration and used as the
            ' dialog's start folder.
            Dim strFilePath As String = G_fncGetSystemConfig("SYSTEM_FILE_OUT_PATH", "*", 1)

            Using sfdSave As New SaveFileDialog
                With sfdSave
                    ' The suggested name is the given name plus "_" and the database server's
                    ' current time in yyyyMMddHHmmss form.
                    .FileName = strFileName & "_" & G_objDbClient.Sysdate.ToString("yyyyMMddHHmmss") & ".xls"

                    If System.IO.Directory.Exists(strFilePath) Then
                        .InitialDirectory = strFilePath
                    Else
                        ' If the stored folder no longer exists, the dialog opens in the user's
                        ' Documents folder.
                        .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    End If

                    .Filter = "Microsoft Office Excel ブック (*.xls)|*.xls|すべてのファイル (*.*)|*.*"
                    .Title = "Excelファイルの保存"

                    .RestoreDirectory = True

                    ' Leaving here skips the export, but the Finally block still disposes the
                    ' temporary sheet and resets the cursor.
                    If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        Exit Function
                    End If
                    strOutString = .FileName
                End With
            End Using

            eshSheet.FindForm.Cursor = Cursors.WaitCursor

            ' All edits below are made on this copy, so the displayed sheet keeps its rows and
            ' columns; only its sort state is cleared.
            shsSheet.MaxRows = eshSheet.MaxRows
            shsSheet.MaxColumns = eshSheet.MaxColumns

            shsSheet.Copy(eshSheet, _
                                New GrapeCity.Win.ElTabelle.Range("*:*"), _
                                      New GrapeCity.Win.ElTabelle.Position("A1"), _
                                      GrapeCity.Win.ElTabelle.DataTransferMode.All)

            If blnHeaderOut Then
                'ソート情報をクリア
                eshSheet.ClearSortString()

                ' Inserting row 0 moves the copied data down one row so the column captions can
                ' sit above it.
                shsSheet.InsertRow(0, False)

                shsSheet.Rows(0).Editor = New GrapeCity.Win.ElTabelle.Editors.TextEditor
                shsSheet.Rows(0).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center '項目名はセンターで
                shsSheet.Rows(0).Font = eshSheet.ColumnHeaders.Font '項目名のフォントはそのまま、項目名の種類がかわっちゃっても、なんだかなので。
                ' Each caption is copied with the user's group colours, so the header row matches
                ' the screen header.
                For intColumn = 0 To eshSheet.ColumnHeaders.MaxColumns - 1
                    shsSheet.Item(intColumn, 0).Text = eshSheet.ColumnHeaders.Item(intColumn, 0).Caption '値をコピー
                    shsSheet.Item(intColumn, 0).BackColor = G_stcUserInfo.objGroupColor
                    shsSheet.Item(intColumn, 0).ForeColor = G_stcUserInfo.objGroupFColor
                Next
            End If

            ' Right-side columns are removed before left-side ones, because removing from the left
            ' first would shift the right index. Example: 10 columns with right 6 and left 2
            ' removes columns 7 to 9, then columns 0 and 1, keeping the original columns 2 to 6.
            If intRightColumn > 0 AndAlso intRightColumn < shsSheet.MaxColumns - 1 Then
                shsSheet.RemoveColumn(intRightColumn + 1, shsSheet.MaxColumns - intRightColumn - 1, False)
            End If

            ' A left value of 0 or less (default -1) keeps every column from the start.
            If intLeftColumn > 0 AndAlso intLeftColumn <= shsSheet.MaxColumns - 1 Then
                shsSheet.RemoveColumn(0, intLeftColumn, False)
            End If

            If blnHiddenOut = False Then
                ' The loop runs from the last column down, so removing a hidden column does not
                ' shift the indexes still to be checked.
                For intColumn = shsSheet.MaxColumns - 1 To 0 Step -1
                    If shsSheet.Columns(intColumn).Hidden = True Then
                        shsSheet.RemoveColumn(intColumn, 1, False)
                    End If
                Next
            End If

            ' Thin borders in the user's line colour are drawn on every remaining cell, header row
            ' included.
            shsSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, shsSheet.MaxColumns - 1, shsSheet.MaxRows - 1), New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)

            '２７２番目の文字ぐらいで文字列が壊れる症状に対応するため
            ' " 対策を行う。
            For intColumn = 0 To strFileName.Length - 1
                ' The sheet name is built from the file name minus the listed half- and full-width
                ' symbols and full-width spaces. For example, "売上(月次)" becomes "売上月次".
                If InStr("=><+-*/%^!_|~?:(),""{};[] ＝＞＜＋－＊／％＾！＿｜￣？：（），""｛｝；［］　", strFileName.Substring(intColumn, 1)) = 0 Then
                    strEditTitle = strEditTitle + strFileName.Substring(intColumn, 1)
                End If
            Next
            If strEditTitle = "" Then

                ' If every character was removed, a fixed name is used so the sheet is never left
                ' unnamed.
                strEditTitle = "PelreFen"

            End If
            shsSheet.Name = strEditTitle
            shsSheet.SaveXlsFile(strOutString)

            If System.IO.File.Exists(strOutString) Then
                Try
                    ' Opens the saved file with the program associated with .xls files.
                    System.Diagnostics.Process.Start(strOutString)
                Catch exOpen As System.ComponentModel.Win32Exception
                    ' Mono on Linux opens no document itself: the desktop's opener (xdg-open) gets
                    ' the file where there is one; without it the file just stays saved.
                    If System.IO.File.Exists("/usr/bin/xdg-open") Then System.Diagnostics.Process.Start("/usr/bin/xdg-open", Chr(34) & strOutString & Chr(34))
                End Try
            Else
                ' The folder is still stored below even when the file is missing after saving.
                G_fncMsgBox("Excel出力に失敗しました。" & strOutString & "が存在しません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            'ファイル出力パスをシステムテーブルに上書きする

            G_objDbClient.BeginTransaction()

            Try

                ' The chosen file's folder, passed through UtilString.LeftB with 100, becomes the
                ' next dialog's start folder.
                G_fncSetSystemConfig("SYSTEM_FILE_OUT_PATH", _
                                     "ファイル出力パス", _
                                     "*", _
                                     UtilString.LeftB(System.IO.Path.GetDirectoryName(strOutString), 100), _
                                     "", _
                                     "", _
                                     "", _
                                     "", _
                                     "", _
                                     "", _
                                     "", _
                                     "", _
                                     "", _
                                     0, _
                                     "")

                G_objDbClient.Commit()
            Catch ex As Exception
                ' A failed config write is rolled back and rethrown, so the method does not return
                ' True.
                G_objDbClient.Rollback()
                Throw
            End Try

            G_fncElTabelleSaveXlsFile = True

        Catch ex As Exception
            Throw
        Finally
            ' Runs on success, cancel and failure alike: the temporary sheet is released and the
            ' form's wait cursor is reset.
            shsSheet.Dispose() 'シート破棄、シート名を付けないと戻った時にシートが付いて来ないので。
            eshSheet.FindForm.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Builds a number format of bytLength characters with bytDec decimals. With the defaults 9 and
    ''' 0, "0" is padded to "########0", becomes "######,##0", and then the loop turns it into
    ''' "###,###,##0".
    ''' </summary>
    Public Function G_fncGetFormatString(Optional ByRef bytLength As Byte = 9, Optional ByRef bytDec As Byte = 0) As String
        Dim strFormat As String

        Try
            strFormat = ""

            ' A length of 0 gives an empty format string.
            If bytLength > 0 Then
                strFormat = "0"
                If bytDec > 0 Then
                    ' For bytDec of 2 this appends ".00".
                    strFormat += "." & "0".PadRight(bytDec, "0"c)
                End If

                ' PadLeft adds nothing when the length already exceeds bytLength, so the decimals
                ' are never cut off.
                strFormat = strFormat.PadLeft(bytLength, "#"c)
                'フォーマット文字列の 0 の左にコンマ区切りを行うゼロが付く場合、全てコンマ区切りになるようにする、
                ' １０桁表示の時上桁が見えちゃうのを防ぐため
                strFormat = strFormat.Replace("###0", "#,##0")

                ' Repeats until no group of four '#' is left before a comma, so thousands
                ' separators appear over the full width.
                While strFormat.IndexOf("####,") >= 0
                    strFormat = strFormat.Replace("####,", "#,###,")
                End While

            End If
            Return strFormat
        Catch ex As Exception
            G_fncGetFormatString = ""
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 取得場所を設定された場所から取得するメソッド
    ''' </summary>
    ''' <param name="strFilePath">取得するファイルパス</param>
    ''' <returns>エラーや、ファイル不存在なら、Nothing。作ったイメージを返す</returns>
    ''' <remarks>作ったイメージは使った後に、忘れないcleanup()！！</remarks>
    Public Function G_fncGetImageFile(ByRef strFilePath As String) As System.Drawing.Image
        Try
            ' An empty path returns Nothing without any message.
            G_fncGetImageFile = Nothing

            If strFilePath <> "" Then

                '画像が存在するか調べる
                If System.IO.File.Exists(strFilePath) Then
                    ' The returned image keeps the file locked until it is disposed, so the caller
                    ' must dispose it after use.
                    G_fncGetImageFile = Image.FromFile(strFilePath)
                Else
                    ' A missing file is reported to the user, and the function returns Nothing
                    ' instead of throwing.
                    G_fncMsgBox(strFilePath & "存在しません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

            End If

        Catch ex As Exception
            G_fncGetImageFile = Nothing
            Throw
        End Try
    End Function
#End Region

End Module
