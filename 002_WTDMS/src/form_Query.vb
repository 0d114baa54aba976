''' <summary>
''' Lets the user build a MySQL SELECT from check lists of tables and columns plus a grid of
''' conditions, then runs it and shows the rows. On load, GetTableList and GetSectionNameList fill
''' two parallel caches, TableNameList and SectionNameList, which share their indexes. Every
''' check-box change or cell exit calls SQLGenerateFromCondition, which rebuilds txt_SQL from those
''' caches and the grid. The grid's combo lists are refilled lazily by UpdateComboBoxList, either
''' with checked table names or with "table.column" names. bt_Query validates the grid with
''' ConditionCheck and only then executes the text in txt_SQL.
''' </summary>
Public Class form_Query
    Public Enum COLS
        序号
        关联
        字段
        运算
        字段_值
        max
    End Enum
    Public Enum COMBO_DATA_TYPE
        table
        section
    End Enum
    Public Enum SECTION_TYPE
        无效
        值
        字段
    End Enum

    ''' <summary>
    ''' One cached name with its check state; used both for tables in TableNameList and for columns
    ''' in the inner lists of SectionNameList.
    ''' </summary>
    Public Class SECTION_UNIT
        Public name As String
        Public check As Boolean
    End Class

    ''' <summary>
    ''' Entry i is an ArrayList of SECTION_UNIT columns for table i of TableNameList, so the two
    ''' lists must stay in the same order.
    ''' </summary>
    Private SectionNameList As New ArrayList()
    Private TableNameList As New ArrayList()

    ''' <summary>
    ''' Per grid column, records whether its combo now holds table names or "table.column" names, so
    ''' UpdateComboBoxList refills only when the needed kind changes. The upper bound COLS.max - 1
    ''' gives one slot per column.
    ''' </summary>
    Private m_ComboDataType(COLS.max - 1) As COMBO_DATA_TYPE
    Private m_ConditionCount As Integer = 0
    Private m_EditCol As Integer
    Private m_EditRow As Integer

    Private QueryTable As New DataTable

    ''' <summary>
    ''' Runs "show tables" and stores column 0 of each row as an unchecked table entry. An exception
    ''' inside the loop is swallowed, leaving a partial list while still returning True; only a
    ''' failed query returns False.
    ''' </summary>
    Private Function GetTableList() As Boolean
        Dim Result As New DataTable
        GetTableList = True
        TableNameList.Clear()

        Result.Columns.Clear()
        Result.Rows.Clear()
        Result.Clear()

        If SQL_Query("show tables", Result) Then
            If Result.Rows.Count > 0 Then
                Try
                    For i = 0 To Result.Rows.Count - 1
                        Dim SectionNode As New SECTION_UNIT()
                        SectionNode.name = Result.Rows(i).Item(0)
                        SectionNode.check = False
                        TableNameList.Add(SectionNode)
                    Next
                Catch ex As Exception

                End Try
            End If
        Else
            GetTableList = False
        End If
    End Function

    ''' <summary>
    ''' For each cached table, queries with "WHERE 0" so no rows come back but the result still
    ''' carries the column schema, whose column names become that table's entries. A failed query
    ''' adds nothing for that table and makes the result False, and the Load handler then closes the
    ''' form.
    ''' </summary>
    Private Function GetSectionNameList() As Boolean
        Dim Result As New DataTable
        Dim TblName As String
        GetSectionNameList = True
        SectionNameList.Clear()

        For Each TableNode As SECTION_UNIT In TableNameList
            TblName = TableNode.name
            Dim SectionName As New ArrayList()
            Result.Columns.Clear()
            Result.Rows.Clear()
            Result.Clear()

            If SQL_Query("SELECT * FROM `" & TblName & "` WHERE 0", Result) Then

                For i = 0 To Result.Columns.Count - 1
                    Dim SectionNode As New SECTION_UNIT()
                    SectionNode.name = Result.Columns(i).ColumnName
                    SectionNode.check = False
                    SectionName.Add(SectionNode)
                Next
                SectionNameList.Add(SectionName)
            Else
                GetSectionNameList = False
            End If
        Next
    End Function

    ''' <summary>
    ''' Order matters: the column lists are built from TableNameList, so tables must load first, and
    ''' the grid combos read both caches.
    ''' </summary>
    Private Sub form_Query_Load(sender As Object, e As EventArgs) Handles Me.Load
        If GetTableList() = False Then
            MsgBox("载入数据表错误")
            Me.Close()
        ElseIf GetSectionNameList() = False Then
            MsgBox("载入数据表字段错误")
            Me.Close()
        Else
            Fill_TableList()
            Init_ConditionTable()
        End If
    End Sub

    ''' <summary>
    ''' Sets up a header row plus one empty condition row. Row 1's 关联 cell is locked because the
    ''' first condition has no preceding connector; CheckConditionTableLineEmpty and ConditionCheck
    ''' skip that cell for the same reason.
    ''' </summary>
    Private Sub Init_ConditionTable()
        Dim i As Integer
        Dim combo As FlexCell.ComboBox
        Grid_Conditions.Cols = COLS.max
        Grid_Conditions.Rows = 2

        Grid_Conditions.Cell(0, COLS.序号).Text = "序号"
        Grid_Conditions.Cell(0, COLS.关联).Text = "关联"
        Grid_Conditions.Cell(0, COLS.字段).Text = "字段"
        Grid_Conditions.Cell(0, COLS.运算).Text = "运算"
        Grid_Conditions.Cell(0, COLS.字段_值).Text = "字段/值"

        Grid_Conditions.Cell(1, COLS.序号).Text = m_ConditionCount + 1
        Grid_Conditions.Cell(1, COLS.关联).Locked = True
        Grid_Conditions.Column(COLS.关联).CellType = FlexCell.CellTypeEnum.ComboBox
        combo = Grid_Conditions.ComboBox(COLS.关联)
        combo.Locked = True
        combo.AutoComplete = True
        ' Treats rel_Conditions as two columns per row: column 0 is the text shown in the combo
        ' and column 1, read by GetRelConditionSQL, is the SQL connector.
        For i = 0 To (rel_Conditions.Length / 2) - 1
            combo.Items.Add(rel_Conditions(i, 0))
        Next
        combo = Nothing

        Grid_Conditions.Column(COLS.运算).CellType = FlexCell.CellTypeEnum.ComboBox
        combo = Grid_Conditions.ComboBox(COLS.运算)
        combo.Locked = True
        combo.AutoComplete = True
        ' rel_Operator is read as four columns per row; column 0 is the display name and
        ' GetRelOperatorSQL reads columns 1 and 2.
        For i = 0 To (rel_Operator.Length / 4) - 1
            combo.Items.Add(rel_Operator(i, 0))
        Next
        combo = Nothing


        Grid_Conditions.Column(COLS.字段).Width = 80
        Grid_Conditions.Column(COLS.字段).CellType = FlexCell.CellTypeEnum.ComboBox
        ' At load no table is checked yet, so these field combos start empty; the empty list later
        ' forces UpdateComboBoxList to refill them.
        Fill_ComboList(Grid_Conditions.ComboBox(COLS.字段), "", 0, COMBO_DATA_TYPE.table)

        Grid_Conditions.Column(COLS.字段_值).Width = 80
        Grid_Conditions.Column(COLS.字段_值).CellType = FlexCell.CellTypeEnum.ComboBox
        Fill_ComboList(Grid_Conditions.ComboBox(COLS.字段_值), "", 0, COMBO_DATA_TYPE.table)
    End Sub

    Private Sub Fill_TableList()
        clb_Table.Items.Clear()

        For Each Node As SECTION_UNIT In TableNameList
            clb_Table.Items.Add(Node.name)
        Next
    End Sub

    ''' <summary>
    ''' Shows the cached columns of table index in clb_Section and restores each one's stored check
    ''' state, so switching tables keeps earlier selections.
    ''' </summary>
    Private Function Fill_SectionList(ByVal index As Integer) As Boolean
        If index > SectionNameList.Count Then
            Return False
        Else
            Dim SectionArray As ArrayList = SectionNameList(index)
            Dim j As Integer
            clb_Section.Items.Clear()
            For Each Node As SECTION_UNIT In SectionArray
                j = clb_Section.Items.Add(Node.name)
                clb_Section.SetItemChecked(j, Node.check)
            Next
            Return True
        End If
    End Function

    Private Sub clb_Table_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clb_Table.SelectedIndexChanged
        If clb_Table.SelectedIndex >= 0 Then
            Fill_SectionList(clb_Table.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Skips currIndex because during an ItemCheck event the item being changed still shows its old
    ''' state.
    ''' </summary>
    Private Function GetAnySectionChecked(ByVal currIndex As Integer) As Boolean
        GetAnySectionChecked = False
        For i = 0 To clb_Section.Items.Count - 1
            If i <> currIndex Then
                If clb_Section.GetItemChecked(i) Then
                    GetAnySectionChecked = True
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' ItemCheck fires before the list updates, so the new state comes from e.NewValue; CheckState
    ''' converts to True for both Checked and Indeterminate. Clearing both field combos makes
    ''' UpdateComboBoxList see zero items and refill them with the new set of checked tables.
    ''' </summary>
    Private Sub clb_Table_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clb_Table.ItemCheck
        Dim pNode As SECTION_UNIT = TableNameList(e.Index)
        pNode.check = e.NewValue
        Grid_Conditions.ComboBox(COLS.字段).Items.Clear()
        Grid_Conditions.ComboBox(COLS.字段_值).Items.Clear()
        SQLGenerateFromCondition()
    End Sub

    ''' <summary>
    ''' Keeps the table's check in step with its columns: unchecking the last checked column
    ''' unchecks the table, and any other change checks it. SetItemChecked on clb_Table raises
    ''' clb_Table_ItemCheck when the state changes, which updates TableNameList before the SQL is
    ''' rebuilt here.
    ''' </summary>
    Private Sub clb_Section_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clb_Section.ItemCheck
        If clb_Table.SelectedIndex >= 0 AndAlso e.Index >= 0 Then
            Dim SectionArray As ArrayList = SectionNameList(clb_Table.SelectedIndex)
            Dim pNode As SECTION_UNIT = SectionArray(e.Index)
            pNode.check = e.NewValue

            If e.NewValue = CheckState.Unchecked AndAlso GetAnySectionChecked(e.Index) = False Then
                clb_Table.SetItemChecked(clb_Table.SelectedIndex, False)
            Else
                clb_Table.SetItemChecked(clb_Table.SelectedIndex, True)
            End If
            SQLGenerateFromCondition()
        End If
    End Sub

    Private Sub Grid_Conditions_LeaveCell(Sender As Object, e As FlexCell.Grid.LeaveCellEventArgs) Handles Grid_Conditions.LeaveCell
        SQLGenerateFromCondition()
    End Sub

    ''' <summary>
    ''' With table, lists only checked tables. Otherwise lists the columns of SectionNameList entry
    ''' index, each prefixed with PreTableName and a dot, for example "t1.a" and "t1.b" for table
    ''' t1.
    ''' </summary>
    Private Function Fill_ComboList(ByRef pCombo As FlexCell.ComboBox, ByVal PreTableName As String, ByVal index As Integer, ByVal type As COMBO_DATA_TYPE) As Boolean
        Dim i As Integer
        pCombo.Items.Clear()
        pCombo.DropDownWidth = 200
        If type = COMBO_DATA_TYPE.table Then
            For i = 0 To TableNameList.Count - 1
                Dim Node As SECTION_UNIT = TableNameList(i)
                If Node.check = True Then
                    pCombo.Items.Add(Node.name)
                End If
            Next
        Else
            If index > SectionNameList.Count Then
                Return False
            End If
            Dim SectionName As ArrayList = SectionNameList.Item(index)
            For Each Node As SECTION_UNIT In SectionName
                pCombo.Items.Add(PreTableName & "." & Node.name)
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Chooses the combo contents from what is already typed in a 字段 or 字段_值 cell. For "t1.c1",
    ''' InStr gives 3 and Left takes 2 characters, "t1"; if t1 is a known table the combo lists t1's
    ''' columns. Text with no dot brings back the checked-table list. Other columns, the header row,
    ''' and any exception are ignored.
    ''' </summary>
    Private Sub UpdateComboBoxList(ByVal row As Integer, ByVal col As Integer)
        Dim strIndex As Integer
        Dim pCombo As FlexCell.ComboBox
        Dim CellText As String
        Dim tblIndex As Integer
        Dim strPreTblName As String

        If col < COLS.关联 OrElse row <= 0 Then
            Exit Sub
        End If

        Select Case col
            Case COLS.字段, COLS.字段_值
            Case Else
                Exit Sub
        End Select

        Try
            pCombo = Grid_Conditions.ComboBox(col)
            CellText = Grid_Conditions.Cell(row, col).Text

            strIndex = InStr(CellText, ".")

            If strIndex > 0 Then
                strPreTblName = Microsoft.VisualBasic.Left(CellText, strIndex - 1)

                tblIndex = GetTableIndex(strPreTblName)
                If tblIndex >= 0 Then
                    ' Refills when the combo is empty, holds table names, or holds another table's
                    ' columns, judged by the prefix of its first item.
                    If pCombo.Items.Count = 0 OrElse m_ComboDataType(col) <> COMBO_DATA_TYPE.section OrElse Not CStr(pCombo.Items(0)).StartsWith(strPreTblName & ".") Then
                        Fill_ComboList(pCombo, strPreTblName, tblIndex, COMBO_DATA_TYPE.section)
                        m_ComboDataType(col) = COMBO_DATA_TYPE.section
                    End If
                End If

            Else
                If pCombo.Items.Count = 0 OrElse m_ComboDataType(col) <> COMBO_DATA_TYPE.table Then
                    Fill_ComboList(pCombo, "", 0, COMBO_DATA_TYPE.table)
                    m_ComboDataType(col) = COMBO_DATA_TYPE.table
                End If
            End If

            pCombo.DropDown()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the 序号 cell equal to the row number, and adds a row whenever the last row is edited so
    ''' the grid always ends with an empty row for the next condition.
    ''' </summary>
    Private Sub Grid_Conditions_CellChanging(Sender As Object, e As FlexCell.Grid.CellChangingEventArgs) Handles Grid_Conditions.CellChanging
        UpdateComboBoxList(e.Row, e.Col)

        If Grid_Conditions.Cell(e.Row, COLS.序号).Text <> e.Row.ToString Then
            Grid_Conditions.Cell(e.Row, COLS.序号).Text = e.Row
        End If

        If Grid_Conditions.Rows = (e.Row + 1) Then
            Grid_Conditions.Rows += 1
        End If
    End Sub

    ''' <summary>
    ''' The fill-in button works only on the two field columns, and the remembered row and column
    ''' tell bt_FillIn which cell to write.
    ''' </summary>
    Private Sub Grid_Conditions_RowColChange(Sender As Object, e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid_Conditions.RowColChange
        If e.Col = COLS.字段 OrElse e.Col = COLS.字段_值 Then
            bt_FillIn.Enabled = True
        Else
            bt_FillIn.Enabled = False
        End If
        m_EditCol = e.Col
        m_EditRow = e.Row
        UpdateComboBoxList(m_EditRow, m_EditCol)
    End Sub

    ''' <summary>
    ''' Writes "table.column" built from the selected items of both lists, not their check states;
    ''' nothing happens unless both lists have a selection.
    ''' </summary>
    Private Sub bt_FillIn_Click(sender As Object, e As EventArgs) Handles bt_FillIn.Click
        Dim tblIndex As Integer = clb_Table.SelectedIndex
        Dim secIndex As Integer = clb_Section.SelectedIndex

        If tblIndex >= 0 AndAlso secIndex >= 0 Then
            Grid_Conditions.Cell(m_EditRow, m_EditCol).Text = clb_Table.Items(tblIndex) & "." & clb_Section.Items(secIndex)
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive lookup; the position returned is also the index into SectionNameList, and
    ''' -1 means no such table.
    ''' </summary>
    Private Function GetTableIndex(ByVal tblName As String) As Integer
        Dim index As Integer = 0

        For Each SectionNode As SECTION_UNIT In TableNameList
            If SectionNode.name.ToUpper() = tblName.ToUpper() Then
                Return index
            End If
            index += 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Case-insensitive column lookup inside table tblIndex; the caller must pass a valid table
    ''' index. Returns -1 if absent.
    ''' </summary>
    Private Function GetSectionIndex(ByVal tblIndex As Integer, ByVal secName As String) As Integer
        Dim SectionArray As ArrayList = SectionNameList(tblIndex)
        Dim index As Integer = 0
        For Each pNode As SECTION_UNIT In SectionArray
            If pNode.name.ToUpper() = secName.ToUpper() Then
                Return index
            End If
            index += 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns True when the row has any text from 关联 onward, so True means the row holds a
    ''' condition. Row 1's 关联 is ignored since it is locked, and errors reading a cell are
    ''' swallowed.
    ''' </summary>
    Private Function CheckConditionTableLineEmpty(ByVal row As Integer) As Boolean
        Dim strText As String
        CheckConditionTableLineEmpty = False

        For i = COLS.关联 To Grid_Conditions.Cols - 1
            If i = COLS.关联 And row = 1 Then
                Continue For
            End If
            Try
                strText = Grid_Conditions.Cell(row, i).Text
                If strText.Length > 0 Then
                    CheckConditionTableLineEmpty = True
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
    End Function

    ''' <summary>
    ''' Text with a dot is a field reference only if both the table and the column exist: "t1.a"
    ''' gives 字段, while "t1.zz" gives 无效. Text with no dot, such as "5", is 值. The split takes any
    ''' dot, so "3.5" is read as table "3" and gives 无效.
    ''' </summary>
    Private Function CheckTextIsValidSectionName(ByVal text As String) As SECTION_TYPE
        If text.Length = 0 Then
            Return SECTION_TYPE.无效
        End If

        CheckTextIsValidSectionName = SECTION_TYPE.无效
        Dim ChkArray() As String = Microsoft.VisualBasic.Split(text, ".")
        If ChkArray.Length >= 2 Then
            Dim idx As Integer = GetTableIndex(ChkArray(0))
            If idx >= 0 Then
                If GetSectionIndex(idx, ChkArray(1)) >= 0 Then
                    CheckTextIsValidSectionName = SECTION_TYPE.字段
                End If
            End If
        Else
            CheckTextIsValidSectionName = SECTION_TYPE.值
        End If
    End Function

    ''' <summary>
    ''' In each row that holds a condition, every cell including 序号 must be filled, except row 1's
    ''' 关联, and the two field cells must not be 无效. Bad cells turn red and good ones white, and the
    ''' 序号 cell is painted red for a bad row or reset to the header colour. Blank rows are not
    ''' checked, so they count as valid.
    ''' </summary>
    Private Function ConditionCheck() As Boolean
        Dim strText As String
        Dim isValid As Boolean
        Dim colCount As Integer = Grid_Conditions.Cols
        Dim rowCount As Integer = Grid_Conditions.Rows
        Dim FinalResult = True

        For i = 1 To rowCount - 1
            Dim LineResult = True
            If CheckConditionTableLineEmpty(i) = True Then
                For j = 0 To colCount - 1
                    isValid = True
                    If Not (j = COLS.关联 And i = 1) Then
                        strText = Grid_Conditions.Cell(i, j).Text
                        If strText.Length > 0 Then
                            Select Case j
                                Case COLS.字段, COLS.字段_值
                                    If CheckTextIsValidSectionName(strText) = SECTION_TYPE.无效 Then
                                        isValid = False
                                    End If
                            End Select
                        Else
                            isValid = False
                        End If
                    End If
                    If isValid = False Then
                        Grid_Conditions.Cell(i, j).BackColor = Color.Red
                        LineResult = False
                    Else
                        Grid_Conditions.Cell(i, j).BackColor = Color.White
                    End If
                Next
            End If
            If LineResult = False Then
                Grid_Conditions.Cell(i, 0).BackColor = Color.Red
                FinalResult = False
            Else
                Grid_Conditions.Cell(i, 0).BackColor = Grid_Conditions.Cell(0, 0).BackColor
            End If
        Next
        Return FinalResult
    End Function

    Private Sub SQLGenerateFromCondition()
        Dim strText As String

        Dim strSQL As String = ""

        Dim strCOL As String = ""
        Dim strCOND As String = ""
        Dim strTABLE As String = ""

        ' Only checked tables go into FROM, and only checked columns of checked tables go into the
        ' select list; with no checked column the query selects *.
        For x = 0 To TableNameList.Count - 1
            Dim TblNode As SECTION_UNIT = TableNameList(x)
            If TblNode.check Then
                If strTABLE.Length > 0 Then
                    strTABLE += ","
                End If
                strTABLE += "`" + TblNode.name + "`"

                Dim SectionArray As ArrayList = SectionNameList(x)
                For sec = 0 To SectionArray.Count - 1
                    Dim SecNode As SECTION_UNIT = SectionArray(sec)
                    If SecNode.check Then
                        If strCOL.Length > 0 Then
                            strCOL += ","
                        End If

                        strCOL += "`" + TblNode.name & "`.`" & SecNode.name & "`"
                    End If
                Next
            End If
        Next

        Dim rowCount As Integer = Grid_Conditions.Rows
        Dim strOpName As String

        ' Each condition row becomes connector, field, operator and right side, joined with
        ' spaces; row 1 normally has no connector, so the clause starts with its field.
        For i = 1 To rowCount - 1
            If CheckConditionTableLineEmpty(i) Then
                If strCOND.Length > 0 Then
                    strCOND += " "
                End If
                strText = Grid_Conditions.Cell(i, COLS.关联).Text
                If strText.Length > 0 Then
                    strOpName = GetRelConditionSQL(strText)
                    strCOND += strOpName + " "
                End If

                strText = Grid_Conditions.Cell(i, COLS.字段).Text
                strCOND += strText

                strOpName = Grid_Conditions.Cell(i, COLS.运算).Text

                strText = Grid_Conditions.Cell(i, COLS.字段_值).Text
                ' A field reference on the right is inserted bare, with trailing quote, percent
                ' and space characters trimmed from operator column 1 so it is not quoted. A plain
                ' value is escaped with MySqlHelper.EscapeString and wrapped between operator
                ' columns 1 and 2.
                If CheckTextIsValidSectionName(strText) = SECTION_TYPE.字段 Then
                    strCOND += " " + GetRelOperatorSQL(strOpName, 1).TrimEnd("'"c, "%"c, " "c) + " " + strText + " "
                Else
                    strCOND += " " + GetRelOperatorSQL(strOpName, 1) + MySql.Data.MySqlClient.MySqlHelper.EscapeString(strText) + GetRelOperatorSQL(strOpName, 2) + " "
                End If
            End If
        Next

        strSQL = "SELECT " & If(strCOL.Length > 0, strCOL, "*") & " FROM " & strTABLE
        If strCOND.Length > 0 Then
            strSQL = strSQL & " WHERE " & strCOND
        End If

        txt_SQL.Text = strSQL
    End Sub

    ''' <summary>
    ''' Maps a shown connector name to its SQL text; an unknown name gives "", so
    ''' SQLGenerateFromCondition adds only a space.
    ''' </summary>
    Private Function GetRelConditionSQL(ByVal disname As String) As String
        For i = 0 To (rel_Conditions.Length / 2) - 1
            If rel_Conditions(i, 0) = disname Then
                Return rel_Conditions(i, 1)
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' col selects which column of the operator row to return; an unknown operator name gives "".
    ''' </summary>
    Private Function GetRelOperatorSQL(ByVal disname As String, ByVal col As Integer) As String
        For i = 0 To (rel_Operator.Length / 4) - 1
            If rel_Operator(i, 0) = disname Then
                Return rel_Operator(i, col)
            End If
        Next
        Return ""
    End Function


    ''' <summary>
    ''' Runs whatever txt_SQL holds, which SQLGenerateFromCondition rebuilt on the last change.
    ''' QueryTable is emptied first, so a failed query leaves the grid unbound and the count shows
    ''' 0.
    ''' </summary>
    Private Sub bt_Query_Click(sender As Object, e As EventArgs) Handles bt_Query.Click
        If ConditionCheck() = False Then
            MsgBox("条件列表存在错误!")
            Exit Sub
        End If

        QueryTable.Columns.Clear()
        QueryTable.Rows.Clear()
        QueryTable.Clear()

        If SQL_Query(txt_SQL.Text, QueryTable) Then
            grid_Result.SetDataBinding(QueryTable)
        End If

        grid_Result.Locked = True

        lblItemCount.Text = "共 " & QueryTable.Rows.Count & " 条"
    End Sub
End Class
