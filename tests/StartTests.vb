''' <summary>
''' Checks the login dialog, the main window's menu and the rights checks of the SQL helpers against
''' a freshly reset database. Each test starts with admin logged in through ResetDb, and LoginDialog
''' drives form_Login the way a user would, reporting both the outcome and any message texts. Rights
''' are changed directly in Current_Rights to show which screens, buttons and SQL calls a missing
''' right shuts off. The last test reads 系统记录表 to show that each successful write leaves one log row
''' and a failed transaction leaves none.
''' </summary>
Public Class StartTests

    Public Sub New()
        ResetDb()
    End Sub

    ''' <summary>Logs in through the dialog; returns whether it let the user in, and the messages.</summary>
    Private Function LoginDialog(user As String, password As String, ByRef texts As List(Of String)) As Boolean
        ' The dialog is shown modelessly so it can be filled and clicked; the outcome is read from
        ' DialogResult, and the message texts come back through texts.
        Using dlg As New form_Login
            dlg.Show()
            Ctl(Of TextBox)(dlg, "tb_UserName").Text = user
            Ctl(Of TextBox)(dlg, "tb_Password").Text = password
            texts = Messages(Sub() Click(dlg, "bt_Login"))
            Return dlg.DialogResult = DialogResult.OK
        End Using
    End Function

    <Fact>
    Public Sub LoginMapsTheAccountsRightTexts()
        ' Each text maps to a level: 开启 and 读写 give READ_WRITE, 只读 gives READ, 禁止 gives 0, and a
        ' column left unset, like 财务管理, also gives 0.
        Exec("INSERT INTO `帐号表` (`用户名`, `密码`, `登录`, `系统记录`, `用户管理`, `料号管理`) VALUES ('li', 'pw', '开启', '禁止', '只读', '读写')")
        Dim texts As List(Of String) = Nothing
        Assert.True(LoginDialog("li", "pw", texts))
        Assert.Empty(texts)
        Assert.Equal("li", Current_UserName)
        Assert.Equal(RIGHTS.READ_WRITE, Current_Rights(COL_RIGHTS.登录))
        Assert.Equal(0, CInt(Current_Rights(COL_RIGHTS.系统记录)))
        Assert.Equal(RIGHTS.READ, Current_Rights(COL_RIGHTS.用户管理))
        Assert.Equal(RIGHTS.READ_WRITE, Current_Rights(COL_RIGHTS.料号管理))
        Assert.Equal(0, CInt(Current_Rights(COL_RIGHTS.财务管理)))
    End Sub

    <Theory>
    <InlineData("", "admin")>
    <InlineData("nobody", "admin")>
    <InlineData("admin", "wrong")>
    <InlineData("locked", "pw")>
    Public Sub LoginRefusesWithAMessage(user As String, password As String)
        Exec("INSERT INTO `帐号表` (`用户名`, `密码`, `登录`, `料号管理`) VALUES ('locked', 'pw', '禁止', '读写')")
        ' Cleared first because ResetDb left admin logged in, and the check must show that a
        ' refused login sets no user.
        Current_UserName = Nothing
        Dim texts As List(Of String) = Nothing
        Assert.False(LoginDialog(user, password, texts))
        Assert.Single(texts)
        Assert.Null(Current_UserName)
    End Sub

    <Fact>
    Public Sub MainWindowOpensEveryScreenUnderItsTitle()
        Using main As New form_Main
            main.Show()
            Dim texts = Messages(Sub()
                                     For Each item As ToolStripItem In main.MainMenuStrip.Items
                                         item.PerformClick()
                                         Application.DoEvents()
                                         Assert.Equal(item.Text, main.OwnedForms.Last().Text)
                                     Next
                                 End Sub)
            Assert.Empty(texts)
            ' One owned window per menu item, six in all, each titled like the item that opened
            ' it, with no message shown on the way.
            Assert.Equal(6, main.OwnedForms.Length)
        End Using
        Current_Rights(COL_RIGHTS.用户管理) = 0
        Using main As New form_Main
            Assert.False(main.MainMenuStrip.Items.Cast(Of ToolStripItem)().Single(Function(item) item.Text = "用户管理").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub QueryAndUpdateRefuseWithoutTheRight()
        Dim accounts As New DataTable
        ' The requested level is WRITE in both calls and only the user-manage right changes, so
        ' reading follows that right, while an update under READ is refused and nothing is changed
        ' or logged.
        Current_Rights(COL_RIGHTS.用户管理) = 0
        Assert.False(SQL_Query(RIGHTS.WRITE, "SELECT * FROM `帐号表`", accounts))
        Current_Rights(COL_RIGHTS.用户管理) = RIGHTS.READ
        Assert.True(SQL_Query(RIGHTS.WRITE, "SELECT * FROM `帐号表`", accounts))
        accounts.Rows(0)("备注") = "changed"
        Assert.False(SQL_Update(RIGHTS.WRITE, accounts))
        Assert.Equal("管理员", Value("SELECT `备注` FROM `帐号表`"))
        Assert.Equal(0L, Value("SELECT COUNT(*) FROM `系统记录表`"))
    End Sub

    <Fact>
    Public Sub EveryChangeIsLoggedAndAFailedTransactionLeavesNothing()
        Dim accounts As New DataTable
        Assert.True(SQL_Query(RIGHTS.WRITE, "SELECT * FROM `帐号表`", accounts))
        accounts.Rows(0)("备注") = "changed"
        Assert.True(SQL_Update(RIGHTS.WRITE, accounts))
        Assert.True(SQL_ExeCommand(RIGHTS.ADMIN_MATERIAL_STORAGE_MANAGE, "INSERT INTO `仓库表` (`仓库名称`) VALUES ('A')"))
        Assert.True(SQL_Transaction(RIGHTS.ADMIN_MATERIAL_STORAGE_MANAGE, "INSERT INTO `仓库表` (`仓库名称`) VALUES ('B'); INSERT INTO `仓库表` (`仓库名称`) VALUES ('C')"))
        Assert.Equal("changed", Value("SELECT `备注` FROM `帐号表`"))
        Assert.Equal("帐号表,仓库表,仓库表", Value("SELECT GROUP_CONCAT(`数据表` ORDER BY `序号`) FROM `系统记录表` WHERE `用户名` = 'admin'"))

        ' The second insert repeats A, so the transaction fails with a message containing
        ' Duplicate and D is rolled back, leaving three warehouses and three log rows.
        Assert.False(SQL_Transaction(RIGHTS.ADMIN_MATERIAL_STORAGE_MANAGE, "INSERT INTO `仓库表` (`仓库名称`) VALUES ('D'); INSERT INTO `仓库表` (`仓库名称`) VALUES ('A')"))
        Assert.Contains("Duplicate", Transactionmsg)
        Assert.Equal(3L, Value("SELECT COUNT(*) FROM `仓库表`"))
        Assert.Equal(3L, Value("SELECT COUNT(*) FROM `系统记录表`"))
    End Sub

End Class
