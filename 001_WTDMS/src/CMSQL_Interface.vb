''' <summary>
''' The database connection behind mdl_SQLAccessManage. Each call opens its own connection from
''' the pool.
''' </summary>
Public Class CMSQL_Interface

    Private m_ConnectionString As String

    ''' <summary>Keeps the settings; True when the server answers with them.</summary>
    Public Function ConnectionSetting(strHostIp As String, DataBaseName As String, user As String, password As String) As Boolean
        Dim builder As New MySql.Data.MySqlClient.MySqlConnectionStringBuilder With {
            .Server = strHostIp,
            .Database = DataBaseName,
            .UserID = user,
            .Password = password,
            .CharacterSet = "utf8"
        }
        m_ConnectionString = builder.ConnectionString
        Try
            Using conn As New MySql.Data.MySqlClient.MySqlConnection(m_ConnectionString)
                conn.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces what r_Table held with the result, and remembers the query so that Update can
    ''' write the table's changes back.
    ''' </summary>
    Public Function Query(strQuery As String, ByRef r_Table As DataTable) As Boolean
        Try
            Using adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, m_ConnectionString)
                r_Table.Reset()
                adapter.Fill(r_Table)
            End Using
            r_Table.ExtendedProperties("SelectCommand") = strQuery
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Writes the table's changes to the table that Query read it from.</summary>
    Public Function Update(ByRef upTable As DataTable) As Boolean
        Try
            Using adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(CStr(upTable.ExtendedProperties("SelectCommand")), m_ConnectionString),
                  builder As New MySql.Data.MySqlClient.MySqlCommandBuilder(adapter)
                adapter.Update(upTable)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Sub AddParameters(cmd As MySql.Data.MySqlClient.MySqlCommand, ParamName() As String, ParamValue() As Object)
        For i As Integer = 0 To If(ParamName Is Nothing, 0, ParamName.Length) - 1
            cmd.Parameters.AddWithValue(ParamName(i), ParamValue(i))
        Next
    End Sub

    Public Function ExeCommand(strExe As String) As Boolean
        Return ExeCommandWithParamters(strExe, {}, {})
    End Function

    Public Function ExeCommandWithParamters(strExe As String, ByRef ParamName() As String, ByRef ParamValue() As Object) As Boolean
        Try
            Using conn As New MySql.Data.MySqlClient.MySqlConnection(m_ConnectionString), cmd As New MySql.Data.MySqlClient.MySqlCommand(strExe, conn)
                AddParameters(cmd, ParamName, ParamValue)
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>valueTable gets the first row's values, or Nothing where there is no row.</summary>
    Public Function DataReader(strSelect As String, ByRef valueTable() As Object, Optional ParamName() As String = Nothing, Optional ParamValue() As Object = Nothing) As Boolean
        Try
            Using conn As New MySql.Data.MySqlClient.MySqlConnection(m_ConnectionString), cmd As New MySql.Data.MySqlClient.MySqlCommand(strSelect, conn)
                AddParameters(cmd, ParamName, ParamValue)
                conn.Open()
                Using reader As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
                    valueTable = Nothing
                    If reader.Read() Then
                        ReDim valueTable(reader.FieldCount - 1)
                        reader.GetValues(valueTable)
                    End If
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the text in one transaction. Returns Nothing on success; on an error nothing of it
    ''' stays and the error message comes back.
    ''' </summary>
    Public Function TransactionExeCommand(strExe As String) As String
        Try
            Using conn As New MySql.Data.MySqlClient.MySqlConnection(m_ConnectionString), cmd As New MySql.Data.MySqlClient.MySqlCommand("START TRANSACTION", conn)
                conn.Open()
                cmd.ExecuteNonQuery()
                Try
                    cmd.CommandText = strExe
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "COMMIT"
                    cmd.ExecuteNonQuery()
                    Return Nothing
                Catch ex As Exception
                    cmd.CommandText = "ROLLBACK"
                    cmd.ExecuteNonQuery()
                    Return ex.Message
                End Try
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
