' Drives an X and a Y axis along a queued path using WMX3 lookahead path interpolation on the
' channel given by iDMC. The constructor creates or recreates that channel's buffer. Curve_Param
' waits for both axes to stop, clears the path and sends the axis limits. Conti_Lines, BufDelay
' and Output_Out then add linear, sleep and output-bit points to a local list, and Execute sends
' that list to the controller in one command and starts it. The status getters and CheckBufferOK
' poll the channel, and Close clears the path and releases the shared AdvancedMotion object once
' no instance is left.
Imports System.Threading
Imports System.Threading.Thread

Imports WMX3ApiCLR

Namespace GALVANO
Public Class DispensingXY
	Public AxisX As Wmx_Axis
	Public AxisY As Wmx_Axis
	''' <summary>
	''' Channel index passed to every AdvMotion call, so each instance owns one lookahead buffer on
	''' the controller.
	''' </summary>
	Public ReadOnly iDMC As Integer

	''' <summary>
	''' Staging list of points built up by Conti_Lines, BufDelay and Output_Out. The controller sees
	''' these points only when Execute runs, and ClearPath empties the list.
	''' </summary>
	Private ReadOnly PathCommandPoint As List(Of AdvMotion.PathIntplLookaheadCommandPoint)

	''' <summary>
	''' Shared by all instances: the first constructor creates it and the last Close disposes it, so
	''' every instance uses the same object.
	''' </summary>
	Public Shared Property AdvancedMotion As AdvancedMotion

	''' <summary>
	''' Count of open instances. Close uses it to decide when the shared AdvancedMotion is disposed.
	''' </summary>
	Private Shared InstanceCount As Integer

	''' <summary>
	''' points sets the size of the controller buffer. The default is 10000.
	''' </summary>
	Public Sub New(AxisX As Wmx_Axis, AxisY As Wmx_Axis, iDMC As Integer, Optional points As UInteger = 10000)
		If AdvancedMotion Is Nothing Then AdvancedMotion = New AdvancedMotion(Wmx_ControlerBase.Wmx3Lib)
		Interlocked.Increment(InstanceCount)
		Me.AxisX = AxisX
		Me.AxisY = AxisY
		Me.iDMC = iDMC

		PathCommandPoint = New List(Of AdvMotion.PathIntplLookaheadCommandPoint)

		Dim ret As Integer
		' MaxBuffer 0 means the channel has no buffer yet, so one is created. Otherwise the old
		' buffer is cleared and freed first, so the new one always has the size given in points.
		If GetMaxBuffer() = 0 Then
			ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.iDMC, points)
			Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CreatePathIntplLookaheadBuffer", ret, False)
		Else
			ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(Me.iDMC)
			Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "ClearPathIntplLookahead", ret, False)
			ret = AdvancedMotion.AdvMotion.FreePathIntplLookaheadBuffer(Me.iDMC)
			Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "FreePathIntplLookaheadBuffer", ret, False)
			ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.iDMC, points)
			Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "CreatePathIntplLookaheadBuffer", ret, False)
		End If

		' Leaves the channel stopped and both the controller queue and the local list empty.
		Call ClearPath()
	End Sub


	Public Sub Close()
		Call ClearPath()
		' Only the instance whose decrement reaches 0 disposes the shared object. Any instance
		' still open after that would find AdvancedMotion set to Nothing.
		If Interlocked.Decrement(InstanceCount) = 0 Then
			AdvancedMotion.Dispose()
			AdvancedMotion = Nothing
		End If
	End Sub


	''' <summary>
	''' Returns the ErrProcess result for SetPathIntplLookaheadConfiguration. It blocks, polling
	''' each millisecond, until neither axis is running, and it discards any queued path before
	''' configuring.
	''' </summary>
	Public Function Curve_Param(Optional MaxVel As Double = 0.0, Optional SampleDistance As Double = 0.1, Optional AngleToleranceDegrees As Double = 1.0) As Boolean
		Dim config As New AdvMotion.PathIntplLookaheadConfiguration
		Dim ret As Integer
		While Not AxisFree()
			Thread.Sleep(1)
		End While

		Call ClearPath()

		config.AxisCount = 2
		config.Axis(0) = AxisX.Num
		config.Axis(1) = AxisY.Num

		config.AccLimit(0) = AxisX.Acc
		config.AccLimit(1) = AxisY.Acc

		' Converts MaxVel per minute into distance per second. For example, MaxVel 3000 with
		' TurnDistance 10 gives 3000 / 60 * 10 = 500.
		config.VelocityLimit(0) = AxisX.MaxVel / 60 * AxisX.TurnDistance
		config.VelocityLimit(1) = AxisY.MaxVel / 60 * AxisY.TurnDistance

		' The path acceleration reuses the X axis limit, and Y's acceleration does not enter it.
		config.CompositeAcc = AxisX.Acc

		' MaxVel 0 (the default) falls back to the X axis limit worked out above.
		If MaxVel = 0.0 Then
			config.CompositeVel = AxisX.MaxVel / 60 * AxisX.TurnDistance
		Else
			config.CompositeVel = MaxVel
		End If

		config.StopOnEmptyBuffer = True
		config.SampleDistance = SampleDistance	'放大/缩小直线插补下最大采样间隔，默认：10, 范围 0.01 ~ 1000
		config.AngleToleranceDegrees = AngleToleranceDegrees '放大/缩小直线插补下角度变化超出该角度时增加采样，默认：1, 范围 0.01 ~ 89.99.
		' With the default of 1.0 this is False, so the automatic angle slowdown turns on only for
		' values above 1.
		config.SetAngleTolerance = AngleToleranceDegrees > 1.0 '根据角度自动减速指令(SetCurveVelFactor),  默认：FALSE

		ret = AdvancedMotion.AdvMotion.SetPathIntplLookaheadConfiguration(iDMC, config)

		Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "SetPathIntplLookaheadConfiguration", ret, False)
	End Function


	''' <summary>
	''' PosEn chooses between position-triggered and time-triggered output. bOffsetToEnd and Offset
	''' are passed through unchanged, and the point is only queued until Execute runs.
	''' </summary>
	Public Sub Output_Out(Out As Wmx_Y, bOffsetToEnd As Integer, Offset As Double, State As Integer, Optional PosEn As Boolean = True)
		If PosEn = True Then
			Call Curve_Set_Cur_Trig_Output(bOffsetToEnd,
								Offset,
								Out,
								State)
		Else
			Call Curve_Set_Cur_Trig_Output_Time(bOffsetToEnd,
								Offset,
								Out,
								State)
		End If
	End Sub

	''' <summary>
	''' Queues one straight segment to an absolute X/Y target at speed Vel. It throws
	''' ArgumentException, before touching the list, if the PLC is not running, either servo is off,
	''' either axis is not homed, or Vel is zero or negative.
	''' </summary>
	Public Sub Conti_Lines(Position As BaseStructure.XYPosition, Vel As Double, EndVel As Double, Optional SmoothRadius As Double = 0.0)
		If (Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On) Then Throw New ArgumentException("当前PLC未运行或XY轴未上电")
		If (Not AxisX.Home_OK Or Not AxisY.Home_OK) Then Throw New ArgumentException("当前xy轴未确认原点状态")
		If Vel <= 0.0 Then Throw New ArgumentException("速度不正确")

		Dim point As New AdvMotion.PathIntplLookaheadCommandPoint
		'轴控指令位置
		point.Type = AdvMotion.PathIntplLookaheadSegmentType.WMX3Api_PathIntplSegmentLinear
		point.Data_Linear.AxisCount = 2
		point.Data_Linear.Axis(0) = AxisX.Num
		point.Data_Linear.Axis(1) = AxisY.Num
		point.Data_Linear.Target(0) = Position.X
		point.Data_Linear.Target(1) = Position.Y
		point.SetSegmentCompositeVel = True
		point.SegmentCompositeVel = Vel
		point.SmoothRadius = SmoothRadius
		PathCommandPoint.Add(point)

		' EndVel is only compared with 0. At 0 a zero-millisecond sleep point follows the line;
		' any other value adds nothing.
		If EndVel = 0.0 Then
			Dim point_delay As New AdvMotion.PathIntplLookaheadCommandPoint
			point_delay.Type = AdvMotion.PathIntplLookaheadSegmentType.WMX3Api_PathIntplSegmentSleep
			point_delay.Data_Sleep.Milliseconds = 0
			PathCommandPoint.Add(point_delay)
		End If
	End Sub

	''' <summary>
	''' A delay of 0 queues nothing. Any other value adds a sleep point of that many milliseconds.
	''' </summary>
	Public Sub BufDelay(delayTime As UInteger)
		If delayTime <> 0 Then
			Dim point_delay As New AdvMotion.PathIntplLookaheadCommandPoint
			point_delay.Type = AdvMotion.PathIntplLookaheadSegmentType.WMX3Api_PathIntplSegmentSleep
			point_delay.Data_Sleep.Milliseconds = delayTime
			PathCommandPoint.Add(point_delay)
		End If
	End Sub

	Public Sub Execute()
		Dim ret As Integer
		Dim command As New AdvMotion.PathIntplLookaheadCommand

		' With an empty list nothing is added, but StartPathIntplLookahead is still called, so
		' Execute can restart points already held by the controller.
		If PathCommandPoint.Count > 0 Then
			command.NumPoints = CUInt(PathCommandPoint.Count)
			' Copies the points in order, so the motion runs in the order the Add calls were made.
			For i = 0 To command.NumPoints - 1
				command.Point(i) = PathCommandPoint(i)
			Next
			' The local list is emptied only after a successful add, so points are kept and nothing
			' starts if AddPathIntplLookaheadCommand fails.
			ret = AdvancedMotion.AdvMotion.AddPathIntplLookaheadCommand(iDMC, command)
			If Not Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "AddPathIntplLookaheadCommand", ret, False) Then Return
			PathCommandPoint.Clear()
		End If

		ret = AdvancedMotion.AdvMotion.StartPathIntplLookahead(iDMC)
		Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "StartPathIntplLookahead", ret, False)
	End Sub

	''' <summary>
	''' Stops the channel only while it reports Running, then clears the controller queue and the
	''' local list. It always returns True, whatever ErrProcess reports.
	''' </summary>
	Private Function ClearPath() As Boolean
		Dim ret As Integer
		If GetState() = AdvMotion.PathIntplLookaheadState.WMX3Api_PathIntplLookaheadStateRunning Then
			ret = AdvancedMotion.AdvMotion.StopPathIntplLookahead(iDMC)
			Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "StopPathIntplLookahead", ret, False)
		End If
		ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(iDMC)
		Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "ClearPathIntplLookahead", ret, False)
		PathCommandPoint.Clear()
		Return True
	End Function

	''' <summary>
	''' True only when no commands remain, both axes are idle and the channel is not Running. If the
	''' status read fails, it returns True.
	''' </summary>
	Public Function CheckBufferOK() As Boolean
		Dim ret As Integer
		Dim state As New AdvMotion.PathIntplLookaheadStatus
		ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, state)
		If Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "GetPathIntplLookaheadStatus", ret, False) Then
			Return state.RemainCommandCount = 0 AndAlso AxisFree() AndAlso (GetState() <> AdvMotion.PathIntplLookaheadState.WMX3Api_PathIntplLookaheadStateRunning)
		Else
			Return True
		End If
	End Function

	Private Function AxisFree() As Boolean
		Return Not AxisX.Running AndAlso Not AxisY.Running
	End Function

	''' <summary>
	''' Each getter does its own status read. The ErrProcess result is ignored, so after a failed
	''' read the field comes from the freshly created status object.
	''' </summary>
	Public Function GetState() As AdvMotion.PathIntplLookaheadState
		Dim ret As Integer
		Dim state As New AdvMotion.PathIntplLookaheadStatus
		ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, state)
		Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "GetPathIntplLookaheadStatus", ret, False)
		Return state.State
	End Function

	Public Function GetFreeBuffer() As UInteger
		Dim ret As Integer
		Dim state As New AdvMotion.PathIntplLookaheadStatus
		ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, state)
		Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "GetPathIntplLookaheadStatus", ret, False)
		Return state.FreeBuffer
	End Function

	Public Function GetRemainCommandCount() As UInteger
		Dim ret As Integer
		Dim state As New AdvMotion.PathIntplLookaheadStatus
		ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, state)
		Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "GetPathIntplLookaheadStatus", ret, False)
		Return state.RemainCommandCount
	End Function

	Public Function GetMaxBuffer() As UInteger
		Dim ret As Integer
		Dim state As New AdvMotion.PathIntplLookaheadStatus
		ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, state)
		Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "GetPathIntplLookaheadStatus", ret, False)
		Return state.MaxBuffer
	End Function

	''' <summary>
	''' Queues a position-based output bit. Offset becomes TriggerValue, and bOffsetToEnd picks the
	''' mode: 0 is the current position plus an offset to the end, 1 is the current position to the
	''' end, and any other value uses the time-based type.
	''' </summary>
	Private Sub Curve_Set_Cur_Trig_Output(bOffsetToEnd As Integer,
										fPos_Offset As Double,
										iIo_Out As Wmx_Y,
										bVal As Integer)
		Dim SetOutputBitCommand As New AdvMotion.PathIntplLookaheadCommandPoint
		SetOutputBitCommand.Type = AdvMotion.PathIntplLookaheadSegmentType.WMX3Api_PathIntplSegmentSetOutputBit
		SetOutputBitCommand.Data_SetOutputBit.ByteAddress = iIo_Out.Actual_Addr.CH
		SetOutputBitCommand.Data_SetOutputBit.BitAddress = iIo_Out.Actual_Addr.No
		SetOutputBitCommand.Data_SetOutputBit.Value = bVal
		SetOutputBitCommand.Data_SetOutputBit.Source = AdvMotion.PathIntplOutputSource.WMX3Api_PathIntplOutputSourceTime

		SetOutputBitCommand.Data_SetOutputBit.TriggerValue = fPos_Offset

		Select Case bOffsetToEnd
			Case 0 '到终点Offset
				SetOutputBitCommand.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.WMX3Api_PathIntplOuputCurPosOffsetToEndExec
			Case 1 '到终点
				SetOutputBitCommand.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.WMX3Api_PathIntplOuputCurPosToEndExec

			Case Else  '绝对位置
				SetOutputBitCommand.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.WMX3Api_PathIntplOuputTimeBased
		End Select
		PathCommandPoint.Add(SetOutputBitCommand)
	End Sub
	Private Sub Curve_Set_Cur_Trig_Output_Time(bOffsetToEnd As Integer, fTime_Offset As Double, iIo_Out As Wmx_Y, bVal As Integer)
		Dim SetOutputBitCommand As New AdvMotion.PathIntplLookaheadCommandPoint
		SetOutputBitCommand.Type = AdvMotion.PathIntplLookaheadSegmentType.WMX3Api_PathIntplSegmentSetOutputBit
		SetOutputBitCommand.Data_SetOutputBit.ByteAddress = iIo_Out.Actual_Addr.CH
		SetOutputBitCommand.Data_SetOutputBit.BitAddress = iIo_Out.Actual_Addr.No
		SetOutputBitCommand.Data_SetOutputBit.Value = bVal
		SetOutputBitCommand.Data_SetOutputBit.Source = AdvMotion.PathIntplOutputSource.WMX3Api_PathIntplOutputSourceTime
		' This default matches the Case Else branch and is overwritten when bOffsetToEnd is 0 or
		' 1, which pick the time-based variants measured to the segment end.
		SetOutputBitCommand.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.WMX3Api_PathIntplOuputTimeBased
		SetOutputBitCommand.Data_SetOutputBit.TriggerValue = fTime_Offset

		Select Case bOffsetToEnd
			Case 0 '到终点Offset
				SetOutputBitCommand.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.WMX3Api_PathIntplOuputTimeBasedOffsetToEndExec
			Case 1 '到终点
				SetOutputBitCommand.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.WMX3Api_PathIntplOuputTimeBasedToEndExec

			Case Else  '绝对位置
				SetOutputBitCommand.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.WMX3Api_PathIntplOuputTimeBased
		End Select
		PathCommandPoint.Add(SetOutputBitCommand)

	End Sub

End Class
End Namespace
