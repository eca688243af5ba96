Namespace GALVANO
Partial Class CADForm1
    Inherits PLCForm

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CADForm1))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.线段 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.White = New Global.GALVANO.MyCheckBox()
        Me.Magenta = New Global.GALVANO.MyCheckBox()
        Me.Blue = New Global.GALVANO.MyCheckBox()
        Me.Red = New Global.GALVANO.MyCheckBox()
        Me.Yellow = New Global.GALVANO.MyCheckBox()
        Me.Green = New Global.GALVANO.MyCheckBox()
        Me.Cyan = New Global.GALVANO.MyCheckBox()
        Me.Other = New Global.GALVANO.MyCheckBox()
        Me.ComboBox1 = New Global.GALVANO.MyComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New Global.GALVANO.MyComboBox()
        Me.ComboBox2 = New Global.GALVANO.MyComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Offset_Y = New Global.GALVANO.MyNumericUpDown()
        Me.Offset_X = New Global.GALVANO.MyNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CombDistance = New Global.GALVANO.MyNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageViewer1 = New Vision.ImageViewer()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.打开文件Button = New System.Windows.Forms.ToolStripButton()
        Me.导入指令Button = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.原画 = New System.Windows.Forms.ToolStripButton()
        Me.自适应 = New System.Windows.Forms.ToolStripButton()
        Me.放大 = New System.Windows.Forms.ToolStripButton()
        Me.缩小 = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.Offset_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Offset_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CombDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.StatusStrip1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ImageViewer1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.线段})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        '线段
        '
        resources.ApplyResources(Me.线段, "线段")
        Me.线段.Name = "线段"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.TableLayoutPanel4)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 3)
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label8, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox1, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBox1, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox2, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label12, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Offset_Y, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Offset_X, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label13, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.CombDistance, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 2, 2)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox1, 3)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.White, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Magenta, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Blue, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Red, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Yellow, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Green, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Cyan, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Other, 1, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'White
        '
        resources.ApplyResources(Me.White, "White")
        Me.White.BackColor = System.Drawing.Color.White
        Me.White.EEnabled = True
        Me.White.Manual = True
        Me.White.ManualNum = 0
        Me.White.Name = "White"
        Me.White.TabStop = False
        Me.White.UserNum = Module1._User.操作员
        Me.White.UseVisualStyleBackColor = False
        '
        'Magenta
        '
        resources.ApplyResources(Me.Magenta, "Magenta")
        Me.Magenta.BackColor = System.Drawing.Color.Magenta
        Me.Magenta.EEnabled = True
        Me.Magenta.Manual = True
        Me.Magenta.ManualNum = 0
        Me.Magenta.Name = "Magenta"
        Me.Magenta.TabStop = False
        Me.Magenta.UserNum = Module1._User.操作员
        Me.Magenta.UseVisualStyleBackColor = False
        '
        'Blue
        '
        resources.ApplyResources(Me.Blue, "Blue")
        Me.Blue.BackColor = System.Drawing.Color.Blue
        Me.Blue.EEnabled = True
        Me.Blue.ForeColor = System.Drawing.SystemColors.Window
        Me.Blue.Manual = True
        Me.Blue.ManualNum = 0
        Me.Blue.Name = "Blue"
        Me.Blue.TabStop = False
        Me.Blue.UserNum = Module1._User.操作员
        Me.Blue.UseVisualStyleBackColor = False
        '
        'Red
        '
        resources.ApplyResources(Me.Red, "Red")
        Me.Red.BackColor = System.Drawing.Color.Red
        Me.Red.EEnabled = True
        Me.Red.Manual = True
        Me.Red.ManualNum = 0
        Me.Red.Name = "Red"
        Me.Red.TabStop = False
        Me.Red.UserNum = Module1._User.操作员
        Me.Red.UseVisualStyleBackColor = False
        '
        'Yellow
        '
        resources.ApplyResources(Me.Yellow, "Yellow")
        Me.Yellow.BackColor = System.Drawing.Color.Yellow
        Me.Yellow.EEnabled = True
        Me.Yellow.Manual = True
        Me.Yellow.ManualNum = 0
        Me.Yellow.Name = "Yellow"
        Me.Yellow.TabStop = False
        Me.Yellow.UserNum = Module1._User.操作员
        Me.Yellow.UseVisualStyleBackColor = False
        '
        'Green
        '
        resources.ApplyResources(Me.Green, "Green")
        Me.Green.BackColor = System.Drawing.Color.Green
        Me.Green.EEnabled = True
        Me.Green.Manual = True
        Me.Green.ManualNum = 0
        Me.Green.Name = "Green"
        Me.Green.TabStop = False
        Me.Green.UserNum = Module1._User.操作员
        Me.Green.UseVisualStyleBackColor = False
        '
        'Cyan
        '
        resources.ApplyResources(Me.Cyan, "Cyan")
        Me.Cyan.BackColor = System.Drawing.Color.Cyan
        Me.Cyan.EEnabled = True
        Me.Cyan.Manual = True
        Me.Cyan.ManualNum = 0
        Me.Cyan.Name = "Cyan"
        Me.Cyan.TabStop = False
        Me.Cyan.UserNum = Module1._User.操作员
        Me.Cyan.UseVisualStyleBackColor = False
        '
        'Other
        '
        resources.ApplyResources(Me.Other, "Other")
        Me.Other.BackColor = System.Drawing.Color.Gray
        Me.Other.EEnabled = True
        Me.Other.Manual = True
        Me.Other.ManualNum = 0
        Me.Other.Name = "Other"
        Me.Other.TabStop = False
        Me.Other.UserNum = Module1._User.操作员
        Me.Other.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.EEnabled = True
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Manual = True
        Me.ComboBox1.ManualNum = 0
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabStop = False
        Me.ComboBox1.UserNum = Module1._User.操作员
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox2, 3)
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.Label11, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBox3, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBox2, 1, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'ComboBox3
        '
        resources.ApplyResources(Me.ComboBox3, "ComboBox3")
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.EEnabled = True
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {resources.GetString("ComboBox3.Items"), resources.GetString("ComboBox3.Items1")})
        Me.ComboBox3.Manual = True
        Me.ComboBox3.ManualNum = 0
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.TabStop = False
        Me.ComboBox3.UserNum = Module1._User.操作员
        '
        'ComboBox2
        '
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.EEnabled = True
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Manual = True
        Me.ComboBox2.ManualNum = 0
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.TabStop = False
        Me.ComboBox2.UserNum = Module1._User.操作员
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Offset_Y
        '
        resources.ApplyResources(Me.Offset_Y, "Offset_Y")
        Me.Offset_Y.BackColor = System.Drawing.Color.DarkBlue
        Me.Offset_Y.ClickEdit = True
        Me.Offset_Y.DecimalPlaces = 2
        Me.Offset_Y.EEnabled = True
        Me.Offset_Y.ForeColor = System.Drawing.Color.Yellow
        Me.Offset_Y.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Offset_Y.Manual = True
        Me.Offset_Y.ManualNum = 0
        Me.Offset_Y.MaxDifferent = 0R
        Me.Offset_Y.Maximum = New Decimal(New Integer() {2000000000, 0, 0, 0})
        Me.Offset_Y.Minimum = New Decimal(New Integer() {2000000000, 0, 0, -2147483648})
        Me.Offset_Y.Name = "Offset_Y"
        Me.Offset_Y.TabStop = False
        Me.Offset_Y.UserNum = Module1._User.操作员
        '
        'Offset_X
        '
        resources.ApplyResources(Me.Offset_X, "Offset_X")
        Me.Offset_X.BackColor = System.Drawing.Color.DarkBlue
        Me.Offset_X.ClickEdit = True
        Me.Offset_X.DecimalPlaces = 2
        Me.Offset_X.EEnabled = True
        Me.Offset_X.ForeColor = System.Drawing.Color.Yellow
        Me.Offset_X.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Offset_X.Manual = True
        Me.Offset_X.ManualNum = 0
        Me.Offset_X.MaxDifferent = 0R
        Me.Offset_X.Maximum = New Decimal(New Integer() {2000000000, 0, 0, 0})
        Me.Offset_X.Minimum = New Decimal(New Integer() {2000000000, 0, 0, -2147483648})
        Me.Offset_X.Name = "Offset_X"
        Me.Offset_X.TabStop = False
        Me.Offset_X.UserNum = Module1._User.操作员
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'CombDistance
        '
        resources.ApplyResources(Me.CombDistance, "CombDistance")
        Me.CombDistance.BackColor = System.Drawing.Color.DarkBlue
        Me.CombDistance.ClickEdit = True
        Me.CombDistance.DecimalPlaces = 2
        Me.CombDistance.EEnabled = True
        Me.CombDistance.ForeColor = System.Drawing.Color.Yellow
        Me.CombDistance.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CombDistance.Manual = True
        Me.CombDistance.ManualNum = 0
        Me.CombDistance.MaxDifferent = 0R
        Me.CombDistance.Name = "CombDistance"
        Me.CombDistance.TabStop = False
        Me.CombDistance.UserNum = Module1._User.操作员
        Me.CombDistance.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ImageViewer1
        '
        resources.ApplyResources(Me.ImageViewer1, "ImageViewer1")
        Me.ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pan
        Me.ImageViewer1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ImageViewer1.LimitMinZoom = False
        Me.ImageViewer1.Name = "ImageViewer1"
        Me.ImageViewer1.OverlayAutoDel = False
        Me.ImageViewer1.ShowImageInfo = False
        Me.ImageViewer1.Zoom = 1.0R
        Me.ImageViewer1.ZoomToFit = True
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.打开文件Button, Me.导入指令Button, Me.ToolStripSeparator1, Me.原画, Me.自适应, Me.放大, Me.缩小})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        '打开文件Button
        '
        resources.ApplyResources(Me.打开文件Button, "打开文件Button")
        Me.打开文件Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.打开文件Button.Image = Global.My.Resources.Resources.AddTableHS
        Me.打开文件Button.Name = "打开文件Button"
        '
        '导入指令Button
        '
        resources.ApplyResources(Me.导入指令Button, "导入指令Button")
        Me.导入指令Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.导入指令Button.Image = Global.My.Resources.Resources.RadialChart
        Me.导入指令Button.Name = "导入指令Button"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        '原画
        '
        resources.ApplyResources(Me.原画, "原画")
        Me.原画.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.原画.Image = Global.My.Resources.Resources.原图
        Me.原画.Name = "原画"
        '
        '自适应
        '
        resources.ApplyResources(Me.自适应, "自适应")
        Me.自适应.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.自适应.Image = Global.My.Resources.Resources.自适应
        Me.自适应.Name = "自适应"
        '
        '放大
        '
        resources.ApplyResources(Me.放大, "放大")
        Me.放大.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.放大.Image = Global.My.Resources.Resources.ZoomInHS
        Me.放大.Name = "放大"
        '
        '缩小
        '
        resources.ApplyResources(Me.缩小, "缩小")
        Me.缩小.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.缩小.Image = Global.My.Resources.Resources.ZoomOutHS
        Me.缩小.Name = "缩小"
        '
        'CADForm1
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "CADForm1"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.Offset_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Offset_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CombDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents 线段 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents 导入指令Button As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents 打开文件Button As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Other As Global.GALVANO.MyCheckBox
    Friend WithEvents White As Global.GALVANO.MyCheckBox
    Friend WithEvents Magenta As Global.GALVANO.MyCheckBox
    Friend WithEvents Blue As Global.GALVANO.MyCheckBox
    Friend WithEvents Red As Global.GALVANO.MyCheckBox
    Friend WithEvents Yellow As Global.GALVANO.MyCheckBox
    Friend WithEvents Green As Global.GALVANO.MyCheckBox
    Friend WithEvents Cyan As Global.GALVANO.MyCheckBox
    Friend WithEvents ComboBox1 As Global.GALVANO.MyComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As Global.GALVANO.MyComboBox
    Friend WithEvents ComboBox2 As Global.GALVANO.MyComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Offset_Y As Global.GALVANO.MyNumericUpDown
    Friend WithEvents Offset_X As Global.GALVANO.MyNumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CombDistance As Global.GALVANO.MyNumericUpDown
    Friend WithEvents ImageViewer1 As Vision.ImageViewer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents 原画 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 自适应 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 放大 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 缩小 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
End Namespace
