' Shared helpers for list screens: they load query results into a spreadsheet grid, export it and
' show row counts, link paired combo boxes, work out the fiscal year or quarter for a date, show
' messages that also update the main form's status bar, compact the local database file, read and
' write combo cells in the grid, and check item lists. Most helpers that show a message do so
' through G_fncMsgBox, so Exclamation-style messages also appear on the status bar. Each function
' rethrows any exception it catches, so callers get errors as exceptions and not as a False
' result.
Option Strict Off
Option Explicit On

Imports JRO
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win.Controls
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Library
Imports GrapeCity.Win.ElTabelle.Removed
Imports GrapeCity.Win.ElTabelle.Library.PageSetup
Imports ActiveReports
Imports ActiveReports.Export.Text
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.ComponentModel
Imports GrapeCity.Win.BaseGrid
Imports GrapeCity.Win.MultiRow

Partial Public Module modBaseFunction

    '*************************************************
    '   機能　：　SQL文からSheetへデータを出力する
    '   返り値：　True  -> 成功　False -> 失敗
    '*************************************************
    Public Function G_fncSqlToSheet( _
        ByRef strSql As String, _
        ByRef eshSheet As Sheet, _
        Optional ByRef blnMsgOut As Boolean = True, _
        Optional ByRef intRowHeight As Integer = NUM_I_NEGATIVE_ONE, _
        Optional ByRef intMaxCnt As Integer = NUM_I_NEGATIVE_ONE _
    ) As Boolean

        ' The DataSet only holds the query result until the sheet is bound to its "List" table,
        ' and the Finally block disposes it whether or not the load succeeds.
        Dim dsSqlToSheet As DataSet = New DataSet()

        Try
            '開始部移動'
            G_fncSqlToSheet = False

            '再描画パラメータ保存'
            Dim rdwDrawingTemp As Boolean = eshSheet.Redraw
            ' Unbinding first means that when the row limit is exceeded, the sheet is left empty
            ' rather than still showing the previous result.
            eshSheet.DataSource = Nothing

            ' The adapter comes from the shared G_objDbClient, and the Using block releases it as
            ' soon as the result has been read into the DataSet.
            Using dacCommand As Object = G_objDbClient.DataAdapter(strSql)
                dacCommand.Fill(dsSqlToSheet, "List")
            End Using

            '該当件数が指定した件数を超える場合'
            If intMaxCnt > NUM_I_ZERO AndAlso dsSqlToSheet.Tables("List").Rows.Count > intMaxCnt Then

                '再描画有効化'
                eshSheet.Redraw = True

                'メッセージ表示'
                Dim msgPrompt As String = "該当データが" & intMaxCnt.ToString("#,##0") & "件を超えています。再度絞込み条件を追加してください。"
                ' When the limit is exceeded nothing is bound, yet the function still returns
                ' True, so callers cannot tell "too many rows" from success by the return value
                ' alone.
                Dim msgButtons As Integer = MsgBoxStyle.Exclamation
                Dim msgTitle As String = My.Application.Info.Title
                G_fncMsgBox( _
                    msgPrompt _
                    , msgButtons _
                    , msgTitle _
                    )

                '再描画パラメータ復元'
                eshSheet.Redraw = rdwDrawingTemp

            Else
                'Sheetにデータを設定'
                eshSheet.DataSource = dsSqlToSheet.Tables("List")

                '罫線'
                If eshSheet.MaxRows > NUM_I_ZERO Then
                    ' The border range runs from cell (0,0) to the last column and row, so a 5×10
                    ' result gets thin borders in the user's sheet line color on all 50 cells;
                    ' with zero rows no border call is made.
                    eshSheet.SetBorder( _
                        New Range( _
                            NUM_I_ZERO _
                            , NUM_I_ZERO _
                            , eshSheet.MaxColumns - 1 _
                            , eshSheet.MaxRows - 1) _
                        , New BorderLine( _
                            G_stcUserInfo.objSheetLineColor _
                            , BorderLineStyle.Thin) _
                        , Borders.All)

                    '行の高さを設定'
                    If intRowHeight > 0 Then
                        ' Row height is applied only for positive values, so the default of
                        ' NUM_I_NEGATIVE_ONE keeps the sheet's own heights.
                        eshSheet.Rows.SetAllRowsHeight(intRowHeight)
                    End If

                End If

                '件数チェック'
                If blnMsgOut Then
                    ' The empty-result message appears only when blnMsgOut is set; Redraw is
                    ' forced on so the sheet repaints while the dialog is open, then set back to
                    ' the value it had on entry.
                    If eshSheet.MaxRows = NUM_I_ZERO Then

                        '再描画有効化'
                        eshSheet.Redraw = True

                        'メッセージ表示'
                        Dim msgPrompt As String = "該当データが存在しません。"
                        Dim msgButtons As Integer = MsgBoxStyle.Information
                        Dim msgTitle As String = My.Application.Info.Title
                        G_fncMsgBox( _
                            msgPrompt _
                            , msgButtons _
                            , msgTitle _
                            )

                        '再描画パラメータ復元'
                        eshSheet.Redraw = rdwDrawingTemp
                    End If
                End If

            End If

            '終了部移動'
            G_fncSqlToSheet = True

        Catch ex As Exception
            Throw

        Finally
            dsSqlToSheet.Dispose()

        End Try

    End Function

    '*************************************************
    '   機能　：　Excelファイル出力処理
    '   返り値：　True  -> 成功　False -> 失敗
    '   機能プロシージャ：　G_fncElTabelleSaveXlsFile
    '*************************************************
    Public Function G_fncExcelOutput( _
        ByRef eshList As SheetEx, _
        ByRef strTitle As String _
    ) As Boolean

        ' Shows a message for an empty sheet and otherwise saves the sheet through
        ' G_fncElTabelleSaveXlsFile; in either case it returns True unless an exception is raised.
        Try
            G_fncExcelOutput = False

            Dim msgPrompt As String
            Dim msgButtons As Integer
            Dim msgTitle As String
            If eshList.MaxRows = NUM_I_ZERO Then
                msgPrompt = "該当データが存在しません。"
                msgButtons = MsgBoxStyle.Information
                msgTitle = My.Application.Info.Title
                G_fncMsgBox( _
                    msgPrompt _
                    , msgButtons _
                    , msgTitle _
                    )
            Else
                G_fncElTabelleSaveXlsFile(eshList, strTitle, True, -1, -1, False)
            End If

            G_fncExcelOutput = True

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function


    '*************************************************
    '   機能　：　対象件数設定処理
    '   返り値：　True  -> 成功　False -> 失敗
    '*************************************************
    Public Function G_fncSetCount( _
        ByRef lblCount As LabelEx, _
        ByRef eshList As SheetEx _
    ) As Boolean

        ' Writes the sheet's current row count to the label with thousands separators, so 1234
        ' rows shows as "対象件数 1,234件".
        Try
            G_fncSetCount = False

            lblCount.Text = "対象件数 " & eshList.MaxRows.ToString("#,##0") & "件"

            G_fncSetCount = True

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function


    '*************************************************
    '   機能　：　コンボボックスにデータを設定する
    '   引数　：　第1項：　対象コンボボックス
    '             第2項：　ソースコンボボックス
    '   返り値：　True  -> 成功　False -> 失敗
    '*************************************************
    Public Function G_fncSetDivisionCombo( _
        ByRef icoKindDivision As ComboEx, _
        ByRef icoKind As ComboEx, _
        ByRef bytKind As Byte, _
        Optional ByRef iedKindDivision As GrapeCity.Win.Input.Edit = Nothing _
    ) As Boolean

        ' intReSelectIndex ends as the division item to reselect, or -1 if no item matches the
        ' selected kind.
        Dim intIndex As Integer
        Dim intReSelectIndex As Integer = NUM_I_NEGATIVE_ONE

        Try
            G_fncSetDivisionCombo = False

            ' bytKind chooses the direction of the sync: 0 filters the division list from the kind
            ' combo, 1 sets the kind combo and edit box from the division combo, and any other
            ' value sets the division combo from the edit box text.
            If bytKind = 0 Then

                ' A division item stays visible only when its Description equals the selected
                ' kind's Value; with no kind selected, every division item is hidden.
                For intIndex = NUM_I_ZERO To icoKindDivision.Items.Count - NUM_I_ONE

                    If icoKind.SelectedItem Is Nothing OrElse icoKind.Text = "" Then
                        icoKindDivision.Items(intIndex).Visible = False

                    ElseIf icoKindDivision.Items(intIndex).Description = icoKind.SelectedItem.Value.ToString Then
                        icoKindDivision.Items(intIndex).Visible = True

                        ' The first matching item is taken as the fallback, and a matching item
                        ' that is already selected overrides it, so a current choice that still
                        ' fits the new kind is kept.
                        If intReSelectIndex = NUM_I_NEGATIVE_ONE OrElse icoKindDivision.Items(intIndex).Selected Then
                            intReSelectIndex = intIndex
                        End If

                    Else
                        icoKindDivision.Items(intIndex).Visible = False

                    End If

                Next

                icoKindDivision.SelectedIndex = intReSelectIndex

            ElseIf bytKind = 1 Then

                ' An empty division clears the kind selection and the optional edit box, so the
                ' three controls stay consistent.
                If icoKindDivision.SelectedItem Is Nothing OrElse icoKindDivision.Text = "" Then
                    icoKind.SelectedIndex = -1
                    If Not iedKindDivision Is Nothing Then
                        iedKindDivision.Text = ""
                    End If

                Else
                    ' The kind is found by its Value using the division item's Description, the
                    ' reverse of the match used in the bytKind 0 branch.
                    icoKind.SetSelectedIndex(icoKindDivision.SelectedItem.Description, GrapeCity.Win.Input.TargetMember.Value)
                    If Not iedKindDivision Is Nothing Then
                        iedKindDivision.Text = icoKindDivision.SelectedItem.Value
                    End If
                End If

            Else
                If Not iedKindDivision Is Nothing Then
                    If iedKindDivision.Text = "" Then
                        icoKindDivision.SelectedIndex = -1
                    Else
                        ' The edit box text is looked up against the division items' Value, so
                        ' typing a division code selects the matching entry.
                        icoKindDivision.SetSelectedIndex(iedKindDivision.Text, GrapeCity.Win.Input.TargetMember.Value)
                    End If
                End If

            End If

            ' The division combo is hidden whenever the selected kind's Value is "0", whichever
            ' branch ran above.
            If Not icoKind.SelectedItem Is Nothing AndAlso icoKind.SelectedItem.Value.ToString = "0" Then
                icoKindDivision.Visible = False
            Else
                icoKindDivision.Visible = True
            End If

            G_fncSetDivisionCombo = True

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function


    '*************************************************
    '   機能　：　会計年度取得
    '   返り値：　Integer -> カレンダー年度
    '*************************************************
    Public Function G_fncGetSettleYear( _
        ByRef datArgs As Date, _
        ByRef bytKindId As Byte _
    ) As Integer

        Dim datSettleD As Date
        Dim intCalSettleYear As Integer
        Dim intSettleYear As Integer
        ' Company settings are read from this CompanyMaster instance; when its month or day is
        ' outside 1–12 or 1–31, the March 31 default set below is used.
        Dim stcCompanyMaster As New CompanyMaster("")

        Dim strSettleYear As String
        Dim strSettleMonth As String
        Dim strSettleDay As String
        Dim strSystemSettleYear As String

        Try

            '決算年度初日取得               '
            '決算月と決算日から取得'
            strSettleYear = datArgs.ToString("yyyy")
            ' The fiscal year end starts as March 31 of the argument's calendar year and is
            ' replaced below when the company's month and day are valid.
            datSettleD = ToDate(strSettleYear & "/03/31")

            '会社データ読込'
            With stcCompanyMaster
                strSettleMonth = .strSettleM
                strSettleDay = .strSettleD
            End With

            'システム管理マスタ読み込み'
            strSystemSettleYear = G_fncGetSystemConfig("SETTLE_YEAR", "*", 1)

            If ToInt(strSettleMonth) >= 1 AndAlso ToInt(strSettleMonth) <= 12 _
            AndAlso ToInt(strSettleDay) >= 1 AndAlso ToInt(strSettleDay) <= 31 _
            Then

                '決算年度開始日変更'
                If ToInt(strSettleDay) >= 28 Then
                    ' A day of 28 or more is taken to mean month end: the code takes the first of
                    ' the month, adds one month and subtracts one day, so month 2 gives the 28th
                    ' or 29th as the year requires, and month 4 with day 31 gives the 30th.
                    datSettleD = DateAdd("d", -1, DateAdd("m", 1, ToDate(strSettleYear & "/" & strSettleMonth & "/01")))
                Else
                    datSettleD = ToDate(strSettleYear & "/" & strSettleMonth & "/" & strSettleDay)
                End If

            End If

            '日付比較'
            If datArgs > datSettleD Then
                ' The SETTLE_YEAR setting decides how a fiscal year is labelled. For a March 31
                ' year end and an argument in May of year Y, "0" gives Y (the year it starts) and
                ' any other value gives Y+1 (the year it ends).
                If strSystemSettleYear = "0" Then
                    intCalSettleYear = ToInt(strSettleYear)
                Else
                    intCalSettleYear = ToInt(DateAdd("yyyy", 1, datArgs).ToString("yyyy"))
                End If
            Else
                ' When the year end falls at the end of December, a date on or before it belongs
                ' to the fiscal year labelled with its own calendar year, whatever the setting.
                If datSettleD.ToString("MM") = "12" AndAlso ToInt(datSettleD.ToString("dd")) >= 28 Then
                    '会計年度がX年12月末の場合'
                    intCalSettleYear = ToInt(strSettleYear)
                    ' In both branches that reach this point, datSettleD moves back one year to
                    ' the previous year end, so that the day after it is the start of the fiscal
                    ' year that contains datArgs.
                    datSettleD = DateAdd("yyyy", -1, datSettleD)

                Else
                    If strSystemSettleYear = "0" Then
                        intCalSettleYear = ToInt(DateAdd("yyyy", -1, datArgs).ToString("yyyy"))
                    Else
                        intCalSettleYear = ToInt(strSettleYear)
                    End If

                    '始まりの年をマイナス'
                    datSettleD = DateAdd("yyyy", -1, datSettleD)

                End If
            End If

            '日付比較'
            If datArgs >= DateAdd("m", 9, DateAdd("d", 1, datSettleD)) Then
                ' Quarters count from the day after the year end. With a March 31 end, the first
                ' quarter starts April 1 and quarters 2, 3 and 4 start at 3, 6 and 9 months later,
                ' so an argument in May gives 1 and one in January gives 4.
                intSettleYear = 4

            ElseIf datArgs >= DateAdd("m", 6, DateAdd("d", 1, datSettleD)) Then
                intSettleYear = 3

            ElseIf datArgs >= DateAdd("m", 3, DateAdd("d", 1, datSettleD)) Then
                intSettleYear = 2

            Else
                intSettleYear = 1

            End If

            ' bytKindId 0 returns the fiscal year number; any other value returns the quarter, 1
            ' to 4.
            If bytKindId = 0 Then
                '種別西暦'
                G_fncGetSettleYear = intCalSettleYear
            Else
                '種別会計年度'
                G_fncGetSettleYear = intSettleYear
            End If

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function

    '*************************************************
    '   機能　：　メインフォームのステータスバーに設定
    '   返り値：　True  -> 成功　False -> 失敗
    '*************************************************
    Public Function G_fncSetStatusLabel( _
        Optional ByRef strLabelText As String = "" _
    ) As Boolean

        Try

            ' The status text goes straight to the main form's status strip label, so this only
            ' has a visible effect while that form exists.
            frmREG010.ToolStripStatusLabel.Text = strLabelText

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function

    '*************************************************
    '   機能　：　メッセージ表示
    '   返り値：　MsgBoxResult -> ボタン選択結果
    '*************************************************
    Public Function G_fncMsgBox( _
        ByRef strPrompt As String, _
        ByRef intButtons As Integer, _
        ByRef strTitle As String _
    ) As MsgBoxResult

        Try
            '返り値にMsgBoxの結果を格納'
            G_fncMsgBox = MsgBox(strPrompt, intButtons, strTitle)

            'ステータスバーが存在する場合に設定'
            If intButtons = MsgBoxStyle.Exclamation Then
                ' Only a style of exactly MsgBoxStyle.Exclamation copies the prompt, with line
                ' breaks removed, to the status bar; any other style, including Exclamation
                ' combined with buttons, clears the status bar.
                G_fncSetStatusLabel(strPrompt.Replace(vbCr, "").Replace(vbLf, "").Replace(vbCrLf, ""))
            Else
                G_fncSetStatusLabel("")
            End If

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function


    '*************************************************
    '   機能　：　データベース圧縮
    '   返り値：　True  -> 成功　False -> 失敗
    '*************************************************
    Public Function G_fncCompactDatabase() As Boolean

        Dim objJetEngine As JRO.JetEngine
        Dim strJetOleDb As String
        Dim strTmpDB As String

        G_fncCompactDatabase = False

        Try
            'Instantiate JRO.JetEngine        
            objJetEngine = New JRO.JetEngineClass()

            ' The same provider prefix is put before both the source and the destination file
            ' names to build the two Jet connection strings that the compaction needs.
            strJetOleDb = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source="
            ' Both file names are relative, so they resolve against the process's current
            ' directory and not against the executable's folder.
            strTmpDB = "PelreFen.dat.tmp"

            ' If exists .tmp file, remove it.
            If File.Exists(strTmpDB) Then
                ' Any leftover temporary file is deleted first because JRO compaction fails when
                ' its destination file already exists.
                File.Delete(strTmpDB)
            End If

            ' Compact a MDB.
            objJetEngine.CompactDatabase(strJetOleDb & "PelreFen.dat" _
                                    , strJetOleDb & strTmpDB)

            'Original file <- Compacted file '

            'PelreFen.database <- Compacted file'
            File.Copy(strTmpDB _
                    , "PelreFen.dat" _
                    , True)

            'if exists .tmp file, remove it.'
            If File.Exists(strTmpDB) Then
                ' The compacted copy overwrites the original database, and the temporary file is
                ' then removed so the next run starts clean.
                File.Delete(strTmpDB)
            End If

            G_fncCompactDatabase = True

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function


    '******************************************
    '   機能　：　SuperiorComboEditorから値を取得する
    '   返り値：　SuperiorComboEditorから取得した値
    '******************************************
    Public Function G_fncGetSupComboValue( _
        ByRef objCell As GrapeCity.Win.ElTabelle.Cell, _
        Optional ByRef objTargetMember As GrapeCity.Win.ElTabelle.Editors.TargetMember = GrapeCity.Win.ElTabelle.Editors.TargetMember.Value _
    ) As Object

        Dim intSelectIndex As Integer
        Dim editSupComboTarget As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor

        ' Nothing is returned when the cell has no selection, that is, when the cell value is -1
        ' or less.
        G_fncGetSupComboValue = Nothing

        Try

            '選択インデックス取得
            intSelectIndex = objCell.Value

            'セルのエディタをcastし、オブジェクト取得'
            editSupComboTarget = CType(objCell.Editor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)

            'セルが選択済でかつ、コンボから該当アイテムが取得できた場合'
            If intSelectIndex > -1 AndAlso editSupComboTarget.Items(intSelectIndex) IsNot Nothing Then

                'パラメータによって返す値を変える'
                If objTargetMember = GrapeCity.Win.ElTabelle.Editors.TargetMember.Description Then
                    ' The cell stores the selected item's index, so the requested member
                    ' (Description, Content, or Value by default) is read from the editor's item
                    ' at that index.
                    G_fncGetSupComboValue = editSupComboTarget.Items(intSelectIndex).Description
                ElseIf objTargetMember = GrapeCity.Win.ElTabelle.Editors.TargetMember.Content Then
                    G_fncGetSupComboValue = editSupComboTarget.Items(intSelectIndex).Content
                Else
                    G_fncGetSupComboValue = editSupComboTarget.Items(intSelectIndex).Value
                End If

            End If

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function


    '******************************************
    '   機能　：　SuperiorComboEditorに値を設定する
    '   返り値：　
    '******************************************
    Public Function G_fncSetSupComboValue( _
        ByRef objCell As GrapeCity.Win.ElTabelle.Cell, _
        ByRef strValue As String, _
        Optional ByRef objTargetMember As GrapeCity.Win.ElTabelle.Editors.TargetMember = GrapeCity.Win.ElTabelle.Editors.TargetMember.Value _
    ) As Boolean

        Dim intSelectedIndex As Integer

        Try
            'セルのエディタをcastし、オブジェクト取得'
            Dim editSupComboTarget As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = CType(objCell.Editor, GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor)
            ' When no item matches, the cell is set to index 0, so an unknown value selects the
            ' first item rather than clearing the cell.
            intSelectedIndex = editSupComboTarget.FindStringExact(strValue, -1, objTargetMember)
            If intSelectedIndex = -1 Then
                objCell.Value = 0
            Else
                objCell.Value = intSelectedIndex
            End If

        Catch ex As Exception
            Throw

        Finally

        End Try

    End Function


    '************************************************
    '   機能　：　グループ情報の取得
    '   返り値：　グループ情報配列
    '************************************************
    Public Function G_fncGetGroup( _
        ByRef strNo1 As String, _
        ByRef strNo2 As String _
    ) As Group()

        Dim intIndex As Integer
        Dim sbrSql As System.Text.StringBuilder
        Dim stcGroup() As Group

        Try
            ' The array stays Nothing when no group rows are found, so callers must check for
            ' Nothing before using its length.
            stcGroup = Nothing

            sbrSql = New System.Text.StringBuilder

            sbrSql.Append(" SELECT BDT014.* ")
            sbrSql.Append(" FROM   BDT014 ")
            ' The two estimate numbers are passed through ToSql before being added to the query
            ' text, and rows are ordered by GROUP_NO, so the array comes back in group order.
            sbrSql.Append(" WHERE  BDT014.EST_NO1 = ").Append(ToSql(strNo1))
            sbrSql.Append(" AND    BDT014.EST_NO2 = ").Append(ToSql(strNo2))
            sbrSql.Append(" ORDER  BY ")
            sbrSql.Append("        BDT014.GROUP_NO ")

            If sbrSql.ToString <> "" Then

                Using rdrCommand As DbDataReader = G_objDbClient.ExecuteReader(sbrSql.ToString)

                    intIndex = NUM_I_ZERO

                    Do While rdrCommand.Read
                        ' The array grows by one element for each row read, so its length always
                        ' equals the number of rows returned.
                        ReDim Preserve stcGroup(intIndex)

                        stcGroup(intIndex).intGroupNo = ToLong(rdrCommand.Item("GROUP_NO"))
                        ' Appending "" makes a database null group name an empty string instead of
                        ' DBNull.
                        stcGroup(intIndex).strGroupNm = rdrCommand.Item("GROUP_NM") & ""

                        intIndex = intIndex + NUM_I_ONE
                    Loop

                End Using

            End If

            G_fncGetGroup = stcGroup

        Catch ex As Exception
            G_fncGetGroup = Nothing
            Throw

        End Try

    End Function


    '********************************************************
    '   機能　：　セット品登録確認処理
    '   返り値：　0 -> 正常　> 0 -> エラー行
    '********************************************************
    Public Function G_fncSetItemsCheck(ByRef stcItemsDetail() As ItemsDetail) As Integer

        Dim blnExist As Boolean
        Dim stcSetItemsCheck1() As ItemsDetail
        Dim stcSetItemsCheck2() As ItemsDetail
        Dim intIndex1 As Integer
        Dim intIndex2 As Integer

        Try

            If Not stcItemsDetail Is Nothing Then

                ' Both variables refer to the same array, so each set code is checked against
                ' every entry's item code, including the entry's own.
                stcSetItemsCheck1 = stcItemsDetail
                stcSetItemsCheck2 = stcItemsDetail

                For intIndex1 = NUM_I_ZERO To stcSetItemsCheck1.Length - NUM_I_ONE

                    If stcSetItemsCheck1(intIndex1).strSetItemsCd <> "" Then '品目が入力されている場合'

                        blnExist = False

                        For intIndex2 = NUM_I_ZERO To stcSetItemsCheck2.Length - NUM_I_ONE
                            ' Each set code is compared with the leading characters of every item
                            ' code in the same array, so "AB" matches "AB123". An item code
                            ' shorter than the set code does not match.
                            If stcSetItemsCheck2(intIndex2).strItemsCd.StartsWith(stcSetItemsCheck1(intIndex1).strSetItemsCd, StringComparison.Ordinal) Then
                                blnExist = True
                                Exit For
                            End If

                        Next

                        If blnExist = False Then
                            ' The result is 1-based, so a failure in the first entry returns 1 and
                            ' 0 can mean "all valid"; entries with an empty set code are skipped.
                            Return intIndex1 + NUM_I_ONE
                        End If

                    End If

                Next

            End If

            G_fncSetItemsCheck = NUM_I_ZERO

        Catch ex As Exception
            G_fncSetItemsCheck = NUM_I_NEGATIVE_ONE
            Throw

        End Try

    End Function

    '********************************************************
    '   機能　：　詳細数量マスク設定
    '   返り値：
    '********************************************************
    Public Function G_fncSetDetailMask(ByRef strDetailValue As String, Optional ByRef bytDetailId2 As DETAIL_ID2 = DETAIL_ID2.MASK) As String

        Try
            Dim strMask As String = ""

            If Not strDetailValue Is Nothing AndAlso strDetailValue <> "" Then
                '枚数「00」数量「00000.00」
                Select Case bytDetailId2
                    Case Else
                        ' The input is padded to 7 characters and split into parts of 2, 2 and 3
                        ' characters, each converted to a number and zero-padded again, so
                        ' "0102003" gives "0102003"; characters after the seventh are ignored.
                        strMask = ToInt(strDetailValue.PadRight(7, " "c).Substring(NUM_I_ZERO, 2)).ToString("00") _
                                & ToInt(strDetailValue.PadRight(7, " "c).Substring(2, 2)).ToString("00") _
                                & ToInt(strDetailValue.PadRight(7, " "c).Substring(4, 3)).ToString("000")
                End Select
            End If

            G_fncSetDetailMask = strMask

        Catch ex As Exception
            G_fncSetDetailMask = ""
            Throw

        End Try
    End Function

    '********************************************************
    '   機能　：　詳細数量マスク取得
    '   返り値：
    '********************************************************
    Public Function G_fncGetDetailMask(ByRef strDetailValue As String, Optional ByRef bytDetailId2 As DETAIL_ID2 = DETAIL_ID2.MASK) As String

        Try
            ' "0" is the result for empty input and for any value that is not exactly 14
            ' characters long.
            G_fncGetDetailMask = "0"

            If Not strDetailValue Is Nothing AndAlso strDetailValue <> "" Then
                '枚数「00」数量「00000.00」
                Select Case bytDetailId2
                    Case Else
                        If strDetailValue.Length = 14 Then
                            ' The value at positions 1–2 is added to the value at positions 5–6,
                            ' and the sum is multiplied by the value at positions 10–12; digits
                            ' 12, 03 and 005 there give (12+3)×5 = 75, which is returned as text.
                            G_fncGetDetailMask = (ToInt(strDetailValue.Substring(1, 2)) + ToInt(strDetailValue.Substring(5, 2))) * ToInt(strDetailValue.Substring(10, 3))
                        End If

                End Select
            End If

        Catch ex As Exception
            G_fncGetDetailMask = "0"
            Throw

        End Try
    End Function

    '********************************************************
    '   機能　：　削除品目確認処理
    '   返り値：　True  -> 正常　False -> 廃止品目あり
    '********************************************************
    Public Function G_fncDelItemsCheck(ByRef stcItemsDetail() As ItemsDetail) As Boolean

        Dim intIndex As Integer
        Dim sbrSql As System.Text.StringBuilder
        Dim strMsgDetail As String = ""

        Try
            G_fncDelItemsCheck = False

            If Not stcItemsDetail Is Nothing Then

                ' A single query checks all item codes at once through an IN list, and only rows
                ' flagged DEL_FLG = 1 are returned.
                sbrSql = New System.Text.StringBuilder

                sbrSql.Append(" SELECT BMT022.ITEMS_CD ")
                sbrSql.Append("       ,BMT022.ITEMS_NM ")
                sbrSql.Append(" FROM   BMT022 ")
                sbrSql.Append(" WHERE  BMT022.ITEMS_CD IN (")
                For intIndex = NUM_I_ZERO To stcItemsDetail.Length - NUM_I_ONE
                    If intIndex > NUM_I_ZERO Then
                        sbrSql.Append(", ")
                    End If
                    sbrSql.Append(ToSql(stcItemsDetail(intIndex).strItemsCd))
                Next
                sbrSql.Append(") ")
                sbrSql.Append(" AND  BMT022.DEL_FLG = 1 ")
                sbrSql.Append(" ORDER BY BMT022.OUT_ORDER, BMT022.ITEMS_CD ")


                Using rdrCommand As DbDataReader = G_objDbClient.ExecuteReader(sbrSql.ToString)
                    If rdrCommand.HasRows Then
                        Do While rdrCommand.Read
                            ' Each discontinued item adds a line with its code and name, in output
                            ' order, to the message.
                            strMsgDetail = strMsgDetail & vbNewLine & rdrCommand.Item("ITEMS_CD") & "： " & rdrCommand.Item("ITEMS_NM") & "     "
                        Loop

                        Dim msgPrompt As String = "廃止された品目は登録できません。" & vbNewLine & strMsgDetail
                        Dim msgButtons As Integer = MsgBoxStyle.Exclamation
                        Dim msgTitle As String = My.Application.Info.Title
                        G_fncMsgBox( _
                            msgPrompt _
                            , msgButtons _
                            , msgTitle _
                            )
                    Else
                        ' The result is True only when no listed item is discontinued, or when no
                        ' array was passed; otherwise the message is shown and the result stays
                        ' False.
                        G_fncDelItemsCheck = True
                    End If
                End Using

            Else
                G_fncDelItemsCheck = True

            End If

        Catch ex As Exception
            Throw

        End Try

    End Function


End Module
