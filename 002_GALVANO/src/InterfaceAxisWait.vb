' Edits a DJ_AxisWait command through two numeric fields on a hidden, top-docked panel: one for
' Num and one for State. Init must run first. It binds the command and DisControl, checks both
' stored values against their field limits, and saves once with UpdateCommand(…, False) if a check
' reported a change. Each field's handler then writes its own property and calls UpdateCommand(…,
' True).
Imports Dispensing
Namespace GALVANO
Public Class InterfaceAxisWait
    Friend Obj As DJ_AxisWait
    Friend Loading As Boolean = True
    Private DisControl As DisControl
    Public Sub New()
        Me.Visible = False
        Me.Dock = DockStyle.Top

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub
    Friend Sub Init(Obj As DJ_AxisWait, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True
        ' The axis range here comes from Wmx_ControlerBase.Card.Axis rather than from DisControl,
        ' zero-based, so 8 axes allow 0 to 7.
        MyNumericUpDown1.Maximum = Wmx_ControlerBase.Card.Axis.Count - 1
        Dim Changed As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, Changed)

        ' The same Changed variable is passed to both checks, so one UpdateCommand covers both
        ' fields.
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.State, Changed)
        If Changed Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.Num = MyNumericUpDown1.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        ' Guards against the change Init makes when it sets Value.
        If Loading Then Return
        Obj.State = MyNumericUpDown2.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub
End Class
End Namespace
