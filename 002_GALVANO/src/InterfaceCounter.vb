' Edits a counter command in a panel docked at the top. Init binds the command and its DisControl,
' then loads Num and Value into the two numeric controls through NumChecked. Edits in either
' control write back to the command and call UpdateCommand. Loading blocks those handlers while
' values are set in code.
Imports Dispensing

Namespace GALVANO
''' <summary>
''' 计数器
''' </summary>
Public Class InterfaceCounter
    Friend Obj As DJ_Counter
    Friend Loading As Boolean
    Private DisControl As DisControl

    Public Sub New()
        MyBase.New()

        ApplyResources(Me)
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
        InitializeComponent()
    End Sub

    Friend Sub Init(ByVal Obj As DJ_Counter, ByVal DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj

        Loading = True

        ' Index limit: the highest index of DisControl.Dis.CounterValue.
        MyNumericUpDown1.Maximum = DisControl.Dis.CounterValue.Length - 1
        MyNumericUpDown2.Maximum = 2147483647
        MyNumericUpDown2.Minimum = -2147483648
        Dim HasChange As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, HasChange)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.Value, HasChange)
        ' HasChange is shared by both NumChecked calls, so the command is updated once if either
        ' loaded value changed.
        If HasChange Then DisControl.UpdateCommand(Me.Obj, False)

        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        ' Assignments made during Init return here and do not count as user edits.
        If Loading Then Return
        Obj.Num = MyNumericUpDown1.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.Value = MyNumericUpDown2.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub
End Class
End Namespace
