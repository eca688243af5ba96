Namespace GALVANO
Partial Class DisControlCCM
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents SplitContainerEx1 As SplitContainerEx
    Friend WithEvents C_NdividualImage1 As QuintinAvision.C_NdividualImage
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents 上移 As ToolStripButton
    Friend WithEvents 下移 As ToolStripButton
    Friend WithEvents 恢复 As ToolStripButton
    Friend WithEvents 重做 As ToolStripButton
    Friend WithEvents 删除 As ToolStripButton
    Friend WithEvents 复制 As ToolStripButton
    Friend WithEvents 剪切 As ToolStripButton
    Friend WithEvents 粘贴 As ToolStripButton
    Friend WithEvents 插入剪贴板 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents 移动到 As ToolStripButton
    Friend WithEvents ToolStripComboBox1 As ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents 新建ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 初始化ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 运动ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 组合ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 输入输出ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 视觉ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 等待状态ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 外部控制ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 插入ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripMenuItem
    Friend WithEvents 上移ToolStripMenuItem1 As ToolStripMenuItem
End Class
End Namespace
