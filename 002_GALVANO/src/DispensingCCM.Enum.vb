' Implements members of two point structures nested in DispensingCCM: DJ_Pass, a dispensing
' waypoint, and DJ_End, a point with extra wait, approach and lift settings. DJ_Pass turns itself
' into a comma summary and into a TreeNode with one child per field, refreshes that node in place,
' resets to defaults and copies another instance. Its Run method maps the point through the
' platform unit and adds offsets, then queues a continuous line move with valve output timed
' around it. SetNode finds children by the keys ToNode gives them, so ToNode must build the node
' first. DJ_End reads a labelled, tab-separated line and writes its fields back as a comma string.
Imports Garretor.App.WMX3
Imports Garretor.Core.CCM
Imports Garretor.Core.PID
Imports GALVANO.BaseStructure.DataTracking

Namespace GALVANO
Partial Public Class DispensingCCM
    Inherits DispensingXYZCA

#Region "枚举"

#End Region


#Region "结构"

    Partial Public Structure DJ_Pass

        ''' <summary>
        ''' Positions and delays are formatted with 3 and the two velocities with 2, while the tree
        ''' nodes use 3 for every number.
        ''' </summary>
        Public Function ToStr(Dis As DispensingCCM) As String
            Return "," & Format(X, 3) & "," & Format(Y, 3) & "," & Format(Z, 3) & "," & Format(C, 3) &
                   "," & Format(Vel, 2) & "," & Format(EndVel, 2) & "," & Format(MoveDelay, 3) &
                   "," & Format(ValveDelay, 3) & "," & Valve.ToString & "," & GapPosNum & "," & GapVelNum & "," & Side.ToString
        End Function
        ''' <summary>
        ''' The node name "XYZCA" is what SetNode checks, and each child's key equals its field name
        ''' so SetNode can look it up.
        ''' </summary>
        Friend Function ToNode(Dis As DispensingCCM) As TreeNode
            Dim Node As New TreeNode With {.Tag = Me, .Name = "XYZCA", .Text = Me.ToStr(Dis), .ToolTipText = "引用点"}
            Node.Nodes.Add("X", "X,位置," + Format(Me.X, 3) + ",单位,mm")
            ' Count - 1 addresses the child just added, which is how each tooltip reaches the
            ' right row.
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "X轴移动坐标。"
            Node.Nodes.Add("Y", "Y,位置," + Format(Me.Y, 3) + ",单位,mm")
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "Y轴移动坐标。"
            Node.Nodes.Add("Z", "Z,位置," + Format(Me.Z, 3) + ",单位,mm")
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "Z轴移动坐标。"
            Node.Nodes.Add("C", "C,位置," + Format(Me.C, 3) + ",单位,度")
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "C轴移动坐标。"
            Node.Nodes.Add("Vel", "速度," + Format(Me.Vel, 3) + ",单位,mm/s")
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "移动速度。"

            Node.Nodes.Add("EndVel", "轮廓点速度," + Format(Me.EndVel, 3) + ",单位,mm/s")
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "插补结束速度。"


            Node.Nodes.Add("MoveDelay", "移动延时," + Format(Me.MoveDelay, 3) + ",单位,秒")
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "点到位后等待时间。"
            Node.Nodes.Add("ValveDelay", "开阀时间," + Format(Me.ValveDelay, 3) + ",单位,秒")
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "阀开启延时,负数提前输出,正值延时输出。"
            Node.Nodes.Add("Valve", "开阀状态," + Valve.ToString)
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "点胶开阀状态,点胶=True,空走=False。"
            Node.Nodes.Add("GapPosNum", "缝隙位置," & GapPosNum)
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "所处缝隙的索引。"
            Node.Nodes.Add("GapVelNum", "缝隙速度," & GapVelNum)
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "所处缝隙的速度。"
            Node.Nodes.Add("Side", "开阀侧面," + Side.ToString)
            Node.Nodes(Node.Nodes.Count - 1).ToolTipText = "开阀侧面设定。"
            Return Node
        End Function
        ''' <summary>
        ''' Only a level-1 node named "XYZCA" is updated; for any other node it returns False
        ''' without touching it. Tag receives a boxed copy of this structure, so later edits to the
        ''' structure do not reach the node until SetNode runs again.
        ''' </summary>
        Friend Function SetNode(Dis As DispensingCCM, Node As TreeNode) As Boolean
            If Node.Level = 1 AndAlso Node.Name = "XYZCA" Then
                Node.Tag = Me
                Node.Text = Me.ToStr(Dis)
                Node.Nodes("X").Text = "X,位置," + Format(Me.X, 3) + ",单位,mm"
                Node.Nodes("Y").Text = "Y,位置," + Format(Me.Y, 3) + ",单位,mm"
                Node.Nodes("Z").Text = "Z,位置," + Format(Me.Z, 3) + ",单位,mm"
                Node.Nodes("C").Text = "C,位置," + Format(Me.C, 3) + ",单位,度"
                Node.Nodes("Vel").Text = "速度," + Format(Me.Vel, 3) + ",单位,mm/s"
                Node.Nodes("EndVel").Text = "轮廓点速度," + Format(Me.EndVel, 3) + ",单位,mm/s"
                Node.Nodes("MoveDelay").Text = "移动延时," + Format(Me.MoveDelay, 3) + ",单位,秒"
                Node.Nodes("ValveDelay").Text = "开阀时间," + Format(Me.ValveDelay, 3) + ",单位,秒"
                Node.Nodes("Valve").Text = "开阀状态," + Valve.ToString
                Node.Nodes("GapPosNum").Text = "缝隙位置," & GapPosNum
                Node.Nodes("GapVelNum").Text = "缝隙速度," & GapVelNum
                Node.Nodes("Side").Text = "开阀侧面," + Side.ToString
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Defaults: speed 30, gap indexes -1 and side Null; DJ_End.ToObj uses SideE instead.
        ''' </summary>
        Public Sub Init()
            Me.X = 0
            Me.Y = 0
            Me.Z = 0
            Me.C = 0
            Me.Vel = 30
            Me.EndVel = 0
            Me.MoveDelay = 0
            Me.ValveDelay = 0
            Me.Valve = False
            Me.GapPosNum = -1
            Me.GapVelNum = -1
            Me.Side = DisSideType.Null
        End Sub

        ''' <summary>
        ''' The index i is used only in the failure message.
        ''' </summary>
        Friend Sub Run(i As Integer, Dis As DispensingCCM)
            Dim EndPos As New DisPos
            Dim _Pos As New BaseStructure.XYZCAPosition
            EndPos.Pos.X = Me.X
            EndPos.Pos.Y = Me.Y
            EndPos.Pos.Z = Me.Z
            ' The A axis is not stored per point; every point uses the shared tilt angle.
            EndPos.Pos.A = Dis.Init.TiltAngle
            EndPos.Pos.C = Me.C
            EndPos.Vel = Me.Vel
            EndPos.EndVel = Me.EndVel
            EndPos.GapPosNum = Me.GapPosNum
            EndPos.GapVelNum = Me.GapVelNum
            EndPos.Side = Me.Side
            ' The returned position replaces EndPos, so every later step uses the unit-transformed
            ' coordinates.
            EndPos = Dis.Unit.GetPos(EndPos, PlatformUnitCCM.GetPosType.Dis)
            ' A True result counts as failure and throws before any motion or valve output is
            ' queued for this point.
            If OperationPos_XYZCA(EndPos.Pos, Dis.Unit.CAstand, _Pos) Then
                Throw New Exception("第" & i & "点失败!")
            End If
            ' The base offset and the offset of the currently selected valve are added to each
            ' linear axis.
            Dis.EndDot.Pos.X = _Pos.X + Dis.BaseDis.X + Dis(Dis.ValveSelect).X
            Dis.EndDot.Pos.Y = _Pos.Y + Dis.BaseDis.Y + Dis(Dis.ValveSelect).Y
            Dis.EndDot.Pos.Z = _Pos.Z + Dis.BaseDis.Z + Dis(Dis.ValveSelect).Z
            Dis.EndDot.Pos.A = _Pos.A
            ' Two unit angle offsets are added to C, but A is passed through unchanged.
            Dis.EndDot.Pos.C = _Pos.C + Dis.Unit.AngleOffset.Value + Dis.Unit.AngleOffsetDis.Value
            ' Speeds are scaled by Dis.Init(Dis) and divided by 1000; with a factor of 500, Vel 30
            ' becomes 15.
            Dis.EndDot.Vel = Dis.Init(Dis) * Me.Vel / 1000
            Dis.EndDot.EndVel = Dis.Init(Dis) * Me.EndVel / 1000
            Dis.EndDot.GapPosNum = Me.GapPosNum
            Dis.EndDot.GapVelNum = Me.GapVelNum
            Dis.EndDot.Side = Me.Side
            If Dis.Valve_EN Then
                ' A negative delay queues the output before the move. The time is scaled by
                ' ValveDelayOffset: multiplied when opening and divided when closing, so -0.05 s
                ' with offset 1.2 gives 60 to open and about 41.67 to close. CInt(True) is -1 in
                ' VB, so Math.Abs gives 1 for open and 0 for closed.
                If Me.ValveDelay < 0 Then '开阀延时为负数时,强制输出在缝隙速度内生效
                    If Me.Valve Then
                        Dis.Output_Out(Dis.Valve(0), 1, -Me.ValveDelay * 1000 * Dis.ValveDelayOffset, Math.Abs(CInt(Me.Valve)))
                    Else
                        Dis.Output_Out(Dis.Valve(0), 1, -Me.ValveDelay * 1000 / Dis.ValveDelayOffset, Math.Abs(CInt(Me.Valve)))
                    End If

                End If
            End If
            ' The line move is queued to the point that was just computed, with the scaled start
            ' and end speeds.
            Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)
            If Dis.Valve_EN Then
                If Me.ValveDelay >= 0 Then '开阀延时为正数时,插补后输出
                    ' Zero delay queues the output right after the move with type -1 and no time.
                    If Me.ValveDelay = 0 Then
                        Dis.Output_Out(Dis.Valve(0), -1, Nothing, Math.Abs(CInt(Me.Valve)))
                    Else
                        ' For positive delays the scaling is reversed: 0.05 s with offset 1.2
                        ' gives about 41.67 to open and 60 to close.
                        If Me.Valve Then
                            Dis.Output_Out(Dis.Valve(0), 0, Me.ValveDelay * 1000 / Dis.ValveDelayOffset, Math.Abs(CInt(Me.Valve)))
                        Else
                            Dis.Output_Out(Dis.Valve(0), 0, Me.ValveDelay * 1000 * Dis.ValveDelayOffset, Math.Abs(CInt(Me.Valve)))
                        End If
                    End If
                End If
            End If

            ' The move delay is converted from seconds to a scaled millisecond count; 0.2 s with
            ' offset 1 gives 200. Zero or negative values queue no delay.
            If MoveDelay > 0 Then Dis.BufDelay(CUInt(Me.MoveDelay * 1000 * Dis.MoveDelayOffset))
        End Sub

        ''' <summary>
        ''' Copies all twelve fields, including EndVel and Side.
        ''' </summary>
        Friend Sub Import(Obj As DJ_Pass)
            Me.X = Obj.X
            Me.Y = Obj.Y
            Me.Z = Obj.Z
            Me.C = Obj.C
            Me.Vel = Obj.Vel
            Me.EndVel = Obj.EndVel
            Me.MoveDelay = Obj.MoveDelay
            Me.ValveDelay = Obj.ValveDelay
            Me.Valve = Obj.Valve
            Me.GapPosNum = Obj.GapPosNum
            Me.GapVelNum = Obj.GapVelNum
            Me.Side = Obj.Side
        End Sub

    End Structure
    Partial Public Structure DJ_End
        ''' <summary>
        ''' Fields are split on tabs, and only a first field of exactly "End" is read; any other
        ''' first field leaves the structure unchanged and returns False. Defaults are set first, so
        ''' labels that are absent keep them.
        ''' </summary>
        Public Function ToObj(Str As String, Dis As DispensingCCM) As Boolean
            Dim Txt = Split(Str, vbTab)
            If Txt.Length > 0 Then

                Select Case Txt(0)
                    Case "End"
                        Me.X = 0
                        Me.Y = 0
                        Me.Z = 0
                        Me.C = 0
                        Me.Vel = 30
                        Me.ValveDelay = 0
                        Me.Valve = False
                        Me.GapPosNum = -1
                        Me.GapVelNum = -1
                        Me.WaitPosZ = 0
                        Me.Slow_Vel = 0
                        Me.Slow_L = 0
                        Me.Up_Delay = 0
                        Me.Side = DisSideType.SideE
                        ' Each later field is matched by its label prefix, and unknown labels are
                        ' skipped. If a label appears twice, the last value wins. A bad number, a
                        ' Boolean other than True/False or an unknown side name throws.
                        For i = 1 To Txt.Length - 1
                            Select Case True
                                Case Txt(i).StartsWith("X,")
                                    ' Each Remove count equals the label length including its
                                    ' comma, for example 2 for "X," and 5 for "开阀时间,".
                                    Me.X = CDbl(Txt(i).Remove(0, 2))
                                Case Txt(i).StartsWith("Y,")
                                    Me.Y = CDbl(Txt(i).Remove(0, 2))
                                Case Txt(i).StartsWith("Z,")
                                    Me.Z = CDbl(Txt(i).Remove(0, 2))
                                Case Txt(i).StartsWith("C,")
                                    Me.C = CDbl(Txt(i).Remove(0, 2))
                                Case Txt(i).StartsWith("速度,")
                                    Me.Vel = CDbl(Txt(i).Remove(0, 3))
                                Case Txt(i).StartsWith("开阀时间,")
                                    Me.ValveDelay = CDbl(Txt(i).Remove(0, 5))
                                Case Txt(i).StartsWith("开阀状态,")
                                    Me.Valve = Boolean.Parse(Txt(i).Remove(0, 5))
                                Case Txt(i).StartsWith("缝隙位置,")
                                    Me.GapPosNum = CDbl(Txt(i).Remove(0, 5))
                                Case Txt(i).StartsWith("缝隙速度,")
                                    Me.GapVelNum = CDbl(Txt(i).Remove(0, 5))
                                Case Txt(i).StartsWith("等候点Z,")
                                    Me.WaitPosZ = CDbl(Txt(i).Remove(0, 5))
                                Case Txt(i).StartsWith("下降速度,")
                                    Me.Slow_Vel = CDbl(Txt(i).Remove(0, 5))
                                Case Txt(i).StartsWith("进入Z,")
                                    Me.Slow_L = CDbl(Txt(i).Remove(0, 4))
                                Case Txt(i).StartsWith("抬起延时,")
                                    Me.Up_Delay = CDbl(Txt(i).Remove(0, 5))
                                Case Txt(i).StartsWith("开阀侧面,")
                                    ' The side is parsed by enum name, which is case-sensitive,
                                    ' and stored as its integer value.
                                    Me.Side = CInt(System.Enum.Parse(GetType(DisSideType), Txt(i).Remove(0, 5)))

                            End Select
                        Next
                        Return True
                End Select
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Field order: X, Y, Z, C, speed, valve delay, valve state, the two gap indexes, wait Z,
        ''' slow speed, entry length, lift delay and side. Unlike DJ_Pass, it has no end speed or
        ''' move delay, and the fields carry no labels.
        ''' </summary>
        Public Function ToStr(Dis As DispensingCCM) As String
            Return "," & Format(X, 3) & "," & Format(Y, 3) & "," & Format(Z, 3) & "," & Format(C, 3) &
                   "," & Format(Vel, 3) &
                   "," & Format(ValveDelay, 3) & "," & Valve.ToString & "," & GapPosNum & "," & GapVelNum & "," & Format(WaitPosZ, 3) & "," & Format(Slow_Vel, 3) & "," &
                Format(Slow_L, 3) & "," & Format(Up_Delay, 3) & "," & Side.ToString
        End Function
    End Structure

#End Region

End Class
End Namespace
