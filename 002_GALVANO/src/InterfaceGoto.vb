' Edits the target row of a goto dispensing command. Init binds the command, limits the spinner to
' the dot table's rows and reconciles the stored target. After that, each user change writes the
' target back and updates the command. Loading blocks write-backs while values are set in code.
Namespace GALVANO
Public Class InterfaceGoto
    Friend Obj As Dispensing.DJ_Goto
    Friend Loading As Boolean

    Sub New()
        Me.Loading = True
        Me.Visible = False
        Me.Dock = System.Windows.Forms.DockStyle.Top '停靠在顶部
        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    Private DisControl As DisControl
    Friend Sub Init(ByVal Obj As Dispensing.DJ_Goto, ByVal DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj

        Me.Loading = True
        ' With 5 table rows the maximum is 4.
        Me.MyNumericUpDown1.Maximum = DisControl.DotTableDataGridView.Rows.Count - 1
        Dim Changed As Boolean
        Me.MyNumericUpDown1.Value = GALVANO.Module1.NumChecked(Me.MyNumericUpDown1, Me.Obj.Goto, Changed)
        If Changed Then
            DisControl.UpdateCommand(Me.Obj, False)
        End If

        Me.Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        ' Skips the write-back while Init is still setting the value.
        If Loading Then
            Exit Sub
        End If

        Me.Obj.Goto = Me.MyNumericUpDown1.Value
        Me.DisControl.UpdateCommand(Me.Obj, True)
    End Sub
End Class
End Namespace
