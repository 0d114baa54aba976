' Gates database calls behind the current user's per-module rights and logs the writes that
' succeed. Each checked wrapper tests the READ or WRITE bit of Current_Rights at the index it is
' given. If that bit is clear, it returns False without touching the database. Otherwise it
' forwards the call to the shared m_SQL object. Successful writes are logged under the
' AccessTableName entry at the same index, stamped with Current_UserName, so both should be set
' before these wrappers are used.
Option Strict Off
Option Explicit On
Public Module mdl_SQLAccessManage

    Public m_SQL As New CMSQL_Interface
    Public Current_UserName As String
    Private m_Log As New CLogManage

    ''' <summary>
    ''' The entries line up by index with COL_RIGHTS, so each write wrapper finds its log table name
    ''' from the right it was given.
    ''' </summary>
    Public AccessTableName() As String = {
        "",
        "系统记录表",
        "帐号表",
        "料号表",
        "原料库存表",
        "成品库存表",
        "BOM表",
        "供应商信息表",
        "",
        "公司信息表",
        "部门信息表",
        "仓库表",
        "库位表",
        "收支明细表"
    }

    Public Enum COL_RIGHTS
        登录 = 0
        系统记录 = 1
        用户管理 = 2
        料号管理 = 3
        原料库存管理 = 4
        成品库存管理 = 5
        BOM管理 = 6
        供应商管理 = 7
        ECN管理 = 8
        公司管理 = 9
        部门管理 = 10
        仓库管理 = 11
        库位管理 = 12
        财务管理 = 13 '收支明细表
        max
    End Enum

    ''' <summary>
    ''' With max at 14, the upper bound 13 gives 14 entries, indices 0 to 13, one for each member
    ''' before max.
    ''' </summary>
    Public Current_Rights(COL_RIGHTS.max - 1) As mdl_Defs.RIGHTS

    Public Function SQL_ConnectionSetting(strHostIp As String, DataBaseName As String, user As String, password As String) As Boolean
        Return m_SQL.ConnectionSetting(strHostIp, DataBaseName, user, password)
    End Function

    Public Function SQL_Query(RightID As RIGHTS, strQuery As String, ByRef r_Table As DataTable) As Boolean
        ' This is a bitwise test of the READ flag. A denied read returns False just as a failed
        ' query does, so callers cannot tell the two apart.
        If (Current_Rights(RightID) And RIGHTS.READ) = 0 Then Return False
        Return m_SQL.Query(strQuery, r_Table)
    End Function

    ' The older form, without a module's right, that form_Query calls.
    Public Function SQL_Query(strQuery As String, ByRef r_Table As DataTable) As Boolean
        Return m_SQL.Query(strQuery, r_Table)
    End Function

    ''' <summary>
    ''' Flattens the table into one log string, joining columns with "," and rows with ";". For
    ''' example, rows (1,A) and (2,B) give "1,A;2,B".
    ''' </summary>
    Private Function GetUpdateLogString(ByRef tbl As DataTable) As String
        Dim result As String = ""

        For row As Integer = 0 To tbl.Rows.Count - 1

            Dim strRow As String = ""
            Dim tmp_str As String = ""

            For col As Integer = 0 To tbl.Columns.Count - 1
                ' A cell that cannot be cast to String, such as DBNull, is logged as an empty
                ' field instead of aborting the log.
                Try
                    tmp_str = CType(tbl.Rows(row)(col), String)
                Catch ex As Exception
                    tmp_str = ""
                End Try
                If (col > 0) Then strRow &= ","
                strRow &= tmp_str
            Next
            ' The separator is added only once result holds text, so an empty leading row leaves
            ' no mark: rows "" and "x" give "x".
            If (result.Length > 0) Then result &= ";"
            result &= strRow
        Next

        Return result
    End Function
    Public Function SQL_Update(RightID As RIGHTS, ByRef upTable As DataTable) As Boolean

        If (Current_Rights(RightID) And RIGHTS.WRITE) = 0 Then Return False

        If (m_SQL.Update(upTable) = True) Then
            ' The entry is written only after Update reports success, and it reflects the table
            ' contents after the update.
            m_Log.AddItem(mdl_SQLAccessManage.AccessTableName(RightID), "UPDATE: " & GetUpdateLogString(upTable), mdl_SQLAccessManage.Current_UserName)
            Return True
        End If

        Return False
    End Function

    Public Function SQL_ExeCommand(RightID As RIGHTS, strExe As String) As Boolean
        If (Current_Rights(RightID) And RIGHTS.WRITE) = 0 Then Return False

        If (m_SQL.ExeCommand(strExe) = True) Then
            m_Log.AddItem(mdl_SQLAccessManage.AccessTableName(RightID), "EXECUTE:" & strExe, mdl_SQLAccessManage.Current_UserName)
            Return True
        End If

        Return False
    End Function

    Public Function SQL_ExeCommandWithParamters(RightID As RIGHTS, strExe As String, ByRef ParamName() As String, ByRef ParamValue() As Object) As Boolean
        If (Current_Rights(RightID) And RIGHTS.WRITE) = 0 Then Return False
        ' Only the statement text is logged; the parameter values are left out.
        If (m_SQL.ExeCommandWithParamters(strExe, ParamName, ParamValue) = True) Then
            m_Log.AddItem(mdl_SQLAccessManage.AccessTableName(RightID), "EXECUTE:" & strExe, mdl_SQLAccessManage.Current_UserName)
            Return True
        End If
        Return False
    End Function

    Public Function SQL_DataReader(RightID As RIGHTS, strSelect As String, ByRef valueTable() As Object, Optional ParamName() As String = Nothing, Optional ParamValue() As Object = Nothing) As Boolean
        If (Current_Rights(RightID) And RIGHTS.READ) = 0 Then Return False
        ' Reads are checked for rights but never logged.
        Return m_SQL.DataReader(strSelect, valueTable, ParamName, ParamValue)
    End Function

    ''' <summary>
    ''' Holds the message from the last transaction that passed the rights check. A denied call
    ''' returns before it is set, so the earlier message stays.
    ''' </summary>
    Public Transactionmsg As String
    Public Function SQL_Transaction(RightID As RIGHTS, strExe As String) As Boolean
        If (Current_Rights(RightID) And RIGHTS.WRITE) = 0 Then Return False
        Dim msg As String = m_SQL.TransactionExeCommand(strExe)
        Transactionmsg = msg
        ' An empty or Nothing message means success; any other text counts as failure and stays in
        ' Transactionmsg for the caller.
        If String.IsNullOrEmpty(msg) Then
            m_Log.AddItem(mdl_SQLAccessManage.AccessTableName(RightID), "TRANSACTION: " & strExe, mdl_SQLAccessManage.Current_UserName)
            Return True
        End If

        Return False
    End Function

End Module
