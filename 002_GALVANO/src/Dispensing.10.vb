' Turns a list of dispensing points into WMX3 path-interpolation lookahead commands.
' Conti_SpaceArc checks that the servos are on and the axes are homed, then sends the start point
' and the given points to TrajectoryPlanning as a spline. It appends one linear command per
' planned sample to PathCommandPoint and calls AddPath after each chunk of up to 1000. For every
' sample, OutEx inserts SetOutputBit commands at the sample indices the planner reported for each
' OutList entry. Each call starts from the StartDot left by the previous call, clears OutList and
' moves StartDot to its last point; BufDelay and Output_Valve add sleeps or valve outputs between
' paths.
Imports kintaidotnetxl.Math3D
Imports GALVANO.PLC
Imports System.Xml.Serialization
Imports Garretor.App.WMX3
Imports Garretor.Core
Imports Garretor.Motion.WMX3
Imports Garretor.Motion.TrajectoryPlannings

Namespace GALVANO
Partial Public Class Dispensing
#Region "Dsp_Wmx_GY.vb"
#End Region




    ''' <summary>
    ''' 复合运动-一般曲线，可以有多点，速度一致
    ''' </summary>
    Public Sub Conti_SpaceArc(Dot As List(Of DJ_Position), EndVel As Double)
        ' Mode picks the axis set, the sign and offset handling of targets, and the planner
        ' machine type; a Mode matching no case queues nothing but still clears OutList and moves
        ' StartDot below.
        Select Case Mode
            Case TableMode.XY
                Dim Axis_List As New List(Of Wmx_Axis) From {AxisX, AxisY}

                ' Or does not short-circuit, so every flag is read before the throw; any disabled
                ' axis or a stopped PLC aborts before anything is queued.
                If Not PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Then Throw New ArgumentException("该轴未使能")
                If Not Axis_List(0).Home_OK Or Not Axis_List(1).Home_OK Then Throw New ArgumentException("有轴未归零")
                ' Only the last point's Vel is checked because it becomes the running speed for
                ' the whole path; an empty Dot list fails here with an index error rather than
                ' this message.
                If Dot(Dot.Count - 1).Vel <= 0 Then Throw New ArgumentException("请检查走胶连续点速度中最后一点速度是否为正值")
                ' 轨迹规划
                Dim inputParam As New TrajectoryPlanning.InputParam
                Dim outputParam As New TrajectoryPlanning.OutputParam

                '此方法只适合第一段没有拐点的情况(this method is only suitable for situations where the first segment has no inflection points)
                For i = 0 To Dot.Count

                    ' Keypoint 0 is StartDot, where the previous call ended, followed by every Dot
                    ' in order, so three Dots give four keypoints; Y and Z are negated before
                    ' planning.
                    If i = 0 Then
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                    Else
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot(i - 1).Position.X, -Dot(i - 1).Position.Y, -Dot(i - 1).Position.Z, Dot(i - 1).A, Dot(i - 1).B, Dot(i - 1).C, 0))
                    End If
                Next

                ' Acceleration and deceleration are both taken from AxisX.Acc; velocities set on
                ' intermediate Dots are not used.
                inputParam.velParam.Acc = AxisX.Acc
                inputParam.velParam.Dec = AxisX.Acc
                inputParam.velParam.startVel = StartDot.Vel
                ' Planning goes from startVel (the previous call's EndVel) up to runningVel and
                ' finishes at EndVel.
                inputParam.velParam.runningVel = Dot(Dot.Count - 1).Vel
                inputParam.velParam.endVel = EndVel
                inputParam.deta_deg = 0.02
                inputParam.deta = DJINIT.DotInterval
                inputParam.baseValue = InitPos(False)
                inputParam.curveType = TrajectoryPlanning.PathIntplCurveType.Spline

                ' Each OutList entry becomes a planner control point in the same order, so index L
                ' in OutEx refers to the same entry here.
                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        inputParam.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If

                ' Although the XY table drives only two axes, the keypoints still carry Z, and the
                ' ThreeAxis planner is used; its return code is not checked in this case.
                TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, inputParam, outputParam, TrajectoryPlanning.MachineType.ThreeAxis)

                ' Splits the samples into chunks of 1000; for example, 2350 samples give count 2
                ' and remainder 350, so passes 0 and 1 take indices 0–999 and 1000–1999 and pass 2
                ' takes 2000–2349.
                Dim count As Integer = outputParam.motionData.Count \ 1000, remainder As Integer = outputParam.motionData.Count Mod 1000
                For m As Integer = 0 To count Step 1
                    Dim tempcount As Integer
                    ' Only the final pass uses the remainder; with exactly 2000 samples the third
                    ' pass adds no points but AddPath is still called.
                    If m = count Then
                        tempcount = remainder
                    Else tempcount = 1000
                    End If
                    For z As Integer = 0 To tempcount - 1 Step 1
                        Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                        tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Linear
                        tempType.Data_Linear.AxisCount = 2
                        tempType.Data_Linear.Axis(0) = AxisX.Num
                        tempType.Data_Linear.Axis(1) = AxisY.Num
                        ' The planner output is flipped back (Y negated) and shifted by OriginPos1
                        ' plus the MoveOffset entry selected by EndDot.MoveSelect to get machine
                        ' coordinates.
                        tempType.Data_Linear.Target(0) = outputParam.motionData(m * 1000 + z).X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                        tempType.Data_Linear.Target(1) = -outputParam.motionData(m * 1000 + z).Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                        ' Each sample carries its own planned speed, so the controller follows the
                        ' planner's acceleration profile instead of one fixed feed.
                        tempType.SegmentCompositeVel = outputParam.motionData(m * 1000 + z).velocityOf_5Axis
                        tempType.SetSegmentCompositeVel = True
                        tempType.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(tempType)

                        '添加输出指令
                        OutEx(m, z, outputParam)
                    Next
                    ' AddPath is called with H after every chunk, which means PathCommandPoint is
                    ' handed over in batches of at most 1000 linear points plus any outputs
                    ' inserted between them.
                    AddPath(H)
                Next
                ' Only when the path ends at rest is a zero-millisecond Sleep segment queued after
                ' the last linear point.
                If EndVel = 0 Then
                    Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    tempType.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(tempType)
                End If
            ' Same flow as XY with Z added: three axes enabled and homed, three linear targets,
            ' and Z flipped back and offset like Y.
            Case TableMode.XYZ
                Dim Axis_List As New List(Of Wmx_Axis) From {AxisX, AxisY, AxisZ}

                If Not PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Then Throw New ArgumentException("该轴未使能")
                If Not Axis_List(0).Home_OK Or Not Axis_List(1).Home_OK Or Not Axis_List(2).Home_OK Then Throw New ArgumentException("有轴未归零")
                If Dot(Dot.Count - 1).Vel <= 0 Then Throw New ArgumentException("请检查走胶连续点速度中最后一点速度是否为正值")
                ' 轨迹规划
                Dim inputParam As New TrajectoryPlanning.InputParam
                Dim outputParam As New TrajectoryPlanning.OutputParam
                For i = 0 To Dot.Count
                    If i = 0 Then
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                    Else
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot(i - 1).Position.X, -Dot(i - 1).Position.Y, -Dot(i - 1).Position.Z, Dot(i - 1).A, Dot(i - 1).B, Dot(i - 1).C, 0))
                    End If
                Next

                inputParam.velParam.Acc = AxisX.Acc
                inputParam.velParam.Dec = AxisX.Acc
                inputParam.velParam.startVel = StartDot.Vel
                inputParam.velParam.runningVel = Dot(Dot.Count - 1).Vel
                inputParam.velParam.endVel = EndVel
                inputParam.deta_deg = 0.02
                inputParam.deta = DJINIT.DotInterval
                inputParam.baseValue = InitPos(False)
                inputParam.curveType = TrajectoryPlanning.PathIntplCurveType.Spline

                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        inputParam.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If

                TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, inputParam, outputParam, TrajectoryPlanning.MachineType.ThreeAxis)

                Dim count As Integer = outputParam.motionData.Count \ 1000, remainder As Integer = outputParam.motionData.Count Mod 1000
                For m As Integer = 0 To count Step 1
                    Dim tempcount As Integer
                    If m = count Then
                        tempcount = remainder
                    Else tempcount = 1000
                    End If
                    For z As Integer = 0 To tempcount - 1 Step 1
                        Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                        tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Linear
                        tempType.Data_Linear.AxisCount = 3
                        tempType.Data_Linear.Axis(0) = AxisX.Num
                        tempType.Data_Linear.Axis(1) = AxisY.Num
                        tempType.Data_Linear.Axis(2) = AxisZ.Num
                        tempType.Data_Linear.Target(0) = outputParam.motionData(m * 1000 + z).X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                        tempType.Data_Linear.Target(1) = -outputParam.motionData(m * 1000 + z).Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                        ' Z was negated for planning and is negated again here before OriginPos1.Z
                        ' and MoveOffset are added.
                        tempType.Data_Linear.Target(2) = -outputParam.motionData(m * 1000 + z).Z + OriginPos1.Z + MoveOffset.Z(EndDot.MoveSelect)

                        tempType.SegmentCompositeVel = outputParam.motionData(m * 1000 + z).velocityOf_5Axis
                        tempType.SetSegmentCompositeVel = True
                        tempType.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(tempType)

                        ''添加输出指令
                        OutEx(m, z, outputParam)

                    Next
                    AddPath(H)
                Next
                If EndVel = 0 Then
                    Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    tempType.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(tempType)
                End If
            ' Needle and Platform share this branch; they differ only in RotateAxisConnectWith,
            ' and the planner output is used as axis targets with no sign flip or offset.
            Case TableMode.XYZC_Needle, TableMode.XYZC_Platform
                Dim Axis_List As New List(Of Wmx_Axis) From {AxisX, AxisY, AxisZ, AxisC}

                If Not PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Or Not AxisC.Servo_On Then Throw New ArgumentException("该轴未使能")
                If Not Axis_List(0).Home_OK Or Not Axis_List(1).Home_OK Or Not Axis_List(2).Home_OK Or Not Axis_List(3).Home_OK Then Throw New ArgumentException("有轴未归零")
                ' The last Dot's Vel is checked here, since it is used as the running speed
                ' below.
                If Dot(Dot.Count - 1).Vel <= 0 Then Throw New ArgumentException("请检查速度是否为正值")
                ' 轨迹规划
                Dim inputParam As New TrajectoryPlanning.InputParam
                Dim outputParam As New TrajectoryPlanning.OutputParam
                For i = 0 To Dot.Count
                    If i = 0 Then
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                    Else
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot(i - 1).Position.X, -Dot(i - 1).Position.Y, -Dot(i - 1).Position.Z, Dot(i - 1).A, Dot(i - 1).B, Dot(i - 1).C, 0))
                    End If
                Next

                inputParam.velParam.Acc = AxisX.Acc
                inputParam.velParam.Dec = AxisX.Acc
                inputParam.velParam.startVel = StartDot.Vel
                inputParam.velParam.runningVel = Dot(Dot.Count - 1).Vel
                inputParam.velParam.endVel = EndVel
                inputParam.deta_deg = 0.02
                inputParam.deta = DJINIT.DotInterval
                ' Unlike the other modes, the base value is the start keypoint itself rather than
                ' InitPos(False).
                inputParam.baseValue = inputParam.keyPoints.Item(0)
                inputParam.curveType = TrajectoryPlanning.PathIntplCurveType.Spline
                ' A NaN end angle means no earlier rotary path has recorded a C angle, so the
                ' configured start angle is used; otherwise planning continues from the C angle
                ' where the last path ended.
                If Double.IsNaN(AxisC_EndAngle) Then '没有结束角度，说明还在上一段运动中，使用起点
                    inputParam.ToolLengthAndStartAngle = New Double() {NeedleLength, AxisC_StartAngle}
                Else '使用结束之后的C轴角度
                    inputParam.ToolLengthAndStartAngle = New Double() {NeedleLength, AxisC_EndAngle}
                End If

                ' Needle ties the rotation to X_Y_Z and Platform to X_Y_Z_C; any other Mode cannot
                ' reach this branch.
                Select Case Mode
                    Case TableMode.XYZC_Needle
                        inputParam.RotateAxisConnectWith = TrajectoryPlanning.Axis.X_Y_Z
                    Case TableMode.XYZC_Platform
                        inputParam.RotateAxisConnectWith = TrajectoryPlanning.Axis.X_Y_Z_C

                End Select

                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        inputParam.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If

                Dim rotateValue As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, inputParam, outputParam, TrajectoryPlanning.MachineType.XYCZCRotate)
                ' Only codes below -1 abort; a return of -1 or higher falls through and the output
                ' is used.
                If rotateValue < -1 Then
                    Throw New ArgumentException("TrajectoryPlanning.RobotTrajectoryPlanningFunc Fail " + rotateValue.ToString())
                End If

                Dim count As Integer = outputParam.motionData.Count \ 1000, remainder As Integer = outputParam.motionData.Count Mod 1000
                For m As Integer = 0 To count Step 1
                    Dim tempcount As Integer
                    If m = count Then
                        tempcount = remainder
                    Else tempcount = 1000
                    End If
                    For z As Integer = 0 To tempcount - 1 Step 1

                        Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                        tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Linear
                        tempType.Data_Linear.AxisCount = 4
                        tempType.Data_Linear.Axis(0) = AxisX.Num
                        tempType.Data_Linear.Axis(1) = AxisY.Num
                        tempType.Data_Linear.Axis(2) = AxisZ.Num
                        tempType.Data_Linear.Axis(3) = AxisC.Num
                        ' The XYZC planner returns machine positions directly, so X, Y, Z and C go
                        ' to the axes unchanged.
                        tempType.Data_Linear.Target(0) = outputParam.motionData(m * 1000 + z).X
                        tempType.Data_Linear.Target(1) = outputParam.motionData(m * 1000 + z).Y
                        tempType.Data_Linear.Target(2) = outputParam.motionData(m * 1000 + z).Z
                        tempType.Data_Linear.Target(3) = outputParam.motionData(m * 1000 + z).C
                        tempType.SegmentCompositeVel = outputParam.motionData(m * 1000 + z).velocityOf_5Axis
                        tempType.SetSegmentCompositeVel = True
                        tempType.SmoothRadius = DJINIT.CornerRadial
                        ' Overwritten for every sample, so after the loop it holds the C of the
                        ' last planned point, which the next call reads as its start angle.
                        AxisC_EndAngle = outputParam.motionData(m * 1000 + z).C
                        PathCommandPoint.Add(tempType)

                        ''添加输出指令
                        OutEx(m, z, outputParam)

                    Next
                    AddPath(H)
                Next

                If EndVel = 0 Then
                    Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    tempType.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(tempType)
                End If


            ' Five-axis mode: C is passed to the planner as 360 minus C, and any negative planner
            ' return aborts before commands are queued.
            Case TableMode.XYZCA
                Dim Axis_List As New List(Of Wmx_Axis) From {AxisX, AxisY, AxisZ, AxisC, AxisA}

                If Not PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Or Not AxisC.Servo_On Or Not AxisA.Servo_On Then Throw New ArgumentException("该轴未使能")
                If Not Axis_List(0).Home_OK Or Not Axis_List(1).Home_OK Or Not Axis_List(2).Home_OK Or Not Axis_List(3).Home_OK Or Not Axis_List(4).Home_OK Then Throw New ArgumentException("有轴未归零")
                If Dot(Dot.Count - 1).Vel <= 0 Then Throw New ArgumentException("请检查走胶连续点速度中最后一点速度是否为正值")

                ' 轨迹规划
                Dim inputParam As New TrajectoryPlanning.InputParam
                Dim outputParam As New TrajectoryPlanning.OutputParam


                For i = 0 To Dot.Count
                    If i = 0 Then
                        ' The C angle is mirrored as 360 - C, so a stored C of 90 is planned as
                        ' 270; the same is done for every Dot.
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, 360 - StartDot.C, 0))
                    Else
                        inputParam.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot(i - 1).Position.X, -Dot(i - 1).Position.Y, -Dot(i - 1).Position.Z, Dot(i - 1).A, Dot(i - 1).B, 360 - Dot(i - 1).C, 0))
                    End If
                Next

                inputParam.velParam.Acc = AxisX.Acc
                inputParam.velParam.Dec = AxisX.Acc
                inputParam.velParam.startVel = StartDot.Vel
                inputParam.velParam.runningVel = Dot(Dot.Count - 1).Vel
                inputParam.velParam.endVel = EndVel
                inputParam.deta_deg = 0.02
                inputParam.deta = DJINIT.DotInterval
                inputParam.baseValue = InitPos(False)
                inputParam.curveType = TrajectoryPlanning.PathIntplCurveType.Spline

                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        inputParam.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If

                Dim returnValue As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, inputParam, outputParam, TrajectoryPlanning.MachineType.XYCZCARotate)

                If returnValue < 0 Then
                    Throw New ArgumentException("TrajectoryPlanning.RobotTrajectoryPlanningFunc Fail " + returnValue.ToString())
                End If

                Dim count As Integer = outputParam.motionData.Count \ 1000, remainder As Integer = outputParam.motionData.Count Mod 1000
                For m As Integer = 0 To count Step 1
                    Dim tempcount As Integer
                    If m = count Then
                        tempcount = remainder
                    Else tempcount = 1000
                    End If
                    For z As Integer = 0 To tempcount - 1 Step 1
                        Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                        tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Linear
                        tempType.Data_Linear.AxisCount = 5
                        tempType.Data_Linear.Axis(0) = AxisX.Num
                        tempType.Data_Linear.Axis(1) = AxisY.Num
                        tempType.Data_Linear.Axis(2) = AxisZ.Num
                        tempType.Data_Linear.Axis(3) = AxisC.Num
                        tempType.Data_Linear.Axis(4) = AxisA.Num
                        tempType.Data_Linear.Target(0) = outputParam.motionData(m * 1000 + z).X
                        tempType.Data_Linear.Target(1) = outputParam.motionData(m * 1000 + z).Y
                        tempType.Data_Linear.Target(2) = outputParam.motionData(m * 1000 + z).Z
                        tempType.Data_Linear.Target(3) = outputParam.motionData(m * 1000 + z).C
                        ' The A axis is driven from the planner's B output, and the same mapping
                        ' is used when InitAxisPos.A is stored below.
                        tempType.Data_Linear.Target(4) = outputParam.motionData(m * 1000 + z).B
                        tempType.SegmentCompositeVel = outputParam.motionData(m * 1000 + z).velocityOf_5Axis
                        tempType.SetSegmentCompositeVel = True
                        tempType.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(tempType)

                        ''添加输出指令
                        OutEx(m, z, outputParam)

                    Next

                    AddPath(H)
                Next


                ' Stores the last planned machine position in InitAxisPos; this is skipped when
                ' the planner returned no samples.
                If outputParam.motionData.Count > 0 Then
                    InitAxisPos.X = outputParam.motionData(outputParam.motionData.Count - 1).X
                    InitAxisPos.Y = outputParam.motionData(outputParam.motionData.Count - 1).Y
                    InitAxisPos.Z = outputParam.motionData(outputParam.motionData.Count - 1).Z
                    InitAxisPos.C = outputParam.motionData(outputParam.motionData.Count - 1).C
                    InitAxisPos.A = outputParam.motionData(outputParam.motionData.Count - 1).B
                End If

                If EndVel = 0 Then
                    Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    tempType.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(tempType)
                End If

        End Select

        ' Outputs belong only to the path just queued, so OutList is emptied and the next call
        ' starts without pending outputs.
        If OutList.Count > 0 Then
            OutList.Clear()
        End If

        ' StartDot moves to the last Dot, so the next Conti_SpaceArc call begins its keypoints
        ' where this path ended.
        StartDot.Position.X = Dot(Dot.Count - 1).Position.X
        StartDot.Position.Y = Dot(Dot.Count - 1).Position.Y
        StartDot.Position.Z = Dot(Dot.Count - 1).Position.Z

        StartDot.A = Dot(Dot.Count - 1).A
        StartDot.B = Dot(Dot.Count - 1).B
        StartDot.C = Dot(Dot.Count - 1).C
        ' The end speed of this path becomes the start speed of the next one, which keeps
        ' consecutive calls continuous when EndVel is nonzero.
        StartDot.Vel = EndVel

        StartDot.Type = Dot(Dot.Count - 1).Type
        ' MoveSelect is set from MoveOffset.Num, not from the last Dot.
        StartDot.MoveSelect = MoveOffset.Num
    End Sub

    ''' <summary>
    ''' i is the chunk number and k the index within the chunk, so i * 1000 + k is the global sample
    ''' index compared with the planner's control-point results; it must run after the sample's
    ''' linear command so the output fires at that point.
    ''' </summary>
    Private Sub OutEx(i As Integer, k As Integer, output As TrajectoryPlanning.OutputParam)
        If OutList.Count > 0 Then

            For L As Integer = 0 To OutList.Count - 1 Step 1
                Select Case OutList(L).Mode
                    Case TrajectoryPlanning.ControlMode.Output_Chang
                        ' An Output_Chang entry has PulseNum * 2 switching indices, one on-edge
                        ' and one off-edge per pulse; PulseNum 2 gives edges 0 to 3.
                        For H = 0 To OutList(L).PulseNum * 2 - 1 Step 1
                            ' A SetOutputBit with the entry's current OutState is queued right
                            ' after the linear point whose global index matches this edge.
                            If output.GetControlPointOutput(L, H) = i * 1000 + k Then
                                Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                                tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit
                                tempType.Data_SetOutputBit.ByteAddress = OutList(L).Out.Actual_Addr.CH
                                tempType.Data_SetOutputBit.BitAddress = OutList(L).Out.Actual_Addr.No
                                tempType.Data_SetOutputBit.Value = OutList(L).OutState
                                tempType.Data_SetOutputBit.Source = WMX3ApiCLR.AdvMotion.PathIntplOutputSource.Immediately
                                tempType.Data_SetOutputBit.Type = WMX3ApiCLR.AdvMotion.PathIntplOutputType.OutBit
                                PathCommandPoint.Add(tempType)
                                ' OutState is flipped and the item is stored back into OutList, so
                                ' if the first edge writes 1 the later edges write 0, 1, 0.
                                Dim temp = OutList(L)
                                Select Case temp.OutState
                                    Case 0
                                        temp.OutState = 1
                                    Case Else
                                        temp.OutState = 0
                                End Select
                                OutList(L) = temp
                                ' At most one edge per entry is emitted per sample, so every match
                                ' toggles the state exactly once.
                                Exit For
                            End If
                        Next
                    ' Other modes check only the first control-point index and emit OutState once
                    ' without changing it.
                    Case Else
                        If output.GetControlPointOutput(L, 0) = i * 1000 + k Then
                            Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                            tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit
                            tempType.Data_SetOutputBit.ByteAddress = OutList(L).Out.Actual_Addr.CH
                            tempType.Data_SetOutputBit.BitAddress = OutList(L).Out.Actual_Addr.No
                            tempType.Data_SetOutputBit.Value = OutList(L).OutState
                            tempType.Data_SetOutputBit.Source = WMX3ApiCLR.AdvMotion.PathIntplOutputSource.Immediately
                            tempType.Data_SetOutputBit.Type = WMX3ApiCLR.AdvMotion.PathIntplOutputType.OutBit
                            PathCommandPoint.Add(tempType)
                        End If
                End Select
            Next
        End If

    End Sub

    ''' <summary>
    ''' Queues a Sleep of delayTime milliseconds into the path; zero adds nothing.
    ''' </summary>
    Public Sub BufDelay(delayTime As UInt16)
        If delayTime <> 0 Then
            Dim tempType As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
            tempType.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
            tempType.Data_Sleep.Milliseconds = delayTime
            PathCommandPoint.Add(tempType)
        End If
    End Sub

    ''' <summary>
    ''' Value is reduced to a bit: any nonzero Value gives 1 and zero gives 0, since Math.Abs
    ''' removes the negation.
    ''' </summary>
    Public Sub Output_Valve(Value As Double, Num As Integer)
        If Valve.Count > 0 Then
            Select Case Num
                ' A negative Num applies the bit to every valve that is a Wmx_Y; valves of other
                ' types are skipped.
                Case Is < 0
                    For VV As Integer = 0 To Valve.Count - 1 Step 1
                        If 1 = If(TypeOf Valve.Item(VV) Is Wmx_Y, 1, 0) Then
                            Curve_Set_Cur_Trig_Output(WMX3ApiCLR.AdvMotion.PathIntplOutputType.OutBit, 0.0, CType(Valve.Item(VV), Wmx_Y), Math.Abs(-If(Value <> 0, 1, 0)), False)
                        End If
                    Next
                ' A Num from 0 to Valve.Count - 1 sets just that valve, and a larger Num matches
                ' no case, so nothing is output.
                Case Is < Valve.Count
                    If 1 = If(TypeOf Valve.Item(Num) Is Wmx_Y, 1, 0) Then
                        Curve_Set_Cur_Trig_Output(WMX3ApiCLR.AdvMotion.PathIntplOutputType.OutBit, 0.0, CType(Valve.Item(Num), Wmx_Y), Math.Abs(-If(Value <> 0, 1, 0)), False)
                    End If
            End Select

        End If
    End Sub

End Class


End Namespace
