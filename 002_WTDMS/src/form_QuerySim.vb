Imports FlexCell

Public Class form_QuerySim
    ''' <summary>
    ''' Holds the most recent query result; both query builders empty it before each query, and
    ''' SetDataBinding binds the grid to it.
    ''' </summary>
    Private m_Table As New DataTable
    ''' <summary>
    ''' Chooses which builder SetDataBinding calls. Each query button sets it before binding, so the
    ''' initial True only matters if SetDataBinding runs before either button.
    ''' </summary>
    Private m_QuickMode As Boolean = True

    ''' <summary>
    ''' Table-wide count and index range from CPartNumber.QueryInformation. GetTableInformation
    ''' resets them to zero when that call fails.
    ''' </summary>
    Private m_TotalCount As Int32 = 0
    Private m_MaxIndex As Int32 = 0
    Private m_MinIndex As Int32 = 0

    ''' <summary>
    ''' Stays False until Load has applied the saved size, state and position. Without it, setting
    ''' Width in Load would raise Resize and save the stored Height before it had been restored.
    ''' </summary>
    Private m_InitOver As Boolean = False

    ''' <summary>
    ''' Builds a value for a LIKE pattern that uses '/' as its escape character. Each '%', '_' or
    ''' '/' gets a '/' in front, and each quote or backslash is doubled. For example, "a%b'c"
    ''' becomes "a/%b''c", so the '%' matches literally.
    ''' </summary>
    Private Function GetLikeString(likestr As String) As String
        Dim retval As String = ""
        Dim char_item As Char
        For iloop = 1 To likestr.Length Step 1
            char_item = GetChar(likestr, iloop)
            If (char_item = "%") Or (char_item = "_") Then
                retval &= "/"
            ElseIf (char_item = "/") Then
                retval &= "/"
            ElseIf (char_item = "'") Then
                retval &= "'"
            ElseIf (char_item = "\") Then
                retval &= "\"
            End If
            retval &= char_item
        Next
        Return retval
    End Function

    ''' <summary>
    ''' Prepares a value for a plain quoted comparison by doubling backslashes and single quotes.
    ''' LIKE values go through GetLikeString instead.
    ''' </summary>
    Private Function GetValueString(valuestr As String) As String
        Return valuestr.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub QueryData()
        Dim query_sql As String
        Dim operator_index As Int32
        Dim likestr As Boolean
        Dim Value_Str As String

        ' Selects seven columns in a fixed order, with m_COLS_NAME(0) last. Grid column 0 holds
        ' row numbers, so that last column shows as grid column 7, which ShowCurrSelectInformation
        ' reads.
        query_sql = "SELECT `" & CPartNumber.m_COLS_NAME(1) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(2) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(3) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(4) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(5) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(7) & "`, `" & CPartNumber.m_COLS_NAME(0) & "`"
        query_sql = query_sql & " FROM `" & CPartNumber.cst_TABLE_NAME & "`"
        ' Each row of rel_Operator is used as display text (0), the SQL text before the value (1),
        ' the SQL text after it (2) and a flag for a LIKE operator (3).
        operator_index = combo_Operate.SelectedIndex
        ' The filter is added only when an operator, a column and a value are all present;
        ' otherwise every row is returned.
        If (combo_Operate.Text.Length > 0) And (combo_Section.Text.Length > 0) And (tb_Value.Text.Length > 0) Then

            likestr = CBool(rel_Operator(operator_index, 3))
            Value_Str = GetValueString(tb_Value.Text)
            ' For LIKE operators the escaped pattern replaces the plain escaped value, and the
            ' ESCAPE clause below must match GetLikeString's '/'.
            If likestr Then
                Value_Str = GetLikeString(tb_Value.Text)
            End If

            ' The selected combo text is inserted directly as the column name. The value is
            ' wrapped by the operator's prefix and suffix from rel_Operator.
            query_sql = query_sql & " WHERE `" & combo_Section.Text & "`  COLLATE gbk_chinese_ci " & _
                        rel_Operator(operator_index, 1) & Value_Str & _
                        rel_Operator(operator_index, 2)
            If likestr Then
                query_sql = query_sql & " escape '/'"
            End If

        End If
        ' The columns are cleared as well as the rows, so the next query can refill the table with
        ' its own schema before the grid rebinds.
        m_Table.Rows.Clear()
        m_Table.Columns.Clear()
        m_Table.Clear()
        SQL_Query(RIGHTS.READ_WRITE, query_sql, m_Table)
    End Sub

    Private Sub SetDataBinding()
        If m_QuickMode Then
            QueryData_Quick()
        Else
            QueryData()
        End If

        Grid1.AllowUserSort = True
        Grid1.DisplayFocusRect = False
        Grid1.ExtendLastCol = True
        Grid1.DisplayRowArrow = True
        Grid1.BoldFixedCell = False
        Grid1.SortIndicatorStyle = SortIndicatorStyleEnum.Numeric

        ' After binding, row 0 is the header. The loop writes 1-based row numbers into fixed
        ' column 0 of each data row.
        Grid1.SetDataBinding(m_Table, "", True, 1)
        For iloop = 1 To Grid1.Rows - 1 Step 1
            Grid1.Cell(iloop, 0).Text = iloop
        Next

        ' Restores the saved column layout under this form's grid key. ColWidthChange saves under
        ' the same key, so the two strings must stay identical.
        CGridInfo.LoadGridInfo("料号查询", Grid1)
        Grid1.Locked = True
    End Sub

    Private Sub bt_Query_Click(sender As System.Object, e As System.EventArgs) Handles bt_Query.Click
        m_QuickMode = False
        SetDataBinding()

        ' The status label is filled only when the table statistics load. On failure it stays
        ' empty, because GetTableInformation cleared it.
        If GetTableInformation() Then
            ShowCurrSelectInformation(-1)
        End If
    End Sub

    Private Sub form_QuerySim_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Width = My.Settings.FORM_QUERYSIM_WIDHT
        Height = My.Settings.FORM_QUERYSIM_HEIGHT
        WindowState = My.Settings.FORM_QUERYSIM_WINSTATE
        Left = My.Settings.FORM_QUERYSIM_X
        Top = My.Settings.FORM_QUERYSIM_Y

        ' Without read rights on part numbers, both query buttons are disabled, but the form still
        ' opens.
        If (Current_Rights(COL_RIGHTS.料号管理) And RIGHTS.READ) = 0 Then
            bt_Query.Enabled = False
            bt_QueryQuick.Enabled = False
        End If
        combo_Operate.Items.Clear()
        ' Length of a two-dimensional array counts every element. Dividing by 4 gives the number
        ' of operator rows, which assumes exactly four entries per row.
        For iloop As Int32 = 0 To rel_Operator.Length / 4 - 1 Step 1
            combo_Operate.Items.Add(rel_Operator(iloop, 0))
        Next

        m_InitOver = True
    End Sub

    Private Sub QueryData_Quick()
        Dim str As String
        Dim value_arr As String()

        str = "SELECT `" & CPartNumber.m_COLS_NAME(1) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(2) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(3) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(4) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(5) & "`," & _
                              "`" & CPartNumber.m_COLS_NAME(7) & "`, `" & _
                              CPartNumber.m_COLS_NAME(0) & "`"
        str = str & " FROM `" & CPartNumber.cst_TABLE_NAME & "`"
        ' Builds a condition only when at least one of the three boxes has text.
        If (tb_PartNumber.Text.Length > 0) Or (tb_Name.Text.Length > 0) Or (tb_Desc.Text.Length > 0) Then
            str = str & " WHERE "
            ' Set True until the first condition is written, so " AND " goes only between
            ' conditions.
            Dim jconjunct As Boolean = True

            If tb_PartNumber.Text.Length > 0 Then
                ' Splits on commas, and each piece must occur somewhere in the part-number column.
                ' For example, "ab,cd" gives LIKE '%ab%' AND LIKE '%cd%'. An empty piece, as in
                ' "ab,", gives '%%', which matches any non-null value.
                value_arr = Split(tb_PartNumber.Text, ",")
                For iloop = 0 To value_arr.Length - 1 Step 1
                    If jconjunct Then
                        jconjunct = False
                    Else
                        str = str & " AND "
                    End If
                    str = str & "`" & CPartNumber.m_COLS_NAME(1) & "`"
                    str = str & " COLLATE gbk_chinese_ci "
                    str = str & " LIKE '%" & GetLikeString(value_arr(iloop)) & "%'"
                    str = str & " escape '/'"
                Next
            End If

            If tb_Name.Text.Length > 0 Then
                ' Same comma-split, all-must-match rule, applied to m_COLS_NAME(2).
                value_arr = Split(tb_Name.Text, ",")
                For iloop = 0 To value_arr.Length - 1 Step 1
                    If jconjunct Then
                        jconjunct = False
                    Else
                        str = str & " AND "
                    End If
                    str = str & "`" & CPartNumber.m_COLS_NAME(2) & "`"
                    str = str & " COLLATE gbk_chinese_ci "
                    str = str & " LIKE '%" & GetLikeString(value_arr(iloop)) & "%'"
                    str = str & " escape '/'"
                Next
            End If

            If tb_Desc.Text.Length > 0 Then
                ' Same rule again, applied to m_COLS_NAME(3). Conditions from all three boxes are
                ' joined with AND.
                value_arr = Split(tb_Desc.Text, ",")
                For iloop = 0 To value_arr.Length - 1 Step 1
                    If jconjunct Then
                        jconjunct = False
                    Else
                        str = str & " AND "
                    End If
                    str = str & "`" & CPartNumber.m_COLS_NAME(3) & "`"
                    str = str & " COLLATE gbk_chinese_ci "
                    str = str & " LIKE '%" & GetLikeString(value_arr(iloop)) & "%'"
                    str = str & " escape '/'"
                Next
            End If

        End If
        m_Table.Rows.Clear()
        m_Table.Columns.Clear()
        m_Table.Clear()
        SQL_Query(RIGHTS.READ_WRITE, str, m_Table)
    End Sub

    Private Function GetTableInformation() As Boolean
        Dim aItem As New CPartNumber

        ' Clearing the label first means a failed lookup leaves no text from an earlier query.
        lbl_Information.Text = ""

        If aItem.QueryInformation(m_TotalCount, m_MinIndex, m_MaxIndex) = ERROR_CODE.SUCCESS Then
            Return True
        Else
            m_TotalCount = 0
            m_MinIndex = 0
            m_MaxIndex = 0
            Return False
        End If
    End Function

    ''' <summary>
    ''' The index is a grid row. Any negative value clears the selection line instead of reading a
    ''' cell.
    ''' </summary>
    Private Sub ShowCurrSelectInformation(ByVal index As Int32)
        lbl_Information.Text = "查询条数: " & m_Table.Rows.Count
        lbl_Information.Text &= ", 总条数: " & m_TotalCount
        lbl_Information.Text &= ", 最小序号: " & m_MinIndex
        lbl_Information.Text &= ", 最大序号:" & m_MaxIndex

        If index >= 0 Then
            lbl_Select.Text = "当前条: " & index
            ' Grid column 7 is the last selected column, m_COLS_NAME(0), shifted one place by the
            ' row-number column.
            lbl_Select.Text &= ", 当前序号: " & Grid1.Cell(index, 7).Text
        Else
            lbl_Select.Text = ""
        End If
    End Sub

    Private Sub bt_QueryQuick_Click(sender As System.Object, e As System.EventArgs) Handles bt_QueryQuick.Click
        m_QuickMode = True
        SetDataBinding()

        If GetTableInformation() Then
            ShowCurrSelectInformation(-1)
        End If
    End Sub

    Private Sub Grid1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Grid1.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim current_col, current_row As Int32
            If Not Grid1.Selection Is Nothing Then
                current_row = Grid1.Selection.FirstRow
                current_col = Grid1.Selection.FirstCol

                Grid1.Selection.ClearAll()
                ' Row 0 is the header and column 0 holds row numbers, so neither is copied. An
                ' empty cell is also skipped, so the clipboard keeps its old contents.
                If (current_row >= 1) And (current_col >= 1) AndAlso Grid1.Cell(current_row, current_col).Text.Length > 0 Then
                    Clipboard.SetText(Grid1.Cell(current_row, current_col).Text)
                End If

            End If
        End If

    End Sub

    Private Sub Grid1_SelChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.SelChangeEventArgs) Handles Grid1.SelChange
        ' Selections that start in header row 0 leave the labels unchanged.
        If e.FirstRow < 1 Then
            Exit Sub
        End If
        ShowCurrSelectInformation(e.FirstRow)
    End Sub

    Private Sub Grid1_ColWidthChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.ColWidthChangeEventArgs) Handles Grid1.ColWidthChange
        CGridInfo.SaveGridInfo("料号查询", Grid1)
    End Sub

    Private Sub form_QuerySim_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Nothing is saved while minimized, so the stored size and state stay those of the last
        ' visible window.
        If m_InitOver AndAlso WindowState <> FormWindowState.Minimized Then
            My.Settings.FORM_QUERYSIM_WIDHT = Me.Width
            My.Settings.FORM_QUERYSIM_HEIGHT = Me.Height
            My.Settings.FORM_QUERYSIM_WINSTATE = Me.WindowState
            My.Settings.Save()
        End If

    End Sub

    Private Sub form_QuerySim_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        ' Position is saved under the same two conditions as size, so reopening uses the last
        ' visible placement.
        If m_InitOver AndAlso WindowState <> FormWindowState.Minimized Then
            My.Settings.FORM_QUERYSIM_X = Me.Left
            My.Settings.FORM_QUERYSIM_Y = Me.Top
            My.Settings.Save()
        End If
    End Sub
End Class
