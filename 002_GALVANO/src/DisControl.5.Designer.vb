Namespace GALVANO
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents 驱动ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 输出ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As ToolStripMenuItem
    Friend WithEvents 定位拍照ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 定位计算ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 视觉检测ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 测高ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem38 As ToolStripMenuItem
    Friend WithEvents 输入等待ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 轴状态等待ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem41 As ToolStripMenuItem
    Friend WithEvents 轴运行ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 轴停止ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 多段线ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 多段线ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Status As ToolStripStatusLabel
    Friend WithEvents CurMark As ToolStripStatusLabel
    Friend WithEvents SelectComboBox As ToolStripComboBox
    Friend WithEvents 移动到 As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents 显示运行轨迹 As ToolStripButton
    Friend WithEvents 批量修改X轴位置 As ToolStripButton
    Friend WithEvents 批量修改Y轴位置 As ToolStripButton
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents SplitContainer1 As SplitContainerEx
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents 子程序ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 子程序结束ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 调用子程序ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 子程序ToolStripMenuItem1 As ToolStripMenuItem
End Class
End Namespace
