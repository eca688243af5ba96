Namespace GALVANO
''' <summary>
''' Step panel for DJ_Move (移动). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceMove
    Friend Obj As Dispensing.DJ_Move
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Move, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' The teach buttons, like InterfaceDot's, show only when the program allows single import.
        MyButton1.Visible = DisControl.Dis.ImportEn
        ' Axes the table mode does not have are hidden.
        Label3.Visible = AxisShown(DisControl.Dis, "Z") : MyNumericUpDown3.Visible = Label3.Visible : Label103.Visible = Label3.Visible
        Label4.Visible = AxisShown(DisControl.Dis, "A") : MyNumericUpDown4.Visible = Label4.Visible : Label104.Visible = Label4.Visible
        Label5.Visible = AxisShown(DisControl.Dis, "B") : MyNumericUpDown5.Visible = Label5.Visible : Label105.Visible = Label5.Visible
        Label6.Visible = AxisShown(DisControl.Dis, "C") : MyNumericUpDown6.Visible = Label6.Visible : Label106.Visible = Label6.Visible
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = CDec(DisControl.Dis.X_Min) : MyNumericUpDown1.Maximum = CDec(DisControl.Dis.X_Max)
        MyNumericUpDown2.Minimum = CDec(DisControl.Dis.Y_Min) : MyNumericUpDown2.Maximum = CDec(DisControl.Dis.Y_Max)
        MyNumericUpDown3.Minimum = CDec(DisControl.Dis.Z_Min) : MyNumericUpDown3.Maximum = CDec(DisControl.Dis.Z_Max)
        MyNumericUpDown4.Minimum = CDec(-360) : MyNumericUpDown4.Maximum = CDec(360)
        MyNumericUpDown5.Minimum = CDec(-360) : MyNumericUpDown5.Maximum = CDec(360)
        MyNumericUpDown6.Minimum = CDec(-360) : MyNumericUpDown6.Maximum = CDec(360)
        MyNumericUpDown7.Minimum = CDec(0.01) : MyNumericUpDown7.Maximum = CDec(100)
        MyNumericUpDown8.Minimum = CDec(0) : MyNumericUpDown8.Maximum = CDec(100)
        MyNumericUpDown9.Minimum = CDec(0) : MyNumericUpDown9.Maximum = CDec(600000)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.X, Modified)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.Y, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.Z, Modified)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.A, Modified)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.B, Modified)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Me.Obj.C, Modified)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Me.Obj.Speed, Modified)
        MyNumericUpDown8.Value = NumChecked(MyNumericUpDown8, Me.Obj.EndVel, Modified)
        MyNumericUpDown9.Value = NumChecked(MyNumericUpDown9, Me.Obj.EndDelay, Modified)
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.X = MyNumericUpDown1.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.Y = MyNumericUpDown2.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.Z = MyNumericUpDown3.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading Then Return
        Obj.A = MyNumericUpDown4.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Loading Then Return
        Obj.B = MyNumericUpDown5.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Loading Then Return
        Obj.C = MyNumericUpDown6.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Loading Then Return
        Obj.Speed = MyNumericUpDown7.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown8_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown8.ValueChanged
        If Loading Then Return
        Obj.EndVel = MyNumericUpDown8.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown9_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown9.ValueChanged
        If Loading Then Return
        Obj.EndDelay = MyNumericUpDown9.Value
        Changed()
    End Sub

    Private Sub MyButton1_Click(sender As Object, e As EventArgs) Handles MyButton1.Click
        TeachPosition(DisControl.Dis, MyNumericUpDown1, MyNumericUpDown2, MyNumericUpDown3)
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
