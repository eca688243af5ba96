Imports System.IO
Imports Garretor.DXFParser
Imports Xunit

''' <summary>The DXF reader behind CADForm1's import, on drawings made for the test.</summary>
Public Class EditorDxfTests

    ''' <summary>Writes group code/value pairs as an ASCII DXF with one ENTITIES section.</summary>
    Private Shared Function Drawing(ParamArray Entities As String()()) As String
        Dim L As New List(Of String) From {"0", "SECTION", "2", "ENTITIES"}
        For Each E In Entities : L.AddRange(E) : Next
        L.AddRange({"0", "ENDSEC", "0", "EOF"})
        Dim F = Path.Combine(Path.GetTempPath(), "editor_" & Guid.NewGuid().ToString("N") & ".dxf")
        File.WriteAllLines(F, L)
        Return F
    End Function

    Private Shared Function Line(x0 As Double, y0 As Double, x1 As Double, y1 As Double, Optional Color As Integer = -1) As String()
        Dim L As New List(Of String) From {"0", "LINE", "8", "0"}
        If Color >= 0 Then L.AddRange({"62", CStr(Color)})
        L.AddRange({"10", Num(x0), "20", Num(y0), "11", Num(x1), "21", Num(y1)})
        Return L.ToArray()
    End Function

    Private Shared Function Num(v As Double) As String
        Return v.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Read(File As String, Optional Comb As Double = 0.1) As List(Of DXFWork.DXFEntityArea)
        Dim Areas As New List(Of DXFWork.DXFEntityArea)
        DXFWork.GetDxfEntities(File, Areas, Comb, 0.05, DXFWork.StartingPositin.RightLow)
        Return Areas
    End Function

    <Fact>
    Public Sub Reads_a_closed_outline_as_one_chained_area()
        ' A 10 x 10 outline: bottom and top lines, a right arc bulging out, a left polyline edge with a bulge.
        Dim F = Drawing(Line(0, 0, 10, 0, 1), Line(10, 10, 0, 10),
                        {"0", "ARC", "8", "0", "10", "10", "20", "5", "40", "5", "50", "270", "51", "90"},
                        {"0", "LWPOLYLINE", "8", "0", "90", "2", "70", "0", "10", "0", "20", "10", "42", "1", "10", "0", "20", "0"})
        Dim Areas = Read(F)
        Assert.Single(Areas)
        Dim A = Areas(0)
        Assert.True(A.IsClose)
        Assert.Equal(4, A.Entities.Count)
        ' Each entity starts where the one before it ends, and the last ends at the first.
        For i = 0 To A.Entities.Count - 1
            Dim Prev = A.Entities((i + A.Entities.Count - 1) Mod A.Entities.Count)
            Assert.True(Prev.points.Last().DistanceTo(A.Entities(i).points(0)) < 0.000001)
        Next
        ' The start is the free end nearest the right-low corner (10, 0).
        Assert.Equal(10.0, A.Entities(0).points(0).X, 6)
        Assert.Equal(0.0, A.Entities(0).points(0).Y, 6)
        ' The colour index is kept; an entity without one is ByLayer.
        Dim Red = A.Entities.Single(Function(e) e.type = DXFWork.Type.LINE AndAlso e.points(0).Y = 0)
        Assert.Equal(1S, Red.color.Index)
        Assert.True(A.Entities.Single(Function(e) e.type = DXFWork.Type.ARC).color.IsByLayer)
    End Sub

    <Fact>
    Public Sub Arc_gives_start_mid_and_end_on_its_circle()
        Dim F = Drawing({"0", "ARC", "8", "0", "10", "10", "20", "5", "40", "5", "50", "270", "51", "90"})
        Dim Arc = Read(F)(0).Entities(0)
        Assert.Equal(DXFWork.Type.ARC, Arc.type)
        Assert.Equal(3, Arc.points.Count)
        For Each P In Arc.points
            Assert.Equal(5.0, P.DistanceTo(Arc.center), 6)
        Next
        ' Counter-clockwise from 270 to 90 degrees passes 0 degrees: the mid point is (15, 5).
        Dim Mid = Arc.points(1)
        Assert.Equal(15.0, Mid.X, 6)
        Assert.Equal(5.0, Mid.Y, 6)
    End Sub

    <Fact>
    Public Sub Polyline_bulge_is_sampled_on_the_arc()
        ' A half circle of radius 5 from (0, 0) to (10, 0), counter-clockwise (bulge 1): it runs below the chord.
        Dim F = Drawing({"0", "LWPOLYLINE", "8", "0", "90", "2", "70", "0", "10", "0", "20", "0", "42", "1", "10", "10", "20", "0"})
        Dim P = Read(F)(0).Entities(0)
        Assert.Equal(DXFWork.Type.LWPOLYLINE, P.type)
        Assert.True(P.points.Count > 10)
        Dim Centre As New DXFWork.DXFPoint(5, 0)
        For Each Q In P.points
            Assert.Equal(5.0, Q.DistanceTo(Centre), 6)
            Assert.True(Q.Y <= 0.000001)
        Next
        ' Neighbouring samples stay within the precision of the arc (sagitta <= 0.05).
        For i = 1 To P.points.Count - 1
            Dim Chord = P.points(i).DistanceTo(P.points(i - 1))
            Assert.True(5 - Math.Sqrt(25 - Chord * Chord / 4) <= 0.05 + 0.000001)
        Next
    End Sub

    <Fact>
    Public Sub Circle_is_a_closed_area_of_its_own()
        Dim F = Drawing({"0", "CIRCLE", "8", "0", "62", "5", "10", "50", "20", "50", "40", "3"}, Line(0, 0, 1, 0))
        Dim Areas = Read(F)
        Assert.Equal(2, Areas.Count)
        Dim C = Areas.Single(Function(a) a.Entities(0).type = DXFWork.Type.CIRCLE)
        Assert.True(C.IsClose)
        Assert.Single(C.Entities)
        Assert.Equal(3.0, C.Entities(0).radius)
        Assert.Equal(3.0, C.Entities(0).points(0).DistanceTo(C.Entities(0).center), 6)
        Assert.Equal(5S, C.Entities(0).color.Index)
    End Sub

    <Fact>
    Public Sub Clamped_spline_runs_from_first_to_last_control_point()
        ' Cubic, clamped knots: the curve starts and ends at the end control points and stays within their hull.
        Dim F = Drawing({"0", "SPLINE", "8", "0", "70", "8", "71", "3", "72", "8", "73", "4",
                         "40", "0", "40", "0", "40", "0", "40", "0", "40", "1", "40", "1", "40", "1", "40", "1",
                         "10", "0", "20", "0", "10", "10", "20", "10", "10", "20", "20", "-10", "10", "30", "20", "0"})
        Dim S = Read(F)(0).Entities(0)
        Assert.Equal(DXFWork.Type.SPLINE, S.type)
        Dim Ends = {S.points.First(), S.points.Last()}.OrderBy(Function(p) p.X).ToArray()
        Assert.Equal(0.0, Ends(0).X, 6) : Assert.Equal(0.0, Ends(0).Y, 6)
        Assert.Equal(30.0, Ends(1).X, 6) : Assert.Equal(0.0, Ends(1).Y, 6)
        Assert.True(S.points.Count > 4)
        Assert.All(S.points, Sub(p) Assert.InRange(p.Y, -10.0, 10.0))
        ' Open: it starts at the end nearer the right-low corner.
        Assert.False(Read(F)(0).IsClose)
        Assert.Equal(30.0, S.points(0).X, 6)
    End Sub

    <Fact>
    Public Sub Ends_farther_apart_than_the_join_distance_stay_separate()
        Dim F = Drawing(Line(0, 0, 10, 0), Line(10.5, 0, 20, 0))
        Assert.Equal(2, Read(F, 0.1).Count)
        Dim Joined = Read(F, 1)
        Assert.Single(Joined)
        Assert.False(Joined(0).IsClose)
        Assert.Equal(2, Joined(0).Entities.Count)
    End Sub

    <Fact>
    Public Sub A_broken_file_is_refused()
        Dim F = Path.Combine(Path.GetTempPath(), "editor_bad.dxf")
        File.WriteAllLines(F, {"0", "SECTION", "2", "ENTITIES", "x", "LINE"})
        Assert.Throws(Of FormatException)(Sub() Read(F))
    End Sub
End Class
