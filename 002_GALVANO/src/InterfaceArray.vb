Namespace GALVANO
''' <summary>
''' Step panel for DJ_Array (阵列). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceArray
    Friend Obj As Dispensing.DJ_Array
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Array, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = CDec(0) : MyNumericUpDown1.Maximum = CDec(99)
        MyNumericUpDown3.Minimum = CDec(1) : MyNumericUpDown3.Maximum = CDec(10000)
        MyNumericUpDown4.Minimum = CDec(1) : MyNumericUpDown4.Maximum = CDec(10000)
        MyNumericUpDown5.Minimum = CDec(1) : MyNumericUpDown5.Maximum = CDec(10000)
        MyNumericUpDown6.Minimum = CDec(0) : MyNumericUpDown6.Maximum = CDec(10000)
        MyNumericUpDown7.Minimum = CDec(0) : MyNumericUpDown7.Maximum = CDec(10000)
        MyNumericUpDown8.Minimum = CDec(0) : MyNumericUpDown8.Maximum = CDec(10000)
        MyNumericUpDown9.Minimum = CDec(-10000) : MyNumericUpDown9.Maximum = CDec(10000)
        MyNumericUpDown10.Minimum = CDec(-10000) : MyNumericUpDown10.Maximum = CDec(10000)
        MyNumericUpDown11.Minimum = CDec(-10000) : MyNumericUpDown11.Maximum = CDec(10000)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, Modified)
        MyComboBox2.SelectedIndex = ComboChecked(MyComboBox2, Me.Obj.Mode, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.X_Count, Modified)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.Y_Count, Modified)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.Z_Count, Modified)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Me.Obj.X_Preset, Modified)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Me.Obj.Y_Preset, Modified)
        MyNumericUpDown8.Value = NumChecked(MyNumericUpDown8, Me.Obj.Z_Preset, Modified)
        MyNumericUpDown9.Value = NumChecked(MyNumericUpDown9, Me.Obj.X_Offset, Modified)
        MyNumericUpDown10.Value = NumChecked(MyNumericUpDown10, Me.Obj.Y_Offset, Modified)
        MyNumericUpDown11.Value = NumChecked(MyNumericUpDown11, Me.Obj.Z_Offset, Modified)
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.Num = MyNumericUpDown1.Value
        Changed()
    End Sub

    Private Sub MyComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox2.SelectedIndexChanged
        If Loading OrElse MyComboBox2.SelectedIndex < 0 Then Return
        Obj.Mode = MyComboBox2.SelectedIndex
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.X_Count = MyNumericUpDown3.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading Then Return
        Obj.Y_Count = MyNumericUpDown4.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Loading Then Return
        Obj.Z_Count = MyNumericUpDown5.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Loading Then Return
        Obj.X_Preset = MyNumericUpDown6.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Loading Then Return
        Obj.Y_Preset = MyNumericUpDown7.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown8_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown8.ValueChanged
        If Loading Then Return
        Obj.Z_Preset = MyNumericUpDown8.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown9_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown9.ValueChanged
        If Loading Then Return
        Obj.X_Offset = MyNumericUpDown9.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown10_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown10.ValueChanged
        If Loading Then Return
        Obj.Y_Offset = MyNumericUpDown10.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown11.ValueChanged
        If Loading Then Return
        Obj.Z_Offset = MyNumericUpDown11.Value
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
