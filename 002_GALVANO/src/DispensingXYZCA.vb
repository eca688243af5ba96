' Builds and runs five-axis (X, Y, Z, C, A) lookahead path-interpolation motion through the WMX3
' AdvancedMotion API, with output bits switched at a distance or time along the path. The
' constructor sets up the controller-side lookahead buffer, and Curve_Param loads the per-axis
' limits. Conti_Lines, BufDelay and Output_Out append points to a local list, which Execute sends
' in one command and then starts. Curve_Param clears both the controller buffer and the local
' list, so it must run before points are queued. All instances share one AdvancedMotion object,
' which InstanceCount tracks and the last Close disposes.
Imports WMX3ApiCLR.AdvMotion
Imports WMX3ApiCLR
Namespace GALVANO
Public Class DispensingXYZCA
    Public AxisX As Wmx_Axis
    Public AxisY As Wmx_Axis
    Public AxisZ As Wmx_Axis
    Public AxisC As Wmx_Axis
    Public AxisA As Wmx_Axis
    ''' <summary>
    ''' Passed as the first argument to every AdvMotion call here, so instances built with the same
    ''' value act on the same controller-side buffer.
    ''' </summary>
    Public ReadOnly iDMC As Integer
    ''' <summary>
    ''' Local queue of points, filled by Conti_Lines, BufDelay and the output-trigger helpers.
    ''' Execute empties it after a successful send, and ClearPath empties it too.
    ''' </summary>
    Private ReadOnly PathCommandPoint As List(Of PathIntplLookaheadCommandPoint)
    Public Shared Property AdvancedMotion As AdvancedMotion
    ''' <summary>
    ''' Raised in New and lowered in Close; when it reaches zero, Close disposes the shared
    ''' AdvancedMotion.
    ''' </summary>
    Private Shared InstanceCount As Integer


    ''' <summary>
    ''' points is the buffer capacity handed to CreatePathIntplLookaheadBuffer; the default is 10000
    ''' points.
    ''' </summary>
    Public Sub New(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisZ As Wmx_Axis, ByVal AxisC As Wmx_Axis, ByVal AxisA As Wmx_Axis, ByVal iDMC As Integer, Optional ByVal points As UInteger = 10000)
        ' AdvancedMotion is Shared, so it is created once and used by every instance.
        If AdvancedMotion Is Nothing Then
            AdvancedMotion = New AdvancedMotion(Wmx_ControlerBase.Wmx3Lib)
        End If
        InstanceCount += 1
        Me.AxisX = AxisX
        Me.AxisY = AxisY
        Me.AxisZ = AxisZ
        Me.AxisC = AxisC
        Me.AxisA = AxisA
        Me.iDMC = iDMC
        PathCommandPoint = New List(Of PathIntplLookaheadCommandPoint)
        Dim ret As Integer
        ' A MaxBuffer of 0 is taken to mean no buffer exists yet for iDMC, so one is simply
        ' created. Otherwise the existing buffer is cleared, freed and created again, so its
        ' capacity becomes points. GetMaxBuffer uses AdvancedMotion, which is why the shared
        ' object is set up first.
        If GetMaxBuffer() = 0 Then
            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.iDMC, points)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Create Buffer Error", ret, False, "New", "DispensingXYZCA", 57)
        Else
            ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(Me.iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Clear Buffer Error", ret, False, "New", "DispensingXYZCA", 60)
            ret = AdvancedMotion.AdvMotion.FreePathIntplLookaheadBuffer(Me.iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Free Buffer Error", ret, False, "New", "DispensingXYZCA", 62)
            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.iDMC, points)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Create Buffer Error", ret, False, "New", "DispensingXYZCA", 64)
        End If
        ' Leaves the new buffer idle and the local queue empty before any points are added.
        ClearPath()
    End Sub

    ''' <summary>
    ''' Disposes the shared AdvancedMotion when the last instance closes, so no later call in this class can use it.
    ''' </summary>
    Public Sub Close()
        ClearPath()
        InstanceCount -= 1
        If InstanceCount <= 0 Then
            AdvancedMotion.Dispose()
            AdvancedMotion = Nothing
            ' Keeps the count from going negative when Close is called more times than New.
            InstanceCount = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns the Boolean that ErrProcess gives for the configuration call. MaxVel = 0 means the
    ''' composite velocity is taken from the X axis limit.
    ''' </summary>
    Public Function Curve_Param(Optional MaxVel As Double = 0, Optional SampleDistance As Double = 0.1, Optional AngleToleranceDegrees As Double = 1) As Boolean
        Dim Config = New PathIntplLookaheadConfiguration()
        Dim ret As Integer
        ' Polls every 1 ms, with no timeout, until X, Y and Z are not busy. ClearPath then stops
        ' any executing path and discards both queues, so points queued earlier are lost.
        While Not AxisFree()
            Threading.Thread.Sleep(1)
        End While
        ClearPath()
        Config.AxisCount = 5
        Config.Axis(0) = AxisX.Num
        Config.Axis(1) = AxisY.Num
        Config.Axis(2) = AxisZ.Num
        Config.Axis(3) = AxisC.Num
        Config.Axis(4) = AxisA.Num
        Config.AccLimit(0) = AxisX.Acc
        Config.AccLimit(1) = AxisY.Acc
        Config.AccLimit(2) = AxisZ.Acc
        Config.AccLimit(3) = AxisC.Acc
        Config.AccLimit(4) = AxisA.Acc
        ' Each limit is MaxVel / 60 * TurnDistance. For example, MaxVel 3000 and TurnDistance 10
        ' give 3000 / 60 * 10 = 500.
        Config.VelocityLimit(0) = AxisX.MaxVel / 60 * AxisX.TurnDistance
        Config.VelocityLimit(1) = AxisY.MaxVel / 60 * AxisY.TurnDistance
        Config.VelocityLimit(2) = AxisZ.MaxVel / 60 * AxisZ.TurnDistance
        Config.VelocityLimit(3) = AxisC.MaxVel / 60 * AxisC.TurnDistance
        Config.VelocityLimit(4) = AxisA.MaxVel / 60 * AxisA.TurnDistance
        ' Composite acceleration always comes from X's Acc, even when MaxVel is given.
        Config.CompositeAcc = AxisX.Acc
        If MaxVel = 0 Then
            Config.CompositeVel = AxisX.MaxVel / 60 * AxisX.TurnDistance
        Else
            Config.CompositeVel = MaxVel
        End If
        Config.StopOnEmptyBuffer = True
        Config.SampleDistance = SampleDistance
        Config.AngleToleranceDegrees = AngleToleranceDegrees
        ' Angle tolerance is switched on only above 1 degree: the default of 1 leaves it off,
        ' while 1.5 turns it on.
        Config.SetAngleTolerance = (AngleToleranceDegrees > 1)
        ret = AdvancedMotion.AdvMotion.SetPathIntplLookaheadConfiguration(iDMC, Config)
        Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Set Cur Param Error", ret, False, "Curve_Param", "DispensingXYZCA", 121)
    End Function

    ''' <summary>
    ''' PosEn True queues a distance-based trigger and False a time-based one. For bOffsetToEnd, 0
    ''' counts from the completed part of the path, 1 from the remaining part, and any other value
    ''' switches immediately. The point reaches the controller only with the next Execute.
    ''' </summary>
    Public Sub Output_Out(Out As Wmx_Y, bOffsetToEnd As Integer, Offset As Double, State As Integer, Optional PosEn As Boolean = True)
        If PosEn Then
            Curve_Set_Cur_Trig_Output(bOffsetToEnd, Offset, Out, State)
        Else
            Curve_Set_Cur_Trig_Output_Time(bOffsetToEnd, Offset, Out, State)
        End If
    End Sub

    Public Sub Conti_Lines(ByVal Position As BaseStructure.XYZCAPosition, ByVal Vel As Double, ByVal EndVel As Double)
        Dim CommandPoint As PathIntplLookaheadCommandPoint
        ' Or evaluates every condition. Any unpowered servo or a stopped PLC throws before
        ' anything is queued.
        If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Or Not AxisC.Servo_On Or Not AxisA.Servo_On Then
            Throw New ArgumentException("请先使能轴")
        End If

        If Not AxisX.Home_OK Or Not AxisY.Home_OK Or Not AxisZ.Home_OK Or Not AxisC.Home_OK Or Not AxisA.Home_OK Then
            Throw New ArgumentException("请先回零")
        End If
        ' A zero or negative Vel is rejected. Vel becomes this segment's own composite velocity,
        ' replacing the Curve_Param value for this segment.
        If Vel <= 0 Then
            Throw New ArgumentException("速度不正确")
        End If
        CommandPoint = New PathIntplLookaheadCommandPoint()
        CommandPoint.Type = PathIntplLookaheadSegmentType.Linear
        CommandPoint.Data_Linear.AxisCount = 5
        CommandPoint.Data_Linear.Axis(0) = AxisX.Num
        CommandPoint.Data_Linear.Axis(1) = AxisY.Num
        CommandPoint.Data_Linear.Axis(2) = AxisZ.Num
        CommandPoint.Data_Linear.Axis(3) = AxisC.Num
        CommandPoint.Data_Linear.Axis(4) = AxisA.Num
        ' Targets are filled in the same order as the Axis array, so index k of Target belongs to
        ' the axis at index k.
        CommandPoint.Data_Linear.Target(0) = Position.X
        CommandPoint.Data_Linear.Target(1) = Position.Y
        CommandPoint.Data_Linear.Target(2) = Position.Z
        CommandPoint.Data_Linear.Target(3) = Position.C
        CommandPoint.Data_Linear.Target(4) = Position.A
        CommandPoint.SetSegmentCompositeVel = True
        CommandPoint.SegmentCompositeVel = Vel
        PathCommandPoint.Add(CommandPoint)
        ' EndVel is only compared with 0. In that case a zero-millisecond Sleep point follows the
        ' line; any other EndVel value adds nothing.
        If EndVel = 0 Then
            Dim Delay = New PathIntplLookaheadCommandPoint()
            Delay.Type = PathIntplLookaheadSegmentType.Sleep
            Delay.Data_Sleep.Milliseconds = 0
            PathCommandPoint.Add(Delay)
        End If

    End Sub

    Public Sub BufDelay(delayTime As UInteger)
        Dim Delay As PathIntplLookaheadCommandPoint
        ' The UInteger converts to Boolean, so 0 queues nothing and any other value queues a Sleep
        ' of that many milliseconds.
        If delayTime Then
            Delay = New PathIntplLookaheadCommandPoint()
            Delay.Type = PathIntplLookaheadSegmentType.Sleep
            Delay.Data_Sleep.Milliseconds = delayTime
            PathCommandPoint.Add(Delay)
        End If
    End Sub

    Public Sub Execute()
        Dim SendCommand As PathIntplLookaheadCommand
        Dim ret As Integer
        SendCommand = New PathIntplLookaheadCommand()
        ' With an empty queue nothing is sent and the path is not started.
        If PathCommandPoint.Count > 0 Then
            SendCommand.NumPoints = CType(PathCommandPoint.Count, UInteger)
            ' Points are copied by index, so the controller receives them in the order they were
            ' queued.
            For i As Long = 0 To SendCommand.NumPoints - 1
                SendCommand.Point(i) = PathCommandPoint(i)
            Next
            ' The local queue is emptied only after a successful send, so points are kept if
            ' AddPathIntplLookaheadCommand fails.
            ret = AdvancedMotion.AdvMotion.AddPathIntplLookaheadCommand(Me.iDMC, SendCommand)
            If Not Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Send Cmd Failure", ret, False, "Execute", "DispensingXYZCA", 201) Then
                Return
            End If
            PathCommandPoint.Clear()
            ' Start is called after every successful send, including while the path is already executing.
            ret = AdvancedMotion.AdvMotion.StartPathIntplLookahead(Me.iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Start Lookahead Failure", ret, False, "Execute", "DispensingXYZCA", 205)
        End If
    End Sub

    Private Function ClearPath() As Boolean
        Dim State As PathIntplLookaheadState
        Dim ret As Integer
        State = GetState()
        ' A running path is stopped before the buffer is cleared; an idle one is only cleared.
        If State = PathIntplLookaheadState.Executing Then
            ret = AdvancedMotion.AdvMotion.StopPathIntplLookahead(Me.iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Stop Lookahead Error", ret, False, "ClearPath", "DispensingXYZCA", 216)
        End If
        ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(Me.iDMC)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Clear Buffer Error", ret, False, "ClearPath", "DispensingXYZCA", 220)
        PathCommandPoint.Clear()
        ' Returns True whatever ErrProcess reported for the stop and clear calls.
        Return True
    End Function

    Public Function CheckBufferOK() As Boolean
        Dim lookaheadstatus = New PathIntplLookaheadStatus()
        Dim ret As Integer
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(Me.iDMC, lookaheadstatus)
        If Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Get Buffer Status Failure", ret, False, "CheckBufferOK", "DispensingXYZCA", 233) Then
            ' All three conditions must hold: no commands are left in the buffer, X, Y and Z are
            ' idle, and the path is not executing. Each check does its own status read.
            Return (lookaheadstatus.RemainCommandCount = 0) AndAlso AxisFree() AndAlso (GetState() <> PathIntplLookaheadState.Executing)
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Only X, Y and Z are checked. The busy state of C and A affects neither the wait in
    ''' Curve_Param nor CheckBufferOK.
    ''' </summary>
    Private Function AxisFree() As Boolean
        Return Not AxisX.Busy(False) And Not AxisY.Busy(False) And Not AxisZ.Busy(False)
    End Function

    ''' <summary>
    ''' Each of these getters reads the status afresh, so values from separate calls can come from
    ''' different moments.
    ''' </summary>
    Public Function GetState() As PathIntplLookaheadState
        Dim ret As Integer
        Dim lookaheadstatus As PathIntplLookaheadStatus
        lookaheadstatus = New PathIntplLookaheadStatus()
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(Me.iDMC, lookaheadstatus)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Get Buffer Status Failure", ret, False, "GetState", "DispensingXYZCA", 250)
        Return lookaheadstatus.State
    End Function

    Public Function GetFreeBuffer() As UInteger
        Dim ret As Integer
        Dim lookaheadstatus = New PathIntplLookaheadStatus()
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(Me.iDMC, lookaheadstatus)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Get Buffer Status Failure", ret, False, "GetFreeBuffer", "DispensingXYZCA", 261)
        Return lookaheadstatus.FreeBuffer
    End Function

    Public Function GetRemainCommandCount() As UInteger
        Dim ret As Integer
        Dim lookaheadstatus = New PathIntplLookaheadStatus()
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(Me.iDMC, lookaheadstatus)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Get Buffer Status Failure", ret, False, "GetRemainCommandCount", "DispensingXYZCA", 272)
        Return lookaheadstatus.RemainCommandCount
    End Function

    Public Function GetMaxBuffer() As UInteger
        Dim ret As Integer
        Dim lookaheadstatus = New PathIntplLookaheadStatus()
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(Me.iDMC, lookaheadstatus)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "Get Buffer Status Failure", ret, False, "GetMaxBuffer", "DispensingXYZCA", 283)
        Return lookaheadstatus.MaxBuffer
    End Function

    Private Sub Curve_Set_Cur_Trig_Output(ByVal bOffsetToEnd As Integer, ByVal fPos_Offset As Double, ByVal iIo_Out As Wmx_Y, ByVal bVal As Integer)
        Dim CommandPoint = New PathIntplLookaheadCommandPoint()
        CommandPoint.Type = PathIntplLookaheadSegmentType.SetOutputBit
        ' The output's Actual_Addr.CH becomes the byte address and Actual_Addr.No becomes the bit
        ' within that byte.
        CommandPoint.Data_SetOutputBit.ByteAddress = CType(iIo_Out.Actual_Addr.CH, UInteger)
        CommandPoint.Data_SetOutputBit.BitAddress = CType(iIo_Out.Actual_Addr.No, Byte)
        ' CType to Byte throws OverflowException for bVal outside 0–255 under VB's default
        ' overflow checking.
        CommandPoint.Data_SetOutputBit.Value = CType(bVal, Byte)
        CommandPoint.Data_SetOutputBit.Source = PathIntplOutputSource.IOOutput
        CommandPoint.Data_SetOutputBit.TriggerValue = fPos_Offset
        ' fPos_Offset is the trigger value: with 0 it is the distance already travelled, with 1
        ' the distance still left, and otherwise it is not needed.
        Select Case bOffsetToEnd
            Case 0
                CommandPoint.Data_SetOutputBit.Type = PathIntplOutputType.CompletedDist
            Case 1
                CommandPoint.Data_SetOutputBit.Type = PathIntplOutputType.RemainingDist
            Case Else
                CommandPoint.Data_SetOutputBit.Type = PathIntplOutputType.Immediate
        End Select
        PathCommandPoint.Add(CommandPoint)
    End Sub

    Private Sub Curve_Set_Cur_Trig_Output_Time(ByVal bOffsetToEnd As Integer, ByVal fTime_Offset As Double, ByVal iIo_Out As Wmx_Y, ByVal bVal As Integer)
        Dim CommandPoint = New PathIntplLookaheadCommandPoint()
        CommandPoint.Type = PathIntplLookaheadSegmentType.SetOutputBit
        CommandPoint.Data_SetOutputBit.ByteAddress = CType(iIo_Out.Actual_Addr.CH, UInteger)
        CommandPoint.Data_SetOutputBit.BitAddress = CType(iIo_Out.Actual_Addr.No, Byte)
        CommandPoint.Data_SetOutputBit.Value = CType(bVal, Byte)
        CommandPoint.Data_SetOutputBit.Source = PathIntplOutputSource.IOOutput
        CommandPoint.Data_SetOutputBit.Type = PathIntplOutputType.Immediate
        CommandPoint.Data_SetOutputBit.TriggerValue = fTime_Offset
        ' Same mapping as the distance version, except that fTime_Offset is read as elapsed time
        ' for 0 or remaining time for 1.
        Select Case bOffsetToEnd
            Case 0
                CommandPoint.Data_SetOutputBit.Type = PathIntplOutputType.CompletedTime
            Case 1
                CommandPoint.Data_SetOutputBit.Type = PathIntplOutputType.RemainingTime
            Case Else
                CommandPoint.Data_SetOutputBit.Type = PathIntplOutputType.Immediate
        End Select
        PathCommandPoint.Add(CommandPoint)
    End Sub

End Class
End Namespace
