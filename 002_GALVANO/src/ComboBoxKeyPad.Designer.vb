Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ComboBoxKeyPad
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents OKButton As Button
    Friend WithEvents CancelButton_ As Button
    Friend WithEvents ButtonPanel As FlowLayoutPanel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        ComboBox1 = New ComboBox With {.Name = "ComboBox1", .Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList, .Font = New Font("Microsoft Sans Serif", 16.0!)}
        ButtonPanel = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
        OKButton = New Button With {.Name = "OKButton", .Text = "确定", .Size = New Size(90, 30), .DialogResult = DialogResult.OK}
        CancelButton_ = New Button With {.Name = "CancelButton_", .Text = "取消", .Size = New Size(90, 30), .DialogResult = DialogResult.Cancel}
        SuspendLayout()
        ButtonPanel.Controls.Add(CancelButton_)
        ButtonPanel.Controls.Add(OKButton)
        Controls.Add(ComboBox1)
        Controls.Add(ButtonPanel)
        AcceptButton = OKButton
        CancelButton = CancelButton_
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(300, 90)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        TopMost = True
        Name = "ComboBoxKeyPad"
        Text = "选择"
        ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
