''' <summary>The start: connect, log in, then the main window with one menu item per screen.</summary>
Public Module mdl_Main

    ''' <summary>
    ''' The order is fixed: connect, then log in, then the main window. Returning early from Main
    ''' ends the program without a window.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        ' Host, database, user and password all come from the user settings. A failed check shows
        ' the host and stops before the login dialog.
        If Not SQL_ConnectionSetting(My.Settings.DB_HOST, My.Settings.DB_NAME, My.Settings.DB_USER, My.Settings.DB_PASSWORD) Then
            MsgBox("无法连接数据库: " & My.Settings.DB_HOST & ", 请检查网络连接或联系管理员!")
            Return
        End If
        Using login As New form_Login
            ' Any result other than OK, such as Cancel or closing the dialog, ends the program.
            ' form_Login sets OK only after Login has succeeded.
            If login.ShowDialog() <> DialogResult.OK Then Return
        End Using
        ' Runs the message loop until form_Main closes. By now Current_UserName and Current_Rights
        ' are already set.
        Application.Run(New form_Main)
    End Sub

    ''' <summary>The bits of Current_Rights that a right's text in 帐号表 stands for.</summary>
    Private Function RightFromText(text As String) As RIGHTS
        ' Any text not listed here, including an empty one, maps to 0, which means no right.
        Select Case text
            Case "只读"
                Return RIGHTS.READ
            Case "开启", "读写"
                Return RIGHTS.READ_WRITE
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Checks the account against 帐号表, read whole so that no typed value goes into SQL.
    ''' Returns Nothing and sets Current_UserName and Current_Rights when it may log in, else the
    ''' reason it may not.
    ''' </summary>
    Public Function Login(UserName As String, Password As String) As String
        If UserName.Length = 0 Then Return "请输入用户名!"
        Dim accounts As New DataTable
        If Not m_SQL.Query("SELECT * FROM `帐号表`", accounts) Then Return "访问数据库失败: 请检查网络连接或联系管理员!"
        ' Matching happens in memory, and the first matching row wins if the user name occurs more
        ' than once.
        Dim account As DataRow = accounts.Select().FirstOrDefault(Function(row) CStr(row("用户名")) = UserName)
        If account Is Nothing Then Return "用户名不存在: " & UserName
        If CStr(account("密码")) <> Password Then Return "密码错误!"
        ' An account whose 登录 text maps to 0 is refused before any state changes.
        If RightFromText(account(COL_RIGHTS.登录.ToString())) = 0 Then Return "该帐号已被禁止登录!"
        ' The current user and rights are set only here, after every check has passed, so a
        ' refused login leaves them unchanged.
        Current_UserName = UserName
        ' Each column of 帐号表 is looked up by the name of its COL_RIGHTS member, and its text is
        ' stored as RIGHTS bits at that index.
        For i As Integer = 0 To COL_RIGHTS.max - 1
            Current_Rights(i) = RightFromText(account(CType(i, COL_RIGHTS).ToString()))
        Next
        Return Nothing
    End Function

End Module

Public Class form_Login
    Inherits Form

    Friend WithEvents tb_UserName As New TextBox With {.Name = "tb_UserName", .Location = New Point(80, 20), .Width = 180}
    Friend WithEvents tb_Password As New TextBox With {.Name = "tb_Password", .Location = New Point(80, 55), .Width = 180, .UseSystemPasswordChar = True}
    Friend WithEvents bt_Login As New Button With {.Name = "bt_Login", .Text = "登录", .Location = New Point(80, 95)}
    ''' <summary>
    ''' DialogResult.Cancel closes the modal dialog when clicked, and with CancelButton below, Esc
    ''' does the same.
    ''' </summary>
    Friend WithEvents bt_Cancel As New Button With {.Name = "bt_Cancel", .Text = "取消", .Location = New Point(185, 95), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "登录"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(290, 135)
        Controls.Add(New Label With {.Text = "用户名", .Location = New Point(20, 23), .AutoSize = True})
        Controls.Add(New Label With {.Text = "密码", .Location = New Point(20, 58), .AutoSize = True})
        Controls.AddRange({tb_UserName, tb_Password, bt_Login, bt_Cancel})
        ' Enter in either text box runs the login.
        AcceptButton = bt_Login
        CancelButton = bt_Cancel
    End Sub

    Private Sub bt_Login_Click(sender As Object, e As EventArgs) Handles bt_Login.Click
        Dim msg As String = Login(tb_UserName.Text, tb_Password.Text)
        If msg IsNot Nothing Then
            ' On a refused login the dialog stays open for another try.
            MsgBox(msg)
            Return
        End If
        ' Setting DialogResult closes the modal dialog, and ShowDialog in Main then returns OK.
        DialogResult = DialogResult.OK
    End Sub
End Class

Public Class form_Main
    Inherits Form

    Friend WithEvents MenuStrip1 As New MenuStrip

    Public Sub New()
        ' Current_UserName is set by Login before this form is created in Main.
        Text = "WTDMS - " & Current_UserName
        ClientSize = New Size(640, 80)
        Controls.Add(MenuStrip1)
        MainMenuStrip = MenuStrip1
        AddScreen("料号管理", Function() New form_PartNumber)
        AddScreen("料号查询", Function() New form_QuerySim)
        AddScreen("物料库存查询", Function() New Form_QueryStorage)
        AddScreen("系统记录", Function() New Form_SysLog)
        ' Only this item depends on a right: it is enabled when the READ bit of 用户管理 is set. Every
        ' other screen is always enabled.
        AddScreen("用户管理", Function() New form_UserManage).Enabled = (Current_Rights(COL_RIGHTS.用户管理) And RIGHTS.READ) <> 0
        AddScreen("数据库查询", Function() New form_Query)
    End Sub

    Private Function AddScreen(title As String, create As Func(Of Form)) As ToolStripItem
        ' Each click creates a fresh form owned by the main window, so one screen can be open more
        ' than once. Ownership is what lets OwnedForms find it on closing.
        Return MenuStrip1.Items.Add(title, Nothing, Sub(sender, e) create().Show(Me))
    End Function

    ''' <summary>Mono closes the main window without closing the screens it owns, so it closes them first.</summary>
    Private Sub form_Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Each owned screen gets its own close, so its own FormClosing handlers run before the
        ' main window goes.
        For Each screen As Form In OwnedForms
            screen.Close()
        Next
    End Sub
End Class
