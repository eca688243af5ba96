Namespace GALVANO
''' <summary>
''' Step panel for DJ_Calculate (定位计算). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceCalculate
    Friend Obj As Dispensing.DJ_Calculate
    Friend Loading As Boolean = True
    Private DisControl As DisControl

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Top
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Calculate, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' Limits first, so each stored value is checked against them.
        MyComboBox1.Items.Clear() : MyComboBox1.Items.AddRange([Enum].GetNames(GetType(Dispensing.CalculateMode)))
        MyNumericUpDown2.Minimum = CDec(-1) : MyNumericUpDown2.Maximum = CDec(9999)
        MyNumericUpDown3.Minimum = CDec(0) : MyNumericUpDown3.Maximum = CDec(999)
        MyNumericUpDown4.Minimum = CDec(0) : MyNumericUpDown4.Maximum = CDec(999)
        MyNumericUpDown5.Minimum = CDec(0) : MyNumericUpDown5.Maximum = CDec(999)
        Dim Modified As Boolean
        MyComboBox1.SelectedIndex = ComboChecked(MyComboBox1, Me.Obj.Mode, Modified)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.NG_Goto, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.SavePos0, Modified)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.SavePos1, Modified)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.SavePos2, Modified)
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox1.SelectedIndexChanged
        If Loading OrElse MyComboBox1.SelectedIndex < 0 Then Return
        Obj.Mode = MyComboBox1.SelectedIndex
        Changed()
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.NG_Goto = MyNumericUpDown2.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.SavePos0 = MyNumericUpDown3.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading Then Return
        Obj.SavePos1 = MyNumericUpDown4.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Loading Then Return
        Obj.SavePos2 = MyNumericUpDown5.Value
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
