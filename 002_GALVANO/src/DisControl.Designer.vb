Namespace GALVANO
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: 以下过程是 Windows 窗体设计器所必需的
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DisControl))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New GALVANO.SplitContainerEx()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.OpenCamSet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.导入 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.自适应 = New System.Windows.Forms.ToolStripButton()
        Me.放大 = New System.Windows.Forms.ToolStripButton()
        Me.缩小 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.显示对象 = New System.Windows.Forms.ToolStripButton()
        Me.显示运行轨迹 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.显示切换 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.复制到 = New System.Windows.Forms.ToolStripButton()
        Me.复制选项 = New System.Windows.Forms.ToolStripComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.View3D1 = New Vision.View3D()
        Me.C_NdividualImage1 = New QuintinAvision.C_NdividualImage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.DotTableDataGridView = New System.Windows.Forms.DataGridView()
        Me.Num = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Command = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Comm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新建ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.常规ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.初始化ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.移动选择ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.延时ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.动作ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.阵列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.阵列结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.跳转ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.暂停ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.计数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.判断ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.子程序ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.子程序结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.调用子程序ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.程序结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.运动ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.移动ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.起始点ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.结束点ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.直线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.多段线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.三点圆弧ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.圆心圆弧ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.曲线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.组合ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.点涂ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.组合直线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.输入输出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.驱动ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.输出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.视觉ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.定位拍照ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.定位计算ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.视觉检测ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.测高ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.等待状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.输入等待ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.轴状态等待ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.外部控制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.轴运行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.轴停止ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.初始化ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.移动选择ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.延时ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.动作ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.阵列ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.阵列结束ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.跳转ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.暂停ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.计数ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.判断ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.子程序ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.子程序结束ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.调用子程序ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.程序结束ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.移动ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.起始点ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.结束点ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.直线ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.多段线ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.三点圆弧ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.圆心圆弧ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.曲线ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.点涂ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.组合直线ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.驱动ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.输出ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.定位拍照ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.定位计算ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.视觉检测ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.测高ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripMenuItem()
        Me.输入等待ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.轴状态等待ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.轴运行ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.轴停止ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.移动到ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.上移 = New System.Windows.Forms.ToolStripButton()
        Me.下移 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.恢复 = New System.Windows.Forms.ToolStripButton()
        Me.重做 = New System.Windows.Forms.ToolStripButton()
        Me.删除 = New System.Windows.Forms.ToolStripButton()
        Me.复制 = New System.Windows.Forms.ToolStripButton()
        Me.剪切 = New System.Windows.Forms.ToolStripButton()
        Me.粘贴 = New System.Windows.Forms.ToolStripButton()
        Me.插入剪贴板 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.全部删除 = New System.Windows.Forms.ToolStripButton()
        Me.批量修改X轴位置 = New System.Windows.Forms.ToolStripButton()
        Me.批量修改Y轴位置 = New System.Windows.Forms.ToolStripButton()
        Me.批量修改Z轴位置 = New System.Windows.Forms.ToolStripButton()
        Me.批量修改点胶速度 = New System.Windows.Forms.ToolStripButton()
        Me.自动生成路径 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.移动到 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SubNoComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CurMark = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.DotTableDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.CollpasePanel = GALVANO.SplitContainerEx.SplitterPanelEnum.Panel1
        Me.SplitContainer1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.NoCollpasePanel1MinSize = 10
        Me.SplitContainer1.NoCollpasePanel2MinSize = 228
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel3)
        Me.SplitContainer1.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.ToolStrip1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenCamSet, Me.ToolStripSeparator6, Me.导入, Me.ToolStripSeparator4, Me.自适应, Me.放大, Me.缩小, Me.ToolStripSeparator3, Me.显示对象, Me.显示运行轨迹, Me.ToolStripSeparator8, Me.显示切换, Me.ToolStripSeparator5, Me.复制到, Me.复制选项})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'OpenCamSet
        '
        Me.OpenCamSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.OpenCamSet, "OpenCamSet")
        Me.OpenCamSet.Name = "OpenCamSet"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        '导入
        '
        Me.导入.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.导入.Image = My.Resources.Resources.cad
        resources.ApplyResources(Me.导入, "导入")
        Me.导入.Name = "导入"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        '自适应
        '
        Me.自适应.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.自适应.Image = My.Resources.Resources.自适应
        resources.ApplyResources(Me.自适应, "自适应")
        Me.自适应.Name = "自适应"
        '
        '放大
        '
        Me.放大.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.放大.Image = My.Resources.Resources.ZoomInHS
        resources.ApplyResources(Me.放大, "放大")
        Me.放大.Name = "放大"
        '
        '缩小
        '
        Me.缩小.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.缩小.Image = My.Resources.Resources.ZoomOutHS
        resources.ApplyResources(Me.缩小, "缩小")
        Me.缩小.Name = "缩小"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        '显示对象
        '
        Me.显示对象.Checked = True
        Me.显示对象.CheckState = System.Windows.Forms.CheckState.Checked
        Me.显示对象.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.显示对象.Image = My.Resources.Resources.ooopic_15199743961
        resources.ApplyResources(Me.显示对象, "显示对象")
        Me.显示对象.Name = "显示对象"
        '
        '显示运行轨迹
        '
        Me.显示运行轨迹.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.显示运行轨迹, "显示运行轨迹")
        Me.显示运行轨迹.Name = "显示运行轨迹"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        '显示切换
        '
        Me.显示切换.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.显示切换, "显示切换")
        Me.显示切换.Name = "显示切换"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        '复制到
        '
        Me.复制到.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.复制到, "复制到")
        Me.复制到.Name = "复制到"
        '
        '复制选项
        '
        Me.复制选项.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.复制选项.Name = "复制选项"
        resources.ApplyResources(Me.复制选项, "复制选项")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ElementHost1)
        Me.Panel2.Controls.Add(Me.C_NdividualImage1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'ElementHost1
        '
        resources.ApplyResources(Me.ElementHost1, "ElementHost1")
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Child = Me.View3D1
        '
        'C_NdividualImage1
        '
        Me.C_NdividualImage1.BackColor = System.Drawing.Color.Black
        Me.C_NdividualImage1.ControlVision = QuintinAvision.IsVision.No
        Me.C_NdividualImage1.DefaultText = 1
        resources.ApplyResources(Me.C_NdividualImage1, "C_NdividualImage1")
        Me.C_NdividualImage1.IsApply = QuintinAvision.Apply.No
        Me.C_NdividualImage1.Name = "C_NdividualImage1"
        Me.C_NdividualImage1.TextStr = 1
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.DotTableDataGridView, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ToolStrip3, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.StatusStrip1, 0, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'DotTableDataGridView
        '
        Me.DotTableDataGridView.AllowUserToAddRows = False
        Me.DotTableDataGridView.AllowUserToDeleteRows = False
        Me.DotTableDataGridView.AllowUserToResizeColumns = False
        Me.DotTableDataGridView.AllowUserToResizeRows = False
        Me.DotTableDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DotTableDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Num, Me.Command, Me.Comm})
        Me.DotTableDataGridView.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DotTableDataGridView.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.DotTableDataGridView, "DotTableDataGridView")
        Me.DotTableDataGridView.MultiSelect = False
        Me.DotTableDataGridView.Name = "DotTableDataGridView"
        Me.DotTableDataGridView.ReadOnly = True
        Me.DotTableDataGridView.RowHeadersVisible = False
        Me.DotTableDataGridView.RowTemplate.Height = 23
        Me.DotTableDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Num
        '
        Me.Num.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Num.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.Num, "Num")
        Me.Num.Name = "Num"
        Me.Num.ReadOnly = True
        Me.Num.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Command
        '
        Me.Command.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Command, "Command")
        Me.Command.Name = "Command"
        Me.Command.ReadOnly = True
        Me.Command.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Comm
        '
        Me.Comm.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Comm, "Comm")
        Me.Comm.Name = "Comm"
        Me.Comm.ReadOnly = True
        Me.Comm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建ToolStripMenuItem1, Me.插入ToolStripMenuItem1, Me.上移ToolStripMenuItem1, Me.下移ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.恢复ToolStripMenuItem1, Me.重做ToolStripMenuItem1, Me.删除ToolStripMenuItem1, Me.复制ToolStripMenuItem1, Me.剪切ToolStripMenuItem1, Me.粘贴ToolStripMenuItem1, Me.插入剪贴板ToolStripMenuItem1, Me.ToolStripSeparator7, Me.导入ToolStripMenuItem, Me.ToolStripMenuItem5, Me.移动到ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        '新建ToolStripMenuItem1
        '
        Me.新建ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.常规ToolStripMenuItem, Me.运动ToolStripMenuItem, Me.组合ToolStripMenuItem, Me.输入输出ToolStripMenuItem, Me.视觉ToolStripMenuItem, Me.等待状态ToolStripMenuItem, Me.外部控制ToolStripMenuItem})
        Me.新建ToolStripMenuItem1.Image = My.Resources.Resources.AddTableHS
        Me.新建ToolStripMenuItem1.Name = "新建ToolStripMenuItem1"
        resources.ApplyResources(Me.新建ToolStripMenuItem1, "新建ToolStripMenuItem1")
        '
        '常规ToolStripMenuItem
        '
        Me.常规ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.初始化ToolStripMenuItem, Me.移动选择ToolStripMenuItem, Me.延时ToolStripMenuItem, Me.动作ToolStripMenuItem, Me.阵列ToolStripMenuItem, Me.阵列结束ToolStripMenuItem, Me.跳转ToolStripMenuItem, Me.暂停ToolStripMenuItem, Me.计数ToolStripMenuItem, Me.判断ToolStripMenuItem, Me.子程序ToolStripMenuItem, Me.子程序结束ToolStripMenuItem, Me.调用子程序ToolStripMenuItem, Me.程序结束ToolStripMenuItem})
        Me.常规ToolStripMenuItem.Image = My.Resources.Resources.AddTableHS
        Me.常规ToolStripMenuItem.Name = "常规ToolStripMenuItem"
        resources.ApplyResources(Me.常规ToolStripMenuItem, "常规ToolStripMenuItem")
        '
        '初始化ToolStripMenuItem
        '
        Me.初始化ToolStripMenuItem.Name = "初始化ToolStripMenuItem"
        resources.ApplyResources(Me.初始化ToolStripMenuItem, "初始化ToolStripMenuItem")
        '
        '移动选择ToolStripMenuItem
        '
        Me.移动选择ToolStripMenuItem.Name = "移动选择ToolStripMenuItem"
        resources.ApplyResources(Me.移动选择ToolStripMenuItem, "移动选择ToolStripMenuItem")
        '
        '延时ToolStripMenuItem
        '
        Me.延时ToolStripMenuItem.Name = "延时ToolStripMenuItem"
        resources.ApplyResources(Me.延时ToolStripMenuItem, "延时ToolStripMenuItem")
        '
        '动作ToolStripMenuItem
        '
        Me.动作ToolStripMenuItem.Name = "动作ToolStripMenuItem"
        resources.ApplyResources(Me.动作ToolStripMenuItem, "动作ToolStripMenuItem")
        '
        '阵列ToolStripMenuItem
        '
        Me.阵列ToolStripMenuItem.Name = "阵列ToolStripMenuItem"
        resources.ApplyResources(Me.阵列ToolStripMenuItem, "阵列ToolStripMenuItem")
        '
        '阵列结束ToolStripMenuItem
        '
        Me.阵列结束ToolStripMenuItem.Name = "阵列结束ToolStripMenuItem"
        resources.ApplyResources(Me.阵列结束ToolStripMenuItem, "阵列结束ToolStripMenuItem")
        '
        '跳转ToolStripMenuItem
        '
        Me.跳转ToolStripMenuItem.Name = "跳转ToolStripMenuItem"
        resources.ApplyResources(Me.跳转ToolStripMenuItem, "跳转ToolStripMenuItem")
        '
        '暂停ToolStripMenuItem
        '
        Me.暂停ToolStripMenuItem.Name = "暂停ToolStripMenuItem"
        resources.ApplyResources(Me.暂停ToolStripMenuItem, "暂停ToolStripMenuItem")
        '
        '计数ToolStripMenuItem
        '
        Me.计数ToolStripMenuItem.Name = "计数ToolStripMenuItem"
        resources.ApplyResources(Me.计数ToolStripMenuItem, "计数ToolStripMenuItem")
        '
        '判断ToolStripMenuItem
        '
        Me.判断ToolStripMenuItem.Name = "判断ToolStripMenuItem"
        resources.ApplyResources(Me.判断ToolStripMenuItem, "判断ToolStripMenuItem")
        '
        '子程序ToolStripMenuItem
        '
        Me.子程序ToolStripMenuItem.Name = "子程序ToolStripMenuItem"
        resources.ApplyResources(Me.子程序ToolStripMenuItem, "子程序ToolStripMenuItem")
        '
        '子程序结束ToolStripMenuItem
        '
        Me.子程序结束ToolStripMenuItem.Name = "子程序结束ToolStripMenuItem"
        resources.ApplyResources(Me.子程序结束ToolStripMenuItem, "子程序结束ToolStripMenuItem")
        '
        '调用子程序ToolStripMenuItem
        '
        Me.调用子程序ToolStripMenuItem.Name = "调用子程序ToolStripMenuItem"
        resources.ApplyResources(Me.调用子程序ToolStripMenuItem, "调用子程序ToolStripMenuItem")
        '
        '程序结束ToolStripMenuItem
        '
        Me.程序结束ToolStripMenuItem.Name = "程序结束ToolStripMenuItem"
        resources.ApplyResources(Me.程序结束ToolStripMenuItem, "程序结束ToolStripMenuItem")
        '
        '运动ToolStripMenuItem
        '
        Me.运动ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.移动ToolStripMenuItem, Me.起始点ToolStripMenuItem, Me.结束点ToolStripMenuItem, Me.直线ToolStripMenuItem, Me.多段线ToolStripMenuItem, Me.三点圆弧ToolStripMenuItem, Me.圆心圆弧ToolStripMenuItem, Me.曲线ToolStripMenuItem})
        Me.运动ToolStripMenuItem.Image = My.Resources.Resources.AddTableHS
        Me.运动ToolStripMenuItem.Name = "运动ToolStripMenuItem"
        resources.ApplyResources(Me.运动ToolStripMenuItem, "运动ToolStripMenuItem")
        '
        '移动ToolStripMenuItem
        '
        Me.移动ToolStripMenuItem.Name = "移动ToolStripMenuItem"
        resources.ApplyResources(Me.移动ToolStripMenuItem, "移动ToolStripMenuItem")
        '
        '起始点ToolStripMenuItem
        '
        Me.起始点ToolStripMenuItem.Name = "起始点ToolStripMenuItem"
        resources.ApplyResources(Me.起始点ToolStripMenuItem, "起始点ToolStripMenuItem")
        '
        '结束点ToolStripMenuItem
        '
        Me.结束点ToolStripMenuItem.Name = "结束点ToolStripMenuItem"
        resources.ApplyResources(Me.结束点ToolStripMenuItem, "结束点ToolStripMenuItem")
        '
        '直线ToolStripMenuItem
        '
        Me.直线ToolStripMenuItem.Name = "直线ToolStripMenuItem"
        resources.ApplyResources(Me.直线ToolStripMenuItem, "直线ToolStripMenuItem")
        '
        '多段线ToolStripMenuItem
        '
        Me.多段线ToolStripMenuItem.Name = "多段线ToolStripMenuItem"
        resources.ApplyResources(Me.多段线ToolStripMenuItem, "多段线ToolStripMenuItem")
        '
        '三点圆弧ToolStripMenuItem
        '
        Me.三点圆弧ToolStripMenuItem.Name = "三点圆弧ToolStripMenuItem"
        resources.ApplyResources(Me.三点圆弧ToolStripMenuItem, "三点圆弧ToolStripMenuItem")
        '
        '圆心圆弧ToolStripMenuItem
        '
        Me.圆心圆弧ToolStripMenuItem.Name = "圆心圆弧ToolStripMenuItem"
        resources.ApplyResources(Me.圆心圆弧ToolStripMenuItem, "圆心圆弧ToolStripMenuItem")
        '
        '曲线ToolStripMenuItem
        '
        Me.曲线ToolStripMenuItem.Name = "曲线ToolStripMenuItem"
        resources.ApplyResources(Me.曲线ToolStripMenuItem, "曲线ToolStripMenuItem")
        '
        '组合ToolStripMenuItem
        '
        Me.组合ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.点涂ToolStripMenuItem, Me.组合直线ToolStripMenuItem})
        Me.组合ToolStripMenuItem.Image = My.Resources.Resources.AddTableHS
        Me.组合ToolStripMenuItem.Name = "组合ToolStripMenuItem"
        resources.ApplyResources(Me.组合ToolStripMenuItem, "组合ToolStripMenuItem")
        '
        '点涂ToolStripMenuItem
        '
        Me.点涂ToolStripMenuItem.Name = "点涂ToolStripMenuItem"
        resources.ApplyResources(Me.点涂ToolStripMenuItem, "点涂ToolStripMenuItem")
        '
        '组合直线ToolStripMenuItem
        '
        Me.组合直线ToolStripMenuItem.Name = "组合直线ToolStripMenuItem"
        resources.ApplyResources(Me.组合直线ToolStripMenuItem, "组合直线ToolStripMenuItem")
        '
        '输入输出ToolStripMenuItem
        '
        Me.输入输出ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.驱动ToolStripMenuItem, Me.输出ToolStripMenuItem})
        Me.输入输出ToolStripMenuItem.Image = My.Resources.Resources.AddTableHS
        Me.输入输出ToolStripMenuItem.Name = "输入输出ToolStripMenuItem"
        resources.ApplyResources(Me.输入输出ToolStripMenuItem, "输入输出ToolStripMenuItem")
        '
        '驱动ToolStripMenuItem
        '
        Me.驱动ToolStripMenuItem.Name = "驱动ToolStripMenuItem"
        resources.ApplyResources(Me.驱动ToolStripMenuItem, "驱动ToolStripMenuItem")
        '
        '输出ToolStripMenuItem
        '
        Me.输出ToolStripMenuItem.Name = "输出ToolStripMenuItem"
        resources.ApplyResources(Me.输出ToolStripMenuItem, "输出ToolStripMenuItem")
        '
        '视觉ToolStripMenuItem
        '
        Me.视觉ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.定位拍照ToolStripMenuItem, Me.定位计算ToolStripMenuItem, Me.视觉检测ToolStripMenuItem, Me.测高ToolStripMenuItem})
        Me.视觉ToolStripMenuItem.Image = My.Resources.Resources.AddTableHS
        Me.视觉ToolStripMenuItem.Name = "视觉ToolStripMenuItem"
        resources.ApplyResources(Me.视觉ToolStripMenuItem, "视觉ToolStripMenuItem")
        '
        '定位拍照ToolStripMenuItem
        '
        Me.定位拍照ToolStripMenuItem.Name = "定位拍照ToolStripMenuItem"
        resources.ApplyResources(Me.定位拍照ToolStripMenuItem, "定位拍照ToolStripMenuItem")
        '
        '定位计算ToolStripMenuItem
        '
        Me.定位计算ToolStripMenuItem.Name = "定位计算ToolStripMenuItem"
        resources.ApplyResources(Me.定位计算ToolStripMenuItem, "定位计算ToolStripMenuItem")
        '
        '视觉检测ToolStripMenuItem
        '
        Me.视觉检测ToolStripMenuItem.Name = "视觉检测ToolStripMenuItem"
        resources.ApplyResources(Me.视觉检测ToolStripMenuItem, "视觉检测ToolStripMenuItem")
        '
        '测高ToolStripMenuItem
        '
        Me.测高ToolStripMenuItem.Name = "测高ToolStripMenuItem"
        resources.ApplyResources(Me.测高ToolStripMenuItem, "测高ToolStripMenuItem")
        '
        '等待状态ToolStripMenuItem
        '
        Me.等待状态ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.输入等待ToolStripMenuItem, Me.轴状态等待ToolStripMenuItem})
        Me.等待状态ToolStripMenuItem.Image = My.Resources.Resources.AddTableHS
        Me.等待状态ToolStripMenuItem.Name = "等待状态ToolStripMenuItem"
        resources.ApplyResources(Me.等待状态ToolStripMenuItem, "等待状态ToolStripMenuItem")
        '
        '输入等待ToolStripMenuItem
        '
        Me.输入等待ToolStripMenuItem.Name = "输入等待ToolStripMenuItem"
        resources.ApplyResources(Me.输入等待ToolStripMenuItem, "输入等待ToolStripMenuItem")
        '
        '轴状态等待ToolStripMenuItem
        '
        Me.轴状态等待ToolStripMenuItem.Name = "轴状态等待ToolStripMenuItem"
        resources.ApplyResources(Me.轴状态等待ToolStripMenuItem, "轴状态等待ToolStripMenuItem")
        '
        '外部控制ToolStripMenuItem
        '
        Me.外部控制ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.轴运行ToolStripMenuItem, Me.轴停止ToolStripMenuItem})
        Me.外部控制ToolStripMenuItem.Image = My.Resources.Resources.AddTableHS
        Me.外部控制ToolStripMenuItem.Name = "外部控制ToolStripMenuItem"
        resources.ApplyResources(Me.外部控制ToolStripMenuItem, "外部控制ToolStripMenuItem")
        '
        '轴运行ToolStripMenuItem
        '
        Me.轴运行ToolStripMenuItem.Name = "轴运行ToolStripMenuItem"
        resources.ApplyResources(Me.轴运行ToolStripMenuItem, "轴运行ToolStripMenuItem")
        '
        '轴停止ToolStripMenuItem
        '
        Me.轴停止ToolStripMenuItem.Name = "轴停止ToolStripMenuItem"
        resources.ApplyResources(Me.轴停止ToolStripMenuItem, "轴停止ToolStripMenuItem")
        '
        '插入ToolStripMenuItem1
        '
        Me.插入ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.ToolStripMenuItem18, Me.ToolStripMenuItem26, Me.ToolStripMenuItem30, Me.ToolStripMenuItem33, Me.ToolStripMenuItem38, Me.ToolStripMenuItem41})
        Me.插入ToolStripMenuItem1.Image = My.Resources.Resources.AddToFavoritesHS
        Me.插入ToolStripMenuItem1.Name = "插入ToolStripMenuItem1"
        resources.ApplyResources(Me.插入ToolStripMenuItem1, "插入ToolStripMenuItem1")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.初始化ToolStripMenuItem1, Me.移动选择ToolStripMenuItem1, Me.延时ToolStripMenuItem1, Me.动作ToolStripMenuItem1, Me.阵列ToolStripMenuItem1, Me.阵列结束ToolStripMenuItem1, Me.跳转ToolStripMenuItem1, Me.暂停ToolStripMenuItem1, Me.计数ToolStripMenuItem1, Me.判断ToolStripMenuItem1, Me.子程序ToolStripMenuItem1, Me.子程序结束ToolStripMenuItem1, Me.调用子程序ToolStripMenuItem1, Me.程序结束ToolStripMenuItem1})
        Me.ToolStripMenuItem6.Image = My.Resources.Resources.AddToFavoritesHS
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        '初始化ToolStripMenuItem1
        '
        Me.初始化ToolStripMenuItem1.Name = "初始化ToolStripMenuItem1"
        resources.ApplyResources(Me.初始化ToolStripMenuItem1, "初始化ToolStripMenuItem1")
        '
        '移动选择ToolStripMenuItem1
        '
        Me.移动选择ToolStripMenuItem1.Name = "移动选择ToolStripMenuItem1"
        resources.ApplyResources(Me.移动选择ToolStripMenuItem1, "移动选择ToolStripMenuItem1")
        '
        '延时ToolStripMenuItem1
        '
        Me.延时ToolStripMenuItem1.Name = "延时ToolStripMenuItem1"
        resources.ApplyResources(Me.延时ToolStripMenuItem1, "延时ToolStripMenuItem1")
        '
        '动作ToolStripMenuItem1
        '
        Me.动作ToolStripMenuItem1.Name = "动作ToolStripMenuItem1"
        resources.ApplyResources(Me.动作ToolStripMenuItem1, "动作ToolStripMenuItem1")
        '
        '阵列ToolStripMenuItem1
        '
        Me.阵列ToolStripMenuItem1.Name = "阵列ToolStripMenuItem1"
        resources.ApplyResources(Me.阵列ToolStripMenuItem1, "阵列ToolStripMenuItem1")
        '
        '阵列结束ToolStripMenuItem1
        '
        Me.阵列结束ToolStripMenuItem1.Name = "阵列结束ToolStripMenuItem1"
        resources.ApplyResources(Me.阵列结束ToolStripMenuItem1, "阵列结束ToolStripMenuItem1")
        '
        '跳转ToolStripMenuItem1
        '
        Me.跳转ToolStripMenuItem1.Name = "跳转ToolStripMenuItem1"
        resources.ApplyResources(Me.跳转ToolStripMenuItem1, "跳转ToolStripMenuItem1")
        '
        '暂停ToolStripMenuItem1
        '
        Me.暂停ToolStripMenuItem1.Name = "暂停ToolStripMenuItem1"
        resources.ApplyResources(Me.暂停ToolStripMenuItem1, "暂停ToolStripMenuItem1")
        '
        '计数ToolStripMenuItem1
        '
        Me.计数ToolStripMenuItem1.Name = "计数ToolStripMenuItem1"
        resources.ApplyResources(Me.计数ToolStripMenuItem1, "计数ToolStripMenuItem1")
        '
        '判断ToolStripMenuItem1
        '
        Me.判断ToolStripMenuItem1.Name = "判断ToolStripMenuItem1"
        resources.ApplyResources(Me.判断ToolStripMenuItem1, "判断ToolStripMenuItem1")
        '
        '子程序ToolStripMenuItem1
        '
        Me.子程序ToolStripMenuItem1.Name = "子程序ToolStripMenuItem1"
        resources.ApplyResources(Me.子程序ToolStripMenuItem1, "子程序ToolStripMenuItem1")
        '
        '子程序结束ToolStripMenuItem1
        '
        Me.子程序结束ToolStripMenuItem1.Name = "子程序结束ToolStripMenuItem1"
        resources.ApplyResources(Me.子程序结束ToolStripMenuItem1, "子程序结束ToolStripMenuItem1")
        '
        '调用子程序ToolStripMenuItem1
        '
        Me.调用子程序ToolStripMenuItem1.Name = "调用子程序ToolStripMenuItem1"
        resources.ApplyResources(Me.调用子程序ToolStripMenuItem1, "调用子程序ToolStripMenuItem1")
        '
        '程序结束ToolStripMenuItem1
        '
        Me.程序结束ToolStripMenuItem1.Name = "程序结束ToolStripMenuItem1"
        resources.ApplyResources(Me.程序结束ToolStripMenuItem1, "程序结束ToolStripMenuItem1")
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.移动ToolStripMenuItem1, Me.起始点ToolStripMenuItem1, Me.结束点ToolStripMenuItem1, Me.直线ToolStripMenuItem1, Me.多段线ToolStripMenuItem1, Me.三点圆弧ToolStripMenuItem1, Me.圆心圆弧ToolStripMenuItem1, Me.曲线ToolStripMenuItem1})
        Me.ToolStripMenuItem18.Image = My.Resources.Resources.AddToFavoritesHS
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        resources.ApplyResources(Me.ToolStripMenuItem18, "ToolStripMenuItem18")
        '
        '移动ToolStripMenuItem1
        '
        Me.移动ToolStripMenuItem1.Name = "移动ToolStripMenuItem1"
        resources.ApplyResources(Me.移动ToolStripMenuItem1, "移动ToolStripMenuItem1")
        '
        '起始点ToolStripMenuItem1
        '
        Me.起始点ToolStripMenuItem1.Name = "起始点ToolStripMenuItem1"
        resources.ApplyResources(Me.起始点ToolStripMenuItem1, "起始点ToolStripMenuItem1")
        '
        '结束点ToolStripMenuItem1
        '
        Me.结束点ToolStripMenuItem1.Name = "结束点ToolStripMenuItem1"
        resources.ApplyResources(Me.结束点ToolStripMenuItem1, "结束点ToolStripMenuItem1")
        '
        '直线ToolStripMenuItem1
        '
        Me.直线ToolStripMenuItem1.Name = "直线ToolStripMenuItem1"
        resources.ApplyResources(Me.直线ToolStripMenuItem1, "直线ToolStripMenuItem1")
        '
        '多段线ToolStripMenuItem1
        '
        Me.多段线ToolStripMenuItem1.Name = "多段线ToolStripMenuItem1"
        resources.ApplyResources(Me.多段线ToolStripMenuItem1, "多段线ToolStripMenuItem1")
        '
        '三点圆弧ToolStripMenuItem1
        '
        Me.三点圆弧ToolStripMenuItem1.Name = "三点圆弧ToolStripMenuItem1"
        resources.ApplyResources(Me.三点圆弧ToolStripMenuItem1, "三点圆弧ToolStripMenuItem1")
        '
        '圆心圆弧ToolStripMenuItem1
        '
        Me.圆心圆弧ToolStripMenuItem1.Name = "圆心圆弧ToolStripMenuItem1"
        resources.ApplyResources(Me.圆心圆弧ToolStripMenuItem1, "圆心圆弧ToolStripMenuItem1")
        '
        '曲线ToolStripMenuItem1
        '
        Me.曲线ToolStripMenuItem1.Name = "曲线ToolStripMenuItem1"
        resources.ApplyResources(Me.曲线ToolStripMenuItem1, "曲线ToolStripMenuItem1")
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.点涂ToolStripMenuItem1, Me.组合直线ToolStripMenuItem1})
        Me.ToolStripMenuItem26.Image = My.Resources.Resources.AddToFavoritesHS
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        resources.ApplyResources(Me.ToolStripMenuItem26, "ToolStripMenuItem26")
        '
        '点涂ToolStripMenuItem1
        '
        Me.点涂ToolStripMenuItem1.Name = "点涂ToolStripMenuItem1"
        resources.ApplyResources(Me.点涂ToolStripMenuItem1, "点涂ToolStripMenuItem1")
        '
        '组合直线ToolStripMenuItem1
        '
        Me.组合直线ToolStripMenuItem1.Name = "组合直线ToolStripMenuItem1"
        resources.ApplyResources(Me.组合直线ToolStripMenuItem1, "组合直线ToolStripMenuItem1")
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.驱动ToolStripMenuItem1, Me.输出ToolStripMenuItem1})
        Me.ToolStripMenuItem30.Image = My.Resources.Resources.AddToFavoritesHS
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        resources.ApplyResources(Me.ToolStripMenuItem30, "ToolStripMenuItem30")
        '
        '驱动ToolStripMenuItem1
        '
        Me.驱动ToolStripMenuItem1.Name = "驱动ToolStripMenuItem1"
        resources.ApplyResources(Me.驱动ToolStripMenuItem1, "驱动ToolStripMenuItem1")
        '
        '输出ToolStripMenuItem1
        '
        Me.输出ToolStripMenuItem1.Name = "输出ToolStripMenuItem1"
        resources.ApplyResources(Me.输出ToolStripMenuItem1, "输出ToolStripMenuItem1")
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.定位拍照ToolStripMenuItem1, Me.定位计算ToolStripMenuItem1, Me.视觉检测ToolStripMenuItem1, Me.测高ToolStripMenuItem1})
        Me.ToolStripMenuItem33.Image = My.Resources.Resources.AddToFavoritesHS
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        resources.ApplyResources(Me.ToolStripMenuItem33, "ToolStripMenuItem33")
        '
        '定位拍照ToolStripMenuItem1
        '
        Me.定位拍照ToolStripMenuItem1.Name = "定位拍照ToolStripMenuItem1"
        resources.ApplyResources(Me.定位拍照ToolStripMenuItem1, "定位拍照ToolStripMenuItem1")
        '
        '定位计算ToolStripMenuItem1
        '
        Me.定位计算ToolStripMenuItem1.Name = "定位计算ToolStripMenuItem1"
        resources.ApplyResources(Me.定位计算ToolStripMenuItem1, "定位计算ToolStripMenuItem1")
        '
        '视觉检测ToolStripMenuItem1
        '
        Me.视觉检测ToolStripMenuItem1.Name = "视觉检测ToolStripMenuItem1"
        resources.ApplyResources(Me.视觉检测ToolStripMenuItem1, "视觉检测ToolStripMenuItem1")
        '
        '测高ToolStripMenuItem1
        '
        Me.测高ToolStripMenuItem1.Name = "测高ToolStripMenuItem1"
        resources.ApplyResources(Me.测高ToolStripMenuItem1, "测高ToolStripMenuItem1")
        '
        'ToolStripMenuItem38
        '
        Me.ToolStripMenuItem38.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.输入等待ToolStripMenuItem1, Me.轴状态等待ToolStripMenuItem1})
        Me.ToolStripMenuItem38.Image = My.Resources.Resources.AddToFavoritesHS
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        resources.ApplyResources(Me.ToolStripMenuItem38, "ToolStripMenuItem38")
        '
        '输入等待ToolStripMenuItem1
        '
        Me.输入等待ToolStripMenuItem1.Name = "输入等待ToolStripMenuItem1"
        resources.ApplyResources(Me.输入等待ToolStripMenuItem1, "输入等待ToolStripMenuItem1")
        '
        '轴状态等待ToolStripMenuItem1
        '
        Me.轴状态等待ToolStripMenuItem1.Name = "轴状态等待ToolStripMenuItem1"
        resources.ApplyResources(Me.轴状态等待ToolStripMenuItem1, "轴状态等待ToolStripMenuItem1")
        '
        'ToolStripMenuItem41
        '
        Me.ToolStripMenuItem41.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.轴运行ToolStripMenuItem1, Me.轴停止ToolStripMenuItem1})
        Me.ToolStripMenuItem41.Image = My.Resources.Resources.AddToFavoritesHS
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        resources.ApplyResources(Me.ToolStripMenuItem41, "ToolStripMenuItem41")
        '
        '轴运行ToolStripMenuItem1
        '
        Me.轴运行ToolStripMenuItem1.Name = "轴运行ToolStripMenuItem1"
        resources.ApplyResources(Me.轴运行ToolStripMenuItem1, "轴运行ToolStripMenuItem1")
        '
        '轴停止ToolStripMenuItem1
        '
        Me.轴停止ToolStripMenuItem1.Name = "轴停止ToolStripMenuItem1"
        resources.ApplyResources(Me.轴停止ToolStripMenuItem1, "轴停止ToolStripMenuItem1")
        '
        '上移ToolStripMenuItem1
        '
        Me.上移ToolStripMenuItem1.Image = My.Resources.Resources.BuilderDialog_moveup
        resources.ApplyResources(Me.上移ToolStripMenuItem1, "上移ToolStripMenuItem1")
        Me.上移ToolStripMenuItem1.Name = "上移ToolStripMenuItem1"
        '
        '下移ToolStripMenuItem1
        '
        Me.下移ToolStripMenuItem1.Image = My.Resources.Resources.BuilderDialog_movedown
        resources.ApplyResources(Me.下移ToolStripMenuItem1, "下移ToolStripMenuItem1")
        Me.下移ToolStripMenuItem1.Name = "下移ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        '恢复ToolStripMenuItem1
        '
        Me.恢复ToolStripMenuItem1.Image = My.Resources.Resources.Edit_UndoHS
        Me.恢复ToolStripMenuItem1.Name = "恢复ToolStripMenuItem1"
        resources.ApplyResources(Me.恢复ToolStripMenuItem1, "恢复ToolStripMenuItem1")
        '
        '重做ToolStripMenuItem1
        '
        Me.重做ToolStripMenuItem1.Image = My.Resources.Resources.Edit_RedoHS
        Me.重做ToolStripMenuItem1.Name = "重做ToolStripMenuItem1"
        resources.ApplyResources(Me.重做ToolStripMenuItem1, "重做ToolStripMenuItem1")
        '
        '删除ToolStripMenuItem1
        '
        Me.删除ToolStripMenuItem1.Image = My.Resources.Resources.DeleteHS
        Me.删除ToolStripMenuItem1.Name = "删除ToolStripMenuItem1"
        resources.ApplyResources(Me.删除ToolStripMenuItem1, "删除ToolStripMenuItem1")
        '
        '复制ToolStripMenuItem1
        '
        Me.复制ToolStripMenuItem1.Image = My.Resources.Resources.CopyHS
        Me.复制ToolStripMenuItem1.Name = "复制ToolStripMenuItem1"
        resources.ApplyResources(Me.复制ToolStripMenuItem1, "复制ToolStripMenuItem1")
        '
        '剪切ToolStripMenuItem1
        '
        Me.剪切ToolStripMenuItem1.Image = My.Resources.Resources.CutHS
        Me.剪切ToolStripMenuItem1.Name = "剪切ToolStripMenuItem1"
        resources.ApplyResources(Me.剪切ToolStripMenuItem1, "剪切ToolStripMenuItem1")
        '
        '粘贴ToolStripMenuItem1
        '
        Me.粘贴ToolStripMenuItem1.Image = My.Resources.Resources.PasteHS
        Me.粘贴ToolStripMenuItem1.Name = "粘贴ToolStripMenuItem1"
        resources.ApplyResources(Me.粘贴ToolStripMenuItem1, "粘贴ToolStripMenuItem1")
        '
        '插入剪贴板ToolStripMenuItem1
        '
        Me.插入剪贴板ToolStripMenuItem1.Image = My.Resources.Resources.AddToFavoritesHS
        Me.插入剪贴板ToolStripMenuItem1.Name = "插入剪贴板ToolStripMenuItem1"
        resources.ApplyResources(Me.插入剪贴板ToolStripMenuItem1, "插入剪贴板ToolStripMenuItem1")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        '导入ToolStripMenuItem
        '
        Me.导入ToolStripMenuItem.Image = My.Resources.Resources.cad
        Me.导入ToolStripMenuItem.Name = "导入ToolStripMenuItem"
        resources.ApplyResources(Me.导入ToolStripMenuItem, "导入ToolStripMenuItem")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        '移动到ToolStripMenuItem1
        '
        Me.移动到ToolStripMenuItem1.Image = My.Resources.Resources.DataContainer_MoveLastHS
        Me.移动到ToolStripMenuItem1.Name = "移动到ToolStripMenuItem1"
        resources.ApplyResources(Me.移动到ToolStripMenuItem1, "移动到ToolStripMenuItem1")
        '
        'ToolStrip3
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.ToolStrip3, 2)
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.上移, Me.下移, Me.ToolStripSeparator1, Me.恢复, Me.重做, Me.删除, Me.复制, Me.剪切, Me.粘贴, Me.插入剪贴板, Me.ToolStripSeparator2, Me.全部删除, Me.批量修改X轴位置, Me.批量修改Y轴位置, Me.批量修改Z轴位置, Me.批量修改点胶速度, Me.自动生成路径, Me.ToolStripSeparator9, Me.SelectComboBox, Me.移动到, Me.ToolStripSeparator10, Me.SubNoComboBox})
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        '上移
        '
        Me.上移.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.上移.Image = My.Resources.Resources.BuilderDialog_moveup
        resources.ApplyResources(Me.上移, "上移")
        Me.上移.Name = "上移"
        '
        '下移
        '
        Me.下移.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.下移.Image = My.Resources.Resources.BuilderDialog_movedown
        resources.ApplyResources(Me.下移, "下移")
        Me.下移.Name = "下移"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        '恢复
        '
        Me.恢复.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.恢复.Image = My.Resources.Resources.Edit_UndoHS
        resources.ApplyResources(Me.恢复, "恢复")
        Me.恢复.Name = "恢复"
        '
        '重做
        '
        Me.重做.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.重做.Image = My.Resources.Resources.Edit_RedoHS
        resources.ApplyResources(Me.重做, "重做")
        Me.重做.Name = "重做"
        '
        '删除
        '
        Me.删除.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.删除.Image = My.Resources.Resources.DeleteHS
        resources.ApplyResources(Me.删除, "删除")
        Me.删除.Name = "删除"
        '
        '复制
        '
        Me.复制.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.复制.Image = My.Resources.Resources.CopyHS
        resources.ApplyResources(Me.复制, "复制")
        Me.复制.Name = "复制"
        '
        '剪切
        '
        Me.剪切.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.剪切.Image = My.Resources.Resources.CutHS
        resources.ApplyResources(Me.剪切, "剪切")
        Me.剪切.Name = "剪切"
        '
        '粘贴
        '
        Me.粘贴.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.粘贴.Image = My.Resources.Resources.PasteHS
        resources.ApplyResources(Me.粘贴, "粘贴")
        Me.粘贴.Name = "粘贴"
        '
        '插入剪贴板
        '
        Me.插入剪贴板.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.插入剪贴板.Image = My.Resources.Resources.AddToFavoritesHS
        resources.ApplyResources(Me.插入剪贴板, "插入剪贴板")
        Me.插入剪贴板.Name = "插入剪贴板"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        '全部删除
        '
        Me.全部删除.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.全部删除.Image = My.Resources.Resources.DeleteHS
        resources.ApplyResources(Me.全部删除, "全部删除")
        Me.全部删除.Name = "全部删除"
        '
        '批量修改X轴位置
        '
        Me.批量修改X轴位置.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.批量修改X轴位置.Image = My.Resources.Resources.CascadeWindows
        resources.ApplyResources(Me.批量修改X轴位置, "批量修改X轴位置")
        Me.批量修改X轴位置.Name = "批量修改X轴位置"
        '
        '批量修改Y轴位置
        '
        Me.批量修改Y轴位置.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.批量修改Y轴位置.Image = My.Resources.Resources.CascadeWindows
        resources.ApplyResources(Me.批量修改Y轴位置, "批量修改Y轴位置")
        Me.批量修改Y轴位置.Name = "批量修改Y轴位置"
        '
        '批量修改Z轴位置
        '
        Me.批量修改Z轴位置.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.批量修改Z轴位置.Image = My.Resources.Resources.CascadeWindows
        resources.ApplyResources(Me.批量修改Z轴位置, "批量修改Z轴位置")
        Me.批量修改Z轴位置.Name = "批量修改Z轴位置"
        '
        '批量修改点胶速度
        '
        Me.批量修改点胶速度.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.批量修改点胶速度.Image = My.Resources.Resources.CascadeWindows
        resources.ApplyResources(Me.批量修改点胶速度, "批量修改点胶速度")
        Me.批量修改点胶速度.Name = "批量修改点胶速度"
        '
        '自动生成路径
        '
        Me.自动生成路径.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.自动生成路径.Image = My.Resources.Resources.RadialChart
        resources.ApplyResources(Me.自动生成路径, "自动生成路径")
        Me.自动生成路径.Name = "自动生成路径"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'SelectComboBox
        '
        Me.SelectComboBox.Name = "SelectComboBox"
        resources.ApplyResources(Me.SelectComboBox, "SelectComboBox")
        '
        '移动到
        '
        Me.移动到.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.移动到, "移动到")
        Me.移动到.Name = "移动到"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'SubNoComboBox
        '
        Me.SubNoComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SubNoComboBox.Name = "SubNoComboBox"
        resources.ApplyResources(Me.SubNoComboBox, "SubNoComboBox")
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'StatusStrip1
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.StatusStrip1, 2)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Status, Me.CurMark})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'Status
        '
        Me.Status.Name = "Status"
        resources.ApplyResources(Me.Status, "Status")
        '
        'CurMark
        '
        Me.CurMark.Margin = New System.Windows.Forms.Padding(50, 3, 0, 2)
        Me.CurMark.Name = "CurMark"
        resources.ApplyResources(Me.CurMark, "CurMark")
        '
        'DisControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.SplitContainer1)
        Me.DoubleBuffered = True
        Me.Name = "DisControl"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.DotTableDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
