Namespace GALVANO
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents C_NdividualImage1 As QuintinAvision.C_NdividualImage
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStrip3 As ToolStrip
    Friend WithEvents OpenCamSet As ToolStripButton
    Friend WithEvents 上移 As ToolStripButton
    Friend WithEvents 下移 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents 恢复 As ToolStripButton
    Friend WithEvents 重做 As ToolStripButton
    Friend WithEvents 删除 As ToolStripButton
    Friend WithEvents 复制 As ToolStripButton
    Friend WithEvents 剪切 As ToolStripButton
    Friend WithEvents 粘贴 As ToolStripButton
    Friend WithEvents 插入剪贴板 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents 全部删除 As ToolStripButton
    Friend WithEvents 批量修改Z轴位置 As ToolStripButton
    Friend WithEvents 批量修改点胶速度 As ToolStripButton
    Friend WithEvents 自动生成路径 As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents 显示切换 As ToolStripButton
    Friend WithEvents 复制到 As ToolStripButton
    Friend WithEvents 复制选项 As ToolStripComboBox
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents SubNoComboBox As ToolStripComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents DJ_InitInterface1 As InterfaceInit
    Friend WithEvents Num As DataGridViewTextBoxColumn
    Friend WithEvents Command As DataGridViewTextBoxColumn
    Friend WithEvents Comm As DataGridViewTextBoxColumn
    Friend WithEvents 常规ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 初始化ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 移动选择ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 运动ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 直线ToolStripMenuItem As ToolStripMenuItem
    Dim InterfaceInit As InterfaceInit
End Class
End Namespace
