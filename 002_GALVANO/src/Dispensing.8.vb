' Appends one arc, from the current StartDot through PassDot to EndDot, to the shared
' PathCommandPoint lookahead list, and the TableMode decides how. In XY and XYZ modes it adds a
' single WMX3 through-and-end circular point whose positions are shifted by OriginPos1 and the
' MoveOffset entry chosen by each dot. In XYZC and XYZCA modes it sends the start, pass and end
' points to the TrajectoryPlanning NURBS planner instead. The planner output is appended as linear
' segments in chunks of 1000, with OutEx called per point and AddPath(H) after each chunk.
' Afterwards OutList is cleared and StartDot takes EndDot's values, so consecutive calls chain and
' each starts where the previous one ended.
Imports System.IO.Ports
Imports System.Runtime.Serialization.Formatters.Binary
Imports WMX3ApiCLR
Imports WMX3ApiCLR.AdvMotion
Imports dog_net_windows
Imports Garretor.DXFParser.dxf_library
Imports Garretor.DXFParser.dxf_library.Line
Imports Garretor.DXFParser.dxf_library.Circle

Imports Garretor.DXFParser.dxf_library.Arc
Imports Garretor.DXFParser.dxf_library.Shape
Imports Garretor.DXFParser.dxf_library._3DFace
Imports System.Windows.Media.Media3D
Imports Garretor.Motion.TrajectoryPlannings


