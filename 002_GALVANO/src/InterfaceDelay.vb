Namespace GALVANO
''' <summary>
''' Step panel for DJ_Delay (延时). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceDelay
    Friend Obj As Dispensing.DJ_Delay
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Delay, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = CDec(0) : MyNumericUpDown1.Maximum = CDec(600000)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Delay, Modified)
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.Delay = MyNumericUpDown1.Value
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
