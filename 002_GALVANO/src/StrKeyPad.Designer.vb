Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StrKeyPad
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents InputText As TextBox
    Friend WithEvents OKButton As Button
    Friend WithEvents CancelButton_ As Button
    Friend WithEvents ButtonPanel As FlowLayoutPanel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        InputText = New TextBox With {.Name = "InputText", .Dock = DockStyle.Top, .Font = New Font("Microsoft Sans Serif", 16.0!)}
        ButtonPanel = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
        OKButton = New Button With {.Name = "OKButton", .Text = "确定", .Size = New Size(90, 30), .DialogResult = DialogResult.OK}
        CancelButton_ = New Button With {.Name = "CancelButton_", .Text = "取消", .Size = New Size(90, 30), .DialogResult = DialogResult.Cancel}
        SuspendLayout()
        ButtonPanel.Controls.Add(CancelButton_)
        ButtonPanel.Controls.Add(OKButton)
        Controls.Add(InputText)
        Controls.Add(ButtonPanel)
        AcceptButton = OKButton
        CancelButton = CancelButton_
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(360, 90)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        TopMost = True
        Name = "StrKeyPad"
        Text = "文本输入"
        ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
