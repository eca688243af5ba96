Namespace GALVANO
''' <summary>
''' Step panel for DJ_Arc_Cen (圆心圆弧). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceArc_Cen
    Friend Obj As Dispensing.DJ_Arc_Cen
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Arc_Cen, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' The teach buttons, like InterfaceDot's, show only when the program allows single import.
        MyButton1.Visible = DisControl.Dis.ImportEn
        MyButton2.Visible = DisControl.Dis.ImportEn
        ' Axes the table mode does not have are hidden.
        Label5.Visible = AxisShown(DisControl.Dis, "Z") : MyNumericUpDown5.Visible = Label5.Visible : Label105.Visible = Label5.Visible
        Label6.Visible = AxisShown(DisControl.Dis, "A") : MyNumericUpDown6.Visible = Label6.Visible : Label106.Visible = Label6.Visible
        Label7.Visible = AxisShown(DisControl.Dis, "B") : MyNumericUpDown7.Visible = Label7.Visible : Label107.Visible = Label7.Visible
        Label8.Visible = AxisShown(DisControl.Dis, "C") : MyNumericUpDown8.Visible = Label8.Visible : Label108.Visible = Label8.Visible
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = CDec(DisControl.Dis.X_Min) : MyNumericUpDown1.Maximum = CDec(DisControl.Dis.X_Max)
        MyNumericUpDown2.Minimum = CDec(DisControl.Dis.Y_Min) : MyNumericUpDown2.Maximum = CDec(DisControl.Dis.Y_Max)
        MyNumericUpDown3.Minimum = CDec(DisControl.Dis.X_Min) : MyNumericUpDown3.Maximum = CDec(DisControl.Dis.X_Max)
        MyNumericUpDown4.Minimum = CDec(DisControl.Dis.Y_Min) : MyNumericUpDown4.Maximum = CDec(DisControl.Dis.Y_Max)
        MyNumericUpDown5.Minimum = CDec(DisControl.Dis.Z_Min) : MyNumericUpDown5.Maximum = CDec(DisControl.Dis.Z_Max)
        MyNumericUpDown6.Minimum = CDec(-360) : MyNumericUpDown6.Maximum = CDec(360)
        MyNumericUpDown7.Minimum = CDec(-360) : MyNumericUpDown7.Maximum = CDec(360)
        MyNumericUpDown8.Minimum = CDec(-360) : MyNumericUpDown8.Maximum = CDec(360)
        MyNumericUpDown11.Minimum = CDec(0) : MyNumericUpDown11.Maximum = CDec(1000)
        MyNumericUpDown12.Minimum = CDec(0.01) : MyNumericUpDown12.Maximum = CDec(100)
        MyNumericUpDown13.Minimum = CDec(0) : MyNumericUpDown13.Maximum = CDec(100)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Cen_X, Modified)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.Cen_Y, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.X, Modified)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.Y, Modified)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.Z, Modified)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Me.Obj.A, Modified)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Me.Obj.B, Modified)
        MyNumericUpDown8.Value = NumChecked(MyNumericUpDown8, Me.Obj.C, Modified)
        MyComboBox9.SelectedIndex = ComboChecked(MyComboBox9, Me.Obj.Type, Modified)
        MyComboBox10.SelectedIndex = ComboChecked(MyComboBox10, Me.Obj.ArcDir, Modified)
        MyNumericUpDown11.Value = NumChecked(MyNumericUpDown11, Me.Obj.Circle, Modified)
        MyNumericUpDown12.Value = NumChecked(MyNumericUpDown12, Me.Obj.Speed, Modified)
        MyNumericUpDown13.Value = NumChecked(MyNumericUpDown13, Me.Obj.EndVel, Modified)
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.Cen_X = MyNumericUpDown1.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.Cen_Y = MyNumericUpDown2.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.X = MyNumericUpDown3.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading Then Return
        Obj.Y = MyNumericUpDown4.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Loading Then Return
        Obj.Z = MyNumericUpDown5.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Loading Then Return
        Obj.A = MyNumericUpDown6.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Loading Then Return
        Obj.B = MyNumericUpDown7.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown8_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown8.ValueChanged
        If Loading Then Return
        Obj.C = MyNumericUpDown8.Value
        Changed()
    End Sub

    Private Sub MyComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox9.SelectedIndexChanged
        If Loading OrElse MyComboBox9.SelectedIndex < 0 Then Return
        Obj.Type = MyComboBox9.SelectedIndex
        Changed()
    End Sub

    Private Sub MyComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox10.SelectedIndexChanged
        If Loading OrElse MyComboBox10.SelectedIndex < 0 Then Return
        Obj.ArcDir = MyComboBox10.SelectedIndex
        Changed()
    End Sub

    Private Sub MyNumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown11.ValueChanged
        If Loading Then Return
        Obj.Circle = MyNumericUpDown11.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown12_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown12.ValueChanged
        If Loading Then Return
        Obj.Speed = MyNumericUpDown12.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown13_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown13.ValueChanged
        If Loading Then Return
        Obj.EndVel = MyNumericUpDown13.Value
        Changed()
    End Sub

    Private Sub MyButton1_Click(sender As Object, e As EventArgs) Handles MyButton1.Click
        TeachPosition(DisControl.Dis, MyNumericUpDown1, MyNumericUpDown2, Nothing)
    End Sub

    Private Sub MyButton2_Click(sender As Object, e As EventArgs) Handles MyButton2.Click
        TeachPosition(DisControl.Dis, MyNumericUpDown3, MyNumericUpDown4, MyNumericUpDown5)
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
