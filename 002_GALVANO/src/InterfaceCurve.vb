Namespace GALVANO
''' <summary>
''' Step panel for DJ_Curve (曲线). Init fills the fields from the step; each edit writes its field back
''' into Obj and sends it through DisControl.UpdateCommand.
''' </summary>
Public Class InterfaceCurve
    Friend Obj As Dispensing.DJ_Curve
    Friend Loading As Boolean = True
    Private DisControl As DisControl
    ''' <summary>The picked point, counted from 1 (0 = none). AddPoint makes this point the editable one.</summary>
    Friend SelectNum As Integer

    Public Sub New()
        InitializeComponent()
        Loading = True
        Me.Visible = False
        Me.Dock = DockStyle.Fill
    End Sub

    Friend Sub Init(Obj As Dispensing.DJ_Curve, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Handlers skip the write-back while the fields are filled.
        Loading = True
        ' Limits first, so each stored value is checked against them.
        MyNumericUpDown1.Minimum = CDec(0) : MyNumericUpDown1.Maximum = CDec(9)
        MyNumericUpDown2.Minimum = CDec(0.01) : MyNumericUpDown2.Maximum = CDec(100)
        MyNumericUpDown3.Minimum = CDec(0) : MyNumericUpDown3.Maximum = CDec(100)
        Dim Modified As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Type, Modified)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.Speed, Modified)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.EndVel, Modified)
        FillPoints()
        ' A value that had to be brought into range is written back once, without an undo step.
        If Modified Then DisControl.UpdateCommand(Me.Obj, False)
        Loading = False
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading Then Return
        Obj.Type = MyNumericUpDown1.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading Then Return
        Obj.Speed = MyNumericUpDown2.Value
        Changed()
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading Then Return
        Obj.EndVel = MyNumericUpDown3.Value
        Changed()
    End Sub

    ''' <summary>
    ''' Shows the step's points, one row each, and selects the picked one.
    ''' </summary>
    Private Sub FillPoints()
        If Obj.Position Is Nothing Then Obj.Position = New List(Of XYZPosition)
        If Obj.Attitude Is Nothing Then Obj.Attitude = New List(Of ABCPosition)
        ShowPoints(DataGridView1, Obj.Position, Obj.Attitude, SelectNum)
    End Sub

    ''' <summary>Picking a row makes that point the editable one in the program view.</summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If Loading Then Return
        Dim n As Integer = If(DataGridView1.SelectedRows.Count > 0, DataGridView1.SelectedRows(0).Index + 1, 0)
        If n = SelectNum Then Return
        SelectNum = n
        If DisControl IsNot Nothing Then ShowPoint()
    End Sub

    ''' <summary>A typed cell value replaces that coordinate of the point; text that is no number is put back.</summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If Loading OrElse e.RowIndex < 0 OrElse e.RowIndex >= Obj.Position.Count Then Return
        If Not SetPointCell(Obj.Position, Obj.Attitude, e.RowIndex, e.ColumnIndex, CStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)) Then
            Loading = True : FillPoints() : Loading = False
            Return
        End If
        Changed()
    End Sub

    ''' <summary>Adds a point after the picked one (a copy of it), or at the end.</summary>
    Private Sub MyButton1_Click(sender As Object, e As EventArgs) Handles MyButton1.Click
        InsertPoint(Obj.Position, Obj.Attitude, SelectNum)
        Loading = True : FillPoints() : Loading = False
        Changed()
    End Sub

    ''' <summary>Removes the picked point.</summary>
    Private Sub MyButton2_Click(sender As Object, e As EventArgs) Handles MyButton2.Click
        If Not RemovePoint(Obj.Position, Obj.Attitude, SelectNum) Then Return
        Loading = True : FillPoints() : Loading = False
        Changed()
    End Sub

    ''' <summary>Puts the current axis position into the picked point.</summary>
    Private Sub MyButton3_Click(sender As Object, e As EventArgs) Handles MyButton3.Click
        If DisControl Is Nothing OrElse Not Teach() Then Return
        Loading = True : FillPoints() : Loading = False
        Changed()
    End Sub

    Private Sub ShowPoint()
        DisControl.AddPoint(Obj, DisControl.SelectionPosition)
    End Sub

    Private Function Teach() As Boolean
        Return TeachPoint(DisControl.Dis, Obj.Position, SelectNum)
    End Function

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
