Namespace GALVANO
Partial Class DisControlCCM
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DisControlCCM))
        Me.SplitContainerEx1 = New GALVANO.SplitContainerEx()
        Me.C_NdividualImage1 = New QuintinAvision.C_NdividualImage()
        Me.NeedleDisplay1 = New NeedleDisplay()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.移动到 = New System.Windows.Forms.ToolStripButton()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新建ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.初始化ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.运动ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.组合ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.输入输出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.视觉ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.等待状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.外部控制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.上移ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.下移ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.恢复ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.重做ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.剪切ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.粘贴ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入剪贴板ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.移动到ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.显示切换 = New System.Windows.Forms.ToolStripButton()
        Me.上移 = New System.Windows.Forms.ToolStripButton()
        Me.下移 = New System.Windows.Forms.ToolStripButton()
        Me.恢复 = New System.Windows.Forms.ToolStripButton()
        Me.重做 = New System.Windows.Forms.ToolStripButton()
        Me.删除 = New System.Windows.Forms.ToolStripButton()
        Me.复制 = New System.Windows.Forms.ToolStripButton()
        Me.剪切 = New System.Windows.Forms.ToolStripButton()
        Me.粘贴 = New System.Windows.Forms.ToolStripButton()
        Me.插入剪贴板 = New System.Windows.Forms.ToolStripButton()
        Me.向上移动到 = New System.Windows.Forms.ToolStripButton()
        Me.向下移动到 = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainerEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerEx1.Panel1.SuspendLayout()
        Me.SplitContainerEx1.Panel2.SuspendLayout()
        Me.SplitContainerEx1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerEx1
        '
        Me.SplitContainerEx1.CollpasePanel = GALVANO.SplitContainerEx.SplitterPanelEnum.Panel1
        Me.SplitContainerEx1.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainerEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerEx1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerEx1.Name = "SplitContainerEx1"
        Me.SplitContainerEx1.NoCollpasePanel1MinSize = 480
        Me.SplitContainerEx1.NoCollpasePanel2MinSize = 0
        Me.SplitContainerEx1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerEx1.Panel1
        '
        Me.SplitContainerEx1.Panel1.Controls.Add(Me.C_NdividualImage1)
        Me.SplitContainerEx1.Panel1.Controls.Add(Me.NeedleDisplay1)
        Me.SplitContainerEx1.Panel1MinSize = 0
        '
        'SplitContainerEx1.Panel2
        '
        Me.SplitContainerEx1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainerEx1.Panel2.Controls.Add(Me.ToolStrip1)
        Me.SplitContainerEx1.Panel2.Controls.Add(Me.TreeView1)
        Me.SplitContainerEx1.Panel2MinSize = 0
        Me.SplitContainerEx1.Size = New System.Drawing.Size(640, 800)
        Me.SplitContainerEx1.SplitterDistance = 480
        Me.SplitContainerEx1.SplitterWidth = 9
        Me.SplitContainerEx1.TabIndex = 0
        '
        'C_NdividualImage1
        '
        Me.C_NdividualImage1.ControlVision = QuintinAvision.IsVision.NewCamera
        Me.C_NdividualImage1.DefaultText = 1
        Me.C_NdividualImage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C_NdividualImage1.Location = New System.Drawing.Point(0, 0)
        Me.C_NdividualImage1.Name = "C_NdividualImage1"
        Me.C_NdividualImage1.Size = New System.Drawing.Size(640, 480)
        Me.C_NdividualImage1.TabIndex = 1
        Me.C_NdividualImage1.TextStr = 1
        '
        'NeedleDisplay1
        '
        Me.NeedleDisplay1.ActiveTool = Vision.ImageViewer.ViewerTools.Scroll
        Me.NeedleDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.NeedleDisplay1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NeedleDisplay1.LimitMinZoom = False
        Me.NeedleDisplay1.Location = New System.Drawing.Point(0, 0)
        Me.NeedleDisplay1.Name = "NeedleDisplay1"
        Me.NeedleDisplay1.OverlayAutoDel = False
        Me.NeedleDisplay1.ShowImageInfo = False
        Me.NeedleDisplay1.Size = New System.Drawing.Size(640, 480)
        Me.NeedleDisplay1.TabIndex = 2
        Me.NeedleDisplay1.Visible = False
        Me.NeedleDisplay1.Zoom = 1.0R
        Me.NeedleDisplay1.ZoomToFit = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 289)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(640, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Status
        '
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(32, 17)
        Me.Status.Text = "状態 "
        Me.Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.显示切换, Me.ToolStripSeparator4, Me.上移, Me.下移, Me.ToolStripSeparator2, Me.恢复, Me.重做, Me.ToolStripSeparator3, Me.删除, Me.复制, Me.剪切, Me.粘贴, Me.插入剪贴板, Me.ToolStripSeparator1, Me.ToolStripComboBox1, Me.向上移动到, Me.移动到, Me.向下移动到})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(640, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 25)
        '
        '移动到
        '
        Me.移动到.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.移动到.Image = My.Resources.Resources.BuilderDialog_add
        Me.移动到.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.移动到.Name = "移动到"
        Me.移动到.Size = New System.Drawing.Size(23, 22)
        Me.移动到.Text = "移动到"
        Me.移动到.ToolTipText = "移动到"
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.HotTracking = True
        Me.TreeView1.Location = New System.Drawing.Point(0, 25)
        Me.TreeView1.Margin = New System.Windows.Forms.Padding(0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.ShowNodeToolTips = True
        Me.TreeView1.Size = New System.Drawing.Size(640, 264)
        Me.TreeView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建ToolStripMenuItem1, Me.插入ToolStripMenuItem1, Me.上移ToolStripMenuItem1, Me.下移ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.恢复ToolStripMenuItem1, Me.重做ToolStripMenuItem1, Me.删除ToolStripMenuItem1, Me.复制ToolStripMenuItem1, Me.剪切ToolStripMenuItem1, Me.粘贴ToolStripMenuItem1, Me.插入剪贴板ToolStripMenuItem1, Me.ToolStripMenuItem5, Me.移动到ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(177, 280)
        '
        '新建ToolStripMenuItem1
        '
        Me.新建ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.初始化ToolStripMenuItem, Me.运动ToolStripMenuItem, Me.组合ToolStripMenuItem, Me.输入输出ToolStripMenuItem, Me.视觉ToolStripMenuItem, Me.等待状态ToolStripMenuItem, Me.外部控制ToolStripMenuItem})
        Me.新建ToolStripMenuItem1.Name = "新建ToolStripMenuItem1"
        Me.新建ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.新建ToolStripMenuItem1.Text = "新建"
        '
        '初始化ToolStripMenuItem
        '
        Me.初始化ToolStripMenuItem.Name = "初始化ToolStripMenuItem"
        Me.初始化ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.初始化ToolStripMenuItem.Text = "初始化"
        '
        '运动ToolStripMenuItem
        '
        Me.运动ToolStripMenuItem.Name = "运动ToolStripMenuItem"
        Me.运动ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.运动ToolStripMenuItem.Text = "运动"
        '
        '组合ToolStripMenuItem
        '
        Me.组合ToolStripMenuItem.Name = "组合ToolStripMenuItem"
        Me.组合ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.组合ToolStripMenuItem.Text = "组合"
        '
        '输入输出ToolStripMenuItem
        '
        Me.输入输出ToolStripMenuItem.Name = "输入输出ToolStripMenuItem"
        Me.输入输出ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.输入输出ToolStripMenuItem.Text = "输入输出"
        '
        '视觉ToolStripMenuItem
        '
        Me.视觉ToolStripMenuItem.Name = "视觉ToolStripMenuItem"
        Me.视觉ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.视觉ToolStripMenuItem.Text = "视觉"
        '
        '等待状态ToolStripMenuItem
        '
        Me.等待状态ToolStripMenuItem.Name = "等待状态ToolStripMenuItem"
        Me.等待状态ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.等待状态ToolStripMenuItem.Text = "等待"
        '
        '外部控制ToolStripMenuItem
        '
        Me.外部控制ToolStripMenuItem.Name = "外部控制ToolStripMenuItem"
        Me.外部控制ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.外部控制ToolStripMenuItem.Text = "外部区"
        Me.外部控制ToolStripMenuItem.Visible = False
        '
        '插入ToolStripMenuItem1
        '
        Me.插入ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.插入ToolStripMenuItem1.Name = "插入ToolStripMenuItem1"
        Me.插入ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.插入ToolStripMenuItem1.Text = "插入"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem1.Text = "初始化"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem3.Text = "运动"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem4.Text = "组合"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem7.Text = "输入输出"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem8.Text = "视觉"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem9.Text = "等待"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem10.Text = "外部区"
        Me.ToolStripMenuItem10.Visible = False
        '
        '上移ToolStripMenuItem1
        '
        Me.上移ToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.上移ToolStripMenuItem1.Name = "上移ToolStripMenuItem1"
        Me.上移ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.上移ToolStripMenuItem1.Text = "上移"
        '
        '下移ToolStripMenuItem1
        '
        Me.下移ToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.下移ToolStripMenuItem1.Name = "下移ToolStripMenuItem1"
        Me.下移ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.下移ToolStripMenuItem1.Text = "下移"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(173, 6)
        '
        '恢复ToolStripMenuItem1
        '
        Me.恢复ToolStripMenuItem1.Name = "恢复ToolStripMenuItem1"
        Me.恢复ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.恢复ToolStripMenuItem1.Text = "恢复"
        '
        '重做ToolStripMenuItem1
        '
        Me.重做ToolStripMenuItem1.Name = "重做ToolStripMenuItem1"
        Me.重做ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.重做ToolStripMenuItem1.Text = "重做"
        '
        '删除ToolStripMenuItem1
        '
        Me.删除ToolStripMenuItem1.Name = "删除ToolStripMenuItem1"
        Me.删除ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.删除ToolStripMenuItem1.Text = "删除"
        '
        '复制ToolStripMenuItem1
        '
        Me.复制ToolStripMenuItem1.Name = "复制ToolStripMenuItem1"
        Me.复制ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.复制ToolStripMenuItem1.Text = "复制"
        '
        '剪切ToolStripMenuItem1
        '
        Me.剪切ToolStripMenuItem1.Name = "剪切ToolStripMenuItem1"
        Me.剪切ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.剪切ToolStripMenuItem1.Text = "剪切"
        '
        '粘贴ToolStripMenuItem1
        '
        Me.粘贴ToolStripMenuItem1.Name = "粘贴ToolStripMenuItem1"
        Me.粘贴ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.粘贴ToolStripMenuItem1.Text = "粘贴"
        '
        '插入剪贴板ToolStripMenuItem1
        '
        Me.插入剪贴板ToolStripMenuItem1.Name = "插入剪贴板ToolStripMenuItem1"
        Me.插入剪贴板ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.插入剪贴板ToolStripMenuItem1.Text = "插入剪贴板"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(173, 6)
        '
        '移动到ToolStripMenuItem1
        '
        Me.移动到ToolStripMenuItem1.Name = "移动到ToolStripMenuItem1"
        Me.移动到ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.移动到ToolStripMenuItem1.Text = "移动到"
        '
        '显示切换
        '
        Me.显示切换.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.显示切换.Image = CType(resources.GetObject("显示切换.Image"), System.Drawing.Image)
        Me.显示切换.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.显示切换.Name = "显示切换"
        Me.显示切换.Size = New System.Drawing.Size(23, 22)
        Me.显示切换.Text = "显示"
        Me.显示切换.ToolTipText = "显示切换"
        '
        '上移
        '
        Me.上移.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.上移.Image = My.Resources.Resources.BuilderDialog_moveup
        Me.上移.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.上移.Name = "上移"
        Me.上移.Size = New System.Drawing.Size(23, 22)
        Me.上移.Text = "上移"
        Me.上移.ToolTipText = "上移"
        '
        '下移
        '
        Me.下移.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.下移.Image = My.Resources.Resources.BuilderDialog_movedown
        Me.下移.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.下移.Name = "下移"
        Me.下移.Size = New System.Drawing.Size(23, 22)
        Me.下移.Text = "下移"
        Me.下移.ToolTipText = "下移"
        '
        '恢复
        '
        Me.恢复.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.恢复.Image = My.Resources.Resources.Edit_UndoHS
        Me.恢复.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.恢复.Name = "恢复"
        Me.恢复.Size = New System.Drawing.Size(23, 22)
        Me.恢复.Text = "恢复"
        Me.恢复.ToolTipText = "恢复"
        '
        '重做
        '
        Me.重做.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.重做.Image = My.Resources.Resources.Edit_RedoHS
        Me.重做.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.重做.Name = "重做"
        Me.重做.Size = New System.Drawing.Size(23, 22)
        Me.重做.Text = "重做"
        Me.重做.ToolTipText = "重做"
        '
        '删除
        '
        Me.删除.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.删除.Image = My.Resources.Resources.DeleteHS
        Me.删除.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.删除.Name = "删除"
        Me.删除.Size = New System.Drawing.Size(23, 22)
        Me.删除.Text = "删除"
        Me.删除.ToolTipText = "删除"
        '
        '复制
        '
        Me.复制.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.复制.Image = My.Resources.Resources.CopyHS
        Me.复制.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.复制.Name = "复制"
        Me.复制.Size = New System.Drawing.Size(23, 22)
        Me.复制.Text = "复制"
        Me.复制.ToolTipText = "复制"
        '
        '剪切
        '
        Me.剪切.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.剪切.Image = My.Resources.Resources.CutHS
        Me.剪切.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.剪切.Name = "剪切"
        Me.剪切.Size = New System.Drawing.Size(23, 22)
        Me.剪切.Text = "剪切"
        Me.剪切.ToolTipText = "剪切"
        '
        '粘贴
        '
        Me.粘贴.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.粘贴.Image = My.Resources.Resources.PasteHS
        Me.粘贴.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.粘贴.Name = "粘贴"
        Me.粘贴.Size = New System.Drawing.Size(23, 22)
        Me.粘贴.Text = "粘贴"
        Me.粘贴.ToolTipText = "粘贴"
        '
        '插入剪贴板
        '
        Me.插入剪贴板.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.插入剪贴板.Image = My.Resources.Resources.AddToFavoritesHS
        Me.插入剪贴板.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.插入剪贴板.Name = "插入剪贴板"
        Me.插入剪贴板.Size = New System.Drawing.Size(23, 22)
        Me.插入剪贴板.Text = "插入剪贴板"
        Me.插入剪贴板.ToolTipText = "插入剪贴板"
        '
        '向上移动到
        '
        Me.向上移动到.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.向上移动到.Image = My.Resources.Resources.BuilderDialog_RemoveAll
        Me.向上移动到.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.向上移动到.Name = "向上移动到"
        Me.向上移动到.Size = New System.Drawing.Size(23, 22)
        Me.向上移动到.Text = "向上移动到"
        Me.向上移动到.ToolTipText = "向上移动到"
        '
        '向下移动到
        '
        Me.向下移动到.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.向下移动到.Image = My.Resources.Resources.BuilderDialog_AddAll
        Me.向下移动到.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.向下移动到.Name = "向下移动到"
        Me.向下移动到.Size = New System.Drawing.Size(23, 22)
        Me.向下移动到.Text = "向下移动到"
        Me.向下移动到.ToolTipText = "向下移动到"
        '
        'DisControlCCM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerEx1)
        Me.Name = "DisControlCCM"
        Me.Size = New System.Drawing.Size(640, 800)
        Me.SplitContainerEx1.Panel1.ResumeLayout(False)
        Me.SplitContainerEx1.Panel2.ResumeLayout(False)
        Me.SplitContainerEx1.Panel2.PerformLayout()
        CType(Me.SplitContainerEx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerEx1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
