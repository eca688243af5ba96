Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterfaceOperate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceOperate))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PlcButtonC = New GALVANO.PLCButton()
        Me.PlcButtonC_ = New GALVANO.PLCButton()
        Me.PlcButtonA = New GALVANO.PLCButton()
        Me.PlcButtonA_ = New GALVANO.PLCButton()
        Me.MyComboBox1 = New GALVANO.MyComboBox()
        Me.MyButton1 = New GALVANO.MyButton()
        Me.PlcButtonZ_ = New GALVANO.PLCButton()
        Me.PlcButtonX = New GALVANO.PLCButton()
        Me.PlcButtonX_ = New GALVANO.PLCButton()
        Me.PlcButtonZ = New GALVANO.PLCButton()
        Me.PlcButtonY = New GALVANO.PLCButton()
        Me.PlcButton7 = New GALVANO.PLCButton()
        Me.PlcButtonY_ = New GALVANO.PLCButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "向上OFF.bmp")
        Me.ImageList1.Images.SetKeyName(1, "向上ON.bmp")
        Me.ImageList1.Images.SetKeyName(2, "向下OFF.bmp")
        Me.ImageList1.Images.SetKeyName(3, "向下ON.bmp")
        Me.ImageList1.Images.SetKeyName(4, "向左OFF.bmp")
        Me.ImageList1.Images.SetKeyName(5, "向左ON.bmp")
        Me.ImageList1.Images.SetKeyName(6, "向右OFF.bmp")
        Me.ImageList1.Images.SetKeyName(7, "向右ON.bmp")
        Me.ImageList1.Images.SetKeyName(8, "左上OFF.bmp")
        Me.ImageList1.Images.SetKeyName(9, "左上ON.bmp")
        Me.ImageList1.Images.SetKeyName(10, "左下OFF.bmp")
        Me.ImageList1.Images.SetKeyName(11, "左下ON.bmp")
        Me.ImageList1.Images.SetKeyName(12, "右上OFF.bmp")
        Me.ImageList1.Images.SetKeyName(13, "右上ON.bmp")
        Me.ImageList1.Images.SetKeyName(14, "右下OFF.bmp")
        Me.ImageList1.Images.SetKeyName(15, "右下ON.bmp")
        '
        'PlcButtonC
        '
        Me.PlcButtonC.Affirm = False
        Me.PlcButtonC.AffirmStr = "操作确认?"
        Me.PlcButtonC.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonC.Door = True
        Me.PlcButtonC.DoorNum = 0
        Me.PlcButtonC.EEnabled = True
        Me.PlcButtonC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonC.ImageIndex = 6
        Me.PlcButtonC.ImageKeyNum = 6
        Me.PlcButtonC.ImageList = Me.ImageList1
        Me.PlcButtonC.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonC.Location = New System.Drawing.Point(407, 130)
        Me.PlcButtonC.Manual = True
        Me.PlcButtonC.ManualNum = 0
        Me.PlcButtonC.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonC.Name = "PlcButtonC"
        Me.PlcButtonC.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonC.OffShowText = "C"
        Me.PlcButtonC.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonC.OnShowText = "C"
        Me.PlcButtonC.PressDownTime = 0
        Me.PlcButtonC.RAddr = 0R
        Me.PlcButtonC.Reverse = False
        Me.PlcButtonC.RType = Module1.Bit_Type.Axis_JOG_P
        Me.PlcButtonC.SetType = Module1._SetType.复归型
        Me.PlcButtonC.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonC.StickHeight = 0
        Me.PlcButtonC.StrDatabaseEN = False
        Me.PlcButtonC.TabIndex = 75
        Me.PlcButtonC.TabStop = False
        Me.PlcButtonC.Text = "C"
        Me.PlcButtonC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonC.UserNum = Module1._User.操作员
        Me.PlcButtonC.UseVisualStyleBackColor = True
        Me.PlcButtonC.WAddr = 0R
        Me.PlcButtonC.WType = Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButtonC_
        '
        Me.PlcButtonC_.Affirm = False
        Me.PlcButtonC_.AffirmStr = "操作确认?"
        Me.PlcButtonC_.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonC_.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonC_.Door = True
        Me.PlcButtonC_.DoorNum = 0
        Me.PlcButtonC_.EEnabled = True
        Me.PlcButtonC_.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonC_.ImageIndex = 4
        Me.PlcButtonC_.ImageKeyNum = 4
        Me.PlcButtonC_.ImageList = Me.ImageList1
        Me.PlcButtonC_.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonC_.Location = New System.Drawing.Point(365, 130)
        Me.PlcButtonC_.Manual = True
        Me.PlcButtonC_.ManualNum = 0
        Me.PlcButtonC_.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonC_.Name = "PlcButtonC_"
        Me.PlcButtonC_.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonC_.OffShowText = "C"
        Me.PlcButtonC_.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonC_.OnShowText = "C"
        Me.PlcButtonC_.PressDownTime = 0
        Me.PlcButtonC_.RAddr = 0R
        Me.PlcButtonC_.Reverse = False
        Me.PlcButtonC_.RType = Module1.Bit_Type.Axis_JOG_N
        Me.PlcButtonC_.SetType = Module1._SetType.复归型
        Me.PlcButtonC_.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonC_.StickHeight = 0
        Me.PlcButtonC_.StrDatabaseEN = False
        Me.PlcButtonC_.TabIndex = 74
        Me.PlcButtonC_.TabStop = False
        Me.PlcButtonC_.Text = "C"
        Me.PlcButtonC_.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonC_.UserNum = Module1._User.操作员
        Me.PlcButtonC_.UseVisualStyleBackColor = True
        Me.PlcButtonC_.WAddr = 0R
        Me.PlcButtonC_.WType = Module1.Bit_Type.Axis_JOG_N
        '
        'PlcButtonA
        '
        Me.PlcButtonA.Affirm = False
        Me.PlcButtonA.AffirmStr = "操作确认?"
        Me.PlcButtonA.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonA.Door = True
        Me.PlcButtonA.DoorNum = 0
        Me.PlcButtonA.EEnabled = True
        Me.PlcButtonA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonA.ImageIndex = 6
        Me.PlcButtonA.ImageKeyNum = 6
        Me.PlcButtonA.ImageList = Me.ImageList1
        Me.PlcButtonA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonA.Location = New System.Drawing.Point(407, 164)
        Me.PlcButtonA.Manual = True
        Me.PlcButtonA.ManualNum = 0
        Me.PlcButtonA.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonA.Name = "PlcButtonA"
        Me.PlcButtonA.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonA.OffShowText = "A"
        Me.PlcButtonA.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonA.OnShowText = "A"
        Me.PlcButtonA.PressDownTime = 0
        Me.PlcButtonA.RAddr = 0R
        Me.PlcButtonA.Reverse = False
        Me.PlcButtonA.RType = Module1.Bit_Type.Axis_JOG_P
        Me.PlcButtonA.SetType = Module1._SetType.复归型
        Me.PlcButtonA.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonA.StickHeight = 0
        Me.PlcButtonA.StrDatabaseEN = False
        Me.PlcButtonA.TabIndex = 77
        Me.PlcButtonA.TabStop = False
        Me.PlcButtonA.Text = "A"
        Me.PlcButtonA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonA.UserNum = Module1._User.操作员
        Me.PlcButtonA.UseVisualStyleBackColor = True
        Me.PlcButtonA.WAddr = 0R
        Me.PlcButtonA.WType = Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButtonA_
        '
        Me.PlcButtonA_.Affirm = False
        Me.PlcButtonA_.AffirmStr = "操作确认?"
        Me.PlcButtonA_.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonA_.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonA_.Door = True
        Me.PlcButtonA_.DoorNum = 0
        Me.PlcButtonA_.EEnabled = True
        Me.PlcButtonA_.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonA_.ImageIndex = 4
        Me.PlcButtonA_.ImageKeyNum = 4
        Me.PlcButtonA_.ImageList = Me.ImageList1
        Me.PlcButtonA_.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonA_.Location = New System.Drawing.Point(365, 164)
        Me.PlcButtonA_.Manual = True
        Me.PlcButtonA_.ManualNum = 0
        Me.PlcButtonA_.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonA_.Name = "PlcButtonA_"
        Me.PlcButtonA_.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonA_.OffShowText = "A"
        Me.PlcButtonA_.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonA_.OnShowText = "A"
        Me.PlcButtonA_.PressDownTime = 0
        Me.PlcButtonA_.RAddr = 0R
        Me.PlcButtonA_.Reverse = False
        Me.PlcButtonA_.RType = Module1.Bit_Type.Axis_JOG_N
        Me.PlcButtonA_.SetType = Module1._SetType.复归型
        Me.PlcButtonA_.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonA_.StickHeight = 0
        Me.PlcButtonA_.StrDatabaseEN = False
        Me.PlcButtonA_.TabIndex = 76
        Me.PlcButtonA_.TabStop = False
        Me.PlcButtonA_.Text = "A"
        Me.PlcButtonA_.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonA_.UserNum = Module1._User.操作员
        Me.PlcButtonA_.UseVisualStyleBackColor = True
        Me.PlcButtonA_.WAddr = 0R
        Me.PlcButtonA_.WType = Module1.Bit_Type.Axis_JOG_N
        '
        'MyComboBox1
        '
        Me.MyComboBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.MyComboBox1, 2)
        Me.MyComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox1.EEnabled = True
        Me.MyComboBox1.FormattingEnabled = True
        Me.MyComboBox1.Location = New System.Drawing.Point(365, 1)
        Me.MyComboBox1.Manual = False
        Me.MyComboBox1.ManualNum = 0
        Me.MyComboBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.MyComboBox1.Name = "MyComboBox1"
        Me.MyComboBox1.Size = New System.Drawing.Size(81, 25)
        Me.MyComboBox1.TabIndex = 72
        Me.MyComboBox1.TabStop = False
        Me.MyComboBox1.UserNum = Module1._User.操作员
        '
        'MyButton1
        '
        Me.MyButton1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MyButton1.Door = True
        Me.MyButton1.DoorNum = 0
        Me.MyButton1.EEnabled = True
        Me.MyButton1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MyButton1.Location = New System.Drawing.Point(449, 130)
        Me.MyButton1.Manual = True
        Me.MyButton1.ManualNum = 0
        Me.MyButton1.Margin = New System.Windows.Forms.Padding(1)
        Me.MyButton1.Name = "MyButton1"
        Me.TableLayoutPanel1.SetRowSpan(Me.MyButton1, 2)
        Me.MyButton1.Size = New System.Drawing.Size(40, 66)
        Me.MyButton1.TabIndex = 73
        Me.MyButton1.TabStop = False
        Me.MyButton1.Text = "跳转"
        Me.MyButton1.UserNum = Module1._User.操作员
        Me.MyButton1.UseVisualStyleBackColor = True
        '
        'PlcButtonZ_
        '
        Me.PlcButtonZ_.Affirm = False
        Me.PlcButtonZ_.AffirmStr = "操作确认?"
        Me.PlcButtonZ_.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonZ_.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonZ_.Door = True
        Me.PlcButtonZ_.DoorNum = 0
        Me.PlcButtonZ_.EEnabled = True
        Me.PlcButtonZ_.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonZ_.ImageIndex = 0
        Me.PlcButtonZ_.ImageKeyNum = 0
        Me.PlcButtonZ_.ImageList = Me.ImageList1
        Me.PlcButtonZ_.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonZ_.Location = New System.Drawing.Point(449, 28)
        Me.PlcButtonZ_.Manual = True
        Me.PlcButtonZ_.ManualNum = 0
        Me.PlcButtonZ_.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonZ_.Name = "PlcButtonZ_"
        Me.PlcButtonZ_.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonZ_.OffShowText = "Z"
        Me.PlcButtonZ_.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonZ_.OnShowText = "Z"
        Me.PlcButtonZ_.PressDownTime = 0
        Me.PlcButtonZ_.RAddr = 0R
        Me.PlcButtonZ_.Reverse = False
        Me.PlcButtonZ_.RType = Module1.Bit_Type.Axis_JOG_N
        Me.PlcButtonZ_.SetType = Module1._SetType.复归型
        Me.PlcButtonZ_.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonZ_.StickHeight = 0
        Me.PlcButtonZ_.StrDatabaseEN = False
        Me.PlcButtonZ_.TabIndex = 69
        Me.PlcButtonZ_.TabStop = False
        Me.PlcButtonZ_.Text = "Z"
        Me.PlcButtonZ_.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonZ_.UserNum = Module1._User.操作员
        Me.PlcButtonZ_.UseVisualStyleBackColor = True
        Me.PlcButtonZ_.WAddr = 0R
        Me.PlcButtonZ_.WType = Module1.Bit_Type.Axis_JOG_N
        '
        'PlcButtonX
        '
        Me.PlcButtonX.Affirm = False
        Me.PlcButtonX.AffirmStr = "操作确认?"
        Me.PlcButtonX.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonX.Door = True
        Me.PlcButtonX.DoorNum = 0
        Me.PlcButtonX.EEnabled = True
        Me.PlcButtonX.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonX.ImageIndex = 6
        Me.PlcButtonX.ImageKeyNum = 6
        Me.PlcButtonX.ImageList = Me.ImageList1
        Me.PlcButtonX.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonX.Location = New System.Drawing.Point(407, 62)
        Me.PlcButtonX.Manual = True
        Me.PlcButtonX.ManualNum = 0
        Me.PlcButtonX.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonX.Name = "PlcButtonX"
        Me.PlcButtonX.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonX.OffShowText = "X"
        Me.PlcButtonX.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonX.OnShowText = "X"
        Me.PlcButtonX.PressDownTime = 0
        Me.PlcButtonX.RAddr = 0R
        Me.PlcButtonX.Reverse = False
        Me.PlcButtonX.RType = Module1.Bit_Type.Axis_JOG_P
        Me.PlcButtonX.SetType = Module1._SetType.复归型
        Me.PlcButtonX.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonX.StickHeight = 0
        Me.PlcButtonX.StrDatabaseEN = False
        Me.PlcButtonX.TabIndex = 66
        Me.PlcButtonX.TabStop = False
        Me.PlcButtonX.Text = "X"
        Me.PlcButtonX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonX.UserNum = Module1._User.操作员
        Me.PlcButtonX.UseVisualStyleBackColor = True
        Me.PlcButtonX.WAddr = 0R
        Me.PlcButtonX.WType = Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButtonX_
        '
        Me.PlcButtonX_.Affirm = False
        Me.PlcButtonX_.AffirmStr = "操作确认?"
        Me.PlcButtonX_.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonX_.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonX_.Door = True
        Me.PlcButtonX_.DoorNum = 0
        Me.PlcButtonX_.EEnabled = True
        Me.PlcButtonX_.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonX_.ImageIndex = 4
        Me.PlcButtonX_.ImageKeyNum = 4
        Me.PlcButtonX_.ImageList = Me.ImageList1
        Me.PlcButtonX_.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonX_.Location = New System.Drawing.Point(365, 62)
        Me.PlcButtonX_.Manual = True
        Me.PlcButtonX_.ManualNum = 0
        Me.PlcButtonX_.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonX_.Name = "PlcButtonX_"
        Me.PlcButtonX_.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonX_.OffShowText = "X"
        Me.PlcButtonX_.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonX_.OnShowText = "X"
        Me.PlcButtonX_.PressDownTime = 0
        Me.PlcButtonX_.RAddr = 0R
        Me.PlcButtonX_.Reverse = False
        Me.PlcButtonX_.RType = Module1.Bit_Type.Axis_JOG_N
        Me.PlcButtonX_.SetType = Module1._SetType.复归型
        Me.PlcButtonX_.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonX_.StickHeight = 0
        Me.PlcButtonX_.StrDatabaseEN = False
        Me.PlcButtonX_.TabIndex = 65
        Me.PlcButtonX_.TabStop = False
        Me.PlcButtonX_.Text = "X"
        Me.PlcButtonX_.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonX_.UserNum = Module1._User.操作员
        Me.PlcButtonX_.UseVisualStyleBackColor = True
        Me.PlcButtonX_.WAddr = 0R
        Me.PlcButtonX_.WType = Module1.Bit_Type.Axis_JOG_N
        '
        'PlcButtonZ
        '
        Me.PlcButtonZ.Affirm = False
        Me.PlcButtonZ.AffirmStr = "操作确认?"
        Me.PlcButtonZ.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonZ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButtonZ.Door = True
        Me.PlcButtonZ.DoorNum = 0
        Me.PlcButtonZ.EEnabled = True
        Me.PlcButtonZ.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonZ.ImageIndex = 2
        Me.PlcButtonZ.ImageKeyNum = 2
        Me.PlcButtonZ.ImageList = Me.ImageList1
        Me.PlcButtonZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonZ.Location = New System.Drawing.Point(449, 96)
        Me.PlcButtonZ.Manual = True
        Me.PlcButtonZ.ManualNum = 0
        Me.PlcButtonZ.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonZ.Name = "PlcButtonZ"
        Me.PlcButtonZ.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonZ.OffShowText = "Z"
        Me.PlcButtonZ.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonZ.OnShowText = "Z"
        Me.PlcButtonZ.PressDownTime = 0
        Me.PlcButtonZ.RAddr = 0R
        Me.PlcButtonZ.Reverse = False
        Me.PlcButtonZ.RType = Module1.Bit_Type.Axis_JOG_P
        Me.PlcButtonZ.SetType = Module1._SetType.复归型
        Me.PlcButtonZ.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonZ.StickHeight = 0
        Me.PlcButtonZ.StrDatabaseEN = False
        Me.PlcButtonZ.TabIndex = 70
        Me.PlcButtonZ.TabStop = False
        Me.PlcButtonZ.Text = "Z"
        Me.PlcButtonZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonZ.UserNum = Module1._User.操作员
        Me.PlcButtonZ.UseVisualStyleBackColor = True
        Me.PlcButtonZ.WAddr = 0R
        Me.PlcButtonZ.WType = Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButtonY
        '
        Me.PlcButtonY.Affirm = False
        Me.PlcButtonY.AffirmStr = "操作确认?"
        Me.PlcButtonY.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonY.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TableLayoutPanel1.SetColumnSpan(Me.PlcButtonY, 2)
        Me.PlcButtonY.Door = True
        Me.PlcButtonY.DoorNum = 0
        Me.PlcButtonY.EEnabled = True
        Me.PlcButtonY.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonY.ImageIndex = 0
        Me.PlcButtonY.ImageKeyNum = 0
        Me.PlcButtonY.ImageList = Me.ImageList1
        Me.PlcButtonY.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonY.Location = New System.Drawing.Point(386, 28)
        Me.PlcButtonY.Manual = True
        Me.PlcButtonY.ManualNum = 0
        Me.PlcButtonY.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonY.Name = "PlcButtonY"
        Me.PlcButtonY.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonY.OffShowText = "Y"
        Me.PlcButtonY.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonY.OnShowText = "Y"
        Me.PlcButtonY.PressDownTime = 0
        Me.PlcButtonY.RAddr = 0R
        Me.PlcButtonY.Reverse = False
        Me.PlcButtonY.RType = Module1.Bit_Type.Axis_JOG_P
        Me.PlcButtonY.SetType = Module1._SetType.复归型
        Me.PlcButtonY.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonY.StickHeight = 0
        Me.PlcButtonY.StrDatabaseEN = False
        Me.PlcButtonY.TabIndex = 68
        Me.PlcButtonY.TabStop = False
        Me.PlcButtonY.Text = "Y"
        Me.PlcButtonY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonY.UserNum = Module1._User.操作员
        Me.PlcButtonY.UseVisualStyleBackColor = True
        Me.PlcButtonY.WAddr = 0R
        Me.PlcButtonY.WType = Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButton7
        '
        Me.PlcButton7.Affirm = False
        Me.PlcButton7.AffirmStr = "操作确认?"
        Me.PlcButton7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButton7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PlcButton7.Door = True
        Me.PlcButton7.DoorNum = 0
        Me.PlcButton7.EEnabled = True
        Me.PlcButton7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButton7.ImageIndex = 4
        Me.PlcButton7.ImageKeyNum = 4
        Me.PlcButton7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButton7.Location = New System.Drawing.Point(449, 62)
        Me.PlcButton7.Manual = True
        Me.PlcButton7.ManualNum = 0
        Me.PlcButton7.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButton7.Name = "PlcButton7"
        Me.PlcButton7.OffColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PlcButton7.OffShowText = "慢速"
        Me.PlcButton7.OnColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PlcButton7.OnShowText = "快速"
        Me.PlcButton7.PressDownTime = 0
        Me.PlcButton7.RAddr = 0R
        Me.PlcButton7.Reverse = False
        Me.PlcButton7.RType = Module1.Bit_Type.Axis_JOG_Fast
        Me.PlcButton7.SetType = Module1._SetType.切换开关
        Me.PlcButton7.Size = New System.Drawing.Size(40, 32)
        Me.PlcButton7.StickHeight = 4
        Me.PlcButton7.StrDatabaseEN = False
        Me.PlcButton7.TabIndex = 71
        Me.PlcButton7.TabStop = False
        Me.PlcButton7.Text = "慢速"
        Me.PlcButton7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PlcButton7.UserNum = Module1._User.操作员
        Me.PlcButton7.UseVisualStyleBackColor = True
        Me.PlcButton7.WAddr = 0R
        Me.PlcButton7.WType = Module1.Bit_Type.Axis_JOG_Fast
        '
        'PlcButtonY_
        '
        Me.PlcButtonY_.Affirm = False
        Me.PlcButtonY_.AffirmStr = "操作确认?"
        Me.PlcButtonY_.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButtonY_.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TableLayoutPanel1.SetColumnSpan(Me.PlcButtonY_, 2)
        Me.PlcButtonY_.Door = True
        Me.PlcButtonY_.DoorNum = 0
        Me.PlcButtonY_.EEnabled = True
        Me.PlcButtonY_.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcButtonY_.ImageIndex = 2
        Me.PlcButtonY_.ImageKeyNum = 2
        Me.PlcButtonY_.ImageList = Me.ImageList1
        Me.PlcButtonY_.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButtonY_.Location = New System.Drawing.Point(386, 96)
        Me.PlcButtonY_.Manual = True
        Me.PlcButtonY_.ManualNum = 0
        Me.PlcButtonY_.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButtonY_.Name = "PlcButtonY_"
        Me.PlcButtonY_.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButtonY_.OffShowText = "Y"
        Me.PlcButtonY_.OnColor = System.Drawing.Color.Yellow
        Me.PlcButtonY_.OnShowText = "Y"
        Me.PlcButtonY_.PressDownTime = 0
        Me.PlcButtonY_.RAddr = 0R
        Me.PlcButtonY_.Reverse = False
        Me.PlcButtonY_.RType = Module1.Bit_Type.Axis_JOG_N
        Me.PlcButtonY_.SetType = Module1._SetType.复归型
        Me.PlcButtonY_.Size = New System.Drawing.Size(40, 32)
        Me.PlcButtonY_.StickHeight = 0
        Me.PlcButtonY_.StrDatabaseEN = False
        Me.PlcButtonY_.TabIndex = 67
        Me.PlcButtonY_.TabStop = False
        Me.PlcButtonY_.Text = "Y"
        Me.PlcButtonY_.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlcButtonY_.UserNum = Module1._User.操作员
        Me.PlcButtonY_.UseVisualStyleBackColor = True
        Me.PlcButtonY_.WAddr = 0R
        Me.PlcButtonY_.WType = Module1.Bit_Type.Axis_JOG_N
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.MyComboBox1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.MyButton1, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonA, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonC, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonA_, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonY, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonC_, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonZ_, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonX_, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonX, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButton7, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonZ, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PlcButtonY_, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TreeView1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(490, 197)
        Me.TableLayoutPanel1.TabIndex = 78
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.SystemColors.Control
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.Location = New System.Drawing.Point(3, 3)
        Me.TreeView1.Name = "TreeView1"
        Me.TableLayoutPanel1.SetRowSpan(Me.TreeView1, 6)
        Me.TreeView1.Size = New System.Drawing.Size(358, 191)
        Me.TreeView1.TabIndex = 78
        '
        'InterfaceOperate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "InterfaceOperate"
        Me.Size = New System.Drawing.Size(490, 197)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents PlcButtonC As PLCButton
    Friend WithEvents PlcButtonC_ As PLCButton
    Friend WithEvents PlcButtonA As PLCButton
    Friend WithEvents PlcButtonA_ As PLCButton
    Friend WithEvents MyComboBox1 As MyComboBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents MyButton1 As MyButton
    Friend WithEvents PlcButtonY As PLCButton
    Friend WithEvents PlcButtonZ_ As PLCButton
    Friend WithEvents PlcButtonX_ As PLCButton
    Friend WithEvents PlcButtonX As PLCButton
    Friend WithEvents PlcButton7 As PLCButton
    Friend WithEvents PlcButtonZ As PLCButton
    Friend WithEvents PlcButtonY_ As PLCButton
    Friend WithEvents TreeView1 As TreeView
End Class
End Namespace
