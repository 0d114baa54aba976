''' <summary>
''' Lists every row of 系统记录表 in a grid and remembers the window's bounds and column widths. On load
''' and on refresh, RefreshList queries the table into m_Table and rebuilds the grid with column
''' names in row 0. Load restores the saved bounds before setting m_InitOver, and only after that do
''' the move and resize handlers save them. Column widths are loaded and saved through CGridInfo
''' under the key 系统记录.
''' </summary>
Public Class Form_SysLog
    Private m_LogManage As New CLogManage

    Private m_Table As New System.Data.DataTable

    Private m_InitOver As Boolean = False

    Private Sub GetDataSet()
        SQL_Query(RIGHTS.READ, "SELECT * FROM `系统记录表`", m_Table)
    End Sub


    Private Sub btRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btRefresh.Click

        RefreshList()

    End Sub
    Private Function RefreshList() As Boolean
        GetDataSet()
        Dim i As Integer


        Grid1.RemoveChart(Grid1.Rows, Grid1.Cols)

        ' One grid row per record plus the header row, e.g. 3 records give 4 grid rows.
        Grid1.Rows = m_Table.Rows.Count + 1

        Grid1.Cols = m_Table.Columns.Count

        Grid1.Locked = True
        For i = 0 To m_Table.Columns.Count - 1
            Grid1.Cell(0, i).Text = m_Table.Columns(i).ColumnName
        Next

        Dim nCount As Integer
        For nCount = 0 To m_Table.Rows.Count() - 1

            For i = 0 To m_Table.Columns.Count - 1
                ' Data starts at grid row 1, below the header row. A null shows as empty text.
                Grid1.Cell(nCount + 1, i).Text = m_Table.Rows(nCount)(i) & ""
            Next
        Next

        Return True
    End Function

    Private Sub Form_SysLog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        RefreshList()

        ' Runs after RefreshList so the stored widths apply to the columns just built.
        CGridInfo.LoadGridInfo("系统记录", Grid1)


        ' m_InitOver is still False here, and that matters: setting Left raises LocationChanged,
        ' which would otherwise store the current Top over FORM_SYSLOG_Y before the next line
        ' reads it. Setting Width and Height has the same effect on the stored size.
        Me.Left = My.Settings.FORM_SYSLOG_X
        Me.Top = My.Settings.FORM_SYSLOG_Y
        Me.Width = My.Settings.FORM_SYSLOG_WIDTH
        Me.Height = My.Settings.FORM_SYSLOG_HEIGHT


        ' From here on, every move or resize is saved to the settings, but for a minimize.
        m_InitOver = True
    End Sub

    Private Sub Form_SysLog_LocationChanged(sender As System.Object, e As System.EventArgs) Handles MyBase.LocationChanged
        If m_InitOver = False OrElse Me.WindowState = FormWindowState.Minimized Then
            Return
        End If

        My.Settings.FORM_SYSLOG_X = Me.Left
        My.Settings.FORM_SYSLOG_Y = Me.Top
        My.Settings.Save()
    End Sub

    Private Sub Form_SysLog_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        If m_InitOver = False OrElse Me.WindowState = FormWindowState.Minimized Then
            Return
        End If

        My.Settings.FORM_SYSLOG_HEIGHT = Me.Height
        My.Settings.FORM_SYSLOG_WIDTH = Me.Width
        My.Settings.Save()
    End Sub

    Private Sub Grid1_ColWidthChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.ColWidthChangeEventArgs) Handles Grid1.ColWidthChange
        CGridInfo.SaveGridInfo("系统记录", Grid1)

    End Sub
End Class
