<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.退出程序ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.显示窗口ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.StandNo = New System.Windows.Forms.Label()
        Me.BitStartAddr = New System.Windows.Forms.Label()
        Me.BitCount = New System.Windows.Forms.Label()
        Me.WordStartAddr = New System.Windows.Forms.Label()
        Me.WordCount = New System.Windows.Forms.Label()
        Me.Counter = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CycleTime = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.退出程序ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        '退出程序ToolStripMenuItem
        '
        resources.ApplyResources(Me.退出程序ToolStripMenuItem, "退出程序ToolStripMenuItem")
        Me.退出程序ToolStripMenuItem.Name = "退出程序ToolStripMenuItem"
        '
        '显示窗口ToolStripMenuItem
        '
        resources.ApplyResources(Me.显示窗口ToolStripMenuItem, "显示窗口ToolStripMenuItem")
        Me.显示窗口ToolStripMenuItem.Name = "显示窗口ToolStripMenuItem"
        '
        'Timer1
        '
        Me.Timer1.Interval = 15
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.TreeView1)
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'TreeView1
        '
        resources.ApplyResources(Me.TreeView1, "TreeView1")
        Me.TreeView1.BackColor = System.Drawing.Color.Black
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.ForeColor = System.Drawing.Color.White
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.LineColor = System.Drawing.Color.White
        Me.TreeView1.Name = "TreeView1"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "JTlogo.ico")
        Me.ImageList1.Images.SetKeyName(1, "002F000C0002.ico")
        Me.ImageList1.Images.SetKeyName(2, "CPS_EJ1G-TC2_Ver0_0.ico")
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.StandNo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BitStartAddr, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BitCount, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.WordStartAddr, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.WordCount, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Counter, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CycleTime, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'StandNo
        '
        resources.ApplyResources(Me.StandNo, "StandNo")
        Me.StandNo.BackColor = System.Drawing.Color.Black
        Me.StandNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StandNo.ForeColor = System.Drawing.Color.Yellow
        Me.StandNo.Name = "StandNo"
        '
        'BitStartAddr
        '
        resources.ApplyResources(Me.BitStartAddr, "BitStartAddr")
        Me.BitStartAddr.BackColor = System.Drawing.Color.Black
        Me.BitStartAddr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BitStartAddr.ForeColor = System.Drawing.Color.Yellow
        Me.BitStartAddr.Name = "BitStartAddr"
        '
        'BitCount
        '
        resources.ApplyResources(Me.BitCount, "BitCount")
        Me.BitCount.BackColor = System.Drawing.Color.Black
        Me.BitCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BitCount.ForeColor = System.Drawing.Color.Yellow
        Me.BitCount.Name = "BitCount"
        '
        'WordStartAddr
        '
        resources.ApplyResources(Me.WordStartAddr, "WordStartAddr")
        Me.WordStartAddr.BackColor = System.Drawing.Color.Black
        Me.WordStartAddr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WordStartAddr.ForeColor = System.Drawing.Color.Yellow
        Me.WordStartAddr.Name = "WordStartAddr"
        '
        'WordCount
        '
        resources.ApplyResources(Me.WordCount, "WordCount")
        Me.WordCount.BackColor = System.Drawing.Color.Black
        Me.WordCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WordCount.ForeColor = System.Drawing.Color.Yellow
        Me.WordCount.Name = "WordCount"
        '
        'Counter
        '
        resources.ApplyResources(Me.Counter, "Counter")
        Me.Counter.BackColor = System.Drawing.Color.Black
        Me.Counter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Counter.ForeColor = System.Drawing.Color.Yellow
        Me.Counter.Name = "Counter"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'CycleTime
        '
        resources.ApplyResources(Me.CycleTime, "CycleTime")
        Me.CycleTime.BackColor = System.Drawing.Color.Black
        Me.CycleTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CycleTime.ForeColor = System.Drawing.Color.Yellow
        Me.CycleTime.Name = "CycleTime"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'MainForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.ShowInTaskbar = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents 显示窗口ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents 退出程序ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Timer1 As Timer
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Counter As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents WordStartAddr As Label
    Friend WithEvents CycleTime As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents WordCount As Label
    Friend WithEvents BitCount As Label
    Friend WithEvents BitStartAddr As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents StandNo As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents ImageList1 As ImageList
End Class
