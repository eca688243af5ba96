Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Product
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Product))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyTextBox_6 = New GALVANO.MyTextBox_()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PrescriptionDataGridView = New System.Windows.Forms.DataGridView()
        Me.ProductName1_TextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProductID1_TextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.当前 = New GALVANO.MyButton()
        Me.新建 = New GALVANO.MyButton()
        Me.删除 = New GALVANO.MyButton()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyTextBox_3 = New GALVANO.MyTextBox_()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MyTextBox_2 = New GALVANO.MyTextBox_()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.加载 = New GALVANO.MyButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MyTextBox_1 = New GALVANO.MyTextBox_()
        Me.MyTextBox_4 = New GALVANO.MyTextBox_()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ProductLogDataGridView = New System.Windows.Forms.DataGridView()
        Me.Time_TextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Log_TextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User_TextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.PrescriptionDataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Name__TextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MyTextBox_5 = New GALVANO.MyTextBox_()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PrescriptionDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.ProductLogDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.PrescriptionDataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.MyTextBox_6, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.PrescriptionDataGridView, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyTextBox_1, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyTextBox_4, 2, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'MyTextBox_6
        '
        resources.ApplyResources(Me.MyTextBox_6, "MyTextBox_6")
        Me.MyTextBox_6.EEnabled = True
        Me.MyTextBox_6.Manual = True
        Me.MyTextBox_6.ManualNum = 0
        Me.MyTextBox_6.Name = "MyTextBox_6"
        Me.MyTextBox_6.ReadOnly = True
        Me.MyTextBox_6.TabStop = False
        Me.MyTextBox_6.UserNum = _User.操作员
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'PrescriptionDataGridView
        '
        Me.PrescriptionDataGridView.AllowUserToAddRows = False
        Me.PrescriptionDataGridView.AllowUserToDeleteRows = False
        Me.PrescriptionDataGridView.AllowUserToResizeColumns = False
        Me.PrescriptionDataGridView.AllowUserToResizeRows = False
        Me.PrescriptionDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrescriptionDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ProductName1_TextBoxColumn, Me.ProductID1_TextBoxColumn})
        Me.TableLayoutPanel2.SetColumnSpan(Me.PrescriptionDataGridView, 3)
        resources.ApplyResources(Me.PrescriptionDataGridView, "PrescriptionDataGridView")
        Me.PrescriptionDataGridView.MultiSelect = False
        Me.PrescriptionDataGridView.Name = "PrescriptionDataGridView"
        Me.PrescriptionDataGridView.ReadOnly = True
        Me.PrescriptionDataGridView.RowTemplate.Height = 23
        Me.PrescriptionDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrescriptionDataGridView.TabStop = False
        '
        'ProductName1_TextBoxColumn
        '
        Me.ProductName1_TextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ProductName1_TextBoxColumn.DataPropertyName = "ProductName"
        resources.ApplyResources(Me.ProductName1_TextBoxColumn, "ProductName1_TextBoxColumn")
        Me.ProductName1_TextBoxColumn.Name = "ProductName1_TextBoxColumn"
        Me.ProductName1_TextBoxColumn.ReadOnly = True
        '
        'ProductID1_TextBoxColumn
        '
        Me.ProductID1_TextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.ProductID1_TextBoxColumn, "ProductID1_TextBoxColumn")
        Me.ProductID1_TextBoxColumn.Name = "ProductID1_TextBoxColumn"
        Me.ProductID1_TextBoxColumn.ReadOnly = True
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel3, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.当前, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.新建, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.删除, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.加载, 2, 1)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        '当前
        '
        resources.ApplyResources(Me.当前, "当前")
        Me.当前.Door = False
        Me.当前.DoorNum = 0
        Me.当前.EEnabled = True
        Me.当前.Manual = False
        Me.当前.ManualNum = 0
        Me.当前.Name = "当前"
        Me.当前.TabStop = False
        Me.当前.UserNum = _User.来宾
        Me.当前.UseVisualStyleBackColor = True
        '
        '新建
        '
        resources.ApplyResources(Me.新建, "新建")
        Me.新建.Door = False
        Me.新建.DoorNum = 0
        Me.新建.EEnabled = True
        Me.新建.Manual = True
        Me.新建.ManualNum = 0
        Me.新建.Name = "新建"
        Me.新建.TabStop = False
        Me.新建.UserNum = _User.工程师
        Me.新建.UseVisualStyleBackColor = True
        '
        '删除
        '
        resources.ApplyResources(Me.删除, "删除")
        Me.删除.Door = False
        Me.删除.DoorNum = 0
        Me.删除.EEnabled = False
        Me.删除.Manual = True
        Me.删除.ManualNum = 0
        Me.删除.Name = "删除"
        Me.删除.TabStop = False
        Me.删除.UserNum = _User.工程师
        Me.删除.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TableLayoutPanel4, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.MyTextBox_3, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.MyTextBox_2, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'MyTextBox_3
        '
        resources.ApplyResources(Me.MyTextBox_3, "MyTextBox_3")
        Me.MyTextBox_3.BackColor = System.Drawing.Color.White
        Me.MyTextBox_3.EEnabled = False
        Me.MyTextBox_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyTextBox_3.Manual = False
        Me.MyTextBox_3.ManualNum = 0
        Me.MyTextBox_3.Name = "MyTextBox_3"
        Me.MyTextBox_3.ReadOnly = True
        Me.MyTextBox_3.TabStop = False
        Me.MyTextBox_3.UserNum = _User.管理员
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'MyTextBox_2
        '
        resources.ApplyResources(Me.MyTextBox_2, "MyTextBox_2")
        Me.MyTextBox_2.BackColor = System.Drawing.Color.White
        Me.MyTextBox_2.EEnabled = False
        Me.MyTextBox_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyTextBox_2.Manual = False
        Me.MyTextBox_2.ManualNum = 0
        Me.MyTextBox_2.Name = "MyTextBox_2"
        Me.MyTextBox_2.ReadOnly = True
        Me.MyTextBox_2.TabStop = False
        Me.MyTextBox_2.UserNum = _User.管理员
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        '加载
        '
        resources.ApplyResources(Me.加载, "加载")
        Me.加载.Door = False
        Me.加载.DoorNum = 0
        Me.加载.EEnabled = False
        Me.加载.Manual = True
        Me.加载.ManualNum = 0
        Me.加载.Name = "加载"
        Me.加载.TabStop = False
        Me.加载.UserNum = _User.操作员
        Me.加载.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'MyTextBox_1
        '
        resources.ApplyResources(Me.MyTextBox_1, "MyTextBox_1")
        Me.MyTextBox_1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel2.SetColumnSpan(Me.MyTextBox_1, 2)
        Me.MyTextBox_1.EEnabled = True
        Me.MyTextBox_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyTextBox_1.Manual = True
        Me.MyTextBox_1.ManualNum = 0
        Me.MyTextBox_1.Name = "MyTextBox_1"
        Me.MyTextBox_1.ReadOnly = True
        Me.MyTextBox_1.TabStop = False
        Me.MyTextBox_1.UserNum = _User.工程师
        '
        'MyTextBox_4
        '
        resources.ApplyResources(Me.MyTextBox_4, "MyTextBox_4")
        Me.MyTextBox_4.EEnabled = True
        Me.MyTextBox_4.Manual = True
        Me.MyTextBox_4.ManualNum = 0
        Me.MyTextBox_4.Name = "MyTextBox_4"
        Me.MyTextBox_4.ReadOnly = True
        Me.MyTextBox_4.TabStop = False
        Me.MyTextBox_4.UserNum = _User.操作员
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.ProductLogDataGridView)
        Me.TabPage2.Name = "TabPage2"
        '
        'ProductLogDataGridView
        '
        Me.ProductLogDataGridView.AllowUserToAddRows = False
        Me.ProductLogDataGridView.AllowUserToDeleteRows = False
        Me.ProductLogDataGridView.AllowUserToResizeColumns = False
        Me.ProductLogDataGridView.AllowUserToResizeRows = False
        Me.ProductLogDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ProductLogDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Time_TextBoxColumn, Me.Log_TextBoxColumn, Me.User_TextBoxColumn})
        resources.ApplyResources(Me.ProductLogDataGridView, "ProductLogDataGridView")
        Me.ProductLogDataGridView.Name = "ProductLogDataGridView"
        Me.ProductLogDataGridView.ReadOnly = True
        Me.ProductLogDataGridView.RowTemplate.Height = 23
        '
        'Time_TextBoxColumn
        '
        Me.Time_TextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Format = "F"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.Time_TextBoxColumn.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.Time_TextBoxColumn, "Time_TextBoxColumn")
        Me.Time_TextBoxColumn.Name = "Time_TextBoxColumn"
        Me.Time_TextBoxColumn.ReadOnly = True
        '
        'Log_TextBoxColumn
        '
        Me.Log_TextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Log_TextBoxColumn, "Log_TextBoxColumn")
        Me.Log_TextBoxColumn.Name = "Log_TextBoxColumn"
        Me.Log_TextBoxColumn.ReadOnly = True
        '
        'User_TextBoxColumn
        '
        Me.User_TextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.User_TextBoxColumn, "User_TextBoxColumn")
        Me.User_TextBoxColumn.Name = "User_TextBoxColumn"
        Me.User_TextBoxColumn.ReadOnly = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.TableLayoutPanel5)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.PrescriptionDataGridView1, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.MyTextBox_5, 0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'PrescriptionDataGridView1
        '
        Me.PrescriptionDataGridView1.AllowUserToAddRows = False
        Me.PrescriptionDataGridView1.AllowUserToDeleteRows = False
        Me.PrescriptionDataGridView1.AllowUserToResizeColumns = False
        Me.PrescriptionDataGridView1.AllowUserToResizeRows = False
        Me.PrescriptionDataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrescriptionDataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Name__TextBoxColumn})
        Me.TableLayoutPanel5.SetColumnSpan(Me.PrescriptionDataGridView1, 2)
        resources.ApplyResources(Me.PrescriptionDataGridView1, "PrescriptionDataGridView1")
        Me.PrescriptionDataGridView1.MultiSelect = False
        Me.PrescriptionDataGridView1.Name = "PrescriptionDataGridView1"
        Me.PrescriptionDataGridView1.ReadOnly = True
        Me.PrescriptionDataGridView1.RowTemplate.Height = 23
        Me.PrescriptionDataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrescriptionDataGridView1.TabStop = False
        '
        'Name__TextBoxColumn
        '
        Me.Name__TextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Name__TextBoxColumn, "Name__TextBoxColumn")
        Me.Name__TextBoxColumn.Name = "Name__TextBoxColumn"
        Me.Name__TextBoxColumn.ReadOnly = True
        '
        'MyTextBox_5
        '
        resources.ApplyResources(Me.MyTextBox_5, "MyTextBox_5")
        Me.MyTextBox_5.EEnabled = True
        Me.MyTextBox_5.Manual = False
        Me.MyTextBox_5.ManualNum = 0
        Me.MyTextBox_5.Name = "MyTextBox_5"
        Me.MyTextBox_5.TabStop = False
        Me.MyTextBox_5.UserNum = _User.操作员
        '
        'Timer1
        '
        Me.Timer1.Interval = 3600000
        '
        'Product
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "Product"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.PrescriptionDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.ProductLogDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.PrescriptionDataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrescriptionDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents MyTextBox_1 As GALVANO.MyTextBox_
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents 当前 As GALVANO.MyButton
    Friend WithEvents 加载 As GALVANO.MyButton
    Friend WithEvents 新建 As GALVANO.MyButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents 删除 As GALVANO.MyButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox_3 As GALVANO.MyTextBox_
    Friend WithEvents MyTextBox_2 As GALVANO.MyTextBox_
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox_4 As GALVANO.MyTextBox_
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ProductLogDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrescriptionDataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents MyTextBox_5 As GALVANO.MyTextBox_
    Friend WithEvents Time_TextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Log_TextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User_TextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Name__TextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MyTextBox_6 As GALVANO.MyTextBox_
    Friend WithEvents ProductName1_TextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProductID1_TextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
End Namespace
