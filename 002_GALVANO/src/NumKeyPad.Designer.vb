Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NumKeyPad
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Display As TextBox
    Friend WithEvents RangeLabel As Label
    Friend WithEvents MsgLabel As Label
    Friend WithEvents Table As TableLayoutPanel

    ''' <summary>
    ''' The layout is built here in code: a 4-column table holding the display, the range, the message
    ''' line and 16 keys, so no control can cover another.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Table = New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 4, .RowCount = 7, .Padding = New Padding(6)}
        Display = New TextBox With {.Name = "Display", .Dock = DockStyle.Fill, .TextAlign = HorizontalAlignment.Right, .Font = New Font("Microsoft Sans Serif", 18.0!)}
        RangeLabel = New Label With {.Name = "RangeLabel", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        MsgLabel = New Label With {.Name = "MsgLabel", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .ForeColor = Color.Red}
        Table.SuspendLayout()
        SuspendLayout()
        For i = 0 To 3
            Table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25))
        Next
        Table.RowStyles.Add(New RowStyle(SizeType.Absolute, 44))
        Table.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        Table.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        For i = 0 To 3
            Table.RowStyles.Add(New RowStyle(SizeType.Percent, 25))
        Next
        Table.Controls.Add(Display, 0, 0) : Table.SetColumnSpan(Display, 4)
        Table.Controls.Add(RangeLabel, 0, 1) : Table.SetColumnSpan(RangeLabel, 4)
        Table.Controls.Add(MsgLabel, 0, 2) : Table.SetColumnSpan(MsgLabel, 4)
        Dim keys() As String = {"7", "8", "9", "←", "4", "5", "6", "C", "1", "2", "3", "-", "0", ".", "确定", "取消"}
        Dim names() As String = {"Key7", "Key8", "Key9", "KeyBack", "Key4", "Key5", "Key6", "KeyClear", "Key1", "Key2", "Key3", "KeySign", "Key0", "KeyDot", "KeyOK", "KeyCancel"}
        For i = 0 To keys.Length - 1
            Dim b As New Button With {.Name = names(i), .Text = keys(i), .Dock = DockStyle.Fill, .Font = New Font("Microsoft Sans Serif", 14.0!), .TabStop = False}
            AddHandler b.Click, AddressOf Key_Click
            Table.Controls.Add(b, i Mod 4, 3 + i \ 4)
        Next
        Controls.Add(Table)
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(300, 340)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        TopMost = True
        Name = "NumKeyPad"
        Text = "数字键盘"
        Table.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
End Namespace
