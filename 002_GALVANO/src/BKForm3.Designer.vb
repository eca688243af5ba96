Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BKForm3
    Inherits GALVANO.PLCForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BKForm3))
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ITO = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.PlcNumInput5 = New GALVANO.PLCNumInput
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.PlcNumInput7 = New GALVANO.PLCNumInput
        Me.Label28 = New System.Windows.Forms.Label
        Me.PlcNumInput4 = New GALVANO.PLCNumInput
        Me.Label43 = New System.Windows.Forms.Label
        Me.PlcNumInput6 = New GALVANO.PLCNumInput
        Me.Label27 = New System.Windows.Forms.Label
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel
        Me.Vision = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.X2 = New GALVANO.PLCNumInput
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Y1 = New GALVANO.PLCNumInput
        Me.Label6 = New System.Windows.Forms.Label
        Me.X1 = New GALVANO.PLCNumInput
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Y2 = New GALVANO.PLCNumInput
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.Label47 = New System.Windows.Forms.Label
        Me.PlcNumInput20 = New GALVANO.PLCNumInput
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.PlcNumInput3 = New GALVANO.PLCNumInput
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.PlcNumInput2 = New GALVANO.PLCNumInput
        Me.Label9 = New System.Windows.Forms.Label
        Me.PlcNumInput1 = New GALVANO.PLCNumInput
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ITO.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.Vision.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox4, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ITO, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel12, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.87708!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 44.04081!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.08211!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(601, 374)
        Me.TableLayoutPanel4.TabIndex = 6
        '
        'GroupBox4
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox4, 2)
        Me.GroupBox4.Controls.Add(Me.PictureBox1)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(203, 99)
        Me.GroupBox4.Name = "GroupBox4"
        Me.TableLayoutPanel4.SetRowSpan(Me.GroupBox4, 2)
        Me.GroupBox4.Size = New System.Drawing.Size(395, 272)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "图示"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(3, 19)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(389, 250)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ITO
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.ITO, 2)
        Me.ITO.Controls.Add(Me.TableLayoutPanel11)
        Me.ITO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ITO.Location = New System.Drawing.Point(203, 3)
        Me.ITO.Name = "ITO"
        Me.ITO.Size = New System.Drawing.Size(395, 90)
        Me.ITO.TabIndex = 9
        Me.ITO.TabStop = False
        Me.ITO.Text = "ITO"
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.ColumnCount = 6
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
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
        Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel11.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 19)
        Me.TableLayoutPanel11.Margin = New System.Windows.Forms.Padding(17, 16, 17, 16)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 2
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(389, 68)
        Me.TableLayoutPanel11.TabIndex = 6
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(154, 44)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(21, 14)
        Me.Label32.TabIndex = 32
        Me.Label32.Text = "mm"
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(3, 10)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(70, 14)
        Me.Label41.TabIndex = 20
        Me.Label41.Text = "上ITO宽度"
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(154, 10)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(21, 14)
        Me.Label31.TabIndex = 31
        Me.Label31.Text = "mm"
        '
        'PlcNumInput5
        '
        Me.PlcNumInput5.Addr = CType(11, Short)
        Me.PlcNumInput5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput5.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput5.DecimalPlaces = 2
        Me.PlcNumInput5.DTType = Module1.DT_Type.S
        Me.PlcNumInput5.EEnabled = True
        Me.PlcNumInput5.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput5.Location = New System.Drawing.Point(79, 39)
        Me.PlcNumInput5.Manual = False
        Me.PlcNumInput5.MaxDifferent = 0
        Me.PlcNumInput5.MaxNum = 50
        Me.PlcNumInput5.MinNum = 0
        Me.PlcNumInput5.Name = "PlcNumInput5"
        Me.PlcNumInput5.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput5.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput5.TabIndex = 30
        Me.PlcNumInput5.TabStop = False
        Me.PlcNumInput5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput5.Type = Module1.Data_Type.DT
        Me.PlcNumInput5.UserNum = Module1._User.操作员
        '
        'Label42
        '
        Me.Label42.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(3, 44)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(70, 14)
        Me.Label42.TabIndex = 26
        Me.Label42.Text = "下ITO宽度"
        '
        'Label44
        '
        Me.Label44.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(197, 44)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(70, 14)
        Me.Label44.TabIndex = 28
        Me.Label44.Text = "右ITO宽度"
        '
        'PlcNumInput7
        '
        Me.PlcNumInput7.Addr = CType(13, Short)
        Me.PlcNumInput7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput7.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput7.DecimalPlaces = 2
        Me.PlcNumInput7.DTType = Module1.DT_Type.S
        Me.PlcNumInput7.EEnabled = True
        Me.PlcNumInput7.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput7.Location = New System.Drawing.Point(273, 39)
        Me.PlcNumInput7.Manual = False
        Me.PlcNumInput7.MaxDifferent = 0
        Me.PlcNumInput7.MaxNum = 50
        Me.PlcNumInput7.MinNum = 0
        Me.PlcNumInput7.Name = "PlcNumInput7"
        Me.PlcNumInput7.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput7.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput7.TabIndex = 23
        Me.PlcNumInput7.TabStop = False
        Me.PlcNumInput7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput7.Type = Module1.Data_Type.DT
        Me.PlcNumInput7.UserNum = Module1._User.操作员
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(348, 44)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(21, 14)
        Me.Label28.TabIndex = 25
        Me.Label28.Text = "mm"
        '
        'PlcNumInput4
        '
        Me.PlcNumInput4.Addr = CType(10, Short)
        Me.PlcNumInput4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput4.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput4.DecimalPlaces = 2
        Me.PlcNumInput4.DTType = Module1.DT_Type.S
        Me.PlcNumInput4.EEnabled = True
        Me.PlcNumInput4.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput4.Location = New System.Drawing.Point(79, 5)
        Me.PlcNumInput4.Manual = False
        Me.PlcNumInput4.MaxDifferent = 0
        Me.PlcNumInput4.MaxNum = 50
        Me.PlcNumInput4.MinNum = 0
        Me.PlcNumInput4.Name = "PlcNumInput4"
        Me.PlcNumInput4.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput4.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput4.TabIndex = 29
        Me.PlcNumInput4.TabStop = False
        Me.PlcNumInput4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput4.Type = Module1.Data_Type.DT
        Me.PlcNumInput4.UserNum = Module1._User.操作员
        '
        'Label43
        '
        Me.Label43.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(197, 10)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(70, 14)
        Me.Label43.TabIndex = 27
        Me.Label43.Text = "左ITO宽度"
        '
        'PlcNumInput6
        '
        Me.PlcNumInput6.Addr = CType(12, Short)
        Me.PlcNumInput6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput6.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput6.DecimalPlaces = 2
        Me.PlcNumInput6.DTType = Module1.DT_Type.S
        Me.PlcNumInput6.EEnabled = True
        Me.PlcNumInput6.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput6.Location = New System.Drawing.Point(273, 5)
        Me.PlcNumInput6.Manual = False
        Me.PlcNumInput6.MaxDifferent = 0
        Me.PlcNumInput6.MaxNum = 50
        Me.PlcNumInput6.MinNum = 0
        Me.PlcNumInput6.Name = "PlcNumInput6"
        Me.PlcNumInput6.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput6.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput6.TabIndex = 22
        Me.PlcNumInput6.TabStop = False
        Me.PlcNumInput6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput6.Type = Module1.Data_Type.DT
        Me.PlcNumInput6.UserNum = Module1._User.操作员
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(348, 10)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(21, 14)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "mm"
        '
        'TableLayoutPanel12
        '
        Me.TableLayoutPanel12.ColumnCount = 1
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel12.Controls.Add(Me.Vision, 0, 1)
        Me.TableLayoutPanel12.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel12.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.RowCount = 2
        Me.TableLayoutPanel4.SetRowSpan(Me.TableLayoutPanel12, 3)
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 47.35516!))
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 52.64484!))
        Me.TableLayoutPanel12.Size = New System.Drawing.Size(194, 368)
        Me.TableLayoutPanel12.TabIndex = 22
        '
        'Vision
        '
        Me.Vision.Controls.Add(Me.TableLayoutPanel2)
        Me.Vision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Vision.Location = New System.Drawing.Point(3, 177)
        Me.Vision.Name = "Vision"
        Me.Vision.Size = New System.Drawing.Size(188, 188)
        Me.Vision.TabIndex = 1
        Me.Vision.TabStop = False
        Me.Vision.Text = "Mark"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.X2, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Y1, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.X1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Y2, 1, 3)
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
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(182, 166)
        Me.TableLayoutPanel2.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(131, 137)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 14)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "mm"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(131, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 14)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "mm"
        '
        'X2
        '
        Me.X2.Addr = CType(8, Short)
        Me.X2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.X2.BackColor = System.Drawing.Color.DarkBlue
        Me.X2.DecimalPlaces = 2
        Me.X2.DTType = Module1.DT_Type.S
        Me.X2.EEnabled = True
        Me.X2.ForeColor = System.Drawing.Color.Yellow
        Me.X2.Location = New System.Drawing.Point(56, 91)
        Me.X2.Manual = False
        Me.X2.MaxDifferent = 0
        Me.X2.MaxNum = 100
        Me.X2.MinNum = -100
        Me.X2.Name = "X2"
        Me.X2.ShowMode = Module1.ShowModeEnum.十进制
        Me.X2.Size = New System.Drawing.Size(69, 23)
        Me.X2.TabIndex = 10
        Me.X2.TabStop = False
        Me.X2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.X2.Type = Module1.Data_Type.DT
        Me.X2.UserNum = Module1._User.操作员
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 14)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "X2"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(131, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 14)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "mm"
        '
        'Y1
        '
        Me.Y1.Addr = CType(7, Short)
        Me.Y1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Y1.BackColor = System.Drawing.Color.DarkBlue
        Me.Y1.DecimalPlaces = 2
        Me.Y1.DTType = Module1.DT_Type.S
        Me.Y1.EEnabled = True
        Me.Y1.ForeColor = System.Drawing.Color.Yellow
        Me.Y1.Location = New System.Drawing.Point(56, 50)
        Me.Y1.Manual = False
        Me.Y1.MaxDifferent = 0
        Me.Y1.MaxNum = 200
        Me.Y1.MinNum = 0
        Me.Y1.Name = "Y1"
        Me.Y1.ShowMode = Module1.ShowModeEnum.十进制
        Me.Y1.Size = New System.Drawing.Size(69, 23)
        Me.Y1.TabIndex = 6
        Me.Y1.TabStop = False
        Me.Y1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Y1.Type = Module1.Data_Type.DT
        Me.Y1.UserNum = Module1._User.操作员
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(131, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 14)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "mm"
        '
        'X1
        '
        Me.X1.Addr = CType(6, Short)
        Me.X1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.X1.BackColor = System.Drawing.Color.DarkBlue
        Me.X1.DecimalPlaces = 2
        Me.X1.DTType = Module1.DT_Type.S
        Me.X1.EEnabled = True
        Me.X1.ForeColor = System.Drawing.Color.Yellow
        Me.X1.Location = New System.Drawing.Point(56, 9)
        Me.X1.Manual = False
        Me.X1.MaxDifferent = 0
        Me.X1.MaxNum = 100
        Me.X1.MinNum = -100
        Me.X1.Name = "X1"
        Me.X1.ShowMode = Module1.ShowModeEnum.十进制
        Me.X1.Size = New System.Drawing.Size(69, 23)
        Me.X1.TabIndex = 4
        Me.X1.TabStop = False
        Me.X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.X1.Type = Module1.Data_Type.DT
        Me.X1.UserNum = Module1._User.操作员
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(29, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 14)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "X1"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(29, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 14)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Y1"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 14)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Y2"
        '
        'Y2
        '
        Me.Y2.Addr = CType(9, Short)
        Me.Y2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Y2.BackColor = System.Drawing.Color.DarkBlue
        Me.Y2.DecimalPlaces = 2
        Me.Y2.DTType = Module1.DT_Type.S
        Me.Y2.EEnabled = True
        Me.Y2.ForeColor = System.Drawing.Color.Yellow
        Me.Y2.Location = New System.Drawing.Point(56, 133)
        Me.Y2.Manual = False
        Me.Y2.MaxDifferent = 0
        Me.Y2.MaxNum = 200
        Me.Y2.MinNum = 0
        Me.Y2.Name = "Y2"
        Me.Y2.ShowMode = Module1.ShowModeEnum.十进制
        Me.Y2.Size = New System.Drawing.Size(69, 23)
        Me.Y2.TabIndex = 11
        Me.Y2.TabStop = False
        Me.Y2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Y2.Type = Module1.Data_Type.DT
        Me.Y2.UserNum = Module1._User.操作员
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(188, 168)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "尺寸"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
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
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(182, 146)
        Me.TableLayoutPanel3.TabIndex = 6
        '
        'Label47
        '
        Me.Label47.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(147, 120)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(21, 14)
        Me.Label47.TabIndex = 13
        Me.Label47.Text = "mm"
        '
        'PlcNumInput20
        '
        Me.PlcNumInput20.Addr = CType(5, Short)
        Me.PlcNumInput20.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput20.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput20.DecimalPlaces = 2
        Me.PlcNumInput20.DTType = Module1.DT_Type.S
        Me.PlcNumInput20.EEnabled = True
        Me.PlcNumInput20.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput20.Location = New System.Drawing.Point(72, 115)
        Me.PlcNumInput20.Manual = False
        Me.PlcNumInput20.MaxDifferent = 0
        Me.PlcNumInput20.MaxNum = 3
        Me.PlcNumInput20.MinNum = 0
        Me.PlcNumInput20.Name = "PlcNumInput20"
        Me.PlcNumInput20.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput20.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput20.TabIndex = 12
        Me.PlcNumInput20.TabStop = False
        Me.PlcNumInput20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput20.Type = Module1.Data_Type.DT
        Me.PlcNumInput20.UserNum = Module1._User.操作员
        '
        'Label46
        '
        Me.Label46.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(3, 120)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(63, 14)
        Me.Label46.TabIndex = 11
        Me.Label46.Text = "下片厚度"
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(147, 83)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(21, 14)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "mm"
        '
        'PlcNumInput3
        '
        Me.PlcNumInput3.Addr = CType(4, Short)
        Me.PlcNumInput3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput3.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput3.DecimalPlaces = 2
        Me.PlcNumInput3.DTType = Module1.DT_Type.S
        Me.PlcNumInput3.EEnabled = True
        Me.PlcNumInput3.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput3.Location = New System.Drawing.Point(72, 78)
        Me.PlcNumInput3.Manual = False
        Me.PlcNumInput3.MaxDifferent = 0
        Me.PlcNumInput3.MaxNum = 3
        Me.PlcNumInput3.MinNum = 0
        Me.PlcNumInput3.Name = "PlcNumInput3"
        Me.PlcNumInput3.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput3.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput3.TabIndex = 9
        Me.PlcNumInput3.TabStop = False
        Me.PlcNumInput3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput3.Type = Module1.Data_Type.DT
        Me.PlcNumInput3.UserNum = Module1._User.操作员
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(31, 83)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 14)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "厚度"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(147, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 14)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "mm"
        '
        'PlcNumInput2
        '
        Me.PlcNumInput2.Addr = CType(2, Short)
        Me.PlcNumInput2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput2.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput2.DecimalPlaces = 2
        Me.PlcNumInput2.DTType = Module1.DT_Type.L
        Me.PlcNumInput2.EEnabled = True
        Me.PlcNumInput2.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput2.Location = New System.Drawing.Point(72, 42)
        Me.PlcNumInput2.Manual = False
        Me.PlcNumInput2.MaxDifferent = 0
        Me.PlcNumInput2.MaxNum = 200
        Me.PlcNumInput2.MinNum = 1
        Me.PlcNumInput2.Name = "PlcNumInput2"
        Me.PlcNumInput2.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput2.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput2.TabIndex = 6
        Me.PlcNumInput2.TabStop = False
        Me.PlcNumInput2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput2.Type = Module1.Data_Type.DT
        Me.PlcNumInput2.UserNum = Module1._User.操作员
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(147, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 14)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "mm"
        '
        'PlcNumInput1
        '
        Me.PlcNumInput1.Addr = CType(0, Short)
        Me.PlcNumInput1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcNumInput1.BackColor = System.Drawing.Color.DarkBlue
        Me.PlcNumInput1.DecimalPlaces = 2
        Me.PlcNumInput1.DTType = Module1.DT_Type.L
        Me.PlcNumInput1.EEnabled = True
        Me.PlcNumInput1.ForeColor = System.Drawing.Color.Yellow
        Me.PlcNumInput1.Location = New System.Drawing.Point(72, 6)
        Me.PlcNumInput1.Manual = False
        Me.PlcNumInput1.MaxDifferent = 0
        Me.PlcNumInput1.MaxNum = 200
        Me.PlcNumInput1.MinNum = 1
        Me.PlcNumInput1.Name = "PlcNumInput1"
        Me.PlcNumInput1.ShowMode = Module1.ShowModeEnum.十进制
        Me.PlcNumInput1.Size = New System.Drawing.Size(69, 23)
        Me.PlcNumInput1.TabIndex = 4
        Me.PlcNumInput1.TabStop = False
        Me.PlcNumInput1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlcNumInput1.Type = Module1.Data_Type.DT
        Me.PlcNumInput1.UserNum = Module1._User.操作员
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "长度(Y)"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "宽度(X)"
        '
        'BKForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 374)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BKForm3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "模块设置"
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ITO.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.Vision.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ITO As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput5 As GALVANO.PLCNumInput
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput7 As GALVANO.PLCNumInput
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput4 As GALVANO.PLCNumInput
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput6 As GALVANO.PLCNumInput
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Vision As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents X2 As GALVANO.PLCNumInput
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Y1 As GALVANO.PLCNumInput
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents X1 As GALVANO.PLCNumInput
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Y2 As GALVANO.PLCNumInput
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput20 As GALVANO.PLCNumInput
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput3 As GALVANO.PLCNumInput
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput2 As GALVANO.PLCNumInput
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput1 As GALVANO.PLCNumInput
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
End Namespace
