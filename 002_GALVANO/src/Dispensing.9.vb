' Queues a multi-turn arc or helix dispensing move around a center point into the WMX3
' path-interpolation lookahead buffer, as part of the Dispensing class. Conti_Helix_Center reads
' the shared StartDot and sends the start, end, center, speeds and pending output control points
' to RobotTrajectoryPlanningFunc. It turns each planned sample into a linear command point in
' PathCommandPoint and calls AddPath(H) after each batch of up to 1000 samples. The table Mode
' sets the axis count and whether planner coordinates are mapped back to machine coordinates.
' Afterwards EndDot becomes the new StartDot and OutList is emptied, so calls must be made in path
' order.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Media.Animation
Imports WMX3ApiCLR
Imports WMX3ApiCLR.AdvMotion
Imports WMX3ApiCLR.Motion
Imports Garretor.Motion.TrajectoryPlannings
Imports Garretor.Motion.TrajectoryPlannings.TrajectoryPlanning
Namespace GALVANO
Partial Public Class Dispensing
#Region "Reference Classes"



#End Region

#Region "Line Dispensing"
    ''' <summary>
    ''' Appends one helix segment from StartDot to EndDot around CenDot. Circle is the turn count
    ''' and Arc_Dir the rotation direction, and EndVel is the speed the segment ends at. Every check
    ''' throws ArgumentException before any point is queued, and on any exception StartDot and
    ''' OutList are left unchanged. If Mode matches no case, nothing is queued but StartDot is still
    ''' advanced to EndDot.
    ''' </summary>
    Public Sub Conti_Helix_Center(ByVal CenDot As DJ_Position, ByVal EndDot As DJ_Position, ByVal Arc_Dir As Arc_Dir, ByVal Circle As Integer,
                         ByVal Type As ArcType, ByVal EndVel As Double)
        Select Case Mode
            Case TableMode.XY
                ' Power checks come before homing checks. They use Or rather than OrElse, so every
                ' axis property is read even when an earlier one already fails.
                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Then Throw New System.ArgumentException("XYZC轴未上电")

                If Not AxisX.Home_OK Or Not AxisY.Home_OK Then Throw New System.ArgumentException("XYZ轴未回零")
                ' Only the running speed must be positive; StartDot.Vel and EndVel may be zero, so
                ' a segment can start or end at rest.
                If EndDot.Vel <= 0 Then Throw New System.ArgumentException("速度值不能为0")
                Dim planInput As InputParam = New InputParam()
                Dim planOutput = New OutputParam()
                ' Y and Z are negated going into the planner and negated again when targets are
                ' built below, so the planner works with those two axes flipped relative to the
                ' machine.
                planInput.keyPoints.Add(New XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                planInput.keyPoints.Add(New XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, EndDot.A, EndDot.B, EndDot.C, 0))
                ' Only X and Y of the center are passed, so the helix turns about an axis parallel
                ' to Z; Y gets the same sign flip as the key points.
                planInput.center.X = CenDot.Position.X
                planInput.center.Y = -CenDot.Position.Y
                ' The X axis acceleration is used for both ramps, so Y's own settings don't shape
                ' the profile.
                planInput.velParam.Acc = AxisX.Acc
                planInput.velParam.Dec = AxisX.Acc
                planInput.velParam.startVel = StartDot.Vel
                planInput.velParam.runningVel = EndDot.Vel
                planInput.velParam.endVel = EndVel
                ' The angular step is fixed at 0.02 while the spatial step comes from
                ' DJINIT.DotInterval; a smaller DotInterval gives more samples and so more command
                ' points.
                planInput.deta_deg = 0.02
                planInput.deta = DJINIT.DotInterval
                planInput.baseValue = InitPos(False)
                ' The ArcType value is shifted by 2 before it reaches the planner, for example 1
                ' is sent as curve type 3.
                planInput.curveType = Type + 2
                planInput.rotationDirection = Arc_Dir
                planInput.numOfTurns = Circle
                ' Pending output control points go to the planner with this segment's geometry;
                ' OutList is cleared at the end of the call, so each list applies to one segment.
                If OutList.Count > 0 Then
                    For i = 0 To OutList.Count - 1
                        planInput.controlPointsInput.Add(New ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If

                ' Two-axis mode plans with the same machine type as three-axis mode, and its
                ' return value is not checked.
                RobotTrajectoryPlanningFunc(iDMC, planInput, planOutput, MachineType.XY_AND_R)
                ' Samples go out in batches of 1000. With 2500 samples, cycle is 2 and remainder
                ' 500, so j = 0 and 1 each add 1000 points (indices 0–999 and 1000–1999) and j = 2
                ' adds 500 (2000–2499). With exactly 2000 samples the last pass adds nothing, but
                ' AddPath(H) still runs.
                Dim cycle As Integer = planOutput.motionData.Count \ 1000
                Dim remainder As Integer = planOutput.motionData.Count Mod 1000
                For j = 0 To cycle
                    Dim currentProcessNum As Integer
                    If j = cycle Then
                        currentProcessNum = remainder
                    Else
                        currentProcessNum = 1000
                    End If
                    For k = 0 To currentProcessNum - 1
                        ' Each planner sample becomes a short linear move, so the arc shape comes
                        ' from sample density; SmoothRadius lets the lookahead blend the joints
                        ' between them.
                        Dim ContiHelixAsixXY As New PathIntplLookaheadCommandPoint()
                        ContiHelixAsixXY.Type = PathIntplLookaheadSegmentType.LINEAR
                        ContiHelixAsixXY.Data_Linear.AxisCount = 2
                        ContiHelixAsixXY.Data_Linear.Axis(0) = AxisX.Num
                        ContiHelixAsixXY.Data_Linear.Axis(1) = AxisY.Num
                        ' Planner coordinates become machine coordinates by undoing the Y flip and
                        ' adding the work origin and the offset picked by EndDot.MoveSelect.
                        ContiHelixAsixXY.Data_Linear.Target(0) = planOutput.motionData(j * 1000 + k).X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                        ContiHelixAsixXY.Data_Linear.Target(1) = -planOutput.motionData(j * 1000 + k).Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                        ' Because SetSegmentCompositeVel is True, the planner's per-sample speed
                        ' sets this point's composite speed.
                        ContiHelixAsixXY.SegmentCompositeVel = planOutput.motionData(j * 1000 + k).velocityOf_5Axis
                        ContiHelixAsixXY.SetSegmentCompositeVel = True
                        ContiHelixAsixXY.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(ContiHelixAsixXY)
                        ' OutEx gets the batch index and the position within the batch, which
                        ' together address sample j * 1000 + k of planOutput.
                        OutEx(j, k, planOutput)
                    Next
                    ' Called once per batch, after that batch's points were added to
                    ' PathCommandPoint.
                    AddPath(H)
                Next
                ' When the segment ends at rest, a zero-millisecond sleep point is appended after
                ' the last motion point.
                If EndVel = 0 Then
                    Dim Helix_IO_Sleep1 As New PathIntplLookaheadCommandPoint()
                    Helix_IO_Sleep1.Type = PathIntplLookaheadSegmentType.IO_SLEEP
                    Helix_IO_Sleep1.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(Helix_IO_Sleep1)
                End If
            ' Same flow as XY mode, with Z added as a third interpolated axis that is flipped back
            ' and offset like X and Y.
            Case TableMode.XYZ
                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Then Throw New System.ArgumentException("XYZ轴未上电")

                If Not AxisX.Home_OK Or Not AxisY.Home_OK Or Not AxisZ.Home_OK Then Throw New System.ArgumentException("XYZ轴未回零")
                If EndDot.Vel <= 0 Then Throw New System.ArgumentException("速度值不能为0")
                Dim planInput As InputParam = New InputParam()
                Dim planOutput = New OutputParam()
                planInput.keyPoints.Add(New XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                planInput.keyPoints.Add(New XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, EndDot.A, EndDot.B, EndDot.C, 0))
                planInput.center.X = CenDot.Position.X
                planInput.center.Y = -CenDot.Position.Y
                planInput.velParam.Acc = AxisX.Acc
                planInput.velParam.Dec = AxisX.Acc
                planInput.velParam.startVel = StartDot.Vel
                planInput.velParam.runningVel = EndDot.Vel
                planInput.velParam.endVel = EndVel
                planInput.deta_deg = 0.02
                planInput.deta = DJINIT.DotInterval
                planInput.baseValue = InitPos(False)
                planInput.curveType = Type + 2
                planInput.rotationDirection = Arc_Dir
                planInput.numOfTurns = Circle
                If OutList.Count > 0 Then
                    For i = 0 To OutList.Count - 1
                        planInput.controlPointsInput.Add(New ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If
                ' Three-axis mode also plans as XY_AND_R and ignores the return value.
                RobotTrajectoryPlanningFunc(iDMC, planInput, planOutput, MachineType.XY_AND_R)
                Dim cycle As Integer = planOutput.motionData.Count \ 1000
                Dim remainder As Integer = planOutput.motionData.Count Mod 1000
                For j = 0 To cycle
                    Dim currentProcessNum As Integer
                    If j = cycle Then
                        currentProcessNum = remainder
                    Else
                        currentProcessNum = 1000
                    End If
                    For k = 0 To currentProcessNum - 1
                        Dim ContiLineAsix As New PathIntplLookaheadCommandPoint()
                        ContiLineAsix.Type = PathIntplLookaheadSegmentType.LINEAR
                        ContiLineAsix.Data_Linear.AxisCount = 3
                        ContiLineAsix.Data_Linear.Axis(0) = AxisX.Num
                        ContiLineAsix.Data_Linear.Axis(1) = AxisY.Num
                        ContiLineAsix.Data_Linear.Axis(2) = AxisZ.Num
                        ContiLineAsix.Data_Linear.Target(0) = planOutput.motionData(j * 1000 + k).X + OriginPos1.X + MoveOffset.X(EndDot.MoveSelect)
                        ContiLineAsix.Data_Linear.Target(1) = -planOutput.motionData(j * 1000 + k).Y + OriginPos1.Y + MoveOffset.Y(EndDot.MoveSelect)
                        ' Example: a planned Z of -5 with OriginPos1.Z of 10 and a zero offset
                        ' gives 5 + 10 + 0 = 15.
                        ContiLineAsix.Data_Linear.Target(2) = -planOutput.motionData(j * 1000 + k).Z + OriginPos1.Z + MoveOffset.Z(EndDot.MoveSelect)
                        ContiLineAsix.SegmentCompositeVel = planOutput.motionData(j * 1000 + k).velocityOf_5Axis
                        ContiLineAsix.SetSegmentCompositeVel = True
                        ContiLineAsix.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(ContiLineAsix)
                        OutEx(j, k, planOutput)
                    Next
                    AddPath(H)
                Next
                If EndVel = 0 Then
                    Dim Helix_IO_Sleep1 As New PathIntplLookaheadCommandPoint()
                    Helix_IO_Sleep1.Type = PathIntplLookaheadSegmentType.IO_SLEEP
                    Helix_IO_Sleep1.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(Helix_IO_Sleep1)
                End If
            ' Both rotary-C modes share this branch; they differ only in the RotateAxisConnectWith
            ' value set below.
            Case TableMode.XYZC_Needle, TableMode.XYZC_Platform
                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Or Not AxisC.Servo_On Then Throw New System.ArgumentException("XYZC轴未上电")
                If Not AxisX.Home_OK Or Not AxisY.Home_OK Or Not AxisZ.Home_OK Or Not AxisC.Home_OK Then Throw New System.ArgumentException("XYZ轴未回零")
                If EndDot.Vel <= 0 Then Throw New System.ArgumentException("速度值不能为0")
                Dim planInput As InputParam = New InputParam()
                Dim planOutput = New OutputParam()
                planInput.keyPoints.Add(New XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, StartDot.C, 0))
                planInput.keyPoints.Add(New XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, EndDot.A, EndDot.B, EndDot.C, 0))
                planInput.center.X = CenDot.Position.X
                planInput.center.Y = -CenDot.Position.Y
                planInput.velParam.Acc = AxisX.Acc
                planInput.velParam.Dec = AxisX.Acc
                planInput.velParam.startVel = StartDot.Vel
                planInput.velParam.runningVel = EndDot.Vel
                planInput.velParam.endVel = EndVel
                planInput.deta_deg = 0.02
                planInput.deta = DJINIT.DotInterval
                ' Unlike the other modes, the planner's base value here is the start key point
                ' itself rather than InitPos(False).
                planInput.baseValue = planInput.keyPoints(0)
                planInput.curveType = Type + 2
                planInput.rotationDirection = Arc_Dir
                planInput.numOfTurns = Circle
                ' AxisC_EndAngle carries the C angle left by an earlier XYZC segment. NaN means
                ' none has been recorded, so the configured start angle is sent with NeedleLength
                ' instead.
                If Double.IsNaN(AxisC_EndAngle) Then
                    planInput.ToolLengthAndStartAngle = New Double() {NeedleLength, AxisC_StartAngle}
                Else
                    planInput.ToolLengthAndStartAngle = New Double() {NeedleLength, AxisC_EndAngle}
                End If

                Select Case Mode
                    Case TableMode.XYZC_Needle
                        planInput.RotateAxisConnectWith = Axis.Needle
                    Case TableMode.XYZC_Platform
                        planInput.RotateAxisConnectWith = Axis.Platform
                End Select
                If OutList.Count > 0 Then
                    For i = 0 To OutList.Count - 1
                        planInput.controlPointsInput.Add(New ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If
                ' Plans as XYZC; the returned code is kept so a failure stops the call before any
                ' point is queued.
                Dim planResult = RobotTrajectoryPlanningFunc(iDMC, planInput, planOutput, MachineType.XYZC)
                If planResult < -1 Then
                    Throw New ArgumentException("解算异常，异常ID:" & planResult.ToString)
                End If
                Dim cycle As Integer = planOutput.motionData.Count \ 1000
                Dim remainder As Integer = planOutput.motionData.Count Mod 1000
                For j = 0 To cycle
                    Dim currentProcessNum As Integer
                    If j = cycle Then
                        currentProcessNum = remainder
                    Else
                        currentProcessNum = 1000
                    End If
                    For k = 0 To currentProcessNum - 1

                        Dim ContiHelixAxix As New PathIntplLookaheadCommandPoint()
                        ContiHelixAxix.Type = PathIntplLookaheadSegmentType.LINEAR
                        ContiHelixAxix.Data_Linear.AxisCount = 4
                        ContiHelixAxix.Data_Linear.Axis(0) = AxisX.Num
                        ContiHelixAxix.Data_Linear.Axis(1) = AxisY.Num
                        ContiHelixAxix.Data_Linear.Axis(2) = AxisZ.Num
                        ContiHelixAxix.Data_Linear.Axis(3) = AxisC.Num
                        ' Targets are used as the planner returns them, with no sign flip, origin
                        ' or MoveOffset added.
                        ContiHelixAxix.Data_Linear.Target(0) = planOutput.motionData(j * 1000 + k).X
                        ContiHelixAxix.Data_Linear.Target(1) = planOutput.motionData(j * 1000 + k).Y
                        ContiHelixAxix.Data_Linear.Target(2) = planOutput.motionData(j * 1000 + k).Z
                        ContiHelixAxix.Data_Linear.Target(3) = planOutput.motionData(j * 1000 + k).C
                        ContiHelixAxix.SegmentCompositeVel = planOutput.motionData(j * 1000 + k).velocityOf_5Axis
                        ContiHelixAxix.SetSegmentCompositeVel = True
                        ContiHelixAxix.SmoothRadius = DJINIT.CornerRadial
                        ' Overwritten for every sample, so after the loops it holds the last
                        ' planned C, which the next XYZC segment uses as its start angle. With no
                        ' samples it keeps its earlier value.
                        AxisC_EndAngle = planOutput.motionData(j * 1000 + k).C
                        PathCommandPoint.Add(ContiHelixAxix)
                        OutEx(j, k, planOutput)
                    Next
                    AddPath(H)
                Next
                ' Runs after all batches are queued and before the optional sleep point.
                EndDot.ToInitAxisPos(Me)
                If EndVel = 0 Then
                    Dim Helix_IO_Sleep1 As New PathIntplLookaheadCommandPoint()
                    Helix_IO_Sleep1.Type = PathIntplLookaheadSegmentType.IO_SLEEP
                    Helix_IO_Sleep1.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(Helix_IO_Sleep1)
                End If
            ' Five-axis mode adds A as the fifth interpolated axis and plans as XYZCA.
            Case TableMode.XYZCA
                If Not PLC.PLCRun Or Not AxisX.Servo_On Or Not AxisY.Servo_On Or Not AxisZ.Servo_On Or Not AxisC.Servo_On Or Not AxisA.Servo_On Then Throw New System.ArgumentException("XYZC轴未上电")
                If Not AxisX.Home_OK Or Not AxisY.Home_OK Or Not AxisZ.Home_OK Or Not AxisC.Home_OK Or Not AxisA.Home_OK Then Throw New System.ArgumentException("XYZ轴未回零")
                If EndDot.Vel <= 0 Then Throw New System.ArgumentException("速度值不能为0")
                Dim planInput As InputParam = New InputParam()
                Dim planOutput = New OutputParam()
                ' C goes to the planner as 360 minus the taught angle, so C = 90 is sent as 270.
                planInput.keyPoints.Add(New XYZABC(StartDot.Position.X, -StartDot.Position.Y, -StartDot.Position.Z, StartDot.A, StartDot.B, 360 - StartDot.C, 0))
                planInput.keyPoints.Add(New XYZABC(EndDot.Position.X, -EndDot.Position.Y, -EndDot.Position.Z, EndDot.A, EndDot.B, 360 - EndDot.C, 0))
                planInput.center.X = CenDot.Position.X
                planInput.center.Y = -CenDot.Position.Y
                planInput.velParam.Acc = AxisX.Acc
                planInput.velParam.Dec = AxisX.Acc
                planInput.velParam.startVel = StartDot.Vel
                planInput.velParam.runningVel = EndDot.Vel
                planInput.velParam.endVel = EndVel
                planInput.deta_deg = 0.02
                planInput.deta = DJINIT.DotInterval
                planInput.baseValue = InitPos(False)
                planInput.curveType = Type + 2
                planInput.rotationDirection = Arc_Dir
                planInput.numOfTurns = Circle
                If OutList.Count > 0 Then
                    For i = 0 To OutList.Count - 1
                        planInput.controlPointsInput.Add(New ControlPoint(OutList(i).Mode, OutList(i).Value, OutList(i).PulseNum, OutList(i).OnValue, OutList(i).OffValue))
                    Next
                End If
                Dim planError = RobotTrajectoryPlanningFunc(iDMC, planInput, planOutput, MachineType.XYZCA)
                ' The four- and five-axis modes check the planner result. Values of -1 or higher pass,
                ' and the two- and three-axis modes ignore the return value.
                If planError < -1 Then
                    Throw New ArgumentException("解算异常，异常ID:" & planError.ToString)
                End If
                Dim cycle As Integer = planOutput.motionData.Count \ 1000
                Dim remainder As Integer = planOutput.motionData.Count Mod 1000
                For j = 0 To cycle
                    Dim currentProcessNum As Integer
                    If j = cycle Then
                        currentProcessNum = remainder
                    Else
                        currentProcessNum = 1000
                    End If
                    For k = 0 To currentProcessNum - 1
                        Dim ContiLineAxix As New PathIntplLookaheadCommandPoint()
                        ContiLineAxix.Type = PathIntplLookaheadSegmentType.LINEAR
                        ContiLineAxix.Data_Linear.AxisCount = 5
                        ContiLineAxix.Data_Linear.Axis(0) = AxisX.Num
                        ContiLineAxix.Data_Linear.Axis(1) = AxisY.Num
                        ContiLineAxix.Data_Linear.Axis(2) = AxisZ.Num
                        ContiLineAxix.Data_Linear.Axis(3) = AxisC.Num
                        ContiLineAxix.Data_Linear.Axis(4) = AxisA.Num
                        ContiLineAxix.Data_Linear.Target(0) = planOutput.motionData(j * 1000 + k).X
                        ContiLineAxix.Data_Linear.Target(1) = planOutput.motionData(j * 1000 + k).Y
                        ContiLineAxix.Data_Linear.Target(2) = planOutput.motionData(j * 1000 + k).Z
                        ContiLineAxix.Data_Linear.Target(3) = planOutput.motionData(j * 1000 + k).C
                        ' The fifth axis, AxisA, is driven from the planner's B value, not its A
                        ' value.
                        ContiLineAxix.Data_Linear.Target(4) = planOutput.motionData(j * 1000 + k).B
                        ContiLineAxix.SegmentCompositeVel = planOutput.motionData(j * 1000 + k).velocityOf_5Axis
                        ContiLineAxix.SetSegmentCompositeVel = True
                        ContiLineAxix.SmoothRadius = DJINIT.CornerRadial
                        PathCommandPoint.Add(ContiLineAxix)
                        OutEx(j, k, planOutput)
                    Next
                    AddPath(H)
                Next
                ' With at least one sample, InitAxisPos takes the last planned point, with A again
                ' taken from B; with no samples it stays as it was.
                If planOutput.motionData.Count > 0 Then
                    With InitAxisPos
                        .X = planOutput.motionData(planOutput.motionData.Count - 1).X
                        .Y = planOutput.motionData(planOutput.motionData.Count - 1).Y
                        .Z = planOutput.motionData(planOutput.motionData.Count - 1).Z
                        .C = planOutput.motionData(planOutput.motionData.Count - 1).C
                        .A = planOutput.motionData(planOutput.motionData.Count - 1).B
                    End With
                End If

                If EndVel = 0 Then
                    Dim Helix_IO_Sleep1 As New PathIntplLookaheadCommandPoint()
                    Helix_IO_Sleep1.Type = PathIntplLookaheadSegmentType.IO_SLEEP
                    Helix_IO_Sleep1.Data_Sleep.Milliseconds = 0
                    PathCommandPoint.Add(Helix_IO_Sleep1)
                End If
        End Select

        ' Runs in every mode, even when Mode matched no case, so control points never carry into
        ' the next segment.
        If OutList.Count > 0 Then OutList.Clear()
        ' EndDot becomes the start of the next segment, and Vel takes EndVel so the next planning
        ' call starts at the speed this one ended with.
        StartDot.Position.X = EndDot.Position.X
        StartDot.Position.Y = EndDot.Position.Y
        StartDot.Position.Z = EndDot.Position.Z
        StartDot.A = EndDot.A
        StartDot.B = EndDot.B
        StartDot.C = EndDot.C
        StartDot.Vel = EndVel
        StartDot.Type = EndDot.Type
        ' MoveSelect is taken from MoveOffset.Num rather than copied from EndDot.
        StartDot.MoveSelect = MoveOffset.Num

    End Sub
#End Region
End Class
End Namespace
