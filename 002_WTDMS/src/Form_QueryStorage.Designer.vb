<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_QueryStorage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_QueryStorage))
        Me.Grid1 = New FlexCell.Grid
        Me.Label1 = New System.Windows.Forms.Label
        Me.tb_PN = New System.Windows.Forms.TextBox
        Me.bt_Add = New System.Windows.Forms.Button
        Me.bt_Query = New System.Windows.Forms.Button
        Me.bt_Delete = New System.Windows.Forms.Button
        Me.bt_Clear = New System.Windows.Forms.Button
        Me.lbl_Result = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Grid1
        '
        Me.Grid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid1.Location = New System.Drawing.Point(12, 82)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
        Me.Grid1.Size = New System.Drawing.Size(412, 315)
        Me.Grid1.TabIndex = 5
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "料号"
        '
        'tb_PN
        '
        Me.tb_PN.Location = New System.Drawing.Point(60, 10)
        Me.tb_PN.MaxLength = 16
        Me.tb_PN.Name = "tb_PN"
        Me.tb_PN.Size = New System.Drawing.Size(239, 21)
        Me.tb_PN.TabIndex = 0
        '
        'bt_Add
        '
        Me.bt_Add.Location = New System.Drawing.Point(220, 37)
        Me.bt_Add.Name = "bt_Add"
        Me.bt_Add.Size = New System.Drawing.Size(79, 23)
        Me.bt_Add.TabIndex = 1
        Me.bt_Add.Text = "添加"
        Me.bt_Add.UseVisualStyleBackColor = True
        '
        'bt_Query
        '
        Me.bt_Query.Location = New System.Drawing.Point(324, 10)
        Me.bt_Query.Name = "bt_Query"
        Me.bt_Query.Size = New System.Drawing.Size(100, 50)
        Me.bt_Query.TabIndex = 2
        Me.bt_Query.Text = "查询"
        Me.bt_Query.UseVisualStyleBackColor = True
        '
        'bt_Delete
        '
        Me.bt_Delete.Location = New System.Drawing.Point(12, 37)
        Me.bt_Delete.Name = "bt_Delete"
        Me.bt_Delete.Size = New System.Drawing.Size(75, 23)
        Me.bt_Delete.TabIndex = 3
        Me.bt_Delete.Text = "删除"
        Me.bt_Delete.UseVisualStyleBackColor = True
        '
        'bt_Clear
        '
        Me.bt_Clear.Location = New System.Drawing.Point(93, 37)
        Me.bt_Clear.Name = "bt_Clear"
        Me.bt_Clear.Size = New System.Drawing.Size(75, 23)
        Me.bt_Clear.TabIndex = 4
        Me.bt_Clear.Text = "清空"
        Me.bt_Clear.UseVisualStyleBackColor = True
        '
        'lbl_Result
        '
        Me.lbl_Result.AutoSize = True
        Me.lbl_Result.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Result.Location = New System.Drawing.Point(12, 67)
        Me.lbl_Result.Name = "lbl_Result"
        Me.lbl_Result.Size = New System.Drawing.Size(0, 12)
        Me.lbl_Result.TabIndex = 8
        '
        'Form_QueryStorage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 409)
        Me.Controls.Add(Me.lbl_Result)
        Me.Controls.Add(Me.bt_Clear)
        Me.Controls.Add(Me.bt_Delete)
        Me.Controls.Add(Me.bt_Query)
        Me.Controls.Add(Me.bt_Add)
        Me.Controls.Add(Me.tb_PN)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Grid1)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "Form_QueryStorage"
        Me.Text = "物料库存查询"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_PN As System.Windows.Forms.TextBox
    Friend WithEvents bt_Add As System.Windows.Forms.Button
    Friend WithEvents bt_Query As System.Windows.Forms.Button
    Friend WithEvents bt_Delete As System.Windows.Forms.Button
    Friend WithEvents bt_Clear As System.Windows.Forms.Button
    Friend WithEvents lbl_Result As System.Windows.Forms.Label
End Class
