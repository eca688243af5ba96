Imports System.Reflection
Imports GALVANO
Imports GALVANO.PLC
Imports GALVANO.Module1
Imports WMX3ApiCLR.Simulation
Imports Xunit

''' <summary>
''' The CCM line: the step texts the editor stores and reads back, and a corner with a radius run on
''' the simulated axes 3-7 (buffer 7, as VersionsPathTests). The head's unit reads its offsets from
''' DT 64000 on, all 0, so a program point (X, Y, Z) stands at machine (X, -Y, Z).
''' </summary>
<Collection("Dispensing")>
Public Class VersionsCcmTests
    ''' <summary>
    ''' Each step is turned into its stored text by DJ_GetStr or ToStr and parsed back by DJ_SetStr
    ''' or ToObj; equality after the round trip shows that every field set here survives.
    ''' </summary>
    <Fact>
    Public Sub Delay_valve_and_start_steps_read_back_what_they_write()
        ' The text conversions here run with no DispensingCCM instance, since D stays Nothing.
        Dim D As DispensingCCM = Nothing
        Dim Delay As New DispensingCCM.DJ_Delay With {.Delay = 1.25}
        Dim Valve As New DispensingCCM.DJ_Valve With {.Valve = True, .ValveDelay = 0.5}
        Assert.Equal(Delay, DispensingCCM.DJ_SetStr(DispensingCCM.DJ_GetStr(Delay, D), D))
        Assert.Equal(Valve, DispensingCCM.DJ_SetStr(DispensingCCM.DJ_GetStr(Valve, D), D))
        ' S mixes fractional, negative and non-default values, including Side, so the round trip
        ' covers signs, decimals and the side enumeration.
        Dim S As New DispensingCCM.DJ_Start With {.X = 1.5, .Y = -2, .Z = 3, .C = 45, .Vel = 20, .EndVel = 5, .MoveDelay = 0.1,
            .ValveDelay = -0.2, .Valve = True, .GapPosNum = 3, .GapVelNum = 2, .Side = DispensingCCM.DisSideType.SideW}
        Dim R As New DispensingCCM.DJ_Start
        Assert.True(R.ToObj(S.ToStr(D), D))
        Assert.Equal(S, R)
        ' ToObj returns False for the text of another step type, here a delay step.
        Assert.False(R.ToObj(DispensingCCM.DJ_GetStr(Delay, D), D))
    End Sub

    ''' <summary>
    ''' The expected Z of 2.5 is the point's Z of 2 plus the 0.5 set as side S's normal entry, with
    ''' every DT offset at 0; the loop asserts the same result for each of the three GetPos modes.
    ''' </summary>
    <Fact>
    Public Sub A_south_normal_point_takes_its_normal_height_alike_in_every_mode()
        MotionRig.Start()
        Dim U As New PlatformUnitCCM(0)
        U.OffsetDisXYZ(3) = New XYZPosition_Plc(Data_Type.DT, DT_Type.DF, 64000, 3)
        ' The left and right 2D offsets reuse the dispensing offset object, so all three modes
        ' read the same zero registers.
        U.Offset2D_XYZ_L(3) = U.OffsetDisXYZ(3) : U.Offset2D_XYZ_R(3) = U.OffsetDisXYZ(3)
        U.NeedleOffsetY(3) = New DoubleClass(Data_Type.DT, DT_Type.DF, 64030, 3)
        U.AngleOffset3D = New DoubleClass(Data_Type.DT, DT_Type.DF, 64040, 3)
        U(PlatformUnitCCM.SideType.SideS, PlatformUnitCCM.SideDirType.Normal) = New BaseStructure.XYZPosition With {.Y = 0.5}
        Dim P As New DispensingCCM.DisPos With {.Side = DispensingCCM.DisSideType.SideS_Normal}
        P.Pos.Z = 2
        For Each Mode In {PlatformUnitCCM.GetPosType._2D, PlatformUnitCCM.GetPosType.Dis, PlatformUnitCCM.GetPosType.NotBc}
            Assert.Equal(2.5, U.GetPos(P, Mode).Pos.Z, 6)
        Next
    End Sub

    <Fact>
    Public Sub Corner_with_a_radius_ends_on_the_arc_before_the_next_point()
        MotionRig.Start()
        ' Axes 3-7 are readied in order; A(0) and A(1) are the X and Y axes checked below, and the
        ' queue uses buffer 7.
        Dim A = Enumerable.Range(3, 5).Select(Function(n) MotionRig.Ready(n)).ToArray()
        Dim D As New DispensingCCM(A(0), A(1), A(2), A(3), A(4), 7)
        Dim U As New PlatformUnitCCM(0)
        U.OffsetDisXYZ(0) = New XYZPosition_Plc(Data_Type.DT, DT_Type.DF, 64000, 3)
        U.CAstand = New YZPosition_Plc(Data_Type.DT, DT_Type.DF, 64020, 3)
        U.NeedleOffsetY(0) = New DoubleClass(Data_Type.DT, DT_Type.DF, 64030, 3)
        U.AngleOffset3D = New DoubleClass(Data_Type.DT, DT_Type.DF, 64040, 3)
        U.AngleOffset = New DoubleClass(Data_Type.DT, DT_Type.DF, 64050, 3)
        U.AngleOffsetDis = New DoubleClass(Data_Type.DT, DT_Type.DF, 64060, 3)
        D.Unit = U
        Dim Init As New DispensingCCM.DJ_Init With {.CameraVel = 1000, .DisVel = 1000}
        ' Init is a non-public field, set by reflection so the steps that run later read the same
        ' Init whose velocities are given here.
        GetType(DispensingCCM).GetField("Init", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(D, Init)
        Dim Side = DispensingCCM.DisSideType.SideE
        Dim Pass As New DispensingCCM.DJ_Pass With {.X = 10, .Vel = 50, .Side = Side}
        Dim Corner As New DispensingCCM.DJ_Corner With {.X = 10, .Y = 10, .Vel = 50, .MaxVel = 100, .Radius = 2, .Side = Side}
        ' The End step is only added to Obj and never run; when the corner runs at index 2, the
        ' End step is the next entry in Obj.
        D.Obj.AddRange(New Object() {Init, Pass, Corner, New DispensingCCM.DJ_End With {.Y = 10, .Vel = 50, .Side = Side}})
        Try
            ' Each Run only queues motion on the buffer; the axes move after Execute.
            Init.Run(0, D)
            Pass.Run(1, D)
            Corner.Run(2, D)
            D.Execute()
            Assert.True(MotionRig.ScanUntil(Function() D.CheckBufferOK()))
            ' Legs (10, 0)-(10, -10)-(0, -10): the arc of radius 2 ends 2 before the corner on the second leg.
            Assert.Equal(8, Simulator.GetPosition(A(0).Num), 2)
            Assert.Equal(-10, Simulator.GetPosition(A(1).Num), 2)
        Finally
            ' Close sits in Finally so buffer 7 is released even when an assert fails, because the
            ' other Dispensing tests reuse it on the same axes.
            D.Close()
        End Try
    End Sub
End Class
