<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_PartNumber
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.bt_New = New System.Windows.Forms.Button()
        Me.combo_Supplier = New System.Windows.Forms.ComboBox()
        Me.num_Weight = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.bt_Query = New System.Windows.Forms.Button()
        Me.bt_Save = New System.Windows.Forms.Button()
        Me.combo_Unit = New System.Windows.Forms.ComboBox()
        Me.bt_Browse = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tb_PicPath = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tb_Descr = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tb_Name = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tb_PartNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstb_Log = New System.Windows.Forms.ListBox()
        Me.lbl_QueryInfo = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.num_Weight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.bt_New)
        Me.GroupBox1.Controls.Add(Me.combo_Supplier)
        Me.GroupBox1.Controls.Add(Me.num_Weight)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.bt_Query)
        Me.GroupBox1.Controls.Add(Me.bt_Save)
        Me.GroupBox1.Controls.Add(Me.combo_Unit)
        Me.GroupBox1.Controls.Add(Me.bt_Browse)
        Me.GroupBox1.Controls.Add(Me.tb_PicPath)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tb_Descr)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.tb_Name)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.tb_PartNumber)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(737, 314)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "物料属性"
        '
        'bt_New
        '
        Me.bt_New.Location = New System.Drawing.Point(370, 177)
        Me.bt_New.Name = "bt_New"
        Me.bt_New.Size = New System.Drawing.Size(80, 38)
        Me.bt_New.TabIndex = 9
        Me.bt_New.Text = "新建"
        Me.bt_New.UseVisualStyleBackColor = True
        '
        'combo_Supplier
        '
        Me.combo_Supplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.combo_Supplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.combo_Supplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combo_Supplier.FormattingEnabled = True
        Me.combo_Supplier.Location = New System.Drawing.Point(107, 275)
        Me.combo_Supplier.Name = "combo_Supplier"
        Me.combo_Supplier.Size = New System.Drawing.Size(242, 20)
        Me.combo_Supplier.TabIndex = 5
        '
        'num_Weight
        '
        Me.num_Weight.DecimalPlaces = 3
        Me.num_Weight.Location = New System.Drawing.Point(107, 247)
        Me.num_Weight.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.num_Weight.Name = "num_Weight"
        Me.num_Weight.Size = New System.Drawing.Size(242, 21)
        Me.num_Weight.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(105, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(131, 12)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "提示：带*字段必须填写"
        '
        'bt_Query
        '
        Me.bt_Query.Location = New System.Drawing.Point(370, 42)
        Me.bt_Query.Name = "bt_Query"
        Me.bt_Query.Size = New System.Drawing.Size(80, 26)
        Me.bt_Query.TabIndex = 8
        Me.bt_Query.Text = "查询"
        Me.bt_Query.UseVisualStyleBackColor = True
        '
        'bt_Save
        '
        Me.bt_Save.Location = New System.Drawing.Point(370, 251)
        Me.bt_Save.Name = "bt_Save"
        Me.bt_Save.Size = New System.Drawing.Size(80, 46)
        Me.bt_Save.TabIndex = 10
        Me.bt_Save.Text = "保存"
        Me.bt_Save.UseVisualStyleBackColor = True
        '
        'combo_Unit
        '
        Me.combo_Unit.FormattingEnabled = True
        Me.combo_Unit.Items.AddRange(New Object() {"pcs", "个", "台", "条", "颗", "盒", "包", "箱"})
        Me.combo_Unit.Location = New System.Drawing.Point(107, 221)
        Me.combo_Unit.MaxLength = 20
        Me.combo_Unit.Name = "combo_Unit"
        Me.combo_Unit.Size = New System.Drawing.Size(242, 20)
        Me.combo_Unit.TabIndex = 3
        '
        'bt_Browse
        '
        Me.bt_Browse.Location = New System.Drawing.Point(698, 42)
        Me.bt_Browse.Name = "bt_Browse"
        Me.bt_Browse.Size = New System.Drawing.Size(32, 23)
        Me.bt_Browse.TabIndex = 7
        Me.bt_Browse.Text = "..."
        Me.bt_Browse.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(31, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 200)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'tb_PicPath
        '
        Me.tb_PicPath.BackColor = System.Drawing.Color.White
        Me.tb_PicPath.Location = New System.Drawing.Point(507, 43)
        Me.tb_PicPath.Name = "tb_PicPath"
        Me.tb_PicPath.ReadOnly = True
        Me.tb_PicPath.Size = New System.Drawing.Size(188, 21)
        Me.tb_PicPath.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(472, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "图片"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 278)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "供应商ID"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 251)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "单重(kg)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "单位"
        '
        'tb_Descr
        '
        Me.tb_Descr.Location = New System.Drawing.Point(107, 97)
        Me.tb_Descr.Multiline = True
        Me.tb_Descr.Name = "tb_Descr"
        Me.tb_Descr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tb_Descr.Size = New System.Drawing.Size(242, 118)
        Me.tb_Descr.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "规格描述(*)"
        '
        'tb_Name
        '
        Me.tb_Name.Location = New System.Drawing.Point(107, 70)
        Me.tb_Name.Name = "tb_Name"
        Me.tb_Name.Size = New System.Drawing.Size(242, 21)
        Me.tb_Name.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "物料名称(*)"
        '
        'tb_PartNumber
        '
        Me.tb_PartNumber.Location = New System.Drawing.Point(107, 43)
        Me.tb_PartNumber.MaxLength = 16
        Me.tb_PartNumber.Name = "tb_PartNumber"
        Me.tb_PartNumber.Size = New System.Drawing.Size(242, 21)
        Me.tb_PartNumber.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "料号(*)"
        '
        'lstb_Log
        '
        Me.lstb_Log.FormattingEnabled = True
        Me.lstb_Log.ItemHeight = 12
        Me.lstb_Log.Location = New System.Drawing.Point(13, 356)
        Me.lstb_Log.Name = "lstb_Log"
        Me.lstb_Log.Size = New System.Drawing.Size(737, 148)
        Me.lstb_Log.TabIndex = 1
        '
        'lbl_QueryInfo
        '
        Me.lbl_QueryInfo.AutoSize = True
        Me.lbl_QueryInfo.ForeColor = System.Drawing.Color.Blue
        Me.lbl_QueryInfo.Location = New System.Drawing.Point(17, 338)
        Me.lbl_QueryInfo.Name = "lbl_QueryInfo"
        Me.lbl_QueryInfo.Size = New System.Drawing.Size(0, 12)
        Me.lbl_QueryInfo.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(474, 73)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(257, 235)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "预览"
        '
        'form_PartNumber
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(765, 520)
        Me.Controls.Add(Me.lbl_QueryInfo)
        Me.Controls.Add(Me.lstb_Log)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "form_PartNumber"
        Me.Text = "料号管理"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.num_Weight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tb_PicPath As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tb_Descr As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tb_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tb_PartNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_Browse As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents combo_Unit As System.Windows.Forms.ComboBox
    Friend WithEvents bt_Save As System.Windows.Forms.Button
    Friend WithEvents bt_Query As System.Windows.Forms.Button
    Friend WithEvents lstb_Log As System.Windows.Forms.ListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents num_Weight As System.Windows.Forms.NumericUpDown
    Friend WithEvents combo_Supplier As System.Windows.Forms.ComboBox
    Friend WithEvents bt_New As System.Windows.Forms.Button
    Friend WithEvents lbl_QueryInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
