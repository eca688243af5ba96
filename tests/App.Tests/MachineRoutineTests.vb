Imports System.Threading
Imports System.Windows.Forms
Imports GALVANO
Imports WMX3ApiCLR.Simulation
Imports Xunit

''' <summary>
''' The work screen's commands answered by the machine routine that the start hands to PLC.Main, on the
''' head of MachineDomain (XYZ on axes 0-2, valve Y0.00), run in the started program's AppDomain.
''' </summary>
Public Module MachineSteps
    Private ReadOnly Property Head As Dispensing
        Get
            Return PLC.Dis(0)
        End Get
    End Property

    ''' <summary>An operator's mouse event on the work screen.</summary>
    Private Sub Mouse(B As Control, Name As String)
        StartSteps.OnUi(Sub()
                            WorkScreenSteps.LogIn(_User.操作员)
                            WorkScreenSteps.Mouse(B, Name)
                        End Sub)
    End Sub

    ''' <summary>A button pressed and held over a few scans, then released.</summary>
    Private Sub Hold(B As Control)
        Mouse(B, "OnMouseDown")
        Thread.Sleep(150)
        Mouse(B, "OnMouseUp")
    End Sub

    Private Sub SelectMode(B As Control)
        Mouse(B, "OnMouseDown")
        Mouse(B, "OnMouseUp")
    End Sub

    Private Function Position(n As Integer) As Double
        Return Simulator.GetPosition({Head.AxisX, Head.AxisY, Head.AxisZ}(n).Num)
    End Function

    ''' <summary>Servo off (as at a start), homing toward the negative limit switch, homing and jog speeds (as the axis screen sets them), not yet homed.</summary>
    Sub Prepare()
        For Each A In {Head.AxisX, Head.AxisY, Head.AxisZ}
            A.Servo_On = False
            A.HomeMode = Wmx_Axis.Home_Mode.Rev_LS
            A.Home_Vel = 200 : A.Home_Acc = 100000 : A.JogFast = 200
            Wmx_ControlerBase.CoreMotion.Home.SetHomeDone(A.Num, 0)
        Next
    End Sub

    ''' <summary>回零: each axis of the head ends homed with its servo on.</summary>
    Sub Home()
        Prepare()
        DataRig.WaitFor(Function() Not Head.AxisX.Servo_On)
        StartSteps.Put("before", Head.AxisX.Home_OK OrElse Head.AxisX.Servo_On)
        Hold(WorkScreenSteps.Screen.HomeButton)
        StartSteps.Put("homed", DataRig.WaitFor(Function() {Head.AxisX, Head.AxisY, Head.AxisZ}.All(Function(A) A.Home_OK AndAlso A.Servo_On AndAlso Not A.Homeing)))
    End Sub

    Private Sub Homed()
        ' A drive alarm (the reset test) switches the servo off.
        If Not {Head.AxisX, Head.AxisY, Head.AxisZ}.All(Function(A) A.Home_OK AndAlso A.Servo_On) Then Home()
    End Sub

    ''' <summary>The current product's program of the head: a line with the valve open from (10, 10) to X, then a dot at (30, 30).</summary>
    Private Sub Store(X As Double, Speed As Double)
        Dim Steps As New List(Of Object) From {
            New Dispensing.DJ_Init With {.Vel = 100, .CornerRadial = 0, .DotInterval = 0.1},
            New Dispensing.DJ_Start With {.X = 10, .Y = 10, .Z = 5, .Speed = 100, .Delay = 10},
            New Dispensing.DJ_Actuate With {.Num = 0, .Value = 1, .Count = 1},
            New Dispensing.DJ_Line With {.X = X, .Y = 10, .Z = 5, .Speed = Speed},
            New Dispensing.DJ_End With {.WaitPos = 0, .Slow = 10},
            New Dispensing.DJ_Dot With {.X = 30, .Y = 30, .Z = 5, .Speed = 100, .Value = 1, .Time = 30, .Slow = 10}}
        DispensingRig.Store(CStr(PLC.CurrentID), Head.iDMC, 0, Steps.Select(Function(S) Dispensing.DJ_GetStr(S, Head)).ToList)
    End Sub

    ''' <summary>启动 in 自动: the run to its end, the valve seen on, the end code.</summary>
    Sub Run()
        Homed()
        Store(20, 50)
        Dim Done As New ManualResetEventSlim, Code As Dispensing.DJ_ALM
        Dim OnComplete As Dispensing.RunCompleteEventHandler = Sub(D, A)
                                                                   Code = A : Done.Set()
                                                               End Sub
        AddHandler Head.RunComplete, OnComplete
        Dim Valve = CType(Head.Valve(0), Wmx_Y), ValveOn As Boolean
        SelectMode(WorkScreenSteps.Screen.AutoButton)
        Hold(WorkScreenSteps.Screen.StartButton)
        While Not Done.Wait(1)
            ValveOn = ValveOn OrElse Simulator.GetOutput(Valve.Actual_Addr.CH, Valve.Actual_Addr.No)
        End While
        RemoveHandler Head.RunComplete, OnComplete
        StartSteps.Put("run", String.Join(",", Code, ValveOn, Math.Round(Position(0), 2), Math.Round(Position(1), 2)))
        SelectMode(WorkScreenSteps.Screen.ManualButton)
    End Sub

    ''' <summary>A slow run with its valve open; 暂停 stops it, 启动 moves it on, 停止 ends it.</summary>
    Sub PauseResumeStop()
        Homed()
        Store(300, 5)
        SelectMode(WorkScreenSteps.Screen.AutoButton)
        Hold(WorkScreenSteps.Screen.StartButton)
        DataRig.WaitFor(Function() Position(0) > 12)
        ' The valve stays open along the line (the scan's output words leave it to the path).
        Dim Valve = CType(Head.Valve(0), Wmx_Y), Open = True
        For k = 1 To 100
            Open = Open AndAlso Simulator.GetOutput(Valve.Actual_Addr.CH, Valve.Actual_Addr.No)
            Thread.Sleep(1)
        Next
        StartSteps.Put("open", Open)
        ' 回零 while the head runs changes nothing.
        Dim At = Position(0)
        Hold(WorkScreenSteps.Screen.HomeButton)
        StartSteps.Put("homeignored", DataRig.WaitFor(Function() Position(0) > At + 1, 5) AndAlso Head.Busy AndAlso {Head.AxisX, Head.AxisY, Head.AxisZ}.All(Function(A) A.Home_OK AndAlso Not A.Homeing))
        Hold(WorkScreenSteps.Screen.PauseButton)
        Thread.Sleep(300)
        Dim Paused = Position(0)
        Thread.Sleep(300)
        StartSteps.Put("paused", Head.Busy AndAlso Position(0) = Paused)
        Hold(WorkScreenSteps.Screen.StartButton)
        StartSteps.Put("resumed", DataRig.WaitFor(Function() Position(0) > Paused + 1, 5))
        Hold(WorkScreenSteps.Screen.StopButton)
        StartSteps.Put("stopped", DataRig.WaitFor(Function() Not Head.Busy, 5) AndAlso Position(0) < 290)
        SelectMode(WorkScreenSteps.Screen.ManualButton)
    End Sub

    ''' <summary>启动 in 手动.</summary>
    Sub StartInManual()
        Homed()
        Store(20, 50)
        SelectMode(WorkScreenSteps.Screen.ManualButton)
        Hold(WorkScreenSteps.Screen.StartButton)
        Thread.Sleep(300)
        StartSteps.Put("manualrun", Head.Busy)
    End Sub

    ''' <summary>报警复位 with a drive alarm on axis 1 and the alarm flag set.</summary>
    Sub Reset()
        Simulator.SetAmpAlarm(Head.AxisY.Num, 7)
        PLC.ALM_Flag(PLC.ProgramNum) = True
        DataRig.WaitFor(Function() Head.AxisY.ALM)
        Hold(WorkScreenSteps.Screen.ResetButton)
        StartSteps.Put("reset", DataRig.WaitFor(Function() Not Head.AxisY.ALM AndAlso Not PLC.ALM_Flag(PLC.ProgramNum)))
    End Sub

    ''' <summary>The editor's 移动到 held for point 1 of a two-point step, then let go.</summary>
    Sub MoveTo()
        Homed()
        Head.Go_X = New List(Of Double) From {0, 40} : Head.Go_Y = New List(Of Double) From {0, 25} : Head.Go_Z = New List(Of Double) From {0, 3}
        Head.Go_A = New List(Of Double) From {0, 0} : Head.Go_B = New List(Of Double) From {0, 0} : Head.Go_C = New List(Of Double) From {0, 0}
        Head.Go_Num = 1 : Head.Go_Type = MachineSetValue.GoTypeInfor.Lines
        Head.Go = True
        StartSteps.Put("moved", DataRig.WaitFor(Function() Math.Abs(Position(0) - 40) < 0.001 AndAlso Math.Abs(Position(1) - 25) < 0.001 AndAlso Math.Abs(Position(2) - 3) < 0.001))
        Head.Go = False
        Thread.Sleep(100)
        Head.Go_X(1) = 0
        Head.Go = True
        DataRig.WaitFor(Function() Position(0) < 30)
        Head.Go = False
        Thread.Sleep(300)
        Dim Left = Position(0)
        Thread.Sleep(200)
        StartSteps.Put("released", Left > 0.5 AndAlso Left < 30 AndAlso Position(0) = Left)
    End Sub

    ''' <summary>An axis that no head uses and no Axis{n}.cfg describes, sent to 400.</summary>
    Sub Limit()
        Dim A = Wmx_ControlerBase.Card.Axis(5)
        A.Servo_On = True
        DataRig.WaitFor(Function() A.Servo_On)
        Wmx_Controler.PMove(A, 200, 400, A.Acc)
        DataRig.WaitFor(Function() Simulator.GetPosition(A.Num) > 0)
        DataRig.WaitFor(Function() Not A(False))
        StartSteps.Put("limit", A.RLimit_U & "," & Math.Round(Simulator.GetPosition(A.Num), 3))
    End Sub

    ''' <summary>复制到: the program of head 0 goes to the end of head 1's.</summary>
    Sub CopyTo()
        Store(20, 50)
        DispensingRig.Store(CStr(PLC.CurrentID), 1, 0, New List(Of String) From {"A"})
        DJForm.CopyRows(Head, 1, 0)
        StartSteps.Put("copied", String.Join("|", Dis_db.Find(CStr(PLC.CurrentID), 1, 0).Select(Function(R) R.Num & ":" & R.Command.Split(" "c, CChar(vbTab), ";"c)(0))))
        StartSteps.Put("source", Dis_db.Find(CStr(PLC.CurrentID), 0, 0).Count)
    End Sub
