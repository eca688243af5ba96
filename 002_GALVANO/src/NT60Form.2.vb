Namespace GALVANO
Partial Public Class NT60Form

    Inherits PLCForm


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.MotorDir = New GALVANO.MyTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Subdivide = New GALVANO.MyTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TurnDistance = New GALVANO.MyTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.MaxVel = New GALVANO.MyTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Acc = New GALVANO.MyTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Dec = New GALVANO.MyTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Save = New GALVANO.MyButton()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.JOG_Slow = New GALVANO.MyTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.PlcButton1 = New GALVANO.MyButton()
        Me.PlcButton2 = New GALVANO.MyButton()
        Me.PlcButton3 = New GALVANO.MyButton()
        Me.JOG_Fast = New GALVANO.MyTextBox()
        Me.JOG_Acc = New GALVANO.MyTextBox()
        Me.JOG_Dec = New GALVANO.MyTextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Home_HighVel = New GALVANO.MyTextBox()
        Me.Home_SolwVel = New GALVANO.MyTextBox()
        Me.Home_Acc = New GALVANO.MyTextBox()
        Me.HomeOffset = New GALVANO.MyTextBox()
        Me.Home_Mode = New GALVANO.MyComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TrackingErr = New GALVANO.MyLabel()
        Me.Servo_On = New GALVANO.MyRadioButton()
        Me.Homeing = New System.Windows.Forms.RadioButton()
        Me.AlmCode = New GALVANO.MyLabel()
        Me.Busy = New System.Windows.Forms.RadioButton()
        Me.Home_OK = New System.Windows.Forms.RadioButton()
        Me.INP = New System.Windows.Forms.RadioButton()
        Me.EL_P = New System.Windows.Forms.RadioButton()
        Me.EL_N = New System.Windows.Forms.RadioButton()
        Me.ALM = New System.Windows.Forms.RadioButton()
        Me.JOG_N = New System.Windows.Forms.RadioButton()
        Me.Speed = New GALVANO.MyLabel()
        Me.TargetEndPos = New GALVANO.MyLabel()
        Me.Position = New GALVANO.MyLabel()
        Me.ActualPos = New GALVANO.MyLabel()
        Me.EncoderPos = New GALVANO.MyLabel()
        Me.JOG_P = New System.Windows.Forms.RadioButton()
        Me.JOG_Fast_0 = New System.Windows.Forms.RadioButton()
        Me.Stop_ = New GALVANO.MyButton()
        Me.回零 = New GALVANO.MyButton()
        Me.BusVoltage = New GALVANO.MyLabel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox1 = New GALVANO.MyComboBox()
        Me.Remarks = New GALVANO.MyTextBox_()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox3, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox18, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox4, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox1, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(687, 333)
        Me.TableLayoutPanel4.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel11)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(5, 31)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.TableLayoutPanel4.SetRowSpan(Me.GroupBox3, 2)
        Me.GroupBox3.Size = New System.Drawing.Size(195, 297)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "参数"
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.ColumnCount = 3
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.Label20, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.MotorDir, 1, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label9, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Subdivide, 1, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label15, 2, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.TurnDistance, 1, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.Label5, 2, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.Label16, 0, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.MaxVel, 1, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.Label17, 2, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.Label7, 0, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.Acc, 1, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.Label8, 2, 4)
        Me.TableLayoutPanel11.Controls.Add(Me.Label13, 0, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.Dec, 1, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.Label14, 2, 5)
        Me.TableLayoutPanel11.Controls.Add(Me.Save, 1, 7)
        Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel11.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel11.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 9
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(189, 277)
        Me.TableLayoutPanel11.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(3, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 12)
        Me.Label20.TabIndex = 50
        Me.Label20.Text = "电机方向"
        '
        'MotorDir
        '
        Me.MotorDir.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MotorDir.BackColor = System.Drawing.Color.Black
        Me.MotorDir.DecimalPlaces = 0
        Me.MotorDir.EEnabled = True
        Me.MotorDir.ForeColor = System.Drawing.Color.White
        Me.MotorDir.Location = New System.Drawing.Point(62, 4)
        Me.MotorDir.Manual = False
        Me.MotorDir.ManualNum = 0
        Me.MotorDir.MaxNum = 1.0R
        Me.MotorDir.MinNum = 0.0R
        Me.MotorDir.Name = "MotorDir"
        Me.MotorDir.ReadOnly = True
        Me.MotorDir.Size = New System.Drawing.Size(70, 21)
        Me.MotorDir.TabIndex = 51
        Me.MotorDir.TabStop = False
        Me.MotorDir.Text = "0"
        Me.MotorDir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MotorDir.UserNum = GALVANO.Module1._User.景泰
        Me.MotorDir.ZShowText = ""
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(27, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "细分"
        '
        'Subdivide
        '
        Me.Subdivide.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Subdivide.BackColor = System.Drawing.Color.Black
        Me.Subdivide.DecimalPlaces = 0
        Me.Subdivide.EEnabled = True
        Me.Subdivide.ForeColor = System.Drawing.Color.White
        Me.Subdivide.Location = New System.Drawing.Point(62, 34)
        Me.Subdivide.Manual = False
        Me.Subdivide.ManualNum = 0
        Me.Subdivide.MaxNum = 32000.0R
        Me.Subdivide.MinNum = 1.0R
        Me.Subdivide.Name = "Subdivide"
        Me.Subdivide.ReadOnly = True
        Me.Subdivide.Size = New System.Drawing.Size(70, 21)
        Me.Subdivide.TabIndex = 42
        Me.Subdivide.TabStop = False
        Me.Subdivide.Text = "0"
        Me.Subdivide.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Subdivide.UserNum = GALVANO.Module1._User.景泰
        Me.Subdivide.ZShowText = ""
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(138, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(23, 12)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "pul"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(3, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "转动惯量"
        '
        'TurnDistance
        '
        Me.TurnDistance.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TurnDistance.BackColor = System.Drawing.Color.Black
        Me.TurnDistance.DecimalPlaces = 3
        Me.TurnDistance.EEnabled = True
        Me.TurnDistance.ForeColor = System.Drawing.Color.White
        Me.TurnDistance.Location = New System.Drawing.Point(62, 64)
        Me.TurnDistance.Manual = False
        Me.TurnDistance.ManualNum = 0
        Me.TurnDistance.MaxNum = 1000.0R
        Me.TurnDistance.MinNum = 0.001R
        Me.TurnDistance.Name = "TurnDistance"
        Me.TurnDistance.ReadOnly = True
        Me.TurnDistance.Size = New System.Drawing.Size(70, 21)
        Me.TurnDistance.TabIndex = 46
        Me.TurnDistance.TabStop = False
        Me.TurnDistance.Text = "0"
        Me.TurnDistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TurnDistance.UserNum = GALVANO.Module1._User.景泰
        Me.TurnDistance.ZShowText = ""
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(138, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "mm"
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(3, 99)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "最大速度"
        '
        'MaxVel
        '
        Me.MaxVel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MaxVel.BackColor = System.Drawing.Color.Black
        Me.MaxVel.DecimalPlaces = 0
        Me.MaxVel.EEnabled = True
        Me.MaxVel.ForeColor = System.Drawing.Color.White
        Me.MaxVel.Location = New System.Drawing.Point(62, 94)
        Me.MaxVel.Manual = False
        Me.MaxVel.ManualNum = 0
        Me.MaxVel.MaxNum = 1000.0R
        Me.MaxVel.MinNum = 1.0R
        Me.MaxVel.Name = "MaxVel"
        Me.MaxVel.ReadOnly = True
        Me.MaxVel.Size = New System.Drawing.Size(70, 21)
        Me.MaxVel.TabIndex = 43
        Me.MaxVel.TabStop = False
        Me.MaxVel.Text = "0"
        Me.MaxVel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MaxVel.UserNum = GALVANO.Module1._User.景泰
        Me.MaxVel.ZShowText = ""
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(138, 99)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 12)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "kHz2"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(15, 129)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "加速度"
        '
        'Acc
        '
        Me.Acc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Acc.BackColor = System.Drawing.Color.Black
        Me.Acc.DecimalPlaces = 0
        Me.Acc.EEnabled = True
        Me.Acc.ForeColor = System.Drawing.Color.White
        Me.Acc.Location = New System.Drawing.Point(62, 124)
        Me.Acc.Manual = False
        Me.Acc.ManualNum = 0
        Me.Acc.MaxNum = 10000.0R
        Me.Acc.MinNum = 1.0R
        Me.Acc.Name = "Acc"
        Me.Acc.ReadOnly = True
        Me.Acc.Size = New System.Drawing.Size(70, 21)
        Me.Acc.TabIndex = 44
        Me.Acc.TabStop = False
        Me.Acc.Text = "0"
        Me.Acc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Acc.UserNum = GALVANO.Module1._User.景泰
        Me.Acc.ZShowText = ""
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(138, 129)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "pul/s2"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(15, 159)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "减速度"
        '
        'Dec
        '
        Me.Dec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Dec.BackColor = System.Drawing.Color.Black
        Me.Dec.DecimalPlaces = 0
        Me.Dec.EEnabled = True
        Me.Dec.ForeColor = System.Drawing.Color.White
        Me.Dec.Location = New System.Drawing.Point(62, 154)
        Me.Dec.Manual = False
        Me.Dec.ManualNum = 0
        Me.Dec.MaxNum = 10000.0R
        Me.Dec.MinNum = 1.0R
        Me.Dec.Name = "Dec"
        Me.Dec.ReadOnly = True
        Me.Dec.Size = New System.Drawing.Size(70, 21)
        Me.Dec.TabIndex = 45
        Me.Dec.TabStop = False
        Me.Dec.Text = "0"
        Me.Dec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Dec.UserNum = GALVANO.Module1._User.景泰
        Me.Dec.ZShowText = ""
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(138, 159)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 12)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "pul/s2"
        '
        'Save
        '
        Me.Save.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Save.BackColor = System.Drawing.Color.Peru
        Me.Save.Door = False
        Me.Save.DoorNum = 0
        Me.Save.EEnabled = False
        Me.Save.ForeColor = System.Drawing.Color.White
        Me.Save.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Save.Location = New System.Drawing.Point(73, 226)
        Me.Save.Manual = True
        Me.Save.ManualNum = 0
        Me.Save.Margin = New System.Windows.Forms.Padding(5, 1, 5, 1)
        Me.Save.Name = "Save"
        Me.TableLayoutPanel11.SetRowSpan(Me.Save, 2)
        Me.Save.Size = New System.Drawing.Size(48, 35)
        Me.Save.TabIndex = 173
        Me.Save.TabStop = False
        Me.Save.Text = "保存"
        Me.Save.UserNum = GALVANO.Module1._User.景泰
        Me.Save.UseVisualStyleBackColor = False
        '
        'GroupBox18
        '
        Me.GroupBox18.BackColor = System.Drawing.Color.Black
        Me.GroupBox18.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox18.ForeColor = System.Drawing.Color.White
        Me.GroupBox18.Location = New System.Drawing.Point(210, 31)
        Me.GroupBox18.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(195, 143)
        Me.GroupBox18.TabIndex = 19
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "点动"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label24, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.JOG_Slow, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label23, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label22, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label21, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label122, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label120, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label123, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcButton1, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcButton2, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcButton3, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.JOG_Fast, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.JOG_Acc, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.JOG_Dec, 1, 3)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 5
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(189, 123)
        Me.TableLayoutPanel3.TabIndex = 25
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label24.AutoSize = True
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(136, 30)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(29, 12)
        Me.Label24.TabIndex = 176
        Me.Label24.Text = "kHz2"
        '
        'JOG_Slow
        '
        Me.JOG_Slow.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.JOG_Slow.BackColor = System.Drawing.Color.Black
        Me.JOG_Slow.DecimalPlaces = 0
        Me.JOG_Slow.EEnabled = True
        Me.JOG_Slow.ForeColor = System.Drawing.Color.White
        Me.JOG_Slow.Location = New System.Drawing.Point(59, 27)
        Me.JOG_Slow.Manual = False
        Me.JOG_Slow.ManualNum = 0
        Me.JOG_Slow.MaxNum = 100.0R
        Me.JOG_Slow.MinNum = 0.1R
        Me.JOG_Slow.Name = "JOG_Slow"
        Me.JOG_Slow.ReadOnly = True
        Me.JOG_Slow.Size = New System.Drawing.Size(70, 21)
        Me.JOG_Slow.TabIndex = 175
        Me.JOG_Slow.TabStop = False
        Me.JOG_Slow.Text = "0"
        Me.JOG_Slow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JOG_Slow.UserNum = GALVANO.Module1._User.景泰
        Me.JOG_Slow.ZShowText = ""
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(24, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 174
        Me.Label6.Text = "慢速"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(136, 78)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 12)
        Me.Label23.TabIndex = 173
        Me.Label23.Text = "pul/s2"
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(136, 54)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 12)
        Me.Label22.TabIndex = 172
        Me.Label22.Text = "pul/s2"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(12, 78)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(41, 12)
        Me.Label21.TabIndex = 171
        Me.Label21.Text = "减速度"
        '
        'Label122
        '
        Me.Label122.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label122.AutoSize = True
        Me.Label122.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label122.Location = New System.Drawing.Point(24, 6)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(29, 12)
        Me.Label122.TabIndex = 0
        Me.Label122.Text = "快速"
        '
        'Label120
        '
        Me.Label120.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label120.AutoSize = True
        Me.Label120.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label120.Location = New System.Drawing.Point(12, 54)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(41, 12)
        Me.Label120.TabIndex = 3
        Me.Label120.Text = "加速度"
        '
        'Label123
        '
        Me.Label123.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label123.AutoSize = True
        Me.Label123.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label123.Location = New System.Drawing.Point(136, 6)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(29, 12)
        Me.Label123.TabIndex = 2
        Me.Label123.Text = "kHz2"
        '
        'PlcButton1
        '
        Me.PlcButton1.BackColor = System.Drawing.SystemColors.Control
        Me.PlcButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PlcButton1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlcButton1.Door = True
        Me.PlcButton1.DoorNum = 0
        Me.PlcButton1.EEnabled = True
        Me.PlcButton1.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.PlcButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PlcButton1.ImageIndex = 4
        Me.PlcButton1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButton1.Location = New System.Drawing.Point(1, 97)
        Me.PlcButton1.Manual = True
        Me.PlcButton1.ManualNum = 0
        Me.PlcButton1.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButton1.Name = "PlcButton1"
        Me.PlcButton1.Size = New System.Drawing.Size(54, 25)
        Me.PlcButton1.TabIndex = 15
        Me.PlcButton1.TabStop = False
        Me.PlcButton1.Text = "反向≥"
        Me.PlcButton1.UserNum = GALVANO.Module1._User.景泰
        Me.PlcButton1.UseVisualStyleBackColor = False
        '
        'PlcButton2
        '
        Me.PlcButton2.BackColor = System.Drawing.SystemColors.Control
        Me.PlcButton2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PlcButton2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlcButton2.Door = True
        Me.PlcButton2.DoorNum = 0
        Me.PlcButton2.EEnabled = True
        Me.PlcButton2.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.PlcButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PlcButton2.ImageIndex = 6
        Me.PlcButton2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButton2.Location = New System.Drawing.Point(134, 97)
        Me.PlcButton2.Manual = True
        Me.PlcButton2.ManualNum = 0
        Me.PlcButton2.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButton2.Name = "PlcButton2"
        Me.PlcButton2.Size = New System.Drawing.Size(54, 25)
        Me.PlcButton2.TabIndex = 16
        Me.PlcButton2.TabStop = False
        Me.PlcButton2.Text = "正向>"
        Me.PlcButton2.UserNum = GALVANO.Module1._User.景泰
        Me.PlcButton2.UseVisualStyleBackColor = False
        '
        'PlcButton3
        '
        Me.PlcButton3.BackColor = System.Drawing.SystemColors.Control
        Me.PlcButton3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PlcButton3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlcButton3.Door = False
        Me.PlcButton3.DoorNum = 0
        Me.PlcButton3.EEnabled = True
        Me.PlcButton3.Font = New System.Drawing.Font("宋体", 10.5!)
        Me.PlcButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PlcButton3.ImageIndex = 0
        Me.PlcButton3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButton3.Location = New System.Drawing.Point(57, 97)
        Me.PlcButton3.Manual = True
        Me.PlcButton3.ManualNum = 0
        Me.PlcButton3.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButton3.Name = "PlcButton3"
        Me.PlcButton3.Size = New System.Drawing.Size(75, 25)
        Me.PlcButton3.TabIndex = 170
        Me.PlcButton3.TabStop = False
        Me.PlcButton3.Text = "慢速"
        Me.PlcButton3.UserNum = GALVANO.Module1._User.景泰
        Me.PlcButton3.UseVisualStyleBackColor = False
        '
        'JOG_Fast
        '
        Me.JOG_Fast.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.JOG_Fast.BackColor = System.Drawing.Color.Black
        Me.JOG_Fast.DecimalPlaces = 0
        Me.JOG_Fast.EEnabled = True
        Me.JOG_Fast.ForeColor = System.Drawing.Color.White
        Me.JOG_Fast.Location = New System.Drawing.Point(59, 3)
        Me.JOG_Fast.Manual = False
        Me.JOG_Fast.ManualNum = 0
        Me.JOG_Fast.MaxNum = 100.0R
        Me.JOG_Fast.MinNum = 0.1R
        Me.JOG_Fast.Name = "JOG_Fast"
        Me.JOG_Fast.ReadOnly = True
        Me.JOG_Fast.Size = New System.Drawing.Size(70, 21)
        Me.JOG_Fast.TabIndex = 52
        Me.JOG_Fast.TabStop = False
        Me.JOG_Fast.Text = "0"
        Me.JOG_Fast.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JOG_Fast.UserNum = GALVANO.Module1._User.景泰
        Me.JOG_Fast.ZShowText = ""
        '
        'JOG_Acc
        '
        Me.JOG_Acc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.JOG_Acc.BackColor = System.Drawing.Color.Black
        Me.JOG_Acc.DecimalPlaces = 0
        Me.JOG_Acc.EEnabled = True
        Me.JOG_Acc.ForeColor = System.Drawing.Color.White
        Me.JOG_Acc.Location = New System.Drawing.Point(59, 51)
        Me.JOG_Acc.Manual = False
        Me.JOG_Acc.ManualNum = 0
        Me.JOG_Acc.MaxNum = 10000.0R
        Me.JOG_Acc.MinNum = 1.0R
        Me.JOG_Acc.Name = "JOG_Acc"
        Me.JOG_Acc.ReadOnly = True
        Me.JOG_Acc.Size = New System.Drawing.Size(70, 21)
        Me.JOG_Acc.TabIndex = 52
        Me.JOG_Acc.TabStop = False
        Me.JOG_Acc.Text = "0"
        Me.JOG_Acc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JOG_Acc.UserNum = GALVANO.Module1._User.景泰
        Me.JOG_Acc.ZShowText = ""
        '
        'JOG_Dec
        '
        Me.JOG_Dec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.JOG_Dec.BackColor = System.Drawing.Color.Black
        Me.JOG_Dec.DecimalPlaces = 0
        Me.JOG_Dec.EEnabled = True
        Me.JOG_Dec.ForeColor = System.Drawing.Color.White
        Me.JOG_Dec.Location = New System.Drawing.Point(59, 75)
        Me.JOG_Dec.Manual = False
        Me.JOG_Dec.ManualNum = 0
        Me.JOG_Dec.MaxNum = 10000.0R
        Me.JOG_Dec.MinNum = 1.0R
        Me.JOG_Dec.Name = "JOG_Dec"
        Me.JOG_Dec.ReadOnly = True
        Me.JOG_Dec.Size = New System.Drawing.Size(70, 21)
        Me.JOG_Dec.TabIndex = 52
        Me.JOG_Dec.TabStop = False
        Me.JOG_Dec.Text = "0"
        Me.JOG_Dec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JOG_Dec.UserNum = GALVANO.Module1._User.景泰
        Me.JOG_Dec.ZShowText = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel7)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.ForeColor = System.Drawing.Color.White
        Me.GroupBox4.Location = New System.Drawing.Point(210, 184)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(195, 144)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "回零"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.Label11, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label12, 2, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label30, 0, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Label31, 2, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Label106, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label107, 2, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label4, 2, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_HighVel, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_SolwVel, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_Acc, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.HomeOffset, 1, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Home_Mode, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 5
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(189, 124)
        Me.TableLayoutPanel7.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(15, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "模式"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(126, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 12)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "kHz2"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(15, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "方向"
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(15, 104)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(29, 12)
        Me.Label30.TabIndex = 22
        Me.Label30.Text = "偏移"
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label31.AutoSize = True
        Me.Label31.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label31.Location = New System.Drawing.Point(126, 104)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(17, 12)
        Me.Label31.TabIndex = 23
        Me.Label31.Text = "mm"
        '
        'Label106
        '
        Me.Label106.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label106.AutoSize = True
        Me.Label106.ForeColor = System.Drawing.Color.White
        Me.Label106.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label106.Location = New System.Drawing.Point(3, 78)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(41, 12)
        Me.Label106.TabIndex = 19
        Me.Label106.Text = "加速度"
        '
        'Label107
        '
        Me.Label107.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label107.AutoSize = True
        Me.Label107.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label107.Location = New System.Drawing.Point(126, 78)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(35, 12)
        Me.Label107.TabIndex = 20
        Me.Label107.Text = "pul/s2"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(15, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "慢速"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(126, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "kHz2"
        '
        'Home_HighVel
        '
        Me.Home_HighVel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Home_HighVel.BackColor = System.Drawing.Color.Black
        Me.Home_HighVel.DecimalPlaces = 0
        Me.Home_HighVel.EEnabled = True
        Me.Home_HighVel.ForeColor = System.Drawing.Color.White
        Me.Home_HighVel.Location = New System.Drawing.Point(50, 27)
        Me.Home_HighVel.Manual = False
        Me.Home_HighVel.ManualNum = 0
        Me.Home_HighVel.MaxNum = 100.0R
        Me.Home_HighVel.MinNum = 0.1R
        Me.Home_HighVel.Name = "Home_HighVel"
        Me.Home_HighVel.ReadOnly = True
        Me.Home_HighVel.Size = New System.Drawing.Size(70, 21)
        Me.Home_HighVel.TabIndex = 47
        Me.Home_HighVel.TabStop = False
        Me.Home_HighVel.Text = "0"
        Me.Home_HighVel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Home_HighVel.UserNum = GALVANO.Module1._User.景泰
        Me.Home_HighVel.ZShowText = ""
        '
        'Home_SolwVel
        '
        Me.Home_SolwVel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Home_SolwVel.BackColor = System.Drawing.Color.Black
        Me.Home_SolwVel.DecimalPlaces = 0
        Me.Home_SolwVel.EEnabled = True
        Me.Home_SolwVel.ForeColor = System.Drawing.Color.White
        Me.Home_SolwVel.Location = New System.Drawing.Point(50, 51)
        Me.Home_SolwVel.Manual = False
        Me.Home_SolwVel.ManualNum = 0
        Me.Home_SolwVel.MaxNum = 100.0R
        Me.Home_SolwVel.MinNum = 0.1R
        Me.Home_SolwVel.Name = "Home_SolwVel"
        Me.Home_SolwVel.ReadOnly = True
        Me.Home_SolwVel.Size = New System.Drawing.Size(70, 21)
        Me.Home_SolwVel.TabIndex = 47
        Me.Home_SolwVel.TabStop = False
        Me.Home_SolwVel.Text = "0"
        Me.Home_SolwVel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Home_SolwVel.UserNum = GALVANO.Module1._User.景泰
        Me.Home_SolwVel.ZShowText = ""
        '
        'Home_Acc
        '
        Me.Home_Acc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Home_Acc.BackColor = System.Drawing.Color.Black
        Me.Home_Acc.DecimalPlaces = 0
        Me.Home_Acc.EEnabled = True
        Me.Home_Acc.ForeColor = System.Drawing.Color.White
        Me.Home_Acc.Location = New System.Drawing.Point(50, 75)
        Me.Home_Acc.Manual = False
        Me.Home_Acc.ManualNum = 0
        Me.Home_Acc.MaxNum = 10000.0R
        Me.Home_Acc.MinNum = 1.0R
        Me.Home_Acc.Name = "Home_Acc"
        Me.Home_Acc.ReadOnly = True
        Me.Home_Acc.Size = New System.Drawing.Size(70, 21)
        Me.Home_Acc.TabIndex = 47
        Me.Home_Acc.TabStop = False
        Me.Home_Acc.Text = "0"
        Me.Home_Acc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Home_Acc.UserNum = GALVANO.Module1._User.景泰
        Me.Home_Acc.ZShowText = ""
        '
        'HomeOffset
        '
        Me.HomeOffset.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.HomeOffset.BackColor = System.Drawing.Color.Black
        Me.HomeOffset.DecimalPlaces = 0
        Me.HomeOffset.EEnabled = True
        Me.HomeOffset.ForeColor = System.Drawing.Color.White
        Me.HomeOffset.Location = New System.Drawing.Point(50, 99)
        Me.HomeOffset.Manual = False
        Me.HomeOffset.ManualNum = 0
        Me.HomeOffset.MaxNum = 1000.0R
        Me.HomeOffset.MinNum = -1000.0R
        Me.HomeOffset.Name = "HomeOffset"
        Me.HomeOffset.ReadOnly = True
        Me.HomeOffset.Size = New System.Drawing.Size(70, 21)
        Me.HomeOffset.TabIndex = 48
        Me.HomeOffset.TabStop = False
        Me.HomeOffset.Text = "0"
        Me.HomeOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HomeOffset.UserNum = GALVANO.Module1._User.景泰
        Me.HomeOffset.ZShowText = ""
        '
        'Home_Mode
        '
        Me.Home_Mode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Home_Mode.BackColor = System.Drawing.Color.Black
        Me.Home_Mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Home_Mode.EEnabled = True
        Me.Home_Mode.ForeColor = System.Drawing.Color.White
        Me.Home_Mode.Location = New System.Drawing.Point(50, 3)
        Me.Home_Mode.Manual = False
        Me.Home_Mode.ManualNum = 0
        Me.Home_Mode.Name = "Home_Mode"
        Me.Home_Mode.Size = New System.Drawing.Size(70, 20)
        Me.Home_Mode.TabIndex = 47
        Me.Home_Mode.TabStop = False
        Me.Home_Mode.UserNum = GALVANO.Module1._User.景泰
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(415, 31)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.TableLayoutPanel4.SetRowSpan(Me.GroupBox1, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(267, 297)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "监控"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Black
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00001!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.TrackingErr, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Servo_On, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Homeing, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.AlmCode, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Busy, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Home_OK, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.INP, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.EL_P, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.EL_N, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ALM, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.JOG_N, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Speed, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TargetEndPos, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Position, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.ActualPos, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.EncoderPos, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.JOG_P, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.JOG_Fast_0, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Stop_, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.回零, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.BusVoltage, 0, 11)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 12
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(261, 277)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'TrackingErr
        '
        Me.TrackingErr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TrackingErr.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.TrackingErr, 2)
        Me.TrackingErr.ForeColor = System.Drawing.Color.White
        Me.TrackingErr.Headlinet = "拖尾误差:"
        Me.TrackingErr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TrackingErr.Location = New System.Drawing.Point(3, 235)
        Me.TrackingErr.Name = "TrackingErr"
        Me.TrackingErr.Size = New System.Drawing.Size(101, 12)
        Me.TrackingErr.TabIndex = 179
        Me.TrackingErr.Text = "0"
        Me.TrackingErr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Servo_On
        '
        Me.Servo_On.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Servo_On.AutoCheck = False
        Me.Servo_On.AutoSize = True
        Me.Servo_On.EEnabled = True
        Me.Servo_On.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Servo_On.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Servo_On.Location = New System.Drawing.Point(186, 3)
        Me.Servo_On.Manual = True
        Me.Servo_On.ManualNum = 0
        Me.Servo_On.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.Servo_On.Name = "Servo_On"
        Me.Servo_On.Size = New System.Drawing.Size(71, 16)
        Me.Servo_On.TabIndex = 176
        Me.Servo_On.TabStop = True
        Me.Servo_On.Text = "使能输出"
        Me.Servo_On.UserNum = GALVANO.Module1._User.景泰
        Me.Servo_On.UseVisualStyleBackColor = True
        '
        'Homeing
        '
        Me.Homeing.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Homeing.AutoCheck = False
        Me.Homeing.AutoSize = True
        Me.Homeing.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Homeing.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Homeing.Location = New System.Drawing.Point(186, 26)
        Me.Homeing.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.Homeing.Name = "Homeing"
        Me.Homeing.Size = New System.Drawing.Size(65, 16)
        Me.Homeing.TabIndex = 16
        Me.Homeing.TabStop = True
        Me.Homeing.Text = "Homeing"
        Me.Homeing.UseVisualStyleBackColor = True
        '
        'AlmCode
        '
        Me.AlmCode.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AlmCode.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.AlmCode, 3)
        Me.AlmCode.ForeColor = System.Drawing.Color.White
        Me.AlmCode.Headlinet = "错误代码:"
        Me.AlmCode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AlmCode.Location = New System.Drawing.Point(3, 97)
        Me.AlmCode.Name = "AlmCode"
        Me.AlmCode.Size = New System.Drawing.Size(65, 12)
        Me.AlmCode.TabIndex = 178
        Me.AlmCode.Text = "0"
        '
        'Busy
        '
        Me.Busy.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Busy.AutoCheck = False
        Me.Busy.AutoSize = True
        Me.Busy.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Busy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Busy.Location = New System.Drawing.Point(98, 49)
        Me.Busy.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.Busy.Name = "Busy"
        Me.Busy.Size = New System.Drawing.Size(47, 16)
        Me.Busy.TabIndex = 8
        Me.Busy.TabStop = True
        Me.Busy.Text = "Busy"
        Me.Busy.UseVisualStyleBackColor = True
        '
        'Home_OK
        '
        Me.Home_OK.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Home_OK.AutoCheck = False
        Me.Home_OK.AutoSize = True
        Me.Home_OK.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Home_OK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Home_OK.Location = New System.Drawing.Point(98, 26)
        Me.Home_OK.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.Home_OK.Name = "Home_OK"
        Me.Home_OK.Size = New System.Drawing.Size(59, 16)
        Me.Home_OK.TabIndex = 4
        Me.Home_OK.TabStop = True
        Me.Home_OK.Text = "回零完成"
        Me.Home_OK.UseVisualStyleBackColor = False
        '
        'INP
        '
        Me.INP.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.INP.AutoCheck = False
        Me.INP.AutoSize = True
        Me.INP.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.INP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.INP.Location = New System.Drawing.Point(98, 3)
        Me.INP.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.INP.Name = "INP"
        Me.INP.Size = New System.Drawing.Size(41, 16)
        Me.INP.TabIndex = 26
        Me.INP.TabStop = True
        Me.INP.Text = "INP"
        Me.INP.UseVisualStyleBackColor = True
        '
        'EL_P
        '
        Me.EL_P.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.EL_P.AutoCheck = False
        Me.EL_P.AutoSize = True
        Me.EL_P.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.EL_P.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.EL_P.Location = New System.Drawing.Point(10, 3)
        Me.EL_P.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.EL_P.Name = "EL_P"
        Me.EL_P.Size = New System.Drawing.Size(41, 16)
        Me.EL_P.TabIndex = 4
        Me.EL_P.TabStop = True
        Me.EL_P.Text = "EL+"
        Me.EL_P.UseVisualStyleBackColor = True
        '
        'EL_N
        '
        Me.EL_N.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.EL_N.AutoCheck = False
        Me.EL_N.AutoSize = True
        Me.EL_N.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.EL_N.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.EL_N.Location = New System.Drawing.Point(10, 26)
        Me.EL_N.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.EL_N.Name = "EL_N"
        Me.EL_N.Size = New System.Drawing.Size(41, 16)
        Me.EL_N.TabIndex = 8
        Me.EL_N.TabStop = True
        Me.EL_N.Text = "EL-"
        Me.EL_N.UseVisualStyleBackColor = True
        '
        'ALM
        '
        Me.ALM.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ALM.AutoCheck = False
        Me.ALM.AutoSize = True
        Me.ALM.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.ALM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ALM.Location = New System.Drawing.Point(10, 49)
        Me.ALM.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.ALM.Name = "ALM"
        Me.ALM.Size = New System.Drawing.Size(41, 16)
        Me.ALM.TabIndex = 27
        Me.ALM.TabStop = True
        Me.ALM.Text = "ALM"
        Me.ALM.UseVisualStyleBackColor = True
        '
        'JOG_N
        '
        Me.JOG_N.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.JOG_N.AutoCheck = False
        Me.JOG_N.AutoSize = True
        Me.JOG_N.ForeColor = System.Drawing.Color.DodgerBlue
        Me.JOG_N.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.JOG_N.Location = New System.Drawing.Point(186, 72)
        Me.JOG_N.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.JOG_N.Name = "JOG_N"
        Me.JOG_N.Size = New System.Drawing.Size(47, 16)
        Me.JOG_N.TabIndex = 28
        Me.JOG_N.TabStop = True
        Me.JOG_N.Text = "JOG-"
        Me.JOG_N.UseVisualStyleBackColor = True
        '
        'Speed
        '
        Me.Speed.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Speed.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Speed, 2)
        Me.Speed.ForeColor = System.Drawing.Color.White
        Me.Speed.Headlinet = "速度:"
        Me.Speed.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Speed.Location = New System.Drawing.Point(3, 120)
        Me.Speed.Name = "Speed"
        Me.Speed.Size = New System.Drawing.Size(113, 12)
        Me.Speed.TabIndex = 48
        Me.Speed.Text = "0"
        '
        'TargetEndPos
        '
        Me.TargetEndPos.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TargetEndPos.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.TargetEndPos, 2)
        Me.TargetEndPos.ForeColor = System.Drawing.Color.White
        Me.TargetEndPos.Headlinet = "目标位置:"
        Me.TargetEndPos.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TargetEndPos.Location = New System.Drawing.Point(3, 143)
        Me.TargetEndPos.Name = "TargetEndPos"
        Me.TargetEndPos.Size = New System.Drawing.Size(101, 12)
        Me.TargetEndPos.TabIndex = 52
        Me.TargetEndPos.Text = "0"
        '
        'Position
        '
        Me.Position.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Position.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Position, 2)
        Me.Position.ForeColor = System.Drawing.Color.White
        Me.Position.Headlinet = "命令位置:"
        Me.Position.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Position.Location = New System.Drawing.Point(3, 166)
        Me.Position.Name = "Position"
        Me.Position.Size = New System.Drawing.Size(101, 12)
        Me.Position.TabIndex = 12
        Me.Position.Text = "0"
        Me.Position.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActualPos
        '
        Me.ActualPos.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActualPos.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.ActualPos, 2)
        Me.ActualPos.ForeColor = System.Drawing.Color.White
        Me.ActualPos.Headlinet = "实时位置:"
        Me.ActualPos.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ActualPos.Location = New System.Drawing.Point(3, 189)
        Me.ActualPos.Name = "ActualPos"
        Me.ActualPos.Size = New System.Drawing.Size(101, 12)
        Me.ActualPos.TabIndex = 67
        Me.ActualPos.Text = "0"
        Me.ActualPos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EncoderPos
        '
        Me.EncoderPos.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.EncoderPos.AutoSize = True
        Me.EncoderPos.BackColor = System.Drawing.Color.Black
        Me.TableLayoutPanel1.SetColumnSpan(Me.EncoderPos, 2)
        Me.EncoderPos.ForeColor = System.Drawing.Color.White
        Me.EncoderPos.Headlinet = "编码器:"
        Me.EncoderPos.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.EncoderPos.Location = New System.Drawing.Point(3, 212)
        Me.EncoderPos.Name = "EncoderPos"
        Me.EncoderPos.Size = New System.Drawing.Size(65, 12)
        Me.EncoderPos.TabIndex = 177
        Me.EncoderPos.Text = "0"
        Me.EncoderPos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JOG_P
        '
        Me.JOG_P.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.JOG_P.AutoCheck = False
        Me.JOG_P.AutoSize = True
        Me.JOG_P.ForeColor = System.Drawing.Color.DodgerBlue
        Me.JOG_P.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.JOG_P.Location = New System.Drawing.Point(186, 49)
        Me.JOG_P.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.JOG_P.Name = "JOG_P"
        Me.JOG_P.Size = New System.Drawing.Size(47, 16)
        Me.JOG_P.TabIndex = 24
        Me.JOG_P.TabStop = True
        Me.JOG_P.Text = "JOG+"
        Me.JOG_P.UseVisualStyleBackColor = True
        '
        'JOG_Fast_0
        '
        Me.JOG_Fast_0.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.JOG_Fast_0.AutoCheck = False
        Me.JOG_Fast_0.AutoSize = True
        Me.JOG_Fast_0.ForeColor = System.Drawing.Color.DodgerBlue
        Me.JOG_Fast_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.JOG_Fast_0.Location = New System.Drawing.Point(98, 72)
        Me.JOG_Fast_0.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.JOG_Fast_0.Name = "JOG_Fast_0"
        Me.JOG_Fast_0.Size = New System.Drawing.Size(71, 16)
        Me.JOG_Fast_0.TabIndex = 32
        Me.JOG_Fast_0.TabStop = True
        Me.JOG_Fast_0.Text = "JOG_Fast"
        Me.JOG_Fast_0.UseVisualStyleBackColor = True
        '
        'Stop_
        '
        Me.Stop_.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Stop_.BackColor = System.Drawing.Color.Peru
        Me.Stop_.Door = False
        Me.Stop_.DoorNum = 0
        Me.Stop_.EEnabled = False
        Me.Stop_.ForeColor = System.Drawing.Color.White
        Me.Stop_.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Stop_.Location = New System.Drawing.Point(194, 166)
        Me.Stop_.Manual = True
        Me.Stop_.ManualNum = 0
        Me.Stop_.Margin = New System.Windows.Forms.Padding(5, 1, 5, 1)
        Me.Stop_.Name = "Stop_"
        Me.TableLayoutPanel1.SetRowSpan(Me.Stop_, 2)
        Me.Stop_.Size = New System.Drawing.Size(48, 35)
        Me.Stop_.TabIndex = 171
        Me.Stop_.TabStop = False
        Me.Stop_.Text = "停止"
        Me.Stop_.UserNum = GALVANO.Module1._User.景泰
        Me.Stop_.UseVisualStyleBackColor = False
        '
        '回零
        '
        Me.回零.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.回零.BackColor = System.Drawing.Color.Peru
        Me.回零.Door = False
        Me.回零.DoorNum = 0
        Me.回零.EEnabled = False
        Me.回零.ForeColor = System.Drawing.Color.White
        Me.回零.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.回零.Location = New System.Drawing.Point(194, 120)
        Me.回零.Manual = True
        Me.回零.ManualNum = 0
        Me.回零.Margin = New System.Windows.Forms.Padding(5, 1, 5, 1)
        Me.回零.Name = "回零"
        Me.TableLayoutPanel1.SetRowSpan(Me.回零, 2)
        Me.回零.Size = New System.Drawing.Size(48, 35)
        Me.回零.TabIndex = 172
        Me.回零.TabStop = False
        Me.回零.Text = "回零"
        Me.回零.UserNum = GALVANO.Module1._User.景泰
        Me.回零.UseVisualStyleBackColor = False
        '
        'BusVoltage
        '
        Me.BusVoltage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BusVoltage.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.BusVoltage, 2)
        Me.BusVoltage.ForeColor = System.Drawing.Color.White
        Me.BusVoltage.Headlinet = "控制器电压:"
        Me.BusVoltage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BusVoltage.Location = New System.Drawing.Point(3, 259)
        Me.BusVoltage.Name = "BusVoltage"
        Me.BusVoltage.Size = New System.Drawing.Size(89, 12)
        Me.BusVoltage.TabIndex = 180
        Me.BusVoltage.Text = "0"
        Me.BusVoltage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel4.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 89.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBox1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Remarks, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label28, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(687, 26)
        Me.TableLayoutPanel2.TabIndex = 22
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.EEnabled = True
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"0", "超程", "绝对", "相对", "速度", "回零", "轴组绝对", "轴组相对", "直线", "暂停", "主动回零", "被动回零"})
        Me.ComboBox1.Location = New System.Drawing.Point(62, 3)
        Me.ComboBox1.Manual = False
        Me.ComboBox1.ManualNum = 0
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(50, 20)
        Me.ComboBox1.TabIndex = 31
        Me.ComboBox1.TabStop = False
        Me.ComboBox1.UserNum = GALVANO.Module1._User.来宾
        '
        'Remarks
        '
        Me.Remarks.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Remarks.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Remarks.EEnabled = True
        Me.Remarks.Location = New System.Drawing.Point(242, 3)
        Me.Remarks.Manual = False
        Me.Remarks.ManualNum = 0
        Me.Remarks.Name = "Remarks"
        Me.Remarks.ReadOnly = True
        Me.Remarks.Size = New System.Drawing.Size(442, 21)
        Me.Remarks.TabIndex = 32
        Me.Remarks.TabStop = False
        Me.Remarks.UserNum = GALVANO.Module1._User.景泰
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(3, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 12)
        Me.Label28.TabIndex = 25
        Me.Label28.Text = "运动模式"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(207, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "注释"
        '
        'NT60Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(687, 333)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "NT60Form"
        Me.Text = "步进电机"
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
