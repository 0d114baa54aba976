''' <summary>
''' Maintains part-number records through a form that validates input, looks up suppliers, and saves
''' or updates each item with an optional picture from a file or a camera snapshot. A save first
''' checks the fields and the supplier, then asks the database whether the part exists, and then
''' calls UpdateItem or AddItem; after that it reports the saved index and the table's range. Recent
''' entries feed the text boxes' autocomplete and are persisted on close. A grid holds pasted rows
''' for import: either row by row through the Save button, or in SQL transactions of up to 50 rows.
''' m_InitOver stays False until Load has finished, so the position and camera handlers ignore
''' events raised during startup.
''' </summary>
Public Class form_PartNumber
    Private m_PartNumber As New CPartNumber
    Private m_Supplier As New CSupplier
    Private m_InitOver As Boolean = False
    ''' <summary>
    ''' Supplier ID of the last successful check in CheckInputValid, or "" when no supplier was
    ''' chosen; the batch import forces it to "01".
    ''' </summary>
    Private strSupplierID As String = ""

    ''' <summary>
    ''' Autocomplete sources for the three text boxes, loaded in Load, saved in FormClosed, and
    ''' trimmed to about ten entries by each save.
    ''' </summary>
    Private m_RecentList_PN As New AutoCompleteStringCollection
    Private m_RecentList_Name As New AutoCompleteStringCollection
    Private m_RecentList_Desc As New AutoCompleteStringCollection

    ''' <summary>
    ''' Live camera opened by the enable checkbox; Nothing while the camera is off.
    ''' </summary>
    Private cam As CamSnapShot.Capture = Nothing
    Const VIDEODEVICE As Integer = 0
    Const VIDEOWIDTH As Integer = 1920
    Const VIDEOHEIGHT As Integer = 1080
    Const VIDEOBITSPERPIXEL As Integer = 24

    ''' <summary>
    ''' Checks every field even after one fails, so all bad fields turn red at once; returns True
    ''' only if the part number is 1 to 32 characters, the name and description are non-empty, and
    ''' any supplier given exists.
    ''' </summary>
    Private Function CheckInputValid() As Boolean
        Dim bRet As Boolean = True
        '1,检查料号合法性
        ' 不能为空
        If tb_PartNumber.Text.Length <= 0 Then
            bRet = False
        End If
        ' 长度不能超过32字
        If tb_PartNumber.Text.Length > 32 Then
            bRet = False
        End If
        ' At this point bRet reflects only the part-number checks, so the part number's colour is
        ' not affected by the later fields.
        If bRet = True Then
            tb_PartNumber.BackColor = Color.White
        Else
            tb_PartNumber.BackColor = Color.Red
        End If

        '2,检查物料名称
        If tb_Name.Text.Length <= 0 Then
            tb_Name.BackColor = Color.Red
            bRet = False
        Else
            tb_Name.BackColor = Color.White
        End If

        '3，检查供应商ID合法性
        Dim arr() As String
        ' This local shadows the field; the field is written only when the supplier exists or the
        ' box is empty, so an unknown supplier leaves the previous value in place.
        Dim strSupplierID = ""
        If combo_Supplier.Text.Length > 0 Then
            ' Items read "ID:Name" (see GetSupplierList), so the text before the first colon is
            ' the ID; typed text with no colon is taken whole.
            arr = Split(combo_Supplier.Text, ":")
            If arr.Length >= 1 Then
                strSupplierID = arr(0)
            End If
        End If

        Dim bExist As Boolean = False
        If strSupplierID.Length > 0 Then
            If m_Supplier.CheckSupplierID(strSupplierID, bExist) = ERROR_CODE.SUCCESS Then
                If bExist = False Then
                    combo_Supplier.BackColor = Color.Red
                    bRet = False
                Else
                    Me.strSupplierID = strSupplierID
                    combo_Supplier.BackColor = Color.White
                End If
            Else
                combo_Supplier.BackColor = Color.Red
                bRet = False
                MsgBox("查询""供应商ID""失败")
            End If
        Else
            Me.strSupplierID = ""
            combo_Supplier.BackColor = Color.White
        End If

        '4，规格描述
        If tb_Descr.Text.Length <= 0 Then
            tb_Descr.BackColor = Color.Red
            bRet = False
        Else
            tb_Descr.BackColor = Color.White
        End If

        Return bRet
    End Function
    '获取供应商列表
    Private Function GetSupplierList() As Boolean
        Dim i As Integer = 0
        combo_Supplier.Items.Clear()

        Dim dtable As New DataTable
        Dim str As String = ""

        If m_Supplier.QueryAll_IDAndName(dtable) = ERROR_CODE.SUCCESS Then
            For i = 0 To dtable.Rows.Count - 1
                ' The "ID:Name" format is what CheckInputValid splits and what the query and
                ' import code match with FindString(ID & ":").
                str = dtable.Rows(i).Item(0) & ":" & dtable.Rows(i).Item(1)
                combo_Supplier.Items.Add(str)
            Next
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub form_PartNumber_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Keys must match those used by LoadRecentList in Load.
        CGridInfo.SaveRecentList("Recent_PN_PN", m_RecentList_PN)
        CGridInfo.SaveRecentList("Recent_PN_Name", m_RecentList_Name)
        CGridInfo.SaveRecentList("Recent_PN_Desc", m_RecentList_Desc)
        If cam IsNot Nothing Then
            cam.Dispose()
        End If
        cam = Nothing
    End Sub

    Private Sub form_PartNumber_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CGridInfo.LoadRecentList("Recent_PN_PN", m_RecentList_PN)
        CGridInfo.LoadRecentList("Recent_PN_Name", m_RecentList_Name)
        CGridInfo.LoadRecentList("Recent_PN_Desc", m_RecentList_Desc)

        ' Created here, so the batch import's Clear call depends on Load having run.
        AddDataToSqlDic = New Dictionary(Of String, (String, Object()))
        tb_PartNumber.AutoCompleteCustomSource = m_RecentList_PN
        tb_Name.AutoCompleteCustomSource = m_RecentList_Name
        tb_Descr.AutoCompleteCustomSource = m_RecentList_Desc

        ' Rights are bit flags; a missing READ or WRITE bit only disables the matching button.
        If (Current_Rights(COL_RIGHTS.料号管理) And RIGHTS.READ) = 0 Then
            bt_Query.Enabled = False
        End If

        If (Current_Rights(COL_RIGHTS.料号管理) And RIGHTS.WRITE) = 0 Then
            bt_Save.Enabled = False
        End If

        GetSupplierList()
        ' Moving the form here raises LocationChanged, but m_InitOver is still False, so the
        ' stored position is not rewritten.
        Me.Left = My.Settings.FORM_PARTNUMBER_X
        Me.Top = My.Settings.FORM_PARTNUMBER_Y
        m_InitOver = True
    End Sub

    Private Sub bt_Browse_Click(sender As Object, e As EventArgs) Handles bt_Browse.Click '浏览
        Dim myDialog As New OpenFileDialog
        If (myDialog.ShowDialog() = DialogResult.OK) Then
            ' The old image is disposed only after the new file has loaded, so a failed load keeps
            ' the current picture.
            Dim oldImage As Image = PictureBox1.BackgroundImage
            Try
                PictureBox1.BackgroundImage = Image.FromFile(myDialog.FileName)
            Catch ex As Exception
                MsgBox("获取图像失败!")
                Return
            End Try
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            Return
        End If
    End Sub
    Private Sub AddLog(text As String)
        Dim index As Integer
        ' Selecting the new entry scrolls the list so the latest log line stays visible.
        index = lstb_Log.Items.Add(Now.ToString & ":" & text)
        lstb_Log.SelectedIndex = index
    End Sub

    Private Sub bt_Save_Click(sender As Object, e As EventArgs) Handles bt_Save.Click '保存
        ' Entries are recorded before validation, so rejected input also enters the autocomplete
        ' lists; duplicates are not filtered.
        If tb_PartNumber.Text.Length > 0 Then
            m_RecentList_PN.Add(tb_PartNumber.Text)
        End If
        If tb_Name.Text.Length > 0 Then
            m_RecentList_Name.Add(tb_Name.Text)
        End If
        If tb_Descr.Text.Length > 0 Then
            m_RecentList_Desc.Add(tb_Descr.Text)
        End If

        ' Each save adds at most one entry per list and removes only the oldest one, so a list
        ' that loaded with more than ten entries shrinks by one per save.
        If m_RecentList_PN.Count > 10 Then
            m_RecentList_PN.RemoveAt(0)
        End If
        If m_RecentList_Name.Count > 10 Then
            m_RecentList_Name.RemoveAt(0)
        End If
        If m_RecentList_Desc.Count > 10 Then
            m_RecentList_Desc.RemoveAt(0)
        End If
        ' Cleared first and set again only on full success; btn_ImportAll reads this label to mark
        ' a row OK.
        lbl_QueryInfo.Text = ""
        If CheckInputValid() = False Then
            MsgBox("输入属性存在错误！请见红色背景提示")
            Return
        End If

        '替换数据库语句
        Dim Exist As Boolean = False
        Dim bExist As Boolean = True
        ' bExist starts True, but on a database error the method returns before it is used.
        If m_PartNumber.CheckPartNumber(tb_PartNumber.Text, bExist) = ERROR_CODE.SUCCESS Then
            If bExist = True Then
                tb_PartNumber.BackColor = Color.Red
                ' The overwrite checkbox suppresses this confirmation for manual saves too, not
                ' only during import.
                If AutoImport_AutoOverWrite = False Then
                    If MsgBox("当前料号已经存在: " + tb_PartNumber.Text + vbCrLf + "是否继续覆盖原数据?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then
                        Return
                    End If
                End If
                Exist = True
                tb_PartNumber.BackColor = Color.White
            End If
        Else
            MsgBox("访问数据库失败: 请检查网络连接或联系管理员!")
            Return
        End If

        Dim err As ERROR_CODE
        If PictureBox1.BackgroundImage IsNot Nothing Then
            Dim bytes() As Byte = Nothing
            Dim outimg As Image
            ' The picture is scaled to the picture box bounds before encoding, so the stored image
            ' size follows the control, not the source file.
            outimg = ZoomImage(PictureBox1.BackgroundImage, PictureBox1.Bounds)
            If GetBytesFromImage(outimg, bytes) = False Then
                MsgBox("获取图像失败!")
                Return
            End If

            If Exist = True Then
                err = m_PartNumber.UpdateItem(tb_PartNumber.Text, tb_Name.Text, tb_Descr.Text, combo_Unit.Text, num_Weight.Value, bytes, strSupplierID)
            Else
                err = m_PartNumber.AddItem(tb_PartNumber.Text, tb_Name.Text, tb_Descr.Text, combo_Unit.Text, num_Weight.Value, bytes, strSupplierID)
            End If
        Else
            If Exist = True Then
                err = m_PartNumber.UpdateItem(tb_PartNumber.Text, tb_Name.Text, tb_Descr.Text, combo_Unit.Text, num_Weight.Value, Nothing, strSupplierID)
            Else
                ' With no picture the add call passes no image argument at all, while the update
                ' call passes Nothing.
                err = m_PartNumber.AddItem(tb_PartNumber.Text, tb_Name.Text, tb_Descr.Text, combo_Unit.Text, num_Weight.Value, strSupplierID)
            End If
        End If

        If err = ERROR_CODE.SUCCESS Then
            Dim index As Integer = 0
            Dim min As Integer = 0
            Dim max As Integer = 0
            Dim count As Integer = 0
            ' After a save, the table's count and index range and the new row's index are read
            ' back for the status line; a failure here is reported as a save failure even though
            ' the write succeeded.
            err = m_PartNumber.QueryInformation(count, min, max)
            If err = ERROR_CODE.SUCCESS Then
                err = m_PartNumber.QueryItemIndex(tb_PartNumber.Text, index)
                If err = ERROR_CODE.SUCCESS Then
                    lbl_QueryInfo.Text = "保存序号: " & index & ", 最小序号: " & min & ", 最大序号: " & max & ", 总条数: " & count
                    AddLog("成功添加: " & index & "," & tb_PartNumber.Text & "," & tb_Name.Text & "," & tb_Descr.Text & "," & combo_Unit.Text & "," & num_Weight.Value & "," & strSupplierID)
                Else
                    MsgBox("保存失败： ""读取总条数失败!""")
                End If
            Else
                MsgBox("保存失败： ""读取保存信息失败!""")
            End If
        ElseIf err = ERROR_CODE.NORIGHT Then
            MsgBox("保存失败： ""无访问权限!""")
        Else
            MsgBox("保存失败: 请检查网络连接或联系管理员!")
        End If
    End Sub

    Private Sub bt_Query_Click(sender As Object, e As EventArgs) Handles bt_Query.Click 'Query By Part. Number
        '后台数据库查询语句
        tb_Name.Text = ""
        tb_Descr.Text = ""
        combo_Unit.Text = ""
        num_Weight.Value = 0.0
        combo_Supplier.SelectedIndex = -1
        Me.PictureBox1.BackgroundImage = Nothing

        Dim Name = ""
        Dim Desc = ""
        Dim Unit = ""
        Dim Weight As Double = 0.0
        Dim Picture(0) As Byte
        Dim BelongToSupplierID = ""
        If m_PartNumber.QueryItem(tb_PartNumber.Text, Name, Desc, Unit, Weight, Picture, BelongToSupplierID) = ERROR_CODE.SUCCESS Then
            tb_Name.Text = Name
            tb_Descr.Text = Desc
            combo_Unit.Text = Unit
            num_Weight.Value = Weight
            ' FindString matches the "ID:" prefix; if no item matches it returns -1, which clears
            ' the selection.
            combo_Supplier.SelectedIndex = combo_Supplier.FindString(BelongToSupplierID & ":")
            Me.PictureBox1.BackgroundImage = GetImageFromBytes(Picture)
        End If
    End Sub
    Private Sub bt_New_Click(sender As Object, e As EventArgs) Handles bt_New.Click
        tb_PartNumber.Text = ""
        tb_Name.Text = ""
        tb_Descr.Text = ""
        combo_Unit.Text = "pcs"
        num_Weight.Value = 0.0
        combo_Supplier.SelectedIndex = -1
        Me.PictureBox1.BackgroundImage = Nothing
    End Sub

    Private Sub form_PartNumber_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Minimized positions are skipped so a restored form does not reopen at minimized
        ' coordinates.
        If m_InitOver = True AndAlso Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.FORM_PARTNUMBER_X = Me.Left
            My.Settings.FORM_PARTNUMBER_Y = Me.Top
            My.Settings.Save()
        End If
    End Sub

    Private Sub chk_EnableCam_CheckedChanged(sender As Object, e As EventArgs) Handles chk_EnableCam.CheckedChanged
        ' Ignores changes raised while the form is still loading.
        If m_InitOver = False Then
            Return
        End If

        Try
            If chk_EnableCam.Checked = True Then
                Dim rect As Rectangle = picBox_Preview.ClientRectangle
                ' The capture size follows the preview box's client area; the VIDEOWIDTH and
                ' VIDEOHEIGHT constants are not passed.
                cam = New CamSnapShot.Capture(VIDEODEVICE, rect.Width, rect.Height, VIDEOBITSPERPIXEL, picBox_Preview)
            Else
                If cam IsNot Nothing Then
                    cam.Dispose()
                End If
                cam = Nothing
            End If
        Catch ex As Exception
            ' Unchecking raises CheckedChanged again, which runs the dispose branch above.
            chk_EnableCam.Checked = False
            MsgBox("打开摄像头失败: " & ex.Message)
        End Try
    End Sub

    Private Sub bt_CaptureImage_Click(sender As Object, e As EventArgs) Handles bt_CaptureImage.Click
        Try
            ' Any failure, including no open camera, is swallowed and leaves the current picture
            ' unchanged.
            PictureBox1.BackgroundImage = cam.SnapShot()
        Catch ex As Exception

        End Try
    End Sub

#Region "批量导入"
    '导入表格
    Private AutoImport_CurrentRow As Integer = 0
    ''' <summary>
    ''' When True, bt_Save_Click overwrites existing parts without asking; kept in step with
    ''' cb_AutoOverWrite.
    ''' </summary>
    Private AutoImport_AutoOverWrite As Boolean = False

    Private Sub btn_SaveFile_Click(sender As Object, e As EventArgs) Handles btn_SaveFile.Click
        grid_ImportPartNoList.ExportToExcel("d:\import.xls", False, False)
    End Sub
    '窗口左键单击
    Private Sub grid_ImportPartNoList_Click(Sender As Object, ByVal e As System.EventArgs) Handles grid_ImportPartNoList.Click
        ' MouseRow is the row under the pointer at the click; the header row 0 is not excluded.
        AutoImport_CurrentRow = grid_ImportPartNoList.MouseRow
        tb_SelectedRow.Text = AutoImport_CurrentRow
        GetItemFromGrid(AutoImport_CurrentRow)
    End Sub
    ''' <summary>
    ''' Reads the row from AutoImport_CurrentRow, not TargetRow, so callers set that field first.
    ''' Columns are 1 part number, 2 name, 3 description, 5 weight; the unit column 4 is ignored and
    ''' the unit is always "Pcs".
    ''' </summary>
    Private Sub GetItemFromGrid(TargetRow As Integer)
        tb_PartNumber.Text = grid_ImportPartNoList.Cell(AutoImport_CurrentRow, 1).Text
        tb_Name.Text = grid_ImportPartNoList.Cell(AutoImport_CurrentRow, 2).Text
        tb_Descr.Text = grid_ImportPartNoList.Cell(AutoImport_CurrentRow, 3).Text
        combo_Unit.Text = "Pcs"
        ' Val returns 0 for text that is not a number, for example "abc".
        num_Weight.Value = Val(grid_ImportPartNoList.Cell(AutoImport_CurrentRow, 5).Text)
    End Sub
    '窗口启动
    Private Sub grid_ImportPartNoList_Load(sender As Object, e As EventArgs) Handles grid_ImportPartNoList.Load

    End Sub
    '窗口鼠标移动
    Private Sub grid_ImportPartNoList_MouseMove(Sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles grid_ImportPartNoList.MouseMove
        tb_CurrentLocation.Text = grid_ImportPartNoList.MouseRow & " , " & grid_ImportPartNoList.MouseCol
    End Sub
    '自动导入
    Private Sub btn_ImportAll_Click(sender As Object, e As EventArgs) Handles btn_ImportAll.Click
        Dim sPartNo As String = ""
        If cb_AutoOverWrite.Checked = True Then
            AutoImport_AutoOverWrite = True
        Else
            AutoImport_AutoOverWrite = False
        End If

        ' Row 0 is the header. Rows with an empty column 0 are skipped, but the first filled row
        ' with an empty part number ends the whole import.
        For i As Integer = 1 To grid_ImportPartNoList.Rows - 1
            If String.IsNullOrEmpty(grid_ImportPartNoList.Cell(i, 0).Text) Then
                Continue For
            Else
                ' Resets the form first so no field or picture is carried over from the previous
                ' row.
                bt_New.PerformClick()
                AutoImport_CurrentRow = i
                sPartNo = grid_ImportPartNoList.Cell(i, 1).Text
                If sPartNo <> "" Then
                    grid_ImportPartNoList.Cell(i, 1).SetFocus()
                    GetItemFromGrid(i)
                    ' Weights below 0.01 are raised in the grid, for example "0" or "abc" becomes
                    ' "0.01", before the value is reloaded into the form.
                    If Val(grid_ImportPartNoList.Cell(i, 5).Text) < 0.01 Then
                        grid_ImportPartNoList.Cell(i, 5).Text = "0.01"
                    End If
                    num_Weight.Value = Val(grid_ImportPartNoList.Cell(AutoImport_CurrentRow, 5).Text)

                    grid_ImportPartNoList.Cell(i, 7).Text = i
                    ' Import rows always use the supplier whose item starts with "01:"; if none
                    ' exists the selection is cleared and the part is saved with no supplier.
                    combo_Supplier.SelectedIndex = combo_Supplier.FindString("01:")
                    ' Runs the full save path, including validation and the overwrite prompt; the
                    ' label check below works because that path clears it and sets it only on
                    ' success.
                    bt_Save.PerformClick()
                    If lbl_QueryInfo.Text.Length > 0 Then grid_ImportPartNoList.Cell(i, 8).Text = "OK"
                Else
                    Exit For
                End If
            End If
        Next
    End Sub
    '复选框选择是否自动覆盖
    Private Sub cb_AutoOverWrite_CheckedChanged(sender As Object, e As EventArgs) Handles cb_AutoOverWrite.CheckedChanged
        If cb_AutoOverWrite.Checked = True Then
            AutoImport_AutoOverWrite = True
        Else
            AutoImport_AutoOverWrite = False
        End If
    End Sub
    '导入表格中的提示信息
    Private Sub btnTips_Click(sender As Object, e As EventArgs) Handles btnTips.Click
        Dim sMsg As String
        sMsg = "提示：" & vbCrLf & vbCrLf & "（1），从ERP系统导出料号到Excel表格" & vbCrLf & "（2），表格顺序为：1-料号  2-品名 3-规格描述 4-单位 5-单价 " & vbCrLf & "（3），将Excel数据复制黏贴到表格中" & vbCrLf & "（4），点击 自动导入 按钮开始导入" & vbCrLf
        MsgBox(sMsg, vbInformation, "料号导入操作提示")
    End Sub

    Private Sub grid_ImportPartNoList_CellChange(Sender As Object, e As FlexCell.Grid.CellChangeEventArgs) Handles grid_ImportPartNoList.CellChange
        ' Only the top-left header cell is excluded.
        If (e.Row = 0) AndAlso (e.Col = 0) Then
            Return
        End If
        ' Editing any cell numbers its row in column 0, which the import loops use to tell filled
        ' rows from empty ones.
        If String.IsNullOrEmpty(grid_ImportPartNoList.Cell(e.Row, 0).Text) Then
            grid_ImportPartNoList.Cell(e.Row, 0).Text = e.Row.ToString
        End If
    End Sub

    Public AddDataToSqlDic As Dictionary(Of String, (String, Object()))
    Private Sub btn_BatchImport_Click(sender As Object, e As EventArgs) Handles btn_BatchImport.Click
        ' Every batch-imported row is assigned supplier "01", and the field keeps that value for
        ' later saves.
        strSupplierID = "01"
        AddDataToSqlDic.Clear()
        Dim cmdContent As String = " START TRANSACTION;" & vbLf
        Dim lstVal As New List(Of Integer)
        For i As Integer = 1 To grid_ImportPartNoList.Rows - 1
            ' A row is skipped only when both its number column and its part-number column are
            ' empty.
            If String.IsNullOrEmpty(grid_ImportPartNoList.Cell(i, 0).Text) AndAlso String.IsNullOrEmpty(grid_ImportPartNoList.Cell(i, 1).Text) Then
                Continue For
            Else

                ' Unlike the row-by-row import, this path takes the unit from column 4 and applies
                ' no minimum weight.
                cmdContent += m_PartNumber.GetAddItemCmd(grid_ImportPartNoList.Cell(i, 1).Text, grid_ImportPartNoList.Cell(i, 2).Text, grid_ImportPartNoList.Cell(i, 3).Text,
                                                         grid_ImportPartNoList.Cell(i, 4).Text, Val(grid_ImportPartNoList.Cell(i, 5).Text), strSupplierID) & ";" & vbLf
                lstVal.Add(i)
                ' Batches break on the grid row index, not on the number of rows added: rows 1 to
                ' 120 commit at rows 50 and 100 and then at the end. If row 50 is skipped, no
                ' commit happens there.
                If i Mod 50 = 0 Then
                    cmdContent = cmdContent & " COMMIT;"
                    If SQL_Transaction(RIGHTS.READ_WRITE, cmdContent) Then
                        ' lstVal is never cleared, so each commit also re-marks rows from earlier
                        ' batches.
                        For Each val As Integer In lstVal
                            grid_ImportPartNoList.Cell(val, 8).Text = "OK"
                        Next
                    Else
                        ' i - 50 counts the grid rows before this batch, for example 50 when the
                        ' batch ending at row 100 fails, which matches the rows written only if
                        ' none were skipped.
                        MsgBox(String.Format("导入失败:已导入({0}/{1}){2}{3}", i - 50, grid_ImportPartNoList.Rows - 1, vbLf, Transactionmsg))
                        Exit Sub
                    End If
                    Console.WriteLine(cmdContent)
                    cmdContent = " START TRANSACTION;" & vbLf
                End If
            End If
        Next

        ' Runs even when no rows remain since the last commit, sending only START TRANSACTION and
        ' COMMIT.
        cmdContent = cmdContent & " COMMIT;"
        If SQL_Transaction(RIGHTS.READ_WRITE, cmdContent) Then
            For Each val As Integer In lstVal
                grid_ImportPartNoList.Cell(val, 8).Text = "OK"
            Next
        Else
            ' Assumes every earlier full batch committed: with 121 grid rows, 120 data rows minus
            ' 20 gives 100 reported as imported.
            Dim count = (grid_ImportPartNoList.Rows - 1) Mod 50
            MsgBox(String.Format("导入失败:已导入({0}/{1}){2}{3}", grid_ImportPartNoList.Rows - 1 - count, grid_ImportPartNoList.Rows - 1, vbLf, Transactionmsg))
            Exit Sub
        End If
        MsgBox("导入成功")
        Console.WriteLine(cmdContent)
    End Sub
#End Region

End Class
