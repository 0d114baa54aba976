''' <summary>料号管理 (001_WTDMS form_PartNumber), opened as the main window opens it.</summary>
Public Class PartNumberTests
    Implements IDisposable

    ''' <summary>
    ''' The form under test. The constructor opens a fresh one for each test and Dispose releases
    ''' it. The last test swaps it for the form opened from the main menu.
    ''' </summary>
    Private m_Form As form_PartNumber

    Public Sub New()
        ' Resets the database and seeds suppliers '01' and '02' before opening the form, so the
        ' supplier combo offers them at indexes 0 and 1.
        ResetDb()
        Exec("INSERT INTO `供应商信息表` VALUES ('01', '华强'), ('02', '富士')")
        m_Form = Open(Of form_PartNumber)()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Form.Dispose()
    End Sub

    Private Function Box(name As String) As TextBox
        Return Ctl(Of TextBox)(m_Form, name)
    End Function

    Private Function Grid() As FlexCell.Grid
        ' Selects the second tab first so the import grid is on the shown page before it is pasted
        ' into or clicked.
        Ctl(Of TabControl)(m_Form, "TabControl1").SelectedIndex = 1
        Return Ctl(Of FlexCell.Grid)(m_Form, "grid_ImportPartNoList")
    End Function

    ''' <summary>
    ''' Fills the three boxes and the supplier combo, clicks save, and returns the texts collected
    ''' by Answering under the given answer. Supplier -1 leaves nothing selected, and the part is
    ''' then stored with an empty supplier ID.
    ''' </summary>
    Private Function Save(pn As String, name As String, desc As String, Optional supplier As Integer = -1, Optional answer As DialogResult = DialogResult.OK) As List(Of String)
        Box("tb_PartNumber").Text = pn
        Box("tb_Name").Text = name
        Box("tb_Descr").Text = desc
        Ctl(Of ComboBox)(m_Form, "combo_Supplier").SelectedIndex = supplier
        Return Answering(answer, Sub() Click(m_Form, "bt_Save"))
    End Function

    ''' <summary>
    ''' Loads a part through the query button and returns the name box, the quickest sign of whether
    ''' the part was found.
    ''' </summary>
    Private Function Query(pn As String) As String
        Box("tb_PartNumber").Text = pn
        Click(m_Form, "bt_Query")
        Return Box("tb_Name").Text
    End Function

    ''' <summary>
    ''' Writes a blank PNG of the given size to a temp file so the picture tests load a real image.
    ''' </summary>
    Private Shared Function PngFile(width As Integer, height As Integer) As String
        Dim file As String = IO.Path.GetTempFileName()
        Using bmp As New Bitmap(width, height)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub QueryFillsEveryField()
        AddPart("P-1", "电阻", "10K 1%", "02")
        Assert.Equal("电阻", Query("P-1"))
        Assert.Equal("10K 1%", Box("tb_Descr").Text)
        Assert.Equal("pcs", Ctl(Of ComboBox)(m_Form, "combo_Unit").Text)
        Assert.Equal(1.5D, Ctl(Of NumericUpDown)(m_Form, "num_Weight").Value)
        Assert.Equal("02:富士", Ctl(Of ComboBox)(m_Form, "combo_Supplier").Text)
        Assert.Null(Ctl(Of PictureBox)(m_Form, "PictureBox1").BackgroundImage)
        ' An unknown part number clears the fields, so the name and the supplier text join to an
        ' empty string.
        Assert.Equal("", Query("P-X") & Ctl(Of ComboBox)(m_Form, "combo_Supplier").Text)
    End Sub

    <Fact>
    Public Sub SaveAddsAPartShowsItsIndexAndLogsIt()
        AddPart("P-0", "旧", "旧")
        Assert.Empty(Save("P-2", "电容", "100nF", 0))
        ' With P-0 already stored, P-2 is the second row: saved index 2, range 1 to 2, total 2.
        Assert.Equal("保存序号: 2, 最小序号: 1, 最大序号: 2, 总条数: 2", Ctl(Of Label)(m_Form, "lbl_QueryInfo").Text)
        Assert.Equal("01", Value("SELECT `供应商ID` FROM `料号表` WHERE `料号PN` = 'P-2'"))
        Assert.Single(Ctl(Of ListBox)(m_Form, "lstb_Log").Items)
        Assert.Equal("料号表", Value("SELECT `数据表` FROM `系统记录表`"))
        ' Without a supplier argument the index is -1, so the part is saved with an empty supplier
        ' ID.
        Assert.Empty(Save("P-8", "电感", "1uH"))
        Assert.Equal("", Value("SELECT `供应商ID` FROM `料号表` WHERE `料号PN` = 'P-8'"))
    End Sub

    <Fact>
    Public Sub SavingOverAnExistingPartAsksFirst()
        AddPart("P-3", "旧", "旧")
        ' Cancel on the overwrite question must keep the old name. The later save answers OK and
        ' replaces the row in place, so the count stays at 1.
        Dim texts = Save("P-3", "新", "新", answer:=DialogResult.Cancel)
        Assert.Contains("当前料号已经存在", Assert.Single(texts))
        Assert.Equal("旧", Value("SELECT `物料名称` FROM `料号表`"))
        Save("P-3", "新", "新")
        Assert.Equal("新", Value("SELECT `物料名称` FROM `料号表`"))
        Assert.Equal(1L, Value("SELECT COUNT(*) FROM `料号表`"))
    End Sub

    <Fact>
    Public Sub InputCheckMarksEmptyFieldsAndAMissingSupplierRed()
        ' Empty name and description give one message and turn only those boxes red; the filled
        ' part number box stays white.
        Assert.Contains("红色", Assert.Single(Save("P-4", "", "")))
        Assert.Equal(Color.Red, Box("tb_Name").BackColor)
        Assert.Equal(Color.Red, Box("tb_Descr").BackColor)
        Assert.Equal(Color.White, Box("tb_PartNumber").BackColor)

        ' Deleting supplier '02' while the combo still offers it makes index 1 a missing supplier,
        ' which the check marks red and refuses, so nothing is written.
        Exec("DELETE FROM `供应商信息表` WHERE `供应商ID` = '02'")
        Assert.Single(Save("P-4", "名", "述", 1))
        Assert.Equal(Color.Red, Ctl(Of ComboBox)(m_Form, "combo_Supplier").BackColor)
        Assert.Equal(0L, Value("SELECT COUNT(*) FROM `料号表`"))
    End Sub

    <Fact>
    Public Sub WritingWithoutTheRightIsRefused()
        ' With read-only rights, AddItem returns NORIGHT directly, and a form opened afterwards
        ' disables save but keeps query enabled.
        Current_Rights(COL_RIGHTS.料号管理) = RIGHTS.READ
        Assert.Equal(ERROR_CODE.NORIGHT, New CPartNumber().AddItem("P-5", "名", "述", "pcs", 1, ""))
        Dim form As form_PartNumber = Open(Of form_PartNumber)()
        Assert.False(Ctl(Of Button)(form, "bt_Save").Enabled)
        Assert.True(Ctl(Of Button)(form, "bt_Query").Enabled)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub NewClearsTheFields()
        AddPart("P-6", "电阻", "10K", "01")
        Query("P-6")
        Click(m_Form, "bt_New")
        Assert.Equal("", Box("tb_PartNumber").Text & Box("tb_Name").Text & Box("tb_Descr").Text & Ctl(Of ComboBox)(m_Form, "combo_Supplier").Text)
        Assert.Equal("pcs", Ctl(Of ComboBox)(m_Form, "combo_Unit").Text)
    End Sub

    <Fact>
    Public Sub APictureIsSavedZoomedAndQueriedBack()
        Ctl(Of PictureBox)(m_Form, "PictureBox1").BackgroundImage = Image.FromFile(PngFile(64, 32))
        Assert.Empty(Save("P-7", "图", "图"))
        Click(m_Form, "bt_New")
        Query("P-7")
        Dim box As PictureBox = Ctl(Of PictureBox)(m_Form, "PictureBox1")
        ' The 64x32 image comes back scaled to the box width with its 2:1 ratio kept; for example,
        ' width 200 gives 200x100.
        Assert.Equal(New Size(box.Width, box.Width \ 2), box.BackgroundImage.Size)
        Click(m_Form, "bt_New")
        ' P-7 already exists, so this save yields the overwrite question once. Answered OK, a
        ' picture is still queried back.
        Assert.Single(Save("P-7", "图", "新"))
        Query("P-7")
        Assert.NotNull(box.BackgroundImage)
    End Sub

    <Fact>
    Public Sub TheCameraPreviewsAndCapturesAFrame()
        Dim preview As PictureBox = Ctl(Of PictureBox)(m_Form, "picBox_Preview")
        ' Checking the camera box shows a preview image. Capturing copies a frame sized to the
        ' preview client area, and unchecking clears the preview.
        Ctl(Of CheckBox)(m_Form, "chk_EnableCam").Checked = True
        Assert.NotNull(preview.BackgroundImage)
        Click(m_Form, "bt_CaptureImage")
        Assert.Equal(preview.ClientSize, Ctl(Of PictureBox)(m_Form, "PictureBox1").BackgroundImage.Size)
        Ctl(Of CheckBox)(m_Form, "chk_EnableCam").Checked = False
        Assert.Null(preview.BackgroundImage)
    End Sub

    <Fact>
    Public Sub PastedRowsAreNumberedAndAClickedRowFillsTheFields()
        Dim g As FlexCell.Grid = Grid()
        ' Pasted at row 1, column 1 as tab-separated part number, name, description, unit and
        ' weight, with one row per line.
        Paste(g, 1, 1, "B-1" & vbTab & "名1" & vbTab & "述1" & vbTab & "pcs" & vbTab & "0.005" & vbCrLf & "B-2" & vbTab & "名2" & vbTab & "述2" & vbTab & "pcs" & vbTab & "0.002" & vbCrLf)
        ' Column 0 numbers only the filled rows; row 3 holds no data and stays blank.
        Assert.Equal({"1", "2", ""}, {g.Cell(1, 0).Text, g.Cell(2, 0).Text, g.Cell(3, 0).Text})
        ClickCell(g, 1, 3)
        ClickCell(g, 2, 3)
        ' The location box shows the row and column of the last clicked cell, and that row's
        ' values fill the edit boxes.
        Assert.Equal("2 , 3", Box("tb_CurrentLocation").Text)
        Assert.Equal("2", Box("tb_SelectedRow").Text)
        Assert.Equal("B-2 名2 述2", Box("tb_PartNumber").Text & " " & Box("tb_Name").Text & " " & Box("tb_Descr").Text)
        Assert.Empty(Messages(Sub() Click(m_Form, "bt_Save")))
        ' The weight of the clicked row, 0.002, is saved with the part.
        Assert.Equal(0.002, Value("SELECT `单重` FROM `料号表` WHERE `料号PN` = 'B-2'"))
    End Sub

    <Fact>
    Public Sub AutoImportSavesEveryRowAndOverwritesWithoutAsking()
        AddPart("A-1", "旧", "旧")
        Dim g As FlexCell.Grid = Grid()
        Paste(g, 1, 1, "A-1" & vbTab & "名1" & vbTab & "述1" & vbTab & "pcs" & vbTab & "0.5" & vbLf & "A-2" & vbTab & "名2" & vbTab & "述2" & vbTab & "pcs" & vbTab & "0")
        ' Without auto overwrite, A-1 asks first. Cancel skips it and leaves its status cell in
        ' column 8 empty, while A-2 is saved and marked OK.
        Assert.Contains("当前料号已经存在", Assert.Single(Answering(DialogResult.Cancel, Sub() Click(m_Form, "btn_ImportAll"))))
        Assert.Equal({"", "OK"}, {g.Cell(1, 8).Text, g.Cell(2, 8).Text})
        Ctl(Of CheckBox)(m_Form, "cb_AutoOverWrite").Checked = True
        ' With auto overwrite checked, a second run asks nothing and writes both rows, marking A-1
        ' OK as well.
        Assert.Empty(Messages(Sub() Click(m_Form, "btn_ImportAll")))
        Assert.Equal("名1,名2", Value("SELECT GROUP_CONCAT(`物料名称` ORDER BY `料号PN`) FROM `料号表`"))
        Assert.Equal("01,01", Value("SELECT GROUP_CONCAT(`供应商ID` ORDER BY `料号PN`) FROM `料号表`"))
        ' A weight of 0 in the grid is stored as 0.01.
        Assert.Equal(0.01, Value("SELECT `单重` FROM `料号表` WHERE `料号PN` = 'A-2'"))
        Assert.Equal("OK", g.Cell(1, 8).Text)
        Assert.Empty(Save("A-3", "名3", "述3"))
        ' Imported rows got supplier '01', yet a later manual save with no selection still stores
        ' an empty supplier ID.
        Assert.Equal("", Value("SELECT `供应商ID` FROM `料号表` WHERE `料号PN` = 'A-3'"))
    End Sub

    Private Shared Function Rows(prefix As String, count As Integer) As String
        ' Builds count tab-separated rows, prefix1 to prefixN, whose names hold a quote and a
        ' backslash that the import must store literally.
        Return String.Join(vbLf, Enumerable.Range(1, count).Select(Function(i) prefix & i & vbTab & "O'Neil\" & i & vbTab & "述" & vbTab & "pcs" & vbTab & "1"))
    End Function

    <Fact>
    Public Sub BatchImportAddsRowsInTransactionsOfFifty()
        Dim g As FlexCell.Grid = Grid()
        Paste(g, 1, 1, Rows("C-", 60))
        ' Blanks the weight of row 60, which is expected to be stored as 0.0.
        g.Cell(60, 5).Text = ""
        Assert.Equal("导入成功", Assert.Single(Messages(Sub() Click(m_Form, "btn_BatchImport"))))
        Assert.Equal(0.0, Value("SELECT `单重` FROM `料号表` WHERE `料号PN` = 'C-60'"))
        Assert.Equal(60L, Value("SELECT COUNT(*) FROM `料号表`"))
        Assert.Equal("O'Neil\60", Value("SELECT `物料名称` FROM `料号表` WHERE `料号PN` = 'C-60'"))
        ' Sixty rows in groups of fifty make two transactions, 50 and then 10, each logged once.
        Assert.Equal(2L, Value("SELECT COUNT(*) FROM `系统记录表` WHERE `内容` LIKE 'TRANSACTION:%'"))
        Assert.True(Enumerable.Range(1, 60).All(Function(i) g.Cell(i, 8).Text = "OK"))
    End Sub

    <Fact>
    Public Sub BatchImportStopsAtAnExistingPartWithTheDatabasesMessage()
        AddPart("D-55", "旧", "旧")
        Dim g As FlexCell.Grid = Grid()
        Paste(g, 1, 1, Rows("D-", 60))
        ' D-55 falls in the second group. The first 50 rows are already committed, so together
        ' with D-55 the table holds 51 rows, and row 51 gets no OK.
        Dim text As String = Assert.Single(Messages(Sub() Click(m_Form, "btn_BatchImport")))
        Assert.Contains("导入失败", text)
        Assert.Contains("Duplicate", text)
        Assert.Equal(51L, Value("SELECT COUNT(*) FROM `料号表`"))
        Assert.Equal({"OK", ""}, {g.Cell(50, 8).Text, g.Cell(51, 8).Text})
    End Sub

    <Fact>
    Public Sub TheSaveFileButtonWritesTheGrid()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(dir)
        ' Works in a fresh, empty directory so the written file is the only one there.
        Environment.CurrentDirectory = dir
        Paste(Grid(), 1, 1, "E-1" & vbTab & "名")
        Click(m_Form, "btn_SaveFile")
        Dim file As String = Assert.Single(IO.Directory.GetFiles(dir))
        Assert.Contains("E-1" & vbTab & "名", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub TheTipsButtonExplainsTheImport()
        Grid()
        Assert.Contains("自动导入", Assert.Single(Messages(Sub() Click(m_Form, "btnTips"))))
    End Sub

    <Fact>
    Public Sub PositionAndRecentEntriesAreKeptWhenTheMainWindowCloses()
        ' Ticks make the entries unique, since the recent entries are kept beyond this test.
        Dim unique As String = Now.Ticks.ToString()
        Dim main As New form_Main
        main.Show()
        ' Opens the window from the first main-menu item so that the main window owns it; the
        ' constructor's form is disposed and replaced.
        main.MainMenuStrip.Items(0).PerformClick()
        m_Form.Dispose()
        m_Form = CType(main.OwnedForms(0), form_PartNumber)
        m_Form.Location = New Point(123, 45)
        Save("F" & unique, "名" & unique, "述" & unique)
        ' Closing the main window is expected to store the position and recent entries, which the
        ' reopened form must show.
        main.Close()
        m_Form = Open(Of form_PartNumber)()
        Assert.Equal(New Point(123, 45), m_Form.Location)
        Assert.Contains("F" & unique, Box("tb_PartNumber").AutoCompleteCustomSource.Cast(Of String)())
        Assert.Contains("名" & unique, Box("tb_Name").AutoCompleteCustomSource.Cast(Of String)())
        Assert.Contains("述" & unique, Box("tb_Descr").AutoCompleteCustomSource.Cast(Of String)())
    End Sub

End Class
