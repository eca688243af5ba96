Imports System.Collections
Imports System.Reflection
Imports GALVANO
Imports GALVANO.BaseStructure
Imports Xunit

''' <summary>Step texts (DJ_GetStr / DJ_SetStr) and their storage through Dis_db.</summary>
<Collection("Data")>
Public Class DispensingTextTests

    ''' <summary>One step of every type whose text is plain (the hidden-string steps are apart), with values off their defaults.</summary>
    Public Shared Function Steps() As IEnumerable(Of Object())
        ' Values differ from the defaults, so a field left out of the text would read back as a
        ' default and show up as a mismatch.
        Dim L As New List(Of Object)
        Dim Init As New Dispensing.DJ_Init With {.Vel = 120, .CornerRadial = 0.25, .DotInterval = 0.05}
        L.Add(Init)
        L.Add(New Dispensing.DJ_SetMoveSelect With {.MoveSelect = 2})
        L.Add(New Dispensing.DJ_Move With {.X = 1.5, .Y = -2.25, .Z = 3, .Speed = 40, .EndVel = 10, .EndDelay = 7})
        L.Add(New Dispensing.DJ_Start With {.X = 10, .Y = 11.125, .Z = 4, .Speed = 250, .Delay = 30})
        L.Add(New Dispensing.DJ_End With {.WaitPos = 12.5, .Slow = 5, .Slow_L = 1.5, .Up_Delay = 20})
        L.Add(New Dispensing.DJ_Line With {.X = 20, .Y = -10.5, .Z = 4, .Speed = 60, .EndVel = 20, .EndDelay = 3})
        Dim Lines As New Dispensing.DJ_Lines
        Lines.Init() : Lines.Speed = 70 : Lines.EndVel = 5
        ' One ABCPosition is added with each point, keeping the two lists the same length.
        Lines.Position.Add(New XYZPosition With {.X = 1, .Y = 2, .Z = 3}) : Lines.Attitude.Add(New ABCPosition)
        Lines.Position.Add(New XYZPosition With {.X = 4, .Y = -5, .Z = 6}) : Lines.Attitude.Add(New ABCPosition)
        L.Add(Lines)
        L.Add(New Dispensing.DJ_GroupLine With {.START_X = 1, .START_Y = 2, .START_Z = 3, .END_X = 7, .END_Y = 8, .END_Z = 9, .Speed = 55, .ActuateNum = 1, .Value = 2.5, .Extend_F = 1.5, .Extend_R = 0.5, .Shift = 0.25})
        L.Add(New Dispensing.DJ_Dot With {.X = 30, .Y = 31, .Z = 2, .Speed = 150, .ActuateNum = 1, .Value = 2, .WaitPos = 8, .Slow = 4, .Slow_L = 1, .ON_Delay = 5, .Time = 60, .Up_Delay = 9})
        L.Add(New Dispensing.DJ_Delay With {.Delay = 250})
        L.Add(New Dispensing.DJ_Actuate With {.Num = 1, .Value = 1, .Mode = 0, .Distance = 0.5, .Count = 3, .OnDistance = 2, .OffDistance = 1})
        L.Add(New Dispensing.DJ_Out With {.Num = 2, .State = 1, .Mode = 1, .Distance = 1.5, .Count = 2, .OnDistance = 3, .OffDistance = 4})
        L.Add(New Dispensing.DJ_In With {.Num = 3, .State = 0})
        L.Add(New Dispensing.DJ_AxisWait With {.Num = 1, .State = 1})
        L.Add(New Dispensing.DJ_Arc_Pass With {.Pass_X = 25, .Pass_Y = 15, .Pass_Z = 4, .X = 20, .Y = 20, .Z = 4, .Speed = 45, .EndVel = 15})
        L.Add(New Dispensing.DJ_Arc_Cen With {.Cen_X = 15, .Cen_Y = 20, .X = 10, .Y = 20, .Z = 4, .Type = Dispensing.ArcType.Evolvent, .ArcDir = 1, .Circle = 2, .Speed = 35, .EndVel = 25})
        Dim Curve As New Dispensing.DJ_Curve
        Curve.Init() : Curve.Type = 5 : Curve.Speed = 65 : Curve.EndVel = 30
        Curve.Position.Add(New XYZPosition With {.X = 1, .Y = 1, .Z = 0}) : Curve.Attitude.Add(New ABCPosition)
        Curve.Position.Add(New XYZPosition With {.X = 2, .Y = 3, .Z = 0.5}) : Curve.Attitude.Add(New ABCPosition)
        Curve.Position.Add(New XYZPosition With {.X = 4, .Y = 2, .Z = 1}) : Curve.Attitude.Add(New ABCPosition)
        L.Add(Curve)
        L.Add(New Dispensing.DJ_AxisRun With {.Num = 1, .Speed = 20, .Distance = -12.5, .Mode = 1, .WaitStop = False})
        L.Add(New Dispensing.DJ_AxisStop With {.Num = 2})
        L.Add(New Dispensing.DJ_Vision With {.X = 50, .Y = 51, .Z = 6, .Speed = 80, .Delay = 40, .T_Num = 2, .SavePos = 3, .NG_Goto = 9})
        L.Add(New Dispensing.DJ_Calculate With {.Mode = Dispensing.CalculateMode.双点定位, .NG_Goto = 4, .SavePos0 = 1, .SavePos1 = 2, .SavePos2 = 3})
        L.Add(New Dispensing.DJ_AOI With {.X = 5, .Y = 6, .Z = 7, .Speed = 90, .Delay = 15, .Num = 1, .NG_Goto = 3, .Data0 = 11, .Data1 = 12})
        L.Add(New Dispensing.DJ_Goto With {.[Goto] = 5})
        L.Add(New Dispensing.DJ_Pause With {.EN = 1})
        L.Add(New Dispensing.DJ_Counter With {.Num = 3, .Value = 2})
        L.Add(New Dispensing.DJ_Judge With {.Num = 1, .LT = 2, .QE = 3, .GT = 4, .Value = 5})
        L.Add(New Dispensing.DJ_Sub With {.Num = 4})
        L.Add(New Dispensing.DJ_SubEnd)
        L.Add(New Dispensing.DJ_CallSub With {.Num = 4, .Enable = 1, .X_Offset = 1.5, .Y_Offset = -2, .Z_Offset = 0.5, .X_AddOffset = 0.25, .Y_AddOffset = 0.5, .Z_AddOffset = 0})
        L.Add(New Dispensing.DJ_ProEnd)
        ' Each case is the type name and the step. xUnit shows the name in each case's label.
        Return L.Select(Function(o) New Object() {o.GetType().Name, o})
    End Function

    <Theory>
    <MemberData(NameOf(Steps))>
    Public Sub Step_text_reads_back_unchanged(Name As String, Obj As Object)
        Dim Dis = DispensingRig.Dis
        ' Text to step to text must reproduce the same string, and every public instance field
        ' must be equal, so both directions are checked.
        Dim Text = Dispensing.DJ_GetStr(Obj, Dis)
        Dim Back = Dispensing.DJ_SetStr(Text, Dis)
        Assert.NotNull(Back)
        Assert.IsType(Obj.GetType(), Back)
        Assert.Equal(Text, Dispensing.DJ_GetStr(Back, Dis))
        For Each F In Obj.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
            Dim A = F.GetValue(Obj), B = F.GetValue(Back)
            ' List fields, such as the points of DJ_Lines and DJ_Curve, are compared item by item
            ' as sequences rather than as list objects.
            If TypeOf A Is IList Then
                Assert.Equal(CType(A, IList).Cast(Of Object), CType(B, IList).Cast(Of Object))
            Else
                Assert.Equal(A, B)
            End If
        Next
    End Sub

    <Fact>
    Public Sub Unknown_or_foreign_text_gives_nothing()
        Dim Dis = DispensingRig.Dis
        ' An unknown key and empty text both give Nothing instead of throwing.
        Assert.Null(Dispensing.DJ_SetStr("DJ_Nonsense" & vbTab & "X=1", Dis))
        Assert.Null(Dispensing.DJ_SetStr("", Dis))
        ' The key picks the type; a DJ_In key with the fields of an output still reads as an input.
        Assert.IsType(Of Dispensing.DJ_In)(Dispensing.DJ_SetStr("DJ_In" & vbTab & "Num=2" & vbTab & "Mode=1", Dis))
    End Sub

    <Fact>
    Public Sub Rotary_A_reads_back_in_every_mode_that_writes_it()
        Dim Dis = DispensingRig.Dis
        ' The mode of the shared head is saved and restored, so later tests keep the mode they
        ' expect.
        Dim Mode = Dis.Mode
        Try
            Dis.Mode = Dispensing.TableMode.XYZCA
            ' In XYZCA mode the text carries A, and each of these four types must read 30 back.
            For Each Obj As Object In {New Dispensing.DJ_Move With {.A = 30}, New Dispensing.DJ_Start With {.A = 30}, New Dispensing.DJ_Line With {.A = 30}, New Dispensing.DJ_AOI With {.A = 30}}
                Dim Back = Dispensing.DJ_SetStr(Dispensing.DJ_GetStr(Obj, Dis), Dis)
                Assert.Equal(30.0, CDbl(Back.GetType().GetField("A").GetValue(Back)))
            Next
        Finally
            Dis.Mode = Mode
        End Try
    End Sub

    <Fact>
    Public Sub Missing_fields_take_the_defaults()
        Dim Dis = DispensingRig.Dis
        ' Only X is given, so Speed and Time must take their defaults of 300 and 100.
        Dim Dot = CType(Dispensing.DJ_SetStr("DJ_Dot" & vbTab & "X=3", Dis), Dispensing.DJ_Dot)
        Assert.Equal(3.0, Dot.X)
        Assert.Equal(300.0, Dot.Speed)
        Assert.Equal(100, Dot.Time)
        ' A key with no tab and no fields still parses, and Vel defaults to 100.
        Dim Init = CType(Dispensing.DJ_SetStr("DJ_Init", Dis), Dispensing.DJ_Init)
        Assert.Equal(100.0, Init.Vel)
    End Sub

    <Fact>
    Public Sub Program_is_stored_and_loaded_by_product()
        Dim Dis = DispensingRig.Dis
        Dim Texts = Steps().Select(Function(o) Dispensing.DJ_GetStr(o(1), Dis)).ToList
        DispensingRig.Store("9001", Dis.iDMC, 0, Texts)
        ' Product 9001 holds every step text, while 9002 holds only the Init line.
        DispensingRig.Store("9002", Dis.iDMC, 0, {Texts(0)}.ToList)
        Dim Current = PLC.CurrentID
        Try
            DispensingRig.SetCurrentID(9001)
            Dis.ReadXml(True)
            ' CopyTo copies from the current product, so switching to 9002 first means 9003 gets
            ' its single line, as the last assertion checks.
            DispensingRig.SetCurrentID(9002)
            ' CopyTo copies the current product's lines to a new key.
            Dispensing.CopyTo("9003")
        Finally
            DispensingRig.SetCurrentID(Current)
        End Try
        Assert.Equal(Texts, Dis.DataRow.Select(Function(r) r.Command).ToList)
        For Each Row In Dis.DataRow
            ' Every loaded line must also survive a parse and a rewrite without change.
            Assert.Equal(Row.Command, Dispensing.DJ_GetStr(Dispensing.DJ_SetStr(Row.Command, Dis), Dis))
        Next
        Assert.Equal({Texts(0)}, Dis_db.Find("9003").Select(Function(r) r.Command))
    End Sub
End Class
