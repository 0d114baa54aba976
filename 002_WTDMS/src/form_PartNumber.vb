''' <summary>
''' 物料管理
''' </summary>
Public Class form_PartNumber
    ''' <summary>
    ''' Set to True only at the end of form_PartNumber_Load, so LocationChanged events raised while
    ''' the saved position is being applied do not write that position straight back to the
    ''' settings.
    ''' </summary>
    Private m_PartNumber As New CPartNumber
    Private m_Supplier As New CSupplier
    Private m_InitOver As Boolean = False
    ''' <summary>
    ''' Supplier ID that CheckInputValid extracted from combo_Supplier and confirmed to exist, or
    ''' empty when no supplier was entered; bt_Save_Click passes it to AddItem or UpdateItem.
    ''' </summary>
    Private strSupplierID As String = ""

    ''' <summary>
    ''' Checks every field, not just the first bad one, so all invalid fields are painted red
    ''' together; returns False if any check fails, and also refreshes strSupplierID as a side
    ''' effect.
    ''' </summary>
    Private Function CheckInputValid() As Boolean
        Dim bInputValid As Boolean = True

        '料号
        If tb_PartNumber.Text.Length <= 0 Then
            bInputValid = False
        End If

        ' The part number must be 1 to 16 characters long; both bounds feed the same flag before
        ' the colour is set.
        If tb_PartNumber.Text.Length > 16 Then
            bInputValid = False
        End If

        If bInputValid Then
            tb_PartNumber.BackColor = Color.White
        Else
            tb_PartNumber.BackColor = Color.Red
        End If

        '物料名称
        If tb_Name.Text.Length <= 0 Then
            tb_Name.BackColor = Color.Red
            bInputValid = False
        Else
            tb_Name.BackColor = Color.White
        End If

        '供应商ID
        Dim str_supplierID As String = ""
        ' Combo items have the form "ID:Name", so the text before the first colon is taken as the
        ' ID; for "S01:Acme" the ID becomes "S01". Text typed without a colon is used whole.
        If combo_Supplier.Text.Length > 0 Then
            Dim vSplit() As String = Split(combo_Supplier.Text, ":")
            If vSplit.Length >= 1 Then str_supplierID = vSplit(0)
        End If
        Dim bExist As Boolean = False
        If (str_supplierID.Length > 0) Then
            ' The check has three outcomes: the lookup call failed, the ID is unknown, or the ID
            ' exists. Only the last one updates strSupplierID.
            If (m_Supplier.CheckSupplierID(str_supplierID, bExist) = ERROR_CODE.SUCCESS) Then
                If Not bExist Then
                    combo_Supplier.BackColor = Color.Red
                    bInputValid = False
                Else
                    strSupplierID = str_supplierID
                    combo_Supplier.BackColor = Color.White
                End If
            Else
                combo_Supplier.BackColor = Color.Red
                bInputValid = False
                MsgBox("查询""供应商ID""失败")
            End If
        Else
            ' An empty supplier box is allowed and clears any ID remembered from an earlier check.
            strSupplierID = ""
            combo_Supplier.BackColor = Color.White
        End If
        '规格描述
        If tb_Descr.Text.Length <= 0 Then
            tb_Descr.BackColor = Color.Red
            bInputValid = False
        Else
            tb_Descr.BackColor = Color.White
        End If

        Return bInputValid
    End Function

    ''' <summary>
    ''' Rebuilds the supplier list from column 0 (ID) and column 1 (name) of each row, in the
    ''' "ID:Name" format that CheckInputValid splits and bt_Query_Click searches for; clearing first
    ''' keeps a repeated call from adding duplicate items.
    ''' </summary>
    Private Function GetSupplierList() As Boolean
        combo_Supplier.Items.Clear()

        Dim dtData As New DataTable
        Dim strItem As String = ""

        If m_Supplier.QueryAll_IDAndName(dtData) = ERROR_CODE.SUCCESS Then
            '添加选项
            For i As Integer = 0 To dtData.Rows.Count - 1
                strItem = dtData.Rows(i).Item(0) & ":" & dtData.Rows(i).Item(1)
                combo_Supplier.Items.Add(strItem)
            Next
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub form_PartNumber_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The rights value is a bit mask: a missing READ bit disables querying and a missing WRITE
        ' bit disables saving, while the rest of the form stays usable.
        If (Current_Rights(COL_RIGHTS.料号管理) And RIGHTS.READ) = 0 Then
            bt_Query.Enabled = False
        End If
        If (Current_Rights(COL_RIGHTS.料号管理) And RIGHTS.WRITE) = 0 Then
            bt_Save.Enabled = False
        End If

        ' The result is ignored, so a failed supplier query just leaves the list empty.
        GetSupplierList()

        Me.Left = My.Settings.FORM_PARTNUMBER_X
        Me.Top = My.Settings.FORM_PARTNUMBER_Y
        m_InitOver = True
    End Sub

    Private Sub bt_Browse_Click(sender As System.Object, e As System.EventArgs) Handles bt_Browse.Click
        Using fd As New OpenFileDialog

            ' Cancelling, or a file that is no picture, keeps the previous path and picture.
            If fd.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' The old picture is disposed only after the new file has loaded, so a failed load
            ' leaves the current picture displayed and still usable.
            Dim oldImage As Image = PictureBox1.BackgroundImage
            Try
                PictureBox1.BackgroundImage = Image.FromFile(fd.FileName)
            Catch ex As Exception
                MsgBox("获取图像失败!")
                Exit Sub
            End Try
            tb_PicPath.Text = fd.FileName
            If oldImage IsNot Nothing Then oldImage.Dispose()
        End Using
    End Sub

    Private Sub AddLog(text As String)
        ' Each entry is stamped with the current time, and selecting the new entry keeps the
        ' newest line in view.
        Dim idx As Integer = lstb_Log.Items.Add(Now.ToString & ":" & text)
        lstb_Log.SelectedIndex = idx
    End Sub

    Private Sub bt_Save_Click(sender As System.Object, e As System.EventArgs) Handles bt_Save.Click
        lbl_QueryInfo.Text = ""
        ' Saving stops before any database call when validation fails, which also guarantees that
        ' strSupplierID reflects the current combo text.
        If Not CheckInputValid() Then
            MsgBox("输入属性存在错误！请见红色背景提示")
            Exit Sub
        End If

        Dim retError As ERROR_CODE
        Dim bUpdate As Boolean = False '更新标志
        ' Starts as True, but it is only read when CheckPartNumber succeeds, so the initial value
        ' does not decide anything.
        Dim bExist As Boolean = True '是否已经存在
        Dim buffer() As Byte

        '先查询是否已经存在
        If m_PartNumber.CheckPartNumber(tb_PartNumber.Text, bExist) = ERROR_CODE.SUCCESS Then
            If bExist Then
                tb_PartNumber.BackColor = Color.Red
                ' DefaultButton2 makes Cancel the default, so pressing Enter does not overwrite an
                ' existing part.
                If MsgBox("当前料号已经存在: " & tb_PartNumber.Text & vbCrLf & "是否继续覆盖原数据?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then
                    Exit Sub
                Else
                    bUpdate = True
                    tb_PartNumber.BackColor = Color.White
                End If
            End If
        Else
            MsgBox("访问数据库失败: 请检查网络连接或联系管理员!")
            Exit Sub
        End If

        '新增或更新
        If IO.File.Exists(tb_PicPath.Text) Then
            Dim curImage As Image
            curImage = ZoomImage(PictureBox1.BackgroundImage, PictureBox1.Bounds)

            If Not GetBytesFromImage(curImage, buffer) Then
                MsgBox("获取图像失败!")
                Exit Sub
            End If
            If bUpdate Then
                retError = m_PartNumber.UpdateItem(tb_PartNumber.Text, _
                                                   tb_Name.Text, _
                                                   tb_Descr.Text, _
                                                   combo_Unit.Text, _
                                                   num_Weight.Value, _
                                                   buffer, _
                                                   strSupplierID)
            Else
                retError = m_PartNumber.AddItem(tb_PartNumber.Text, _
                                                tb_Name.Text, _
                                                tb_Descr.Text, _
                                                combo_Unit.Text, _
                                            num_Weight.Value, _
                                            buffer, _
                                            strSupplierID)
            End If
        Else
            ' Without a picture file, an update passes Nothing for the picture, while a new item
            ' uses the AddItem overload that takes no picture argument.
            If bUpdate Then
                retError = m_PartNumber.UpdateItem(tb_PartNumber.Text, _
                                    tb_Name.Text, _
                                    tb_Descr.Text, _
                                    combo_Unit.Text, _
                                    num_Weight.Value, _
                                    Nothing, _
                                    strSupplierID)
            Else
                retError = m_PartNumber.AddItem(tb_PartNumber.Text, _
                                                tb_Name.Text, _
                                                tb_Descr.Text, _
                                                combo_Unit.Text, _
                                            num_Weight.Value, _
                                            strSupplierID)
            End If
        End If

        If retError = ERROR_CODE.SUCCESS Then

            Dim index As Integer = 0
            Dim minindex As Integer = 0
            Dim maxindex As Integer = 0
            Dim total As Integer = 0

            ' After a successful save, the table totals and the saved part's own index are read
            ' back so the label can show where the record sits.
            retError = m_PartNumber.QueryInformation(total, minindex, maxindex)

            If retError = ERROR_CODE.SUCCESS Then

                retError = m_PartNumber.QueryItemIndex(tb_PartNumber.Text, index)

                If retError = ERROR_CODE.SUCCESS Then
                    lbl_QueryInfo.Text = "保存序号: " & index & ", 最小序号: " & minindex & ", 最大序号: " & maxindex & ", 总条数: " & total
                    AddLog("成功添加: " & index & "," & tb_PartNumber.Text & _
                                            "," & tb_Name.Text & _
                                            "," & tb_Descr.Text & _
                                            "," & combo_Unit.Text & _
                                            "," & num_Weight.Value & _
                                            "," & strSupplierID)
                Else
                    MsgBox("保存失败： ""读取总条数失败!""")
                End If

            Else
                MsgBox("保存失败： ""读取保存信息失败!""")
            End If

        ElseIf retError = ERROR_CODE.NORIGHT Then
            MsgBox("保存失败： ""无访问权限!""")
        Else
            MsgBox("保存失败: 请检查网络连接或联系管理员!")
        End If

    End Sub

    Private Sub bt_Query_Click(sender As System.Object, e As System.EventArgs) Handles bt_Query.Click
        '清空界面
        tb_Name.Text = ""
        tb_Descr.Text = ""
        combo_Unit.Text = ""
        num_Weight.Value = 0
        combo_Supplier.Text = ""
        tb_PicPath.Text = ""
        If PictureBox1.BackgroundImage IsNot Nothing Then PictureBox1.BackgroundImage.Dispose()
        PictureBox1.BackgroundImage = Nothing

        Dim str_PartName As String = "" '物料名称
        Dim str_Descr As String = "" '规格描述
        Dim str_Unit As String = "" '单位
        Dim dbl_Weight As Double = 0 '单重(kg)
        Dim pic_Info() As Byte = New Byte(0) {} '图片信息
        Dim str_SupplierID As String = ""

        If m_PartNumber.QueryItem(tb_PartNumber.Text, _
                                  str_PartName, _
                                  str_Descr, _
                                  str_Unit, _
                                  dbl_Weight, _
                                  pic_Info, _
                                  str_SupplierID) = ERROR_CODE.SUCCESS Then
            '更新到界面上
            tb_Name.Text = str_PartName
            tb_Descr.Text = str_Descr
            combo_Unit.Text = str_Unit
            ' Setting Value outside Minimum..Maximum throws, so the stored weight is clamped
            ' first.
            num_Weight.Value = Math.Min(Math.Max(CDec(dbl_Weight), num_Weight.Minimum), num_Weight.Maximum)
            ' Searching for the ID plus ":" makes "1" match "1:..." but not "12:..."; FindString
            ' returns -1 when nothing matches, and that clears the selection.
            combo_Supplier.SelectedIndex = combo_Supplier.FindString(str_SupplierID & ":")
            ' The previous picture was already disposed above, so only the newly decoded image is
            ' attached here.
            PictureBox1.BackgroundImage = GetImageFromBytes(pic_Info)
        End If
    End Sub

    Private Sub bt_New_Click(sender As System.Object, e As System.EventArgs) Handles bt_New.Click
        '清空界面
        tb_PartNumber.Text = ""
        tb_Name.Text = ""
        tb_Descr.Text = ""
        ' A new part starts with "pcs" as its unit while every other field is blanked.
        combo_Unit.Text = "pcs"
        num_Weight.Value = 0
        combo_Supplier.Text = ""
        tb_PicPath.Text = ""
        ' The image is disposed before the reference is dropped, which releases its resources at
        ' once instead of leaving that to the garbage collector.
        If PictureBox1.BackgroundImage IsNot Nothing Then PictureBox1.BackgroundImage.Dispose()
        PictureBox1.BackgroundImage = Nothing
    End Sub

    Private Sub form_PartNumber_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        ' A minimized window reports a position that is not where it will be restored, so
        ' positions are saved only after loading finishes and only while the window is not
        ' minimized.
        If m_InitOver AndAlso Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.FORM_PARTNUMBER_X = Me.Left
            My.Settings.FORM_PARTNUMBER_Y = Me.Top
            ' Settings are saved on every move, so the last position survives even if the
            ' application does not close normally.
            My.Settings.Save()
        End If
    End Sub
End Class
