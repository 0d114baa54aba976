' Edits the 帐号表 account table in a bound grid and saves it back through SQL_Update. Load disables
' saving without the write right, then calls SetDataBinding. SetDataBinding queries the table into
' m_Table, binds it, builds two header rows and gives each permission column a fixed list of
' choices. Saving writes m_Table and then calls SetDataBinding again, so the grid shows the
' re-read table.
Imports FlexCell
Public Class form_UserManage


    Private m_Table As New System.Data.DataTable
    Private Sub form_UserManage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The Save button stays disabled unless the WRITE bit of 用户管理 is set.
        If (Current_Rights(COL_RIGHTS.用户管理) And RIGHTS.WRITE) = 0 Then
            btSave.Enabled = False
        End If

        SetDataBinding()

    End Sub

    Private Sub GetDataSet()
        ' RIGHTS.WRITE (2) is 用户管理's index: loading the account table needs its READ bit.
        SQL_Query(RIGHTS.WRITE, "SELECT * FROM `帐号表`", m_Table)
    End Sub

    Private Sub SetDataBinding()
        Dim i As Integer
        Dim colIndex As Integer
        GetDataSet()
        Grid1.AllowUserSort = True
        Grid1.DisplayFocusRect = False
        Grid1.ExtendLastCol = True
        Grid1.DisplayRowArrow = True
        Grid1.BoldFixedCell = False
        Grid1.SortIndicatorStyle = SortIndicatorStyleEnum.Triangle
        Grid1.SetDataBinding(m_Table, "", True, 2)

        ' Column names go into grid row 1 from grid column 1 onward, so table column i appears in
        ' grid column i + 1. For example, table column 4 is grid column 5, the first one under 权限.
        Grid1.Cell(0, 0).Text = ""
        Grid1.Cell(1, 0).Text = ""

        colIndex = 1
        For i = 0 To m_Table.Columns.Count() - 1
            Grid1.Cell(1, colIndex).Text = m_Table.Columns(i).ColumnName
            colIndex = colIndex + 1
        Next

        ' For columns 0 to 3, the two header rows join into one cell.
        Grid1.Range(0, 0, 1, 0).Merge()
        Grid1.Range(0, 1, 1, 1).Merge()
        Grid1.Range(0, 2, 1, 2).Merge()
        Grid1.Range(0, 3, 1, 3).Merge()

        Grid1.Range(0, 5, 0, 17).Merge()
        Grid1.Cell(0, 5).Text = "权限"


        Dim m_ComboBox As FlexCell.ComboBox

        Dim comboBoxItems As String()
        comboBoxItems = {"禁止", "开启"}


        colIndex = 5
        ' Column 5 offers 禁止 (forbid) or 开启 (enable), column 6 offers 禁止 or 只读 (read-only), and
        ' columns 7 to the last also offer 读写 (read-write).
        Grid1.Column(colIndex).CellType = FlexCell.CellTypeEnum.ComboBox
        Grid1.Column(colIndex).Mask = FlexCell.MaskEnum.List
        m_ComboBox = Grid1.ComboBox(colIndex)
        m_ComboBox.DataSource = comboBoxItems
        m_ComboBox.Locked = True
        m_ComboBox.AutoComplete = True
        m_ComboBox = Nothing

        comboBoxItems = {"禁止", "只读"}

        colIndex = 6
        Grid1.Column(colIndex).CellType = FlexCell.CellTypeEnum.ComboBox
        Grid1.Column(colIndex).Mask = FlexCell.MaskEnum.List
        m_ComboBox = Grid1.ComboBox(colIndex)
        m_ComboBox.DataSource = comboBoxItems
        m_ComboBox.Locked = True
        m_ComboBox.AutoComplete = True
        m_ComboBox = Nothing

        comboBoxItems = {"禁止", "只读", "读写"}

        For colIndex = 7 To Grid1.Cols - 1
            Grid1.Column(colIndex).CellType = FlexCell.CellTypeEnum.ComboBox
            Grid1.Column(colIndex).Mask = FlexCell.MaskEnum.List
            m_ComboBox = Grid1.ComboBox(colIndex)
            m_ComboBox.DataSource = comboBoxItems
            m_ComboBox.Locked = True
            m_ComboBox.AutoComplete = True
            m_ComboBox = Nothing
        Next
    End Sub

    Private Sub Grid1_BeforeUserDeleteRow(ByVal Sender As Object, ByVal e As FlexCell.Grid.BeforeUserDeleteRowEventArgs) Handles Grid1.BeforeUserDeleteRow
        ' DefaultButton2 makes Cancel the default button, so pressing Enter keeps the row.
        If MsgBox("确定要删除该行数据？", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "删除确认") <> MsgBoxResult.Ok Then
            e.Cancel = True
        End If
    End Sub


    Private Sub btSave_Click(sender As System.Object, e As System.EventArgs) Handles btSave.Click
        ' Commits the cell still being edited into m_Table, so the update includes it.
        Grid1.EndCurrentEdit()
        SQL_Update(RIGHTS.WRITE, m_Table)
        SetDataBinding()

    End Sub

End Class
