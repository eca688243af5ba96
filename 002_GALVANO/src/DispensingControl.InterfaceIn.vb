' Shows a DJ_In command's Num and State in two numeric spinners and writes user edits back through
' DisControl.UpdateCommand. Init must run first, and the Loading flag keeps ValueChanged events
' from writing back during setup.
Imports System.Windows.Forms

Namespace GALVANO
Public Class InterfaceIn
    Friend Obj As Dispensing.DJ_In
    Friend Loading As Boolean
    Dim DisControl As DisControl
    Sub New()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub
    Friend Sub Init(Obj As Dispensing.DJ_In, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Me.Loading = True
        ' Num indexes XIn, so with 5 entries the spinner allows up to 4.
        Me.MyNumericUpDown1.Maximum = DisControl.Dis.XIn.Count - 1
        Dim Changed As Boolean
        Me.MyNumericUpDown1.Value = Module1.NumChecked(Me.MyNumericUpDown1, Me.Obj.Num, Changed)
        Me.MyNumericUpDown2.Value = Module1.NumChecked(Me.MyNumericUpDown2, Me.Obj.State, Changed)
        ' If NumChecked set Changed for either value, the command is updated with False, unlike
        ' the True passed for user edits.
        If Changed Then
            DisControl.UpdateCommand(Me.Obj, False)
        End If
        Me.Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        ' Skip events raised while Init loads values.
        If Loading Then Return
        Obj.Num = Me.MyNumericUpDown1.Value
        Me.DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.State = Me.MyNumericUpDown2.Value
        Me.DisControl.UpdateCommand(Obj, True)
    End Sub

End Class
End Namespace
