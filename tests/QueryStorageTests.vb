''' <summary>物料库存查询 (Form_QueryStorage), on two warehouses and a ledger written here.</summary>
Public Class QueryStorageTests
    Implements IDisposable

    Private m_Form As Form_QueryStorage

    ''' <summary>
    ''' Ledger totals traced: P1 in 东库 is 120 - 45 = 75 and in 西库 is 10, for a total of 85; P2 in 西库
    ''' is 5 - 5 = 0; P3 has no rows and shows 0.
    ''' </summary>
    Public Sub New()
        ResetDb()
        Exec("INSERT INTO `仓库表` (`仓库名称`) VALUES ('东库'), ('西库')")
        AddPart("P1", "甲", "一")
        AddPart("P2", "乙", "二")
        AddPart("P3", "丙", "三")
        ' 出入库动作: 0 in, 1 out.
        Exec("INSERT INTO `原料库存表` (`料号`, `仓库`, `物料数量`, `出入库动作`) VALUES " &
             "('P1', '东库', 120, 0), ('P1', '东库', 45, 1), ('P1', '西库', 10, 0), ('P2', '西库', 5, 0), ('P2', '西库', 5, 1)")
        m_Form = Open(Of Form_QueryStorage)()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Form.Dispose()
    End Sub

    Private Function Grid() As FlexCell.Grid
        Return Ctl(Of FlexCell.Grid)(m_Form, "Grid1")
    End Function

    ''' <summary>
    ''' Returns the texts of any message boxes the click shows, which is empty when the part was
    ''' added without complaint.
    ''' </summary>
    Private Function Add(pn As String) As List(Of String)
        Ctl(Of TextBox)(m_Form, "tb_PN").Text = pn
        Return Messages(Sub() Click(m_Form, "bt_Add"))
    End Function

    Private Function Row(r As Integer) As String
        Return String.Join(",", Enumerable.Range(0, Grid().Cols).Select(Function(c) Grid().Cell(r, c).Text))
    End Function

    <Fact>
    Public Sub AWarehouseColumnEach()
        ' The header gives serial, part and total, then one column per warehouse in the order the
        ' warehouses were inserted.
        Assert.Equal("序号,料号,总数量,东库,西库", Row(0))
    End Sub

    <Fact>
    Public Sub AddTakesKnownPartsOnly()
        ' An unknown part is refused with one message and an empty one is refused silently, so the
        ' grid holds only the header and P1, whose quantities stay empty until a query.
        Assert.Empty(Add("P1"))
        Assert.Contains("当前料号不存在", Assert.Single(Add("NOPE")))
        Assert.Empty(Add(""))
        Assert.Equal(2, Grid().Rows)
        Assert.Equal("1,P1,,,", Row(1))
    End Sub

    <Fact>
    Public Sub QueryShowsInLessOutPerWarehouseAndTheTotal()
        Add("P1")
        Add("P2")
        Add("P3")
        Click(m_Form, "bt_Query")
        Assert.Equal("1,P1,85,75,10", Row(1))
        Assert.Equal("2,P2,0,0,0", Row(2))
        Assert.Equal("3,P3,0,0,0", Row(3))
        Assert.Equal("查询完成: 共3条, 成功3条", Ctl(Of Label)(m_Form, "lbl_Result").Text)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedRowAndClearEmptiesTheGrid()
        Add("P1")
        Add("P2")
        Add("P3")
        ' Row 2 holds P2, so deleting the focused row moves P3 up beside P1 in rows 1 and 2.
        Grid().Cell(2, 1).SetFocus()
        Click(m_Form, "bt_Delete")
        Assert.Equal({"P1", "P3"}, {Grid().Cell(1, 1).Text, Grid().Cell(2, 1).Text})
        Click(m_Form, "bt_Clear")
        Assert.Equal(1, Grid().Rows)
    End Sub

    <Fact>
    Public Sub ColumnWidthsSizeAndPositionAreKept()
        CType(Grid().Controls(0), DataGridView).Columns(3).Width = 97
        m_Form.Bounds = New Rectangle(140, 50, 500, 420)
        m_Form.Close()
        m_Form = Open(Of Form_QueryStorage)()
        Assert.Equal(97, Grid().Column(3).Width)
        Assert.Equal(New Rectangle(140, 50, 500, 420), m_Form.Bounds)
    End Sub

    <Fact>
    Public Sub WithoutBothRightsAddAndQueryAreDisabled()
        ' Removing the storage right disables both buttons; with it restored but the warehouse
        ' right removed, opening reports one message about the warehouse list and the query button
        ' is disabled.
        Current_Rights(COL_RIGHTS.原料库存管理) = 0
        Dim form As Form_QueryStorage = Open(Of Form_QueryStorage)()
        Assert.False(Ctl(Of Button)(form, "bt_Add").Enabled)
        Assert.False(Ctl(Of Button)(form, "bt_Query").Enabled)
        form.Dispose()
        Current_Rights(COL_RIGHTS.原料库存管理) = RIGHTS.READ_WRITE
        Current_Rights(COL_RIGHTS.仓库管理) = 0
        Assert.Contains("仓库列表", Assert.Single(Messages(Sub() form = Open(Of Form_QueryStorage)())))
        Assert.False(Ctl(Of Button)(form, "bt_Query").Enabled)
        form.Dispose()
    End Sub

End Class