End Module

<Collection("Start")>
Public Class MachineRoutineTests
    Implements IClassFixture(Of MachineDomain)
    Private ReadOnly S As MachineDomain
    Sub New(S As MachineDomain)
        Me.S = S
    End Sub

    <Fact> Sub HomeSwitchesTheServosOnAndHomesTheHeadsAxes()
        S.Run(AddressOf MachineSteps.Home)
        Assert.False(CBool(S.Data("before")))
        Assert.True(CBool(S.Data("homed")))
    End Sub

    <Fact> Sub StartInAutoRunsTheProgramWithItsValve()
        S.Run(AddressOf MachineSteps.Run)
        Assert.Equal("正常,True,30,30", CStr(S.Data("run")))
    End Sub

    <Fact> Sub PauseHoldsTheRun_StartResumesIt_StopEndsIt_HomeLeavesIt()
        S.Run(AddressOf MachineSteps.PauseResumeStop)
        Assert.True(CBool(S.Data("open")))
        Assert.True(CBool(S.Data("homeignored")))
        Assert.True(CBool(S.Data("paused")))
        Assert.True(CBool(S.Data("resumed")))
        Assert.True(CBool(S.Data("stopped")))
    End Sub

    <Fact> Sub StartInManualDoesNothing()
        S.Run(AddressOf MachineSteps.StartInManual)
        Assert.False(CBool(S.Data("manualrun")))
    End Sub

    <Fact> Sub ResetClearsTheAlarmFlagAndTheDriveAlarm()
        S.Run(AddressOf MachineSteps.Reset)
        Assert.True(CBool(S.Data("reset")))
    End Sub

    <Fact> Sub HeldMoveToBringsTheAxesToThePoint()
        S.Run(AddressOf MachineSteps.MoveTo)
        Assert.True(CBool(S.Data("moved")))
        Assert.True(CBool(S.Data("released")))
    End Sub

    <Fact> Sub AnAxisWithoutSettingsStopsAtTheSoftLimitItShows()
        S.Run(AddressOf MachineSteps.Limit)
        Assert.Equal("300,300", CStr(S.Data("limit")))
    End Sub

    <Fact> Sub CopyToAppendsTheProgramToTheOtherHead()
        S.Run(AddressOf MachineSteps.CopyTo)
        Assert.Equal("0:A|1:DJ_Init|2:起始点|3:DJ_Actuate|4:Line|5:完成点|6:DJ_Dot", CStr(S.Data("copied")))
        Assert.Equal(6, CInt(S.Data("source")))
    End Sub
End Class
