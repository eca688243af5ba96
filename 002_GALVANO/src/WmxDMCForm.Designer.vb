Imports Garretor.Vision
Imports System.Data.OleDb
Imports System.Threading
Imports Garretor.QuintinVision
Imports System.Windows
Imports Garretor.Repository.Config
Imports Garretor.Repository
Imports GALVANO.Module1
Imports Garretor.Vision.Interpreter
Imports Garretor.Vision.Interpreter.Variables

Namespace GALVANO
Partial Class WmxDMCForm
    Inherits GALVANO.PLCForm

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WmxDMCForm))
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Unit = New GALVANO.MyComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RatioNumerator = New GALVANO.MyNumericUpDown()
        Me.RatioDenominator = New GALVANO.MyNumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.RLimit_D = New GALVANO.MyNumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RLimit_U = New GALVANO.MyNumericUpDown()
        Me.Acc = New GALVANO.MyNumericUpDown()
        Me.Max_Vel = New GALVANO.MyNumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TurnDistance = New GALVANO.MyNumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.JOG_Slow = New GALVANO.MyNumericUpDown()
        Me.JOG_Fast = New GALVANO.MyNumericUpDown()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.PlcButton1 = New GALVANO.PLCButton()
        Me.PlcButton2 = New GALVANO.PLCButton()
        Me.PlcButton3 = New GALVANO.PLCButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.HomeShiftDistance = New GALVANO.MyNumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Home_Vel = New GALVANO.MyNumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Home_Acc = New GALVANO.MyNumericUpDown()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Home_Pos = New GALVANO.MyNumericUpDown()
        Me.Home_Mode = New GALVANO.MyComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.AlmCode = New GALVANO.MyLabel()
        Me.EncoderPos = New GALVANO.MyLabel()
        Me.Servo_On = New GALVANO.MyRadioButton()
        Me.Homeing = New System.Windows.Forms.RadioButton()
        Me.JOG_Fast_0 = New System.Windows.Forms.RadioButton()
        Me.JOG_P = New System.Windows.Forms.RadioButton()
        Me.JOG_N = New System.Windows.Forms.RadioButton()
        Me.INP = New System.Windows.Forms.RadioButton()
        Me.ALM = New System.Windows.Forms.RadioButton()
        Me.EL_P = New System.Windows.Forms.RadioButton()
        Me.EL_N = New System.Windows.Forms.RadioButton()
        Me.REL_P = New System.Windows.Forms.RadioButton()
        Me.REL_N = New System.Windows.Forms.RadioButton()
        Me.Home_OK = New System.Windows.Forms.RadioButton()
        Me.RunState = New GALVANO.MyLabel()
        Me.Speed = New GALVANO.MyLabel()
        Me.TargetEndPos = New GALVANO.MyLabel()
        Me.Position = New GALVANO.MyLabel()
        Me.ActualPos = New GALVANO.MyLabel()
        Me.Emg = New System.Windows.Forms.RadioButton()
        Me.Busy = New System.Windows.Forms.RadioButton()
        Me.回零 = New GALVANO.MyButton()
        Me.Stop_ = New GALVANO.MyButton()
        Me.ZERO = New GALVANO.MyButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.ComboBox1 = New GALVANO.MyComboBox()
        Me.Remarks = New GALVANO.MyTextBox_()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        CType(Me.RatioNumerator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RatioDenominator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RLimit_D, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RLimit_U, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Acc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Max_Vel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox18.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.JOG_Slow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JOG_Fast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        CType(Me.HomeShiftDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Home_Vel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Home_Acc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Home_Pos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox3, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox18, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox4, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox1, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel11)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Name = "GroupBox3"
        Me.TableLayoutPanel4.SetRowSpan(Me.GroupBox3, 2)
        Me.GroupBox3.TabStop = False
        '
        'TableLayoutPanel11
        '
        resources.ApplyResources(Me.TableLayoutPanel11, "TableLayoutPanel11")
        Me.TableLayoutPanel11.Controls.Add(Me.Label21, 2, 6)
        Me.TableLayoutPanel11.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Unit, 1, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.RatioNumerator, 1, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.RatioDenominator, 1, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.Label20, 0, 7)
        Me.TableLayoutPanel11.Controls.Add(Me.RLimit_D, 1, 7)
        Me.TableLayoutPanel11.Controls.Add(Me.Label16, 0, 6)
        Me.TableLayoutPanel11.Controls.Add(Me.Label7, 0, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.Label13, 0, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.RLimit_U, 1, 6)
        Me.TableLayoutPanel11.Controls.Add(Me.Acc, 1, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.Max_Vel, 1, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.Label17, 2, 7)
        Me.TableLayoutPanel11.Controls.Add(Me.Label8, 2, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.Label14, 2, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.TurnDistance, 1, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.Label5, 2, 3)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Name = "Label21"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Name = "Label6"
        '
        'Unit
        '
        resources.ApplyResources(Me.Unit, "Unit")
        Me.Unit.BackColor = System.Drawing.SystemColors.Window
        Me.Unit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Unit.EEnabled = True
        Me.Unit.FormattingEnabled = True
        Me.Unit.Items.AddRange(New Object() {resources.GetString("Unit.Items"), resources.GetString("Unit.Items1"), resources.GetString("Unit.Items2")})
        Me.Unit.Manual = False
        Me.Unit.ManualNum = 0
        Me.Unit.Name = "Unit"
        Me.Unit.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Unit, resources.GetString("Unit.ToolTip"))
        Me.Unit.UserNum = Global.GALVANO.Module1._User.景泰
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'RatioNumerator
        '
        resources.ApplyResources(Me.RatioNumerator, "RatioNumerator")
        Me.RatioNumerator.BackColor = System.Drawing.Color.CornflowerBlue
        Me.RatioNumerator.ClickEdit = True
        Me.RatioNumerator.EEnabled = True
        Me.RatioNumerator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RatioNumerator.Manual = True
        Me.RatioNumerator.ManualNum = 0
        Me.RatioNumerator.MaxDifferent = 0R
        Me.RatioNumerator.Maximum = New Decimal(New Integer() {-1474836480, 4, 0, 0})
        Me.RatioNumerator.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RatioNumerator.Name = "RatioNumerator"
        Me.RatioNumerator.TabStop = False
        Me.ToolTip1.SetToolTip(Me.RatioNumerator, resources.GetString("RatioNumerator.ToolTip"))
        Me.RatioNumerator.UserNum = Global.GALVANO.Module1._User.景泰
        Me.RatioNumerator.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'RatioDenominator
        '
        resources.ApplyResources(Me.RatioDenominator, "RatioDenominator")
        Me.RatioDenominator.BackColor = System.Drawing.Color.CornflowerBlue
        Me.RatioDenominator.ClickEdit = True
        Me.RatioDenominator.EEnabled = True
        Me.RatioDenominator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RatioDenominator.Manual = True
        Me.RatioDenominator.ManualNum = 0
        Me.RatioDenominator.MaxDifferent = 0R
        Me.RatioDenominator.Maximum = New Decimal(New Integer() {-1474836480, 4, 0, 0})
        Me.RatioDenominator.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RatioDenominator.Name = "RatioDenominator"
        Me.RatioDenominator.TabStop = False
        Me.ToolTip1.SetToolTip(Me.RatioDenominator, resources.GetString("RatioDenominator.ToolTip"))
        Me.RatioDenominator.UserNum = Global.GALVANO.Module1._User.景泰
        Me.RatioDenominator.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Name = "Label20"
        '
        'RLimit_D
        '
        resources.ApplyResources(Me.RLimit_D, "RLimit_D")
        Me.RLimit_D.BackColor = System.Drawing.Color.CornflowerBlue
        Me.RLimit_D.ClickEdit = True
        Me.RLimit_D.DecimalPlaces = 3
        Me.RLimit_D.EEnabled = True
        Me.RLimit_D.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RLimit_D.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.RLimit_D.Manual = False
        Me.RLimit_D.ManualNum = 0
        Me.RLimit_D.MaxDifferent = 0R
        Me.RLimit_D.Maximum = New Decimal(New Integer() {200000, 0, 0, 0})
        Me.RLimit_D.Minimum = New Decimal(New Integer() {200000, 0, 0, -2147483648})
        Me.RLimit_D.Name = "RLimit_D"
        Me.RLimit_D.TabStop = False
        Me.ToolTip1.SetToolTip(Me.RLimit_D, resources.GetString("RLimit_D.ToolTip"))
        Me.RLimit_D.UserNum = Global.GALVANO.Module1._User.景泰
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Name = "Label16"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Name = "Label7"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Name = "Label13"
        '
        'RLimit_U
        '
        resources.ApplyResources(Me.RLimit_U, "RLimit_U")
        Me.RLimit_U.BackColor = System.Drawing.Color.CornflowerBlue
        Me.RLimit_U.ClickEdit = True
        Me.RLimit_U.DecimalPlaces = 3
        Me.RLimit_U.EEnabled = True
        Me.RLimit_U.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RLimit_U.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.RLimit_U.Manual = False
        Me.RLimit_U.ManualNum = 0
        Me.RLimit_U.MaxDifferent = 0R
        Me.RLimit_U.Maximum = New Decimal(New Integer() {200000, 0, 0, 0})
        Me.RLimit_U.Minimum = New Decimal(New Integer() {200000, 0, 0, -2147483648})
        Me.RLimit_U.Name = "RLimit_U"
        Me.RLimit_U.TabStop = False
        Me.ToolTip1.SetToolTip(Me.RLimit_U, resources.GetString("RLimit_U.ToolTip"))
        Me.RLimit_U.UserNum = Global.GALVANO.Module1._User.景泰
        Me.RLimit_U.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'Acc
        '
        resources.ApplyResources(Me.Acc, "Acc")
        Me.Acc.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Acc.ClickEdit = True
        Me.Acc.DecimalPlaces = 3
        Me.Acc.EEnabled = True
        Me.Acc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Acc.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Acc.Manual = False
        Me.Acc.ManualNum = 0
        Me.Acc.MaxDifferent = 0R
        Me.Acc.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.Acc.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Acc.Name = "Acc"
        Me.Acc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Acc, resources.GetString("Acc.ToolTip"))
        Me.Acc.UserNum = Global.GALVANO.Module1._User.景泰
        Me.Acc.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'Max_Vel
        '
        resources.ApplyResources(Me.Max_Vel, "Max_Vel")
        Me.Max_Vel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Max_Vel.ClickEdit = True
        Me.Max_Vel.DecimalPlaces = 3
        Me.Max_Vel.EEnabled = True
        Me.Max_Vel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Max_Vel.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Max_Vel.Manual = False
        Me.Max_Vel.ManualNum = 0
        Me.Max_Vel.MaxDifferent = 0R
        Me.Max_Vel.Maximum = New Decimal(New Integer() {6000, 0, 0, 0})
        Me.Max_Vel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Max_Vel.Name = "Max_Vel"
        Me.Max_Vel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Max_Vel, resources.GetString("Max_Vel.ToolTip"))
        Me.Max_Vel.UserNum = Global.GALVANO.Module1._User.景泰
        Me.Max_Vel.Value = New Decimal(New Integer() {3000, 0, 0, 0})
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Name = "Label17"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Name = "Label8"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Name = "Label14"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Name = "Label3"
        '
        'TurnDistance
        '
        resources.ApplyResources(Me.TurnDistance, "TurnDistance")
        Me.TurnDistance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TurnDistance.ClickEdit = True
        Me.TurnDistance.DecimalPlaces = 3
        Me.TurnDistance.EEnabled = True
        Me.TurnDistance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TurnDistance.Manual = False
        Me.TurnDistance.ManualNum = 0
        Me.TurnDistance.MaxDifferent = 0R
        Me.TurnDistance.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TurnDistance.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TurnDistance.Name = "TurnDistance"
        Me.TurnDistance.TabStop = False
        Me.ToolTip1.SetToolTip(Me.TurnDistance, resources.GetString("TurnDistance.ToolTip"))
        Me.TurnDistance.UserNum = Global.GALVANO.Module1._User.景泰
        Me.TurnDistance.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Name = "Label5"
        '
        'GroupBox18
        '
        Me.GroupBox18.BackColor = System.Drawing.Color.Black
        Me.GroupBox18.Controls.Add(Me.TableLayoutPanel3)
        resources.ApplyResources(Me.GroupBox18, "GroupBox18")
        Me.GroupBox18.ForeColor = System.Drawing.Color.White
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.TabStop = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.Label122, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label120, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.JOG_Slow, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.JOG_Fast, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label121, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label123, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcButton1, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcButton2, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcButton3, 1, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Label122
        '
        resources.ApplyResources(Me.Label122, "Label122")
        Me.Label122.Name = "Label122"
        '
        'Label120
        '
        resources.ApplyResources(Me.Label120, "Label120")
        Me.Label120.Name = "Label120"
        '
        'JOG_Slow
        '
        resources.ApplyResources(Me.JOG_Slow, "JOG_Slow")
        Me.JOG_Slow.BackColor = System.Drawing.Color.CornflowerBlue
        Me.JOG_Slow.ClickEdit = True
        Me.JOG_Slow.DecimalPlaces = 3
        Me.JOG_Slow.EEnabled = True
        Me.JOG_Slow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JOG_Slow.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.JOG_Slow.Manual = False
        Me.JOG_Slow.ManualNum = 0
        Me.JOG_Slow.MaxDifferent = 0R
        Me.JOG_Slow.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.JOG_Slow.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.JOG_Slow.Name = "JOG_Slow"
        Me.JOG_Slow.TabStop = False
        Me.ToolTip1.SetToolTip(Me.JOG_Slow, resources.GetString("JOG_Slow.ToolTip"))
        Me.JOG_Slow.UserNum = Global.GALVANO.Module1._User.景泰
        Me.JOG_Slow.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'JOG_Fast
        '
        resources.ApplyResources(Me.JOG_Fast, "JOG_Fast")
        Me.JOG_Fast.BackColor = System.Drawing.Color.CornflowerBlue
        Me.JOG_Fast.ClickEdit = True
        Me.JOG_Fast.DecimalPlaces = 3
        Me.JOG_Fast.EEnabled = True
        Me.JOG_Fast.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JOG_Fast.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.JOG_Fast.Manual = False
        Me.JOG_Fast.ManualNum = 0
        Me.JOG_Fast.MaxDifferent = 0R
        Me.JOG_Fast.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.JOG_Fast.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.JOG_Fast.Name = "JOG_Fast"
        Me.JOG_Fast.TabStop = False
        Me.ToolTip1.SetToolTip(Me.JOG_Fast, resources.GetString("JOG_Fast.ToolTip"))
        Me.JOG_Fast.UserNum = Global.GALVANO.Module1._User.景泰
        Me.JOG_Fast.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label121
        '
        resources.ApplyResources(Me.Label121, "Label121")
        Me.Label121.Name = "Label121"
        '
        'Label123
        '
        resources.ApplyResources(Me.Label123, "Label123")
        Me.Label123.Name = "Label123"
        '
        'PlcButton1
        '
        Me.PlcButton1.Affirm = False
        resources.ApplyResources(Me.PlcButton1, "PlcButton1")
        Me.PlcButton1.BackColor = System.Drawing.Color.Peru
        Me.PlcButton1.Door = True
        Me.PlcButton1.DoorNum = 0
        Me.PlcButton1.EEnabled = True
        Me.PlcButton1.ForeColor = System.Drawing.Color.White
        Me.PlcButton1.ImageKeyNum = 4
        Me.PlcButton1.Manual = True
        Me.PlcButton1.ManualNum = 0
        Me.PlcButton1.Name = "PlcButton1"
        Me.PlcButton1.OffColor = System.Drawing.Color.Empty
        Me.PlcButton1.OnColor = System.Drawing.Color.Empty
        Me.PlcButton1.PressDownTime = 0
        Me.PlcButton1.RAddr = 0R
        Me.PlcButton1.Reverse = False
        Me.PlcButton1.RType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        Me.PlcButton1.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton1.StickHeight = 0
        Me.PlcButton1.StickTransparent = 128
        Me.PlcButton1.StrDatabaseEN = False
        Me.PlcButton1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcButton1, resources.GetString("PlcButton1.ToolTip"))
        Me.PlcButton1.UserNum = Global.GALVANO.Module1._User.景泰
        Me.PlcButton1.UseVisualStyleBackColor = False
        Me.PlcButton1.WAddr = 0R
        Me.PlcButton1.WType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        '
        'PlcButton2
        '
        Me.PlcButton2.Affirm = False
        resources.ApplyResources(Me.PlcButton2, "PlcButton2")
        Me.PlcButton2.BackColor = System.Drawing.Color.Peru
        Me.PlcButton2.Door = True
        Me.PlcButton2.DoorNum = 0
        Me.PlcButton2.EEnabled = True
        Me.PlcButton2.ForeColor = System.Drawing.Color.White
        Me.PlcButton2.ImageKeyNum = 6
        Me.PlcButton2.Manual = True
        Me.PlcButton2.ManualNum = 0
        Me.PlcButton2.Name = "PlcButton2"
        Me.PlcButton2.OffColor = System.Drawing.Color.Empty
        Me.PlcButton2.OnColor = System.Drawing.Color.Empty
        Me.PlcButton2.PressDownTime = 0
        Me.PlcButton2.RAddr = 0R
        Me.PlcButton2.Reverse = False
        Me.PlcButton2.RType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        Me.PlcButton2.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton2.StickHeight = 0
        Me.PlcButton2.StickTransparent = 128
        Me.PlcButton2.StrDatabaseEN = False
        Me.PlcButton2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcButton2, resources.GetString("PlcButton2.ToolTip"))
        Me.PlcButton2.UserNum = Global.GALVANO.Module1._User.景泰
        Me.PlcButton2.UseVisualStyleBackColor = False
        Me.PlcButton2.WAddr = 0R
        Me.PlcButton2.WType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButton3
        '
        Me.PlcButton3.Affirm = False
        resources.ApplyResources(Me.PlcButton3, "PlcButton3")
        Me.PlcButton3.BackColor = System.Drawing.Color.Peru
        Me.PlcButton3.Door = False
        Me.PlcButton3.DoorNum = 0
        Me.PlcButton3.EEnabled = True
        Me.PlcButton3.ForeColor = System.Drawing.Color.White
        Me.PlcButton3.ImageKeyNum = 0
        Me.PlcButton3.Manual = True
        Me.PlcButton3.ManualNum = 0
        Me.PlcButton3.Name = "PlcButton3"
        Me.PlcButton3.OffColor = System.Drawing.Color.Empty
        Me.PlcButton3.OnColor = System.Drawing.Color.Fuchsia
        Me.PlcButton3.PressDownTime = 0
        Me.PlcButton3.RAddr = 0R
        Me.PlcButton3.Reverse = False
        Me.PlcButton3.RType = GALVANO.Module1.Bit_Type.Axis_JOG_Fast
        Me.PlcButton3.SetType = GALVANO.Module1._SetType.切换开关
        Me.PlcButton3.StickHeight = 4
        Me.PlcButton3.StickTransparent = 128
        Me.PlcButton3.StrDatabaseEN = False
        Me.PlcButton3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcButton3, resources.GetString("PlcButton3.ToolTip"))
        Me.PlcButton3.UserNum = Global.GALVANO.Module1._User.操作员
        Me.PlcButton3.UseVisualStyleBackColor = False
        Me.PlcButton3.WAddr = 0R
        Me.PlcButton3.WType = GALVANO.Module1.Bit_Type.Axis_JOG_Fast
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel7)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.ForeColor = System.Drawing.Color.White
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'TableLayoutPanel7
        '
        resources.ApplyResources(Me.TableLayoutPanel7, "TableLayoutPanel7")
        Me.TableLayoutPanel7.Controls.Add(Me.Label18, 2, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.HomeShiftDistance, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label15, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label11, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_Vel, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label12, 2, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_Acc, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label107, 2, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label31, 2, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_Pos, 1, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_Mode, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label106, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label30, 0, 4)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'HomeShiftDistance
        '
        resources.ApplyResources(Me.HomeShiftDistance, "HomeShiftDistance")
        Me.HomeShiftDistance.BackColor = System.Drawing.Color.CornflowerBlue
        Me.HomeShiftDistance.ClickEdit = True
        Me.HomeShiftDistance.DecimalPlaces = 3
        Me.HomeShiftDistance.EEnabled = True
        Me.HomeShiftDistance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HomeShiftDistance.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.HomeShiftDistance.Manual = True
        Me.HomeShiftDistance.ManualNum = 0
        Me.HomeShiftDistance.MaxDifferent = 0R
        Me.HomeShiftDistance.Maximum = New Decimal(New Integer() {200000, 0, 0, 0})
        Me.HomeShiftDistance.Minimum = New Decimal(New Integer() {200000, 0, 0, -2147483648})
        Me.HomeShiftDistance.Name = "HomeShiftDistance"
        Me.HomeShiftDistance.TabStop = False
        Me.ToolTip1.SetToolTip(Me.HomeShiftDistance, resources.GetString("HomeShiftDistance.ToolTip"))
        Me.HomeShiftDistance.UserNum = Global.GALVANO.Module1._User.景泰
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Name = "Label15"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Name = "Label11"
        '
        'Home_Vel
        '
        resources.ApplyResources(Me.Home_Vel, "Home_Vel")
        Me.Home_Vel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Home_Vel.ClickEdit = True
        Me.Home_Vel.DecimalPlaces = 3
        Me.Home_Vel.EEnabled = True
        Me.Home_Vel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Home_Vel.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Home_Vel.Manual = True
        Me.Home_Vel.ManualNum = 0
        Me.Home_Vel.MaxDifferent = 0R
        Me.Home_Vel.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.Home_Vel.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Home_Vel.Name = "Home_Vel"
        Me.Home_Vel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Home_Vel, resources.GetString("Home_Vel.ToolTip"))
        Me.Home_Vel.UserNum = Global.GALVANO.Module1._User.景泰
        Me.Home_Vel.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Home_Acc
        '
        resources.ApplyResources(Me.Home_Acc, "Home_Acc")
        Me.Home_Acc.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Home_Acc.ClickEdit = True
        Me.Home_Acc.DecimalPlaces = 3
        Me.Home_Acc.EEnabled = True
        Me.Home_Acc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Home_Acc.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Home_Acc.Manual = True
        Me.Home_Acc.ManualNum = 0
        Me.Home_Acc.MaxDifferent = 0R
        Me.Home_Acc.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.Home_Acc.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Home_Acc.Name = "Home_Acc"
        Me.Home_Acc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Home_Acc, resources.GetString("Home_Acc.ToolTip"))
        Me.Home_Acc.UserNum = Global.GALVANO.Module1._User.景泰
        Me.Home_Acc.Value = New Decimal(New Integer() {200, 0, 0, 196608})
        '
        'Label107
        '
        resources.ApplyResources(Me.Label107, "Label107")
        Me.Label107.Name = "Label107"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'Home_Pos
        '
        resources.ApplyResources(Me.Home_Pos, "Home_Pos")
        Me.Home_Pos.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Home_Pos.ClickEdit = True
        Me.Home_Pos.DecimalPlaces = 3
        Me.Home_Pos.EEnabled = True
        Me.Home_Pos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Home_Pos.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Home_Pos.Manual = True
        Me.Home_Pos.ManualNum = 0
        Me.Home_Pos.MaxDifferent = 0R
        Me.Home_Pos.Maximum = New Decimal(New Integer() {200000, 0, 0, 0})
        Me.Home_Pos.Minimum = New Decimal(New Integer() {200000, 0, 0, -2147483648})
        Me.Home_Pos.Name = "Home_Pos"
        Me.Home_Pos.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Home_Pos, resources.GetString("Home_Pos.ToolTip"))
        Me.Home_Pos.UserNum = Global.GALVANO.Module1._User.景泰
        '
        'Home_Mode
        '
        resources.ApplyResources(Me.Home_Mode, "Home_Mode")
        Me.Home_Mode.BackColor = System.Drawing.SystemColors.Window
        Me.Home_Mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Home_Mode.EEnabled = True
        Me.Home_Mode.FormattingEnabled = True
        Me.Home_Mode.Manual = True
        Me.Home_Mode.ManualNum = 0
        Me.Home_Mode.Name = "Home_Mode"
        Me.Home_Mode.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Home_Mode, resources.GetString("Home_Mode.ToolTip"))
        Me.Home_Mode.UserNum = Global.GALVANO.Module1._User.景泰
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Name = "Label10"
        '
        'Label106
        '
        resources.ApplyResources(Me.Label106, "Label106")
        Me.Label106.ForeColor = System.Drawing.Color.White
        Me.Label106.Name = "Label106"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Name = "Label30"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Name = "GroupBox1"
        Me.TableLayoutPanel4.SetRowSpan(Me.GroupBox1, 2)
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.AlmCode, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.EncoderPos, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Servo_On, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Homeing, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.JOG_Fast_0, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.JOG_P, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.JOG_N, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.INP, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ALM, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.EL_P, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.EL_N, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.REL_P, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.REL_N, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Home_OK, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.RunState, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Speed, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.TargetEndPos, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Position, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.ActualPos, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Emg, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Busy, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.回零, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Stop_, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.ZERO, 2, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'AlmCode
        '
        resources.ApplyResources(Me.AlmCode, "AlmCode")
        Me.TableLayoutPanel1.SetColumnSpan(Me.AlmCode, 2)
        Me.AlmCode.ForeColor = System.Drawing.Color.White
        Me.AlmCode.Name = "AlmCode"
        '
        'EncoderPos
        '
        resources.ApplyResources(Me.EncoderPos, "EncoderPos")
        Me.EncoderPos.BackColor = System.Drawing.Color.Black
        Me.TableLayoutPanel1.SetColumnSpan(Me.EncoderPos, 2)
        Me.EncoderPos.ForeColor = System.Drawing.Color.White
        Me.EncoderPos.Name = "EncoderPos"
        '
        'Servo_On
        '
        resources.ApplyResources(Me.Servo_On, "Servo_On")
        Me.Servo_On.AutoCheck = False
        Me.Servo_On.EEnabled = True
        Me.Servo_On.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Servo_On.Manual = True
        Me.Servo_On.ManualNum = 0
        Me.Servo_On.Name = "Servo_On"
        Me.Servo_On.TabStop = True
        Me.Servo_On.UserNum = Global.GALVANO.Module1._User.景泰
        Me.Servo_On.UseVisualStyleBackColor = True
        '
        'Homeing
        '
        resources.ApplyResources(Me.Homeing, "Homeing")
        Me.Homeing.AutoCheck = False
        Me.Homeing.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Homeing.Name = "Homeing"
        Me.Homeing.TabStop = True
        Me.Homeing.UseVisualStyleBackColor = True
        '
        'JOG_Fast_0
        '
        resources.ApplyResources(Me.JOG_Fast_0, "JOG_Fast_0")
        Me.JOG_Fast_0.AutoCheck = False
        Me.JOG_Fast_0.ForeColor = System.Drawing.Color.DodgerBlue
        Me.JOG_Fast_0.Name = "JOG_Fast_0"
        Me.JOG_Fast_0.TabStop = True
        Me.JOG_Fast_0.UseVisualStyleBackColor = True
        '
        'JOG_P
        '
        resources.ApplyResources(Me.JOG_P, "JOG_P")
        Me.JOG_P.AutoCheck = False
        Me.JOG_P.ForeColor = System.Drawing.Color.DodgerBlue
        Me.JOG_P.Name = "JOG_P"
        Me.JOG_P.TabStop = True
        Me.JOG_P.UseVisualStyleBackColor = True
        '
        'JOG_N
        '
        resources.ApplyResources(Me.JOG_N, "JOG_N")
        Me.JOG_N.AutoCheck = False
        Me.JOG_N.ForeColor = System.Drawing.Color.DodgerBlue
        Me.JOG_N.Name = "JOG_N"
        Me.JOG_N.TabStop = True
        Me.JOG_N.UseVisualStyleBackColor = True
        '
        'INP
        '
        resources.ApplyResources(Me.INP, "INP")
        Me.INP.AutoCheck = False
        Me.INP.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.INP.Name = "INP"
        Me.INP.TabStop = True
        Me.INP.UseVisualStyleBackColor = True
        '
        'ALM
        '
        resources.ApplyResources(Me.ALM, "ALM")
        Me.ALM.AutoCheck = False
        Me.ALM.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.ALM.Name = "ALM"
        Me.ALM.TabStop = True
        Me.ALM.UseVisualStyleBackColor = True
        '
        'EL_P
        '
        resources.ApplyResources(Me.EL_P, "EL_P")
        Me.EL_P.AutoCheck = False
        Me.EL_P.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.EL_P.Name = "EL_P"
        Me.EL_P.TabStop = True
        Me.EL_P.UseVisualStyleBackColor = True
        '
        'EL_N
        '
        resources.ApplyResources(Me.EL_N, "EL_N")
        Me.EL_N.AutoCheck = False
        Me.EL_N.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.EL_N.Name = "EL_N"
        Me.EL_N.TabStop = True
        Me.EL_N.UseVisualStyleBackColor = True
        '
        'REL_P
        '
        resources.ApplyResources(Me.REL_P, "REL_P")
        Me.REL_P.AutoCheck = False
        Me.REL_P.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.REL_P.Name = "REL_P"
        Me.REL_P.TabStop = True
        Me.REL_P.UseVisualStyleBackColor = True
        '
        'REL_N
        '
        resources.ApplyResources(Me.REL_N, "REL_N")
        Me.REL_N.AutoCheck = False
        Me.REL_N.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.REL_N.Name = "REL_N"
        Me.REL_N.TabStop = True
        Me.REL_N.UseVisualStyleBackColor = True
        '
        'Home_OK
        '
        resources.ApplyResources(Me.Home_OK, "Home_OK")
        Me.Home_OK.AutoCheck = False
        Me.Home_OK.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Home_OK.Name = "Home_OK"
        Me.Home_OK.TabStop = True
        Me.Home_OK.UseVisualStyleBackColor = False
        '
        'RunState
        '
        resources.ApplyResources(Me.RunState, "RunState")
        Me.TableLayoutPanel1.SetColumnSpan(Me.RunState, 2)
        Me.RunState.ForeColor = System.Drawing.Color.White
        Me.RunState.Name = "RunState"
        '
        'Speed
        '
        resources.ApplyResources(Me.Speed, "Speed")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Speed, 2)
        Me.Speed.ForeColor = System.Drawing.Color.White
        Me.Speed.Name = "Speed"
        '
        'TargetEndPos
        '
        resources.ApplyResources(Me.TargetEndPos, "TargetEndPos")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TargetEndPos, 2)
        Me.TargetEndPos.ForeColor = System.Drawing.Color.White
        Me.TargetEndPos.Name = "TargetEndPos"
        '
        'Position
        '
        resources.ApplyResources(Me.Position, "Position")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Position, 2)
        Me.Position.ForeColor = System.Drawing.Color.White
        Me.Position.Name = "Position"
        '
        'ActualPos
        '
        resources.ApplyResources(Me.ActualPos, "ActualPos")
        Me.TableLayoutPanel1.SetColumnSpan(Me.ActualPos, 2)
        Me.ActualPos.ForeColor = System.Drawing.Color.White
        Me.ActualPos.Name = "ActualPos"
        '
        'Emg
        '
        resources.ApplyResources(Me.Emg, "Emg")
        Me.Emg.AutoCheck = False
        Me.Emg.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Emg.Name = "Emg"
        Me.Emg.TabStop = True
        Me.Emg.UseVisualStyleBackColor = True
        '
        'Busy
        '
        resources.ApplyResources(Me.Busy, "Busy")
        Me.Busy.AutoCheck = False
        Me.Busy.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Busy.Name = "Busy"
        Me.Busy.TabStop = True
        Me.Busy.UseVisualStyleBackColor = True
        '
        '回零
        '
        resources.ApplyResources(Me.回零, "回零")
        Me.回零.BackColor = System.Drawing.Color.Peru
        Me.回零.Door = False
        Me.回零.DoorNum = 0
        Me.回零.EEnabled = False
        Me.回零.ForeColor = System.Drawing.Color.White
        Me.回零.Manual = True
        Me.回零.ManualNum = 0
        Me.回零.Name = "回零"
        Me.TableLayoutPanel1.SetRowSpan(Me.回零, 2)
        Me.回零.TabStop = False
        Me.回零.UserNum = Global.GALVANO.Module1._User.景泰
        Me.回零.UseVisualStyleBackColor = False
        '
        'Stop_
        '
        resources.ApplyResources(Me.Stop_, "Stop_")
        Me.Stop_.BackColor = System.Drawing.Color.Peru
        Me.Stop_.Door = False
        Me.Stop_.DoorNum = 0
        Me.Stop_.EEnabled = False
        Me.Stop_.ForeColor = System.Drawing.Color.White
        Me.Stop_.Manual = True
        Me.Stop_.ManualNum = 0
        Me.Stop_.Name = "Stop_"
        Me.TableLayoutPanel1.SetRowSpan(Me.Stop_, 2)
        Me.Stop_.TabStop = False
        Me.Stop_.UserNum = Global.GALVANO.Module1._User.景泰
        Me.Stop_.UseVisualStyleBackColor = False
        '
        'ZERO
        '
        resources.ApplyResources(Me.ZERO, "ZERO")
        Me.ZERO.BackColor = System.Drawing.Color.Peru
        Me.ZERO.Door = False
        Me.ZERO.DoorNum = 0
        Me.ZERO.EEnabled = False
        Me.ZERO.ForeColor = System.Drawing.Color.White
        Me.ZERO.Manual = True
        Me.ZERO.ManualNum = 0
        Me.ZERO.Name = "ZERO"
        Me.TableLayoutPanel1.SetRowSpan(Me.ZERO, 2)
        Me.ZERO.TabStop = False
        Me.ZERO.UserNum = Global.GALVANO.Module1._User.景泰
        Me.ZERO.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel4.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.TypeLabel, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBox1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Remarks, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label28, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 3, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'TypeLabel
        '
        resources.ApplyResources(Me.TypeLabel, "TypeLabel")
        Me.TypeLabel.ForeColor = System.Drawing.Color.White
        Me.TypeLabel.Name = "TypeLabel"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.EEnabled = True
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {resources.GetString("ComboBox1.Items"), resources.GetString("ComboBox1.Items1"), resources.GetString("ComboBox1.Items2"), resources.GetString("ComboBox1.Items3"), resources.GetString("ComboBox1.Items4"), resources.GetString("ComboBox1.Items5"), resources.GetString("ComboBox1.Items6"), resources.GetString("ComboBox1.Items7"), resources.GetString("ComboBox1.Items8"), resources.GetString("ComboBox1.Items9"), resources.GetString("ComboBox1.Items10"), resources.GetString("ComboBox1.Items11")})
        Me.ComboBox1.Manual = False
        Me.ComboBox1.ManualNum = 0
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabStop = False
        Me.ComboBox1.UserNum = Global.GALVANO.Module1._User.来宾
        '
        'Remarks
        '
        resources.ApplyResources(Me.Remarks, "Remarks")
        Me.Remarks.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Remarks.EEnabled = True
        Me.Remarks.Manual = False
        Me.Remarks.ManualNum = 0
        Me.Remarks.Name = "Remarks"
        Me.Remarks.TabStop = False
        Me.Remarks.UserNum = Global.GALVANO.Module1._User.景泰
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Name = "Label28"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'WmxDMCForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WmxDMCForm"
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        CType(Me.RatioNumerator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RatioDenominator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RLimit_D, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RLimit_U, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Acc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Max_Vel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox18.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.JOG_Slow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JOG_Fast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        CType(Me.HomeShiftDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Home_Vel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Home_Acc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Home_Pos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
