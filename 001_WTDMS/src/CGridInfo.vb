''' <summary>
''' Keeps grid column widths and recent-entry lists across runs, under a key each, in the user
''' settings: one line per key, "key=value,value,...", each value escaped as a URI part.
''' </summary>
Public Class CGridInfo

    ''' <summary>
    ''' Scans the newline-separated store for the first line that starts with the escaped key and
    ''' "=". It then splits the rest on commas and unescapes each part. Escaping keeps a comma
    ''' inside a value from splitting it. A missing key gives an empty array, and so does a key
    ''' saved with no values.
    ''' </summary>
    Private Shared Function Load(store As String, key As String) As String()
        For Each line As String In store.Split(CChar(vbLf))
            If line.StartsWith(Uri.EscapeDataString(key) & "=") Then
                ' The first "=" on the line is the separator, because EscapeDataString escapes any
                ' "=" in the key.
                Dim values As String = line.Substring(line.IndexOf("=") + 1)
                If values.Length = 0 Then Return {}
                Return values.Split(","c).Select(AddressOf Uri.UnescapeDataString).ToArray()
            End If
        Next
        Return {}
    End Function

    Private Shared Function Save(store As String, key As String, values As IEnumerable(Of String)) As String
        Dim name As String = Uri.EscapeDataString(key)
        ' Drops every old line for this key and any empty line, so each key keeps at most one
        ' line.
        Dim lines = store.Split(CChar(vbLf)).Where(Function(l) l.Length > 0 AndAlso Not l.StartsWith(name & "=")).ToList()
        ' The new line always goes last, so a key that is saved again moves to the end of the
        ' store.
        lines.Add(name & "=" & String.Join(",", values.Select(AddressOf Uri.EscapeDataString)))
        Return String.Join(vbLf, lines)
    End Function

    Public Shared Sub SaveGridInfo(key As String, grid As FlexCell.Grid)
        ' One width for each column, column 0 included, in column order.
        Dim widths = Enumerable.Range(0, grid.Cols).Select(Function(c) grid.Column(c).Width.ToString())
        My.Settings.GRID_INFO = Save(My.Settings.GRID_INFO, key, widths.ToList())
        My.Settings.Save()
    End Sub

    Public Shared Sub LoadGridInfo(key As String, grid As FlexCell.Grid)
        Dim widths() As String = Load(My.Settings.GRID_INFO, key)
        ' Math.Min copes with a saved list and a grid whose column counts differ. For example, 5
        ' saved widths on a 3-column grid set columns 0 to 2 and ignore the rest.
        For c As Integer = 0 To Math.Min(widths.Length, grid.Cols) - 1
            grid.Column(c).Width = CInt(widths(c))
        Next
    End Sub

    Public Shared Sub SaveRecentList(key As String, list As AutoCompleteStringCollection)
        My.Settings.RECENT_LIST = Save(My.Settings.RECENT_LIST, key, list.Cast(Of String)())
        My.Settings.Save()
    End Sub

    Public Shared Sub LoadRecentList(key As String, list As AutoCompleteStringCollection)
        ' The list is cleared first, so it ends up holding only the saved entries for this key.
        list.Clear()
        list.AddRange(Load(My.Settings.RECENT_LIST, key))
    End Sub

End Class