Namespace GALVANO
Partial Public Class Dispensing


    ''' <summary>
    ''' EndDot.Vel is the speed for the segment, and EndVel is the speed wanted at its end. In XY
    ''' and XYZ modes EndVel only decides whether a stop point is appended. In planner modes it also
    ''' becomes the planner's endVel. An exception thrown by any check below leaves
    ''' PathCommandPoint, OutList and StartDot untouched for this call.
    ''' </summary>
    Public Sub Conti_Helix_Pass(PassDot As DJ_Position, EndDot As DJ_Position, EndVel As Double)
        Select Case Mode

            Case TableMode.XY


                ' Or evaluates every operand, so each axis state is read even when PLCRun is
                ' already False.
                If PLCRun = False Or AxisX.Servo_On = False Or AxisY.Servo_On = False Then
                    Throw New ArgumentException("伺服没有使能,请先使能")
                End If
                If AxisX.Home_OK = False Or AxisY.Home_OK = False Then
                    Throw New ArgumentException("轴没有回机械零点,请先归零")
                End If
                ' EndDot.Vel becomes the composite segment velocity and must be positive. EndVel,
                ' by contrast, may be zero.
                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("结束速度不能为零或负数")
                End If

                Dim command As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint() With {.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.ThroughAndEndCircular}
                command.Data_ThroughAndEndCircular.Axis(0) = AxisX.Num
                command.Data_ThroughAndEndCircular.Axis(1) = AxisY.Num

                ' A machine coordinate is the dot position plus OriginPos1 plus the MoveOffset
                ' slot that the dot's MoveSelect picks. For example, X=10, OriginPos1.X=100 and
                ' MoveOffset.X(sel)=5 give 115.
                command.Data_ThroughAndEndCircular.ThroughPos(0) = PassDot.Position.X + OriginPos1.X + MoveOffset.X(PassDot.MoveSelect)
                command.Data_ThroughAndEndCircular.ThroughPos(1) = PassDot.Position.Y + OriginPos1.Y + MoveOffset.Y(PassDot.MoveSelect)
                command.Data_ThroughAndEndCircular.EndPos(0) = EndDot.Position.X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                command.Data_ThroughAndEndCircular.EndPos(1) = EndDot.Position.Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                ' The explicit composite velocity replaces any profile default for this arc.
                ' SmoothRadius lets the lookahead round the joint to the next segment.
                command.SetSegmentCompositeVel = True
                command.SegmentCompositeVel = EndDot.Vel
                command.SmoothRadius = DJINIT.CornerRadial

                PathCommandPoint.Add(command)


                ' A zero EndVel appends a 0 ms Sleep point after the arc as a stop marker. With a
                ' nonzero EndVel the next queued segment follows the arc directly.
                If EndVel = 0 Then
                    Dim command2 As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    command2.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    command2.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(command2)
                End If


            Case TableMode.XYZ

                If PLCRun = False Or AxisX.Servo_On = False Or AxisY.Servo_On = False Or AxisZ.Servo_On = False Then
                    Throw New ArgumentException("伺服没有使能,请先使能")
                End If
                If AxisX.Home_OK = False Or AxisY.Home_OK = False Or AxisZ.Home_OK = False Then
                    Throw New ArgumentException("轴没有回机械零点,请先归零")
                End If
                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("结束速度不能为零或负数")
                End If


                ' This is the same offset rule as the XY case, extended to Z, so the arc may lie
                ' in any plane through the three points.
                Dim command As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint() With {.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.ThroughAndEnd3DCircular}
                command.Data_ThroughAndEnd3DCircular.Axis(0) = AxisX.Num
                command.Data_ThroughAndEnd3DCircular.Axis(1) = AxisY.Num
                command.Data_ThroughAndEnd3DCircular.Axis(2) = AxisZ.Num
                command.Data_ThroughAndEnd3DCircular.ThroughPos(0) = PassDot.Position.X + OriginPos1.X + MoveOffset.X(PassDot.MoveSelect)
                command.Data_ThroughAndEnd3DCircular.ThroughPos(1) = PassDot.Position.Y + OriginPos1.Y + MoveOffset.Y(PassDot.MoveSelect)
                command.Data_ThroughAndEnd3DCircular.ThroughPos(2) = PassDot.Position.Z + OriginPos1.Z + MoveOffset.Z(PassDot.MoveSelect)
                command.Data_ThroughAndEnd3DCircular.EndPos(0) = EndDot.Position.X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                command.Data_ThroughAndEnd3DCircular.EndPos(1) = EndDot.Position.Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                command.Data_ThroughAndEnd3DCircular.EndPos(2) = EndDot.Position.Z + OriginPos1.Z + MoveOffset.Z(EndDot.MoveSelect)

                command.SetSegmentCompositeVel = True
                command.SegmentCompositeVel = EndDot.Vel
                command.SmoothRadius = DJINIT.CornerRadial

                PathCommandPoint.Add(command)


                If EndVel = 0 Then
                    Dim command2 As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    command2.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    command2.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(command2)
                End If
            ' Both XYZC variants share the planning path below and differ only in
            ' RotateAxisConnectWith.
            Case TableMode.XYZC_Needle, TableMode.XYZC_Platform

                If PLCRun = False Or AxisX.Servo_On = False Or AxisY.Servo_On = False Or AxisZ.Servo_On = False Or AxisC.Servo_On = False Then
                    Throw New ArgumentException("伺服没有使能,请先使能")
                End If
                If AxisX.Home_OK = False Or AxisY.Home_OK = False Or AxisZ.Home_OK = False Or AxisC.Home_OK = False Then
                    Throw New ArgumentException("轴没有回机械零点,请先归零")
                End If
                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("结束速度不能为零或负数")
                End If

                Dim pathIntplInfo As New TrajectoryPlanning.InputParam
                Dim info As New TrajectoryPlanning.OutputParam
                ' The first key point comes from StartDot, which the previous call filled from its
                ' EndDot. StartDot must therefore be valid before the first arc of a path.
                pathIntplInfo.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C,
                                       0))
                ' The start, pass and end key points go to the planner with Y and Z negated. Keep the
                ' sign convention consistent with the planner's output frame.
                pathIntplInfo.keyPoints.Add(New TrajectoryPlanning.XYZABC(PassDot.Position.X, -PassDot.Position.Y, -PassDot.Position.Z, PassDot.A, PassDot.B, PassDot.C, 0))
                pathIntplInfo.keyPoints.Add(New TrajectoryPlanning.XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, EndDot.A, EndDot.B, EndDot.C, 0))
                ' Dec is also taken from AxisX.Acc, so deceleration always equals acceleration
                ' here.
                pathIntplInfo.velParam.Acc = AxisX.Acc
                pathIntplInfo.velParam.Dec = AxisX.Acc
                ' StartDot.Vel holds the previous call's EndVel. This makes the start speed of
                ' this planned segment match the end speed of the last one.
                pathIntplInfo.velParam.startVel = StartDot.Vel
                pathIntplInfo.velParam.runningVel = EndDot.Vel
                pathIntplInfo.velParam.endVel = EndVel
                ' These values are handed to the planner unchanged: a fixed 0.02 for deta_deg and
                ' the configured DotInterval for deta.
                pathIntplInfo.deta_deg = 0.02
                pathIntplInfo.deta = DJINIT.DotInterval


                ' In this mode the planner's base value is the start key point itself. XYZCA uses
                ' InitPos(False) instead.
                pathIntplInfo.baseValue = pathIntplInfo.keyPoints(0)
                pathIntplInfo.curveType = TrajectoryPlanning.PathIntplCurveType.NURBS

                ' AxisC_EndAngle is NaN until some planned point has set it. Until then the
                ' configured start angle is used; after that, the C target last sent, so
                ' consecutive arcs continue from the real C position.
                If Double.IsNaN(AxisC_EndAngle) = True Then

                    pathIntplInfo.ToolLengthAndStartAngle = {NeedleLength, AxisC_StartAngle}
                Else
                    pathIntplInfo.ToolLengthAndStartAngle = {NeedleLength, AxisC_EndAngle}
                End If

                ' Mode is tested again because the outer case covers two modes. Only these two
                ' values can reach this Select.
                Select Case Mode
                    Case TableMode.XYZC_Needle
                        pathIntplInfo.RotateAxisConnectWith = TrajectoryPlanning.Axis.Axis_C
                    Case TableMode.XYZC_Platform
                        pathIntplInfo.RotateAxisConnectWith = TrajectoryPlanning.Axis.Axis_Y '这个字段不用管

                End Select





                ' Pending output entries become planner control points so outputs can be switched
                ' along the path. OutList is emptied at the end of the call, so each entry is used
                ' by one arc only.
                If OutList.Count > 0 Then 'OK点胶
                    For i99 As Integer = 0 To OutList.Count - 1
                        pathIntplInfo.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList(i99).Mode, OutList(i99).Value,
                                                                                                 OutList(i99).PulseNum, OutList(i99).OnValue, OutList(i99).OffValue))
                    Next
                End If

                ' The XYZCE machine type is used for both four-axis modes.
                Dim RRes As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, pathIntplInfo, info, TrajectoryPlanning.MachineType.XYZCE)
                ' Only codes below -1 abort. Zero and -1 both continue with whatever motionData
                ' was produced.
                If CInt(RRes) < -1 Then
                    Throw New ArgumentException("轨迹规划出错，错误码" + RRes.ToString())
                End If


                ' The points are split into chunks of 1000, plus a remainder. For 2500 points,
                ' ncount=2 and last=500, so i1 runs 0,1,2 with 1000, 1000 and 500 points. For 2000
                ' points the third pass adds nothing but still calls AddPath.
                Dim size As Integer = info.motionData.Count()
                Dim ncount As Integer = size \ 1000
                Dim last As Integer = size Mod 1000
                Dim tempLast As Integer
                For i1 = 0 To ncount

                    If i1 = ncount Then
                        tempLast = last
                    Else
                        tempLast = 1000
                    End If

                    ' i1*1000+i is the absolute index into motionData, so together the chunks
                    ' cover every point once, in order.
                    For i As Integer = 0 To tempLast - 1
                        Dim data_linear As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                        data_linear.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Linear
                        ' AxisCount must match the four Axis and Target slots that are filled
                        ' below.
                        data_linear.Data_Linear.AxisCount = 4
                        data_linear.Data_Linear.Axis(0) = AxisX.Num
                        data_linear.Data_Linear.Axis(1) = AxisY.Num
                        data_linear.Data_Linear.Axis(2) = AxisZ.Num
                        data_linear.Data_Linear.Axis(3) = AxisC.Num
                        data_linear.Data_Linear.Target(0) = info.motionData(i1 * 1000 + i).X
                        data_linear.Data_Linear.Target(1) = info.motionData(i1 * 1000 + i).Y
                        data_linear.Data_Linear.Target(2) = info.motionData(i1 * 1000 + i).Z
                        data_linear.Data_Linear.Target(3) = info.motionData(i1 * 1000 + i).C
                        ' The planner's own per-point speed replaces EndDot.Vel, so acceleration
                        ' and deceleration are encoded point by point.
                        data_linear.SegmentCompositeVel = info.motionData(i1 * 1000 + i).velocityOf_5Axis
                        data_linear.SetSegmentCompositeVel = True
                        data_linear.SmoothRadius = DJINIT.CornerRadial
                        ' This is overwritten on every point and ends at the last planned C. The
                        ' NaN test above reads it on the next call.
                        AxisC_EndAngle = info.motionData(i1 * 1000 + i).C
                        PathCommandPoint.Add(data_linear)
                        ' OutEx receives the chunk number and the offset, which identify the same
                        ' motionData index as above.
                        OutEx(i1, i, info)
                    Next
                    ' AddPath runs once per chunk, including a final empty chunk when the size is
                    ' an exact multiple of 1000 and when there are no points at all.
                    AddPath(H)
                Next


                ' In this mode the end state goes through EndDot.ToInitAxisPos. XYZCA instead
                ' copies the last planned point into InitAxisPos directly.
                EndDot.ToInitAxisPos(Me)

                If EndVel = 0 Then
                    Dim command2 As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    command2.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    command2.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(command2)
                End If

            ' Five axes are driven here, and C angles are mirrored before planning.
            Case TableMode.XYZCA

                If PLCRun = False Or AxisX.Servo_On = False Or AxisY.Servo_On = False Or AxisZ.Servo_On = False Or AxisC.Servo_On = False Or AxisA.Servo_On = False Then
                    Throw New ArgumentException("伺服没有使能,请先使能")
                End If
                If AxisX.Home_OK = False Or AxisY.Home_OK = False Or AxisZ.Home_OK = False Or AxisC.Home_OK = False Or AxisA.Home_OK = False Then
                    Throw New ArgumentException("轴没有回机械零点,请先归零")
                End If
                If EndDot.Vel <= 0 Then
                    Throw New ArgumentException("结束速度不能为零或负数")
                End If

                Dim pathIntplInfo As New TrajectoryPlanning.InputParam
                Dim info As New TrajectoryPlanning.OutputParam
                ' C is passed as 360 minus C, so a dot at C=30 reaches the planner as 330. Pass
                ' and end points use the same mapping.
                pathIntplInfo.keyPoints.Add(New TrajectoryPlanning.XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, 360 - StartDot.C,
                                       0))
                pathIntplInfo.keyPoints.Add(New TrajectoryPlanning.XYZABC(PassDot.Position.X, -PassDot.Position.Y, -PassDot.Position.Z, PassDot.A, PassDot.B, 360 - PassDot.C, 0))
                pathIntplInfo.keyPoints.Add(New TrajectoryPlanning.XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, EndDot.A, EndDot.B, 360 - EndDot.C, 0))
                pathIntplInfo.velParam.Acc = AxisX.Acc
                pathIntplInfo.velParam.Dec = AxisX.Acc
                pathIntplInfo.velParam.startVel = StartDot.Vel
                pathIntplInfo.velParam.runningVel = EndDot.Vel
                pathIntplInfo.velParam.endVel = EndVel
                pathIntplInfo.deta_deg = 0.02
                pathIntplInfo.deta = DJINIT.DotInterval


                ' The base value here comes from InitPos(False), not from the first key point.
                pathIntplInfo.baseValue = InitPos(False)
                pathIntplInfo.curveType = TrajectoryPlanning.PathIntplCurveType.NURBS


                If OutList.Count > 0 Then 'OK点胶
                    For i99 As Integer = 0 To OutList.Count - 1
                        pathIntplInfo.controlPointsInput.Add(New TrajectoryPlanning.ControlPoint(OutList(i99).Mode, OutList(i99).Value,
                                                                                                 OutList(i99).PulseNum, OutList(i99).OnValue, OutList(i99).OffValue))
                    Next
                End If

                ' The SixAxis machine type is used. Its B output drives AxisA below.
                Dim RRes As TrajectoryPlanning.ErrorCode = TrajectoryPlanning.RobotTrajectoryPlanningFunc(iDMC, pathIntplInfo, info, TrajectoryPlanning.MachineType.SixAxis)
                If CInt(RRes) < -1 Then
                    Throw New ArgumentException("轨迹规划出错，错误码" + RRes.ToString())
                End If

                Dim size As Integer = info.motionData.Count()
                Dim ncount As Integer = size \ 1000
                Dim last As Integer = size Mod 1000
                Dim tempLast As Integer
                For i1 = 0 To ncount

                    If i1 = ncount Then
                        tempLast = last
                    Else
                        tempLast = 1000
                    End If

                    For i As Integer = 0 To tempLast - 1
                        Dim data_linear As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                        data_linear.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Linear
                        ' Five slots are filled, ending with AxisA at index 4.
                        data_linear.Data_Linear.AxisCount = 5
                        data_linear.Data_Linear.Axis(0) = AxisX.Num
                        data_linear.Data_Linear.Axis(1) = AxisY.Num
                        data_linear.Data_Linear.Axis(2) = AxisZ.Num
                        data_linear.Data_Linear.Axis(3) = AxisC.Num
                        data_linear.Data_Linear.Axis(4) = AxisA.Num
                        data_linear.Data_Linear.Target(0) = info.motionData(i1 * 1000 + i).X
                        data_linear.Data_Linear.Target(1) = info.motionData(i1 * 1000 + i).Y
                        data_linear.Data_Linear.Target(2) = info.motionData(i1 * 1000 + i).Z
                        data_linear.Data_Linear.Target(3) = info.motionData(i1 * 1000 + i).C
                        ' The planner's B component is the target for AxisA.
                        data_linear.Data_Linear.Target(4) = info.motionData(i1 * 1000 + i).B
                        data_linear.SegmentCompositeVel = info.motionData(i1 * 1000 + i).velocityOf_5Axis
                        data_linear.SetSegmentCompositeVel = True
                        data_linear.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(data_linear)
                        OutEx(i1, i, info)
                    Next
                    AddPath(H)
                Next

                ' The guard avoids indexing an empty result. Otherwise InitAxisPos keeps its
                ' previous values, and A is taken from the planner's B.
                If info.motionData.Count > 0 Then '记录InitPos数据
                    InitAxisPos.X = info.motionData(info.motionData.Count - 1).X
                    InitAxisPos.Y = info.motionData(info.motionData.Count - 1).Y
                    InitAxisPos.Z = info.motionData(info.motionData.Count - 1).Z
                    InitAxisPos.C = info.motionData(info.motionData.Count - 1).C
                    InitAxisPos.A = info.motionData(info.motionData.Count - 1).B
                End If

                ' This is the same zero-end-velocity stop marker as in the circular modes, placed
                ' after all planned points.
                If EndVel = 0 Then
                    Dim command2 As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
                    command2.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.Sleep
                    command2.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(command2)
                End If

        End Select

        ' Outputs are dropped after every successful call, whatever the mode, so they never carry
        ' into the next arc.
        If OutList.Count > 0 Then '清掉输出包
            OutList.Clear()
        End If

        '赋值下一个StartDot
        StartDot.Position.X = EndDot.Position.X
        ' StartDot now takes EndDot's position, angles and type. Its Vel becomes EndVel, which the
        ' next planned segment reads as its startVel.
        StartDot.Position.Y = EndDot.Position.Y
        StartDot.Position.Z = EndDot.Position.Z
        StartDot.A = EndDot.A
        StartDot.B = EndDot.B
        StartDot.C = EndDot.C
        StartDot.Vel = EndVel
        StartDot.Type = EndDot.Type
        ' MoveSelect is set from MoveOffset.Num here, not copied from EndDot.
        StartDot.MoveSelect = MoveOffset.Num

    End Sub
End Class
End Namespace
