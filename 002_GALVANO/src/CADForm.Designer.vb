Imports System.ComponentModel
Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CADForm
    Inherits PLCForm

    'Form 重写 Dispose，以清理组件列表。
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
            If Not IsNothing(Bitmap) Then Bitmap.Dispose()
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CADForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.线段 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.显示区域 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.导入指令Button = New GALVANO.MyButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.打开文件Button = New GALVANO.MyButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Origin_X = New GALVANO.MyNumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.other = New GALVANO.MyCheckBox()
        Me.Brown = New GALVANO.MyCheckBox()
        Me.White = New GALVANO.MyCheckBox()
        Me.Magenta = New GALVANO.MyCheckBox()
        Me.Blue = New GALVANO.MyCheckBox()
        Me.Red = New GALVANO.MyCheckBox()
        Me.Yellow = New GALVANO.MyCheckBox()
        Me.Green = New GALVANO.MyCheckBox()
        Me.Cyan = New GALVANO.MyCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New GALVANO.MyComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New GALVANO.MyComboBox()
        Me.ComboBox2 = New GALVANO.MyComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Origin_Y = New GALVANO.MyNumericUpDown()
        Me.ImageScale = New GALVANO.MyNumericUpDown()
        Me.Offset_Y = New GALVANO.MyNumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Offset_X = New GALVANO.MyNumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CombDistance = New GALVANO.MyNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.Origin_X, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.Origin_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Offset_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Offset_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CombDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.StatusStrip1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.StatusStrip1, 2)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.线段, Me.显示区域})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        '线段
        '
        Me.线段.Name = "线段"
        resources.ApplyResources(Me.线段, "线段")
        '
        '显示区域
        '
        Me.显示区域.Margin = New System.Windows.Forms.Padding(30, 3, 0, 2)
        Me.显示区域.Name = "显示区域"
        resources.ApplyResources(Me.显示区域, "显示区域")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel4)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.导入指令Button, 0, 12)
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.打开文件Button, 0, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.Label8, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Origin_X, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox1, 0, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBox1, 1, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox2, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label12, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Origin_Y, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ImageScale, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Offset_Y, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Offset_X, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label13, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.CombDistance, 1, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        '导入指令Button
        '
        resources.ApplyResources(Me.导入指令Button, "导入指令Button")
        Me.TableLayoutPanel4.SetColumnSpan(Me.导入指令Button, 3)
        Me.导入指令Button.Door = True
        Me.导入指令Button.DoorNum = CType(0, Short)
        Me.导入指令Button.EEnabled = True
        Me.导入指令Button.Manual = True
        Me.导入指令Button.ManualNum = CType(0, Short)
        Me.导入指令Button.Name = "导入指令Button"
        Me.导入指令Button.TabStop = False
        Me.导入指令Button.UserNum = Module1._User.操作员
        Me.导入指令Button.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        '打开文件Button
        '
        resources.ApplyResources(Me.打开文件Button, "打开文件Button")
        Me.TableLayoutPanel4.SetColumnSpan(Me.打开文件Button, 3)
        Me.打开文件Button.Door = True
        Me.打开文件Button.DoorNum = CType(0, Short)
        Me.打开文件Button.EEnabled = True
        Me.打开文件Button.Manual = True
        Me.打开文件Button.ManualNum = CType(0, Short)
        Me.打开文件Button.Name = "打开文件Button"
        Me.打开文件Button.TabStop = False
        Me.打开文件Button.UserNum = Module1._User.操作员
        Me.打开文件Button.UseVisualStyleBackColor = True
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Origin_X
        '
        resources.ApplyResources(Me.Origin_X, "Origin_X")
        Me.Origin_X.BackColor = System.Drawing.Color.DarkBlue
        Me.Origin_X.ClickEdit = True
        Me.Origin_X.DecimalPlaces = 2
        Me.Origin_X.EEnabled = True
        Me.Origin_X.ForeColor = System.Drawing.Color.Yellow
        Me.Origin_X.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Origin_X.Manual = True
        Me.Origin_X.ManualNum = CType(0, Short)
        Me.Origin_X.MaxDifferent = 0R
        Me.Origin_X.Maximum = New Decimal(New Integer() {2000000000, 0, 0, 0})
        Me.Origin_X.Minimum = New Decimal(New Integer() {2000000000, 0, 0, -2147483648})
        Me.Origin_X.Name = "Origin_X"
        Me.Origin_X.TabStop = False
        Me.Origin_X.UserNum = Module1._User.操作员
        '
        'GroupBox1
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox1, 3)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.other, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Brown, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.White, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Magenta, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Blue, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Red, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Yellow, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Green, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Cyan, 0, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'other
        '
        resources.ApplyResources(Me.other, "other")
        Me.other.BackColor = System.Drawing.Color.Gray
        Me.other.EEnabled = True
        Me.other.Manual = True
        Me.other.ManualNum = CType(0, Short)
        Me.other.Name = "other"
        Me.other.TabStop = False
        Me.other.UserNum = Module1._User.操作员
        Me.other.UseVisualStyleBackColor = False
        '
        'Brown
        '
        resources.ApplyResources(Me.Brown, "Brown")
        Me.Brown.BackColor = System.Drawing.Color.Brown
        Me.Brown.EEnabled = True
        Me.Brown.ForeColor = System.Drawing.SystemColors.Window
        Me.Brown.Manual = True
        Me.Brown.ManualNum = CType(0, Short)
        Me.Brown.Name = "Brown"
        Me.Brown.TabStop = False
        Me.Brown.UserNum = Module1._User.操作员
        Me.Brown.UseVisualStyleBackColor = False
        '
        'White
        '
        resources.ApplyResources(Me.White, "White")
        Me.White.BackColor = System.Drawing.Color.White
        Me.White.EEnabled = True
        Me.White.Manual = True
        Me.White.ManualNum = CType(0, Short)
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
        Me.Magenta.ManualNum = CType(0, Short)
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
        Me.Blue.ManualNum = CType(0, Short)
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
        Me.Red.ManualNum = CType(0, Short)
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
        Me.Yellow.ManualNum = CType(0, Short)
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
        Me.Green.ManualNum = CType(0, Short)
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
        Me.Cyan.ManualNum = CType(0, Short)
        Me.Cyan.Name = "Cyan"
        Me.Cyan.TabStop = False
        Me.Cyan.UserNum = Module1._User.操作员
        Me.Cyan.UseVisualStyleBackColor = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.EEnabled = True
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Manual = True
        Me.ComboBox1.ManualNum = CType(0, Short)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabStop = False
        Me.ComboBox1.UserNum = Module1._User.操作员
        '
        'GroupBox2
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox2, 3)
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel3)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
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
        Me.ComboBox3.ManualNum = CType(0, Short)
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
        Me.ComboBox2.ManualNum = CType(0, Short)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.TabStop = False
        Me.ComboBox2.UserNum = Module1._User.操作员
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Origin_Y
        '
        resources.ApplyResources(Me.Origin_Y, "Origin_Y")
        Me.Origin_Y.BackColor = System.Drawing.Color.DarkBlue
        Me.Origin_Y.ClickEdit = True
        Me.Origin_Y.DecimalPlaces = 2
        Me.Origin_Y.EEnabled = True
        Me.Origin_Y.ForeColor = System.Drawing.Color.Yellow
        Me.Origin_Y.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Origin_Y.Manual = True
        Me.Origin_Y.ManualNum = CType(0, Short)
        Me.Origin_Y.MaxDifferent = 0R
        Me.Origin_Y.Maximum = New Decimal(New Integer() {2000000000, 0, 0, 0})
        Me.Origin_Y.Minimum = New Decimal(New Integer() {2000000000, 0, 0, -2147483648})
        Me.Origin_Y.Name = "Origin_Y"
        Me.Origin_Y.TabStop = False
        Me.Origin_Y.UserNum = Module1._User.操作员
        '
        'ImageScale
        '
        resources.ApplyResources(Me.ImageScale, "ImageScale")
        Me.ImageScale.BackColor = System.Drawing.Color.DarkBlue
        Me.ImageScale.ClickEdit = True
        Me.ImageScale.DecimalPlaces = 3
        Me.ImageScale.EEnabled = True
        Me.ImageScale.ForeColor = System.Drawing.Color.Yellow
        Me.ImageScale.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.ImageScale.Manual = True
        Me.ImageScale.ManualNum = CType(0, Short)
        Me.ImageScale.MaxDifferent = 0R
        Me.ImageScale.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ImageScale.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ImageScale.Name = "ImageScale"
        Me.ImageScale.TabStop = False
        Me.ImageScale.UserNum = Module1._User.操作员
        Me.ImageScale.Value = New Decimal(New Integer() {1, 0, 0, 0})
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
        Me.Offset_Y.ManualNum = CType(0, Short)
        Me.Offset_Y.MaxDifferent = 0R
        Me.Offset_Y.Maximum = New Decimal(New Integer() {2000000000, 0, 0, 0})
        Me.Offset_Y.Minimum = New Decimal(New Integer() {2000000000, 0, 0, -2147483648})
        Me.Offset_Y.Name = "Offset_Y"
        Me.Offset_Y.TabStop = False
        Me.Offset_Y.UserNum = Module1._User.操作员
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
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
        Me.Offset_X.ManualNum = CType(0, Short)
        Me.Offset_X.MaxDifferent = 0R
        Me.Offset_X.Maximum = New Decimal(New Integer() {2000000000, 0, 0, 0})
        Me.Offset_X.Minimum = New Decimal(New Integer() {2000000000, 0, 0, -2147483648})
        Me.Offset_X.Name = "Offset_X"
        Me.Offset_X.TabStop = False
        Me.Offset_X.UserNum = Module1._User.操作员
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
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
        Me.CombDistance.ManualNum = CType(0, Short)
        Me.CombDistance.MaxDifferent = 0R
        Me.CombDistance.Name = "CombDistance"
        Me.CombDistance.TabStop = False
        Me.CombDistance.UserNum = Module1._User.操作员
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'CADForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "CADForm"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.Origin_X, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.Origin_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Offset_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Offset_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CombDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents 打开文件Button As MyButton
    Friend WithEvents 导入指令Button As MyButton
    Friend WithEvents ImageScale As MyNumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Origin_Y As MyNumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Origin_X As MyNumericUpDown
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Offset_Y As MyNumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Offset_X As MyNumericUpDown
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents 线段 As ToolStripStatusLabel
    Friend WithEvents 显示区域 As ToolStripStatusLabel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Brown As MyCheckBox
    Friend WithEvents White As MyCheckBox
    Friend WithEvents Magenta As MyCheckBox
    Friend WithEvents Blue As MyCheckBox
    Friend WithEvents Red As MyCheckBox
    Friend WithEvents Yellow As MyCheckBox
    Friend WithEvents Green As MyCheckBox
    Friend WithEvents Cyan As MyCheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents other As MyCheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents ComboBox1 As MyComboBox
    Friend WithEvents ComboBox2 As MyComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents ComboBox3 As MyComboBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents Label13 As Label
    Friend WithEvents CombDistance As MyNumericUpDown
End Class
End Namespace
