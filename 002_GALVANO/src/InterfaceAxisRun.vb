Namespace GALVANO
''' <summary>
''' Step panel for DJ_AxisRun (轴运行). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceAxisRun
    Friend Obj As Dispensing.DJ_AxisRun
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_AxisRun, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = 0 : MyNumericUpDown1.Maximum = Math.Max(0, DisControl.Dis.AxisExt.Count - 1)
        MyNumericUpDown2.Minimum = CDec(0.001) : MyNumericUpDown2.Maximum = CDec(10000)
        MyNumericUpDown3.Minimum = CDec(-100000) : MyNumericUpDown3.Maximum = CDec(100000)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, Modified)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.Speed, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.Distance, Modified)
        MyComboBox4.SelectedIndex = ComboChecked(MyComboBox4, Me.Obj.Mode, Modified)
        CheckBox5.Checked = Me.Obj.WaitStop <> 0
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.Num = MyNumericUpDown1.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.Speed = MyNumericUpDown2.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.Distance = MyNumericUpDown3.Value
        Changed()
    End Sub

    Private Sub MyComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox4.SelectedIndexChanged
        If Loading OrElse MyComboBox4.SelectedIndex < 0 Then Return
        Obj.Mode = MyComboBox4.SelectedIndex
        Changed()
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        If Loading Then Return
        Obj.WaitStop = If(CheckBox5.Checked, 1, 0)
        Changed()
    End Sub

    ''' <summary>
    ''' An edit of Obj: the editor writes it into its row (with undo). A panel used on its own, with no
    ''' editor, only keeps the edit in Obj. The editor is touched in Send only, so a panel runs where
    ''' the editor cannot load.
    ''' </summary>
    Private Sub Changed()
        If DisControl IsNot Nothing Then Send()
    End Sub

    Private Sub Send()
        DisControl.UpdateCommand(Obj, True)
    End Sub

End Class
End Namespace
