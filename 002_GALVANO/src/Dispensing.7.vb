Imports Garretor.Motion.TrajectoryPlannings
Imports WMX3ApiCLR

Namespace GALVANO
Partial Public Class Dispensing
#Region "Dispensing_Origin_Member"
    '五轴计算用

#End Region
    ''' <summary>
    ''' Splits a segment of length L into valve on/off pairs about Distance apart, starting at
    ''' Actuate.Distance along the segment. Nothing is scheduled when ValveEN is off or L is below
    ''' 0.2.
    ''' </summary>
    Private Sub DistanceValveExecute(ByVal Valve As DistanceValve, ByVal Distance As Double, ByVal Vel As Double, ByVal L As Double)
        ' When ValveEN is False the whole body is skipped, so neither OutList nor the current
        ' curve gets any trigger, and the caller gets no sign of it.
        If (Me.ValveEN) Then
            '根据切割最大跨度切出所需段数，然后计算每次切割跨度
            Dim num As Integer = L / Distance
            ' The Double quotient is converted to Integer by rounding to the nearest whole number,
            ' with halves going to the even one: L = 12 and Distance = 5 give 2.4, so num = 2 and
            ' interval = 6; L = 17.5 gives 3.5, so num = 4 and the pairs end up closer than
            ' Distance. A Distance of 0 makes the quotient infinite, and the conversion then
            ' throws OverflowException. Short segments still get one pair: L = 2 with Distance = 5
            ' gives 0.4, which rounds to 0, so num is raised to 1 and interval becomes the whole
            ' of L.
            If num < 1 Then
                num = 1
            End If
            ' Pulse pattern for DistanceOut with offset 0, L = 10 and Distance = 5: num = 2 and
            ' interval = 5, so the valve goes on at 0 and 5 and off at 2.5 and 7.5. Other modes
            ' swap the points: on at 2.5 and 7.5, off at 0 and 5.
            Dim interval As Double = L / num
            ' This test comes after num and interval are worked out but before anything is queued,
            ' so a segment shorter than 0.2 gets no trigger at all.
            If L < 0.2 Then      '小于0.2mm 不用阀控制可直接输出 
                Exit Sub
            End If
            Dim delayTime As Double = Vel / interval

            Dim DM As Double = Valve.fFreq_Max
            ' Mode only decides where the triggers go. Both branches work out the same positions
            ' from the same inputs.
            Select Case Me.Mode
                ' In these modes the triggers are only stored in OutList. Conti_Lines later hands
                ' them to the planner as control points in the planned modes, and it clears the
                ' list in every mode. Other modes set the trigger on the current curve right away.
                Case TableMode.XYZC_Needle, TableMode.XYZC_Platform, TableMode.XYZCA
                    ' num is at least 1 by now, so this branch covers exactly num = 1. It queues
                    ' the same two points the loop below would give for i = 0, then returns.
                    If num <= 1 Then   '输出数量小于等于1，仅输出一个事件，事件前端直接执行
                        Select Case Me.Actuate.Mode
                            Case OutMode.DistanceOut
                                '输出
                                Me.OutList.Add(New OutType(Valve.Out, 1, Me.Actuate.Distance, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))  '当前位置
                                ' With Actuate.Distance = 2 and interval = 6, the on point is at 2
                                ' and the off point at 5.
                                Me.OutList.Add(New OutType(Valve.Out, 0, Me.Actuate.Distance + interval / 2, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))
                            Case Else
                                ' For any mode other than DistanceOut the on and off values trade
                                ' places, so the valve turns on at the half-interval point and off
                                ' at the start of the interval.
                                Me.OutList.Add(New OutType(Valve.Out, 1, Me.Actuate.Distance + interval / 2, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))  '当前位置
                                Me.OutList.Add(New OutType(Valve.Out, 0, Me.Actuate.Distance, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))
                        End Select
                        Exit Sub
                    End If
                    ' Each pass adds exactly two entries, on first and then off, so OutList grows
                    ' by 2 * num per call. With the swapped pattern, each off entry lies at a
                    ' smaller distance than the on entry added just before it.
                    For i As Integer = 0 To num - 1
                        Select Case Me.Actuate.Mode
                            Case OutMode.DistanceOut
                                '输出
                                Me.OutList.Add(New OutType(Valve.Out, 1, Me.Actuate.Distance + interval * i, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))  '当前位置
                                ' The off point sits half an interval after the on point. For
                                ' example, offset 0 and interval 4 put pulse i = 2 on at 8 and off
                                ' at 10.
                                Me.OutList.Add(New OutType(Valve.Out, 0, Me.Actuate.Distance + interval * i + interval / 2, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))
                            Case Else
                                Me.OutList.Add(New OutType(Valve.Out, 1, Me.Actuate.Distance + interval * i + interval / 2, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))  '当前位置
                                Me.OutList.Add(New OutType(Valve.Out, 0, Me.Actuate.Distance + interval * i, Me.Actuate.Mode, 0, 0, TrajectoryPlanning.ControlMode.ConnectPath))
                        End Select
                    Next
                Case Else
                    ' This uses the same single-pair rule as the stored branch, but the trigger is
                    ' set on the current curve at once through Curve_Set_Cur_Trig_Output, always
                    ' with False as the last argument.
                    If num <= 1 Then   '输出数量小于等于1，仅输出一个事件，事件前端直接执行
                        Select Case Me.Actuate.Mode
                            Case OutMode.DistanceOut
                                '输出
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance, Valve.Out, 1, False)  '当前位置
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance + interval / 2, Valve.Out, 0, False)
                            Case Else
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance + interval / 2, Valve.Out, 1, False)  '当前位置
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance, Valve.Out, 0, False)
                        End Select
                        Exit Sub
                    End If

                    ' The loop calls Curve_Set_Cur_Trig_Output 2 * num times, on before off for
                    ' each i, at the same positions the stored branch works out.
                    For i As Integer = 0 To num - 1
                        Select Case Me.Actuate.Mode
                            Case OutMode.DistanceOut
                                '输出
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance + interval * i, Valve.Out, 1, False)  '当前位置
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance + interval * i + interval / 2, Valve.Out, 0, False)
                            Case Else
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance + interval * i + interval / 2, Valve.Out, 1, False)  '当前位置
                                Curve_Set_Cur_Trig_Output(Me.Actuate.Mode, Me.Actuate.Distance + interval * i, Valve.Out, 0, False)
                        End Select
                    Next
            End Select


        End If
    End Sub
#Region "点线面"


    ''' <summary>
    ''' Queues one move from StartDot to EndDot. EndVel is the speed at the end point, with 0
    ''' meaning a stop there. The PLC must be running and the axes for the mode must be servo-on and
    ''' homed, or an ArgumentException is thrown.
    ''' </summary>
    Public Sub Conti_Lines(ByVal EndDot As DJ_Position, ByVal EndVel As Double)
        ' Only XY, XYZ, XYZC_Needle, XYZC_Platform and XYZCA are handled. For any other Mode no
        ' move is queued, yet the code after End Select still clears OutList and copies EndDot
        ' into StartDot.
        Select Case Me.Mode
            Case TableMode.XY
                ' The test uses Or, so every operand is evaluated. Any False among PLCRun and the
                ' X and Y servo flags throws before anything is queued.
                If PLC.PLCRun = False Or Me.AxisX.Servo_On = False Or Me.AxisY.Servo_On = False Then
                    ' A throw here or at any later check skips the clearing of OutList and the
                    ' update of StartDot at the end, so both keep their values from before the
                    ' call.
                    Throw New ArgumentException("轴没有打开且轴没有Servo ON，请运行PLC并Servo ON")
                End If

                '判断归原点和使能没有 
                If Me.AxisX.Home_OK = False Or Me.AxisY.Home_OK = False Then
                    ' Homing is checked only after the PLC and servo test, so a machine that fails
                    ' both checks reports the servo message.
                    Throw New ArgumentException("XY轴没有全部回原点,请回原")
                End If

                ' Zero is rejected as well as negative speeds.
                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("给点速度为负，请给正速度")
                End If
                '线性插补(压胶线)
                Dim CommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint
                ' In XY mode one linear segment is queued directly to PathCommandPoint. The
                ' trajectory planner and AddPath are not used here, so OutList is never turned
                ' into triggers in this mode.
                CommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeLinear
                CommandPoint.Data_Linear.AxisCount = 2
                CommandPoint.Data_Linear.Axis(0) = Me.AxisX.Num
                CommandPoint.Data_Linear.Axis(1) = Me.AxisY.Num
                ' Target = taught position + OriginPos1 + the offset selected by
                ' EndDot.MoveSelect. For example, X = 10 with origin 100 and offset 5 gives 115.
                CommandPoint.Data_Linear.Target(0) = EndDot.Position.X + Me.OriginPos1.X + Me.MoveOffset.X(EndDot.MoveSelect)
                CommandPoint.Data_Linear.Target(1) = EndDot.Position.Y + Me.OriginPos1.Y + Me.MoveOffset.Y(EndDot.MoveSelect)
                CommandPoint.SetSegmentCompositeVel = True
                ' The segment speed is EndDot.Vel. EndVel plays no part in this segment; it is
                ' used only for the sleep test and for StartDot.Vel.
                CommandPoint.SegmentCompositeVel = EndDot.Vel
                ' Every segment these methods queue uses CornerRadial as its smoothing radius.
                CommandPoint.SmoothRadius = Me.DJINIT.CornerRadial
                Me.PathCommandPoint.Add(CommandPoint)

                '如果是点点就增加sleep
                If EndVel = 0 Then
                    ' Only an EndVel of exactly 0 adds the zero-millisecond sleep segment after
                    ' the move. Any other value, however small, leaves the move followed directly
                    ' by whatever is queued next.
                    Dim Sleep As New AdvMotion.PathIntplLookaheadCommandPoint
                    Sleep.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeSleep
                    Sleep.Data_Sleep.Milliseconds = 0
                    Me.PathCommandPoint.Add(Sleep)
                End If
            Case TableMode.XYZ
                If PLC.PLCRun = False Or Me.AxisX.Servo_On = False Or Me.AxisY.Servo_On = False Or Me.AxisZ.Servo_On = False Then
                    Throw New ArgumentException("轴没有打开且轴没有Servo ON，请运行PLC并Servo ON")
                End If

                '判断归原点和使能有没有ON
                If Me.AxisX.Home_OK = False Or Me.AxisY.Home_OK = False Or Me.AxisZ.Home_OK = False Then
                    Throw New ArgumentException("XYZ轴没有全部回原点,请回原")
                End If
                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("给点速度为负，请给正速度")
                End If
                ' XYZ works like XY with a third axis: the Z target also gets OriginPos1.Z and the
                ' Z offset for EndDot.MoveSelect.
                Dim CommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint
                CommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeLinear
                CommandPoint.Data_Linear.AxisCount = 3
                CommandPoint.Data_Linear.Axis(0) = Me.AxisX.Num
                CommandPoint.Data_Linear.Axis(1) = Me.AxisY.Num
                CommandPoint.Data_Linear.Axis(2) = Me.AxisZ.Num
                CommandPoint.Data_Linear.Target(0) = EndDot.Position.X + Me.OriginPos1.X + Me.MoveOffset.X(EndDot.MoveSelect)
                CommandPoint.Data_Linear.Target(1) = EndDot.Position.Y + Me.OriginPos1.Y + Me.MoveOffset.Y(EndDot.MoveSelect)
                CommandPoint.Data_Linear.Target(2) = EndDot.Position.Z + Me.OriginPos1.Z + Me.MoveOffset.Z(EndDot.MoveSelect)
                CommandPoint.SetSegmentCompositeVel = True
                CommandPoint.SegmentCompositeVel = EndDot.Vel
                CommandPoint.SmoothRadius = Me.DJINIT.CornerRadial
                Me.PathCommandPoint.Add(CommandPoint)

                '如果是点点就增加sleep
                If EndVel = 0 Then
                    Dim Sleep As New AdvMotion.PathIntplLookaheadCommandPoint
                    Sleep.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeSleep
                    Sleep.Data_Sleep.Milliseconds = 0
                    Me.PathCommandPoint.Add(Sleep)
                End If
            ' The needle and platform variants share this path. They differ only in which rotary
            ' axis the planner links.
            Case TableMode.XYZC_Needle, TableMode.XYZC_Platform
                If PLC.PLCRun = False Or Me.AxisX.Servo_On = False Or Me.AxisY.Servo_On = False Or Me.AxisZ.Servo_On = False Or Me.AxisC.Servo_On = False Then
                    Throw New ArgumentException("轴没有打开且轴没有Servo ON，请运行PLC并Servo ON")
                End If

                '判断归原点和使能有没有ON
                If Me.AxisX.Home_OK = False Or Me.AxisY.Home_OK = False Or Me.AxisZ.Home_OK = False Or Me.AxisC.Home_OK = False Then
                    Throw New ArgumentException("XYCZ轴没有全部回原点,请回原")
                End If

                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("给点速度为负，请给正速度")
                End If
                ' The four-axis modes plan the segment instead of queueing it directly. StartDot
                ' and EndDot go into LinePoint, the planner fills LineResult.motionData with many
                ' points, and each point becomes its own linear segment.
                Dim LinePoint As New TrajectoryPlanning.InputParam

                ' Y and Z are negated for the planner, and OriginPos1 and MoveOffset are not
                ' added, unlike in XY and XYZ. The start key point takes StartDot's A, B and C, so
                ' StartDot must hold the previous end point for the planned path to join up.
                Dim LineResult As New TrajectoryPlanning.OutputParam

                '起点坐标入队列
                LinePoint.keyPoints.Add(New TrajectoryPlanning.XYZABC(Me.StartDot.Position.X, -Me.StartDot.Position.Y, -Me.StartDot.Position.Z, Me.StartDot.A, Me.StartDot.B, Me.StartDot.C, 0))

                '给点坐标入队列
                LinePoint.keyPoints.Add(New TrajectoryPlanning.XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, 0, 0, 0, 0))  '只用到了C轴，AB轴不参与计算，清零

                '速度参数(运动非运动对插补无用，只用于合成速度计算)
                LinePoint.velParam.Acc = Me.AxisX.Acc
                ' Deceleration also takes the X axis acceleration value, so both ramps use
                ' AxisX.Acc.
                LinePoint.velParam.Dec = Me.AxisX.Acc
                ' StartDot.Vel holds the EndVel of the previous call, so a segment that follows a
                ' stop is given 0 as its start speed.
                LinePoint.velParam.startVel = Me.StartDot.Vel
                LinePoint.velParam.runningVel = EndDot.Vel
                LinePoint.velParam.endVel = EndVel

                '角度分割精度(单位角度)
                LinePoint.deta_deg = 0.02

                '距离分割精度(单位影响工作效率)
                LinePoint.deta = Me.DJINIT.DotInterval

                ' The planner's base value is the start key point itself, with Y and Z already
                ' negated.
                LinePoint.baseValue = LinePoint.keyPoints(0)

                LinePoint.curveType = TrajectoryPlanning.PathIntplCurveType.Curve_Circle '曲线类型

                ' While AxisC_EndAngle is NaN, the tool angle starts from AxisC_StartAngle. After
                ' a planned segment, the last planned C is used instead, so consecutive segments
                ' chain the C angle.
                If Double.IsNaN(AxisC_EndAngle) Then
                    ' ReDim with upper bound 1 gives a two-element array: index 0 holds the needle
                    ' length and index 1 the start angle.
                    ReDim LinePoint.ToolLengthAndStartAngle(1)
                    LinePoint.ToolLengthAndStartAngle(0) = Me.NeedleLength
                    LinePoint.ToolLengthAndStartAngle(1) = Me.AxisC_StartAngle
                Else
                    ReDim LinePoint.ToolLengthAndStartAngle(1)
                    LinePoint.ToolLengthAndStartAngle(0) = Me.NeedleLength
                    LinePoint.ToolLengthAndStartAngle(1) = Me.AxisC_EndAngle
                End If

                '旋转轴连动
                Select Case Mode
                    ' The outer case admits only these two modes, so one of the two links is
                    ' always set: C for Needle, A for Platform.
                    Case TableMode.XYZC_Needle
                        LinePoint.RotateAxisConnectWith = TrajectoryPlanning.Axis.C
                    Case TableMode.XYZC_Platform
                        LinePoint.RotateAxisConnectWith = TrajectoryPlanning.Axis.A
                End Select


                ' OutList holds the triggers DistanceValveExecute stored for this segment, so it
                ' must be filled before this call. Each stored entry becomes one ControlPoint, in
                ' list order.
                If Me.OutList.Count > 0 Then
                    For i As Integer = 0 To Me.OutList.Count - 1
                        LinePoint.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(Me.OutList(i).Mode, Me.OutList(i).Value, Me.OutList(i).PulseNum, Me.OutList(i).OnValue, Me.OutList(i).OffValue))
                    Next
                End If

                '计算
                Dim ret As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(Me.iDMC, LinePoint, LineResult, TrajectoryPlanning.MachineType.四轴)
                ' Only codes below -1 count as failure. A result of -1, 0 or a positive code
                ' carries on with whatever motionData holds.
                If ret < -1 Then
                    Throw New ArgumentException("直线段轨迹规划失败，返回值是：" & ret.ToString())
                End If

                '下发点位
                Dim DotNum As Integer = LineResult.motionData.Count \ 1000
                ' Points are sent in chunks of 1000, with AddPath after each chunk. For example,
                ' 2500 points give DotNum = 2 and tail = 500, so passes i = 0, 1 and 2 send 1000,
                ' 1000 and 500 points. With 2000 points the last pass sends none but still calls
                ' AddPath, and with no points AddPath is called once with nothing new queued.
                Dim tail As Integer = LineResult.motionData.Count Mod 1000
                For i As Integer = 0 To DotNum
                    Dim dotnum1 As Integer
                    If i = DotNum Then
                        dotnum1 = tail
                    Else
                        dotnum1 = 1000
                    End If
                    For j As Integer = 0 To dotnum1 - 1
                        Dim CommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint
                        CommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeLinear
                        CommandPoint.Data_Linear.AxisCount = 4
                        CommandPoint.Data_Linear.Axis(0) = Me.AxisX.Num
                        CommandPoint.Data_Linear.Axis(1) = Me.AxisY.Num
                        CommandPoint.Data_Linear.Axis(2) = Me.AxisZ.Num
                        CommandPoint.Data_Linear.Axis(3) = Me.AxisC.Num
                        ' Index i * 1000 + j walks motionData in order across the chunks. The
                        ' planner's X, Y, Z and C go to the axes as they are, with no origin or
                        ' offset added here.
                        CommandPoint.Data_Linear.Target(0) = LineResult.motionData(i * 1000 + j).X
                        CommandPoint.Data_Linear.Target(1) = LineResult.motionData(i * 1000 + j).Y
                        CommandPoint.Data_Linear.Target(2) = LineResult.motionData(i * 1000 + j).Z
                        CommandPoint.Data_Linear.Target(3) = LineResult.motionData(i * 1000 + j).C
                        ' The per-point speed is the planner's velocityOf_5Axis value, not
                        ' EndDot.Vel.
                        CommandPoint.SegmentCompositeVel = LineResult.motionData(i * 1000 + j).velocityOf_5Axis
                        CommandPoint.SetSegmentCompositeVel = True
                        CommandPoint.SmoothRadius = Me.DJINIT.CornerRadial
                        ' This is overwritten for every point, so after the loop it holds the C of
                        ' the last point, and the next call starts from it.
                        Me.AxisC_EndAngle = LineResult.motionData(i * 1000 + j).C
                        Me.PathCommandPoint.Add(CommandPoint)
                        ' OutEx gets the chunk index, the index within the chunk and the whole
                        ' result, after the point has been added to PathCommandPoint.
                        Call OutEx(i, j, LineResult)
                    Next
                    Call AddPath(H)
                Next

                '如果是点点就增加sleep
                If EndVel = 0 Then
                    Dim Sleep As New AdvMotion.PathIntplLookaheadCommandPoint
                    Sleep.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeSleep
                    Sleep.Data_Sleep.Milliseconds = 0
                    Me.PathCommandPoint.Add(Sleep)
                End If

            ' XYZCA also checks axis A and plans for five axes. The C angle passed to the planner
            ' is 360 minus the taught value, so C = 90 becomes 270, for both the start and the end
            ' point.
            Case TableMode.XYZCA
                If PLC.PLCRun = False Or Me.AxisX.Servo_On = False Or Me.AxisY.Servo_On = False Or Me.AxisZ.Servo_On = False Or Me.AxisC.Servo_On = False Or Me.AxisA.Servo_On = False Then
                    Throw New ArgumentException("轴没有打开且轴没有Servo ON，请运行PLC并Servo ON")
                End If

                '判断归原点和使能有没有ON
                If Me.AxisX.Home_OK = False Or Me.AxisY.Home_OK = False Or Me.AxisZ.Home_OK = False Or Me.AxisC.Home_OK = False Or Me.AxisA.Home_OK = False Then
                    Throw New ArgumentException("XYCZ轴没有全部回原点,请回原")
                End If

                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("给点速度为负，请给正速度")
                End If
                Dim LinePoint As New TrajectoryPlanning.InputParam

                ' Unlike the four-axis case, the end key point keeps EndDot's own A and B, and no
                ' tool length, start angle or linked rotation axis is set on LinePoint.
                Dim LineResult As New TrajectoryPlanning.OutputParam

                '起点坐标入队列
                LinePoint.keyPoints.Add(New TrajectoryPlanning.XYZABC(Me.StartDot.Position.X, -Me.StartDot.Position.Y, -Me.StartDot.Position.Z, Me.StartDot.A, Me.StartDot.B, 360 - StartDot.C, 0))

                '给点坐标入队列
                LinePoint.keyPoints.Add(New TrajectoryPlanning.XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, EndDot.A, EndDot.B, 360 - EndDot.C, 0))

                '速度参数(运动非运动对插补无用，只用于合成速度计算)
                LinePoint.velParam.Acc = Me.AxisX.Acc
                LinePoint.velParam.Dec = Me.AxisX.Acc
                LinePoint.velParam.startVel = Me.StartDot.Vel
                LinePoint.velParam.runningVel = EndDot.Vel
                LinePoint.velParam.endVel = EndVel

                '角度分割精度(单位角度)
                LinePoint.deta_deg = 0.02

                '距离分割精度(单位影响工作效率)
                LinePoint.deta = Me.DJINIT.DotInterval

                ' The planner's reference here is the last axis position, not the start point.
                ' InitAxisPos is refreshed after each segment so the solution follows on from the
                ' previous one.
                LinePoint.baseValue = Me.InitPos(False)  '初始轴位置进行确定

                LinePoint.curveType = TrajectoryPlanning.PathIntplCurveType.Curve_Circle '曲线类型

                If Me.OutList.Count > 0 Then
                    For i As Integer = 0 To Me.OutList.Count - 1
                        LinePoint.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(Me.OutList(i).Mode, Me.OutList(i).Value, Me.OutList(i).PulseNum, Me.OutList(i).OnValue, Me.OutList(i).OffValue))
                    Next
                End If

                ' MachineType.五轴 selects the five-axis solution, where the four-axis modes pass
                ' 四轴.
                Dim ret As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(Me.iDMC, LinePoint, LineResult, TrajectoryPlanning.MachineType.五轴)

                '计算
                If ret < -1 Then
                    Throw New ArgumentException("直线段轨迹规划失败，返回值是：" & ret.ToString())
                End If

                '下发点位
                Dim DotNum As Integer = LineResult.motionData.Count \ 1000
                ' Chunking and indexing match the four-axis case: 1000 points per AddPath, and a
                ' last pass that may send no points.
                Dim tail As Integer = LineResult.motionData.Count Mod 1000
                For i As Integer = 0 To DotNum
                    Dim dotnum1 As Integer
                    If i = DotNum Then
                        dotnum1 = tail
                    Else
                        dotnum1 = 1000
                    End If
                    For j As Integer = 0 To dotnum1 - 1
                        Dim CommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint
                        CommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeLinear
                        CommandPoint.Data_Linear.AxisCount = 5
                        CommandPoint.Data_Linear.Axis(0) = Me.AxisX.Num
                        CommandPoint.Data_Linear.Axis(1) = Me.AxisY.Num
                        CommandPoint.Data_Linear.Axis(2) = Me.AxisZ.Num
                        CommandPoint.Data_Linear.Axis(3) = Me.AxisC.Num
                        CommandPoint.Data_Linear.Axis(4) = Me.AxisA.Num
                        CommandPoint.Data_Linear.Target(0) = LineResult.motionData(i * 1000 + j).X
                        CommandPoint.Data_Linear.Target(1) = LineResult.motionData(i * 1000 + j).Y
                        CommandPoint.Data_Linear.Target(2) = LineResult.motionData(i * 1000 + j).Z
                        CommandPoint.Data_Linear.Target(3) = LineResult.motionData(i * 1000 + j).C
                        ' Axis A is driven by the planner's B value, and InitAxisPos.A takes the
                        ' same B below.
                        CommandPoint.Data_Linear.Target(4) = LineResult.motionData(i * 1000 + j).B
                        CommandPoint.SegmentCompositeVel = LineResult.motionData(i * 1000 + j).velocityOf_5Axis
                        CommandPoint.SetSegmentCompositeVel = True
                        CommandPoint.SmoothRadius = Me.DJINIT.CornerRadial
                        Me.PathCommandPoint.Add(CommandPoint)
                        Call OutEx(i, j, LineResult)
                    Next
                    Call AddPath(H)
                Next

                ' With no planned points, InitAxisPos keeps its previous value.
                If LineResult.motionData.Count > 0 Then
                    '做连续是把轨迹最后的位置更新到初始轴位置
                    Me.InitAxisPos.X = LineResult.motionData(LineResult.motionData.Count - 1).X
                    ' Only the last planned point is kept. AxisC_EndAngle is not changed in this
                    ' mode, so it still holds whatever the last four-axis segment left there.
                    Me.InitAxisPos.Y = LineResult.motionData(LineResult.motionData.Count - 1).Y
                    Me.InitAxisPos.Z = LineResult.motionData(LineResult.motionData.Count - 1).Z
                    Me.InitAxisPos.C = LineResult.motionData(LineResult.motionData.Count - 1).C
                    Me.InitAxisPos.A = LineResult.motionData(LineResult.motionData.Count - 1).B
                End If

                '如果是点点就增加sleep
                If EndVel = 0 Then
                    Dim Sleep As New AdvMotion.PathIntplLookaheadCommandPoint
                    Sleep.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeSleep
                    Sleep.Data_Sleep.Milliseconds = 0
                    Me.PathCommandPoint.Add(Sleep)
                End If
        End Select

        '这一段最后要清除缓存的输出数据 固定用执行时间触发输出点的话 要移除不用的缓存点
        If Me.OutList.Count > 0 Then
            ' Clearing happens only when the call did not throw. After an exception the stored
            ' triggers stay, and the next planned segment receives them together with its own.
            Me.OutList.Clear()
        End If

        ' The end point becomes the next call's start point. Vel takes EndVel, so the next segment
        ' starts at this segment's end speed. MoveSelect takes MoveOffset.Num, not
        ' EndDot.MoveSelect.
        Me.StartDot.Position.X = EndDot.Position.X
        ' StartDot keeps the taught coordinates, not the targets shifted by origin or offset. The
        ' planned modes read it back in that form.
        Me.StartDot.Position.Y = EndDot.Position.Y
        Me.StartDot.Position.Z = EndDot.Position.Z
        Me.StartDot.A = EndDot.A
        Me.StartDot.B = EndDot.B
        Me.StartDot.C = EndDot.C
        Me.StartDot.Vel = EndVel
        Me.StartDot.Type = EndDot.Type
        Me.StartDot.MoveSelect = Me.MoveOffset.Num

    End Sub
    ''' <summary>
    ''' Moves straight to one five-axis point solved from EndDot, without the trajectory planner and
    ''' without valve triggers. It updates the same StartDot, InitAxisPos and PathCommandPoint as
    ''' Conti_Lines, so a following Conti_Lines call starts from this end point.
    ''' </summary>
    Public Sub Conti_DirectLine(ByVal EndDot As DJ_Position, ByVal EndVel As Double)
        ' Only XYZCA is handled. In any other mode the call does nothing, and StartDot is not
        ' updated either.
        Select Case Me.Mode
            Case TableMode.XYZCA
                If PLC.PLCRun = False Or Me.AxisX.Servo_On = False Or Me.AxisY.Servo_On = False Or Me.AxisZ.Servo_On = False Or Me.AxisC.Servo_On = False Or Me.AxisA.Servo_On = False Then
                    Throw New ArgumentException("轴没有打开且轴没有Servo ON，请运行PLC并Servo ON")
                End If

                '判断归原点和使能有没有ON
                If Me.AxisX.Home_OK = False Or Me.AxisY.Home_OK = False Or Me.AxisZ.Home_OK = False Or Me.AxisC.Home_OK = False Or Me.AxisA.Home_OK = False Then
                    Throw New ArgumentException("XYCZ轴没有全部回原点,请回原")
                End If

                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("给点速度为负，请给正速度")
                End If
                Dim InitPos As New TrajectoryPlanning.XYZABC
                Dim FinalPos As New TrajectoryPlanning.XYZABC
                ' The point is prepared as in the XYZCA case of Conti_Lines: Y and Z are negated,
                ' C is taken as 360 minus the taught value, and no origin or offset is added.
                InitPos.X = EndDot.Position.X
                InitPos.Y = -EndDot.Position.Y
                InitPos.Z = -EndDot.Position.Z
                InitPos.A = EndDot.A
                InitPos.B = EndDot.B
                InitPos.C = 360 - EndDot.C
                ' This solves the single point for five axes, using InitAxisPos as the reference,
                ' so the result follows on from the last axis position.
                TrajectoryPlanning.PosAngToAxis5Dot(Me.iDMC, InitPos, FinalPos, Me.InitAxisPos)   '五轴单点解算
                ' FinalPos receives the solved axis values, and one linear segment to them is
                ' queued at EndDot.Vel.
                Dim CommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint
                CommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeLinear
                CommandPoint.Data_Linear.AxisCount = 5
                CommandPoint.Data_Linear.Axis(0) = Me.AxisX.Num
                CommandPoint.Data_Linear.Axis(1) = Me.AxisY.Num
                CommandPoint.Data_Linear.Axis(2) = Me.AxisZ.Num
                CommandPoint.Data_Linear.Axis(3) = Me.AxisC.Num
                CommandPoint.Data_Linear.Axis(4) = Me.AxisA.Num
                CommandPoint.Data_Linear.Target(0) = FinalPos.X
                CommandPoint.Data_Linear.Target(1) = FinalPos.Y
                CommandPoint.Data_Linear.Target(2) = FinalPos.Z
                CommandPoint.Data_Linear.Target(3) = FinalPos.C
                ' Axis A again takes the solved B value.
                CommandPoint.Data_Linear.Target(4) = FinalPos.B
                CommandPoint.SegmentCompositeVel = EndDot.Vel
                CommandPoint.SetSegmentCompositeVel = True
                CommandPoint.SmoothRadius = Me.DJINIT.CornerRadial
                Me.PathCommandPoint.Add(CommandPoint)
                ' The move is queued and passed to AddPath at once. OutList is neither read nor
                ' cleared here, so any stored triggers wait for the next Conti_Lines call.
                Call AddPath(H)
                '用得到的轴坐标更新初始轴位置
                Me.InitAxisPos.X = FinalPos.X
                ' InitAxisPos takes this point's solved axis values after AddPath has been called,
                ' so the next five-axis solution starts from them.
                Me.InitAxisPos.Y = FinalPos.Y
                Me.InitAxisPos.Z = FinalPos.Z
                Me.InitAxisPos.C = FinalPos.C
                Me.InitAxisPos.A = FinalPos.B

                '如果是点点就增加sleep
                If EndVel = 0 Then
                    ' The sleep for EndVel = 0 is appended after AddPath has been called for this
                    ' move. The planned modes of Conti_Lines use the same order.
                    Dim Sleep As New AdvMotion.PathIntplLookaheadCommandPoint
                    Sleep.Type = AdvMotion.PathIntplLookaheadSegmentType.SegTypeSleep
                    Sleep.Data_Sleep.Milliseconds = 0
                    Me.PathCommandPoint.Add(Sleep)
                End If
                '把当前点坐标更新到起始点
                Me.StartDot.Position.X = EndDot.Position.X
                ' StartDot is updated exactly as at the end of Conti_Lines, with Vel set to EndVel
                ' and MoveSelect set to MoveOffset.Num.
                Me.StartDot.Position.Y = EndDot.Position.Y
                Me.StartDot.Position.Z = EndDot.Position.Z
                Me.StartDot.A = EndDot.A
                Me.StartDot.B = EndDot.B
                Me.StartDot.C = EndDot.C
                Me.StartDot.Vel = EndVel
                Me.StartDot.Type = EndDot.Type
                Me.StartDot.MoveSelect = Me.MoveOffset.Num
        End Select
    End Sub
#End Region

End Class
End Namespace
