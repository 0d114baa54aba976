''' <summary>The change log in 系统记录表.</summary>
Public Class CLogManage

    ''' <summary>
    ''' NOW() takes the time from the database server, and a Nothing user name is stored as "".
    ''' </summary>
    Public Function AddItem(TableName As String, Content As String, UserName As String) As Boolean
        Return m_SQL.ExeCommandWithParamters("INSERT INTO `系统记录表` (`时间`, `用户名`, `数据表`, `内容`) VALUES (NOW(), @user, @table, @content)",
                                             {"@user", "@table", "@content"}, {If(UserName, ""), TableName, Content})
    End Function

End Class
