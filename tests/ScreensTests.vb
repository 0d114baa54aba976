''' <summary>系统记录 (Form_SysLog), 用户管理 (form_UserManage) and 数据库查询 (form_Query).</summary>
Public Class ScreensTests

    ''' <summary>
    ''' Each test opens and disposes its own forms, so the database reset is the only setup they
    ''' share.
    ''' </summary>
    Public Sub New()
        ResetDb()
    End Sub

    Private Shared Function Grid(f As Form, Optional name As String = "Grid1") As FlexCell.Grid
        Return Ctl(Of FlexCell.Grid)(f, name)
    End Function

    <Fact>
    Public Sub SysLogShowsTheLogAndRefreshAddsNewRowsOnce()
        ' Refresh is clicked twice, yet the grid ends with the header and two rows, so a second
        ' refresh adds nothing that is already shown.
        Dim log As New CLogManage
        log.AddItem("料号表", "第一条", "admin")
        Using f As Form_SysLog = Open(Of Form_SysLog)()
            Assert.Equal({"序号", "时间", "用户名", "数据表", "内容"}, Enumerable.Range(0, 5).Select(Function(c) Grid(f).Cell(0, c).Text))
            Assert.Equal("第一条", Grid(f).Cell(1, 4).Text)
            log.AddItem("帐号表", "第二条", "admin")
            Click(f, "btRefresh")
            Click(f, "btRefresh")
            Assert.Equal(3, Grid(f).Rows)
            Assert.Equal("第二条", Grid(f).Cell(2, 4).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SysLogKeepsColumnWidthsSizeAndPosition()
        ' Not held in a Using block because the form is closed and replaced by a reopened one,
        ' which is disposed at the end.
        Dim f As Form_SysLog = Open(Of Form_SysLog)()
        CType(Grid(f).Controls(0), DataGridView).Columns(4).Width = 222
        f.Bounds = New Rectangle(150, 60, 600, 400)
        f.Close()
        f = Open(Of Form_SysLog)()
        Assert.Equal(222, Grid(f).Column(4).Width)
        Assert.Equal(New Rectangle(150, 60, 600, 400), f.Bounds)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub UserManageOffersTheRightsAsLists()
        ' Row 1 carries the right names as captions and row 2 is admin; 登录 offers 禁止/开启, 系统记录
        ' offers 禁止/只读, and 财务管理 offers all three levels.
        Using f As form_UserManage = Open(Of form_UserManage)()
            Dim g As FlexCell.Grid = Grid(f)
            Assert.Equal("admin", g.Cell(2, 2).Text)
            Assert.Equal({"登录", "系统记录", "财务管理"}, {g.Cell(1, 5).Text, g.Cell(1, 6).Text, g.Cell(1, 18).Text})
            Assert.Equal(FlexCell.CellTypeEnum.ComboBox, g.Column(18).CellType)
            Assert.Equal({"禁止", "开启"}, g.ComboBox(5).DataSource)
            Assert.Equal({"禁止", "只读"}, g.ComboBox(6).DataSource)
            Assert.Equal({"禁止", "只读", "读写"}, g.ComboBox(18).DataSource)
        End Using
    End Sub

    <Fact>
    Public Sub UserManageSavesAChangeThatTheNextLoginSeesAndLogsIt()
        ' li lands in row 3, below the captions and admin; column 3 is the password and column 8
        ' is 料号管理, so logging in with the new password must give READ for that right.
        Exec("INSERT INTO `帐号表` (`用户名`, `密码`, `登录`, `料号管理`) VALUES ('li', 'pw', '开启', '读写')")
        Using f As form_UserManage = Open(Of form_UserManage)()
            Dim g As FlexCell.Grid = Grid(f)
            Assert.Equal("li", g.Cell(3, 2).Text)
            g.Cell(3, 3).Text = "new"
            g.Cell(3, 8).Text = "只读"
            Click(f, "btSave")
        End Using
        ' Nothing from Login counts as success here, as in ResetDb; the log entry is written under
        ' admin, who was logged in while saving.
        Assert.Null(Login("li", "new"))
        Assert.Equal(RIGHTS.READ, Current_Rights(COL_RIGHTS.料号管理))
        Assert.Contains("只读", CStr(Value("SELECT `内容` FROM `系统记录表` WHERE `数据表` = '帐号表' AND `用户名` = 'admin'")))
    End Sub

    <Fact>
    Public Sub UserManageDeletesARowOnlyAfterConfirmation()
        Exec("INSERT INTO `帐号表` (`用户名`, `密码`) VALUES ('li', 'pw')")
        Using f As form_UserManage = Open(Of form_UserManage)()
            Dim g As FlexCell.Grid = Grid(f)
            Dim pressDelete = Sub() PressKey(g, Keys.Delete)
            g.Cell(3, 2).SetFocus()
            ' The Delete key reaches the grid through ProcessCmdKey; cancelling the single
            ' confirmation keeps all four rows, confirming drops li, and saving leaves only admin
            ' in the table.
            Assert.Contains("删除", Assert.Single(Answering(DialogResult.Cancel, pressDelete)))
            Assert.Equal(4, g.Rows)
            Assert.Single(Answering(DialogResult.OK, pressDelete))
            Assert.Equal(3, g.Rows)
            Click(f, "btSave")
        End Using
        Assert.Equal(1L, Value("SELECT COUNT(*) FROM `帐号表`"))
    End Sub

    <Fact>
    Public Sub UserManageSaveNeedsTheWriteRight()
        Current_Rights(COL_RIGHTS.用户管理) = RIGHTS.READ
        Using f As form_UserManage = Open(Of form_UserManage)()
            Assert.False(Ctl(Of Button)(f, "btSave").Enabled)
        End Using
    End Sub

    ''' <summary>form_Query with 料号表's 料号PN and 物料名称 ticked.</summary>
    Private Shared Function QueryForm() As form_Query
        ' Selecting 料号表 in the table list, without ticking it, fills the field list; ticking two
        ' fields yields the qualified SELECT checked below.
        Dim f As form_Query = Open(Of form_Query)()
        Dim tables As CheckedListBox = Ctl(Of CheckedListBox)(f, "clb_Table")
        tables.SelectedIndex = tables.Items.IndexOf("料号表")
        Dim fields As CheckedListBox = Ctl(Of CheckedListBox)(f, "clb_Section")
        fields.SetItemChecked(fields.Items.IndexOf("料号PN"), True)
        fields.SetItemChecked(fields.Items.IndexOf("物料名称"), True)
        Return f
    End Function

    Private Shared Sub Condition(f As form_Query, row As Integer, joined As String, field As String, op As String, value As String)
        Dim g As FlexCell.Grid = Grid(f, "Grid_Conditions")
        ' Grows the grid when needed, writes serial, joiner, field, operator and value, then moves
        ' the focus across the row as a user leaving a cell would.
        g.Rows = Math.Max(g.Rows, row + 1)
        g.Cell(row, 0).Text = row.ToString()
        g.Cell(row, 1).Text = joined
        g.Cell(row, 2).Text = field
        g.Cell(row, 3).Text = op
        g.Cell(row, 4).Text = value
        g.Cell(row, 1).SetFocus()
        g.Cell(row, 2).SetFocus()
    End Sub

    <Fact>
    Public Sub QueryFormBuildsTheSqlFromTicksAndConditions()
        ' MySQL reads A\'1 as A'1, and B2's name equals its part number so that the field-to-field
        ' condition matches it; the expected SQL escapes the quote again and leaves a field value
        ' unquoted.
        AddPart("A\'1", "甲", "一")
        AddPart("B2", "B2", "二")
        AddPart("C3", "丙", "三")
        Using f As form_Query = QueryForm()
            Dim operators As ComboBox = Grid(f, "Grid_Conditions").ComboBox(3)
            Assert.Equal(rel_Operator.GetLength(0), operators.Items.Count)
            Assert.Equal("SELECT `料号表`.`料号PN`,`料号表`.`物料名称` FROM `料号表`", Ctl(Of TextBox)(f, "txt_SQL").Text)
            Condition(f, 1, "", "料号表.料号PN", "等于", "A'1")
            Condition(f, 2, "或者", "料号表.物料名称", "等于", "料号表.料号PN")
            Dim sql As String = Ctl(Of TextBox)(f, "txt_SQL").Text
            Assert.Contains("WHERE 料号表.料号PN = 'A\'1'", sql)
            Assert.Contains("OR 料号表.物料名称 = 料号表.料号PN", sql)
            Assert.Empty(Messages(Sub() Click(f, "bt_Query")))
            Assert.Equal("共 2 条", Ctl(Of Label)(f, "lblItemCount").Text)
            Assert.Equal({"A'1", "B2"}, {Grid(f, "grid_Result").Cell(1, 1).Text, Grid(f, "grid_Result").Cell(2, 1).Text})
            Dim g As FlexCell.Grid = Grid(f, "Grid_Conditions")
            g.Cell(1, 4).SetFocus()
            ' The value is typed into the cell's combo in edit mode and the focus moves to the
            ' button, which is the path a user's edit takes, before the SQL is read again.
            CType(g.Controls(0), DataGridView).BeginEdit(False)
            g.ComboBox(4).Text = "C3"
            Ctl(Of Button)(f, "bt_Query").Select()
            Application.DoEvents()
            Assert.Contains("WHERE 料号表.料号PN = 'C3'", Ctl(Of TextBox)(f, "txt_SQL").Text)
        End Using
    End Sub

    <Fact>
    Public Sub QueryFormFollowsTheTickedTablesAndTheTypedTable()
        AddPart("A1", "甲", "一")
        Using f As form_Query = Open(Of form_Query)()
            Dim tables As CheckedListBox = Ctl(Of CheckedListBox)(f, "clb_Table")
            tables.SetItemChecked(tables.Items.IndexOf("料号表"), True)
            Assert.Equal("SELECT * FROM `料号表`", Ctl(Of TextBox)(f, "txt_SQL").Text)
            Assert.Empty(Messages(Sub() Click(f, "bt_Query")))
            Assert.Equal("共 1 条", Ctl(Of Label)(f, "lblItemCount").Text)
            Dim g As FlexCell.Grid = Grid(f, "Grid_Conditions")
            ' Writes the field cell, moves the focus off and back, and returns the field combo's
            ' items: table names when the cell is empty, and that table's fields once it names
            ' one.
            Dim listAt = Function(text As String)
                             g.Cell(1, 2).Text = text
                             g.Cell(1, 3).SetFocus()
                             g.Cell(1, 2).SetFocus()
                             Return String.Join(",", g.ComboBox(2).Items.Cast(Of String)())
                         End Function
            Assert.Equal("料号表", listAt(""))
            tables.SetItemChecked(tables.Items.IndexOf("仓库表"), True)
            Assert.Contains("仓库表", listAt(""))
            Assert.StartsWith("料号表.序号,料号表.料号PN", listAt("料号表.料号PN"))
            Assert.Equal("仓库表.序号,仓库表.仓库名称", listAt("仓库表.仓库名称"))
        End Using
    End Sub

    <Fact>
    Public Sub QueryFormFillsAFieldAndMarksAWrongRowRed()
        Using f As form_Query = QueryForm()
            Dim g As FlexCell.Grid = Grid(f, "Grid_Conditions")
            g.Cell(1, 2).SetFocus()
            ' Index 1 of the field list is 料号PN, which bt_FillIn writes into the focused condition
            ' cell with its table prefix.
            Ctl(Of CheckedListBox)(f, "clb_Section").SelectedIndex = 1
            Click(f, "bt_FillIn")
            Assert.Equal("料号表.料号PN", g.Cell(1, 2).Text)
            Condition(f, 1, "", "无此表.字段", "等于", "x")
            ' A condition naming an unknown table brings one message and colours only its field
            ' cell red, while its value cell stays white.
            Assert.Contains("条件列表存在错误", Assert.Single(Messages(Sub() Click(f, "bt_Query"))))
            Assert.Equal(Color.Red, g.Cell(1, 2).BackColor)
            Assert.Equal(Color.White, g.Cell(1, 4).BackColor)
        End Using
    End Sub

End Class
