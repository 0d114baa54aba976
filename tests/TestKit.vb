<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the test database, the program's forms and the answers to the message
''' boxes they show, so that no test waits on a dialog.
''' </summary>
Friend Module TestKit

    Public ReadOnly DbHost As String = If(Environment.GetEnvironmentVariable("WTDMS_DB_HOST"), "localhost")
    Public ReadOnly DbName As String = If(Environment.GetEnvironmentVariable("WTDMS_DB_NAME"), "wtdms_test")

    ''' <summary>Empties the tables, restores the seeded account and logs it in.</summary>
    Public Sub ResetDb()
        Assert.True(SQL_ConnectionSetting(DbHost, DbName, "wtdms", "wtdms"))
        For Each table In {"系统记录表", "料号表", "供应商信息表", "仓库表", "原料库存表"}
            Exec("TRUNCATE TABLE `" & table & "`")
        Next
        Exec("DELETE FROM `帐号表` WHERE `用户名` <> 'admin'")
        Exec("UPDATE `帐号表` SET `密码` = 'admin', `备注` = '管理员', `登录` = '开启', `系统记录` = '只读', " &
             String.Join(", ", Enumerable.Range(2, COL_RIGHTS.max - 2).Select(Function(i) "`" & CType(i, COL_RIGHTS).ToString() & "` = '读写'")))
        Assert.Null(Login("admin", "admin"))
    End Sub

    Public Sub Exec(sql As String)
        Assert.True(m_SQL.ExeCommand(sql), sql)
    End Sub

    ''' <summary>The first value of the first row, or Nothing where there is no row.</summary>
    Public Function Value(sql As String) As Object
        Dim values() As Object = Nothing
        Assert.True(m_SQL.DataReader(sql, values), sql)
        Return values?(0)
    End Function

    Public Sub AddPart(pn As String, name As String, desc As String, Optional supplier As String = "")
        Exec("INSERT INTO `料号表` (`料号PN`, `物料名称`, `规格描述`, `单位`, `单重`, `供应商ID`) VALUES ('" & pn & "', '" & name & "', '" & desc & "', 'pcs', 1.5, '" & supplier & "')")
    End Sub

    Public Function Open(Of T As {Form, New})() As T
        Dim f As New T
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Public Sub Click(f As Form, name As String)
        Ctl(Of Button)(f, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the action, answering every message box it shows; returns their texts.</summary>
    Public Function Answering(answer As DialogResult, action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Timer With {.Interval = 20}
            AddHandler timer.Tick, Sub()
                                       For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                           texts.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                           box.DialogResult = answer
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function

    Public Function Messages(action As Action) As List(Of String)
        Return Answering(DialogResult.OK, action)
    End Function

    Private Sub Raise(grid As FlexCell.Grid, method As String, e As EventArgs)
        GetType(DataGridView).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid.Controls(0), {e})
        Application.DoEvents()
    End Sub

    ''' <summary>Moves the mouse onto a cell of the grid, as a user's mouse would.</summary>
    Public Function MouseOver(grid As FlexCell.Grid, row As Integer, col As Integer, Optional button As MouseButtons = MouseButtons.None) As MouseEventArgs
        Dim rect As Rectangle = CType(grid.Controls(0), DataGridView).GetCellDisplayRectangle(col, row - 1, False)
        Dim e As New MouseEventArgs(button, 1, rect.X + 3, rect.Y + 3, 0)
        Raise(grid, "OnMouseMove", e)
        Return e
    End Function

    Public Sub ClickCell(grid As FlexCell.Grid, row As Integer, col As Integer)
        MouseOver(grid, row, col)
        grid.Cell(row, col).SetFocus()
        Raise(grid, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub DoubleClickCell(grid As FlexCell.Grid, row As Integer, col As Integer)
        ClickCell(grid, row, col)
        Raise(grid, "OnMouseDoubleClick", MouseOver(grid, row, col, MouseButtons.Left))
    End Sub

    ''' <summary>A key pressed on the grid, as the window passes it on.</summary>
    Public Sub PressKey(grid As FlexCell.Grid, keyData As Keys)
        grid.Controls(0).GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid.Controls(0), {New Message(), keyData})
        Application.DoEvents()
    End Sub

    ''' <summary>Ctrl+V on the grid at the cell, as from rows copied out of a spreadsheet.</summary>
    Public Sub Paste(grid As FlexCell.Grid, row As Integer, col As Integer, text As String)
        Clipboard.SetText(text)
        grid.Cell(row, col).SetFocus()
        PressKey(grid, Keys.Control Or Keys.V)
    End Sub

End Module
