Namespace GALVANO
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents 三点圆弧ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 圆心圆弧ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 曲线ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 组合ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 点涂ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 输入输出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 视觉ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 延时ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 动作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 阵列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 阵列结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 跳转ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 暂停ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 计数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 判断ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 程序结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 移动ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 起始点ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 结束点ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 组合直线ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 驱动ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 输出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 定位拍照ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 定位计算ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 视觉检测ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 测高ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 等待状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 输入等待ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
