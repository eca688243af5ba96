' Edits a DJ_AxisStop command through one numeric field on a hidden, top-docked panel. Init runs
' first: it binds the command and DisControl, checks the stored Num against the field's limits,
' and saves the command with UpdateCommand(…, False) if that check changed it. Later user edits
' store Num and call UpdateCommand(…, True).
Imports Dispensing
Namespace GALVANO
Public Class InterfaceAxisStop
    Friend Obj As DJ_AxisStop
    Friend Loading As Boolean = True

    Private DisControl As DisControl

    Public Sub New()
        Me.Visible = False
        Me.Dock = DockStyle.Top

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub

    Friend Sub Init(Obj As DJ_AxisStop, isControl As DisControl)
        DisControl = isControl
        Me.Obj = Obj
        Loading = True

        ' Zero-based axis index: with 4 entries in AxisExt, the field allows 0 to 3.
        MyNumericUpDown1.Maximum = DisControl.Dis.AxisExt.Count - 1
        Dim Changed As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, Changed)
        If Changed Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        ' Loading stays True while Init sets Value, so that programmatic change is not treated as
        ' a user edit.
        If Loading Then Return
        Obj.Num = MyNumericUpDown1.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub
End Class
End Namespace
