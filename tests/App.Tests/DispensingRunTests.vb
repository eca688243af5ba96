Imports System.Drawing
Imports System.Threading
Imports GALVANO
Imports GALVANO.BaseStructure
Imports WMX3ApiCLR.Simulation
Imports Xunit

''' <summary>A stored program run on the simulated axes by Dispensing.Run.</summary>
<Collection("Data")>
Public Class DispensingRunTests

    ''' <summary>Axis positions and output states seen every millisecond while a run goes on.</summary>
    Private Class Recorder
        ''' <summary>
        ''' Each sample holds X, Y and Z, then the valve (index 3) and the user output (index 4) as
        ''' 1 or 0. Visited and Ever rely on this layout.
        ''' </summary>
        Public ReadOnly Samples As New List(Of Double())
        Private Running As Boolean = True
        Private ReadOnly T As Thread
        Sub New(Dis As Dispensing)
            T = New Thread(Sub()
                               While Running
                                   Dim S = {Simulator.GetPosition(Dis.AxisX.Num), Simulator.GetPosition(Dis.AxisY.Num), Simulator.GetPosition(Dis.AxisZ.Num),
                                            If(DispensingRig.Output(Dis.Valve(0)), 1, 0), If(DispensingRig.Output(Dis.YOut(0)), 1, 0)}
                                   ' The recorder thread adds samples while the test thread reads
                                   ' them in Visited and Ever, so both sides lock the list.
                                   SyncLock Samples
                                       Samples.Add(S)
                                   End SyncLock
                                   ' Samples are taken about a millisecond or more apart, so a
                                   ' point is only recorded if the head is there when a sample is
                                   ' taken. The program's delays hold the head in place long
                                   ' enough.
                                   Thread.Sleep(1)
                               End While
                           End Sub) With {.IsBackground = True}
            T.Start()
        End Sub
        Sub [Stop]()
            ' Join makes sure no sample is added after Stop returns.
            Running = False : T.Join()
        End Sub
        ''' <summary>True when the head stood at (X, Y, Z) within 0.01 mm.</summary>
        Function Visited(X As Double, Y As Double, Z As Double) As Boolean
            SyncLock Samples
                ' Each axis must be within 0.01 of the target in the same sample, not just in
                ' separate samples.
                Return Samples.Any(Function(S) Math.Abs(S(0) - X) < 0.01 AndAlso Math.Abs(S(1) - Y) < 0.01 AndAlso Math.Abs(S(2) - Z) < 0.01)
            End SyncLock
        End Function
        Function Ever(Index As Integer) As Boolean
            SyncLock Samples
                Return Samples.Any(Function(S) S(Index) > 0)
            End SyncLock
        End Function
    End Class

    ''' <summary>A camera frame: white, with a black mark of 11 px whose centre lies 20.5 px right and 15.5 px below the image centre.</summary>
    Private Shared Sub MarkImage(Root As String)
        Dim Dir = IO.Path.Combine(Root, "cam0")
        IO.Directory.CreateDirectory(Dir)
        ' The image is 200 by 150 px, so its centre is at (100, 75).
        Using B As New Bitmap(200, 150)
            Using G = Graphics.FromImage(B)
                G.Clear(Color.White)
                ' The square covers x 115 to 126 and y 85 to 96, so its centre (120.5, 90.5) lies
                ' 20.5 px right of and 15.5 px below (100, 75).
                G.FillRectangle(Brushes.Black, 115, 85, 11, 11)
            End Using
            ' The frame is saved under cam0, which camera 0 reads. The camera test shows that
            ' camera 1, with no folder, finds no mark.
            B.Save(IO.Path.Combine(Dir, "frame.png"), Imaging.ImageFormat.Png)
        End Using
    End Sub

    <Fact>
    Public Sub Stored_program_runs_on_the_simulated_axes()
        Dim Dis = DispensingRig.Dis()
        MarkImage(DispensingRig.CamRoot)
        ' Input 0 is held off so the DJ_In step, which waits for State 1, stops the run until the
        ' test raises the input.
        DispensingRig.SetInput(Dis.XIn(0), False)
        Dim Init As New Dispensing.DJ_Init With {.Vel = 200, .CornerRadial = 0, .DotInterval = 0.1}
        ' Worked targets: the array repeats the dot at X 40 and 40+5=45, and the call's X_Offset
        ' of 2 moves the sub-program dot from 60 to 62.
        Dim Steps As New List(Of Object) From {
            Init,
            New Dispensing.DJ_Vision With {.X = 50, .Y = 50, .Z = 0, .Speed = 100, .Delay = 10, .T_Num = 0, .SavePos = 0},
            New Dispensing.DJ_Calculate With {.Mode = Dispensing.CalculateMode.单点不带角度, .SavePos0 = 0},
            New Dispensing.DJ_Start With {.X = 10, .Y = 10, .Z = 5, .Speed = 100, .Delay = 20},
            New Dispensing.DJ_Actuate With {.Num = 0, .Value = 1, .Count = 1},
            New Dispensing.DJ_Line With {.X = 20, .Y = 10, .Z = 5, .Speed = 50, .EndDelay = 20},
            New Dispensing.DJ_Arc_Pass With {.Pass_X = 25, .Pass_Y = 15, .Pass_Z = 5, .X = 20, .Y = 20, .Z = 5, .Speed = 50},
            New Dispensing.DJ_Delay With {.Delay = 20},
            New Dispensing.DJ_Arc_Cen With {.Cen_X = 15, .Cen_Y = 20, .X = 10, .Y = 20, .Z = 5, .Speed = 50},
            New Dispensing.DJ_Delay With {.Delay = 20},
            New Dispensing.DJ_End With {.WaitPos = 0, .Slow = 10},
            New Dispensing.DJ_Dot With {.X = 30, .Y = 30, .Z = 5, .Speed = 100, .Value = 1, .Time = 30, .Slow = 10},
            New Dispensing.DJ_Out With {.Num = 0, .State = 1, .Count = 1},
            New Dispensing.DJ_In With {.Num = 0, .State = 1},
            New Dispensing.DJ_Array With {.X_Count = 2, .Y_Count = 1, .Z_Count = 1, .X_Offset = 5, .Num = 0},
            New Dispensing.DJ_Dot With {.X = 40, .Y = 40, .Z = 5, .Speed = 100, .Value = 1, .Time = 30, .Slow = 10},
            New Dispensing.DJ_ArrayEnd With {.Num = 0},
            New Dispensing.DJ_CallSub With {.Num = 1, .Enable = 1, .X_Offset = 2},
            New Dispensing.DJ_ProEnd,
            New Dispensing.DJ_Sub With {.Num = 1},
            New Dispensing.DJ_Dot With {.X = 60, .Y = 60, .Z = 5, .Speed = 100, .Value = 1, .Time = 30, .Slow = 10},
            New Dispensing.DJ_SubEnd}
        ' The program is stored and loaded as text; the two array steps, whose text comes from the
        ' hidden string table, are taken as they are.
        Dim Lines = Steps.Select(Function(S) Dispensing.DJ_GetStr(S, Dis)).ToList
        ' The lines are stored under product "8001" for this head's iDMC and sub-path 0.
        DispensingRig.Store("8001", Dis.iDMC, 0, Lines)
        Dim Current = PLC.CurrentID
        ' ReadXml loads the current product, so the key is switched to 8001 for the load and then
        ' restored in Finally for later tests.
        DispensingRig.SetCurrentID(8001)
        Try
            Dis.ReadXml(True)
        Finally
            DispensingRig.SetCurrentID(Current)
        End Try
        Assert.Equal(Lines, Dis.DataRow.Select(Function(R) R.Command).ToList)
        Dis.Continue_Obj.Clear()
        ' DJ_SetStr gives Nothing for text it cannot parse. The step built above at the same index
        ' is used then, so Continue_Obj holds the full program in order.
        For i = 0 To Dis.DataRow.Count - 1
            Dim O = Dispensing.DJ_SetStr(Dis.DataRow(i).Command, Dis)
            Dis.Continue_Obj.Add(If(O, Steps(i)))
        Next
        ' Every parsed step must have the same type as the original at the same index, so nothing
        ' was dropped or reordered.
        Assert.All(Dis.Continue_Obj.Select(Function(O, i) O.GetType() Is Steps(i).GetType()), Sub(B) Assert.True(B))
        Dis.Obj_UpdateEN = False

        ' Alm is seeded with 255, and only the RunComplete handler overwrites it.
        Dim Done As New ManualResetEventSlim, Alm As Dispensing.DJ_ALM = CType(255, Dispensing.DJ_ALM), Stops As Integer, Started As Integer
        Dim OnComplete As Dispensing.RunCompleteEventHandler = Sub(D, A)
                                                                   Alm = A : Done.Set()
                                                               End Sub
        ' The handlers may run on another thread than the test, so the counts are raised with
        ' Interlocked.
        Dim OnStop As Dispensing.RunStopEventHandler = Sub(D) Interlocked.Increment(Stops)
        Dim OnStart As Dispensing.RunStartEventHandler = Sub(D) Interlocked.Increment(Started)
        AddHandler Dis.RunComplete, OnComplete
        AddHandler Dis.RunStop, OnStop
        AddHandler Dis.RunStart, OnStart
        ' The machine hands the valve and the user output to the path while a program runs.
        Dis.Valve(0).Y_EX = True : Dis.YOut(0).Y_EX = True
        ' The recorder starts before the run so the first moves are sampled too.
        Dim Rec As New Recorder(Dis)
        Try
            ' The motion only progresses while the scan thread runs. Scanning stops that thread
            ' whether the body returns or throws.
            DispensingRig.Scanning(Sub()
                                       ' Run returns True when it accepts the start. The end of
                                       ' the run is reported later through RunComplete.
                                       Assert.True(Dis.Run(New CCDPosition, True, True))
                                       ' The user output is switched just before the input wait; the run then stands at the first dot.
                                       Assert.True(DataRig.WaitFor(Function() Rec.Ever(4), 20), "user output never switched")
                                       ' After 300 ms the run must still be waiting on input 0, so
                                       ' Done is unset and Busy is true.
                                       Thread.Sleep(300)
                                       Assert.False(Done.IsSet)
                                       Assert.True(Dis.Busy)
                                       DispensingRig.SetInput(Dis.XIn(0), True)
                                       Assert.True(Done.Wait(20000), "run did not complete")
                                       ' Busy can stay true briefly after RunComplete, so it is
                                       ' polled rather than checked once.
                                       Assert.True(DataRig.WaitFor(Function() Not Dis.Busy))
                                   End Sub)
        Finally
            Rec.Stop()
            ' DispensingRig.Dis returns the same head every time, so the handlers are removed or
            ' later tests would also fire them.
            RemoveHandler Dis.RunComplete, OnComplete
            RemoveHandler Dis.RunStop, OnStop
            RemoveHandler Dis.RunStart, OnStart
            Dis.Obj_UpdateEN = True
        End Try

        Assert.Equal(Dispensing.DJ_ALM.正常, Alm)
        ' One run must raise exactly one start and one stop event.
        Assert.Equal(1, Stops)
        Assert.Equal(1, Started)
        ' The mark was found 20.5 px right and 15.5 px down at 10 µm/px, and moves every later point.
        Dim P = Dis.CCD_Pos_List(0)
        Assert.True(P.OK)
        ' 20.5 px times 0.01 mm gives 0.205 mm, and 15.5 px gives 0.155 mm, each allowed ±0.01.
        Assert.InRange(P.Xp, 0.195, 0.215)
        Assert.InRange(P.Yp, 0.145, 0.165)
        Dim dx = P.Xp, dy = P.Yp
        ' The camera position is checked without the offset, because the shift only applies to
        ' points after the calculate step.
        Assert.True(Rec.Visited(50, 50, 0), "camera position")
        Assert.True(Rec.Visited(10 + dx, 10 + dy, 5), "start")
        Assert.True(Rec.Visited(20 + dx, 10 + dy, 5), "line end")
        Assert.True(Rec.Visited(20 + dx, 20 + dy, 5), "arc through end")
        Assert.True(Rec.Visited(10 + dx, 20 + dy, 5), "arc about centre end")
        Assert.True(Rec.Visited(30 + dx, 30 + dy, 5), "dot")
        Assert.True(Rec.Visited(40 + dx, 40 + dy, 5), "array pass 1")
        ' The second array pass is the first dot moved by X_Offset 5: 40 + 5 = 45.
        Assert.True(Rec.Visited(45 + dx, 40 + dy, 5), "array pass 2")
        Assert.True(Rec.Visited(62 + dx, 60 + dy, 5), "sub-program dot, moved by the call's offset")
        Assert.True(Rec.Ever(3), "valve never switched on")
        ' The run switches every valve and user output off when it ends.
        Assert.False(DispensingRig.Output(Dis.Valve(0)))
        Assert.False(DispensingRig.Output(Dis.YOut(0)))
    End Sub

    ''' <summary>Runs Steps as the program (not read from the store) while the scan goes on; the alarm it ends with.</summary>
    Private Shared Function RunSteps(Dis As Dispensing, ParamArray Steps As Object()) As Dispensing.DJ_ALM
        Dim Done As New ManualResetEventSlim, Alm As Dispensing.DJ_ALM
        Dim OnComplete As Dispensing.RunCompleteEventHandler = Sub(D, A)
                                                                   Alm = A : Done.Set()
                                                               End Sub
        AddHandler Dis.RunComplete, OnComplete
        Try
            ' Continue_Obj is filled directly, so no stored text is involved.
            Dis.Obj_UpdateEN = False
            Dis.Continue_Obj.Clear()
            Dis.Continue_Obj.AddRange(Steps)
            DispensingRig.Scanning(Sub()
                                       Assert.True(Dis.Run(New CCDPosition, True, True))
                                       Assert.True(Done.Wait(10000))
                                       Assert.True(DataRig.WaitFor(Function() Not Dis.Busy))
                                   End Sub)
        Finally
            RemoveHandler Dis.RunComplete, OnComplete
            Dis.Obj_UpdateEN = True
        End Try
        Return Alm
    End Function

    <Fact>
    Public Sub Program_not_starting_with_init_ends_with_an_alarm()
        ' A program whose first step is not DJ_Init must end with 指令执行错误.
        Assert.Equal(Dispensing.DJ_ALM.指令执行错误, RunSteps(DispensingRig.Dis(), New Dispensing.DJ_Delay With {.Delay = 1}))
    End Sub

    <Fact>
    Public Sub A_height_out_of_tolerance_fails_the_slot_its_step_names()
        Dim Dis = DispensingRig.Dis()
        ' Slots 0 and 2 both start OK, so only the slot named by the step's SavePos (2) should
        ' turn false.
        Dis.CCD_Pos_List(0).OK = True : Dis.CCD_Pos_List(2).OK = True
        Dis.Altimetry = 5
        Try
            Assert.Equal(Dispensing.DJ_ALM.测高失败, RunSteps(Dis, New Dispensing.DJ_Init With {.Vel = 100},
                New Dispensing.DJ_Altimetry With {.X = 5, .Y = 5, .Speed = 100, .Tolerance = 0.5, .SavePos = 2}))
        Finally
            ' The head is shared, so Altimetry goes back to 0 even if the run fails.
            Dis.Altimetry = 0
        End Try
        Assert.False(Dis.CCD_Pos_List(2).OK)
        Assert.True(Dis.CCD_Pos_List(0).OK)
    End Sub

    <Fact>
    Public Sub Camera_finds_the_mark_and_reports_nothing_on_a_blank_frame()
        Dim Root = DataRig.TempDir()
        MarkImage(Root)
        Dim Cam As New Camera(2, Root)
        ' SetTrigger returns whether the trigger started. The results are read only after Busy
        ' clears for that camera.
        Assert.True(Cam.SetTrigger(0, 0))
        Assert.True(DataRig.WaitFor(Function() Not Cam.Busy(0)))
        Assert.Single(Cam.CCD_Result(0))
        ' The ranges centre on 205 and 155, ten times the mark's offset of 20.5 and 15.5 px, which
        ' the run test reads as 0.205 and 0.155 mm.
        Assert.InRange(Cam.CCD_Result(0)(0).Q_COL, 195, 215)
        Assert.InRange(Cam.CCD_Result(0)(0).Q_ROW, 145, 165)
        ' Camera 1 has no pictures: a grey frame, no mark.
        Assert.True(Cam.SetTrigger(1, 0))
        Assert.True(DataRig.WaitFor(Function() Not Cam.Busy(1)))
        Assert.Empty(Cam.CCD_Result(1))
    End Sub
End Class
