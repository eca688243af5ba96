Imports GALVANO
Imports GALVANO.BaseStructure
Imports WMX3ApiCLR.Simulation
Imports Xunit

''' <summary>
''' The path queues of other versions (DispensingXYZ, DispensingCXZ, DispensingXYZCA; DispensingXY below):
''' lines and output bits are queued locally and run by the look-ahead buffer on Execute. Axes 3-7, buffer 7,
''' output 6 of the first IO module (the scan does not write that module; DispensingXY: output 7, buffer 6).
''' </summary>
<Collection("Dispensing")>
Public Class VersionsPathTests
    ''' <summary>
    ''' Buffer 7 is shared with the CCM tests; being in the same "Dispensing" collection keeps xUnit
    ''' from running them at the same time.
    ''' </summary>
    Private Const Buf As Integer = 7
    Private ReadOnly Out As Wmx_Y = Output(6)

    ''' <summary>
    ''' Output starts the rig before it reaches the card's IO and switches the bit off, so each test
    ''' instance begins with its output off.
    ''' </summary>
    Friend Shared Function Output(n As Integer) As Wmx_Y
        MotionRig.Start()
        Dim Y = Wmx_ControlerBase.Card.IO(0).Y(n)
        Y.Out = False
        Return Y
    End Function

    ''' <summary>Scans until the queue reports done; returns whether the output was seen on before the axis stood at its end.</summary>
    Friend Shared Function RunToEnd(Out As Wmx_Y, Done As Func(Of Boolean), AtEnd As Func(Of Boolean)) As Boolean
        ' OnBeforeEnd latches: once the output is seen on while AtEnd is still False, it stays
        ' True even if the output goes off later.
        Dim OnBeforeEnd As Boolean
        Assert.True(MotionRig.ScanUntil(Function()
                                            ' The simulated output is read at the bit's actual
                                            ' channel and number, so it shows what the running
                                            ' queue drove.
                                            If Simulator.GetOutput(Out.Actual_Addr.CH, Out.Actual_Addr.No) AndAlso Not AtEnd() Then OnBeforeEnd = True
                                            Return Done()
                                        End Function))
        Return OnBeforeEnd
    End Function

    <Fact>
    Public Sub XYZ_lines_run_in_order_and_a_sleep_holds_between_them()
        Dim X = MotionRig.Ready(3), Y = MotionRig.Ready(4), Z = MotionRig.Ready(5)
        Dim D As New DispensingXYZ(X, Y, Z, Buf)
        Try
            ' Each test checks that Curve_Param succeeds before it queues any line.
            Assert.True(D.Curve_Param(100))
            D.Conti_Lines(New XYZPosition With {.X = 5, .Y = 5, .Z = -2}, 50, 0)
            ' The queued sleep of 200 sits between the two lines; the check below that more than
            ' 0.2 s elapsed shows it held the run.
            D.BufDelay(200)
            ' The output is queued after the sleep and before the second line, so RunToEnd expects
            ' it on before X reaches 10.
            D.Output_Out(Out, 0, 1.0, 1)
            D.Conti_Lines(New XYZPosition With {.X = 10, .Y = 0, .Z = -2}, 50, 0)
            ' The stopwatch starts right before Execute, so it times only the queued run.
            Dim Sw = Stopwatch.StartNew()
            D.Execute()
            Assert.True(RunToEnd(Out, Function() D.CheckBufferOK(), Function() Math.Abs(Simulator.GetPosition(X.Num) - 10) < 0.001))
            Assert.True(Sw.Elapsed.TotalSeconds > 0.2)
            Assert.Equal(10, Simulator.GetPosition(X.Num), 3)
            Assert.Equal(0, Simulator.GetPosition(Y.Num), 3)
            ' Z ends at -2, the value that both lines give it.
            Assert.Equal(-2, Simulator.GetPosition(Z.Num), 3)
        Finally
            ' Switching Out off again leaves the shared output off for the next test.
            D.Close() : Out.Out = False
        End Try
    End Sub

    <Fact>
    Public Sub CXZ_line_moves_C_X_and_Z()
        Dim C = MotionRig.Ready(3), X = MotionRig.Ready(4), Z = MotionRig.Ready(5)
        Dim D As New DispensingCXZ(C, X, Z, Buf)
        Try
            Assert.True(D.Curve_Param(100))
            ' A single line sets C, X and Z together, and each is checked at its target below.
            D.Conti_Lines(New CXZPosition With {.C = 30, .X = 12, .Z = -3}, 50, 0)
            D.Execute()
            Assert.True(MotionRig.ScanUntil(Function() D.CheckBufferOK()))
            Assert.Equal(30, Simulator.GetPosition(C.Num), 3)
            Assert.Equal(12, Simulator.GetPosition(X.Num), 3)
            Assert.Equal(-3, Simulator.GetPosition(Z.Num), 3)
        Finally
            D.Close()
        End Try
    End Sub

    <Fact>
    Public Sub XYZCA_line_moves_five_axes_and_switches_the_output()
        ' Axes 3-7 are taken in the constructor's order, with A(0) as X, whose target 8 marks the
        ' end of the run.
        Dim A = Enumerable.Range(3, 5).Select(Function(n) MotionRig.Ready(n)).ToArray()
        Dim D As New DispensingXYZCA(A(0), A(1), A(2), A(3), A(4), Buf)
        Try
            Assert.True(D.Curve_Param(100))
            ' The output is queued before the line, so it must come on while the five axes are
            ' still moving.
            D.Output_Out(Out, 0, 1.0, 1)
            D.Conti_Lines(New XYZCAPosition With {.X = 8, .Y = 6, .Z = -1, .C = 15, .A = 5}, 50, 0)
            D.Execute()
            Assert.True(RunToEnd(Out, Function() D.CheckBufferOK(), Function() Math.Abs(Simulator.GetPosition(A(0).Num) - 8) < 0.001))
            ' Positions are rounded to 3 decimals and compared as one array, in the order the axes
            ' were passed.
            Assert.Equal({8.0, 6, -1, 15, 5}, A.Select(Function(x) Math.Round(Simulator.GetPosition(x.Num), 3)).ToArray())
        Finally
            D.Close() : Out.Out = False
        End Try
    End Sub
