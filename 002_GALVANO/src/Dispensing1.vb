' Turns a list of dispensing points into a streamed motion path for the current table mode. Each
' branch checks that the PLC is running and the servos are on and homed, then passes the current
' start point and every dot to the trajectory planner. The planner's dense output becomes linear
' lookahead command points, added in chunks of 1000. The start point, the pending output list, the
' C-axis end angle and the initial axis position are state that one call leaves for the next, so
' one call's EndVel becomes the next call's start velocity.
Imports System.Numerics
Imports WMX3ApiCLR
Imports WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandIndex
Imports WMX3ApiCLR.AdvMotion
Imports Garretor.Motion.TrajectoryPlannings
Imports System.Math
Namespace GALVANO
Partial Public Class Dispensing


    ''' <summary>
    ''' 片外插补建模函数
    ''' </summary>
    ''' <param name="Dot">数据点集合</param>
    ''' <param name="EndVel">轨迹末速度</param>
    Public Sub Conti_Curve(Dot As List(Of DJ_Position), EndVel As Double)
        ' Mode decides which axes take part and which planner machine type is used. If Mode
        ' matches none of the cases, nothing is planned, but the StartDot update after the Select
        ' still runs.
        Select Case Mode
            Case TableMode.XY
                ' These tests use Or, not OrElse, so every flag is read even after one has already
                ' failed. Any single false flag raises the same exception before anything is
                ' planned or queued.
                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Then
                    Throw New ArgumentException("Axis is Not Ready,Please Check Servo State!")
                End If
                If Not AxisX.Home_OK Or Not AxisY.Home_OK Then
                    Throw New ArgumentException("Axis Home is Not OK,Please Axis Home First!")
                End If

                ' The last dot's Vel becomes the running velocity for the whole curve, so it must
                ' be positive. An empty Dot list throws an out-of-range error on this read
                ' instead.
                If Dot.Item(Dot.Count - 1).Vel <= 0 Then
                    Throw New ArgumentException("EndDot Velocity Must > 0!")
                End If

                Dim intput As New TrajectoryPlanning.InputParam
                Dim output As New TrajectoryPlanning.OutputParam
                ' The loop runs Dot.Count + 1 times. Index 0 adds StartDot and index i adds Dot(i
                ' - 1), so three dots give four key points. Y and Z are negated going into the
                ' planner and negated back when targets are built.
                For i As Integer = 0 To Dot.Count
                    If i = 0 Then
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                    Else
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot.Item(i - 1).Position.X, -Dot.Item(i - 1).Position.Y, -Dot.Item(i - 1).Position.Z, Dot.Item(i - 1).A, Dot.Item(i - 1).B, Dot.Item(i - 1).C, 0))
                    End If
                Next
                ' Acceleration and deceleration both take AxisX.Acc; no other axis's setting is
                ' read.
                intput.velParam.Acc = AxisX.Acc
                intput.velParam.Dec = AxisX.Acc
                ' The velocity profile starts at StartDot.Vel, which the previous call set to its
                ' EndVel. It runs at the last dot's Vel and finishes at EndVel.
                intput.velParam.startVel = StartDot.Vel
                intput.velParam.runningVel = Dot.Item(Dot.Count - 1).Vel
                intput.velParam.endVel = EndVel

                intput.deta_deg = 0.02
                intput.deta = DJINIT.DotInterval '设置插补计算的精度
                ' The planner's base value comes from InitPos(False) here, while the XYZC branch
                ' uses its first key point instead.
                intput.baseValue = InitPos(False)
                intput.curveType = TrajectoryPlanning.PathIntplCurveType.SSC

                ' Each pending entry in OutList is copied field by field into a planner control
                ' point. The list is cleared at the end of the method, so these entries apply to
                ' this call only.
                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        intput.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList.Item(i).Mode, OutList.Item(i).Value, OutList.Item(i).PulseNum, OutList.Item(i).OnValue, OutList.Item(i).OffValue))
                    Next
                End If
                ' XY mode plans with MachineType.XYZ. Its return code is not checked, so only the
                ' XYZC and XYZCA branches throw on a planner error code.
                TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, intput, output, TrajectoryPlanning.MachineType.XYZ)
                ' The planner output is split into chunks of 1000 points. For 2500 points Seg1 is
                ' 2 and the remainder is 500, so the outer loop passes 1000, 1000 and 500 points.
                ' For exactly 2000 points the last pass has 0 points and only AddPath runs.
                Dim Seg1 As Integer = output.motionData.Count \ 1000
                Dim Seg1Remainder As Integer = output.motionData.Count Mod 1000
                Dim TempSegCount As Integer
                For i As Integer = 0 To Seg1
                    If i = Seg1 Then
                        TempSegCount = Seg1Remainder
                    Else
                        TempSegCount = 1000
                    End If
                    ' Each planner sample becomes one linear command, and i * 1000 + j is its flat
                    ' index into motionData.
                    For j As Integer = 0 To TempSegCount - 1
                        Dim cmdP = New PathIntplLookaheadCommandPoint() With {.Type = PathIntplLookaheadSegmentType.LINEAR}
                        cmdP.Data_Linear.AxisCount = 2
                        cmdP.Data_Linear.Axis(0) = AxisX.Num
                        cmdP.Data_Linear.Axis(1) = AxisY.Num
                        ' Planner X is shifted by the origin OriginPos1 and by the MoveOffset
                        ' entry chosen by EndDot.MoveSelect. For example, planner X 5 with origin
                        ' 100 and offset 2 gives a target of 107.
                        cmdP.Data_Linear.Target(0) = output.motionData(i * 1000 + j).X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                        ' Y is negated back out of the planner frame before the same origin and
                        ' offset shift is added.
                        cmdP.Data_Linear.Target(1) = -output.motionData(i * 1000 + j).Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                        ' Each command carries the planner's velocity for that sample as its
                        ' composite speed, so the commanded speed follows the planned profile
                        ' point by point.
                        cmdP.SegmentCompositeVel = output.motionData(i * 1000 + j).velocityOf_5Axis
                        cmdP.SetSegmentCompositeVel = True
                        ' Every point gets the same corner smoothing radius, DJINIT.CornerRadial.
                        cmdP.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(cmdP)
                        ' OutEx gets the chunk index i and the in-chunk index j, not the flat
                        ' index, along with the whole planner output.
                        OutEx(i, j, output)
                    Next
                    ' AddPath(H) runs once per chunk, after up to 1000 command points have been
                    ' appended to PathCommandPoint.
                    AddPath(H)
                Next
                ' When the curve must end at rest, a 0 ms SLEEP command is appended after the last
                ' chunk. It goes into PathCommandPoint but no further AddPath follows it within
                ' this method.
                If EndVel = 0 Then
                    Dim cmQ = New PathIntplLookaheadCommandPoint With {.Type = PathIntplLookaheadSegmentType.SLEEP}
                    cmQ.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(cmQ)

                End If

            Case TableMode.XYZ
                ' This branch follows the same flow as XY, with Z added to the servo, homing and
                ' target handling.
                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Then
                    Throw New ArgumentException("Axis is Not Ready,Please Check Servo State!")
                End If
                If Not AxisX.Home_OK Or Not AxisY.Home_OK Or Not AxisZ.Home_OK Then
                    Throw New ArgumentException("Axis Home is Not OK,Please Axis Home First!")
                End If
                If Dot.Item(Dot.Count - 1).Vel <= 0 Then
                    Throw New ArgumentException("EndDot Velocity Must > 0!")
                End If
                Dim intput As New TrajectoryPlanning.InputParam
                Dim output As New TrajectoryPlanning.OutputParam
                For i As Integer = 0 To Dot.Count
                    If i = 0 Then
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                    Else
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot.Item(i - 1).Position.X, -Dot.Item(i - 1).Position.Y, -Dot.Item(i - 1).Position.Z, Dot.Item(i - 1).A, Dot.Item(i - 1).B, Dot.Item(i - 1).C, 0))
                    End If
                Next
                intput.velParam.Acc = AxisX.Acc
                intput.velParam.Dec = AxisX.Acc
                intput.velParam.startVel = StartDot.Vel
                intput.velParam.runningVel = Dot.Item(Dot.Count - 1).Vel
                intput.velParam.endVel = EndVel

                intput.deta_deg = 0.02
                intput.deta = DJINIT.DotInterval '设置插补计算的精度
                intput.baseValue = InitPos(False)
                intput.curveType = TrajectoryPlanning.PathIntplCurveType.SSC

                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        intput.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList.Item(i).Mode, OutList.Item(i).Value, OutList.Item(i).PulseNum, OutList.Item(i).OnValue, OutList.Item(i).OffValue))
                    Next
                End If
                ' The XYZ branch also skips the return-code check on the planner call.
                TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, intput, output, TrajectoryPlanning.MachineType.XYZ)
                Dim Seg1 As Integer = output.motionData.Count \ 1000
                Dim Seg1Remainder As Integer = output.motionData.Count Mod 1000
                Dim TempSegCount As Integer
                For i As Integer = 0 To Seg1
                    If i = Seg1 Then
                        TempSegCount = Seg1Remainder
                    Else
                        TempSegCount = 1000
                    End If
                    For j As Integer = 0 To TempSegCount - 1
                        Dim cmdP = New PathIntplLookaheadCommandPoint() With {.Type = PathIntplLookaheadSegmentType.LINEAR}
                        ' Each command has three axes, and Z follows the same negate, origin and
                        ' offset rule as Y.
                        cmdP.Data_Linear.AxisCount = 3
                        cmdP.Data_Linear.Axis(0) = AxisX.Num
                        cmdP.Data_Linear.Axis(1) = AxisY.Num
                        cmdP.Data_Linear.Axis(2) = AxisZ.Num
                        cmdP.Data_Linear.Target(0) = output.motionData(i * 1000 + j).X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                        cmdP.Data_Linear.Target(1) = -output.motionData(i * 1000 + j).Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                        cmdP.Data_Linear.Target(2) = -output.motionData(i * 1000 + j).Z + OriginPos1.Z + MoveOffset.Z(EndDot.MoveSelect)
                        cmdP.SegmentCompositeVel = output.motionData(i * 1000 + j).velocityOf_5Axis
                        cmdP.SetSegmentCompositeVel = True
                        cmdP.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(cmdP)
                        OutEx(i, j, output)
                    Next
                    AddPath(H)
                Next
                If EndVel = 0 Then
                    Dim cmQ = New PathIntplLookaheadCommandPoint With {.Type = PathIntplLookaheadSegmentType.SLEEP}
                    cmQ.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(cmQ)
                End If

            ' Both rotary modes share this branch and differ only in which linear axis the C
            ' rotation is tied to.
            Case TableMode.XYZC_Platform, TableMode.XYZC_Needle
                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Or Not AxisC.Servo_On Then
                    Throw New ArgumentException("Axis is Not Ready,Please Check Servo State!")
                End If
                If Not AxisX.Home_OK Or Not AxisY.Home_OK Or Not AxisZ.Home_OK Or Not AxisC.Home_OK Then
                    Throw New ArgumentException("Axis Home is Not OK,Please Axis Home First!")
                End If

                ' This mode checks the last entry of Dot, because it becomes the running velocity.
                ' An empty Dot therefore throws here, when that velocity is read.
                If Dot.Item(Dot.Count - 1).Vel <= 0 Then
                    Throw New ArgumentException("EndDot Velocity Must > 0!")
                End If

                Dim intput As New TrajectoryPlanning.InputParam
                Dim output As New TrajectoryPlanning.OutputParam
                For i As Integer = 0 To Dot.Count
                    If i = 0 Then
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                    Else
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot.Item(i - 1).Position.X, -Dot.Item(i - 1).Position.Y, -Dot.Item(i - 1).Position.Z, Dot.Item(i - 1).A, Dot.Item(i - 1).B, Dot.Item(i - 1).C, 0))
                    End If
                Next
                intput.velParam.Acc = AxisX.Acc
                intput.velParam.Dec = AxisX.Acc
                intput.velParam.startVel = StartDot.Vel
                intput.velParam.runningVel = Dot.Item(Dot.Count - 1).Vel
                intput.velParam.endVel = EndVel
                intput.deta_deg = 0.02
                intput.deta = DJINIT.DotInterval '设置插补计算的精度
                ' The base value here is the first key point: StartDot with Y and Z already
                ' negated, not InitPos.
                intput.baseValue = intput.keyPoints.Item(0)
                intput.curveType = TrajectoryPlanning.PathIntplCurveType.SSC
                ' While AxisC_EndAngle is NaN, the tool starts at AxisC_StartAngle. Once an
                ' earlier call has written AxisC_EndAngle in the loop below, the tool starts from
                ' that angle instead, so C continues from where the last curve ended.
                If Double.IsNaN(AxisC_EndAngle) Then
                    intput.ToolLengthAndStartAngle = {NeedleLength, AxisC_StartAngle}
                Else
                    intput.ToolLengthAndStartAngle = {NeedleLength, AxisC_EndAngle}
                End If

                ' Platform mode ties the rotation to Y, and needle mode ties it to Z.
                Select Case Mode
                    Case TableMode.XYZC_Platform
                        intput.RotateAxisConnectWith = TrajectoryPlanning.Axis.Y
                    Case TableMode.XYZC_Needle
                        intput.RotateAxisConnectWith = TrajectoryPlanning.Axis.Z
                End Select

                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        intput.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList.Item(i).Mode, OutList.Item(i).Value, OutList.Item(i).PulseNum, OutList.Item(i).OnValue, OutList.Item(i).OffValue))
                    Next
                End If
                ' This branch plans with MachineType.XY_ROTATION. Only codes below -1 throw, so
                ' -1, 0 and positive codes still let the output be queued.
                Dim RotateRe As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, intput, output, TrajectoryPlanning.MachineType.XY_ROTATION)
                If RotateRe < -1 Then
                    Throw New ArgumentException("Conti_Curve Compute Fail! The Error Code is" + RotateRe.ToString)
                End If
                Dim Seg1 As Integer = output.motionData.Count \ 1000
                Dim Seg1Remainder As Integer = output.motionData.Count Mod 1000
                Dim TempSegCount As Integer
                For i As Integer = 0 To Seg1
                    If i = Seg1 Then
                        TempSegCount = Seg1Remainder
                    Else
                        TempSegCount = 1000
                    End If
                    For j As Integer = 0 To TempSegCount - 1
                        Dim cmdP = New PathIntplLookaheadCommandPoint() With {.Type = PathIntplLookaheadSegmentType.LINEAR}
                        cmdP.Data_Linear.AxisCount = 4
                        cmdP.Data_Linear.Axis(0) = AxisX.Num
                        cmdP.Data_Linear.Axis(1) = AxisY.Num
                        cmdP.Data_Linear.Axis(2) = AxisZ.Num
                        cmdP.Data_Linear.Axis(3) = AxisC.Num
                        ' Planner output is sent unchanged here: no origin, no MoveOffset and no Y
                        ' or Z negation.
                        cmdP.Data_Linear.Target(0) = output.motionData(i * 1000 + j).X
                        cmdP.Data_Linear.Target(1) = output.motionData(i * 1000 + j).Y
                        cmdP.Data_Linear.Target(2) = output.motionData(i * 1000 + j).Z
                        cmdP.Data_Linear.Target(3) = output.motionData(i * 1000 + j).C
                        cmdP.SegmentCompositeVel = output.motionData(i * 1000 + j).velocityOf_5Axis
                        cmdP.SetSegmentCompositeVel = True
                        cmdP.SmoothRadius = DJINIT.CornerRadial
                        ' AxisC_EndAngle is overwritten on every sample, so after the loop it
                        ' holds the C of the final sample, which the next call uses as its start
                        ' angle. If the planner returns no samples, it keeps its old value.
                        AxisC_EndAngle = output.motionData(i * 1000 + j).C
                        PathCommandPoint.Add(cmdP)
                        OutEx(i, j, output)
                    Next
                    AddPath(H)
                Next
                ' EndDot.ToInitAxisPos is called with this instance after all chunks are added and
                ' before the optional stop command.
                EndDot.ToInitAxisPos(Me)
                If EndVel = 0 Then
                    Dim cmQ = New PathIntplLookaheadCommandPoint With {.Type = PathIntplLookaheadSegmentType.SLEEP}
                    cmQ.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(cmQ)
                End If

            Case TableMode.XYZCA

                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Or Not AxisC.Servo_On Or Not AxisA.Servo_On Then
                    Throw New ArgumentException("Axis is Not Ready,Please Check Servo State!")
                End If

                If Not AxisX.Home_OK Or Not AxisY.Home_OK Or Not AxisZ.Home_OK Or Not AxisC.Home_OK Or Not AxisA.Home_OK Then
                    Throw New ArgumentException("Axis Home is Not OK,Please Axis Home First!")
                End If

                If Dot.Item(Dot.Count - 1).Vel <= 0 Then
                    Throw New ArgumentException("EndDot Velocity Must > 0!")
                End If

                Dim intput As New TrajectoryPlanning.InputParam
                Dim output As New TrajectoryPlanning.OutputParam
                For i As Integer = 0 To Dot.Count
                    If i = 0 Then
                        ' In this mode C is mirrored before planning: a dot at C = 90 is passed as
                        ' 270, and C = 0 is passed as 360.
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, 360 - StartDot.C, 0))
                    Else
                        intput.keyPoints.Add(New TrajectoryPlanning.XYZABC(Dot.Item(i - 1).Position.X, -Dot.Item(i - 1).Position.Y, -Dot.Item(i - 1).Position.Z, Dot.Item(i - 1).A, Dot.Item(i - 1).B, 360 - Dot.Item(i - 1).C, 0))
                    End If
                Next

                intput.velParam.Acc = AxisX.Acc
                intput.velParam.Dec = AxisX.Acc
                intput.velParam.startVel = StartDot.Vel
                intput.velParam.runningVel = Dot.Item(Dot.Count - 1).Vel
                intput.velParam.endVel = EndVel

                intput.deta_deg = 0.02
                intput.deta = DJINIT.DotInterval '设置插补计算的精度
                intput.baseValue = InitPos(False)
                intput.curveType = TrajectoryPlanning.PathIntplCurveType.SSC
                If OutList.Count > 0 Then
                    For i As Integer = 0 To OutList.Count - 1
                        intput.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList.Item(i).Mode, OutList.Item(i).Value, OutList.Item(i).PulseNum, OutList.Item(i).OnValue, OutList.Item(i).OffValue))
                    Next
                End If
                ' This branch plans as MachineType.XYZCA and throws on codes below -1, the same
                ' rule as the rotary branch.
                Dim Re As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, intput, output, TrajectoryPlanning.MachineType.XYZCA)
                If Re < -1 Then
                    Throw New ArgumentException("Conti_Curve Compute Fail! The Error Code is" + Re.ToString)
                End If
                Dim Seg1 As Integer = output.motionData.Count \ 1000
                Dim Seg1Remainder As Integer = output.motionData.Count Mod 1000
                Dim TempSegCount As Integer
                For i As Integer = 0 To Seg1
                    If i = Seg1 Then
                        TempSegCount = Seg1Remainder
                    Else
                        TempSegCount = 1000
                    End If
                    For j As Integer = 0 To TempSegCount - 1
                        Dim cmdP = New PathIntplLookaheadCommandPoint() With {.Type = PathIntplLookaheadSegmentType.LINEAR}
                        ' Each command has five axes, all taken from the planner output with no
                        ' offsets added.
                        cmdP.Data_Linear.AxisCount = 5
                        cmdP.Data_Linear.Axis(0) = AxisX.Num
                        cmdP.Data_Linear.Axis(1) = AxisY.Num
                        cmdP.Data_Linear.Axis(2) = AxisZ.Num
                        cmdP.Data_Linear.Axis(3) = AxisC.Num
                        cmdP.Data_Linear.Axis(4) = AxisA.Num
                        cmdP.Data_Linear.Target(0) = output.motionData(i * 1000 + j).X
                        cmdP.Data_Linear.Target(1) = output.motionData(i * 1000 + j).Y
                        cmdP.Data_Linear.Target(2) = output.motionData(i * 1000 + j).Z
                        cmdP.Data_Linear.Target(3) = output.motionData(i * 1000 + j).C
                        ' The A axis target comes from the planner's B component.
                        cmdP.Data_Linear.Target(4) = output.motionData(i * 1000 + j).B
                        cmdP.SegmentCompositeVel = output.motionData(i * 1000 + j).velocityOf_5Axis
                        cmdP.SetSegmentCompositeVel = True
                        cmdP.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(cmdP)
                        OutEx(i, j, output)
                    Next
                    AddPath(H)
                Next
                ' InitAxisPos stores the final sample, with A again taken from B. If the planner
                ' produced no samples, the previous values are kept.
                If output.motionData.Count > 0 Then
                    InitAxisPos.X = output.motionData.Item(output.motionData.Count - 1).X
                    InitAxisPos.Y = output.motionData.Item(output.motionData.Count - 1).Y
                    InitAxisPos.Z = output.motionData.Item(output.motionData.Count - 1).Z
                    InitAxisPos.C = output.motionData.Item(output.motionData.Count - 1).C
                    InitAxisPos.A = output.motionData.Item(output.motionData.Count - 1).B
                End If

                If EndVel = 0 Then
                    Dim cmQ = New PathIntplLookaheadCommandPoint With {.Type = PathIntplLookaheadSegmentType.SLEEP}
                    cmQ.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(cmQ)
                End If
        End Select
        ' Clearing OutList keeps this curve's control points from being planned again in the next
        ' call.
        If OutList.Count > 0 Then OutList.Clear()
        ' The last dot becomes the next call's start point. It is stored in the dot's own frame (Y
        ' and Z not negated, C not mirrored) because the key-point loop applies those conversions
        ' again. If no branch ran and Dot is empty, this line throws.
        StartDot.Position.X = Dot.Item(Dot.Count - 1).Position.X
        StartDot.Position.Y = Dot.Item(Dot.Count - 1).Position.Y
        StartDot.Position.Z = Dot.Item(Dot.Count - 1).Position.Z
        StartDot.A = Dot.Item(Dot.Count - 1).A
        StartDot.B = Dot.Item(Dot.Count - 1).B
        StartDot.C = Dot.Item(Dot.Count - 1).C
        ' EndVel is stored as the start velocity, so a nonzero EndVel carries into the next call's
        ' startVel.
        StartDot.Vel = EndVel
        StartDot.Type = Dot.Item(Dot.Count - 1).Type
        ' The start point's MoveSelect is set from MoveOffset.Num, not copied from the last dot.
        StartDot.MoveSelect = MoveOffset.Num
    End Sub
End Class
End Namespace
