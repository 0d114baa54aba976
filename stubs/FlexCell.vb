' Stand-in for the commercial FlexCell grid control, which no package registry serves.
' Written from WTDMS's own callers: it holds only the members the forms use, on a
' DataGridView in virtual mode. Grid row r is DataGridView row r - 1 (row 0 is the column
' header); grid column c is DataGridView column c (column 0 is the fixed row-number column).
Namespace FlexCell

    Public Enum CellTypeEnum
        TextBox
        ComboBox
    End Enum

    Public Enum MaskEnum
        None
        List
    End Enum

    Public Enum SelectionModeEnum
        Free
        ByRow
        EntireRow
    End Enum

    Public Enum SortIndicatorStyleEnum
        None
        Triangle
        Numeric
    End Enum

    ''' <summary>The drop-down list a combo column edits through, one for each column.</summary>
    Public Class ComboBox
        Inherits System.Windows.Forms.ComboBox

        Friend Grid As Grid
        Friend Col As Integer
        Private m_Locked As Boolean

        ''' <summary>A locked combo only takes items of its list.</summary>
        Public Property Locked As Boolean
            Get
                Return m_Locked
            End Get
            Set(value As Boolean)
                m_Locked = value
                DropDownStyle = If(value, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Property AutoComplete As Boolean
            Get
                Return AutoCompleteMode <> AutoCompleteMode.None
            End Get
            Set(value As Boolean)
                AutoCompleteSource = AutoCompleteSource.ListItems
                AutoCompleteMode = If(value, AutoCompleteMode.SuggestAppend, AutoCompleteMode.None)
            End Set
        End Property

        ''' <summary>Opens the list over the grid's current cell when it lies in this column.</summary>
        Public Shadows Sub DropDown()
            If Grid.ShowEditor(Col) Then DroppedDown = True
        End Sub
    End Class

    Public Class Cell
        Private ReadOnly m_Grid As Grid
        Private ReadOnly m_Row As Integer
        Private ReadOnly m_Col As Integer

        Friend Sub New(grid As Grid, row As Integer, col As Integer)
            m_Grid = grid
            m_Row = row
            m_Col = col
        End Sub

        Public Property Text As String
            Get
                Return m_Grid.GetText(m_Row, m_Col)
            End Get
            Set(value As String)
                m_Grid.SetText(m_Row, m_Col, value)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return m_Grid.GetBackColor(m_Row, m_Col)
            End Get
            Set(value As Color)
                m_Grid.GetData(m_Row, m_Col).BackColor = value
                m_Grid.InvalidateCell(m_Row, m_Col)
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return m_Grid.GetData(m_Row, m_Col).Locked
            End Get
            Set(value As Boolean)
                m_Grid.GetData(m_Row, m_Col).Locked = value
            End Set
        End Property

        Public Sub SetFocus()
            m_Grid.SetCurrentCell(m_Row, m_Col)
        End Sub
    End Class

    Public Class Column
        Private ReadOnly m_Grid As Grid
        Private ReadOnly m_Col As Integer
        Public CellType As CellTypeEnum = CellTypeEnum.TextBox
        Public Mask As MaskEnum = MaskEnum.None
        Friend Combo As ComboBox

        Friend Sub New(grid As Grid, col As Integer)
            m_Grid = grid
            m_Col = col
        End Sub

        Public Property Width As Integer
            Get
                Return m_Grid.View.Columns(m_Col).Width
            End Get
            Set(value As Integer)
                m_Grid.ChangeLayout(Sub() m_Grid.View.Columns(m_Col).Width = Math.Max(value, m_Grid.View.Columns(m_Col).MinimumWidth))
            End Set
        End Property
    End Class

    Public Class Range
        Private ReadOnly m_Grid As Grid
        Private ReadOnly m_Area As Rectangle

        Friend Sub New(grid As Grid, area As Rectangle)
            m_Grid = grid
            m_Area = area
        End Sub

        ''' <summary>The range shows the text of its top left cell only.</summary>
        Public Sub Merge()
            m_Grid.Merges.Add(m_Area)
            m_Grid.RefreshHeaders()
            m_Grid.View.Invalidate()
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly m_Grid As Grid

        Friend Sub New(grid As Grid)
            m_Grid = grid
        End Sub

        Public ReadOnly Property FirstRow As Integer
            Get
                Dim cur = m_Grid.View.CurrentCell
                Return If(cur Is Nothing, 0, cur.RowIndex + 1)
            End Get
        End Property

        Public ReadOnly Property FirstCol As Integer
            Get
                Dim cur = m_Grid.View.CurrentCell
                Return If(cur Is Nothing, 0, cur.ColumnIndex)
            End Get
        End Property

        Public Sub ClearAll()
            m_Grid.View.ClearSelection()
        End Sub
    End Class

    Public Class Grid
        Inherits UserControl

        Public Class RowColEventArgs
            Inherits EventArgs
            Public Row As Integer
            Public Col As Integer
        End Class
        Public Class CellChangeEventArgs
            Inherits RowColEventArgs
        End Class
        Public Class CellChangingEventArgs
            Inherits RowColEventArgs
        End Class
        Public Class RowColChangeEventArgs
            Inherits RowColEventArgs
        End Class
        Public Class LeaveCellEventArgs
            Inherits RowColEventArgs
        End Class
        Public Class SelChangeEventArgs
            Inherits EventArgs
            Public FirstRow As Integer
        End Class
        Public Class ColWidthChangeEventArgs
            Inherits EventArgs
        End Class
        Public Class BeforeUserDeleteRowEventArgs
            Inherits System.ComponentModel.CancelEventArgs
        End Class

        Public Event CellChange(Sender As Object, e As CellChangeEventArgs)
        Public Event CellChanging(Sender As Object, e As CellChangingEventArgs)
        Public Event LeaveCell(Sender As Object, e As LeaveCellEventArgs)
        Public Event RowColChange(Sender As Object, e As RowColChangeEventArgs)
        Public Event SelChange(Sender As Object, e As SelChangeEventArgs)
        Public Event ColWidthChange(Sender As Object, e As ColWidthChangeEventArgs)
        Public Event BeforeUserDeleteRow(Sender As Object, e As BeforeUserDeleteRowEventArgs)

        Friend Class CellData
            Public Text As String = ""
            Public BackColor As Color = Color.Empty
            Public Locked As Boolean
        End Class

        ''' <summary>The DataGridView, taking Ctrl+V and Delete before it starts editing a cell.</summary>
        Friend Class KeyedView
            Inherits DataGridView
            Friend Owner As Grid

            Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
                If Not IsCurrentCellInEditMode AndAlso Owner.CommandKey(keyData) Then Return True
                Return MyBase.ProcessCmdKey(msg, keyData)
            End Function
        End Class

        Friend ReadOnly View As New KeyedView
        Friend ReadOnly Merges As New List(Of Rectangle)
        ' One entry for each grid row, Nothing until a cell of that row is written.
        Private ReadOnly m_Cells As New List(Of Dictionary(Of Integer, CellData))
        Private ReadOnly m_Columns As New List(Of Column)
        Private m_Bound As DataView
        Private m_FixedRows As Integer = 1
        Private m_FixedCols As Integer = 1
        Private m_Locked As Boolean
        Private m_ExtendLastCol As Boolean
        Private m_EditCombo As ComboBox
        Private m_EditRow As Integer
        Private m_LeftCell As LeaveCellEventArgs
        ' Above 0 while the grid or the code sets widths: ColWidthChange tells of the user's resizing.
        Private m_Layout As Integer
        Private m_BoldFont As Font

        Public AllowUserSort As Boolean
        Public DisplayFocusRect As Boolean = True
        Public BoldFixedCell As Boolean = True
        Public SortIndicatorStyle As SortIndicatorStyleEnum = SortIndicatorStyleEnum.Triangle
        Public CheckedImage As Bitmap
        Public UncheckedImage As Bitmap
        Public MouseWheelSpeed As Short = 3
        Public MouseRow As Integer = -1
        Public MouseCol As Integer = -1

        Public Sub New()
            View.Owner = Me
            View.Dock = DockStyle.Fill
            View.VirtualMode = True
            View.AllowUserToAddRows = False
            View.AllowUserToDeleteRows = False
            View.RowHeadersVisible = False
            View.AllowUserToResizeRows = False
            Controls.Add(View)
            AddHandler View.CellValueNeeded, Sub(s, e) e.Value = DisplayText(e.RowIndex + 1, e.ColumnIndex)
            AddHandler View.CellValuePushed, AddressOf View_CellValuePushed
            AddHandler View.CellFormatting, AddressOf View_CellFormatting
            AddHandler View.CellBeginEdit, AddressOf View_CellBeginEdit
            AddHandler View.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler View.SelectionChanged, Sub(s, e) RaiseEvent SelChange(Me, New SelChangeEventArgs With {.FirstRow = Selection.FirstRow})
            AddHandler View.ColumnWidthChanged, Sub(s, e)
                                                    If m_Layout = 0 AndAlso e.Column.AutoSizeMode <> DataGridViewAutoSizeColumnMode.Fill Then RaiseEvent ColWidthChange(Me, New ColWidthChangeEventArgs)
                                                End Sub
            AddHandler View.ColumnHeaderMouseClick, AddressOf View_ColumnHeaderMouseClick
            AddHandler View.DataError, Sub(s, e) e.ThrowException = False
            AddHandler View.MouseDown, Sub(s, e) TrackMouse(e)
            AddHandler View.MouseMove, Sub(s, e)
                                           TrackMouse(e)
                                           OnMouseMove(e)
                                       End Sub
            AddHandler View.Click, Sub(s, e) OnClick(e)
            AddHandler View.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
            Cols = 5
            Rows = 10
        End Sub

#Region "Shape"
        Public Property Rows As Integer
            Get
                Return m_Cells.Count
            End Get
            Set(value As Integer)
                value = Math.Max(value, 1)
                If value < m_Cells.Count Then
                    m_Cells.RemoveRange(value, m_Cells.Count - value)
                Else
                    m_Cells.AddRange(Enumerable.Repeat(Of Dictionary(Of Integer, CellData))(Nothing, value - m_Cells.Count))
                End If
                CommitEditor()
                View.RowCount = value - 1
                FreezeFixedRows()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return m_Columns.Count
            End Get
            Set(value As Integer)
                ChangeLayout(Sub() SetCols(Math.Max(value, 1)))
            End Set
        End Property

        Friend Sub ChangeLayout(action As Action)
            m_Layout += 1
            Try
                action()
            Finally
                m_Layout -= 1
            End Try
        End Sub

        Private Sub SetCols(value As Integer)
            CommitEditor()
            While m_Columns.Count > value
                m_Columns.RemoveAt(m_Columns.Count - 1)
                View.Columns.RemoveAt(View.Columns.Count - 1)
            End While
            While m_Columns.Count < value
                m_Columns.Add(New Column(Me, m_Columns.Count))
                Dim col As New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.Programmatic}
                View.Columns.Add(col)
            End While
            For Each row In m_Cells
                If row IsNot Nothing Then
                    For Each key In row.Keys.Where(Function(k) k >= value).ToList()
                        row.Remove(key)
                    Next
                End If
            Next
            For c As Integer = 0 To value - 1
                Dim column As DataGridViewColumn = View.Columns(c)
                column.Frozen = c < m_FixedCols
                Dim fill As Boolean = m_ExtendLastCol AndAlso c = value - 1
                If fill <> (column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill) Then
                    ' A filling column is never narrower than its own width, and gets it back when it stops filling.
                    Dim width As Integer = If(fill, column.Width, column.MinimumWidth)
                    column.MinimumWidth = If(fill, width, New DataGridViewTextBoxColumn().MinimumWidth)
                    column.AutoSizeMode = If(fill, DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.NotSet)
                    column.Width = width
                End If
            Next
            RefreshHeaders()
        End Sub

        Public Property FixedRows As Integer
            Get
                Return m_FixedRows
            End Get
            Set(value As Integer)
                m_FixedRows = value
                FreezeFixedRows()
                View.Invalidate()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return m_FixedCols
            End Get
            Set(value As Integer)
                m_FixedCols = value
                For c As Integer = 0 To View.Columns.Count - 1
                    View.Columns(c).Frozen = c < value
                Next
                View.Invalidate()
            End Set
        End Property

        Private Sub FreezeFixedRows()
            For r As Integer = 1 To Math.Min(m_FixedRows, Rows) - 1
                View.Rows(r - 1).Frozen = True
                View.Rows(r - 1).ReadOnly = True
            Next
        End Sub

        Public Sub RemoveItem(row As Integer)
            CommitEditor()
            If m_Bound IsNot Nothing AndAlso row >= m_FixedRows Then m_Bound(row - m_FixedRows).Delete()
            m_Cells.RemoveAt(row)
            View.Rows.RemoveAt(row - 1)
        End Sub

        ''' <summary>There is no chart in this stand-in, so nothing is removed.</summary>
        Public Sub RemoveChart(row As Integer, col As Integer)
        End Sub
#End Region

#Region "Look"
        Public Property Locked As Boolean
            Get
                Return m_Locked
            End Get
            Set(value As Boolean)
                m_Locked = value
                CommitEditor()
            End Set
        End Property

        Public Property ExtendLastCol As Boolean
            Get
                Return m_ExtendLastCol
            End Get
            Set(value As Boolean)
                m_ExtendLastCol = value
                Cols = Cols
            End Set
        End Property

        Public Property DisplayRowArrow As Boolean
            Get
                Return View.RowHeadersVisible
            End Get
            Set(value As Boolean)
                View.RowHeadersVisible = value
            End Set
        End Property

        Public Shadows Property DefaultFont As Font
            Get
                Return View.DefaultCellStyle.Font
            End Get
            Set(value As Font)
                View.DefaultCellStyle.Font = value
            End Set
        End Property

        Public Property GridColor As Color
            Get
                Return View.GridColor
            End Get
            Set(value As Color)
                View.GridColor = value
            End Set
        End Property

        Public Property MultiSelect As Boolean
            Get
                Return View.MultiSelect
            End Get
            Set(value As Boolean)
                View.MultiSelect = value
            End Set
        End Property

        Public Property SelectionMode As SelectionModeEnum
            Get
                Return If(View.SelectionMode = DataGridViewSelectionMode.FullRowSelect, SelectionModeEnum.ByRow, SelectionModeEnum.Free)
            End Get
            Set(value As SelectionModeEnum)
                View.SelectionMode = If(value = SelectionModeEnum.Free, DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.FullRowSelect)
            End Set
        End Property

        Public Property DefaultRowHeight As Short
            Get
                Return CShort(View.RowTemplate.Height)
            End Get
            Set(value As Short)
                View.RowTemplate.Height = value
            End Set
        End Property

        Private Sub View_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim r As Integer = e.RowIndex + 1
            e.CellStyle.BackColor = GetBackColor(r, e.ColumnIndex)
            If BoldFixedCell AndAlso IsFixed(r, e.ColumnIndex) Then
                If m_BoldFont Is Nothing Then m_BoldFont = New Font(View.Font, FontStyle.Bold)
                e.CellStyle.Font = m_BoldFont
            End If
            If Not DisplayFocusRect Then
                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            End If
        End Sub
#End Region

#Region "Cells"
        Public Function Cell(row As Integer, col As Integer) As Cell
            Return New Cell(Me, row, col)
        End Function

        Public Function Column(col As Integer) As Column
            Return m_Columns(col)
        End Function

        Public Function ComboBox(col As Integer) As ComboBox
            Dim column As Column = m_Columns(col)
            If column.Combo Is Nothing Then
                column.Combo = New ComboBox With {.Grid = Me, .Col = col, .Visible = False}
                View.Controls.Add(column.Combo)
                AddHandler column.Combo.Leave, Sub(s, e) CommitEditor()
                AddHandler column.Combo.SelectionChangeCommitted, Sub(s, e) BeginInvoke(New MethodInvoker(AddressOf CommitEditor))
                AddHandler column.Combo.KeyDown, Sub(s, e)
                                                     If e.KeyCode = Keys.Enter Then CommitEditor()
                                                 End Sub
            End If
            Return column.Combo
        End Function

        Public Function Range(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer) As Range
            Return New Range(Me, Rectangle.FromLTRB(col1, row1, col2 + 1, row2 + 1))
        End Function

        Public ReadOnly Property Selection As Selection
            Get
                Return New Selection(Me)
            End Get
        End Property

        Private Function IsFixed(row As Integer, col As Integer) As Boolean
            Return row < m_FixedRows OrElse col < m_FixedCols
        End Function

        Private Function IsBound(row As Integer, col As Integer) As Boolean
            Return m_Bound IsNot Nothing AndAlso row >= m_FixedRows AndAlso col >= 1 AndAlso col <= m_Bound.Table.Columns.Count
        End Function

        Friend Function GetData(row As Integer, col As Integer) As CellData
            If m_Cells(row) Is Nothing Then m_Cells(row) = New Dictionary(Of Integer, CellData)
            Dim data As CellData = Nothing
            If Not m_Cells(row).TryGetValue(col, data) Then
                data = New CellData
                m_Cells(row).Add(col, data)
            End If
            Return data
        End Function

        Private Function FindData(row As Integer, col As Integer) As CellData
            Dim data As CellData = Nothing
            If row >= 0 AndAlso row < m_Cells.Count AndAlso m_Cells(row) IsNot Nothing Then m_Cells(row).TryGetValue(col, data)
            Return data
        End Function

        Friend Function GetText(row As Integer, col As Integer) As String
            If IsBound(row, col) AndAlso row < Rows Then Return Convert.ToString(m_Bound(row - m_FixedRows).Row(col - 1))
            Dim data As CellData = FindData(row, col)
            Return If(data Is Nothing, "", data.Text)
        End Function

        Friend Sub SetText(row As Integer, col As Integer, value As String)
            If value Is Nothing Then value = ""
            If m_EditCombo IsNot Nothing AndAlso m_EditRow = row AndAlso m_EditCombo.Col = col Then
                m_EditCombo.Visible = False
                m_EditCombo = Nothing
            End If
            If GetText(row, col) = value Then Return
            If IsBound(row, col) Then
                m_Bound(row - m_FixedRows).Row(col - 1) = value
            Else
                GetData(row, col).Text = value
            End If
            If row = 0 Then RefreshHeaders()
            InvalidateCell(row, col)
            RaiseEvent CellChange(Me, New CellChangeEventArgs With {.Row = row, .Col = col})
        End Sub

        Friend Function GetBackColor(row As Integer, col As Integer) As Color
            Dim data As CellData = FindData(row, col)
            If data IsNot Nothing AndAlso Not data.BackColor.IsEmpty Then Return data.BackColor
            Return If(IsFixed(row, col), SystemColors.Control, View.DefaultCellStyle.BackColor)
        End Function

        ''' <summary>The text a cell shows: empty inside a merged range but for its top left cell.</summary>
        Private Function DisplayText(row As Integer, col As Integer) As String
            For Each area In Merges
                If area.Contains(col, row) AndAlso (area.Left <> col OrElse area.Top <> row) Then Return ""
            Next
            Return GetText(row, col)
        End Function

        Friend Sub RefreshHeaders()
            For c As Integer = 0 To View.Columns.Count - 1
                View.Columns(c).HeaderText = DisplayText(0, c)
            Next
        End Sub

        Friend Sub InvalidateCell(row As Integer, col As Integer)
            If row >= 1 AndAlso row <= View.RowCount AndAlso col < View.ColumnCount Then View.InvalidateCell(col, row - 1)
        End Sub

        Friend Sub SetCurrentCell(row As Integer, col As Integer)
            If row >= 1 AndAlso row <= View.RowCount Then View.CurrentCell = View(col, row - 1)
        End Sub
#End Region

#Region "Data binding"
        Public Sub SetDataBinding(table As DataTable, Optional dataMember As String = "", Optional showHeader As Boolean = True, Optional headerRows As Integer = 1)
            ChangeLayout(Sub() Bind(table, showHeader, headerRows))
        End Sub

        Private Sub Bind(table As DataTable, showHeader As Boolean, headerRows As Integer)
            CommitEditor()
            m_Bound = New DataView(table)
            Merges.Clear()
            m_FixedRows = headerRows
            m_Cells.Clear()
            Rows = headerRows + m_Bound.Count
            Cols = table.Columns.Count + 1
            For c As Integer = 1 To Cols - 1
                m_Columns(c) = New Column(Me, c)
                If showHeader Then GetData(0, c).Text = table.Columns(c - 1).ColumnName
            Next
            RefreshHeaders()
            View.Invalidate()
        End Sub

        Public Sub EndCurrentEdit()
            CommitEditor()
            View.EndEdit()
        End Sub

        Private Sub View_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If Not AllowUserSort OrElse m_Bound Is Nothing OrElse e.ColumnIndex < 1 Then Return
            Dim column As DataGridViewColumn = View.Columns(e.ColumnIndex)
            Dim ascending As Boolean = column.HeaderCell.SortGlyphDirection <> SortOrder.Ascending
            m_Bound.Sort = "[" & m_Bound.Table.Columns(e.ColumnIndex - 1).ColumnName & "]" & If(ascending, " ASC", " DESC")
            For Each other As DataGridViewColumn In View.Columns
                other.HeaderCell.SortGlyphDirection = SortOrder.None
            Next
            column.HeaderCell.SortGlyphDirection = If(ascending, SortOrder.Ascending, SortOrder.Descending)
            View.Invalidate()
        End Sub

        ''' <summary>Deletes the current row of a bound grid, unless BeforeUserDeleteRow cancels.</summary>
        Private Sub DeleteCurrentRow()
            Dim cur As DataGridViewCell = View.CurrentCell
            If m_Bound Is Nothing OrElse m_Locked OrElse cur Is Nothing OrElse cur.RowIndex + 1 < m_FixedRows Then Return
            Dim args As New BeforeUserDeleteRowEventArgs
            RaiseEvent BeforeUserDeleteRow(Me, args)
            If Not args.Cancel Then RemoveItem(cur.RowIndex + 1)
        End Sub
#End Region

#Region "Editing"
        Private Sub View_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs)
            Try
                SetText(e.RowIndex + 1, e.ColumnIndex, Convert.ToString(e.Value))
            Catch ex As ArgumentException
                ' A text that the bound column can't hold leaves the cell as it was.
            End Try
        End Sub

        Private Sub View_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim row As Integer = e.RowIndex + 1
            Dim data As CellData = FindData(row, e.ColumnIndex)
            If m_Locked OrElse IsFixed(row, e.ColumnIndex) OrElse (data IsNot Nothing AndAlso data.Locked) Then
                e.Cancel = True
                Return
            End If
            RaiseEvent CellChanging(Me, New CellChangingEventArgs With {.Row = row, .Col = e.ColumnIndex})
            If m_Columns(e.ColumnIndex).CellType = CellTypeEnum.ComboBox Then
                e.Cancel = True
                ShowEditor(e.ColumnIndex)
            End If
        End Sub

        ''' <summary>Shows the column's drop-down over the current cell; False when that cell is elsewhere.</summary>
        Friend Function ShowEditor(col As Integer) As Boolean
            Dim cur As DataGridViewCell = View.CurrentCell
            If cur Is Nothing OrElse cur.ColumnIndex <> col OrElse m_Locked Then Return False
            Dim combo As ComboBox = ComboBox(col)
            Dim row As Integer = cur.RowIndex + 1
            If m_EditCombo Is combo AndAlso m_EditRow = row Then Return True
            CommitEditor()
            combo.Bounds = View.GetCellDisplayRectangle(col, cur.RowIndex, False)
            Dim text As String = GetText(row, col)
            If combo.DropDownStyle = ComboBoxStyle.DropDownList OrElse m_Columns(col).Mask = MaskEnum.List Then
                combo.SelectedIndex = combo.FindStringExact(text)
            Else
                combo.Text = text
            End If
            m_EditCombo = combo
            m_EditRow = row
            combo.Visible = True
            combo.BringToFront()
            combo.Focus()
            Return True
        End Function

        Private Sub CommitEditor()
            If m_EditCombo Is Nothing Then Return
            Dim combo As ComboBox = m_EditCombo
            m_EditCombo = Nothing
            combo.Visible = False
            If m_EditRow < Rows Then SetText(m_EditRow, combo.Col, combo.Text)
        End Sub

        ''' <summary>LeaveCell for the cell left, then RowColChange for the new one.</summary>
        Private Sub View_CurrentCellChanged(sender As Object, e As EventArgs)
            If m_LeftCell IsNot Nothing Then RaiseEvent LeaveCell(Me, m_LeftCell)
            Dim cur As DataGridViewCell = View.CurrentCell
            m_LeftCell = If(cur Is Nothing, Nothing, New LeaveCellEventArgs With {.Row = cur.RowIndex + 1, .Col = cur.ColumnIndex})
            If cur IsNot Nothing Then RaiseEvent RowColChange(Me, New RowColChangeEventArgs With {.Row = cur.RowIndex + 1, .Col = cur.ColumnIndex})
        End Sub

        ''' <summary>Leaving the grid leaves its current cell too, once the edit is committed.</summary>
        Protected Overrides Sub OnLeave(e As EventArgs)
            EndCurrentEdit()
            If m_LeftCell IsNot Nothing Then RaiseEvent LeaveCell(Me, m_LeftCell)
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>Delete deletes the current row of a bound grid; Ctrl+V pastes.</summary>
        Friend Function CommandKey(keyData As Keys) As Boolean
            If keyData = Keys.Delete AndAlso m_Bound IsNot Nothing Then
                DeleteCurrentRow()
                Return True
            End If
            If keyData <> (Keys.Control Or Keys.V) OrElse m_Locked Then Return False
            Paste()
            Return True
        End Function

        ''' <summary>Fills the cells from the current one with the clipboard's tab-separated lines.</summary>
        Private Sub Paste()
            Dim cur As DataGridViewCell = View.CurrentCell
            Dim row0 As Integer = Math.Max(If(cur Is Nothing, 0, cur.RowIndex + 1), m_FixedRows)
            Dim col0 As Integer = Math.Max(If(cur Is Nothing, 0, cur.ColumnIndex), m_FixedCols)
            Dim lines() As String = If(Clipboard.GetText(), "").Replace(vbCr, "").TrimEnd(CChar(vbLf)).Split(CChar(vbLf))
            For i As Integer = 0 To lines.Length - 1
                Dim fields() As String = lines(i).Split(CChar(vbTab))
                For j As Integer = 0 To fields.Length - 1
                    If row0 + i < Rows AndAlso col0 + j < Cols Then SetText(row0 + i, col0 + j, fields(j))
                Next
            Next
        End Sub

        Private Sub TrackMouse(e As MouseEventArgs)
            Dim hit As DataGridView.HitTestInfo = View.HitTest(e.X, e.Y)
            MouseRow = If(hit.Type = DataGridViewHitTestType.None, -1, hit.RowIndex + 1)
            MouseCol = hit.ColumnIndex
        End Sub
#End Region

        ''' <summary>Writes every cell to the file as tab-separated lines.</summary>
        Public Sub ExportToExcel(fileName As String, Optional exportFixedRows As Boolean = True, Optional exportFixedCols As Boolean = True)
            ' Whatever the file name, the output is plain UTF-8 tab-separated text, unlike
            ' FlexCell's ExportToExcel, which writes an Excel workbook.
            Using writer As New IO.StreamWriter(fileName, False, System.Text.Encoding.UTF8)
                For r As Integer = If(exportFixedRows, 0, m_FixedRows) To Rows - 1
                    Dim fields As New List(Of String)
                    For c As Integer = If(exportFixedCols, 0, m_FixedCols) To Cols - 1
                        fields.Add(GetText(r, c))
                    Next
                    writer.WriteLine(String.Join(vbTab, fields))
                Next
            End Using
        End Sub
    End Class

End Namespace
