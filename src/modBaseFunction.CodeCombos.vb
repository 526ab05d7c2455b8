' Fills combo controls with code-list entries read from one of three tables, picked by a kind
' number. G_fncSetCombo loads up to six ComboEx controls from a single query. Its WHERE KIND_CD IN
' list holds every non-empty kind code, and each row read is handed to every combo whose kind code
' matches the row's KIND_CD. G_fncSetSupComboEditor does the same for one SuperiorComboEditor,
' filling it through SheetEx.SetItem. Both clear the target, optionally add a blank entry, build
' the SQL text, read the rows in order and dispose the reader in Finally.
Imports System.Text
Imports System.Data.Common
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win.Controls
Imports GrapeCity.Win.Input
Imports GrapeCity.Win.MultiRow
Imports TORVAVIK.Win
Imports TORVAVIK.Win.Wrapper
Public Module modBaseFunction

#Region "Å¶‹ÆŽü•ÅÝ’Šo"
    '------------------------------------------------
    '‹ÆŽüÝ’ƒRƒ“ƒ{*********
    '------------------------------------------------
    ''' <summary>
    ''' ‹ÆŽüÝ’ƒRƒ“ƒ{‚ð•t—^iN‚Ü‚Å‚Ì‘SˆêŒû‘IðÏÝj
    ''' AUI‚ÌÝ‚È‚çŽæ“¾‚µ‚½ŽÀ„ÝÝ’n\‚ð\’z‚·‚éB
    ''' </summary>
    ''' <param name="bytKind">Ý’’l‚P$bytKind:¿Ä:SAT001,ƒ^ƒO:SAT004,F:BMT015</param>
    ''' <param name="icoCombo1">Ý’éRƒ“ƒ{1^DataMember=KIND_CD,DisplayMember=VALUE$bytValNo1,ValueMember=VALUE_</param>
    ''' <param name="strKindCd1">Ý’éƒ^ƒCƒvƒR[ƒh1$bytKind‚É‚æ‚Á‚Ä“à—e‚ðØ‘Ö$</param>
    ''' <param name="bytValNo1">Ý’éƒiƒ“ƒoHƒƒ“ƒoƒR[ƒh1$DisplayMember‚É‘ã“üİ’</param>
    ''' <param name="icoCombo2">Ý’éRƒ“ƒ{2^DataMember=KIND_CD,DisplayMember=VALUE$bytValNo2,ValueMember=VALUE_</param>
    ''' <param name="strKindCd2">Ý’éƒ^ƒCƒvƒR[ƒh2$bytKind‚É‚æ‚Á‚Ä“à—e‚ðØ‘Ö$</param>
    ''' <param name="bytValNo2">Ý’éƒiƒ“ƒoHƒƒ“ƒoƒR[ƒh2$DisplayMember‚É‘ã“üİ’</param>
    ''' <param name="icoCombo3">Ý’éRƒ“ƒ{3^DataMember=KIND_CD,DisplayMember=VALUE$bytValNo3,ValueMember=VALUE_</param>
    ''' <param name="strKindCd3">Ý’éƒ^ƒCƒvƒR[ƒh3$bytKind‚É‚æ‚Á‚Ä“à—e‚ðØ‘Ö$</param>
    ''' <param name="bytValNo3">Ý’éƒiƒ“ƒoHƒƒ“ƒoƒR[ƒh3$DisplayMember‚É‘ã“üİ’</param>
    ''' <param name="icoCombo4">Ý’éRƒ“ƒ{4^DataMember=KIND_CD,DisplayMember=VALUE$bytValNo4,ValueMember=VALUE_</param>
    ''' <param name="strKindCd4">Ý’éƒ^ƒCƒvƒR[ƒh4$bytKind‚É‚æ‚Á‚Ä“à—e‚ðØ‘Ö$</param>
    ''' <param name="bytValNo4">Ý’éƒiƒ“ƒoHƒƒ“ƒoƒR[ƒh4$DisplayMember‚É‘ã“üİ’</param>
    ''' <param name="icoCombo5">Ý’éRƒ“ƒ{5^DataMember=KIND_CD,DisplayMember=VALUE$bytValNo5,ValueMember=VALUE_</param>
    ''' <param name="strKindCd5">Ý’éƒ^ƒCƒvƒR[ƒh5$bytKind‚É‚æ‚Á‚Ä“à—e‚ðØ‘Ö$</param>
    ''' <param name="bytValNo5">Ý’éƒiƒ“ƒoHƒƒ“ƒoƒR[ƒh5$DisplayMember‚É‘ã“üİ’</param>
    ''' <param name="icoCombo6">Ý’éRƒ“ƒ{6^DataMember=KIND_CD,DisplayMember=VALUE$bytValNo6,ValueMember=VALUE_</param>
    ''' <param name="strKindCd6">Ý’éƒ^ƒCƒvƒR[ƒh6$bytKind‚É‚æ‚Á‚Ä“à—e‚ðØ‘Ö$</param>
    ''' <param name="bytValNo6">Ý’éƒiƒ“ƒoHƒƒ“ƒoƒR[ƒh6$DisplayMember‚É‘ã“üİ’</param>
    ''' <returns>ˆ—Œ‹‰Ê$True:³íA False:ˆ«í</returns>
    Public Function G_fncSetCombo( _
                                   ByRef bytKind As Byte _
                                  , ByRef icoCombo1 As TORVAVIK.Win.Controls.ComboEx _
                                  , ByRef strKindCd1 As String _
                                  , Optional ByRef bytValNo1 As Byte = 1 _
                                  , Optional ByRef blnBlank1 As Boolean = True _
                                  , Optional ByRef icoCombo2 As TORVAVIK.Win.Controls.ComboEx = Nothing _
                                  , Optional ByRef strKindCd2 As String = "" _
                                  , Optional ByRef bytValNo2 As Byte = 1 _
                                  , Optional ByRef blnBlank2 As Boolean = True _
                                  , Optional ByRef icoCombo3 As TORVAVIK.Win.Controls.ComboEx = Nothing _
                                  , Optional ByRef strKindCd3 As String = "" _
                                  , Optional ByRef bytValNo3 As Byte = 1 _
                                  , Optional ByRef blnBlank3 As Boolean = True _
                                  , Optional ByRef icoCombo4 As TORVAVIK.Win.Controls.ComboEx = Nothing _
                                  , Optional ByRef strKindCd4 As String = "" _
                                  , Optional ByRef bytValNo4 As Byte = 1 _
                                  , Optional ByRef blnBlank4 As Boolean = True _
                                  , Optional ByRef icoCombo5 As TORVAVIK.Win.Controls.ComboEx = Nothing _
                                  , Optional ByRef strKindCd5 As String = "" _
                                  , Optional ByRef bytValNo5 As Byte = 1 _
                                  , Optional ByRef blnBlank5 As Boolean = True _
                                  , Optional ByRef icoCombo6 As TORVAVIK.Win.Controls.ComboEx = Nothing _
                                  , Optional ByRef strKindCd6 As String = "" _
                                  , Optional ByRef bytValNo6 As Byte = 1 _
                                  , Optional ByRef blnBlank6 As Boolean = True _
                                  ) As Boolean

        ' Set to True only after every row has been read, so whenever the function returns
        ' normally it returns True.
        Dim blnRet As Boolean = False          '•Ô‚è’l
        Dim stbSql As New StringBuilder     'SQL•¶ì¬—p•Ï”
        ' Left unassigned until ExecuteReader succeeds, so the Finally block can tell whether
        ' there is a reader to dispose.
        Dim objDataReader As DbDataReader   'ÃÝÀ‚Ì‹­—ÊŒÌÑ°

        ' Every combo that was passed in is emptied first. Calling the function again on the same
        ' controls therefore replaces their items rather than adding to them.
        Try
            'ComboBoxitemƒNƒŠƒA
            If Not icoCombo1 Is Nothing Then icoCombo1.Items.Clear()
            If Not icoCombo2 Is Nothing Then icoCombo2.Items.Clear()
            If Not icoCombo3 Is Nothing Then icoCombo3.Items.Clear()
            If Not icoCombo4 Is Nothing Then icoCombo4.Items.Clear()
            If Not icoCombo5 Is Nothing Then icoCombo5.Items.Clear()
            If Not icoCombo6 Is Nothing Then icoCombo6.Items.Clear()

            '“à—e‚ÌÝ’èizXÌ“™j
            If Not icoCombo1 Is Nothing AndAlso blnBlank1 = True Then icoCombo1.SetItem("", -1, "")
            ' A combo whose blnBlank flag is True gets an entry with empty text, value -1 and
            ' empty memo before any rows are read, so that entry stays first in the list.
            If Not icoCombo2 Is Nothing AndAlso blnBlank2 = True Then icoCombo2.SetItem("", -1, "")
            If Not icoCombo3 Is Nothing AndAlso blnBlank3 = True Then icoCombo3.SetItem("", -1, "")
            If Not icoCombo4 Is Nothing AndAlso blnBlank4 = True Then icoCombo4.SetItem("", -1, "")
            If Not icoCombo5 Is Nothing AndAlso blnBlank5 = True Then icoCombo5.SetItem("", -1, "")
            If Not icoCombo6 Is Nothing AndAlso blnBlank6 = True Then icoCombo6.SetItem("", -1, "")


            'SQL•¶ì¬
            stbSql.Append(" SELECT KIND_CD ")
            ' Only kinds 1, 4 and 15 are handled. Kinds 1 and 15 take their key from CODE and kind
            ' 4 from FLG_ID. The key is selected twice: VALUE_ is used as the item value, and
            ' VALUE0 lets a bytValNo of 0 show the key itself as the item text.
            Select Case bytKind
                Case 1
                    stbSql.Append(" ,CODE   AS VALUE_ ")
                    stbSql.Append(" ,CODE   AS VALUE0 ")
                Case 4
                    stbSql.Append(" ,FLG_ID AS VALUE_ ")
                    stbSql.Append(" ,FLG_ID AS VALUE0 ")
                Case 15
                    stbSql.Append(" ,CODE   AS VALUE_ ")
                    stbSql.Append(" ,CODE   AS VALUE0 ")
            End Select
            ' VALUE1 to VALUE10 are the columns a bytValNo can pick as display text. For example,
            ' bytValNo1 = 3 makes combo 1 show the VALUE3 column.
            stbSql.Append(" ,VALUE1 ")
            stbSql.Append(" ,VALUE2 ")
            stbSql.Append(" ,VALUE3 ")
            stbSql.Append(" ,VALUE4 ")
            stbSql.Append(" ,VALUE5 ")
            stbSql.Append(" ,VALUE6 ")
            stbSql.Append(" ,VALUE7 ")
            stbSql.Append(" ,VALUE8 ")
            stbSql.Append(" ,VALUE9 ")
            stbSql.Append(" ,VALUE10 ")
            stbSql.Append(" ,MEMO ")
            ' The table follows the same kind number as the key column above, so both Select Case
            ' blocks must be kept in step.
            Select Case bytKind
                Case 1
                    stbSql.Append(" FROM SAT001 ") '¿Ä
                Case 4
                    stbSql.Append(" FROM SAT004 ") 'ÀÝ
                Case 15
                    stbSql.Append(" FROM BMT015 ") 'I‘ğ€
            End Select

            'ñ@—p“r•ÊKind_cd‚ÉŒÌÑ°‚ð’Ç‰Á
            stbSql.Append(" WHERE KIND_CD IN ( ")
            ' strKindCd1 is always put in the list, even when empty. Each value goes into the SQL
            ' text through UtilString.ToSql.
            stbSql.Append(UtilString.ToSql(strKindCd1))
            ' Optional kind codes are added only when non-empty. For example, codes "A", "", "B"
            ' give IN ( 'A','B' ) if ToSql quotes them. A repeated code does not duplicate rows.
            If strKindCd2 <> "" Then stbSql.Append("," & UtilString.ToSql(strKindCd2))
            If strKindCd3 <> "" Then stbSql.Append("," & UtilString.ToSql(strKindCd3))
            If strKindCd4 <> "" Then stbSql.Append("," & UtilString.ToSql(strKindCd4))
            If strKindCd5 <> "" Then stbSql.Append("," & UtilString.ToSql(strKindCd5))
            If strKindCd6 <> "" Then stbSql.Append("," & UtilString.ToSql(strKindCd6))
            stbSql.Append(" ) ")

            ' Sorting by KIND_CD and then OUT_ORDER puts each combo's items in OUT_ORDER, after
            ' its blank entry.
            Select Case bytKind
                Case 1
                    stbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")  '¿Ä
                Case 4
                    stbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, FLG_ID ") 'ÀÝ
                Case 15
                    ' For kind 15 this condition is joined to the WHERE clause opened above, so
                    ' rows whose DEL_FLG is not 0 are left out. This must come before ORDER BY.
                    stbSql.Append(" AND   DEL_FLG = 0 ") 'I‘ğ€
                    stbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")
            End Select


            ' The query runs on the shared G_objDbClient. If it fails, objDataReader stays Nothing
            ' and the exception goes straight to the caller.
            objDataReader = G_objDbClient.ExecuteReader(stbSql.ToString)

            ' One pass over the rows fills all the combos. A row is added to every combo whose
            ' kind code equals its KIND_CD, so two combos with the same code both receive it.
            Do While objDataReader.Read
                ' Appending "" turns a database null into an empty string, both for the comparison
                ' and for the text and memo. IIf evaluates both branches. For kind 4 the value is
                ' converted to an integer with UtilNumber.ToInt, and for the other kinds it stays
                ' a string.
                If Not icoCombo1 Is Nothing AndAlso objDataReader("KIND_CD") & "" = strKindCd1 Then icoCombo1.SetItem(objDataReader("VALUE" & bytValNo1.ToString) & "" _
                , IIf(bytKind = 4, UtilNumber.ToInt(objDataReader("VALUE_") & ""), objDataReader("VALUE_") & "") _
                , objDataReader("MEMO") & "")
                If Not icoCombo2 Is Nothing AndAlso objDataReader("KIND_CD") & "" = strKindCd2 Then icoCombo2.SetItem(objDataReader("VALUE" & bytValNo2.ToString) & "" _
                , IIf(bytKind = 4, UtilNumber.ToInt(objDataReader("VALUE_") & ""), objDataReader("VALUE_") & "") _
                , objDataReader("MEMO") & "")
                If Not icoCombo3 Is Nothing AndAlso objDataReader("KIND_CD") & "" = strKindCd3 Then icoCombo3.SetItem(objDataReader("VALUE" & bytValNo3.ToString) & "" _
                , IIf(bytKind = 4, UtilNumber.ToInt(objDataReader("VALUE_") & ""), objDataReader("VALUE_") & "") _
                , objDataReader("MEMO") & "")
                If Not icoCombo4 Is Nothing AndAlso objDataReader("KIND_CD") & "" = strKindCd4 Then icoCombo4.SetItem(objDataReader("VALUE" & bytValNo4.ToString) & "" _
                , IIf(bytKind = 4, UtilNumber.ToInt(objDataReader("VALUE_") & ""), objDataReader("VALUE_") & "") _
                , objDataReader("MEMO") & "")
                If Not icoCombo5 Is Nothing AndAlso objDataReader("KIND_CD") & "" = strKindCd5 Then icoCombo5.SetItem(objDataReader("VALUE" & bytValNo5.ToString) & "" _
                , IIf(bytKind = 4, UtilNumber.ToInt(objDataReader("VALUE_") & ""), objDataReader("VALUE_") & "") _
                , objDataReader("MEMO") & "")
                If Not icoCombo6 Is Nothing AndAlso objDataReader("KIND_CD") & "" = strKindCd6 Then icoCombo6.SetItem(objDataReader("VALUE" & bytValNo6.ToString) & "" _
                , IIf(bytKind = 4, UtilNumber.ToInt(objDataReader("VALUE_") & ""), objDataReader("VALUE_") & "") _
                , objDataReader("MEMO") & "")
            Loop
            ' This is reached only when the whole result set has been read without an exception.
            blnRet = True

        Catch ex As Exception
            ' The exception is rethrown unchanged, so callers see the original error. The Finally
            ' block still releases the reader first.
            Throw
        Finally
            'ÃÝÀ‚ÌŠJ•ú
            If Not objDataReader Is Nothing Then
                ' The reader is disposed on both success and failure, releasing it before the
                ' function returns or rethrows.
                objDataReader.Dispose()
                objDataReader = Nothing
            End If
        End Try

        Return blnRet
    End Function

    ''' <summary>
    ''' Single-target form of G_fncSetCombo for a SuperiorComboEditor. It takes one kind code,
    ''' clears the editor's items and optionally adds a blank entry with value -1. Items are added
    ''' through SheetEx.SetItem with the same text, value and memo arguments that the combo version
    ''' uses.
    ''' </summary>
    Public Function G_fncSetSupComboEditor( _
                                   ByRef bytKind As Byte _
                                  , ByRef objSupEditor1 As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor _
                                  , ByRef strKindCd1 As String _
                                  , Optional ByRef bytValNo1 As Byte = 1 _
                                  , Optional ByRef blnBlank1 As Boolean = True _
                                  ) As Boolean

        ' Set to True only after all rows have been read, so a normal return always yields True.
        Dim blnRet As Boolean = False          '•Ô‚è’l
        Dim stbSql As New StringBuilder     'SQL•¶ì¬—p•Ï”
        Dim objDataReader As DbDataReader   'ÃÝÀ‚Ì‹­—ÊŒÌÑ°

        Try
            'ComboBoxitemƒNƒŠƒA
            If Not objSupEditor1 Is Nothing Then objSupEditor1.Items.Clear()

            '“à—e‚ÌÝ’èizXÌ“™j
            If Not objSupEditor1 Is Nothing AndAlso blnBlank1 = True Then SheetEx.SetItem(objSupEditor1, "", -1, "")


            'SQL•¶ì¬
            stbSql.Append(" SELECT KIND_CD ")
            ' The key column and the VALUE0 alias follow the same kind rules as in G_fncSetCombo.
            ' A bytValNo1 of 0 shows the key as the item text.
            Select Case bytKind
                Case 1
                    stbSql.Append(" ,CODE   AS VALUE_ ")
                    stbSql.Append(" ,CODE   AS VALUE0 ")
                Case 4
                    stbSql.Append(" ,FLG_ID AS VALUE_ ")
                    stbSql.Append(" ,FLG_ID AS VALUE0 ")
                Case 15
                    stbSql.Append(" ,CODE   AS VALUE_ ")
                    stbSql.Append(" ,CODE   AS VALUE0 ")
            End Select
            stbSql.Append(" ,VALUE1 ")
            stbSql.Append(" ,VALUE2 ")
            stbSql.Append(" ,VALUE3 ")
            stbSql.Append(" ,VALUE4 ")
            stbSql.Append(" ,VALUE5 ")
            stbSql.Append(" ,VALUE6 ")
            stbSql.Append(" ,VALUE7 ")
            stbSql.Append(" ,VALUE8 ")
            stbSql.Append(" ,VALUE9 ")
            stbSql.Append(" ,VALUE10 ")
            stbSql.Append(" ,MEMO ")
            ' Only kinds 1, 4 and 15 choose a table here, matching the column choice above.
            Select Case bytKind
                Case 1
                    stbSql.Append(" FROM SAT001 ") '¿Ä
                Case 4
                    stbSql.Append(" FROM SAT004 ") 'ÀÝ
                Case 15
                    stbSql.Append(" FROM BMT015 ") 'I‘ğ€
            End Select

            ' With only one kind code, an equality test replaces the IN list used by the six-combo
            ' version.
            stbSql.Append(" WHERE KIND_CD = ").Append(UtilString.ToSql(strKindCd1))

            ' For kind 15, rows whose DEL_FLG is not 0 are filtered out before the sort. Items are
            ' added in OUT_ORDER.
            Select Case bytKind
                Case 1
                    stbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")  '¿Ä
                Case 4
                    stbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, FLG_ID ") 'ÀÝ
                Case 15
                    stbSql.Append(" AND   DEL_FLG = 0 ") 'I‘ğ€
                    stbSql.Append(" ORDER BY KIND_CD, OUT_ORDER, CODE ")
            End Select


            ' On failure the reader stays Nothing and the exception reaches the caller after
            ' Finally runs.
            objDataReader = G_objDbClient.ExecuteReader(stbSql.ToString)

            Do While objDataReader.Read
                ' Null columns become empty strings through & "". For kind 4 the value is passed
                ' as an integer from UtilNumber.ToInt, and for other kinds as a string.
                If Not objSupEditor1 Is Nothing AndAlso objDataReader("KIND_CD") & "" = strKindCd1 Then SheetEx.SetItem(objSupEditor1, objDataReader("VALUE" & bytValNo1.ToString) & "" _
                , IIf(bytKind = 4, UtilNumber.ToInt(objDataReader("VALUE_") & ""), objDataReader("VALUE_") & "") _
                , objDataReader("MEMO") & "")
            Loop
            blnRet = True

        Catch ex As Exception
            ' The exception is rethrown unchanged after the reader is disposed in Finally.
            Throw
        Finally
            'ÃÝÀ‚ÌŠJ•ú
            If Not objDataReader Is Nothing Then
                ' The reader is disposed whether the rows were read fully or an exception
                ' occurred.
                objDataReader.Dispose()
                objDataReader = Nothing
            End If
        End Try

        Return blnRet
    End Function

#End Region

End Module
