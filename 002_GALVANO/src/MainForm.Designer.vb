Imports System.ComponentModel

Namespace GALVANO
    Partial Public Class MainForm
        Inherits System.Windows.Forms.Form

        Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
        Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents 报警记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents 报警编辑ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents 操作记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents 生产报表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents 关于景泰ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Private components As IContainer
        Friend WithEvents 系统信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
            Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
            Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.系统信息ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.报警记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.报警编辑ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.操作记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.生产报表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.关于景泰ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.ContextMenuStrip1.SuspendLayout()
            Me.SuspendLayout()
            '
            'NotifyIcon1
            '
            Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Warning
            resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
            Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
            '
            'ContextMenuStrip1
            '
            Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.系统信息ToolStripMenuItem, Me.报警记录ToolStripMenuItem, Me.报警编辑ToolStripMenuItem, Me.操作记录ToolStripMenuItem, Me.生产报表ToolStripMenuItem, Me.关于景泰ToolStripMenuItem})
            Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
            resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
            '
            '系统信息ToolStripMenuItem
            '
            resources.ApplyResources(Me.系统信息ToolStripMenuItem, "系统信息ToolStripMenuItem")
            Me.系统信息ToolStripMenuItem.Name = "系统信息ToolStripMenuItem"
            '
            '报警记录ToolStripMenuItem
            '
            resources.ApplyResources(Me.报警记录ToolStripMenuItem, "报警记录ToolStripMenuItem")
            Me.报警记录ToolStripMenuItem.Name = "报警记录ToolStripMenuItem"
            '
            '报警编辑ToolStripMenuItem
            '
            resources.ApplyResources(Me.报警编辑ToolStripMenuItem, "报警编辑ToolStripMenuItem")
            Me.报警编辑ToolStripMenuItem.Name = "报警编辑ToolStripMenuItem"
            '
            '操作记录ToolStripMenuItem
            '
            Me.操作记录ToolStripMenuItem.Image = My.Resources.Resources.Office3
            Me.操作记录ToolStripMenuItem.Name = "操作记录ToolStripMenuItem"
            resources.ApplyResources(Me.操作记录ToolStripMenuItem, "操作记录ToolStripMenuItem")
            '
            '生产报表ToolStripMenuItem
            '
            Me.生产报表ToolStripMenuItem.Image = My.Resources.Resources.graphhs
            Me.生产报表ToolStripMenuItem.Name = "生产报表ToolStripMenuItem"
            resources.ApplyResources(Me.生产报表ToolStripMenuItem, "生产报表ToolStripMenuItem")
            '
            '关于景泰ToolStripMenuItem
            '
            resources.ApplyResources(Me.关于景泰ToolStripMenuItem, "关于景泰ToolStripMenuItem")
            Me.关于景泰ToolStripMenuItem.Name = "关于景泰ToolStripMenuItem"
            '
            'MainForm
            '
            resources.ApplyResources(Me, "$this")
            Me.DoubleBuffered = True
            Me.Name = "PLCForm"
            Me.ContextMenuStrip1.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
