Imports System.Reflection
Imports System.Windows.Forms
Imports GALVANO
Imports GALVANO.BaseStructure
Imports Xunit

''' <summary>
''' The step texts that the step panels' edits produce (through DJ_GetStr), with the panels used on
''' their own: no editor (DisControl) is loaded, so an edit stays in the panel's Obj.
''' </summary>
<Collection("Dispensing")>
Public Class EditorPanelTextTests

    ''' <summary>Readies a panel as Init leaves it, without an editor: the step set, wide limits, editing on.</summary>
    Private Shared Sub Ready(Panel As Control, Obj As Object)
        ' Obj is private, so the step the panel edits is put in by reflection, and the edits below
        ' write into this object.
        Panel.GetType().GetField("Obj", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Panel, Obj)
        ' Widens only the NumericUpDowns inside the panel's first child control. Setting a
        ' NumericUpDown's Value outside Minimum to Maximum throws, so values such as -3.25 or 500
        ' must fall inside the range.
        For Each N In Panel.Controls(0).Controls.OfType(Of NumericUpDown)()
            N.Minimum = -100000 : N.Maximum = 100000
        Next
        ' Loading is cleared last. While it is True the panel does not write its edits, as the
        ' loading test below shows.
        Panel.GetType().GetField("Loading", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Panel, False)
    End Sub

    ''' <summary>
    ''' Renders the panel's current step with the head shared with the batch tests. Each assertion
    ''' parses this text back and reads the step the panel produced.
    ''' </summary>
    Private Shared Function Text(Panel As Control) As String
        Return Dispensing.DJ_GetStr(Panel.GetType().GetField("Obj", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Panel), EditorBatchChangeTests.Dis)
    End Function

    ''' <summary>
    ''' Invokes a private click handler by name with a Nothing sender and empty event args, just as
    ''' the panel's own button would run it.
    ''' </summary>
    Private Shared Sub Click(Panel As Control, Handler As String)
        Panel.GetType().GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Panel, {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Move_panel_edits_reach_the_step_text()
        Using P As New InterfaceMove
            ' The step is round-tripped through its text, so the assertions check what DJ_GetStr
            ' writes and not only the object's fields.
            Ready(P, New Dispensing.DJ_Move With {.Speed = 50})
            P.MyNumericUpDown1.Value = 12.5D
            P.MyNumericUpDown2.Value = -3.25D
            P.MyNumericUpDown7.Value = 80D      ' speed
            P.MyNumericUpDown9.Value = 15D      ' end delay
            Dim M = CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Move)
            Assert.Equal(12.5, M.X) : Assert.Equal(-3.25, M.Y) : Assert.Equal(80.0, M.Speed) : Assert.Equal(15, M.EndDelay)
        End Using
    End Sub

    <Fact>
    Public Sub Edits_while_loading_are_not_written()
        Using P As New InterfaceDelay
            Ready(P, New Dispensing.DJ_Delay With {.Delay = 10})
            ' With Loading set, the new value 500 stays in the box only and Delay remains 10. Once
            ' Loading is cleared, 600 reaches the step.
            P.Loading = True
            P.MyNumericUpDown1.Value = 500D
            Assert.Equal(10, CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Delay).Delay)
            P.Loading = False
            P.MyNumericUpDown1.Value = 600D
            Assert.Equal(600, CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Delay).Delay)
        End Using
    End Sub

    <Fact>
    Public Sub Centre_arc_lists_pick_type_and_direction_by_index()
        Using P As New InterfaceArc_Cen
            Ready(P, New Dispensing.DJ_Arc_Cen With {.Speed = 50})
            ' Both lists are read by index: index 2 of the type list gives ArcType.EvolventClose,
            ' and index 1 of the direction list gives ArcDir 1.
            P.MyComboBox9.SelectedIndex = 2     ' 闭合渐开线
            P.MyComboBox10.SelectedIndex = 1
            P.MyNumericUpDown11.Value = 3D      ' turns
            Dim A = CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Arc_Cen)
            Assert.Equal(Dispensing.ArcType.EvolventClose, A.Type)
            Assert.Equal(1, CInt(A.ArcDir))
            Assert.Equal(3, A.Circle)
        End Using
    End Sub

    <Fact>
    Public Sub Calculate_modes_are_listed_in_enum_order()
        Using P As New InterfaceCalculate
            ' Fills the list with the enum's names in declaration order before Ready, so an item's
            ' index equals the mode's place in CalculateMode. Picking 双点定位 by name then checks
            ' that the panel maps the selected index to that same mode.
            P.MyComboBox1.Items.AddRange([Enum].GetNames(GetType(Dispensing.CalculateMode)))
            Ready(P, New Dispensing.DJ_Calculate)
            P.MyComboBox1.SelectedIndex = P.MyComboBox1.Items.IndexOf("双点定位")
            Assert.Equal(Dispensing.CalculateMode.双点定位, CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Calculate).Mode)
        End Using
    End Sub

    <Fact>
    Public Sub Pause_check_box_gives_1_or_0()
        Using P As New InterfacePause
            Ready(P, New Dispensing.DJ_Pause)
            P.CheckBox1.Checked = True
            Assert.Equal(1, CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Pause).EN)
            P.CheckBox1.Checked = False
            Assert.Equal(0, CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Pause).EN)
        End Using
    End Sub

    <Fact>
    Public Sub Polyline_panel_adds_edits_and_deletes_points()
        Using P As New InterfaceLines
            Dim L As New Dispensing.DJ_Lines
            L.Init()
            L.Position.Add(New XYZPosition With {.X = 1, .Y = 1, .Z = 0}) : L.Attitude.Add(New ABCPosition)
            Ready(P, L)
            ' SelectNum counts points from 1 while grid rows count from 0. After the copy,
            ' SelectNum is 2 and its point is row 1.
            P.SelectNum = 1
            Click(P, "MyButton1_Click")                      ' a copy of point 1 after it, now picked
            Assert.Equal(2, P.SelectNum)
            P.DataGridView1.Rows(1).Cells(0).Value = "7.5"
            ' Setting a cell's Value in code raises no CellEndEdit, so the handler is invoked by
            ' hand with column 0 and row 1. It writes 7.5 as the second point's X, and the copy's
            ' attitude keeps both lists at two entries.
            P.GetType().GetMethod("DataGridView1_CellEndEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(P, {Nothing, New DataGridViewCellEventArgs(0, 1)})
            Dim T = CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Lines)
            Assert.Equal({1.0, 7.5}, T.Position.Select(Function(q) q.X).ToArray())
            Assert.Equal(2, T.Attitude.Count)
            ' Deleting point 1 removes the original point with X 1. The copy, edited to 7.5, is
            ' left as the only point.
            P.SelectNum = 1
            Click(P, "MyButton2_Click")                      ' delete point 1
            T = CType(Dispensing.DJ_SetStr(Text(P), EditorBatchChangeTests.Dis), Dispensing.DJ_Lines)
            Assert.Equal({7.5}, T.Position.Select(Function(q) q.X).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub A_cell_that_is_no_number_changes_nothing()
        Using P As New InterfaceCurve
            Dim C As New Dispensing.DJ_Curve
            C.Init()
            C.Position.Add(New XYZPosition With {.X = 2, .Y = 3, .Z = 0}) : C.Attitude.Add(New ABCPosition)
            Ready(P, C)
            ' The text is captured after the click, so the comparison below sees only the effect
            ' of the bad cell edit.
            Click(P, "MyButton1_Click")
            Dim Before = Text(P)
            P.DataGridView1.Rows(0).Cells(1).Value = "abc"
            ' Column 1 of row 0 holds the point's Y. Because "abc" is not a number, the step text
            ' stays as before and the cell is set back to 3, the Y the point still has.
            P.GetType().GetMethod("DataGridView1_CellEndEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(P, {Nothing, New DataGridViewCellEventArgs(1, 0)})
            Assert.Equal(Before, Text(P))
            Assert.Equal(3.0, CDbl(P.DataGridView1.Rows(0).Cells(1).Value))
        End Using
    End Sub
End Class
