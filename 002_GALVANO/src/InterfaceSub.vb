' Hidden, top-docked panel editing a DJ_Sub's Num through a numeric box. Init must run before any
' edit, since the ValueChanged handler uses the Obj and DisControl that Init stores.
Namespace GALVANO
Public Class InterfaceSub
    Friend Obj As Dispensing.DJ_Sub
    Friend Loading As Boolean = True
    Dim DisControl As DisControl
    Sub New()
        Visible = False
        Dock = DockStyle.Top

        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Sub, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Held True while the box is filled, so the ValueChanged handler neither writes back nor
        ' updates.
        Loading = True
        Dim check As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, check)
        If check Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub
    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading = False Then
            Obj.Num = Convert.ToInt32(MyNumericUpDown1.Value)
            DisControl.UpdateCommand(Obj, True)
        End If
    End Sub
End Class

End Namespace
