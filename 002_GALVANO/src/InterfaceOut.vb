Namespace GALVANO
''' <summary>
''' Step panel for DJ_Out (输出). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceOut
    Friend Obj As Dispensing.DJ_Out
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Out, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = 0 : MyNumericUpDown1.Maximum = Math.Max(0, DisControl.Dis.YOut.Count - 1)
        MyNumericUpDown2.Minimum = CDec(0) : MyNumericUpDown2.Maximum = CDec(1)
        MyNumericUpDown3.Minimum = CDec(0) : MyNumericUpDown3.Maximum = CDec(9)
        MyNumericUpDown4.Minimum = CDec(0) : MyNumericUpDown4.Maximum = CDec(10000)
        MyNumericUpDown5.Minimum = CDec(0) : MyNumericUpDown5.Maximum = CDec(100000)
        MyNumericUpDown6.Minimum = CDec(-10000) : MyNumericUpDown6.Maximum = CDec(10000)
        MyNumericUpDown7.Minimum = CDec(-10000) : MyNumericUpDown7.Maximum = CDec(10000)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, Modified)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.State, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.Mode, Modified)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.Distance, Modified)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.Count, Modified)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Me.Obj.OnDistance, Modified)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Me.Obj.OffDistance, Modified)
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
        Obj.State = MyNumericUpDown2.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.Mode = MyNumericUpDown3.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading Then Return
        Obj.Distance = MyNumericUpDown4.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Loading Then Return
        Obj.Count = MyNumericUpDown5.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Loading Then Return
        Obj.OnDistance = MyNumericUpDown6.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Loading Then Return
        Obj.OffDistance = MyNumericUpDown7.Value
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
