Imports StringProtection.StringTable
Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterfaceDot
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceDot))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyButton1 = New GALVANO.MyButton()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown10 = New GALVANO.MyNumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown1 = New GALVANO.MyNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown2 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown3 = New GALVANO.MyNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown4 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown5 = New GALVANO.MyNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown6 = New GALVANO.MyNumericUpDown()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown7 = New GALVANO.MyNumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown8 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown9 = New GALVANO.MyNumericUpDown()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown11 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown12 = New GALVANO.MyNumericUpDown()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MyNumericUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, DecryptString(66778))
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Name = DecryptString(66778)
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString(DecryptString(68526)))
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, DecryptString(8284))
        Me.TableLayoutPanel2.Controls.Add(Me.MyButton1, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label110, 6, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown10, 5, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label101, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label102, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label103, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown4, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown5, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown6, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label104, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label106, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown7, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown8, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown9, 5, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label107, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label108, 6, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label109, 6, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 4, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 4, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown11, 5, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown12, 5, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label111, 6, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label112, 6, 5)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = DecryptString(8284)
        Me.ToolTip1.SetToolTip(Me.TableLayoutPanel2, resources.GetString(DecryptString(68564)))
        '
        'MyButton1
        '
        resources.ApplyResources(Me.MyButton1, DecryptString(7700))
        Me.MyButton1.Door = True
        Me.MyButton1.DoorNum = 0
        Me.MyButton1.EEnabled = True
        Me.MyButton1.Manual = False
        Me.MyButton1.ManualNum = 0
        Me.MyButton1.Name = DecryptString(7700)
        Me.TableLayoutPanel2.SetRowSpan(Me.MyButton1, 2)
        Me.MyButton1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyButton1, resources.GetString(DecryptString(70304)))
        Me.MyButton1.UserNum = Module1._User.操作员
        Me.MyButton1.UseVisualStyleBackColor = True
        '
        'Label110
        '
        resources.ApplyResources(Me.Label110, DecryptString(68206))
        Me.Label110.Name = DecryptString(68206)
        Me.ToolTip1.SetToolTip(Me.Label110, resources.GetString(DecryptString(70342)))
        '
        'MyNumericUpDown10
        '
        resources.ApplyResources(Me.MyNumericUpDown10, DecryptString(66800))
        Me.MyNumericUpDown10.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown10.ClickEdit = True
        Me.MyNumericUpDown10.EEnabled = True
        Me.MyNumericUpDown10.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown10.Manual = False
        Me.MyNumericUpDown10.ManualNum = 0
        Me.MyNumericUpDown10.MaxDifferent = 0.0R
        Me.MyNumericUpDown10.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.MyNumericUpDown10.Name = DecryptString(66800)
        Me.MyNumericUpDown10.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown10, resources.GetString(DecryptString(69442)))
        Me.MyNumericUpDown10.UserNum = Module1._User.操作员
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, DecryptString(66838))
        Me.Label10.Name = DecryptString(66838)
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString(DecryptString(69062)))
        '
        'Label101
        '
        resources.ApplyResources(Me.Label101, DecryptString(67852))
        Me.Label101.Name = DecryptString(67852)
        Me.ToolTip1.SetToolTip(Me.Label101, resources.GetString(DecryptString(70378)))
        '
        'Label102
        '
        resources.ApplyResources(Me.Label102, DecryptString(67382))
        Me.Label102.Name = DecryptString(67382)
        Me.ToolTip1.SetToolTip(Me.Label102, resources.GetString(DecryptString(70414)))
        '
        'Label103
        '
        resources.ApplyResources(Me.Label103, DecryptString(67872))
        Me.Label103.Name = DecryptString(67872)
        Me.ToolTip1.SetToolTip(Me.Label103, resources.GetString(DecryptString(69746)))
        '
        'MyNumericUpDown1
        '
        resources.ApplyResources(Me.MyNumericUpDown1, DecryptString(66856))
        Me.MyNumericUpDown1.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown1.ClickEdit = True
        Me.MyNumericUpDown1.DecimalPlaces = 4
        Me.MyNumericUpDown1.EEnabled = True
        Me.MyNumericUpDown1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown1.Manual = False
        Me.MyNumericUpDown1.ManualNum = 0
        Me.MyNumericUpDown1.MaxDifferent = 0.0R
        Me.MyNumericUpDown1.Name = DecryptString(66856)
        Me.MyNumericUpDown1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown1, resources.GetString(DecryptString(68618)))
        Me.MyNumericUpDown1.UserNum = Module1._User.操作员
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, DecryptString(7204))
        Me.Label1.Name = DecryptString(7204)
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString(DecryptString(68670)))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, DecryptString(7154))
        Me.Label2.Name = DecryptString(7154)
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString(DecryptString(68702)))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, DecryptString(7740))
        Me.Label3.Name = DecryptString(7740)
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString(DecryptString(68734)))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, DecryptString(66892))
        Me.Label5.Name = DecryptString(66892)
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString(DecryptString(68902)))
        '
        'MyNumericUpDown2
        '
        resources.ApplyResources(Me.MyNumericUpDown2, DecryptString(67402))
        Me.MyNumericUpDown2.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown2.ClickEdit = True
        Me.MyNumericUpDown2.DecimalPlaces = 4
        Me.MyNumericUpDown2.EEnabled = True
        Me.MyNumericUpDown2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown2.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown2.Manual = False
        Me.MyNumericUpDown2.ManualNum = 0
        Me.MyNumericUpDown2.MaxDifferent = 0.0R
        Me.MyNumericUpDown2.Name = DecryptString(67402)
        Me.MyNumericUpDown2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown2, resources.GetString(DecryptString(68766)))
        Me.MyNumericUpDown2.UserNum = Module1._User.操作员
        '
        'MyNumericUpDown3
        '
        resources.ApplyResources(Me.MyNumericUpDown3, DecryptString(66908))
        Me.MyNumericUpDown3.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown3.ClickEdit = True
        Me.MyNumericUpDown3.DecimalPlaces = 4
        Me.MyNumericUpDown3.EEnabled = True
        Me.MyNumericUpDown3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown3.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown3.Manual = False
        Me.MyNumericUpDown3.ManualNum = 0
        Me.MyNumericUpDown3.MaxDifferent = 0.0R
        Me.MyNumericUpDown3.Name = DecryptString(66908)
        Me.MyNumericUpDown3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown3, resources.GetString(DecryptString(68850)))
        Me.MyNumericUpDown3.UserNum = Module1._User.操作员
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, DecryptString(7756))
        Me.Label4.Name = DecryptString(7756)
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString(DecryptString(68818)))
        '
        'MyNumericUpDown4
        '
        resources.ApplyResources(Me.MyNumericUpDown4, DecryptString(66944))
        Me.MyNumericUpDown4.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown4.ClickEdit = True
        Me.MyNumericUpDown4.DecimalPlaces = 2
        Me.MyNumericUpDown4.EEnabled = True
        Me.MyNumericUpDown4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown4.Manual = False
        Me.MyNumericUpDown4.ManualNum = 0
        Me.MyNumericUpDown4.MaxDifferent = 0.0R
        Me.MyNumericUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown4.Name = DecryptString(66944)
        Me.MyNumericUpDown4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown4, resources.GetString(DecryptString(69286)))
        Me.MyNumericUpDown4.UserNum = Module1._User.操作员
        Me.MyNumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 131072})
        '
        'MyNumericUpDown5
        '
        resources.ApplyResources(Me.MyNumericUpDown5, DecryptString(66980))
        Me.MyNumericUpDown5.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown5.ClickEdit = True
        Me.MyNumericUpDown5.EEnabled = True
        Me.MyNumericUpDown5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown5.Manual = False
        Me.MyNumericUpDown5.ManualNum = 0
        Me.MyNumericUpDown5.MaxDifferent = 0.0R
        Me.MyNumericUpDown5.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown5.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.MyNumericUpDown5.Name = DecryptString(66980)
        Me.MyNumericUpDown5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown5, resources.GetString(DecryptString(69130)))
        Me.MyNumericUpDown5.UserNum = Module1._User.操作员
        Me.MyNumericUpDown5.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, DecryptString(67016))
        Me.Label6.Name = DecryptString(67016)
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString(DecryptString(68934)))
        '
        'MyNumericUpDown6
        '
        resources.ApplyResources(Me.MyNumericUpDown6, DecryptString(67032))
        Me.MyNumericUpDown6.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown6.ClickEdit = True
        Me.MyNumericUpDown6.DecimalPlaces = 2
        Me.MyNumericUpDown6.EEnabled = True
        Me.MyNumericUpDown6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown6.Manual = False
        Me.MyNumericUpDown6.ManualNum = 0
        Me.MyNumericUpDown6.MaxDifferent = 0.0R
        Me.MyNumericUpDown6.Name = DecryptString(67032)
        Me.MyNumericUpDown6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown6, resources.GetString(DecryptString(69182)))
        Me.MyNumericUpDown6.UserNum = Module1._User.操作员
        '
        'Label104
        '
        resources.ApplyResources(Me.Label104, DecryptString(67438))
        Me.Label104.Name = DecryptString(67438)
        Me.ToolTip1.SetToolTip(Me.Label104, resources.GetString(DecryptString(69782)))
        '
        'Label106
        '
        resources.ApplyResources(Me.Label106, DecryptString(67912))
        Me.Label106.Name = DecryptString(67912)
        Me.ToolTip1.SetToolTip(Me.Label106, resources.GetString(DecryptString(70450)))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, DecryptString(67068))
        Me.Label7.Name = DecryptString(67068)
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString(DecryptString(68966)))
        '
        'MyNumericUpDown7
        '
        resources.ApplyResources(Me.MyNumericUpDown7, DecryptString(67084))
        Me.MyNumericUpDown7.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown7.ClickEdit = True
        Me.MyNumericUpDown7.DecimalPlaces = 4
        Me.MyNumericUpDown7.EEnabled = True
        Me.MyNumericUpDown7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown7.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown7.Manual = False
        Me.MyNumericUpDown7.ManualNum = 0
        Me.MyNumericUpDown7.MaxDifferent = 0.0R
        Me.MyNumericUpDown7.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown7.Name = DecryptString(67084)
        Me.MyNumericUpDown7.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown7, resources.GetString(DecryptString(69234)))
        Me.MyNumericUpDown7.UserNum = Module1._User.操作员
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, DecryptString(67304))
        Me.Label9.Name = DecryptString(67304)
        Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString(DecryptString(69030)))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, DecryptString(67320))
        Me.Label8.Name = DecryptString(67320)
        Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString(DecryptString(68998)))
        '
        'MyNumericUpDown8
        '
        resources.ApplyResources(Me.MyNumericUpDown8, DecryptString(67120))
        Me.MyNumericUpDown8.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown8.ClickEdit = True
        Me.MyNumericUpDown8.DecimalPlaces = 2
        Me.MyNumericUpDown8.EEnabled = True
        Me.MyNumericUpDown8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown8.Manual = False
        Me.MyNumericUpDown8.ManualNum = 0
        Me.MyNumericUpDown8.MaxDifferent = 0.0R
        Me.MyNumericUpDown8.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown8.Name = DecryptString(67120)
        Me.MyNumericUpDown8.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown8, resources.GetString(DecryptString(69338)))
        Me.MyNumericUpDown8.UserNum = Module1._User.操作员
        Me.MyNumericUpDown8.Value = New Decimal(New Integer() {1, 0, 0, 131072})
        '
        'MyNumericUpDown9
        '
        resources.ApplyResources(Me.MyNumericUpDown9, DecryptString(67156))
        Me.MyNumericUpDown9.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown9.ClickEdit = True
        Me.MyNumericUpDown9.DecimalPlaces = 4
        Me.MyNumericUpDown9.EEnabled = True
        Me.MyNumericUpDown9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown9.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown9.Manual = False
        Me.MyNumericUpDown9.ManualNum = 0
        Me.MyNumericUpDown9.MaxDifferent = 0.0R
        Me.MyNumericUpDown9.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.MyNumericUpDown9.Name = DecryptString(67156)
        Me.MyNumericUpDown9.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown9, resources.GetString(DecryptString(69390)))
        Me.MyNumericUpDown9.UserNum = Module1._User.操作员
        '
        'Label107
        '
        resources.ApplyResources(Me.Label107, DecryptString(67892))
        Me.Label107.Name = DecryptString(67892)
        Me.ToolTip1.SetToolTip(Me.Label107, resources.GetString(DecryptString(69538)))
        '
        'Label108
        '
        resources.ApplyResources(Me.Label108, DecryptString(67762))
        Me.Label108.Name = DecryptString(67762)
        Me.ToolTip1.SetToolTip(Me.Label108, resources.GetString(DecryptString(69574)))
        '
        'Label109
        '
        resources.ApplyResources(Me.Label109, DecryptString(67782))
        Me.Label109.Name = DecryptString(67782)
        Me.ToolTip1.SetToolTip(Me.Label109, resources.GetString(DecryptString(69610)))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, DecryptString(67192))
        Me.Label11.Name = DecryptString(67192)
        Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString(DecryptString(69096)))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, DecryptString(67248))
        Me.Label12.Name = DecryptString(67248)
        Me.ToolTip1.SetToolTip(Me.Label12, resources.GetString(DecryptString(70486)))
        '
        'MyNumericUpDown11
        '
        resources.ApplyResources(Me.MyNumericUpDown11, DecryptString(67210))
        Me.MyNumericUpDown11.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown11.ClickEdit = True
        Me.MyNumericUpDown11.EEnabled = True
        Me.MyNumericUpDown11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown11.Manual = False
        Me.MyNumericUpDown11.ManualNum = 0
        Me.MyNumericUpDown11.MaxDifferent = 0.0R
        Me.MyNumericUpDown11.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.MyNumericUpDown11.Name = DecryptString(67210)
        Me.MyNumericUpDown11.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown11, resources.GetString(DecryptString(70520)))
        Me.MyNumericUpDown11.UserNum = Module1._User.操作员
        '
        'MyNumericUpDown12
        '
        resources.ApplyResources(Me.MyNumericUpDown12, DecryptString(67266))
        Me.MyNumericUpDown12.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown12.ClickEdit = True
        Me.MyNumericUpDown12.EEnabled = True
        Me.MyNumericUpDown12.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown12.Manual = False
        Me.MyNumericUpDown12.ManualNum = 0
        Me.MyNumericUpDown12.MaxDifferent = 0.0R
        Me.MyNumericUpDown12.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.MyNumericUpDown12.Name = DecryptString(67266)
        Me.MyNumericUpDown12.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown12, resources.GetString(DecryptString(70574)))
        Me.MyNumericUpDown12.UserNum = Module1._User.操作员
        '
        'Label111
        '
        resources.ApplyResources(Me.Label111, DecryptString(68226))
        Me.Label111.Name = DecryptString(68226)
        Me.ToolTip1.SetToolTip(Me.Label111, resources.GetString(DecryptString(70628)))
        '
        'Label112
        '
        resources.ApplyResources(Me.Label112, DecryptString(68246))
        Me.Label112.Name = DecryptString(68246)
        Me.ToolTip1.SetToolTip(Me.Label112, resources.GetString(DecryptString(70664)))
        '
        'InterfaceDot
        '
        resources.ApplyResources(Me, DecryptString(6162))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = DecryptString(70700)
        Me.ToolTip1.SetToolTip(Me, resources.GetString(DecryptString(69678)))
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.MyNumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label110 As Label
    Friend WithEvents MyNumericUpDown10 As MyNumericUpDown
    Friend WithEvents Label10 As Label
    Friend WithEvents Label101 As Label
    Friend WithEvents Label102 As Label
    Friend WithEvents Label103 As Label
    Friend WithEvents MyNumericUpDown1 As MyNumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents MyNumericUpDown2 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown3 As MyNumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents MyNumericUpDown4 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown5 As MyNumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents MyNumericUpDown6 As MyNumericUpDown
    Friend WithEvents Label104 As Label
    Friend WithEvents Label106 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents MyNumericUpDown7 As MyNumericUpDown
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents MyNumericUpDown8 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown9 As MyNumericUpDown
    Friend WithEvents Label107 As Label
    Friend WithEvents Label108 As Label
    Friend WithEvents Label109 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents MyNumericUpDown11 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown12 As MyNumericUpDown
    Friend WithEvents Label111 As Label
    Friend WithEvents Label112 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents MyButton1 As MyButton
End Class
End Namespace
