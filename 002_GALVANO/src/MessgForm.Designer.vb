Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MessgForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MsgLabel As Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        MsgLabel = New Label With {.Name = "MsgLabel", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Microsoft Sans Serif", 14.0!)}
        SuspendLayout()
        Controls.Add(MsgLabel)
        AutoScaleMode = AutoScaleMode.None
        BackColor = Color.LightSteelBlue
        ClientSize = New Size(360, 100)
        ControlBox = False
        FormBorderStyle = FormBorderStyle.FixedSingle
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        TopMost = True
        Name = "MessgForm"
        Text = "信息"
        ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
