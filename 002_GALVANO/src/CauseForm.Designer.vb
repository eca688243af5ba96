Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CauseForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents PromptLabel As Label
    Friend WithEvents CauseText As TextBox
    Friend WithEvents OKButton As Button
    Friend WithEvents CancelButton_ As Button
    Friend WithEvents ButtonPanel As FlowLayoutPanel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        PromptLabel = New Label With {.Name = "PromptLabel", .Text = "请输入修改原因:", .Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft}
        CauseText = New TextBox With {.Name = "CauseText", .Dock = DockStyle.Fill, .Multiline = True}
        ButtonPanel = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
        OKButton = New Button With {.Name = "OKButton", .Text = "确定", .Size = New Size(90, 30), .DialogResult = DialogResult.OK}
        CancelButton_ = New Button With {.Name = "CancelButton_", .Text = "取消", .Size = New Size(90, 30), .DialogResult = DialogResult.Cancel}
        SuspendLayout()
        ButtonPanel.Controls.Add(CancelButton_)
        ButtonPanel.Controls.Add(OKButton)
        Controls.Add(CauseText)
        Controls.Add(PromptLabel)
        Controls.Add(ButtonPanel)
        AcceptButton = OKButton
        CancelButton = CancelButton_
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(360, 160)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        TopMost = True
        Name = "CauseForm"
        Text = "修改原因"
        ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
