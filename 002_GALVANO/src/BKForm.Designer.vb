Namespace GALVANO
Partial Class BKForm
    Inherits PLCForm

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BKForm))
        Me.Base = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.PlcNumInput22 = New GALVANO.PLCNumInput()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.PlcNumInput20 = New GALVANO.PLCNumInput()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PlcNumInput3 = New GALVANO.PLCNumInput()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PlcNumInput2 = New GALVANO.PLCNumInput()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PlcNumInput1 = New GALVANO.PLCNumInput()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.PlcNumInput24 = New GALVANO.PLCNumInput()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.PlcNumInput25 = New GALVANO.PLCNumInput()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.IC = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.PlcComboBox2 = New GALVANO.PLCComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.PlcNumInput9 = New GALVANO.PLCNumInput()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.PlcNumInput10 = New GALVANO.PLCNumInput()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.PlcNumInput12 = New GALVANO.PLCNumInput()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.PlcNumInput11 = New GALVANO.PLCNumInput()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.PlcNumInput23 = New GALVANO.PLCNumInput()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.PlcNumInput8 = New GALVANO.PLCNumInput()
        Me.MyComboBox1 = New GALVANO.MyComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.PlcNumInput15 = New GALVANO.PLCNumInput()
        Me.PlcComboBox6 = New GALVANO.PLCComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PlcNumInput13 = New GALVANO.PLCNumInput()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PlcNumInput14 = New GALVANO.PLCNumInput()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.PlcNumInput16 = New GALVANO.PLCNumInput()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Vision = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PlcNumInput21 = New GALVANO.PLCNumInput()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Mark_Y = New GALVANO.PLCNumInput()
        Me.Mark_X = New GALVANO.PLCNumInput()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Mark_Z = New GALVANO.PLCNumInput()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.MyComboBox4 = New GALVANO.MyComboBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.ITO = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.PlcNumInput5 = New GALVANO.PLCNumInput()
        Me.PlcNumInput7 = New GALVANO.PLCNumInput()
        Me.PlcNumInput4 = New GALVANO.PLCNumInput()
        Me.PlcNumInput6 = New GALVANO.PLCNumInput()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.银胶 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PlcNumInput18 = New GALVANO.PLCNumInput()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.PlcNumInput19 = New GALVANO.PLCNumInput()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.PlcNumInput160 = New GALVANO.PLCNumInput()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.MyComboBox3 = New GALVANO.MyComboBox()
        Me.PlcComboBox1 = New GALVANO.PLCComboBox()
        Me.FPC = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.PlcComboBox5 = New GALVANO.PLCComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.PlcNumInput17 = New GALVANO.PLCNumInput()
        Me.MyComboBox2 = New GALVANO.MyComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Base.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.IC.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.Vision.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.ITO.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.银胶.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.FPC.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'Base
        '
        Me.Base.Controls.Add(Me.TableLayoutPanel3)
        Me.Base.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Base, "Base")
        Me.Base.Name = "Base"
        Me.TableLayoutPanel4.SetRowSpan(Me.Base, 3)
        Me.Base.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.Label58, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcNumInput22, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label57, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label47, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcNumInput20, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label46, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label18, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcNumInput3, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label17, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcNumInput2, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label9, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcNumInput1, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label63, 2, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcNumInput24, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label62, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label64, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.PlcNumInput25, 1, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.Label65, 2, 7)
        Me.TableLayoutPanel3.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Label58
        '
        resources.ApplyResources(Me.Label58, "Label58")
        Me.Label58.Name = "Label58"
        '
        'PlcNumInput22
        '
        Me.PlcNumInput22.Addr = 60008
        Me.PlcNumInput22.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput22, "PlcNumInput22")
        Me.PlcNumInput22.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput22.DecimalPlaces = 3
        Me.PlcNumInput22.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput22.EEnabled = True
        Me.PlcNumInput22.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput22.Manual = False
        Me.PlcNumInput22.ManualNum = 0
        Me.PlcNumInput22.MaxDifferent = 0
        Me.PlcNumInput22.MaxNum = 3
        Me.PlcNumInput22.MinNum = 0
        Me.PlcNumInput22.Name = "PlcNumInput22"
        Me.PlcNumInput22.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput22.ShowText = ""
        Me.PlcNumInput22.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput22, resources.GetString("PlcNumInput22.ToolTip"))
        Me.PlcNumInput22.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput22.UserNum = GALVANO._User.操作员
        '
        'Label57
        '
        resources.ApplyResources(Me.Label57, "Label57")
        Me.Label57.Name = "Label57"
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        '
        'PlcNumInput20
        '
        Me.PlcNumInput20.Addr = 60006
        Me.PlcNumInput20.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput20, "PlcNumInput20")
        Me.PlcNumInput20.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput20.DecimalPlaces = 3
        Me.PlcNumInput20.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput20.EEnabled = True
        Me.PlcNumInput20.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput20.Manual = False
        Me.PlcNumInput20.ManualNum = 0
        Me.PlcNumInput20.MaxDifferent = 0
        Me.PlcNumInput20.MaxNum = 3
        Me.PlcNumInput20.MinNum = 0
        Me.PlcNumInput20.Name = "PlcNumInput20"
        Me.PlcNumInput20.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput20.ShowText = ""
        Me.PlcNumInput20.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput20, resources.GetString("PlcNumInput20.ToolTip"))
        Me.PlcNumInput20.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput20.UserNum = GALVANO._User.操作员
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'PlcNumInput3
        '
        Me.PlcNumInput3.Addr = 60004
        Me.PlcNumInput3.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput3, "PlcNumInput3")
        Me.PlcNumInput3.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput3.DecimalPlaces = 3
        Me.PlcNumInput3.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput3.EEnabled = True
        Me.PlcNumInput3.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput3.Manual = False
        Me.PlcNumInput3.ManualNum = 0
        Me.PlcNumInput3.MaxDifferent = 0
        Me.PlcNumInput3.MaxNum = 3
        Me.PlcNumInput3.MinNum = 0
        Me.PlcNumInput3.Name = "PlcNumInput3"
        Me.PlcNumInput3.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput3.ShowText = ""
        Me.PlcNumInput3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput3, resources.GetString("PlcNumInput3.ToolTip"))
        Me.PlcNumInput3.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput3.UserNum = GALVANO._User.操作员
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'PlcNumInput2
        '
        Me.PlcNumInput2.Addr = 60002
        Me.PlcNumInput2.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput2, "PlcNumInput2")
        Me.PlcNumInput2.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput2.DecimalPlaces = 3
        Me.PlcNumInput2.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput2.EEnabled = True
        Me.PlcNumInput2.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput2.Manual = False
        Me.PlcNumInput2.ManualNum = 0
        Me.PlcNumInput2.MaxDifferent = 0
        Me.PlcNumInput2.MaxNum = 200
        Me.PlcNumInput2.MinNum = 1
        Me.PlcNumInput2.Name = "PlcNumInput2"
        Me.PlcNumInput2.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput2.ShowText = ""
        Me.PlcNumInput2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput2, resources.GetString("PlcNumInput2.ToolTip"))
        Me.PlcNumInput2.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput2.UserNum = GALVANO._User.操作员
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'PlcNumInput1
        '
        Me.PlcNumInput1.Addr = 60000
        Me.PlcNumInput1.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput1, "PlcNumInput1")
        Me.PlcNumInput1.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput1.DecimalPlaces = 3
        Me.PlcNumInput1.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput1.EEnabled = True
        Me.PlcNumInput1.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput1.Manual = False
        Me.PlcNumInput1.ManualNum = 0
        Me.PlcNumInput1.MaxDifferent = 0
        Me.PlcNumInput1.MaxNum = 200
        Me.PlcNumInput1.MinNum = 1
        Me.PlcNumInput1.Name = "PlcNumInput1"
        Me.PlcNumInput1.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput1.ShowText = ""
        Me.PlcNumInput1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput1, resources.GetString("PlcNumInput1.ToolTip"))
        Me.PlcNumInput1.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput1.UserNum = GALVANO._User.操作员
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label63
        '
        resources.ApplyResources(Me.Label63, "Label63")
        Me.Label63.Name = "Label63"
        '
        'PlcNumInput24
        '
        Me.PlcNumInput24.Addr = 60010
        Me.PlcNumInput24.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput24, "PlcNumInput24")
        Me.PlcNumInput24.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput24.DecimalPlaces = 3
        Me.PlcNumInput24.DTType = GALVANO.DT_Type.S
        Me.PlcNumInput24.EEnabled = True
        Me.PlcNumInput24.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput24.Manual = False
        Me.PlcNumInput24.ManualNum = 0
        Me.PlcNumInput24.MaxDifferent = 0
        Me.PlcNumInput24.MaxNum = 32
        Me.PlcNumInput24.MinNum = 0
        Me.PlcNumInput24.Name = "PlcNumInput24"
        Me.PlcNumInput24.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput24.ShowText = ""
        Me.PlcNumInput24.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput24, resources.GetString("PlcNumInput24.ToolTip"))
        Me.PlcNumInput24.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput24.UserNum = GALVANO._User.操作员
        '
        'Label62
        '
        resources.ApplyResources(Me.Label62, "Label62")
        Me.Label62.Name = "Label62"
        '
        'Label64
        '
        resources.ApplyResources(Me.Label64, "Label64")
        Me.Label64.Name = "Label64"
        '
        'PlcNumInput25
        '
        Me.PlcNumInput25.Addr = 60011
        Me.PlcNumInput25.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput25, "PlcNumInput25")
        Me.PlcNumInput25.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput25.DecimalPlaces = 3
        Me.PlcNumInput25.DTType = GALVANO.DT_Type.S
        Me.PlcNumInput25.EEnabled = True
        Me.PlcNumInput25.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput25.Manual = False
        Me.PlcNumInput25.ManualNum = 0
        Me.PlcNumInput25.MaxDifferent = 0
        Me.PlcNumInput25.MaxNum = 32
        Me.PlcNumInput25.MinNum = 0
        Me.PlcNumInput25.Name = "PlcNumInput25"
        Me.PlcNumInput25.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput25.ShowText = ""
        Me.PlcNumInput25.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput25, resources.GetString("PlcNumInput25.ToolTip"))
        Me.PlcNumInput25.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput25.UserNum = GALVANO._User.操作员
        '
        'Label65
        '
        resources.ApplyResources(Me.Label65, "Label65")
        Me.Label65.Name = "Label65"
        '
        'IC
        '
        Me.IC.Controls.Add(Me.TableLayoutPanel5)
        Me.IC.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.IC, "IC")
        Me.IC.Name = "IC"
        Me.TableLayoutPanel4.SetRowSpan(Me.IC, 2)
        Me.IC.TabStop = False
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.Label55, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.PlcComboBox2, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label49, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox6, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.Label40, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.PlcNumInput8, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.MyComboBox1, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label39, 0, 2)
        Me.TableLayoutPanel5.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'Label55
        '
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        '
        'PlcComboBox2
        '
        Me.PlcComboBox2.Addr = 60101
        resources.ApplyResources(Me.PlcComboBox2, "PlcComboBox2")
        Me.PlcComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlcComboBox2.DTType = GALVANO.DT_Type.U
        Me.PlcComboBox2.EEnabled = True
        Me.PlcComboBox2.FormattingEnabled = True
        Me.PlcComboBox2.Items.AddRange(New Object() {resources.GetString("PlcComboBox2.Items"), resources.GetString("PlcComboBox2.Items1")})
        Me.PlcComboBox2.Manual = False
        Me.PlcComboBox2.ManualNum = 0
        Me.PlcComboBox2.Name = "PlcComboBox2"
        Me.PlcComboBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcComboBox2, resources.GetString("PlcComboBox2.ToolTip"))
        Me.PlcComboBox2.Type = GALVANO.Data_Type.DT
        Me.PlcComboBox2.UserNum = GALVANO._User.操作员
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        '
        'GroupBox6
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.GroupBox6, 3)
        Me.GroupBox6.Controls.Add(Me.TableLayoutPanel6)
        Me.GroupBox6.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.Label61, 2, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.Label29, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.PlcNumInput9, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label30, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label33, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.PlcNumInput10, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label34, 2, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.PlcNumInput12, 1, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.Label35, 0, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.Label36, 2, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label37, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.PlcNumInput11, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label38, 2, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label60, 0, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.PlcNumInput23, 1, 4)
        Me.TableLayoutPanel6.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'Label61
        '
        resources.ApplyResources(Me.Label61, "Label61")
        Me.Label61.Name = "Label61"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'PlcNumInput9
        '
        Me.PlcNumInput9.Addr = 60102
        Me.PlcNumInput9.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput9, "PlcNumInput9")
        Me.PlcNumInput9.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput9.DecimalPlaces = 3
        Me.PlcNumInput9.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput9.EEnabled = True
        Me.PlcNumInput9.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput9.Manual = False
        Me.PlcNumInput9.ManualNum = 0
        Me.PlcNumInput9.MaxDifferent = 0
        Me.PlcNumInput9.MaxNum = 65
        Me.PlcNumInput9.MinNum = -65
        Me.PlcNumInput9.Name = "PlcNumInput9"
        Me.PlcNumInput9.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput9.ShowText = ""
        Me.PlcNumInput9.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput9, resources.GetString("PlcNumInput9.ToolTip"))
        Me.PlcNumInput9.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput9.UserNum = GALVANO._User.操作员
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'PlcNumInput10
        '
        Me.PlcNumInput10.Addr = 60104
        Me.PlcNumInput10.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput10, "PlcNumInput10")
        Me.PlcNumInput10.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput10.DecimalPlaces = 3
        Me.PlcNumInput10.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput10.EEnabled = True
        Me.PlcNumInput10.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput10.Manual = False
        Me.PlcNumInput10.ManualNum = 0
        Me.PlcNumInput10.MaxDifferent = 0
        Me.PlcNumInput10.MaxNum = 130
        Me.PlcNumInput10.MinNum = 0
        Me.PlcNumInput10.Name = "PlcNumInput10"
        Me.PlcNumInput10.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput10.ShowText = ""
        Me.PlcNumInput10.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput10, resources.GetString("PlcNumInput10.ToolTip"))
        Me.PlcNumInput10.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput10.UserNum = GALVANO._User.操作员
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'PlcNumInput12
        '
        Me.PlcNumInput12.Addr = 60107
        Me.PlcNumInput12.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput12, "PlcNumInput12")
        Me.PlcNumInput12.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput12.DecimalPlaces = 3
        Me.PlcNumInput12.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput12.EEnabled = True
        Me.PlcNumInput12.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput12.Manual = False
        Me.PlcNumInput12.ManualNum = 0
        Me.PlcNumInput12.MaxDifferent = 0
        Me.PlcNumInput12.MaxNum = 65.535R
        Me.PlcNumInput12.MinNum = 0
        Me.PlcNumInput12.Name = "PlcNumInput12"
        Me.PlcNumInput12.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput12.ShowText = ""
        Me.PlcNumInput12.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput12, resources.GetString("PlcNumInput12.ToolTip"))
        Me.PlcNumInput12.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput12.UserNum = GALVANO._User.操作员
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'PlcNumInput11
        '
        Me.PlcNumInput11.Addr = 60106
        Me.PlcNumInput11.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput11, "PlcNumInput11")
        Me.PlcNumInput11.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput11.DecimalPlaces = 3
        Me.PlcNumInput11.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput11.EEnabled = True
        Me.PlcNumInput11.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput11.Manual = False
        Me.PlcNumInput11.ManualNum = 0
        Me.PlcNumInput11.MaxDifferent = 0
        Me.PlcNumInput11.MaxNum = 65.535R
        Me.PlcNumInput11.MinNum = 0
        Me.PlcNumInput11.Name = "PlcNumInput11"
        Me.PlcNumInput11.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput11.ShowText = ""
        Me.PlcNumInput11.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput11, resources.GetString("PlcNumInput11.ToolTip"))
        Me.PlcNumInput11.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput11.UserNum = GALVANO._User.操作员
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        '
        'Label60
        '
        resources.ApplyResources(Me.Label60, "Label60")
        Me.Label60.Name = "Label60"
        '
        'PlcNumInput23
        '
        Me.PlcNumInput23.Addr = 60108
        Me.PlcNumInput23.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput23, "PlcNumInput23")
        Me.PlcNumInput23.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput23.DecimalPlaces = 3
        Me.PlcNumInput23.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput23.EEnabled = True
        Me.PlcNumInput23.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput23.Manual = False
        Me.PlcNumInput23.ManualNum = 0
        Me.PlcNumInput23.MaxDifferent = 0
        Me.PlcNumInput23.MaxNum = 65.535R
        Me.PlcNumInput23.MinNum = 0
        Me.PlcNumInput23.Name = "PlcNumInput23"
        Me.PlcNumInput23.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput23.ShowText = ""
        Me.PlcNumInput23.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput23, resources.GetString("PlcNumInput23.ToolTip"))
        Me.PlcNumInput23.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput23.UserNum = GALVANO._User.操作员
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        '
        'PlcNumInput8
        '
        Me.PlcNumInput8.Addr = 60100
        Me.PlcNumInput8.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput8, "PlcNumInput8")
        Me.PlcNumInput8.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput8.DecimalPlaces = 0
        Me.PlcNumInput8.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput8.EEnabled = True
        Me.PlcNumInput8.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput8.Manual = False
        Me.PlcNumInput8.ManualNum = 0
        Me.PlcNumInput8.MaxDifferent = 0
        Me.PlcNumInput8.MaxNum = 10
        Me.PlcNumInput8.MinNum = 0
        Me.PlcNumInput8.Name = "PlcNumInput8"
        Me.PlcNumInput8.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput8.ShowText = ""
        Me.PlcNumInput8.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput8, resources.GetString("PlcNumInput8.ToolTip"))
        Me.PlcNumInput8.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput8.UserNum = GALVANO._User.操作员
        '
        'MyComboBox1
        '
        resources.ApplyResources(Me.MyComboBox1, "MyComboBox1")
        Me.MyComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox1.EEnabled = True
        Me.MyComboBox1.FormattingEnabled = True
        Me.MyComboBox1.Manual = False
        Me.MyComboBox1.ManualNum = 0
        Me.MyComboBox1.Name = "MyComboBox1"
        Me.MyComboBox1.TabStop = False
        Me.MyComboBox1.UserNum = GALVANO._User.操作员
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        '
        'GroupBox7
        '
        Me.TableLayoutPanel10.SetColumnSpan(Me.GroupBox7, 3)
        Me.GroupBox7.Controls.Add(Me.TableLayoutPanel7)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.ForeColor = System.Drawing.Color.White
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'TableLayoutPanel7
        '
        resources.ApplyResources(Me.TableLayoutPanel7, "TableLayoutPanel7")
        Me.TableLayoutPanel7.Controls.Add(Me.PlcNumInput15, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.PlcComboBox6, 1, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Label13, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.PlcNumInput13, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label14, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.PlcNumInput14, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label16, 2, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label52, 2, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.PlcNumInput16, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label53, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label15, 2, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label23, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label21, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label66, 0, 4)
        Me.TableLayoutPanel7.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        '
        'PlcNumInput15
        '
        Me.PlcNumInput15.Addr = 60206
        Me.PlcNumInput15.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput15, "PlcNumInput15")
        Me.PlcNumInput15.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput15.DecimalPlaces = 3
        Me.PlcNumInput15.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput15.EEnabled = True
        Me.PlcNumInput15.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput15.Manual = False
        Me.PlcNumInput15.ManualNum = 0
        Me.PlcNumInput15.MaxDifferent = 0
        Me.PlcNumInput15.MaxNum = 65.535R
        Me.PlcNumInput15.MinNum = 0
        Me.PlcNumInput15.Name = "PlcNumInput15"
        Me.PlcNumInput15.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput15.ShowText = ""
        Me.PlcNumInput15.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput15, resources.GetString("PlcNumInput15.ToolTip"))
        Me.PlcNumInput15.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput15.UserNum = GALVANO._User.操作员
        '
        'PlcComboBox6
        '
        Me.PlcComboBox6.Addr = 60208
        resources.ApplyResources(Me.PlcComboBox6, "PlcComboBox6")
        Me.PlcComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlcComboBox6.DTType = GALVANO.DT_Type.U
        Me.PlcComboBox6.EEnabled = True
        Me.PlcComboBox6.FormattingEnabled = True
        Me.PlcComboBox6.Items.AddRange(New Object() {resources.GetString("PlcComboBox6.Items"), resources.GetString("PlcComboBox6.Items1"), resources.GetString("PlcComboBox6.Items2"), resources.GetString("PlcComboBox6.Items3")})
        Me.PlcComboBox6.Manual = False
        Me.PlcComboBox6.ManualNum = 0
        Me.PlcComboBox6.Name = "PlcComboBox6"
        Me.PlcComboBox6.TabStop = False
        Me.PlcComboBox6.Type = GALVANO.Data_Type.DT
        Me.PlcComboBox6.UserNum = GALVANO._User.操作员
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'PlcNumInput13
        '
        Me.PlcNumInput13.Addr = 60202
        Me.PlcNumInput13.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput13, "PlcNumInput13")
        Me.PlcNumInput13.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput13.DecimalPlaces = 3
        Me.PlcNumInput13.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput13.EEnabled = True
        Me.PlcNumInput13.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput13.Manual = False
        Me.PlcNumInput13.ManualNum = 0
        Me.PlcNumInput13.MaxDifferent = 0
        Me.PlcNumInput13.MaxNum = 65
        Me.PlcNumInput13.MinNum = -65
        Me.PlcNumInput13.Name = "PlcNumInput13"
        Me.PlcNumInput13.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput13.ShowText = ""
        Me.PlcNumInput13.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput13, resources.GetString("PlcNumInput13.ToolTip"))
        Me.PlcNumInput13.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput13.UserNum = GALVANO._User.操作员
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'PlcNumInput14
        '
        Me.PlcNumInput14.Addr = 60204
        Me.PlcNumInput14.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput14, "PlcNumInput14")
        Me.PlcNumInput14.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput14.DecimalPlaces = 3
        Me.PlcNumInput14.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput14.EEnabled = True
        Me.PlcNumInput14.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput14.Manual = False
        Me.PlcNumInput14.ManualNum = 0
        Me.PlcNumInput14.MaxDifferent = 0
        Me.PlcNumInput14.MaxNum = 100
        Me.PlcNumInput14.MinNum = 0
        Me.PlcNumInput14.Name = "PlcNumInput14"
        Me.PlcNumInput14.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput14.ShowText = ""
        Me.PlcNumInput14.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput14, resources.GetString("PlcNumInput14.ToolTip"))
        Me.PlcNumInput14.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput14.UserNum = GALVANO._User.操作员
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        '
        'PlcNumInput16
        '
        Me.PlcNumInput16.Addr = 60207
        Me.PlcNumInput16.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput16, "PlcNumInput16")
        Me.PlcNumInput16.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput16.DecimalPlaces = 3
        Me.PlcNumInput16.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput16.EEnabled = True
        Me.PlcNumInput16.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput16.Manual = False
        Me.PlcNumInput16.ManualNum = 0
        Me.PlcNumInput16.MaxDifferent = 0
        Me.PlcNumInput16.MaxNum = 65.535R
        Me.PlcNumInput16.MinNum = 0
        Me.PlcNumInput16.Name = "PlcNumInput16"
        Me.PlcNumInput16.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput16.ShowText = ""
        Me.PlcNumInput16.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput16, resources.GetString("PlcNumInput16.ToolTip"))
        Me.PlcNumInput16.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput16.UserNum = GALVANO._User.操作员
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label66
        '
        resources.ApplyResources(Me.Label66, "Label66")
        Me.Label66.Name = "Label66"
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Vision
        '
        Me.Vision.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.Vision, "Vision")
        Me.Vision.ForeColor = System.Drawing.Color.White
        Me.Vision.Name = "Vision"
        Me.Vision.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PlcNumInput21, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox2, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyComboBox4, 1, 1)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'PlcNumInput21
        '
        Me.PlcNumInput21.Addr = 60028
        Me.PlcNumInput21.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput21, "PlcNumInput21")
        Me.PlcNumInput21.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput21.DecimalPlaces = 0
        Me.PlcNumInput21.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput21.EEnabled = True
        Me.PlcNumInput21.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput21.Manual = False
        Me.PlcNumInput21.ManualNum = 0
        Me.PlcNumInput21.MaxDifferent = 0
        Me.PlcNumInput21.MaxNum = 25
        Me.PlcNumInput21.MinNum = 0
        Me.PlcNumInput21.Name = "PlcNumInput21"
        Me.PlcNumInput21.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput21.ShowText = ""
        Me.PlcNumInput21.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput21, resources.GetString("PlcNumInput21.ToolTip"))
        Me.PlcNumInput21.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput21.UserNum = GALVANO._User.操作员
        '
        'GroupBox2
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.GroupBox2, 3)
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel13)
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.TableLayoutPanel2.SetRowSpan(Me.GroupBox2, 3)
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel13
        '
        resources.ApplyResources(Me.TableLayoutPanel13, "TableLayoutPanel13")
        Me.TableLayoutPanel13.Controls.Add(Me.Label11, 0, 2)
        Me.TableLayoutPanel13.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel13.Controls.Add(Me.Mark_Y, 1, 1)
        Me.TableLayoutPanel13.Controls.Add(Me.Mark_X, 1, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.Label6, 2, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.Label5, 2, 1)
        Me.TableLayoutPanel13.Controls.Add(Me.Mark_Z, 1, 2)
        Me.TableLayoutPanel13.Controls.Add(Me.Label59, 2, 2)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Mark_Y
        '
        Me.Mark_Y.Addr = 60402
        Me.Mark_Y.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.Mark_Y, "Mark_Y")
        Me.Mark_Y.BackColor = System.Drawing.Color.Maroon
        Me.Mark_Y.DecimalPlaces = 3
        Me.Mark_Y.DTType = GALVANO.DT_Type.L
        Me.Mark_Y.EEnabled = True
        Me.Mark_Y.ForeColor = System.Drawing.Color.White
        Me.Mark_Y.Manual = False
        Me.Mark_Y.ManualNum = 0
        Me.Mark_Y.MaxDifferent = 0
        Me.Mark_Y.MaxNum = 2000
        Me.Mark_Y.MinNum = -2000
        Me.Mark_Y.Name = "Mark_Y"
        Me.Mark_Y.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.Mark_Y.ShowText = ""
        Me.Mark_Y.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Mark_Y, resources.GetString("Mark_Y.ToolTip"))
        Me.Mark_Y.Type = GALVANO.Data_Type.DT
        Me.Mark_Y.UserNum = GALVANO._User.操作员
        '
        'Mark_X
        '
        Me.Mark_X.Addr = 60400
        Me.Mark_X.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.Mark_X, "Mark_X")
        Me.Mark_X.BackColor = System.Drawing.Color.Maroon
        Me.Mark_X.DecimalPlaces = 3
        Me.Mark_X.DTType = GALVANO.DT_Type.L
        Me.Mark_X.EEnabled = True
        Me.Mark_X.ForeColor = System.Drawing.Color.White
        Me.Mark_X.Manual = False
        Me.Mark_X.ManualNum = 0
        Me.Mark_X.MaxDifferent = 0
        Me.Mark_X.MaxNum = 2000
        Me.Mark_X.MinNum = -2000
        Me.Mark_X.Name = "Mark_X"
        Me.Mark_X.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.Mark_X.ShowText = ""
        Me.Mark_X.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Mark_X, resources.GetString("Mark_X.ToolTip"))
        Me.Mark_X.Type = GALVANO.Data_Type.DT
        Me.Mark_X.UserNum = GALVANO._User.操作员
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Mark_Z
        '
        Me.Mark_Z.Addr = 60404
        Me.Mark_Z.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.Mark_Z, "Mark_Z")
        Me.Mark_Z.BackColor = System.Drawing.Color.Maroon
        Me.Mark_Z.DecimalPlaces = 3
        Me.Mark_Z.DTType = GALVANO.DT_Type.L
        Me.Mark_Z.EEnabled = True
        Me.Mark_Z.ForeColor = System.Drawing.Color.White
        Me.Mark_Z.Manual = False
        Me.Mark_Z.ManualNum = 0
        Me.Mark_Z.MaxDifferent = 0
        Me.Mark_Z.MaxNum = 2000
        Me.Mark_Z.MinNum = 0
        Me.Mark_Z.Name = "Mark_Z"
        Me.Mark_Z.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.Mark_Z.ShowText = ""
        Me.Mark_Z.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Mark_Z, resources.GetString("Mark_Z.ToolTip"))
        Me.Mark_Z.Type = GALVANO.Data_Type.DT
        Me.Mark_Z.UserNum = GALVANO._User.操作员
        '
        'Label59
        '
        resources.ApplyResources(Me.Label59, "Label59")
        Me.Label59.Name = "Label59"
        '
        'MyComboBox4
        '
        resources.ApplyResources(Me.MyComboBox4, "MyComboBox4")
        Me.MyComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox4.EEnabled = True
        Me.MyComboBox4.FormattingEnabled = True
        Me.MyComboBox4.Manual = False
        Me.MyComboBox4.ManualNum = 0
        Me.MyComboBox4.Name = "MyComboBox4"
        Me.MyComboBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyComboBox4, resources.GetString("MyComboBox4.ToolTip"))
        Me.MyComboBox4.UserNum = GALVANO._User.操作员
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.ITO, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.IC, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel1, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.FPC, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Base, 0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'ITO
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.ITO, 2)
        Me.ITO.Controls.Add(Me.TableLayoutPanel11)
        Me.ITO.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ITO, "ITO")
        Me.ITO.Name = "ITO"
        Me.ITO.TabStop = False
        '
        'TableLayoutPanel11
        '
        resources.ApplyResources(Me.TableLayoutPanel11, "TableLayoutPanel11")
        Me.TableLayoutPanel11.Controls.Add(Me.Label32, 2, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label41, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label31, 2, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput5, 1, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label42, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label44, 3, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput7, 4, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label28, 5, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput4, 1, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label43, 3, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput6, 4, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label27, 5, 0)
        Me.TableLayoutPanel11.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        '
        'PlcNumInput5
        '
        Me.PlcNumInput5.Addr = 60022
        Me.PlcNumInput5.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput5, "PlcNumInput5")
        Me.PlcNumInput5.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput5.DecimalPlaces = 3
        Me.PlcNumInput5.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput5.EEnabled = True
        Me.PlcNumInput5.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput5.Manual = False
        Me.PlcNumInput5.ManualNum = 0
        Me.PlcNumInput5.MaxDifferent = 0
        Me.PlcNumInput5.MaxNum = 50
        Me.PlcNumInput5.MinNum = 0
        Me.PlcNumInput5.Name = "PlcNumInput5"
        Me.PlcNumInput5.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput5.ShowText = ""
        Me.PlcNumInput5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput5, resources.GetString("PlcNumInput5.ToolTip"))
        Me.PlcNumInput5.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput5.UserNum = GALVANO._User.操作员
        '
        'PlcNumInput7
        '
        Me.PlcNumInput7.Addr = 60026
        Me.PlcNumInput7.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput7, "PlcNumInput7")
        Me.PlcNumInput7.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput7.DecimalPlaces = 3
        Me.PlcNumInput7.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput7.EEnabled = True
        Me.PlcNumInput7.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput7.Manual = False
        Me.PlcNumInput7.ManualNum = 0
        Me.PlcNumInput7.MaxDifferent = 0
        Me.PlcNumInput7.MaxNum = 50
        Me.PlcNumInput7.MinNum = 0
        Me.PlcNumInput7.Name = "PlcNumInput7"
        Me.PlcNumInput7.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput7.ShowText = ""
        Me.PlcNumInput7.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput7, resources.GetString("PlcNumInput7.ToolTip"))
        Me.PlcNumInput7.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput7.UserNum = GALVANO._User.操作员
        '
        'PlcNumInput4
        '
        Me.PlcNumInput4.Addr = 60020
        Me.PlcNumInput4.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput4, "PlcNumInput4")
        Me.PlcNumInput4.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput4.DecimalPlaces = 3
        Me.PlcNumInput4.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput4.EEnabled = True
        Me.PlcNumInput4.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput4.Manual = False
        Me.PlcNumInput4.ManualNum = 0
        Me.PlcNumInput4.MaxDifferent = 0
        Me.PlcNumInput4.MaxNum = 50
        Me.PlcNumInput4.MinNum = 0
        Me.PlcNumInput4.Name = "PlcNumInput4"
        Me.PlcNumInput4.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput4.ShowText = ""
        Me.PlcNumInput4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput4, resources.GetString("PlcNumInput4.ToolTip"))
        Me.PlcNumInput4.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput4.UserNum = GALVANO._User.操作员
        '
        'PlcNumInput6
        '
        Me.PlcNumInput6.Addr = 60024
        Me.PlcNumInput6.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput6, "PlcNumInput6")
        Me.PlcNumInput6.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput6.DecimalPlaces = 3
        Me.PlcNumInput6.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput6.EEnabled = True
        Me.PlcNumInput6.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput6.Manual = False
        Me.PlcNumInput6.ManualNum = 0
        Me.PlcNumInput6.MaxDifferent = 0
        Me.PlcNumInput6.MaxNum = 50
        Me.PlcNumInput6.MinNum = 0
        Me.PlcNumInput6.Name = "PlcNumInput6"
        Me.PlcNumInput6.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput6.ShowText = ""
        Me.PlcNumInput6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput6, resources.GetString("PlcNumInput6.ToolTip"))
        Me.PlcNumInput6.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput6.UserNum = GALVANO._User.操作员
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.银胶, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Vision, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel4.SetRowSpan(Me.TableLayoutPanel1, 3)
        '
        '银胶
        '
        Me.银胶.Controls.Add(Me.TableLayoutPanel8)
        resources.ApplyResources(Me.银胶, "银胶")
        Me.银胶.ForeColor = System.Drawing.Color.White
        Me.银胶.Name = "银胶"
        Me.银胶.TabStop = False
        '
        'TableLayoutPanel8
        '
        resources.ApplyResources(Me.TableLayoutPanel8, "TableLayoutPanel8")
        Me.TableLayoutPanel8.Controls.Add(Me.Label54, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label51, 2, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label48, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.GroupBox8, 0, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.PlcNumInput160, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label22, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.MyComboBox3, 1, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.PlcComboBox1, 1, 0)
        Me.TableLayoutPanel8.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        '
        'Label54
        '
        resources.ApplyResources(Me.Label54, "Label54")
        Me.Label54.Name = "Label54"
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        '
        'GroupBox8
        '
        Me.TableLayoutPanel8.SetColumnSpan(Me.GroupBox8, 3)
        Me.GroupBox8.Controls.Add(Me.TableLayoutPanel9)
        Me.GroupBox8.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'TableLayoutPanel9
        '
        resources.ApplyResources(Me.TableLayoutPanel9, "TableLayoutPanel9")
        Me.TableLayoutPanel9.Controls.Add(Me.Label24, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.PlcNumInput18, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label25, 2, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label26, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.PlcNumInput19, 1, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.Label45, 2, 1)
        Me.TableLayoutPanel9.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'PlcNumInput18
        '
        Me.PlcNumInput18.Addr = 60302
        Me.PlcNumInput18.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput18, "PlcNumInput18")
        Me.PlcNumInput18.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput18.DecimalPlaces = 3
        Me.PlcNumInput18.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput18.EEnabled = True
        Me.PlcNumInput18.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput18.Manual = False
        Me.PlcNumInput18.ManualNum = 0
        Me.PlcNumInput18.MaxDifferent = 0
        Me.PlcNumInput18.MaxNum = 65
        Me.PlcNumInput18.MinNum = -65
        Me.PlcNumInput18.Name = "PlcNumInput18"
        Me.PlcNumInput18.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput18.ShowText = ""
        Me.PlcNumInput18.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput18, resources.GetString("PlcNumInput18.ToolTip"))
        Me.PlcNumInput18.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput18.UserNum = GALVANO._User.操作员
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'PlcNumInput19
        '
        Me.PlcNumInput19.Addr = 60304
        Me.PlcNumInput19.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput19, "PlcNumInput19")
        Me.PlcNumInput19.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput19.DecimalPlaces = 3
        Me.PlcNumInput19.DTType = GALVANO.DT_Type.L
        Me.PlcNumInput19.EEnabled = True
        Me.PlcNumInput19.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput19.Manual = False
        Me.PlcNumInput19.ManualNum = 0
        Me.PlcNumInput19.MaxDifferent = 0
        Me.PlcNumInput19.MaxNum = 100
        Me.PlcNumInput19.MinNum = 0
        Me.PlcNumInput19.Name = "PlcNumInput19"
        Me.PlcNumInput19.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput19.ShowText = ""
        Me.PlcNumInput19.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput19, resources.GetString("PlcNumInput19.ToolTip"))
        Me.PlcNumInput19.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput19.UserNum = GALVANO._User.操作员
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        '
        'PlcNumInput160
        '
        Me.PlcNumInput160.Addr = 60300
        Me.PlcNumInput160.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput160, "PlcNumInput160")
        Me.PlcNumInput160.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput160.DecimalPlaces = 0
        Me.PlcNumInput160.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput160.EEnabled = True
        Me.PlcNumInput160.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput160.Manual = False
        Me.PlcNumInput160.ManualNum = 0
        Me.PlcNumInput160.MaxDifferent = 0
        Me.PlcNumInput160.MaxNum = 12
        Me.PlcNumInput160.MinNum = 0
        Me.PlcNumInput160.Name = "PlcNumInput160"
        Me.PlcNumInput160.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput160.ShowText = ""
        Me.PlcNumInput160.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput160, resources.GetString("PlcNumInput160.ToolTip"))
        Me.PlcNumInput160.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput160.UserNum = GALVANO._User.操作员
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'MyComboBox3
        '
        resources.ApplyResources(Me.MyComboBox3, "MyComboBox3")
        Me.MyComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox3.EEnabled = True
        Me.MyComboBox3.FormattingEnabled = True
        Me.MyComboBox3.Manual = False
        Me.MyComboBox3.ManualNum = 0
        Me.MyComboBox3.Name = "MyComboBox3"
        Me.MyComboBox3.TabStop = False
        Me.MyComboBox3.UserNum = GALVANO._User.操作员
        '
        'PlcComboBox1
        '
        Me.PlcComboBox1.Addr = 60301
        resources.ApplyResources(Me.PlcComboBox1, "PlcComboBox1")
        Me.PlcComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlcComboBox1.DTType = GALVANO.DT_Type.U
        Me.PlcComboBox1.EEnabled = True
        Me.PlcComboBox1.FormattingEnabled = True
        Me.PlcComboBox1.Items.AddRange(New Object() {resources.GetString("PlcComboBox1.Items"), resources.GetString("PlcComboBox1.Items1"), resources.GetString("PlcComboBox1.Items2"), resources.GetString("PlcComboBox1.Items3")})
        Me.PlcComboBox1.Manual = False
        Me.PlcComboBox1.ManualNum = 0
        Me.PlcComboBox1.Name = "PlcComboBox1"
        Me.PlcComboBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcComboBox1, resources.GetString("PlcComboBox1.ToolTip"))
        Me.PlcComboBox1.Type = GALVANO.Data_Type.DT
        Me.PlcComboBox1.UserNum = GALVANO._User.操作员
        '
        'FPC
        '
        Me.FPC.Controls.Add(Me.TableLayoutPanel10)
        Me.FPC.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.FPC, "FPC")
        Me.FPC.Name = "FPC"
        Me.TableLayoutPanel4.SetRowSpan(Me.FPC, 2)
        Me.FPC.TabStop = False
        '
        'TableLayoutPanel10
        '
        resources.ApplyResources(Me.TableLayoutPanel10, "TableLayoutPanel10")
        Me.TableLayoutPanel10.Controls.Add(Me.PlcComboBox5, 1, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label56, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label50, 2, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.Label19, 0, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.PlcNumInput17, 1, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.GroupBox7, 0, 3)
        Me.TableLayoutPanel10.Controls.Add(Me.Label20, 0, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.MyComboBox2, 1, 2)
        Me.TableLayoutPanel10.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.AddColumns
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        '
        'PlcComboBox5
        '
        Me.PlcComboBox5.Addr = 60201
        resources.ApplyResources(Me.PlcComboBox5, "PlcComboBox5")
        Me.PlcComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlcComboBox5.DTType = GALVANO.DT_Type.U
        Me.PlcComboBox5.EEnabled = True
        Me.PlcComboBox5.FormattingEnabled = True
        Me.PlcComboBox5.Items.AddRange(New Object() {resources.GetString("PlcComboBox5.Items"), resources.GetString("PlcComboBox5.Items1")})
        Me.PlcComboBox5.Manual = False
        Me.PlcComboBox5.ManualNum = 0
        Me.PlcComboBox5.Name = "PlcComboBox5"
        Me.PlcComboBox5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcComboBox5, resources.GetString("PlcComboBox5.ToolTip"))
        Me.PlcComboBox5.Type = GALVANO.Data_Type.DT
        Me.PlcComboBox5.UserNum = GALVANO._User.操作员
        '
        'Label56
        '
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        '
        'PlcNumInput17
        '
        Me.PlcNumInput17.Addr = 60200
        Me.PlcNumInput17.AddrMaxMin = GALVANO.PLCNumInput.AddrMaxMinEnum.非连续
        resources.ApplyResources(Me.PlcNumInput17, "PlcNumInput17")
        Me.PlcNumInput17.BackColor = System.Drawing.Color.Maroon
        Me.PlcNumInput17.DecimalPlaces = 0
        Me.PlcNumInput17.DTType = GALVANO.DT_Type.U
        Me.PlcNumInput17.EEnabled = True
        Me.PlcNumInput17.ForeColor = System.Drawing.Color.White
        Me.PlcNumInput17.Manual = False
        Me.PlcNumInput17.ManualNum = 0
        Me.PlcNumInput17.MaxDifferent = 0
        Me.PlcNumInput17.MaxNum = 10
        Me.PlcNumInput17.MinNum = 0
        Me.PlcNumInput17.Name = "PlcNumInput17"
        Me.PlcNumInput17.ShowMode = GALVANO.ShowModeEnum.十进制
        Me.PlcNumInput17.ShowText = ""
        Me.PlcNumInput17.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PlcNumInput17, resources.GetString("PlcNumInput17.ToolTip"))
        Me.PlcNumInput17.Type = GALVANO.Data_Type.DT
        Me.PlcNumInput17.UserNum = GALVANO._User.操作员
        '
        'MyComboBox2
        '
        resources.ApplyResources(Me.MyComboBox2, "MyComboBox2")
        Me.MyComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox2.EEnabled = True
        Me.MyComboBox2.FormattingEnabled = True
        Me.MyComboBox2.Manual = False
        Me.MyComboBox2.ManualNum = 0
        Me.MyComboBox2.Name = "MyComboBox2"
        Me.MyComboBox2.TabStop = False
        Me.MyComboBox2.UserNum = GALVANO._User.操作员
        '
        'BKForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BKForm"
        Me.Base.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.IC.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.Vision.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.TableLayoutPanel13.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.ITO.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.银胶.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.FPC.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
