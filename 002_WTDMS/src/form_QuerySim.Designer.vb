<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_QuerySim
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_QuerySim))
        Me.Grid1 = New FlexCell.Grid()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.bt_QueryQuick = New System.Windows.Forms.Button()
        Me.tb_Desc = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tb_Name = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tb_PartNumber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.bt_Query = New System.Windows.Forms.Button()
        Me.tb_Value = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.combo_Section = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.combo_Operate = New System.Windows.Forms.ComboBox()
        Me.lbl_Information = New System.Windows.Forms.Label()
        Me.lbl_Select = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid1
        '
        Me.Grid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid1.Location = New System.Drawing.Point(-1, 184)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(354, 281)
        Me.Grid1.TabIndex = 1
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(-1, 1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(352, 147)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.bt_QueryQuick)
        Me.TabPage1.Controls.Add(Me.tb_Desc)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.tb_Name)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.tb_PartNumber)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(344, 122)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "快速查询"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'bt_QueryQuick
        '
        Me.bt_QueryQuick.Location = New System.Drawing.Point(300, 19)
        Me.bt_QueryQuick.Name = "bt_QueryQuick"
        Me.bt_QueryQuick.Size = New System.Drawing.Size(38, 90)
        Me.bt_QueryQuick.TabIndex = 3
        Me.bt_QueryQuick.Text = "查询"
        Me.bt_QueryQuick.UseVisualStyleBackColor = True
        '
        'tb_Desc
        '
        Me.tb_Desc.Location = New System.Drawing.Point(73, 88)
        Me.tb_Desc.Name = "tb_Desc"
        Me.tb_Desc.Size = New System.Drawing.Size(221, 21)
        Me.tb_Desc.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "规格描述"
        '
        'tb_Name
        '
        Me.tb_Name.Location = New System.Drawing.Point(73, 53)
        Me.tb_Name.Name = "tb_Name"
        Me.tb_Name.Size = New System.Drawing.Size(221, 21)
        Me.tb_Name.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "物料名称"
        '
        'tb_PartNumber
        '
        Me.tb_PartNumber.Location = New System.Drawing.Point(73, 19)
        Me.tb_PartNumber.Name = "tb_PartNumber"
        Me.tb_PartNumber.Size = New System.Drawing.Size(221, 21)
        Me.tb_PartNumber.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(36, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "料号"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.bt_Query)
        Me.TabPage2.Controls.Add(Me.tb_Value)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.combo_Section)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.combo_Operate)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(344, 122)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "高级查询"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'bt_Query
        '
        Me.bt_Query.Location = New System.Drawing.Point(282, 12)
        Me.bt_Query.Name = "bt_Query"
        Me.bt_Query.Size = New System.Drawing.Size(53, 101)
        Me.bt_Query.TabIndex = 3
        Me.bt_Query.Text = "查询"
        Me.bt_Query.UseVisualStyleBackColor = True
        '
        'tb_Value
        '
        Me.tb_Value.Location = New System.Drawing.Point(53, 65)
        Me.tb_Value.Multiline = True
        Me.tb_Value.Name = "tb_Value"
        Me.tb_Value.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tb_Value.Size = New System.Drawing.Size(214, 48)
        Me.tb_Value.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "字段"
        '
        'combo_Section
        '
        Me.combo_Section.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combo_Section.FormattingEnabled = True
        Me.combo_Section.Items.AddRange(New Object() {"料号PN", "物料名称", "规格描述"})
        Me.combo_Section.Location = New System.Drawing.Point(53, 12)
        Me.combo_Section.Name = "combo_Section"
        Me.combo_Section.Size = New System.Drawing.Size(214, 20)
        Me.combo_Section.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "值"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "运算"
        '
        'combo_Operate
        '
        Me.combo_Operate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combo_Operate.FormattingEnabled = True
        Me.combo_Operate.Location = New System.Drawing.Point(53, 38)
        Me.combo_Operate.Name = "combo_Operate"
        Me.combo_Operate.Size = New System.Drawing.Size(214, 20)
        Me.combo_Operate.TabIndex = 1
        '
        'lbl_Information
        '
        Me.lbl_Information.AutoSize = True
        Me.lbl_Information.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Information.Location = New System.Drawing.Point(3, 151)
        Me.lbl_Information.Name = "lbl_Information"
        Me.lbl_Information.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Information.TabIndex = 2
        Me.lbl_Information.Text = "32132136"
        '
        'lbl_Select
        '
        Me.lbl_Select.AutoSize = True
        Me.lbl_Select.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Select.Location = New System.Drawing.Point(3, 169)
        Me.lbl_Select.Name = "lbl_Select"
        Me.lbl_Select.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Select.TabIndex = 2
        Me.lbl_Select.Text = "32132136"
        '
        'form_QuerySim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 465)
        Me.Controls.Add(Me.lbl_Select)
        Me.Controls.Add(Me.lbl_Information)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Grid1)
        Me.MinimumSize = New System.Drawing.Size(10, 10)
        Me.Name = "form_QuerySim"
        Me.Text = "料号查询"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents bt_Query As System.Windows.Forms.Button
    Friend WithEvents tb_Value As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents combo_Section As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents combo_Operate As System.Windows.Forms.ComboBox
    Friend WithEvents bt_QueryQuick As System.Windows.Forms.Button
    Friend WithEvents tb_Desc As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tb_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_PartNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Information As System.Windows.Forms.Label
    Friend WithEvents lbl_Select As System.Windows.Forms.Label
End Class
