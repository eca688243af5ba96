Imports GALVANO
Imports WMX3ApiCLR.Simulation
Imports Xunit

<Collection("Motion")>
Public Class MotionIoTests
    Sub New()
        MotionRig.Start()
    End Sub

    <Fact>
    Public Sub Inputs_LandInTheXWords_OfTheirModule()
        ' Module 0 holds input bytes 0-3 (X0, X1), module 1 bytes 4-7 (X2, X3).
        Simulator.SetInput(0, 3, True) : Simulator.SetInput(3, 7, True) : Simulator.SetInput(4, 0, True)
        Try
            ' Input byte 3, bit 7 is in the upper byte of X1, so it lands as bit 7 + 8 = 15, which
            ' is X1.15; byte 4, bit 0 is X2.00.
            MotionRig.Scan(True)
            Assert.True(PLC.X(0.03)) : Assert.True(PLC.X(1.15)) : Assert.True(PLC.X(2.0))
            Assert.False(PLC.X(0.04))
            ' The same bit is also read through the first module's own X object.
            Assert.True(Wmx_ControlerBase.Card.IO(0).X(3).Input)
            Simulator.SetInput(0, 3, False)
            ' Another scan after clearing the input shows that a scan clears the bit as well as
            ' setting it.
            MotionRig.Scan(True)
            Assert.False(PLC.X(0.03))
        Finally
            ' Clearing all three inputs keeps the shared simulator clean for later tests.
            Simulator.SetInput(0, 3, False) : Simulator.SetInput(3, 7, False) : Simulator.SetInput(4, 0, False)
            MotionRig.Scan(True)
        End Try
    End Sub

    <Fact>
    Public Sub YWords_AreWritten_ToTheOutputs_EveryScan()
        Try
            ' Y0.05 is output byte 0, bit 5; Y3.01 is the second word of module 1, output byte 6,
            ' bit 1.
            PLC.Y(0.05) = True : PLC.Y(3.01) = True
            ' True is needed because Y0 belongs to the first module, whose outputs the default
            ' scan does not write.
            MotionRig.Scan(True)
            Assert.True(Simulator.GetOutput(0, 5))
            Assert.True(Simulator.GetOutput(6, 1))
            Assert.False(Simulator.GetOutput(0, 4))
            PLC.Y(0.05) = False
            MotionRig.Scan(True)
            Assert.False(Simulator.GetOutput(0, 5))
        Finally
            PLC.Y(0.05) = False : PLC.Y(3.01) = False
            MotionRig.Scan(True)
        End Try
    End Sub

    <Fact>
    Public Sub WmxY_Out_SwitchesTheOutputAtOnce_AndColse_ClearsIt_UnlessKept()
        Dim M = Wmx_ControlerBase.Card.IO(1)
        ' Out sets the output at once, as the checks below show with no scan in between.
        M.Y(2).Out = True
        M.Y(3).Out = True : M.Y(3).Y_Keep = True
        Try
            Assert.True(Simulator.GetOutput(4, 2))
            Assert.True(PLC.Y(2.02))
            ' Colse clears Y2.02 both in the simulator and in PLC.Y, but leaves the kept Y3 output
            ' (byte 4, bit 3) on.
            Wmx_Controler.Colse()
            Assert.False(Simulator.GetOutput(4, 2)) : Assert.False(PLC.Y(2.02))
            Assert.True(Simulator.GetOutput(4, 3))
        Finally
            ' Keep is cleared first so that switching the output off is not held back by it.
            M.Y(3).Y_Keep = False : M.Y(3).Out = False
        End Try
    End Sub

    <Fact>
    Public Sub Cylinder_FollowsItsSensors_OrItsMoveTime()
        Dim M = Wmx_ControlerBase.Card.IO(1)
        ' The valve is Y(0) of the second module, and the sensors are X(0) and X(1).
        Dim C As New Cylinder(M.Y(0), M.X(0), M.X(1))
        Try
            C.Valve = True
            ' Setting the valve writes output byte 4, bit 0 at once.
            Assert.True(Simulator.GetOutput(4, 0))
            MotionRig.Scan(True)
            ' Without the sensor, a scan does not make the cylinder report On.
            Assert.False(C.On)
            Simulator.SetInput(4, 0, True)
            MotionRig.Scan(True)
            Assert.True(C.On)
            ' With no sensors, On follows the valve after MoveTime, here 100 ms; the 150 ms sleep
            ' leaves room for it with no scan.
            Dim T As New Cylinder(M.Y(1), MoveTime:=100)
            T.Valve = True
            Assert.False(T.On)
            Threading.Thread.Sleep(150)
            Assert.True(T.On) : Assert.False(T.Off)
            T.Valve = False
        Finally
            ' C's valve is shut and its sensor input cleared, followed by a full scan.
            C.Valve = False
            Simulator.SetInput(4, 0, False)
            MotionRig.Scan(True)
        End Try
    End Sub
End Class
