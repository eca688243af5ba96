' Queues three-axis motion for the WMX3 path interpolation lookahead engine on one channel, iDMC,
' and then runs it. Callers set limits with Curve_Param and append line, output-bit and delay
' segments to a private list through Conti_Lines, Output_Out and BufDelay. Execute then sends the
' whole list to the controller buffer in one command and starts it. Every instance shares one
' AdvancedMotion object, counted by InstanceCount, so each constructor call should be matched by
' one Close. ClearPath stops a running path and empties both the controller buffer and the local
' list, and the constructor, Curve_Param and Close all go through it.
Imports System.Windows
Imports ALRINO.ResourceDll
Imports Garretor.Logging
Imports WMX3ApiCLR
Imports WMX3ApiCLR.AdvMotion


Namespace GALVANO
Public Class DispensingXYZ

    ''' <summary>
    ''' The three axes that make up every segment. Their Num values fill slots 0, 1 and 2 in both
    ''' the configuration and each linear point, so X, Y and Z map to those slots in that order.
    ''' </summary>
    Public AxisX, AxisY, AxisZ As GALVANO.Wmx_Axis

    ''' <summary>
    ''' Lookahead channel index passed to every AdvMotion call. Two instances given the same value
    ''' would create, clear and start the same controller buffer.
    ''' </summary>
    Public ReadOnly iDMC As Integer
    ''' <summary>
    ''' Segments held locally until Execute. Nothing reaches the controller before then, and
    ''' ClearPath discards them.
    ''' </summary>
    Private ReadOnly PathCommandPoint As List(Of PathIntplLookaheadCommandPoint)

    ''' <summary>
    ''' points is the capacity requested when the buffer is created. It is used only on creation, in
    ''' either branch below.
    ''' </summary>
    Public Sub New(AxisX As GALVANO.Wmx_Axis, AxisY As GALVANO.Wmx_Axis, AxisZ As GALVANO.Wmx_Axis, iDMC As Integer, Optional points As UInt32 = 10000)
        If AdvancedMotion Is Nothing Then AdvancedMotion = New WMX3ApiCLR.AdvancedMotion(Wmx_ControlerBase.Wmx3Lib)
        ' Every instance adds one to the count, so Close can tell when the last instance goes.
        System.Threading.Interlocked.Increment(InstanceCount)

        Me.AxisX = AxisX
        Me.AxisY = AxisY
        Me.AxisZ = AxisZ
        Me.iDMC = iDMC

        PathCommandPoint = New List(Of PathIntplLookaheadCommandPoint)

        Dim ret As Integer
        ' A MaxBuffer of 0 is taken to mean no buffer exists yet for this channel. Otherwise a
        ' buffer left from earlier is cleared, freed and created again so its capacity matches
        ' points. Errors go to ErrProcess and do not stop the constructor.
        If GetMaxBuffer() = 0 Then '创建buffer
            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.iDMC, points)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CreateBuffer", ret, False)
        Else
            '清空buffer
            ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(Me.iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "ClearPathIntplLookahead", ret, False)
            '重建buffer
            ret = AdvancedMotion.AdvMotion.FreePathIntplLookaheadBuffer(Me.iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "FreeBuffer", ret, False)

            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.iDMC, points)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CreateBuffer", ret, False)
        End If

        ' Stops any running path on the channel and resets the local list, so a new instance
        ' starts with nothing queued.
        ClearPath()

    End Sub

    ''' <summary>
    ''' Shared: the first constructor creates it and the last Close disposes it, so every instance
    ''' uses the same object.
    ''' </summary>
    Public Shared Property AdvancedMotion As WMX3ApiCLR.AdvancedMotion
    Private Shared InstanceCount As Integer

    ''' <summary>
    ''' Clears the channel, then disposes the shared object only when the count returns to 0. Call
    ''' it exactly once per instance, or the count reaches 0 while other instances still use the
    ''' object.
    ''' </summary>
    Public Sub Close()
        ClearPath()

        If System.Threading.Interlocked.Decrement(InstanceCount) = 0 Then
            AdvancedMotion.Dispose()
            AdvancedMotion = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Waits until all three axes are free, discards anything queued, then writes the limits for
    ''' this channel. Per-axis velocity limits are MaxVel / 60 * TurnDistance; for example, MaxVel
    ''' 600 and TurnDistance 5 give 600 / 60 * 5 = 50. A MaxVel argument of 0 uses X's derived limit
    ''' as the composite velocity, and any other value is used as given. Returns False only when the
    ''' configuration call is rejected.
    ''' </summary>
    Public Function Curve_Param(Optional ByVal MaxVel As Double = 0.0, Optional ByVal SampleDistance As Double = 0.1, Optional ByVal AngleToleranceDegrees As Double = 1.0) As Boolean
        Dim ret As Integer
        Dim PathIntplConfig As New PathIntplLookaheadConfiguration()

        ' Polls every millisecond with no timeout, so this blocks for as long as any axis stays
        ' busy.
        Do While Not AxisFree()
            System.Threading.Thread.Sleep(1)
        Loop

        ClearPath()

        PathIntplConfig.AxisCount = 3
        PathIntplConfig.Axis(0) = AxisX.Num
        PathIntplConfig.Axis(1) = AxisY.Num
        PathIntplConfig.Axis(2) = AxisZ.Num
        PathIntplConfig.AccLimit(0) = AxisX.Acc
        PathIntplConfig.AccLimit(1) = AxisY.Acc
        PathIntplConfig.AccLimit(2) = AxisZ.Acc
        PathIntplConfig.VelocityLimit(0) = AxisX.MaxVel / 60.0 * AxisX.TurnDistance
        PathIntplConfig.VelocityLimit(1) = AxisY.MaxVel / 60.0 * AxisY.TurnDistance
        PathIntplConfig.VelocityLimit(2) = AxisZ.MaxVel / 60.0 * AxisZ.TurnDistance
        ' The composite acceleration is taken from X alone.
        PathIntplConfig.CompositeAcc = AxisX.Acc
        If MaxVel = 0.0 Then
            PathIntplConfig.CompositeVel = AxisX.MaxVel / 60.0 * AxisX.TurnDistance
        Else
            PathIntplConfig.CompositeVel = MaxVel
        End If

        ' With this set, the path stops when the buffer runs out instead of waiting for more
        ' segments.
        PathIntplConfig.StopOnEmptyBuffer = True
        PathIntplConfig.SampleDistance = SampleDistance
        PathIntplConfig.AngleToleranceDegrees = AngleToleranceDegrees
        ' Tolerance is turned on only above 1.0 degree, so the default of 1.0 leaves it off.
        PathIntplConfig.SetAngleTolerance = (AngleToleranceDegrees > 1.0)

        ret = AdvancedMotion.AdvMotion.SetPathIntplLookaheadConfiguration(Me.iDMC, PathIntplConfig)
        If Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "SetPathIntplLookaheadConfiguration", ret, False) = False Then

            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' PosEn True queues a distance-triggered output bit, and False queues the time-based variant.
    ''' bOffsetToEnd 0 triggers before the segment end, 1 triggers after it, and any other value
    ''' triggers at segment start. The bit is only queued and changes once the path runs after
    ''' Execute.
    ''' </summary>
    Public Sub Output_Out(ByVal Out As GALVANO.Wmx_Y, ByVal bOffsetToEnd As Integer, ByVal Offset As Double, ByVal State As Integer, Optional ByVal PosEn As Boolean = True)
        If PosEn Then
            Curve_Set_Cur_Trig_Output(bOffsetToEnd, Offset, Out, State)
        Else
            Curve_Set_Cur_Trig_Output_Time(bOffsetToEnd, Offset, Out, State)
        End If
    End Sub

    ''' <summary>
    ''' Appends one linear move of all three axes to Position at segment velocity Vel. It throws
    ''' ArgumentException before queuing anything if the PLC is not running, any servo is off, any
    ''' axis is not homed, or Vel is 0 or negative.
    ''' </summary>
    Public Sub Conti_Lines(Position As BaseStructure.XYZPosition, Vel As Double, EndVel As Double, Optional SmoothRadius As Double = 0)
        Dim newPathCmdP As PathIntplLookaheadCommandPoint

        If PLC.PLCRun = False Or AxisX.Servo_On = False Or AxisY.Servo_On = False Or AxisZ.Servo_On = False Then

            Throw New ArgumentException("线性插补未使能!")

        End If

        If AxisX.Home_OK = False Or AxisY.Home_OK = False Or AxisZ.Home_OK = False Then

            Throw New ArgumentException("未找到原点坐标!")

        End If

        If (Vel <= 0) Then

            Throw New ArgumentException("速度异常")

        End If

        newPathCmdP = New PathIntplLookaheadCommandPoint()
        newPathCmdP.Type = PathIntplLookaheadSegmentType.PathIntplLookaheadSegment_Linear
        newPathCmdP.Data_Linear.AxisCount = 3
        newPathCmdP.Data_Linear.Axis(0) = AxisX.Num
        newPathCmdP.Data_Linear.Axis(1) = AxisY.Num
        newPathCmdP.Data_Linear.Axis(2) = AxisZ.Num
        newPathCmdP.Data_Linear.Target(0) = Position.X
        newPathCmdP.Data_Linear.Target(1) = Position.Y
        newPathCmdP.Data_Linear.Target(2) = Position.Z
        newPathCmdP.SetSegmentCompositeVel = True
        newPathCmdP.SegmentCompositeVel = Vel

        newPathCmdP.SmoothRadius = SmoothRadius

        PathCommandPoint.Add(newPathCmdP)

        ' EndVel is only compared with zero. A value of 0 queues a 0 ms sleep segment right after
        ' the line, and any other value adds nothing and sets no speed.
        If EndVel = 0 Then

            Dim newSleepCmdP As New PathIntplLookaheadCommandPoint()

            newSleepCmdP.Type = PathIntplLookaheadSegmentType.PathIntplLookaheadSegment_Sleep
            newSleepCmdP.Data_Sleep.Milliseconds = 0

            PathCommandPoint.Add(newSleepCmdP)

        End If

    End Sub

    ''' <summary>
    ''' Queues a pause of delayTime milliseconds at the current point in the path; 0 queues nothing.
    ''' </summary>
    Public Sub BufDelay(ByVal delayTime As UInt32)

        If delayTime <> 0 Then

            Dim newSleepCmdP As New PathIntplLookaheadCommandPoint()

            newSleepCmdP.Type = PathIntplLookaheadSegmentType.PathIntplLookaheadSegment_Sleep
            newSleepCmdP.Data_Sleep.Milliseconds = delayTime

            PathCommandPoint.Add(newSleepCmdP)

        End If

    End Sub

    ''' <summary>
    ''' Sends all queued points as one command and then starts the channel. If the list is empty it
    ''' still starts, running whatever the controller buffer already holds.
    ''' </summary>
    Public Sub Execute()
        Dim ret As Integer
        Dim pathCmd As New PathIntplLookaheadCommand()

        '添加路径到层流路径
        If PathCommandPoint.Count > 0 Then

            pathCmd.NumPoints = PathCommandPoint.Count
            ' Copies points in queue order, so segments run in the order they were added.
            For i As Long = 0 To pathCmd.NumPoints - 1
                pathCmd.Point(i) = PathCommandPoint(i)
            Next

            ' The local list is emptied only after a successful add, so points are kept and nothing
            ' starts if the add fails.
            ret = AdvancedMotion.AdvMotion.AddPathIntplLookaheadCommand(Me.iDMC, pathCmd)
            If Not Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "AddPathIntplLookaheadCommand", ret, False) Then Return
            PathCommandPoint.Clear()

        End If

        '启动层流
        ret = AdvancedMotion.AdvMotion.StartPathIntplLookahead(Me.iDMC)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "StartPathIntplLookahead", ret, False)

    End Sub

    ''' <summary>
    ''' Stops a running path first, then clears the controller buffer, then the local list. It
    ''' returns True whatever the calls report.
    ''' </summary>
    Private Function ClearPath() As Boolean
        Dim ret As Integer
        Dim state As PathIntplLookaheadState

        state = GetState()
        If state = PathIntplLookaheadState.PathIntplLookaheadState_Running Then
            ret = AdvancedMotion.AdvMotion.StopPathIntplLookahead(Me.iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "StopPathIntplLookahead", ret, False)
        End If

        '清空buffer
        ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(Me.iDMC)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "ClearPathIntplLookahead", ret, False)

        PathCommandPoint.Clear()

        Return True

    End Function

    ''' <summary>
    ''' True only when the controller has no remaining commands, all three axes are free and the
    ''' path is not running. If the status read itself fails, it returns True.
    ''' </summary>
    Public Function CheckBufferOK() As Boolean
        Dim status As New PathIntplLookaheadStatus()
        Dim ret As Integer
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(Me.iDMC, status)
        If (Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CheckBufferOK", ret, False)) Then

            Return (status.RemainCommandCount = 0) AndAlso AxisFree() AndAlso GetState() <> PathIntplLookaheadState.PathIntplLookaheadState_Running

        End If
        Return True
    End Function

    ''' <summary>
    ''' Each axis counts as free when its default member, called with False, returns False. All
    ''' three must be free.
    ''' </summary>
    Private Function AxisFree() As Boolean
        Return AxisX(False) = False AndAlso
            AxisY(False) = False AndAlso
            AxisZ(False) = False
    End Function

    ''' <summary>
    ''' This and the three getters below each read a fresh status from the controller and return one
    ''' field. Errors go through ErrProcess under the name CheckBufferOK, but the field is returned
    ''' either way.
    ''' </summary>
    Public Function GetState() As PathIntplLookaheadState
        Dim ret As Integer
        Dim status As New PathIntplLookaheadStatus()
        Dim state As Boolean

        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(Me.iDMC, status)
        state = Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CheckBufferOK", ret, False)

        Return status.State

    End Function

    Public Function GetFreeBuffer() As UInt32
        Dim ret As Integer
        Dim status As New PathIntplLookaheadStatus
        Dim state As Boolean

        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, status)
        state = Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CheckBufferOK", ret, False)

        Return status.FreeBuffer

    End Function

    Public Function GetRemainCommandCount() As UInt32
        Dim ret As Integer
        Dim status As New PathIntplLookaheadStatus
        Dim state As Boolean

        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, status)
        state = Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CheckBufferOK", ret, False)

        Return status.RemainCommandCount

    End Function

    ''' <summary>
    ''' The constructor treats a result of 0 as no buffer created yet for the channel.
    ''' </summary>
    Public Function GetMaxBuffer() As UInt32
        Dim ret As Integer
        Dim status As New PathIntplLookaheadStatus
        Dim state As Boolean

        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, status)
        state = Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CheckBufferOK", ret, False)

        Return status.MaxBuffer

    End Function

    ''' <summary>
    ''' Queues a distance-triggered change of the output at byte Actual_Addr.CH and bit
    ''' Actual_Addr.No to bVal, placed by bOffsetToEnd with fPos_Offset as the trigger value. CByte
    ''' throws OverflowException if bVal or the bit number falls outside 0 to 255.
    ''' </summary>
    Private Sub Curve_Set_Cur_Trig_Output(ByVal bOffsetToEnd As Integer, ByVal fPos_Offset As Double, ByVal iIo_Out As GALVANO.Wmx_Y, ByVal bVal As Integer)
        Dim newPathCmdP As New PathIntplLookaheadCommandPoint()

        newPathCmdP.Type = PathIntplLookaheadSegmentType.PathIntplLookaheadSegment_SetOutputBit
        newPathCmdP.Data_SetOutputBit.ByteAddress = CUInt(iIo_Out.Actual_Addr.CH)
        newPathCmdP.Data_SetOutputBit.BitAddress = CByte(iIo_Out.Actual_Addr.No)
        newPathCmdP.Data_SetOutputBit.Value = CByte(bVal)
        newPathCmdP.Data_SetOutputBit.Source = PathIntplOutputSource.PathIntplOutputSource_Distance
        newPathCmdP.Data_SetOutputBit.TriggerValue = fPos_Offset

        Select Case bOffsetToEnd
            Case 0
                newPathCmdP.Data_SetOutputBit.Type = PathIntplOutputType.PathIntplOutputType_BeforeSegmentEnd
            Case 1
                newPathCmdP.Data_SetOutputBit.Type = PathIntplOutputType.PathIntplOutputType_AfterSegmentEnd
            Case Else
                newPathCmdP.Data_SetOutputBit.Type = PathIntplOutputType.PathIntplOutputType_AtSegmentStart
        End Select

        PathCommandPoint.Add(newPathCmdP)

    End Sub

    ''' <summary>
    ''' Same layout as the distance version, but codes 0 and 1 select the end-time trigger types, so
    ''' fTime_Offset acts as a time offset. Any other bOffsetToEnd falls back to segment start.
    ''' </summary>
    Private Sub Curve_Set_Cur_Trig_Output_Time(ByVal bOffsetToEnd As Integer, ByVal fTime_Offset As Double, ByVal iIo_Out As GALVANO.Wmx_Y, ByVal bVal As Integer)
        Dim newPathCmdP As New PathIntplLookaheadCommandPoint()

        newPathCmdP.Type = PathIntplLookaheadSegmentType.PathIntplLookaheadSegment_SetOutputBit
        newPathCmdP.Data_SetOutputBit.ByteAddress = CUInt(iIo_Out.Actual_Addr.CH)
        newPathCmdP.Data_SetOutputBit.BitAddress = CByte(iIo_Out.Actual_Addr.No)
        newPathCmdP.Data_SetOutputBit.Value = CByte(bVal)
        newPathCmdP.Data_SetOutputBit.Source = PathIntplOutputSource.PathIntplOutputSource_Distance
        newPathCmdP.Data_SetOutputBit.Type = PathIntplOutputType.PathIntplOutputType_AtSegmentStart
        newPathCmdP.Data_SetOutputBit.TriggerValue = fTime_Offset

        Select Case bOffsetToEnd
            Case 0
                newPathCmdP.Data_SetOutputBit.Type = PathIntplOutputType.PathIntplOutputType_BeforeSegmentEndTime
            Case 1
                newPathCmdP.Data_SetOutputBit.Type = PathIntplOutputType.PathIntplOutputType_AfterSegmentEndTime
            Case Else
                newPathCmdP.Data_SetOutputBit.Type = PathIntplOutputType.PathIntplOutputType_AtSegmentStart
        End Select

        PathCommandPoint.Add(newPathCmdP)

    End Sub

End Class
End Namespace
