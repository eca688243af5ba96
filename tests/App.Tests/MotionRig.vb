Imports System.Reflection
Imports GALVANO
Imports Garretor.WMX3
Imports WMX3ApiCLR.Simulation

''' <summary>
''' What the start builds for motion (InitConfigure: AddWMX3 starts the simulated runtime, then
''' Wmx_ControlerBase.Open builds the card), on ControlsRig's data layer and registers; Scan is the motion
''' part of one PLC scan (Input_Read, homing requests, Output_Write).
''' </summary>
Public Module MotionRig
    Private ReadOnly Gate As New Object

    Sub Start()
        ControlsRig.Init()
        SyncLock Gate
            If Not Wmx_ControlerBase.Enable Then
                Wmx_ControlerBase.ShowErrors = False
                Call New Garretor.DispenserApp.DefaultAppBuilder().AddWMX3()
                ' On the UI thread, as InitConfigure opens it: Open fills the shared TreeView1.
                ControlsRig.OnUi(Sub() Assert(Wmx_ControlerBase.Open(), "Open"))
            End If
        End SyncLock
        ControlsRig.SetRun(True)
    End Sub

    Private Sub Assert(Ok As Boolean, What As String)
        If Not Ok Then Throw New InvalidOperationException(What & ": " & Wmx_ControlerBase.LastError)
    End Sub

    Function Axis(n As Integer) As Wmx_Axis
        Return Wmx_ControlerBase.Card.Axis(n)
    End Function

    ''' <summary>One scan; with AllOutputs False only the second IO module's outputs are written (the first
    ''' module's outputs belong to the dispensing rig's head).</summary>
    Sub Scan(Optional AllOutputs As Boolean = False)
        PLC.Input_Read()
        For Each A In Wmx_ControlerBase.Card.Axis
            If A.Control Then Wmx_Controler.Homeing(A)
        Next
        If AllOutputs Then PLC.Output_Write() Else Wmx_ControlerBase.Card.IO(1).Write()
    End Sub

    ''' <summary>Scans every 5 ms until Condition holds (True) or Seconds pass (False).</summary>
    Function ScanUntil(Condition As Func(Of Boolean), Optional Seconds As Double = 10) As Boolean
        Dim Sw = Stopwatch.StartNew()
        Do
            Scan()
            If Condition() Then Return True
            Threading.Thread.Sleep(5)
        Loop While Sw.Elapsed.TotalSeconds < Seconds
        Return False
    End Function

    ''' <summary>Servo on, no alarm, limit switches far away, no soft limits, marked homed, standing at Position.</summary>
    Function Ready(n As Integer, Optional Position As Double = 0) As Wmx_Axis
        Dim A = Axis(n)
        A.Stop()
        Simulator.SetAmpAlarm(A.Num, 0)
        Simulator.SetSwitchPositions(A.Num, -1000000.0, 0, 1000000.0)
        A.RLimit_D = 0 : A.RLimit_U = 0
        A.Servo_On = True
        ScanUntil(Function() Not A.Busy)
        Wmx_ControlerBase.CoreMotion.Home.SetHomeDone(A.Num, 1)
        A.ActualPos = Position
        Scan()
        Return A
    End Function
End Module

''' <summary>
''' The motion tests run alone: PLCRun, the E-stop, the output words and the keypad are shared by every test
''' of the process.
''' </summary>
<Xunit.CollectionDefinition("Motion", DisableParallelization:=True)>
Public Class MotionCollection
End Class
