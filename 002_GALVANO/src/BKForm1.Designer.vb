Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BKForm1
    Inherits PLCForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BKForm1))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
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
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Vision = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PlcComboBox2 = New GALVANO.PLCComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PlcComboBox1 = New GALVANO.PLCComboBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.XU2 = New GALVANO.PLCNumInput()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.YU1 = New GALVANO.PLCNumInput()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.XU1 = New GALVANO.PLCNumInput()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.YU2 = New GALVANO.PLCNumInput()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.XD2 = New GALVANO.PLCNumInput()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.YD1 = New GALVANO.PLCNumInput()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.XD1 = New GALVANO.PLCNumInput()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.YD2 = New GALVANO.PLCNumInput()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.XL2 = New GALVANO.PLCNumInput()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.YL1 = New GALVANO.PLCNumInput()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.XL1 = New GALVANO.PLCNumInput()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.YL2 = New GALVANO.PLCNumInput()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.XR2 = New GALVANO.PLCNumInput()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.YR1 = New GALVANO.PLCNumInput()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.XR1 = New GALVANO.PLCNumInput()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.YR2 = New GALVANO.PLCNumInput()
        Me.ITO = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.PlcNumInput5 = New GALVANO.PLCNumInput()
        Me.PlcNumInput4 = New GALVANO.PLCNumInput()
        Me.PlcNumInput6 = New GALVANO.PLCNumInput()
        Me.PlcNumInput7 = New GALVANO.PLCNumInput()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Vision.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.ITO.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox4, 2)
        Me.GroupBox4.Controls.Add(Me.PictureBox1)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(3, 307)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(523, 312)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "图示"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(3, 19)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(517, 290)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(232, 143)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "尺寸"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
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
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 19)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(226, 121)
        Me.TableLayoutPanel3.TabIndex = 6
        '
        'Label47
        '
        Me.Label47.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(153, 98)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(21, 14)
        Me.Label47.TabIndex = 13
        Me.Label47.Text = "mm"
        '
        'PlcNumInput20
        '
        Me.PlcNumInput20.Addr = 5
        Me.PlcNumInput20.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput20.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput20.DecimalPlaces = 2
        Me.PlcNumInput20.DTType = Module1.DT_Type.S
        Me.PlcNumInput20.EEnabled = True
        Me.PlcNumInput20.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput20.Location = New System.Drawing.Point(78, 94)
        Me.PlcNumInput20.Manual = False
        Me.PlcNumInput20.MaxDifferent = 0R
        Me.PlcNumInput20.MaxNum = 3R
        Me.PlcNumInput20.MinNum = 0R
        Me.PlcNumInput20.Name = "PlcNumInput20"
        Me.PlcNumInput20.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput20.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput20.TabIndex = 12
        Me.PlcNumInput20.TabStop = False
        Me.PlcNumInput20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput20.Type = Module1.Data_Type.DT
        Me.PlcNumInput20.UserNum = Module1._User.操作员
        '
        'Label46
        '
        Me.Label46.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(9, 98)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(63, 14)
        Me.Label46.TabIndex = 11
        Me.Label46.Text = "下片厚度"
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(153, 68)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(21, 14)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "mm"
        '
        'PlcNumInput3
        '
        Me.PlcNumInput3.Addr = 4
        Me.PlcNumInput3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput3.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput3.DecimalPlaces = 2
        Me.PlcNumInput3.DTType = Module1.DT_Type.S
        Me.PlcNumInput3.EEnabled = True
        Me.PlcNumInput3.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput3.Location = New System.Drawing.Point(78, 63)
        Me.PlcNumInput3.Manual = False
        Me.PlcNumInput3.MaxDifferent = 0R
        Me.PlcNumInput3.MaxNum = 3R
        Me.PlcNumInput3.MinNum = 0R
        Me.PlcNumInput3.Name = "PlcNumInput3"
        Me.PlcNumInput3.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput3.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput3.TabIndex = 9
        Me.PlcNumInput3.TabStop = False
        Me.PlcNumInput3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput3.Type = Module1.Data_Type.DT
        Me.PlcNumInput3.UserNum = Module1._User.操作员
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(37, 68)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 14)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "厚度"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(153, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 14)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "mm"
        '
        'PlcNumInput2
        '
        Me.PlcNumInput2.Addr = 2
        Me.PlcNumInput2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput2.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput2.DecimalPlaces = 2
        Me.PlcNumInput2.DTType = Module1.DT_Type.L
        Me.PlcNumInput2.EEnabled = True
        Me.PlcNumInput2.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput2.Location = New System.Drawing.Point(78, 33)
        Me.PlcNumInput2.Manual = False
        Me.PlcNumInput2.MaxDifferent = 0R
        Me.PlcNumInput2.MaxNum = 200R
        Me.PlcNumInput2.MinNum = 1R
        Me.PlcNumInput2.Name = "PlcNumInput2"
        Me.PlcNumInput2.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput2.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput2.TabIndex = 6
        Me.PlcNumInput2.TabStop = False
        Me.PlcNumInput2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput2.Type = Module1.Data_Type.DT
        Me.PlcNumInput2.UserNum = Module1._User.操作员
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(153, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 14)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "mm"
        '
        'PlcNumInput1
        '
        Me.PlcNumInput1.Addr = 0
        Me.PlcNumInput1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput1.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput1.DecimalPlaces = 2
        Me.PlcNumInput1.DTType = Module1.DT_Type.L
        Me.PlcNumInput1.EEnabled = True
        Me.PlcNumInput1.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput1.Location = New System.Drawing.Point(78, 3)
        Me.PlcNumInput1.Manual = False
        Me.PlcNumInput1.MaxDifferent = 0R
        Me.PlcNumInput1.MaxNum = 200R
        Me.PlcNumInput1.MinNum = 1R
        Me.PlcNumInput1.Name = "PlcNumInput1"
        Me.PlcNumInput1.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput1.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput1.TabIndex = 4
        Me.PlcNumInput1.TabStop = False
        Me.PlcNumInput1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput1.Type = Module1.Data_Type.DT
        Me.PlcNumInput1.UserNum = Module1._User.操作员
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "长度(Y)"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "宽度(X)"
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(180, 38)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(21, 14)
        Me.Label32.TabIndex = 32
        Me.Label32.Text = "mm"
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(180, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(21, 14)
        Me.Label31.TabIndex = 31
        Me.Label31.Text = "mm"
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(29, 8)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(70, 14)
        Me.Label41.TabIndex = 20
        Me.Label41.Text = "上ITO宽度"
        '
        'Label42
        '
        Me.Label42.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(29, 38)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(70, 14)
        Me.Label42.TabIndex = 26
        Me.Label42.Text = "下ITO宽度"
        '
        'Label43
        '
        Me.Label43.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(29, 68)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(70, 14)
        Me.Label43.TabIndex = 27
        Me.Label43.Text = "左ITO宽度"
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(180, 68)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(21, 14)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "mm"
        '
        'Label44
        '
        Me.Label44.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(29, 98)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(70, 14)
        Me.Label44.TabIndex = 28
        Me.Label44.Text = "右ITO宽度"
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(180, 98)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(21, 14)
        Me.Label28.TabIndex = 25
        Me.Label28.Text = "mm"
        '
        'Vision
        '
        Me.Vision.Controls.Add(Me.TableLayoutPanel2)
        Me.Vision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Vision.Location = New System.Drawing.Point(3, 152)
        Me.Vision.Name = "Vision"
        Me.Vision.Size = New System.Drawing.Size(232, 149)
        Me.Vision.TabIndex = 1
        Me.Vision.TabStop = False
        Me.Vision.Text = "其他"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PlcComboBox2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PlcComboBox1, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 19)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(226, 127)
        Me.TableLayoutPanel2.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 8)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 14)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "阀类型"
        '
        'PlcComboBox2
        '
        Me.PlcComboBox2.Addr = 15
        Me.PlcComboBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlcComboBox2.DTType = Module1.DT_Type.U
        Me.PlcComboBox2.EEnabled = True
        Me.PlcComboBox2.FormattingEnabled = True
        Me.PlcComboBox2.Items.AddRange(New Object() {"喷阀", "针头"})
        Me.PlcComboBox2.Location = New System.Drawing.Point(78, 5)
        Me.PlcComboBox2.Manual = False
        Me.PlcComboBox2.Name = "PlcComboBox2"
        Me.PlcComboBox2.Size = New System.Drawing.Size(69, 21)
        Me.PlcComboBox2.TabIndex = 47
        Me.PlcComboBox2.TabStop = False
        Me.PlcComboBox2.Type = Module1.Data_Type.DT
        Me.PlcComboBox2.UserNum = Module1._User.操作员
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 39)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 14)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "对位模式"
        '
        'PlcComboBox1
        '
        Me.PlcComboBox1.Addr = 16
        Me.PlcComboBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlcComboBox1.DTType = Module1.DT_Type.U
        Me.PlcComboBox1.EEnabled = True
        Me.PlcComboBox1.FormattingEnabled = True
        Me.PlcComboBox1.Items.AddRange(New Object() {"一次", "多次"})
        Me.PlcComboBox1.Location = New System.Drawing.Point(78, 36)
        Me.PlcComboBox1.Manual = False
        Me.PlcComboBox1.Name = "PlcComboBox1"
        Me.PlcComboBox1.Size = New System.Drawing.Size(69, 21)
        Me.PlcComboBox1.TabIndex = 49
        Me.PlcComboBox1.TabStop = False
        Me.PlcComboBox1.Type = Module1.Data_Type.DT
        Me.PlcComboBox1.UserNum = Module1._User.操作员
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox4, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Vision, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TabControl1, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ITO, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 51.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(529, 622)
        Me.TableLayoutPanel4.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(241, 152)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(285, 149)
        Me.TabControl1.TabIndex = 48
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(277, 122)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "上Mark"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.Label35, 2, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label36, 2, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.XU2, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label37, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label38, 2, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.YU1, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label39, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.XU1, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label40, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label45, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label48, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.YU2, 1, 3)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 4
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(271, 116)
        Me.TableLayoutPanel7.TabIndex = 6
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(176, 94)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(21, 14)
        Me.Label35.TabIndex = 13
        Me.Label35.Text = "mm"
        '
        'Label36
        '
        Me.Label36.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(176, 65)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(21, 14)
        Me.Label36.TabIndex = 12
        Me.Label36.Text = "mm"
        '
        'XU2
        '
        Me.XU2.Addr = 24
        Me.XU2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XU2.BackColor = System.Drawing.Color.DarkBlue
        Me.XU2.DecimalPlaces = 2
        Me.XU2.DTType = Module1.DT_Type.L
        Me.XU2.EEnabled = True
        Me.XU2.ForeColor = System.Drawing.Color.Yellow
        Me.XU2.Location = New System.Drawing.Point(101, 61)
        Me.XU2.Manual = False
        Me.XU2.MaxDifferent = 0R
        Me.XU2.MaxNum = 100R
        Me.XU2.MinNum = -100R
        Me.XU2.Name = "XU2"
        Me.XU2.ShowMode = Module1.ShowModeEnum.十进制
        Me.XU2.Size = New System.Drawing.Size(69, 23)
        Me.XU2.TabIndex = 10
        Me.XU2.TabStop = False
        Me.XU2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XU2.Type = Module1.Data_Type.DT
        Me.XU2.UserNum = Module1._User.操作员
        '
        'Label37
        '
        Me.Label37.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(74, 65)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(21, 14)
        Me.Label37.TabIndex = 8
        Me.Label37.Text = "X2"
        '
        'Label38
        '
        Me.Label38.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(176, 36)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(21, 14)
        Me.Label38.TabIndex = 7
        Me.Label38.Text = "mm"
        '
        'YU1
        '
        Me.YU1.Addr = 22
        Me.YU1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YU1.BackColor = System.Drawing.Color.DarkBlue
        Me.YU1.DecimalPlaces = 2
        Me.YU1.DTType = Module1.DT_Type.L
        Me.YU1.EEnabled = True
        Me.YU1.ForeColor = System.Drawing.Color.Yellow
        Me.YU1.Location = New System.Drawing.Point(101, 32)
        Me.YU1.Manual = False
        Me.YU1.MaxDifferent = 0R
        Me.YU1.MaxNum = 200R
        Me.YU1.MinNum = 0R
        Me.YU1.Name = "YU1"
        Me.YU1.ShowMode = Module1.ShowModeEnum.十进制
        Me.YU1.Size = New System.Drawing.Size(69, 23)
        Me.YU1.TabIndex = 6
        Me.YU1.TabStop = False
        Me.YU1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YU1.Type = Module1.Data_Type.DT
        Me.YU1.UserNum = Module1._User.操作员
        '
        'Label39
        '
        Me.Label39.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(176, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(21, 14)
        Me.Label39.TabIndex = 5
        Me.Label39.Text = "mm"
        '
        'XU1
        '
        Me.XU1.Addr = 20
        Me.XU1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XU1.BackColor = System.Drawing.Color.DarkBlue
        Me.XU1.DecimalPlaces = 2
        Me.XU1.DTType = Module1.DT_Type.L
        Me.XU1.EEnabled = True
        Me.XU1.ForeColor = System.Drawing.Color.Yellow
        Me.XU1.Location = New System.Drawing.Point(101, 3)
        Me.XU1.Manual = False
        Me.XU1.MaxDifferent = 0R
        Me.XU1.MaxNum = 100R
        Me.XU1.MinNum = -100R
        Me.XU1.Name = "XU1"
        Me.XU1.ShowMode = Module1.ShowModeEnum.十进制
        Me.XU1.Size = New System.Drawing.Size(69, 23)
        Me.XU1.TabIndex = 4
        Me.XU1.TabStop = False
        Me.XU1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XU1.Type = Module1.Data_Type.DT
        Me.XU1.UserNum = Module1._User.操作员
        '
        'Label40
        '
        Me.Label40.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(74, 7)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(21, 14)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "X1"
        '
        'Label45
        '
        Me.Label45.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(74, 36)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(21, 14)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Y1"
        '
        'Label48
        '
        Me.Label48.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(74, 94)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(21, 14)
        Me.Label48.TabIndex = 9
        Me.Label48.Text = "Y2"
        '
        'YU2
        '
        Me.YU2.Addr = 26
        Me.YU2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YU2.BackColor = System.Drawing.Color.DarkBlue
        Me.YU2.DecimalPlaces = 2
        Me.YU2.DTType = Module1.DT_Type.L
        Me.YU2.EEnabled = True
        Me.YU2.ForeColor = System.Drawing.Color.Yellow
        Me.YU2.Location = New System.Drawing.Point(101, 90)
        Me.YU2.Manual = False
        Me.YU2.MaxDifferent = 0R
        Me.YU2.MaxNum = 200R
        Me.YU2.MinNum = 0R
        Me.YU2.Name = "YU2"
        Me.YU2.ShowMode = Module1.ShowModeEnum.十进制
        Me.YU2.Size = New System.Drawing.Size(69, 23)
        Me.YU2.TabIndex = 11
        Me.YU2.TabStop = False
        Me.YU2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YU2.Type = Module1.Data_Type.DT
        Me.YU2.UserNum = Module1._User.操作员
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(277, 122)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "下Mark"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 3
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.Label49, 2, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.Label50, 2, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.XD2, 1, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Label51, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Label52, 2, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.YD1, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label53, 2, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.XD1, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label54, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label55, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label56, 0, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.YD2, 1, 3)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 4
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(271, 116)
        Me.TableLayoutPanel8.TabIndex = 6
        '
        'Label49
        '
        Me.Label49.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(176, 94)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(21, 14)
        Me.Label49.TabIndex = 13
        Me.Label49.Text = "mm"
        '
        'Label50
        '
        Me.Label50.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(176, 65)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(21, 14)
        Me.Label50.TabIndex = 12
        Me.Label50.Text = "mm"
        '
        'XD2
        '
        Me.XD2.Addr = 32
        Me.XD2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XD2.BackColor = System.Drawing.Color.DarkBlue
        Me.XD2.DecimalPlaces = 2
        Me.XD2.DTType = Module1.DT_Type.L
        Me.XD2.EEnabled = True
        Me.XD2.ForeColor = System.Drawing.Color.Yellow
        Me.XD2.Location = New System.Drawing.Point(101, 61)
        Me.XD2.Manual = False
        Me.XD2.MaxDifferent = 0R
        Me.XD2.MaxNum = 100R
        Me.XD2.MinNum = -100R
        Me.XD2.Name = "XD2"
        Me.XD2.ShowMode = Module1.ShowModeEnum.十进制
        Me.XD2.Size = New System.Drawing.Size(69, 23)
        Me.XD2.TabIndex = 10
        Me.XD2.TabStop = False
        Me.XD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XD2.Type = Module1.Data_Type.DT
        Me.XD2.UserNum = Module1._User.操作员
        '
        'Label51
        '
        Me.Label51.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(74, 65)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(21, 14)
        Me.Label51.TabIndex = 8
        Me.Label51.Text = "X2"
        '
        'Label52
        '
        Me.Label52.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(176, 36)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(21, 14)
        Me.Label52.TabIndex = 7
        Me.Label52.Text = "mm"
        '
        'YD1
        '
        Me.YD1.Addr = 30
        Me.YD1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YD1.BackColor = System.Drawing.Color.DarkBlue
        Me.YD1.DecimalPlaces = 2
        Me.YD1.DTType = Module1.DT_Type.L
        Me.YD1.EEnabled = True
        Me.YD1.ForeColor = System.Drawing.Color.Yellow
        Me.YD1.Location = New System.Drawing.Point(101, 32)
        Me.YD1.Manual = False
        Me.YD1.MaxDifferent = 0R
        Me.YD1.MaxNum = 200R
        Me.YD1.MinNum = 0R
        Me.YD1.Name = "YD1"
        Me.YD1.ShowMode = Module1.ShowModeEnum.十进制
        Me.YD1.Size = New System.Drawing.Size(69, 23)
        Me.YD1.TabIndex = 6
        Me.YD1.TabStop = False
        Me.YD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YD1.Type = Module1.Data_Type.DT
        Me.YD1.UserNum = Module1._User.操作员
        '
        'Label53
        '
        Me.Label53.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(176, 7)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(21, 14)
        Me.Label53.TabIndex = 5
        Me.Label53.Text = "mm"
        '
        'XD1
        '
        Me.XD1.Addr = 28
        Me.XD1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XD1.BackColor = System.Drawing.Color.DarkBlue
        Me.XD1.DecimalPlaces = 2
        Me.XD1.DTType = Module1.DT_Type.L
        Me.XD1.EEnabled = True
        Me.XD1.ForeColor = System.Drawing.Color.Yellow
        Me.XD1.Location = New System.Drawing.Point(101, 3)
        Me.XD1.Manual = False
        Me.XD1.MaxDifferent = 0R
        Me.XD1.MaxNum = 100R
        Me.XD1.MinNum = -100R
        Me.XD1.Name = "XD1"
        Me.XD1.ShowMode = Module1.ShowModeEnum.十进制
        Me.XD1.Size = New System.Drawing.Size(69, 23)
        Me.XD1.TabIndex = 4
        Me.XD1.TabStop = False
        Me.XD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XD1.Type = Module1.Data_Type.DT
        Me.XD1.UserNum = Module1._User.操作员
        '
        'Label54
        '
        Me.Label54.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(74, 7)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(21, 14)
        Me.Label54.TabIndex = 1
        Me.Label54.Text = "X1"
        '
        'Label55
        '
        Me.Label55.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(74, 36)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(21, 14)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Y1"
        '
        'Label56
        '
        Me.Label56.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(74, 94)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(21, 14)
        Me.Label56.TabIndex = 9
        Me.Label56.Text = "Y2"
        '
        'YD2
        '
        Me.YD2.Addr = 34
        Me.YD2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YD2.BackColor = System.Drawing.Color.DarkBlue
        Me.YD2.DecimalPlaces = 2
        Me.YD2.DTType = Module1.DT_Type.L
        Me.YD2.EEnabled = True
        Me.YD2.ForeColor = System.Drawing.Color.Yellow
        Me.YD2.Location = New System.Drawing.Point(101, 90)
        Me.YD2.Manual = False
        Me.YD2.MaxDifferent = 0R
        Me.YD2.MaxNum = 200R
        Me.YD2.MinNum = 0R
        Me.YD2.Name = "YD2"
        Me.YD2.ShowMode = Module1.ShowModeEnum.十进制
        Me.YD2.Size = New System.Drawing.Size(69, 23)
        Me.YD2.TabIndex = 11
        Me.YD2.TabStop = False
        Me.YD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YD2.Type = Module1.Data_Type.DT
        Me.YD2.UserNum = Module1._User.操作员
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(277, 122)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "左Mark"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Label13, 2, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.Label14, 2, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.XL2, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label15, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label16, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.YL1, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label19, 2, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.XL1, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label20, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label21, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label22, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.YL2, 1, 3)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 4
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(271, 116)
        Me.TableLayoutPanel5.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(176, 94)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(21, 14)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "mm"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(176, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(21, 14)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "mm"
        '
        'XL2
        '
        Me.XL2.Addr = 40
        Me.XL2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XL2.BackColor = System.Drawing.Color.DarkBlue
        Me.XL2.DecimalPlaces = 2
        Me.XL2.DTType = Module1.DT_Type.L
        Me.XL2.EEnabled = True
        Me.XL2.ForeColor = System.Drawing.Color.Yellow
        Me.XL2.Location = New System.Drawing.Point(101, 61)
        Me.XL2.Manual = False
        Me.XL2.MaxDifferent = 0R
        Me.XL2.MaxNum = 100R
        Me.XL2.MinNum = -100R
        Me.XL2.Name = "XL2"
        Me.XL2.ShowMode = Module1.ShowModeEnum.十进制
        Me.XL2.Size = New System.Drawing.Size(69, 23)
        Me.XL2.TabIndex = 10
        Me.XL2.TabStop = False
        Me.XL2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XL2.Type = Module1.Data_Type.DT
        Me.XL2.UserNum = Module1._User.操作员
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(74, 65)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(21, 14)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "X2"
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(176, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(21, 14)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "mm"
        '
        'YL1
        '
        Me.YL1.Addr = 38
        Me.YL1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YL1.BackColor = System.Drawing.Color.DarkBlue
        Me.YL1.DecimalPlaces = 2
        Me.YL1.DTType = Module1.DT_Type.L
        Me.YL1.EEnabled = True
        Me.YL1.ForeColor = System.Drawing.Color.Yellow
        Me.YL1.Location = New System.Drawing.Point(101, 32)
        Me.YL1.Manual = False
        Me.YL1.MaxDifferent = 0R
        Me.YL1.MaxNum = 200R
        Me.YL1.MinNum = 0R
        Me.YL1.Name = "YL1"
        Me.YL1.ShowMode = Module1.ShowModeEnum.十进制
        Me.YL1.Size = New System.Drawing.Size(69, 23)
        Me.YL1.TabIndex = 6
        Me.YL1.TabStop = False
        Me.YL1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YL1.Type = Module1.Data_Type.DT
        Me.YL1.UserNum = Module1._User.操作员
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(176, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(21, 14)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "mm"
        '
        'XL1
        '
        Me.XL1.Addr = 36
        Me.XL1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XL1.BackColor = System.Drawing.Color.DarkBlue
        Me.XL1.DecimalPlaces = 2
        Me.XL1.DTType = Module1.DT_Type.L
        Me.XL1.EEnabled = True
        Me.XL1.ForeColor = System.Drawing.Color.Yellow
        Me.XL1.Location = New System.Drawing.Point(101, 3)
        Me.XL1.Manual = False
        Me.XL1.MaxDifferent = 0R
        Me.XL1.MaxNum = 100R
        Me.XL1.MinNum = -100R
        Me.XL1.Name = "XL1"
        Me.XL1.ShowMode = Module1.ShowModeEnum.十进制
        Me.XL1.Size = New System.Drawing.Size(69, 23)
        Me.XL1.TabIndex = 4
        Me.XL1.TabStop = False
        Me.XL1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XL1.Type = Module1.Data_Type.DT
        Me.XL1.UserNum = Module1._User.操作员
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(74, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(21, 14)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "X1"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(74, 36)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(21, 14)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Y1"
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(74, 94)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(21, 14)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Y2"
        '
        'YL2
        '
        Me.YL2.Addr = 42
        Me.YL2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YL2.BackColor = System.Drawing.Color.DarkBlue
        Me.YL2.DecimalPlaces = 2
        Me.YL2.DTType = Module1.DT_Type.L
        Me.YL2.EEnabled = True
        Me.YL2.ForeColor = System.Drawing.Color.Yellow
        Me.YL2.Location = New System.Drawing.Point(101, 90)
        Me.YL2.Manual = False
        Me.YL2.MaxDifferent = 0R
        Me.YL2.MaxNum = 200R
        Me.YL2.MinNum = 0R
        Me.YL2.Name = "YL2"
        Me.YL2.ShowMode = Module1.ShowModeEnum.十进制
        Me.YL2.Size = New System.Drawing.Size(69, 23)
        Me.YL2.TabIndex = 11
        Me.YL2.TabStop = False
        Me.YL2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YL2.Type = Module1.Data_Type.DT
        Me.YL2.UserNum = Module1._User.操作员
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.TableLayoutPanel6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(277, 122)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "右Mark"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Label23, 2, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.Label24, 2, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.XR2, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label25, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label26, 2, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.YR1, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label29, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.XR1, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label30, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label33, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label34, 0, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.YR2, 1, 3)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 4
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(271, 116)
        Me.TableLayoutPanel6.TabIndex = 6
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(176, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(21, 14)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "mm"
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(176, 65)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(21, 14)
        Me.Label24.TabIndex = 12
        Me.Label24.Text = "mm"
        '
        'XR2
        '
        Me.XR2.Addr = 48
        Me.XR2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XR2.BackColor = System.Drawing.Color.DarkBlue
        Me.XR2.DecimalPlaces = 2
        Me.XR2.DTType = Module1.DT_Type.L
        Me.XR2.EEnabled = True
        Me.XR2.ForeColor = System.Drawing.Color.Yellow
        Me.XR2.Location = New System.Drawing.Point(101, 61)
        Me.XR2.Manual = False
        Me.XR2.MaxDifferent = 0R
        Me.XR2.MaxNum = 100R
        Me.XR2.MinNum = -100R
        Me.XR2.Name = "XR2"
        Me.XR2.ShowMode = Module1.ShowModeEnum.十进制
        Me.XR2.Size = New System.Drawing.Size(69, 23)
        Me.XR2.TabIndex = 10
        Me.XR2.TabStop = False
        Me.XR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XR2.Type = Module1.Data_Type.DT
        Me.XR2.UserNum = Module1._User.操作员
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(74, 65)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(21, 14)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "X2"
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(176, 36)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(21, 14)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "mm"
        '
        'YR1
        '
        Me.YR1.Addr = 46
        Me.YR1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YR1.BackColor = System.Drawing.Color.DarkBlue
        Me.YR1.DecimalPlaces = 2
        Me.YR1.DTType = Module1.DT_Type.L
        Me.YR1.EEnabled = True
        Me.YR1.ForeColor = System.Drawing.Color.Yellow
        Me.YR1.Location = New System.Drawing.Point(101, 32)
        Me.YR1.Manual = False
        Me.YR1.MaxDifferent = 0R
        Me.YR1.MaxNum = 200R
        Me.YR1.MinNum = 0R
        Me.YR1.Name = "YR1"
        Me.YR1.ShowMode = Module1.ShowModeEnum.十进制
        Me.YR1.Size = New System.Drawing.Size(69, 23)
        Me.YR1.TabIndex = 6
        Me.YR1.TabStop = False
        Me.YR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YR1.Type = Module1.Data_Type.DT
        Me.YR1.UserNum = Module1._User.操作员
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(176, 7)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(21, 14)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "mm"
        '
        'XR1
        '
        Me.XR1.Addr = 44
        Me.XR1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.XR1.BackColor = System.Drawing.Color.DarkBlue
        Me.XR1.DecimalPlaces = 2
        Me.XR1.DTType = Module1.DT_Type.L
        Me.XR1.EEnabled = True
        Me.XR1.ForeColor = System.Drawing.Color.Yellow
        Me.XR1.Location = New System.Drawing.Point(101, 3)
        Me.XR1.Manual = False
        Me.XR1.MaxDifferent = 0R
        Me.XR1.MaxNum = 100R
        Me.XR1.MinNum = -100R
        Me.XR1.Name = "XR1"
        Me.XR1.ShowMode = Module1.ShowModeEnum.十进制
        Me.XR1.Size = New System.Drawing.Size(69, 23)
        Me.XR1.TabIndex = 4
        Me.XR1.TabStop = False
        Me.XR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.XR1.Type = Module1.Data_Type.DT
        Me.XR1.UserNum = Module1._User.操作员
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(74, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(21, 14)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "X1"
        '
        'Label33
        '
        Me.Label33.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(74, 36)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 14)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Y1"
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(74, 94)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(21, 14)
        Me.Label34.TabIndex = 9
        Me.Label34.Text = "Y2"
        '
        'YR2
        '
        Me.YR2.Addr = 50
        Me.YR2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.YR2.BackColor = System.Drawing.Color.DarkBlue
        Me.YR2.DecimalPlaces = 2
        Me.YR2.DTType = Module1.DT_Type.L
        Me.YR2.EEnabled = True
        Me.YR2.ForeColor = System.Drawing.Color.Yellow
        Me.YR2.Location = New System.Drawing.Point(101, 90)
        Me.YR2.Manual = False
        Me.YR2.MaxDifferent = 0R
        Me.YR2.MaxNum = 200R
        Me.YR2.MinNum = 0R
        Me.YR2.Name = "YR2"
        Me.YR2.ShowMode = Module1.ShowModeEnum.十进制
        Me.YR2.Size = New System.Drawing.Size(69, 23)
        Me.YR2.TabIndex = 11
        Me.YR2.TabStop = False
        Me.YR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YR2.Type = Module1.Data_Type.DT
        Me.YR2.UserNum = Module1._User.操作员
        '
        'ITO
        '
        Me.ITO.Controls.Add(Me.TableLayoutPanel11)
        Me.ITO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ITO.Location = New System.Drawing.Point(241, 3)
        Me.ITO.Name = "ITO"
        Me.ITO.Size = New System.Drawing.Size(285, 143)
        Me.ITO.TabIndex = 9
        Me.ITO.TabStop = False
        Me.ITO.Text = "ITO"
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.ColumnCount = 3
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.Label32, 2, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label41, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label31, 2, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput5, 1, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label42, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput4, 1, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label43, 0, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.Label44, 0, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput6, 1, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.PlcNumInput7, 1, 3)
        Me.TableLayoutPanel11.Controls.Add(Me.Label27, 2, 2)
        Me.TableLayoutPanel11.Controls.Add(Me.Label28, 2, 3)
        Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel11.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 19)
        Me.TableLayoutPanel11.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 4
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(279, 121)
        Me.TableLayoutPanel11.TabIndex = 6
        '
        'PlcNumInput5
        '
        Me.PlcNumInput5.Addr = 11
        Me.PlcNumInput5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput5.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput5.DecimalPlaces = 2
        Me.PlcNumInput5.DTType = Module1.DT_Type.S
        Me.PlcNumInput5.EEnabled = True
        Me.PlcNumInput5.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput5.Location = New System.Drawing.Point(105, 33)
        Me.PlcNumInput5.Manual = False
        Me.PlcNumInput5.MaxDifferent = 0R
        Me.PlcNumInput5.MaxNum = 50R
        Me.PlcNumInput5.MinNum = 0R
        Me.PlcNumInput5.Name = "PlcNumInput5"
        Me.PlcNumInput5.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput5.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput5.TabIndex = 30
        Me.PlcNumInput5.TabStop = False
        Me.PlcNumInput5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput5.Type = Module1.Data_Type.DT
        Me.PlcNumInput5.UserNum = Module1._User.操作员
        '
        'PlcNumInput4
        '
        Me.PlcNumInput4.Addr = 10
        Me.PlcNumInput4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput4.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput4.DecimalPlaces = 2
        Me.PlcNumInput4.DTType = Module1.DT_Type.S
        Me.PlcNumInput4.EEnabled = True
        Me.PlcNumInput4.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput4.Location = New System.Drawing.Point(105, 3)
        Me.PlcNumInput4.Manual = False
        Me.PlcNumInput4.MaxDifferent = 0R
        Me.PlcNumInput4.MaxNum = 50R
        Me.PlcNumInput4.MinNum = 0R
        Me.PlcNumInput4.Name = "PlcNumInput4"
        Me.PlcNumInput4.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput4.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput4.TabIndex = 29
        Me.PlcNumInput4.TabStop = False
        Me.PlcNumInput4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput4.Type = Module1.Data_Type.DT
        Me.PlcNumInput4.UserNum = Module1._User.操作员
        '
        'PlcNumInput6
        '
        Me.PlcNumInput6.Addr = 12
        Me.PlcNumInput6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput6.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput6.DecimalPlaces = 2
        Me.PlcNumInput6.DTType = Module1.DT_Type.S
        Me.PlcNumInput6.EEnabled = True
        Me.PlcNumInput6.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput6.Location = New System.Drawing.Point(105, 63)
        Me.PlcNumInput6.Manual = False
        Me.PlcNumInput6.MaxDifferent = 0R
        Me.PlcNumInput6.MaxNum = 50R
        Me.PlcNumInput6.MinNum = 0R
        Me.PlcNumInput6.Name = "PlcNumInput6"
        Me.PlcNumInput6.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput6.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput6.TabIndex = 22
        Me.PlcNumInput6.TabStop = False
        Me.PlcNumInput6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput6.Type = Module1.Data_Type.DT
        Me.PlcNumInput6.UserNum = Module1._User.操作员
        '
        'PlcNumInput7
        '
        Me.PlcNumInput7.Addr = 13
        Me.PlcNumInput7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput7.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput7.DecimalPlaces = 2
        Me.PlcNumInput7.DTType = Module1.DT_Type.S
        Me.PlcNumInput7.EEnabled = True
        Me.PlcNumInput7.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput7.Location = New System.Drawing.Point(105, 94)
        Me.PlcNumInput7.Manual = False
        Me.PlcNumInput7.MaxDifferent = 0R
        Me.PlcNumInput7.MaxNum = 50R
        Me.PlcNumInput7.MinNum = 0R
        Me.PlcNumInput7.Name = "PlcNumInput7"
        Me.PlcNumInput7.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput7.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput7.TabIndex = 23
        Me.PlcNumInput7.TabStop = False
        Me.PlcNumInput7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PlcNumInput7.Type = Module1.Data_Type.DT
        Me.PlcNumInput7.UserNum = Module1._User.操作员
        '
        'BKForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 622)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BKForm1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "模块设置"
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.Vision.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ITO.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Vision As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput4 As GALVANO.PLCNumInput
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput5 As GALVANO.PLCNumInput
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput6 As GALVANO.PLCNumInput
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput7 As GALVANO.PLCNumInput
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput3 As GALVANO.PLCNumInput
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput2 As GALVANO.PLCNumInput
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput1 As GALVANO.PLCNumInput
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput20 As GALVANO.PLCNumInput
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ITO As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents XL2 As GALVANO.PLCNumInput
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents YL1 As GALVANO.PLCNumInput
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents XL1 As GALVANO.PLCNumInput
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents YL2 As GALVANO.PLCNumInput
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents XR2 As GALVANO.PLCNumInput
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents YR1 As GALVANO.PLCNumInput
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents XR1 As GALVANO.PLCNumInput
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents YR2 As GALVANO.PLCNumInput
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents XD2 As GALVANO.PLCNumInput
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents YD1 As GALVANO.PLCNumInput
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents XD1 As GALVANO.PLCNumInput
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents YD2 As GALVANO.PLCNumInput
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents XU2 As GALVANO.PLCNumInput
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents YU1 As GALVANO.PLCNumInput
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents XU1 As GALVANO.PLCNumInput
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents YU2 As GALVANO.PLCNumInput
    Friend WithEvents Label5 As Label
    Friend WithEvents PlcComboBox2 As PLCComboBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Label3 As Label
    Friend WithEvents PlcComboBox1 As PLCComboBox
End Class
End Namespace
