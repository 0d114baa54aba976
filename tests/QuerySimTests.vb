''' <summary>料号查询 (form_QuerySim).</summary>
Public Class QuerySimTests
    Implements IDisposable

    ''' <summary>
    ''' Replaced when ColumnWidthsSizeAndPositionAreKept closes and reopens the form, so Dispose
    ''' acts on whichever instance is current.
    ''' </summary>
    Private m_Form As form_QuerySim

    ''' <summary>
    ''' ResetDb empties the tables and logs admin in before the form opens, so each test starts with
    ''' no parts and adds its own.
    ''' </summary>
    Public Sub New()
        ResetDb()
        m_Form = Open(Of form_QuerySim)()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Form.Dispose()
    End Sub

    Private Function Grid() As FlexCell.Grid
        Return Ctl(Of FlexCell.Grid)(m_Form, "Grid1")
    End Function

    ''' <summary>The part numbers the grid shows.</summary>
    Private Function Shown() As String
        ' Row 0 is the header, so rows 1 to Rows - 1 are read, and column 1 holds the part number;
        ' three parts give Rows = 4 and "Q-1,Q_2,Q-3", while an empty result gives Range(1, 0) and
        ' an empty string.
        Return String.Join(",", Enumerable.Range(1, Grid().Rows - 1).Select(Function(r) Grid().Cell(r, 1).Text))
    End Function

    Private Function Quick(pn As String, name As String, desc As String) As String
        Ctl(Of TextBox)(m_Form, "tb_PartNumber").Text = pn
        Ctl(Of TextBox)(m_Form, "tb_Name").Text = name
        Ctl(Of TextBox)(m_Form, "tb_Desc").Text = desc
        Click(m_Form, "bt_QueryQuick")
        Return Shown()
    End Function

    Private Function Advanced(field As String, op As String, value As String) As String
        ' Tab 1 holds the advanced controls; the operator is chosen by its position in the combo's
        ' list, so text that is not in the list gives IndexOf -1 and clears the selection.
        Ctl(Of TabControl)(m_Form, "TabControl1").SelectedIndex = 1
        Ctl(Of ComboBox)(m_Form, "combo_Section").Text = field
        Dim combo As ComboBox = Ctl(Of ComboBox)(m_Form, "combo_Operate")
        combo.SelectedIndex = combo.Items.IndexOf(op)
        Ctl(Of TextBox)(m_Form, "tb_Value").Text = value
        Click(m_Form, "bt_Query")
        Return Shown()
    End Function

    <Fact>
    Public Sub QuickQueryMatchesEveryCommaTermLiterally()
        ' The stored texts carry %, _, a comma and a quote (MySQL reads \' as ') so the assertions
        ' can show each is matched literally: "Q_" finds only Q_2, "%_" finds only its
        ' description, and "贴片,精密" finds only Q-1 because every comma term must match.
        AddPart("Q-1", "电阻 10%", "精密,贴片")
        AddPart("Q_2", "电阻", "普通%_x")
        AddPart("Q-3", "O\'Neil", "贴片")
        Assert.Equal("Q-1,Q_2,Q-3", Quick("", "", ""))
        Assert.Equal("Q-1,Q-3", Quick("Q-", "", ""))
        Assert.Equal("Q_2", Quick("Q_", "", ""))
        Assert.Equal("Q-1,Q_2", Quick("", "电阻", ""))
        Assert.Equal("Q-3", Quick("", "O'N", ""))
        Assert.Equal("Q-1", Quick("", "", "贴片,精密"))
        Assert.Equal("Q_2", Quick("", "", "%_"))
        Assert.Equal("Q-1", Quick("Q", "电阻", "贴片"))
    End Sub

    <Theory>
    <InlineData("等于", "B2", "B2")>
    <InlineData("不等于", "B2", "A1,C3")>
    <InlineData("大于", "B2", "C3")>
    <InlineData("小于", "B2", "A1")>
    <InlineData("包含", "2", "B2")>
    <InlineData("开头是", "C", "C3")>
    <InlineData("结尾是", "1", "A1")>
    Public Sub AdvancedQueryAppliesTheOperator(op As String, value As String, expected As String)
        AddPart("A1", "甲", "一")
        AddPart("B2", "乙", "二")
        AddPart("C3", "丙", "三")
        Assert.Equal(expected, Advanced("料号PN", op, value))
    End Sub

    <Fact>
    Public Sub TheInformationLineAndTheSelectedRowShowCountsAndIndex()
        ' X-9 takes serial 1 and is then deleted, which leaves A1 at 2 and B2 at 3; the
        ' information line reports these as total 2, minimum 2 and maximum 3.
        AddPart("X-9", "已删", "已删")
        AddPart("A1", "甲", "一")
        AddPart("B2", "乙", "二")
        Exec("DELETE FROM `料号表` WHERE `料号PN` = 'X-9'")
        Quick("", "乙", "")
        Assert.Equal("查询条数: 1, 总条数: 2, 最小序号: 2, 最大序号:3", Ctl(Of Label)(m_Form, "lbl_Information").Text)
        ' Focusing a cell of row 1 puts that row's serial in the selection line: B2's 3 here, and
        ' A1's 2 after the advanced query returns both parts.
        Grid().Cell(1, 2).SetFocus()
        Assert.Equal("当前条: 1, 当前序号: 3", Ctl(Of Label)(m_Form, "lbl_Select").Text)
        Advanced("料号PN", "大于", "0")
        Assert.StartsWith("查询条数: 2,", Ctl(Of Label)(m_Form, "lbl_Information").Text)
        Grid().Cell(1, 1).SetFocus()
        Assert.Equal("当前条: 1, 当前序号: 2", Ctl(Of Label)(m_Form, "lbl_Select").Text)
    End Sub

    <Fact>
    Public Sub DoubleClickCopiesTheCell()
        AddPart("A1", "甲", "一")
        AddPart("B2", "乙", "二")
        AddPart("C3", "丙", "")
        Quick("", "", "")
        ' The clipboard is preset so that a copy is visible; double-clicking C3's empty
        ' description leaves "二" in place, so an empty cell copies nothing.
        Clipboard.SetText("-")
        DoubleClickCell(Grid(), 2, 3)
        Assert.Equal("二", Clipboard.GetText())
        DoubleClickCell(Grid(), 3, 3)
        Assert.Equal("二", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub ColumnWidthsSizeAndPositionAreKept()
        AddPart("A1", "甲", "一")
        Quick("", "", "")
        ' The width is set on the inner DataGridView, as a user's drag would set it, and then the
        ' form is closed and a new one opened to read it back.
        CType(Grid().Controls(0), DataGridView).Columns(2).Width = 151
        m_Form.Bounds = New Rectangle(130, 40, 420, 520)
        m_Form.Close()
        m_Form = Open(Of form_QuerySim)()
        Quick("", "", "")
        Assert.Equal(151, Grid().Column(2).Width)
        Assert.Equal(New Rectangle(130, 40, 420, 520), m_Form.Bounds)
    End Sub

End Class
