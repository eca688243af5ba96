' Panel that shows a DJ_ArrayEnd's Num in a numeric box and sends user edits back through
' DisControl.UpdateCommand.
Namespace GALVANO
Public Class InterfaceArrayEnd
    Friend Obj As Dispensing.DJ_ArrayEnd
    Friend Loading As Boolean = True
    Private DisControl As DisControl
    Public Sub New()
        Me.Visible = False
        Me.Dock = DockStyle.Top
        InitializeComponent()
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_ArrayEnd, DisControl As DisControl)

        Me.DisControl = DisControl

        Me.Obj = Obj

        ' Loading stays True until Init finishes, so setting the box's value here does not trigger
        ' the user-edit handler.
        Loading = True

        Dim NeedChange As Boolean = False
        Me.MyNumericUpDown1.Value = NumChecked(Me.MyNumericUpDown1, Me.Obj.Num, NeedChange)
        ' When NumChecked flags a change, the command is updated with False, unlike user edits,
        ' which pass True.
        If NeedChange Then
            DisControl.UpdateCommand(Me.Obj, False)
        End If

        Loading = False


    End Sub


    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Exit Sub
        Obj.Num = CInt(Me.MyNumericUpDown1.Value)
        Me.DisControl.UpdateCommand(Obj, True)
    End Sub

End Class
End Namespace
