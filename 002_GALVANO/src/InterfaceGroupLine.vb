Namespace GALVANO
''' <summary>
''' Step panel for DJ_GroupLine (组合直线). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceGroupLine
    Friend Obj As Dispensing.DJ_GroupLine
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_GroupLine, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' The teach buttons, like InterfaceDot's, show only when the program allows single import.
        MyButton1.Visible = DisControl.Dis.ImportEn
        MyButton2.Visible = DisControl.Dis.ImportEn
        ' Axes the table mode does not have are hidden.
        Label3.Visible = AxisShown(DisControl.Dis, "Z") : MyNumericUpDown3.Visible = Label3.Visible : Label103.Visible = Label3.Visible
        Label6.Visible = AxisShown(DisControl.Dis, "Z") : MyNumericUpDown6.Visible = Label6.Visible : Label106.Visible = Label6.Visible
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = CDec(DisControl.Dis.X_Min) : MyNumericUpDown1.Maximum = CDec(DisControl.Dis.X_Max)
        MyNumericUpDown2.Minimum = CDec(DisControl.Dis.Y_Min) : MyNumericUpDown2.Maximum = CDec(DisControl.Dis.Y_Max)
        MyNumericUpDown3.Minimum = CDec(DisControl.Dis.Z_Min) : MyNumericUpDown3.Maximum = CDec(DisControl.Dis.Z_Max)
        MyNumericUpDown4.Minimum = CDec(DisControl.Dis.X_Min) : MyNumericUpDown4.Maximum = CDec(DisControl.Dis.X_Max)
        MyNumericUpDown5.Minimum = CDec(DisControl.Dis.Y_Min) : MyNumericUpDown5.Maximum = CDec(DisControl.Dis.Y_Max)
        MyNumericUpDown6.Minimum = CDec(DisControl.Dis.Z_Min) : MyNumericUpDown6.Maximum = CDec(DisControl.Dis.Z_Max)
        MyNumericUpDown7.Minimum = CDec(0.01) : MyNumericUpDown7.Maximum = CDec(100)
        MyNumericUpDown8.Minimum = 0 : MyNumericUpDown8.Maximum = Math.Max(0, DisControl.Dis.Valve.Count - 1)
        MyNumericUpDown9.Minimum = CDec(0) : MyNumericUpDown9.Maximum = CDec(600000)
        MyNumericUpDown10.Minimum = CDec(-100) : MyNumericUpDown10.Maximum = CDec(100)
        MyNumericUpDown11.Minimum = CDec(-100) : MyNumericUpDown11.Maximum = CDec(100)
        MyNumericUpDown12.Minimum = CDec(-100) : MyNumericUpDown12.Maximum = CDec(100)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.START_X, Modified)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.START_Y, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.START_Z, Modified)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.END_X, Modified)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.END_Y, Modified)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Me.Obj.END_Z, Modified)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Me.Obj.Speed, Modified)
        MyNumericUpDown8.Value = NumChecked(MyNumericUpDown8, Me.Obj.ActuateNum, Modified)
        MyNumericUpDown9.Value = NumChecked(MyNumericUpDown9, Me.Obj.Value, Modified)
        MyNumericUpDown10.Value = NumChecked(MyNumericUpDown10, Me.Obj.Extend_F, Modified)
        MyNumericUpDown11.Value = NumChecked(MyNumericUpDown11, Me.Obj.Extend_R, Modified)
        MyNumericUpDown12.Value = NumChecked(MyNumericUpDown12, Me.Obj.Shift, Modified)
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.START_X = MyNumericUpDown1.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.START_Y = MyNumericUpDown2.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.START_Z = MyNumericUpDown3.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading Then Return
        Obj.END_X = MyNumericUpDown4.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Loading Then Return
        Obj.END_Y = MyNumericUpDown5.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Loading Then Return
        Obj.END_Z = MyNumericUpDown6.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Loading Then Return
        Obj.Speed = MyNumericUpDown7.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown8_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown8.ValueChanged
        If Loading Then Return
        Obj.ActuateNum = MyNumericUpDown8.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown9_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown9.ValueChanged
        If Loading Then Return
        Obj.Value = MyNumericUpDown9.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown10_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown10.ValueChanged
        If Loading Then Return
        Obj.Extend_F = MyNumericUpDown10.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown11.ValueChanged
        If Loading Then Return
        Obj.Extend_R = MyNumericUpDown11.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown12_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown12.ValueChanged
        If Loading Then Return
        Obj.Shift = MyNumericUpDown12.Value
        Changed()
    End Sub

    Private Sub MyButton1_Click(sender As Object, e As EventArgs) Handles MyButton1.Click
        TeachPosition(DisControl.Dis, MyNumericUpDown1, MyNumericUpDown2, MyNumericUpDown3)
    End Sub

    Private Sub MyButton2_Click(sender As Object, e As EventArgs) Handles MyButton2.Click
        TeachPosition(DisControl.Dis, MyNumericUpDown4, MyNumericUpDown5, MyNumericUpDown6)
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