End Class

''' <summary>DispensingXY's look-ahead configuration names three axes, the third left at axis 0, so its path
''' also holds axis 0: it runs on axes 0 and 1, with the other tests on those axes.</summary>
<Collection("Data")>
Public Class VersionsXYPathTests
    ''' <summary>
    ''' Buffer 6 and output 7 keep this class off the other queue's buffer 7 and output 6; the
    ''' "Data" collection groups it with the other tests that use axes 0 and 1.
    ''' </summary>
    Private Const Buf As Integer = 6
    Private ReadOnly Out As Wmx_Y = VersionsPathTests.Output(7)

    <Fact>
    Public Sub XY_line_reaches_its_target_and_the_output_switches_before_the_end()
        Dim X = MotionRig.Ready(0), Y = MotionRig.Ready(1)
        Dim D As New DispensingXY(X, Y, Buf)
        Try
            Assert.True(D.Curve_Param(100))
            ' Queued before the line, the output has to switch on before X reaches 20.
            D.Output_Out(Out, 0, 2.0, 1)
            D.Conti_Lines(New XYPosition(20, 10), 50, 0)
            D.Execute()
            Assert.True(VersionsPathTests.RunToEnd(Out, Function() D.CheckBufferOK(), Function() Math.Abs(Simulator.GetPosition(X.Num) - 20) < 0.001))
            Assert.Equal(20, Simulator.GetPosition(X.Num), 3)
            Assert.Equal(10, Simulator.GetPosition(Y.Num), 3)
        Finally
            D.Close() : Out.Out = False
        End Try
    End Sub

    <Fact>
    Public Sub Lines_are_refused_before_homing_or_at_no_speed_and_nothing_moves()
        Dim X = MotionRig.Ready(0), Y = MotionRig.Ready(1)
        Dim D As New DispensingXY(X, Y, Buf)
        Try
            ' A speed of 0 is refused with ArgumentException even while both axes are homed.
            Assert.Throws(Of ArgumentException)(Sub() D.Conti_Lines(New XYPosition(5, 5), 0, 0))
            ' Axis Y's home-done state is set to 0 and one scan follows, so the next line at a
            ' valid speed is refused because an axis is not homed.
            Wmx_ControlerBase.CoreMotion.Home.SetHomeDone(Y.Num, 0)
            MotionRig.Scan()
            Assert.Throws(Of ArgumentException)(Sub() D.Conti_Lines(New XYPosition(5, 5), 50, 0))
            ' The queue still executes and completes, and X stays at 0, so neither refused line
            ' was queued.
            D.Execute()
            Assert.True(MotionRig.ScanUntil(Function() D.CheckBufferOK()))
            Assert.Equal(0, Simulator.GetPosition(X.Num), 6)
        Finally
            ' Close in Finally releases buffer 6 whatever the asserts do.
            D.Close()
        End Try
    End Sub
End Class
