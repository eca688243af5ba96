Namespace GALVANO
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents 轴状态等待ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外部控制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 轴运行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 轴停止ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 初始化ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 移动选择ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 延时ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 动作ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 阵列ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 阵列结束ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 跳转ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 暂停ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 计数ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 判断ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 程序结束ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 移动ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 起始点ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 结束点ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 直线ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 三点圆弧ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 圆心圆弧ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 曲线ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 点涂ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 组合直线ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
