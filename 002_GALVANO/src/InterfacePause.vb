Namespace GALVANO
''' <summary>
''' Step panel for DJ_Pause (暂停). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfacePause
    Friend Obj As Dispensing.DJ_Pause
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Pause, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' Limits first, so each stored value is checked against them.

        Dim Modified As Boolean
        CheckBox1.Checked = Me.Obj.EN <> 0
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If Loading Then Return
        Obj.EN = If(CheckBox1.Checked, 1, 0)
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
