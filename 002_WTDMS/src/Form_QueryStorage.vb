' Shows, for a list of part numbers the user builds, the stock held in each warehouse and in
' total. On load it restores the saved window geometry, disables adding and querying for users
' without the needed read rights, loads the warehouse names into 仓库列表 and adds one grid column per
' warehouse. A part is added only after the database confirms it exists. Querying then computes,
' for each row and each warehouse, the inbound quantity sum minus the outbound sum. m_Table is
' shared scratch storage for the warehouse load and every count query, so each call overwrites it.
Imports MySql.Data.MySqlClient
Public Class Form_QueryStorage

    '-----------------------------------------------------------------------------
    '仓库结构
    '-----------------------------------------------------------------------------
    Public Enum COLS
        序号 = 0
        料号 = 1
        总数量 = 2
        ''' <summary>
        ''' First warehouse column: the warehouse at index k of 仓库列表 goes in column START + k, so
        ''' the third warehouse (k = 2) lands in column 5.
        ''' </summary>
        START = 3
    End Enum

    Private m_Table As New DataTable
    ''' <summary>
    ''' Warehouse names in the same order as the grid columns; QueryStorageCount indexes into this
    ''' list.
    ''' </summary>
    Private 仓库列表 As New ArrayList
    Private m_PartNumber As New CPartNumber
    ''' <summary>
    ''' Stays False until Load finishes, so Resize and LocationChanged events raised while the saved
    ''' geometry is being applied do not write it back.
    ''' </summary>
    Private m_InitOver As Boolean = False

    '-----------------------------------------------------------------------------
    '初始化仓库
    '-----------------------------------------------------------------------------
    Private Function GetStoreList() As Boolean
        Dim store As New CStore
        仓库列表.Clear()
        m_Table.Rows.Clear()
        m_Table.Columns.Clear()
        ' Column 1 of each returned row is taken as the warehouse name; on failure the list stays
        ' empty and no warehouse columns are created.
        If store.QueryAll(m_Table) = ERROR_CODE.SUCCESS Then
            For i As Integer = 0 To m_Table.Rows.Count - 1
                仓库列表.Add(m_Table.Rows(i).Item(1))
            Next
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Form_QueryStorage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = My.Settings.FORM_QUERYSTORAGE_WIDTH
        Me.Height = My.Settings.FORM_QUERYSTORAGE_HEIGHT
        Me.Left = My.Settings.FORM_QUERYSTORAGE_X
        Me.Top = My.Settings.FORM_QUERYSTORAGE_Y
        Me.WindowState = My.Settings.FORM_QUERYSTORAGE_WINSTATE

        ' Both rights must include READ; lacking either one disables adding and querying.
        If ((Current_Rights(RIGHTS.ADMIN_MATERIAL_STORAGE_MANAGE) And RIGHTS.READ) = 0 OrElse (Current_Rights(RIGHTS.ADMIN_MATERIAL_INOUT_ACCOUNTS) And RIGHTS.READ) = 0) Then
            bt_Query.Enabled = False
            bt_Add.Enabled = False
        End If

        If Not GetStoreList() Then
            MsgBox("无法获取仓库列表，请检查网络连接！")
        End If

        ' Resets the grid to the header row and the three fixed columns before appending one
        ' column per warehouse.
        Grid1.Rows = 1
        Grid1.Cols = COLS.START
        Grid1.Cell(0, COLS.序号).Text = "序号"
        Grid1.Cell(0, COLS.料号).Text = "料号"
        Grid1.Cell(0, COLS.总数量).Text = "总数量"

        Dim i As Integer = COLS.START
        For Each s As String In 仓库列表
            Grid1.Cols += 1
            Grid1.Cell(0, i).Text = s
            i += 1
        Next

        Grid1.FixedRows = 1
        Grid1.FixedCols = 1
        Grid1.Locked = True

        ' Column widths are restored only after every warehouse column exists, so saved widths can
        ' apply to them.
        Call CGridInfo.LoadGridInfo("物料库存查询", Grid1)
        m_InitOver = True
    End Sub

    Private Sub bt_Add_Click(sender As Object, e As EventArgs) Handles bt_Add.Click
        If tb_PN.Text.Length > 0 Then
            Dim isExist As Boolean = True
            ' A row is added only when the check succeeds and reports the part exists; empty input
            ' is ignored silently.
            If m_PartNumber.CheckPartNumber(tb_PN.Text, isExist) = ERROR_CODE.SUCCESS Then
                If Not isExist Then
                    MsgBox("当前料号不存在: " & tb_PN.Text)
                    Exit Sub
                End If
            Else
                MsgBox("访问数据库失败: 请检查网络连接或联系管理员!")
                Exit Sub
            End If
            Grid1.Rows += 1
            ' The serial number is the row index (the first added part gets 1) and is not
            ' renumbered after a delete.
            Grid1.Cell(Grid1.Rows - 1, COLS.序号).Text = Grid1.Rows - 1
            Grid1.Cell(Grid1.Rows - 1, COLS.料号).Text = tb_PN.Text
            tb_PN.Text = ""
        End If
    End Sub

    Private Sub bt_Clear_Click(sender As Object, e As EventArgs) Handles bt_Clear.Click
        ' Keeps only the header row, dropping every part row.
        Grid1.Rows = 1
    End Sub

    Private Sub bt_Delete_Click(sender As Object, e As EventArgs) Handles bt_Delete.Click
        ' Row 0 is the header, so only data rows can be removed.
        If Grid1.Selection.FirstRow >= 1 Then
            Grid1.RemoveItem(Grid1.Selection.FirstRow)
            Grid1.Selection.ClearAll()
        End If
    End Sub

    Private Function QueryStorageCount(storeIndex As Integer, PartNumber As String, ByRef rCount As Integer) As Boolean
        Dim inCount As Integer
        Dim outCount As Integer
        ' The part number is escaped before concatenation; the warehouse name from 仓库列表 is
        ' inserted as it stands.
        Dim safePartNumber As String = If(PartNumber Is Nothing, "", MySqlHelper.EscapeString(PartNumber))
        Dim Sql As String = "SELECT SUM(`" & CMaterialInOut.m_COLS_NAME(COLS_IO.物料数量) & "`) FROM "
        Sql &= "`" & CMaterialInOut.cst_TABLE_NAME & "` "
        Sql &= " WHERE `" & CMaterialInOut.m_COLS_NAME(COLS_IO.料号) & "` = '" & safePartNumber & "' "
        Sql &= "AND `" & CMaterialInOut.m_COLS_NAME(COLS_IO.仓库) & "` = '" & 仓库列表.Item(storeIndex) & "' "
        Dim Sql_Base As String
        Dim bSuccess As Boolean = False
        inCount = 0
        Sql_Base = Sql
        ' Both queries share the part and warehouse filter and differ only in the in/out action
        ' value.
        Sql_Base &= "AND `" & CMaterialInOut.m_COLS_NAME(COLS_IO.出入库动作) & "` = '" & OUT_IN_TYPE.IN & "'"
        m_Table.Rows.Clear()
        m_Table.Columns.Clear()
        If SQL_Query(RIGHTS.ADMIN_MATERIAL_INOUT_ACCOUNTS, Sql_Base, m_Table) Then
            Try
                ' SUM yields NULL when no rows match, and CInt on that throws; the catch turns it
                ' into 0.
                inCount = CInt(m_Table.Rows(0).Item(0))
            Catch ex As Exception
                inCount = 0
            End Try
            bSuccess = True
        End If
        outCount = 0
        Sql_Base = Sql
        Sql_Base &= "AND `" & CMaterialInOut.m_COLS_NAME(COLS_IO.出入库动作) & "` = '" & OUT_IN_TYPE.OUT & "'"
        ' The outbound query runs only if the inbound one succeeded; rCount is still assigned on
        ' failure, e.g. in 120 and out 45 give 75.
        If bSuccess Then
            bSuccess = False
            m_Table.Rows.Clear()
            m_Table.Columns.Clear()
            If SQL_Query(RIGHTS.ADMIN_MATERIAL_INOUT_ACCOUNTS, Sql_Base, m_Table) Then
                Try
                    outCount = CInt(m_Table.Rows(0).Item(0))
                Catch ex As Exception
                    outCount = 0
                End Try
                bSuccess = True
            End If
        End If
        rCount = inCount - outCount
        Return bSuccess
    End Function

    Private Sub bt_Query_Click(sender As Object, e As EventArgs) Handles bt_Query.Click
        Dim Count As Integer
        Dim TotalCount As Integer
        Dim SucessCount As Integer
        Dim FailCount As Integer
        Dim Col As Integer
        Dim i As Integer

        lbl_Result.Text = ""

        If Grid1.Rows > 1 Then
            For i = 1 To Grid1.Rows - 1
                ' Clears the previous run's green or red marking by copying the header cell
                ' colour.
                Grid1.Cell(i, COLS.料号).BackColor = Grid1.Cell(0, COLS.序号).BackColor
            Next
            For i = 1 To Grid1.Rows - 1
                Dim finish As Boolean = True
                TotalCount = 0
                Col = COLS.START
                For StoreIndex As Integer = 0 To 仓库列表.Count - 1
                    If QueryStorageCount(StoreIndex, Grid1.Cell(i, COLS.料号).Text, Count) Then
                        Grid1.Cell(i, Col).Text = Count
                        TotalCount += Count
                        ' Green is set only while every warehouse so far succeeded; once any fails
                        ' the cell turns red and stays red for that row. A failed warehouse cell
                        ' keeps its old text.
                        If finish Then Grid1.Cell(i, COLS.料号).BackColor = Color.Green
                    Else
                        Grid1.Cell(i, COLS.料号).BackColor = Color.Red
                        finish = False
                    End If
                    Col += 1
                Next

                ' The total is written only when all warehouses succeeded, otherwise the previous
                ' total remains.
                If finish Then
                    Grid1.Cell(i, COLS.总数量).Text = TotalCount
                    SucessCount += 1
                Else
                    FailCount += 1
                End If
            Next
            ' SucessCount and FailCount start at 0 as unassigned local Integers.
            lbl_Result.Text = "查询完成: 共" & SucessCount + FailCount & "条, 成功" & SucessCount & "条"
        End If
    End Sub

    Private Sub Grid1_ColWidthChange(Sender As Object, e As FlexCell.Grid.ColWidthChangeEventArgs) Handles Grid1.ColWidthChange
        ' Saved under the same key used by LoadGridInfo at load.
        Call CGridInfo.SaveGridInfo("物料库存查询", Grid1)
    End Sub

    Private Sub Form_QueryStorage_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Minimized size is skipped so the restored geometry is not overwritten by the minimized
        ' dimensions.
        If (m_InitOver) AndAlso Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.FORM_QUERYSTORAGE_WIDTH = Me.Width
            My.Settings.FORM_QUERYSTORAGE_HEIGHT = Me.Height
            My.Settings.FORM_QUERYSTORAGE_WINSTATE = Me.WindowState
            My.Settings.Save()
        End If
    End Sub

    Private Sub Form_QueryStorage_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If (m_InitOver) AndAlso Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.FORM_QUERYSTORAGE_X = Me.Left
            My.Settings.FORM_QUERYSTORAGE_Y = Me.Top
            My.Settings.Save()
        End If
    End Sub
End Class
