Imports GALVANO
Imports WMX3ApiCLR.Simulation
Imports Xunit

<Collection("Motion")>
Public Class MotionAxisTests
    ''' <summary>
    ''' MotionRig.Start opens the simulated card only on its first call in the process, but it sets
    ''' the PLC to run on every call, so each test here begins with PLCRun on.
    ''' </summary>
    Sub New()
        MotionRig.Start()
    End Sub

    <Fact>
    Public Sub PMove_TakesTimeAtTheCommandedSpeed_AndEndsAtTheTarget()
        ' Ready stops axis 4, clears its alarm and soft limits, moves its switches far away, turns
        ' the servo on, marks it homed and sets it at 0, so the absolute target 20 below is also
        ' the distance.
        Dim A = MotionRig.Ready(4)
        Dim Sw = Stopwatch.StartNew()
        ' At 100 mm/s with an acceleration of 100000, the ramp takes 100 / 100000 = 0.001 s, so
        ' the 0.2 s of the comment below is almost all cruise.
        Assert.True(Wmx_Controler.PMove(A, 100, 20, 100000))
        ' No scan runs between the command and this check, so the command itself must mark the
        ' axis busy.
        Assert.True(A.Busy)
        ' ScanUntil scans every 5 ms for up to 10 s; False here would mean the move never
        ' finished.
        Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
        ' 20 mm at 100 mm/s: about 0.2 s.
        Assert.InRange(Sw.Elapsed.TotalSeconds, 0.15, 2)
        Assert.Equal(20, A.Position, 6)
        Assert.True(A.INP)
        ' Incremental: TargetPos is a distance from where the axis stands.
        Assert.True(Wmx_Controler.PMove(A, 100, -5, 100000, Module1.Posi_Mode.增量))
        Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
        Assert.Equal(15, A.Position, 6)
    End Sub

    <Fact>
    Public Sub PMove_IsRefused_WithServoOff_OrPlcStopped()
        ' The axis starts at 3, so finding it still at 3 at the end shows that neither refused
        ' command moved it.
        Dim A = MotionRig.Ready(4, 3)
        A.Servo_On = False
        Assert.False(Wmx_Controler.PMove(A, 100, 20, 1000))
        A.Servo_On = True
        ' The run state is shared by every test in the collection, so the Finally turns it back on
        ' even if the assertion fails.
        ControlsRig.SetRun(False)
        Try
            Assert.False(Wmx_Controler.PMove(A, 100, 20, 1000))
        Finally
            ControlsRig.SetRun(True)
        End Try
        ' One scan refreshes the axis before its position is read.
        MotionRig.Scan()
        Assert.Equal(3, A.Position, 6)
    End Sub

    <Fact>
    Public Sub Line2_Line3_And_Arc_EndAtTheCommandedPoints()
        Dim X = MotionRig.Ready(4), Y = MotionRig.Ready(5), Z = MotionRig.Ready(6)
        ' All three axes start at 0, so this is a move of 30 and 40, 50 long in the plane.
        Assert.True(Wmx_Controler.Line2(X, Y, 30, 40, 500))
        Assert.True(MotionRig.ScanUntil(Function() Not X.Busy AndAlso Not Y.Busy))
        Assert.Equal(30, X.Position, 6) : Assert.Equal(40, Y.Position, 6)
        ' Absolute targets: from (30, 40, 0) to (10, 5, -8).
        Assert.True(Wmx_Controler.Line3(X, Y, Z, 10, 5, -8, 500))
        Assert.True(MotionRig.ScanUntil(Function() Not X.Busy AndAlso Not Y.Busy AndAlso Not Z.Busy))
        Assert.Equal(10, X.Position, 6) : Assert.Equal(5, Y.Position, 6) : Assert.Equal(-8, Z.Position, 6)
        ' Quarter circle around (0, 5) from (10, 5) to (0, 15): every sampled point is 10 from the centre.
        Assert.True(Wmx_Controler.Arc_Move(X, Y, 0, 15, 0, 5, 50, Module1.Arc_Dir.CCW, 0))
        Dim MaxErr As Double
        ' The condition runs once per scan, so MaxErr holds the largest radius error over the
        ' points sampled about every 5 ms; points between scans are not seen.
        Assert.True(MotionRig.ScanUntil(Function()
                                            MaxErr = Math.Max(MaxErr, Math.Abs(Math.Sqrt(X.Position ^ 2 + (Y.Position - 5) ^ 2) - 10))
                                            Return Not X.Busy AndAlso Not Y.Busy
                                        End Function))
        Assert.Equal(0, X.Position, 6) : Assert.Equal(15, Y.Position, 6)
        Assert.InRange(MaxErr, 0, 0.001)
    End Sub

    <Fact>
    Public Sub Line2_WithAnUnhomedAxis_IsRefusedInAbsoluteMode_ButNotRelative()
        Dim X = MotionRig.Ready(4), Y = MotionRig.Ready(5)
        ' Clearing the homed flag in the controller and then scanning lets the application read Y
        ' as unhomed.
        Wmx_ControlerBase.CoreMotion.Home.SetHomeDone(Y.Num, 0)
        MotionRig.Scan()
        ' Absolute targets need both axes homed, so the command is refused and nothing moves.
        Assert.False(Wmx_Controler.Line2(X, Y, 1, 1, 100))
        ' Relative targets from (0, 0) end at (1, 2) even though Y is not homed.
        Assert.True(Wmx_Controler.Line2(X, Y, 1, 2, 100, Module1.Posi_Mode.相对))
        Assert.True(MotionRig.ScanUntil(Function() Not X.Busy AndAlso Not Y.Busy))
        Assert.Equal(1, X.Position, 6) : Assert.Equal(2, Y.Position, 6)
        ' A servo dropped since the last scan: the controller refuses the start, Line2 says so and no axis is left busy.
        Wmx_ControlerBase.CoreMotion.AxisControl.SetServoOn(Y.Num, 0)
        Assert.False(Wmx_Controler.Line2(X, Y, 1, 2, 100, Module1.Posi_Mode.相对))
        Assert.False(X.Busy)
    End Sub

    <Fact>
    Public Sub Homing_OnTheNegativeLimit_SetsHomeOK_AndTheHomePosition()
        Dim A = MotionRig.Ready(7, 4)
        ' Puts the negative limit switch at -10 and the positive one at 1000.
        Simulator.SetSwitchPositions(A.Num, -10, 0, 1000)
        ' Clearing the homed flag first means Home_OK below can only come from this homing run.
        Wmx_ControlerBase.CoreMotion.Home.SetHomeDone(A.Num, 0)
        A.HomeMode = Wmx_Axis.Home_Mode.Rev_LS
        ' Home_Pos 2.5 is the position the axis reads once homed, which is what the end of the
        ' test checks.
        A.Home_Vel = 200 : A.Home_Acc = 100000 : A.Home_Pos = 2.5 : A.HomeShiftDistance = 1
        ' The request does nothing by itself: MotionRig.Scan calls Wmx_Controler.Homeing for each
        ' axis whose Control is set.
        A.Homeing = True
        ' Waiting for Busy first keeps the wait on Homeing below from passing before the homing
        ' run has started.
        Assert.True(MotionRig.ScanUntil(Function() A.Busy))
        Assert.True(MotionRig.ScanUntil(Function() Not A.Homeing))
        Assert.True(A.Home_OK)
        Assert.Equal(2.5, A.Position, 6)
        ' Home_Mode.Abs marks the axis homed where it stands.
        Wmx_ControlerBase.CoreMotion.Home.SetHomeDone(A.Num, 0)
        A.HomeMode = Wmx_Axis.Home_Mode.Abs
        A.Homeing = True
        Assert.True(MotionRig.ScanUntil(Function() Not A.Homeing AndAlso A.Home_OK))
        ' Abs homing neither moves the axis nor renumbers it, so the position is still 2.5.
        Assert.Equal(2.5, A.Position, 6)
    End Sub

    <Fact>
    Public Sub Homing_IsDropped_WhenTheServoIsOff()
        Dim A = MotionRig.Ready(7)
        A.Servo_On = False
        Wmx_ControlerBase.CoreMotion.Home.SetHomeDone(A.Num, 0)
        ' A single scan is enough for the request to be dropped without setting Home_OK.
        A.Homeing = True
        MotionRig.Scan()
        Assert.False(A.Homeing)
        Assert.False(A.Home_OK)
    End Sub

    <Fact>
    Public Sub SoftLimits_StopTheMove_AtTheLimit_AndAreReported()
        Dim A = MotionRig.Ready(4)
        ' The target 50 lies beyond the upper soft limit of 20.
        A.RLimit_D = -5 : A.RLimit_U = 20
        Try
            Assert.True(Wmx_Controler.PMove(A, 200, 50, 100000))
            Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
            Assert.Equal(20, A.Position, 6)
            ' R_EL(0) is the flag raised at the upper limit; R_EL(1) stays off.
            Assert.True(A.R_EL(0))
            Assert.False(A.R_EL(1))
        Finally
            ' 0 for both limits is what Ready sets, meaning no soft limits, so the next test on
            ' axis 4 is not stopped at 20.
            A.RLimit_D = 0 : A.RLimit_U = 0
        End Try
    End Sub

    <Fact>
    Public Sub Jog_RunsUntilReleased_AndStopsAtTheLimitSwitch()
        Dim A = MotionRig.Ready(6, 0)
        ' The negative limit switch is at -0.5, half a unit below the starting point.
        Simulator.SetSwitchPositions(A.Num, -0.5, 0, 1000)
        A.JogSlow = 10 : A.Acc = 100000
        A.JOG_P = True
        ' The jog keeps running as long as JOG_P is held.
        Assert.True(MotionRig.ScanUntil(Function() A.Position > 0.5))
        A.JOG_P = False
        Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
        Dim P = A.Position
        ' Waiting 50 ms and scanning again shows the axis stays put once the jog has ended.
        Threading.Thread.Sleep(50) : MotionRig.Scan()
        Assert.Equal(P, A.Position, 6)
        ' Negative jog runs onto the limit switch at -0.5 (machine position; here also the position).
        Dim Machine0 = A.Position
        A.JOG_N = True
        ' The axis runs until the switch is reported, then stops by itself while JOG_N is still
        ' held.
        Assert.True(MotionRig.ScanUntil(Function() A.EL_N))
        Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
        A.JOG_N = False
        ' The switch is still reported after the jog is released.
        Assert.True(A.EL_N)
        Assert.False(A.EL_P)
    End Sub

    <Fact>
    Public Sub EStop_StopsMotion_AndRefusesCommands_UntilReleased()
        Dim A = MotionRig.Ready(5)
        Assert.True(Wmx_Controler.PMove(A, 10, 100, 100000))
        MotionRig.ScanUntil(Function() A.Position > 0.1)
        ' The E-stop hits mid-move, well before the target 100.
        Wmx_ControlerBase.CoreMotion.ExecEStop(WMX3ApiCLR.EStopLevel.Final)
        Try
            MotionRig.Scan()
            ' EMG is shared by all axes, not read from A.
            Assert.True(Wmx_Axis.EMG)
            Dim P = A.Position
            ' The axis stopped somewhere past the start but short of the target.
            Assert.InRange(P, 0.1, 50)
            Threading.Thread.Sleep(50) : MotionRig.Scan()
            Assert.Equal(P, A.Position, 6)
            Assert.False(Wmx_Controler.PMove(A, 10, 100, 100000))
        Finally
            ' The E-stop is shared by every test in the process, so it is released even if an
            ' assertion fails.
            Wmx_ControlerBase.CoreMotion.ReleaseEStop()
        End Try
        MotionRig.Scan()
        Assert.False(Wmx_Axis.EMG)
    End Sub

    <Fact>
    Public Sub DriveAlarm_DropsTheServo_UntilCleared()
        Dim A = MotionRig.Ready(5)
        ' Code 7 is the alarm code reported back through AlmCode below.
        Simulator.SetAmpAlarm(A.Num, 7)
        MotionRig.Scan()
        Assert.True(A.ALM) : Assert.Equal(7, A.AlmCode) : Assert.False(A.Servo_On)
        ' Servo-on is refused while the alarm stands.
        A.Servo_On = True
        Assert.False(A.Servo_On)
        ' Clearing the alarms lets the servo come on at once, without a scan in between.
        PLC.Axis_ALM_Clr()
        A.Servo_On = True
        Assert.False(A.ALM) : Assert.True(A.Servo_On)
    End Sub

    <Fact>
    Public Sub DotMove_ReachesThePoint_AndRaisesDotFlag()
        Dim A = MotionRig.Ready(4)
        ' Dot 3 is given a position of 12.5 and a maximum speed of 200.
        A.DotPosition(3) = 12.5 : A.DotMaxVel(3) = 200
        ' DotMove is called again on each scan from inside the condition, until DotFlag(3) is
        ' raised.
        Assert.True(MotionRig.ScanUntil(Function()
                                            Wmx_Controler.DotMove(A, 3)
                                            Return A.DotFlag(3)
                                        End Function))
        Assert.Equal(12.5, A.Position, 6)
    End Sub
End Class
