Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RemarksEditForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Table As TableLayoutPanel
    Friend WithEvents RemarksLabel As Label
    Friend WithEvents RemarksText As TextBox
    Friend WithEvents ExplainLabel As Label
    Friend WithEvents ExplainText As TextBox
    Friend WithEvents OKButton As Button
    Friend WithEvents CancelButton_ As Button
    Friend WithEvents ButtonPanel As FlowLayoutPanel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Table = New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 2, .Padding = New Padding(6)}
        RemarksLabel = New Label With {.Name = "RemarksLabel", .Text = "注释:", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleRight}
        RemarksText = New TextBox With {.Name = "RemarksText", .Dock = DockStyle.Fill}
        ExplainLabel = New Label With {.Name = "ExplainLabel", .Text = "说明:", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.TopRight}
        ExplainText = New TextBox With {.Name = "ExplainText", .Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
        ButtonPanel = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
        OKButton = New Button With {.Name = "OKButton", .Text = "确定", .Size = New Size(90, 30), .DialogResult = DialogResult.OK}
        CancelButton_ = New Button With {.Name = "CancelButton_", .Text = "取消", .Size = New Size(90, 30), .DialogResult = DialogResult.Cancel}
        Table.SuspendLayout()
        SuspendLayout()
        Table.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 60))
        Table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Table.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
        Table.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Table.Controls.Add(RemarksLabel, 0, 0)
        Table.Controls.Add(RemarksText, 1, 0)
        Table.Controls.Add(ExplainLabel, 0, 1)
        Table.Controls.Add(ExplainText, 1, 1)
        ButtonPanel.Controls.Add(CancelButton_)
        ButtonPanel.Controls.Add(OKButton)
        Controls.Add(Table)
        Controls.Add(ButtonPanel)
        AcceptButton = OKButton
        CancelButton = CancelButton_
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(420, 220)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Name = "RemarksEditForm"
        Text = "注释"
        Table.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
