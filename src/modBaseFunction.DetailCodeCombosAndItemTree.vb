' Fills selection controls from master tables. Detail-code lists in BMT023 go into up to five
' ComboEx controls or one ElTabelle SuperiorComboEditor. The BMT021/BMT022 level hierarchy goes
' into a TreeView of up to three levels. Each loader clears its target, builds SQL in a
' StringBuilder, reads it through the shared G_objDbClient and adds one item or node per row in
' query order. Loaders return True on success and rethrow any exception, so a caller sees either
' True or an exception. G_fncGetLevelNm joins level names into one display name, using a separator
' from G_fncGetSystemConfig unless one is passed.
Option Strict Off
Option Explicit On
Imports System.Text
Imports ISJ.Common.Utility
Imports System.Windows.Forms
Imports System.Data.Common
Imports ISJ.OleDb
Imports ISJ.Win.Controls
Imports ISJ.Common.Dto
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports ISJ.Win


Partial Public Module modBaseFunction

#Region "Combo Functions"
    ''' <summary>
    ''' Loads up to five combos from BMT023 with a single query, one detail group (DETAIL_PCD) per
    ''' combo, so paired combos on one form cost one database round trip. Each combo is cleared,
    ''' optionally given a leading blank entry, then filled with the rows of its own group. A combo
    ''' that has a child group is marked through its Tag.
    ''' </summary>
    Public Function G_fncSetBMT023Combo(ByRef icoCombo1 As ComboEx, _
                                  ByRef strDetailPcd1 As String, _
                         Optional ByRef blnBlankLine1 As Boolean = True, _
                         Optional ByRef icoCombo2 As ComboEx = Nothing, _
                         Optional ByRef strDetailPcd2 As String = "", _
                         Optional ByRef blnBlankLine2 As Boolean = True, _
                         Optional ByRef icoCombo3 As ComboEx = Nothing, _
                         Optional ByRef strDetailPcd3 As String = "", _
                         Optional ByRef blnBlankLine3 As Boolean = True, _
                         Optional ByRef icoCombo4 As ComboEx = Nothing, _
                         Optional ByRef strDetailPcd4 As String = "", _
                         Optional ByRef blnBlankLine4 As Boolean = True, _
                         Optional ByRef icoCombo5 As ComboEx = Nothing, _
                         Optional ByRef strDetailPcd5 As String = "", _
                         Optional ByRef blnBlankLine5 As Boolean = True _
                      ) As Boolean

        Dim strSql As StringBuilder

        Try

            ' Starts as False and becomes True only after every row is read; because the Catch
            ' rethrows, a caller never actually receives False.
            G_fncSetBMT023Combo = False
            strSql = New StringBuilder

            ' Clearing goes through the GrapeCity Combo item list, so a reused combo does not keep
            ' entries from an earlier call.
            If icoCombo1 IsNot Nothing Then
                CType(icoCombo1, GrapeCity.Win.Input.Combo).Items.Clear()
            End If

            If icoCombo2 IsNot Nothing Then
                CType(icoCombo2, GrapeCity.Win.Input.Combo).Items.Clear()
            End If

            If icoCombo3 IsNot Nothing Then
                CType(icoCombo3, GrapeCity.Win.Input.Combo).Items.Clear()
            End If

            If icoCombo4 IsNot Nothing Then
                CType(icoCombo4, GrapeCity.Win.Input.Combo).Items.Clear()
            End If

            If icoCombo5 IsNot Nothing Then
                CType(icoCombo5, GrapeCity.Win.Input.Combo).Items.Clear()
            End If

            ' The blank entry has empty text, code -1 and no child group; it is added before the
            ' query so it always sits above the database rows.
            If icoCombo1 IsNot Nothing AndAlso blnBlankLine1 = True Then
                icoCombo1.SetItem("", -1, "")
            End If

            If icoCombo2 IsNot Nothing AndAlso blnBlankLine2 = True Then
                icoCombo2.SetItem("", -1, "")
            End If

            If icoCombo3 IsNot Nothing AndAlso blnBlankLine3 = True Then
                icoCombo3.SetItem("", -1, "")
            End If

            If icoCombo4 IsNot Nothing AndAlso blnBlankLine4 = True Then
                icoCombo4.SetItem("", -1, "")
            End If

            If icoCombo5 IsNot Nothing AndAlso blnBlankLine5 = True Then
                icoCombo5.SetItem("", -1, "")
            End If

            strSql.Append(" SELECT DETAIL_PCD ")
            strSql.Append("       ,DETAIL_CODE ")
            strSql.Append("       ,DETAIL_CODE_NM ")
            strSql.Append("       ,CHILD_DETAIL_PCD ")
            strSql.Append("   FROM BMT023 ")

            ' The IN list always holds strDetailPcd1, even when it is empty; the other groups are
            ' added only when non-empty, each quoted by UtilString.ToSql.
            strSql.Append("  WHERE DETAIL_PCD IN ( ")
            strSql.Append(UtilString.ToSql(strDetailPcd1))
            If strDetailPcd2 <> "" Then
                strSql.Append("," & UtilString.ToSql(strDetailPcd2))
            End If

            If strDetailPcd3 <> "" Then
                strSql.Append("," & UtilString.ToSql(strDetailPcd3))
            End If

            If strDetailPcd4 <> "" Then
                strSql.Append("," & UtilString.ToSql(strDetailPcd4))
            End If

            If strDetailPcd5 <> "" Then
                strSql.Append("," & UtilString.ToSql(strDetailPcd5))
            End If
            strSql.Append("  ) ")

            ' Rows come grouped by DETAIL_PCD and, inside a group, by OUT_ORDER then DETAIL_CODE,
            ' which is the order the items appear in each combo.
            strSql.Append("  ORDER BY DETAIL_PCD, OUT_ORDER, DETAIL_CODE ")

            Using objDbRead As DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)
                Do While objDbRead.Read
                    ' Every row is tested against every combo, so two combos given the same group
                    ' both receive it; e.g. strDetailPcd1 = strDetailPcd3 = "X" fills combos 1 and
                    ' 3 with identical lists. A combo whose group is "" gets no rows unless
                    ' strDetailPcd1 is also "".
                    If icoCombo1 IsNot Nothing AndAlso objDbRead("DETAIL_PCD") & "" = strDetailPcd1 Then
                        icoCombo1.SetItem(objDbRead("DETAIL_CODE_NM") & "", _
                                          objDbRead("DETAIL_CODE") & "", _
                                          objDbRead("CHILD_DETAIL_PCD") & "")

                        ' The Tag becomes "CHILD_DETAIL_PCD" as soon as any loaded item has a
                        ' child group. It is never reset here, so a Tag set by an earlier load
                        ' stays.
                        If CType(objDbRead("CHILD_DETAIL_PCD") & "", String) <> "" Then
                            CType(icoCombo1, Control).Tag = "CHILD_DETAIL_PCD"
                        End If
                    End If

                    If icoCombo2 IsNot Nothing AndAlso objDbRead("DETAIL_PCD") & "" = strDetailPcd2 Then
                        icoCombo2.SetItem(objDbRead("DETAIL_CODE_NM") & "", _
                                          objDbRead("DETAIL_CODE") & "", _
                                          objDbRead("CHILD_DETAIL_PCD") & "")
                        If CType(objDbRead("CHILD_DETAIL_PCD") & "", String) <> "" Then
                            CType(icoCombo2, Control).Tag = "CHILD_DETAIL_PCD"
                        End If
                    End If

                    If icoCombo3 IsNot Nothing AndAlso objDbRead("DETAIL_PCD") & "" = strDetailPcd3 Then
                        icoCombo3.SetItem(objDbRead("DETAIL_CODE_NM") & "", _
                                          objDbRead("DETAIL_CODE") & "", _
                                          objDbRead("CHILD_DETAIL_PCD") & "")
                        If CType(objDbRead("CHILD_DETAIL_PCD") & "", String) <> "" Then
                            CType(icoCombo3, Control).Tag = "CHILD_DETAIL_PCD"
                        End If
                    End If

                    If icoCombo4 IsNot Nothing AndAlso objDbRead("DETAIL_PCD") & "" = strDetailPcd4 Then
                        icoCombo4.SetItem(objDbRead("DETAIL_CODE_NM") & "", _
                                          objDbRead("DETAIL_CODE") & "", _
                                          objDbRead("CHILD_DETAIL_PCD") & "")
                        If CType(objDbRead("CHILD_DETAIL_PCD") & "", String) <> "" Then
                            CType(icoCombo4, Control).Tag = "CHILD_DETAIL_PCD"
                        End If
                    End If

                    If icoCombo5 IsNot Nothing AndAlso objDbRead("DETAIL_PCD") & "" = strDetailPcd5 Then
                        icoCombo5.SetItem(objDbRead("DETAIL_CODE_NM") & "", _
                                          objDbRead("DETAIL_CODE") & "", _
                                          objDbRead("CHILD_DETAIL_PCD") & "")
                        If CType(objDbRead("CHILD_DETAIL_PCD") & "", String) <> "" Then
                            CType(icoCombo5, Control).Tag = "CHILD_DETAIL_PCD"
                        End If

                    End If

                Loop
            End Using
            G_fncSetBMT023Combo = True

        Catch ex As Exception
            Throw
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Single-editor form of the BMT023 loader for ElTabelle grid cells. Items are added through
    ''' SheetEx.SetItem with the same text, code and child arguments. The child-group flag is handed
    ''' back through strChildTag1 instead of a control Tag.
    ''' </summary>
    Public Function G_fncSetBMT023SupComboEditor(ByRef objSupEditor1 As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor, _
                                              ByRef strDetailPcd1 As String, _
                                     Optional ByRef blnBlankLine1 As Boolean = True, _
                                     Optional ByRef strChildTag1 As String = "" _
                                             ) As Boolean

        Dim strSql As StringBuilder

        Try

            G_fncSetBMT023SupComboEditor = False
            strSql = New StringBuilder

            If objSupEditor1 IsNot Nothing Then
                objSupEditor1.Items.Clear()
            End If

            ' Same blank entry as the combo loader: empty text, code -1, no child group.
            If objSupEditor1 IsNot Nothing AndAlso blnBlankLine1 = True Then
                SheetEx.SetItem(objSupEditor1, "", -1, "")
            End If

            strSql.Append(" SELECT DETAIL_PCD ")
            strSql.Append("       ,DETAIL_CODE ")
            strSql.Append("       ,DETAIL_CODE_NM ")
            strSql.Append("       ,CHILD_DETAIL_PCD ")
            strSql.Append("   FROM BMT023 ")

            ' Only one group is loaded, so an equality test replaces the IN list.
            strSql.Append("  WHERE DETAIL_PCD = ").Append(UtilString.ToSql(strDetailPcd1))

            strSql.Append("  ORDER BY DETAIL_PCD, OUT_ORDER, DETAIL_CODE ")

            Using objDbRead As DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)
                Do While objDbRead.Read
                    If objSupEditor1 IsNot Nothing AndAlso objDbRead("DETAIL_PCD") & "" = strDetailPcd1 Then
                        SheetEx.SetItem(objSupEditor1, _
                                          objDbRead("DETAIL_CODE_NM") & "", _
                                          objDbRead("DETAIL_CODE") & "", _
                                          objDbRead("CHILD_DETAIL_PCD") & "")

                        ' strChildTag1 is written only when a child group is found. Otherwise it
                        ' keeps whatever the caller passed in, so the caller should pass a
                        ' variable set to "" to read the result.
                        If CType(objDbRead("CHILD_DETAIL_PCD") & "", String) <> "" Then
                            strChildTag1 = "CHILD_DETAIL_PCD"
                        End If
                    End If

                Loop
            End Using
            G_fncSetBMT023SupComboEditor = True

        Catch ex As Exception
            Throw
        Finally

        End Try

    End Function
#End Region


#Region "場所選択共通メソッド"
    ''' <summary>
    ''' Rebuilds a TreeView from the BMT021 level master. The top nodes are LVL1 codes and their
    ''' children are LVL2 codes. When blnEndLvlDisp is True, BMT022 end-level items are added as
    ''' leaves under the LVL2 nodes. Nodes are grouped only while consecutive rows share codes, so
    ''' row order decides the shape of the tree.
    ''' </summary>
    Public Function G_fncSetItemList(ByRef treArgs As TreeView, _
                                        Optional ByRef strWhere As String = "", _
                                        Optional ByRef blnEndLvlDisp As Boolean = True, _
                                        Optional ByRef blnDelFlg As Boolean = True _
                        ) As Boolean

        Dim lngNodeLvl As Integer
        Dim lngNodeUpper As Integer
        Dim lngNodeUpUp As Integer
        Dim lngNodeIndex As Integer
        Dim tnLvlUp As TreeNode
        Dim strSql As StringBuilder
        Dim strLvl1 As String
        Dim strLvl2 As String
        Dim strLetterBlock As String

        Try
            G_fncSetItemList = False
            strSql = New StringBuilder

            treArgs.Nodes.Clear()

            strLetterBlock = G_fncGetSystemConfig("BMT021.LEVEL_NM", "*", 1)

            strSql.Append(" SELECT BMT021.LEVEL_CD ")
            strSql.Append("       ,BMT021.LEVEL_NM ")
            strSql.Append("       ,BMT021.LVL1_CD ")
            strSql.Append("       ,BMT021.LVL1_NM ")
            strSql.Append("   ,BMT021.LVL2_CD ")
            strSql.Append("   ,BMT021.LVL2_NM ")
            ' Two query shapes: joined with BMT022 and ordered by ITEMS_CD when leaves are wanted,
            ' otherwise BMT021 alone ordered by LEVEL_CD.
            If blnEndLvlDisp = True Then
                strSql.Append("       ,BMT022.ITEMS_CD ")
                strSql.Append("       ,BMT022.ITEMS_NM ")
                strSql.Append("       ,BMT022.END_LVL_CD ")
                strSql.Append("       ,BMT022.END_LVL_NM ")
                strSql.Append("   FROM BMT021 ")
                strSql.Append("       ,BMT022 ")
                strSql.Append("  WHERE BMT021.LEVEL_CD = BMT022.LEVEL_CD ")
                ' With blnDelFlg True, rows with DEL_FLG other than 0 are left out of both tables.
                If blnDelFlg = True Then
                    strSql.Append("    AND BMT021.DEL_FLG  = 0 ")
                    strSql.Append("    AND BMT022.DEL_FLG  = 0 ")
                End If
                ' strWhere is inserted verbatim inside parentheses. It must be a valid SQL
                ' condition over the selected tables, qualified where a column exists in both.
                If strWhere <> "" Then
                    strSql.Append(" AND (").Append(strWhere).Append(") ")
                End If
                strSql.Append("  ORDER BY ")
                strSql.Append("        BMT022.ITEMS_CD ")
            Else
                strSql.Append("   FROM BMT021 ")
                ' The WHERE keyword is written only once. The caller's condition joins with AND
                ' after the DEL_FLG test, or opens the WHERE itself when there is no DEL_FLG test.
                If blnDelFlg = True Then
                    strSql.Append("  WHERE BMT021.DEL_FLG  = 0 ")
                    If strWhere <> "" Then
                        strSql.Append(" AND (").Append(strWhere).Append(") ")
                    End If
                Else
                    If strWhere <> "" Then
                        strSql.Append(" WHERE (").Append(strWhere).Append(") ")
                    End If
                End If
                strSql.Append("  ORDER BY ")
                strSql.Append("        BMT021.LEVEL_CD ")
            End If

            Using objDbDataReader As DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)
                strLvl1 = ""
                strLvl2 = ""
                tnLvlUp = Nothing
                Do While objDbDataReader.Read
                    ' 9 means the row adds no level-1 or level-2 node and, with blnEndLvlDisp
                    ' True, only a leaf.
                    lngNodeLvl = 9
                    ' Each row is compared with the codes of the previous row. Rows
                    ' (A,X),(A,X),(A,Y),(B,X) give: new A and X; leaf only under X; new Y under A;
                    ' new B and a new X under B. A new level 1 always adds a level-2 node, even
                    ' when LVL2_CD is unchanged.
                    If strLvl1 <> objDbDataReader("LVL1_CD") & "" Then
                        lngNodeLvl = 1
                    ElseIf strLvl2 <> objDbDataReader("LVL2_CD") & "" Then
                        lngNodeLvl = 2
                    End If
                    If lngNodeLvl <= 1 Then
                        ' The node key is the code and the text is "code: name". The index of the
                        ' new node is kept so that the following level-2 nodes attach under it.
                        lngNodeUpper = treArgs.Nodes.Add(CType(objDbDataReader("LVL1_CD") & "", String), _
                                                         CType(objDbDataReader("LVL1_CD") & ": " & objDbDataReader("LVL1_NM") & "", String)).Index
                        treArgs.Nodes(lngNodeUpper).Tag = objDbDataReader("LVL1_CD") & ""
                        treArgs.Nodes(lngNodeUpper).ToolTipText = CType(objDbDataReader("LVL1_NM") & "", String)
                    End If
                    If lngNodeLvl <= 2 Then
                        lngNodeIndex = treArgs.Nodes(lngNodeUpper).Nodes.Add(CType(objDbDataReader("LVL2_CD") & "", String), _
                                                        CType(objDbDataReader("LVL2_CD") & ": " & objDbDataReader("LVL2_NM") & "", String)).Index
                        ' Level-2 nodes carry LEVEL_CD in Tag and LEVEL_NM as tooltip, rather than
                        ' their own LVL2 code and name.
                        treArgs.Nodes(lngNodeUpper).Nodes(lngNodeIndex).Tag = objDbDataReader("LEVEL_CD") & ""
                        treArgs.Nodes(lngNodeUpper).Nodes(lngNodeIndex).ToolTipText = CType(objDbDataReader("LEVEL_NM") & "", String)
                        ' tnLvlUp remembers the current level-2 node so that the leaves of later
                        ' rows attach to it.
                        tnLvlUp = treArgs.Nodes(lngNodeUpper).Nodes(lngNodeIndex)
                    End If
                    If blnEndLvlDisp = True Then
                        lngNodeUpUp = tnLvlUp.Nodes.Add(CType(objDbDataReader("END_LVL_CD") & "", String), _
                                                        CType(objDbDataReader("END_LVL_CD") & ": " & objDbDataReader("END_LVL_NM") & "", String)).Index
                        ' Leaves are keyed and labelled by END_LVL_CD but carry ITEMS_CD in Tag
                        ' and ITEMS_NM as tooltip.
                        tnLvlUp.Nodes(lngNodeUpUp).Tag = CType(objDbDataReader("ITEMS_CD") & "", String)
                        tnLvlUp.Nodes(lngNodeUpUp).ToolTipText = CType(objDbDataReader("ITEMS_NM") & "", String)
                    End If
                    ' Both codes are stored after every row, including rows that added only a
                    ' leaf, for the next row's comparison.
                    strLvl1 = CType(objDbDataReader("LVL1_CD") & "", String)

                    strLvl2 = CType(objDbDataReader("LVL2_CD") & "", String)
                Loop
                tnLvlUp = Nothing
            End Using
            G_fncSetItemList = True
        Catch ex As Exception
            Throw
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Joins up to three level names into one display string with a separator between them. Empty
    ''' second and third names are skipped. The joined text is trimmed at both ends after each step.
    ''' </summary>
    Public Function G_fncGetLevelNm(ByRef strLvl1Nm As String, _
                                        Optional ByRef strLvl2Nm As String = "", _
                                        Optional ByRef strItemsLvlNm As String = "", _
                                        Optional ByRef strSepString As String = "") As String

        'アイテム名
        Dim strName As String
        Dim strMidSymbol As String


        Try
            'アイテム名クリア
            strName = ""

            '区切り文字を取得
            If strSepString = "" Then
                ' Without an explicit separator, the one from system configuration key
                ' "BMT021.LEVEL_NM" is used.
                strMidSymbol = G_fncGetSystemConfig("BMT021.LEVEL_NM", "*", 1)
            Else
                strMidSymbol = strSepString
            End If
            strName = strLvl1Nm

            ' Example with separator "/": "A","B","C" gives "A/B/C". "A","","C" gives "A/C".
            ' "","B" gives "/B", because the first name is never tested for empty.
            If strLvl2Nm <> "" Then
                strName = Trim(strName & strMidSymbol & strLvl2Nm)
            End If

            If strItemsLvlNm <> "" Then
                strName = Trim(strName & strMidSymbol & strItemsLvlNm)
            End If

        Catch ex As Exception
            ' The name is cleared before rethrowing, so no partial name is returned.
            strName = ""
            Throw
        End Try

        Return strName

    End Function

#End Region

End Module
