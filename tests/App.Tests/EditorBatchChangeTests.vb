Imports System.Windows.Forms
Imports GALVANO
Imports GALVANO.BaseStructure
Imports Xunit

''' <summary>BatchChangeForm's rules: which rows and which fields a batch change touches.</summary>
<Collection("Dispensing")>
Public Class EditorBatchChangeTests

    ''' <summary>
    ''' A program head to read and write the texts with (a text depends on its table mode). Only its
    ''' fields are needed, so it is made without its constructor, which opens the motion device.
    ''' </summary>
    Friend Shared ReadOnly Dis As Dispensing = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Dispensing)), Dispensing)

    ''' <summary>
    ''' Renders each step object as the text a program row holds, always through the one shared head
    ''' Dis, so rows compare equal or differ just as the stored program would.
    ''' </summary>
    Private Shared Function Texts(ParamArray Steps As Object()) As List(Of String)
        Return Steps.Select(Function(s) Dispensing.DJ_GetStr(s, Dis)).ToList()
    End Function

    ''' <summary>
    ''' Parses a row's text back into its step object with the same head; T must be the step type
    ''' the row was made from, or the CType fails.
    ''' </summary>
    Private Shared Function Back(Of T)(Text As String) As T
        Return CType(Dispensing.DJ_SetStr(Text, Dis), T)
    End Function

    ''' <summary>
    ''' Builds six rows, indexed 0 to 5 as the tests use them: DJ_Init, DJ_Start, DJ_GroupLine,
    ''' DJ_Arc_Cen, DJ_Lines and DJ_Line.
    ''' </summary>
    Private Shared Function Program() As List(Of String)
        Dim Lines As New Dispensing.DJ_Lines
        ' Init runs before the lists are used, and each point gets its own attitude so that
        ' Position and Attitude keep the same count.
        Lines.Init()
        Lines.Position.Add(New XYZPosition With {.X = 1, .Y = 2, .Z = 3}) : Lines.Attitude.Add(New ABCPosition)
        Lines.Position.Add(New XYZPosition With {.X = 4, .Y = 5, .Z = 6}) : Lines.Attitude.Add(New ABCPosition)
        Return Texts(New Dispensing.DJ_Init With {.Vel = 100, .CornerRadial = 0.1, .DotInterval = 0.05},
                     New Dispensing.DJ_Start With {.X = 10, .Y = 20, .Z = 3, .Speed = 50, .Delay = 10},
                     New Dispensing.DJ_GroupLine With {.START_X = 1, .START_Y = 2, .START_Z = 3, .END_X = 7, .END_Y = 8, .END_Z = 9, .Speed = 40},
                     New Dispensing.DJ_Arc_Cen With {.Cen_X = 15, .Cen_Y = 20, .X = 10, .Y = 20, .Z = 4, .Speed = 30},
                     Lines,
                     New Dispensing.DJ_Line With {.X = 30, .Y = 40, .Z = 5, .Speed = 60})
    End Function

    <Fact>
    Public Sub X_change_moves_every_x_of_the_rows_in_range_only()
        Dim P = Program()
        ' Covers rows 1 to 4 inclusive with an offset of 2.5, which is added to every X of a row.
        ' DJ_Start's 10 becomes 12.5, the group line's ends 1 and 7 become 3.5 and 9.5, the arc's
        ' centre X 15 and end X 10 both move, and the polyline's 1 and 4 become 3.5 and 6.5.
        Dim R = BatchChangeForm.Apply(P, BatchChangeForm._Option.X轴位置, 1, 4, 2.5, Dis)
        Assert.Equal(P.Count, R.Count)
        Assert.Equal(P(0), R(0))                                   ' DJ_Init carries no position
        Assert.Equal(12.5, Back(Of Dispensing.DJ_Start)(R(1)).X)
        Assert.Equal(20.0, Back(Of Dispensing.DJ_Start)(R(1)).Y)
        Dim G = Back(Of Dispensing.DJ_GroupLine)(R(2))
        Assert.Equal(3.5, G.START_X) : Assert.Equal(9.5, G.END_X) : Assert.Equal(2.0, G.START_Y)
        Dim C = Back(Of Dispensing.DJ_Arc_Cen)(R(3))
        Assert.Equal(17.5, C.Cen_X) : Assert.Equal(12.5, C.X)
        Dim L = Back(Of Dispensing.DJ_Lines)(R(4))
        Assert.Equal({3.5, 6.5}, L.Position.Select(Function(q) q.X).ToArray())
        Assert.Equal(P(5), R(5))                                   ' after EndDot
    End Sub

    <Fact>
    Public Sub Z_change_leaves_the_arc_centre_in_the_plane()
        ' Applies -1 over a range of 0 to 99 on six rows, so every Z drops by one. The arc's end
        ' goes from 4 to 3, the group line's 3 and 9 become 2 and 8, and the polyline's 3 and 6
        ' become 2 and 5. The arc's centre keeps its X and Y.
        Dim R = BatchChangeForm.Apply(Program(), BatchChangeForm._Option.Z轴位置, 0, 99, -1, Dis)
        Dim C = Back(Of Dispensing.DJ_Arc_Cen)(R(3))
        Assert.Equal(3.0, C.Z) : Assert.Equal(15.0, C.Cen_X) : Assert.Equal(20.0, C.Cen_Y)
        Dim G = Back(Of Dispensing.DJ_GroupLine)(R(2))
        Assert.Equal(2.0, G.START_Z) : Assert.Equal(8.0, G.END_Z)
        Assert.Equal({2.0, 5.0}, Back(Of Dispensing.DJ_Lines)(R(4)).Position.Select(Function(p) p.Z).ToArray())
        Assert.Equal(4.0, Back(Of Dispensing.DJ_Line)(R(5)).Z)      ' EndDot past the end is clamped
    End Sub

    <Fact>
    Public Sub Speed_change_sets_the_speed_of_steps_that_have_one()
        Dim P = Program()
        ' Unlike the position options, 速度 replaces the speed instead of adding to it. Every step
        ' with a speed ends at 75 whatever it held, and row 0 comes back unchanged.
        Dim R = BatchChangeForm.Apply(P, BatchChangeForm._Option.速度, 0, 5, 75, Dis)
        Assert.Equal(P(0), R(0))
        Assert.Equal(75.0, Back(Of Dispensing.DJ_Start)(R(1)).Speed)
        Assert.Equal(75.0, Back(Of Dispensing.DJ_GroupLine)(R(2)).Speed)
        Assert.Equal(75.0, Back(Of Dispensing.DJ_Arc_Cen)(R(3)).Speed)
        Assert.Equal(75.0, Back(Of Dispensing.DJ_Lines)(R(4)).Speed)
        Assert.Equal(75.0, Back(Of Dispensing.DJ_Line)(R(5)).Speed)
        Assert.Equal(10.0, Back(Of Dispensing.DJ_Start)(R(1)).X)    ' positions untouched
    End Sub

    <Fact>
    Public Sub Form_keeps_start_at_or_before_end_and_returns_its_values()
        ' The two range boxes bound each other: setting the end lowers the start's Maximum to it,
        ' and setting the start raises the end's Minimum to it, so the dialog cannot hand back a
        ' start past its end.
        Using F As New BatchChangeForm
            F.MyNumericUpDown1.Maximum = 20 : F.MyNumericUpDown2.Maximum = 20
            F.MyNumericUpDown2.Value = 12
            Assert.Equal(12D, F.MyNumericUpDown1.Maximum)          ' the start cannot pass the end
            F.MyNumericUpDown1.Value = 4
            Assert.Equal(4D, F.MyNumericUpDown2.Minimum)           ' the end cannot come before the start
            F.MyNumericUpDown3.Minimum = -10 : F.MyNumericUpDown3.Value = -2.5D
            ' Button1_Click is private, so it is invoked by reflection as the button would raise
            ' it. It must set DialogResult to OK and expose the start, end and value, with the
            ' decimal -2.5 read back as a Double.
            GetType(BatchChangeForm).GetMethod("Button1_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {F.Button1, EventArgs.Empty})
            Assert.Equal(DialogResult.OK, F.DialogResult)
            Assert.Equal(4, F.SartDot) : Assert.Equal(12, F.EndDot) : Assert.Equal(-2.5, F.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Valve_option_and_empty_ranges_change_nothing()
        Dim P = Program()
        ' Covers three cases that return rows equal to the input: 阀使能 is an option Apply changes
        ' nothing for, a start of 4 after an end of 3 selects no row, and adding 0 leaves every
        ' row's text as it was.
        Assert.Equal(P, BatchChangeForm.Apply(P, BatchChangeForm._Option.阀使能, 0, 5, 1, Dis))
        Assert.Equal(P, BatchChangeForm.Apply(P, BatchChangeForm._Option.X轴位置, 4, 3, 1, Dis))
        Assert.Equal(P, BatchChangeForm.Apply(P, BatchChangeForm._Option.X轴位置, 1, 5, 0, Dis).Select(Function(t) t).ToList())
    End Sub
End Class
