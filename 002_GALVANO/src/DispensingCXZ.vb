' Queues and runs a blended C-X-Z path on one WMX3 path-interpolation lookahead channel, iDMC.
' Line segments, dwell points and output-bit switches are first collected in the local
' PathCommandPoint list, and Execute hands the whole list to the controller in one command and
' then starts the buffer. The constructor creates or rebuilds the controller buffer. Curve_Param
' must run before queueing, because it waits for the axes to stop, empties the local list and the
' controller buffer, and writes the axis and composite limits. All instances share one
' AdvancedMotion object, counted by InstanceCount.
Imports ControllerApi
Imports WMX3ApiCLR
Imports WMX3ApiCLR.AdvMotion

Namespace GALVANO
Public Class DispensingCXZ
    ''' <summary>
    ''' The order C, X, Z is fixed: the axes sit in slots 0, 1 and 2 in both the configuration
    ''' limits and every linear segment's targets.
    ''' </summary>
    Public AxisC, AxisX, AxisZ As Wmx_Axis
    ''' <summary>
    ''' Channel number passed to every AdvMotion call; the lookahead buffer is created, cleared and
    ''' queried per channel.
    ''' </summary>
    Public ReadOnly iDMC As Integer
    ''' <summary>
    ''' Staging list: queued points reach the controller only in Execute, which empties it after a
    ''' successful add; ClearPath also empties it.
    ''' </summary>
    Private ReadOnly PathCommandPoint As List(Of PathIntplLookaheadCommandPoint)

    Public Shared Property AdvancedMotion As AdvancedMotion
    ''' <summary>
    ''' Counts open instances; New raises it and Close lowers it, so the shared object is disposed
    ''' when the count returns to zero.
    ''' </summary>
    Private Shared InstanceCount As Integer

    ''' <summary>
    ''' AdvancedMotion is Shared: the first instance creates it and every later one uses it.
    ''' </summary>
    Public Sub New(AxisC As Wmx_Axis, AxisX As Wmx_Axis, AxisZ As Wmx_Axis, ByVal iDMC As Integer, Optional points As UInt32 = 10000)
        If AdvancedMotion Is Nothing Then AdvancedMotion = New AdvancedMotion(Wmx_ControlerBase.Wmx3Lib)
        Threading.Interlocked.Increment(InstanceCount)
        Me.AxisC = AxisC
        Me.AxisX = AxisX
        Me.AxisZ = AxisZ
        Me.iDMC = iDMC
        PathCommandPoint = New List(Of PathIntplLookaheadCommandPoint)()
        Dim ret As Integer
        ' A MaxBuffer of 0 means this channel has no lookahead buffer yet, so one is created with
        ' room for points entries; otherwise the old buffer is cleared, freed and created again so
        ' it gets the requested size and holds no leftover commands.
        If (GetMaxBuffer() = 0) Then
            '尚未建立Buffer
            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(iDMC, points)
            ' ErrProcess's result is ignored here, so construction continues even when a buffer
            ' call fails.
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(62998), ret, False, EncodedText.Get(62812), EncodedText.Get(66158), 45)
        Else
            '初始化需要重新建立Buffer 
            ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(63062), ret, False, EncodedText.Get(62812), EncodedText.Get(66158), 48)       '    清除Path Interpolation 缓冲区
            ret = AdvancedMotion.AdvMotion.FreePathIntplLookaheadBuffer(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(63112), ret, False, EncodedText.Get(62812), EncodedText.Get(66158), 50)     '   清除顺畅功能中参数缓冲区
            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(iDMC, points)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(62998), ret, False, EncodedText.Get(62812), EncodedText.Get(66158), 52)
        End If
        ' Stops a path that is still executing and leaves both the controller buffer and the local
        ' list empty.
        ClearPath()
    End Sub

    Public Sub Close()
        ' Stops and empties this channel before the instance count drops.
        ClearPath()
        ' The Shared AdvancedMotion that every instance uses is disposed only when the last instance closes.
        If Threading.Interlocked.Decrement(InstanceCount) = 0 Then
            AdvancedMotion.Dispose()
            AdvancedMotion = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 参数初始化
    ''' </summary>
    ''' <param name="C_MaxVel"></param>
    ''' <param name="SampleDistance"></param>
    ''' <param name="AngleToleranceDegrees"></param>
    ''' <returns></returns>
    Public Function Curve_Param(Optional ByVal C_MaxVel As Double = 0, Optional ByVal SampleDistance As Double = 0.1, Optional AngleToleranceDegrees As Double = 1) As Boolean
        ' Blocks, polling every 1 ms, until no axis reports Running, then calls ClearPath.
        ' Anything queued before this call is therefore discarded, so configure first and queue
        ' segments afterwards.
        Dim ret As Integer
        Dim config As New PathIntplLookaheadConfiguration
        While Not AxisFree()
            Threading.Thread.Sleep(1)
        End While
        ClearPath()
        config.AxisCount = 3
        config.Axis(0) = AxisC.Num
        config.Axis(1) = AxisX.Num
        config.Axis(2) = AxisZ.Num
        config.AccLimit(0) = AxisC.Acc
        config.AccLimit(1) = AxisX.Acc
        config.AccLimit(2) = AxisZ.Acc
        ' Each axis limit is MaxVel / 60 * TurnDistance; for example, MaxVel 3000 and TurnDistance
        ' 5 give 3000 / 60 * 5 = 250.
        config.VelocityLimit(0) = AxisC.MaxVel / 60 * AxisC.TurnDistance
        config.VelocityLimit(1) = AxisX.MaxVel / 60 * AxisX.TurnDistance
        config.VelocityLimit(2) = AxisZ.MaxVel / 60 * AxisZ.TurnDistance
        ' The composite acceleration takes the X axis value, not the largest of the three.
        config.CompositeAcc = AxisX.Acc
        ' A C_MaxVel of 0, the default, falls back to the C axis limit computed above; any other
        ' value is used as given.
        If C_MaxVel = 0 Then
            config.CompositeVel = AxisC.MaxVel / 60 * AxisC.TurnDistance
        Else
            config.CompositeVel = C_MaxVel
        End If
        config.StopOnEmptyBuffer = True
        config.SampleDistance = SampleDistance
        config.AngleToleranceDegrees = AngleToleranceDegrees
        ' The tolerance is switched on only above 1 degree, so the default of 1 leaves it off.
        config.SetAngleTolerance = AngleToleranceDegrees > 1
        ret = AdvancedMotion.AdvMotion.SetPathIntplLookaheadConfiguration(iDMC, config)
        ' Returns ErrProcess's verdict on the configuration call.
        Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(65736), ret, False, EncodedText.Get(66306), EncodedText.Get(66158), 103)
    End Function

    ''' <summary>
    ''' 输出，这里为脉冲输出，在运动上升梯度脉冲模式
    ''' 坐标位置触发运动
    ''' </summary>
    ''' <param name="Out"></param>
    ''' <param name="bOffsetToEnd"> 位置偏移类型 0 偏移当前位置 , 1  偏移终点位置 ,else 偏移起点位置</param>
    ''' <param name="Offset"></param>
    ''' <param name="State"></param>
    ''' <param name="PosEn">位置触发 还是 时间触发</param>
    Sub Output_Out(ByVal Out As Wmx_Y, ByVal bOffsetToEnd As Integer, ByVal Offset As Double, ByVal State As Integer, Optional ByVal PosEn As Boolean = True)
        ' Nothing is sent to the controller here; both paths append one SetOutputBit point to the
        ' local list, triggered by position when PosEn is True and by time otherwise.
        If PosEn Then
            Curve_Set_Cur_Trig_Output(bOffsetToEnd, Offset, Out, State)
        Else
            Curve_Set_Cur_Trig_Output_Time(bOffsetToEnd, Offset, Out, State)
        End If
    End Sub

    Public Sub Conti_Lines(ByVal Position As BaseStructure.CXZPosition, ByVal Vel As Double, ByVal EndVel As Double)
        ' Or evaluates every operand. Any failed check throws ArgumentException before anything is
        ' queued, so a rejected call leaves the list unchanged.
        If Not PLC.PLCRun Or Not AxisC.Servo_On Or Not AxisX.Servo_On Or Not AxisZ.Servo_On Then
            Throw New ArgumentException(EncodedText.Get(64310))
        End If
        If Not AxisC.Home_OK Or Not AxisX.Home_OK Or Not AxisZ.Home_OK Then
            Throw New ArgumentException(EncodedText.Get(64190))
        End If
        If Vel <= 0 Then
            Throw New ArgumentException(EncodedText.Get(64252))
        End If

        ' One linear point moves all three axes together to the given C, X, Z target at composite
        ' speed Vel.
        Dim PathIntplCMD As New PathIntplLookaheadCommandPoint
        PathIntplCMD.Type = PathIntplLookaheadSegmentType.Linear
        PathIntplCMD.Data_Linear.AxisCount = 3
        PathIntplCMD.Data_Linear.Axis(0) = AxisC.Num
        PathIntplCMD.Data_Linear.Axis(1) = AxisX.Num
        PathIntplCMD.Data_Linear.Axis(2) = AxisZ.Num
        PathIntplCMD.Data_Linear.Target(0) = Position.C
        PathIntplCMD.Data_Linear.Target(1) = Position.X
        PathIntplCMD.Data_Linear.Target(2) = Position.Z
        PathIntplCMD.SetSegmentCompositeVel = True
        PathIntplCMD.SegmentCompositeVel = Vel
        PathCommandPoint.Add(PathIntplCMD)
        '最后一段结尾速度为0
        If EndVel = 0 Then
            ' Only a zero EndVel has an effect: a 0 ms Sleep point follows the segment so the
            ' lookahead brings motion to rest at this target instead of blending into the next
            ' segment. A nonzero EndVel adds nothing.
            Dim action As New PathIntplLookaheadCommandPoint
            action.Type = PathIntplLookaheadSegmentType.Sleep
            action.Data_Sleep.Milliseconds = 0
            PathCommandPoint.Add(action)
        End If
    End Sub

    ''' <summary>
    ''' 2022.06.01
    ''' </summary>
    ''' <param name="delayTime">延时时间/ms</param>
    Public Sub BufDelay(ByVal delayTime As UInt32)
        ' A zero delay queues nothing, unlike Conti_Lines, which queues a 0 ms sleep to force a
        ' stop.
        If delayTime = 0 Then Exit Sub
        Dim PathIntplCMD As New PathIntplLookaheadCommandPoint
        PathIntplCMD.Type = PathIntplLookaheadSegmentType.Sleep
        PathIntplCMD.Data_Sleep.Milliseconds = delayTime
        PathCommandPoint.Add(PathIntplCMD)
    End Sub

    Public Sub Execute()
        Dim ret As Integer
        Dim pathIntplCMD As New PathIntplLookaheadCommand
        ' With an empty list the add step is skipped and only the start call runs, which starts
        ' whatever is already in the controller buffer.
        If PathCommandPoint.Count > 0 Then
            pathIntplCMD.NumPoints = PathCommandPoint.Count
            ' Points are copied in queue order, and that order is the order of execution.
            For i As Long = 0 To pathIntplCMD.NumPoints - 1
                pathIntplCMD.Point(i) = PathCommandPoint(i)
            Next
            ret = AdvancedMotion.AdvMotion.AddPathIntplLookaheadCommand(iDMC, pathIntplCMD)
            ' If the add fails, Execute returns without starting and keeps the list, so a later
            ' Execute sends the same points again.
            If Not Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(65658), ret, False, EncodedText.Get(65640), EncodedText.Get(66158), 179) Then Return
            '全部运动结束时，清空运动列表
            PathCommandPoint.Clear()
        End If
        ret = AdvancedMotion.AdvMotion.StartPathIntplLookahead(iDMC)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(63242), ret, False, EncodedText.Get(65640), EncodedText.Get(66158), 184)
    End Sub

    Private Sub ClearPath()
        Dim ret As Integer
        ' A path that is still Executing is stopped first; then the controller buffer and the
        ' local list are both cleared.
        Dim state As PathIntplLookaheadState = GetState()
        If state = PathIntplLookaheadState.Executing Then
            ret = AdvancedMotion.AdvMotion.StopPathIntplLookahead(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(63172), ret, False, EncodedText.Get(66068), EncodedText.Get(66158), 195)
        End If
        ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(iDMC)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(63062), ret, False, EncodedText.Get(66068), EncodedText.Get(66158), 199)       '    清除Path Interpolation 缓冲区
        PathCommandPoint.Clear()
    End Sub

    ''' <summary>
    ''' Returns True only when the status read succeeds, no commands remain, no axis is Running and
    ''' the state is not Executing; a failed read returns False.
    ''' </summary>
    Public Function CheckBufferOK() As Boolean
        Dim PathIntplState As New PathIntplLookaheadStatus
        Dim ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, PathIntplState)
        If Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(65832), ret, False, EncodedText.Get(65890), EncodedText.Get(66158), 211) Then
            ' GetState reads the status a second time, so this result combines two separate reads.
            Return PathIntplState.RemainCommandCount = 0 AndAlso AxisFree() AndAlso GetState() <> PathIntplLookaheadState.Executing
        End If
        Return False
    End Function

    Private Function AxisFree() As Boolean
        ' And evaluates all three Running flags; the result is True only when none of the axes is
        ' running.
        Return Not AxisC.Running And Not AxisX.Running And Not AxisZ.Running
    End Function

    Public Function GetState() As PathIntplLookaheadState
        Dim PathIntplState As New PathIntplLookaheadStatus
        Dim ret As Integer
        ' Here and in the getters below the read result is not checked, so after a failed read the
        ' value comes from the freshly created status object.
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, PathIntplState)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(65832), ret, False, EncodedText.Get(65920), EncodedText.Get(66158), 228)
        Return PathIntplState.State
    End Function

    Public Function GetFreeBuffer() As UInt32
        Dim PathIntplState As New PathIntplLookaheadStatus
        Dim ret As Integer
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, PathIntplState)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(65832), ret, False, EncodedText.Get(65940), EncodedText.Get(66158), 239)
        Return PathIntplState.FreeBuffer
    End Function

    Public Function GetRemainCommandCount() As UInt32 '未完成的指令数量  指令RunCmd完成时，PathIntplState.RemainCommandCount = 0； PathIntplState.FreeBuffer 减一，为剩余缓存空间；
        Dim PathIntplState As New PathIntplLookaheadStatus
        Dim ret As Integer
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, PathIntplState)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(65832), ret, False, EncodedText.Get(65970), EncodedText.Get(66158), 250)
        Return PathIntplState.RemainCommandCount
    End Function

    ''' <summary>
    ''' The constructor uses this to tell whether the channel already has a buffer; 0 means it has
    ''' none.
    ''' </summary>
    Public Function GetMaxBuffer() As UInt32
        Dim PathIntplState As New PathIntplLookaheadStatus
        Dim ret As Integer
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, PathIntplState)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, EncodedText.Get(65832), ret, False, EncodedText.Get(66040), EncodedText.Get(66158), 261)
        Return PathIntplState.MaxBuffer
    End Function

    ''' <summary>
    ''' 单个升降沿指令
    ''' </summary>
    ''' <param name="bOffsetToEnd"> 位置偏移类型 0 偏移当前位置 , 1  偏移终点位置 ,else 偏移起点位置</param>
    ''' <param name="fPos_Offset">偏移 单位 mm</param>
    ''' <param name="bVal">上升还是下降沿</param>
    Private Sub Curve_Set_Cur_Trig_Output(ByVal bOffsetToEnd As Integer, ByVal fPos_Offset As Double, ByVal iIo_Out As Wmx_Y, ByVal bVal As Integer)
        ' Builds one SetOutputBit point on the output's channel and bit. Mode 0 fires after
        ' fPos_Offset of the segment has been travelled, mode 1 fires when fPos_Offset remains to
        ' its end, and any other value fires immediately. For example, mode 1 with an offset of 2
        ' switches the bit with 2 units left.
        Dim PathIntplCMD As New PathIntplLookaheadCommandPoint
        PathIntplCMD.Type = PathIntplLookaheadSegmentType.SetOutputBit
        PathIntplCMD.Data_SetOutputBit.ByteAddress = iIo_Out.Actual_Addr.CH
        PathIntplCMD.Data_SetOutputBit.BitAddress = iIo_Out.Actual_Addr.No
        ' bVal is the level written to the bit when the point fires.
        PathIntplCMD.Data_SetOutputBit.Value = bVal
        PathIntplCMD.Data_SetOutputBit.Source = PathIntplOutputSource.IOOutput
        PathIntplCMD.Data_SetOutputBit.TriggerValue = fPos_Offset
        Select Case bOffsetToEnd
            Case 0 ' 0 偏移当前位置 , 1  偏移终点位置 ,else 偏移起点位置
                PathIntplCMD.Data_SetOutputBit.Type = PathIntplOutputType.CompletedDistance
            Case 1
                PathIntplCMD.Data_SetOutputBit.Type = PathIntplOutputType.RemainingDistance   ' 坐标偏移 按终点坐标 偏移
            Case Else
                PathIntplCMD.Data_SetOutputBit.Type = PathIntplOutputType.Immediate
        End Select
        PathCommandPoint.Add(PathIntplCMD)
    End Sub

    ''' <summary>
    ''' 位置同步OUT 单个电平指令
    ''' </summary>
    ''' <param name="bOffsetToEnd"> 位置偏移类型 0 偏移当前位置 , 1  偏移终点位置 ,else 偏移起点位置</param>
    ''' <param name="fTime_Offset">延时时间 ms</param>
    ''' <param name="bVal">电平</param>
    Private Sub Curve_Set_Cur_Trig_Output_Time(ByVal bOffsetToEnd As Integer, ByVal fTime_Offset As Double, ByVal iIo_Out As Wmx_Y, ByVal bVal As Integer)
        ' Time counterpart of the method above: mode 0 uses CompletedTime, mode 1 RemainingTime
        ' and anything else Immediate, with fTime_Offset in ms as the trigger value. For example,
        ' mode 0 with 50 switches the bit 50 ms into the segment.
        Dim PathIntplCMD As New PathIntplLookaheadCommandPoint
        PathIntplCMD.Type = PathIntplLookaheadSegmentType.SetOutputBit
        PathIntplCMD.Data_SetOutputBit.ByteAddress = iIo_Out.Actual_Addr.CH
        PathIntplCMD.Data_SetOutputBit.BitAddress = iIo_Out.Actual_Addr.No
        PathIntplCMD.Data_SetOutputBit.Value = bVal
        PathIntplCMD.Data_SetOutputBit.Source = PathIntplOutputSource.IOOutput
        PathIntplCMD.Data_SetOutputBit.Type = PathIntplOutputType.Immediate
        PathIntplCMD.Data_SetOutputBit.TriggerValue = fTime_Offset
        Select Case bOffsetToEnd
            Case 0 ' 0 偏移当前位置 , 1  偏移终点位置 ,else 偏移起点位置
                PathIntplCMD.Data_SetOutputBit.Type = PathIntplOutputType.CompletedTime
            Case 1
                PathIntplCMD.Data_SetOutputBit.Type = PathIntplOutputType.RemainingTime   ' 时间偏移 按终点 偏移
            Case Else
                PathIntplCMD.Data_SetOutputBit.Type = PathIntplOutputType.Immediate
        End Select

        PathCommandPoint.Add(PathIntplCMD)
    End Sub

End Class
End Namespace
