' Holds two point records used to build a dispensing path. DJ_End moves to a point, switches the
' valve, optionally lowers Z, then retracts Z and executes, all on the DispensingCCM passed in and
' through its shared Dis.EndDot buffer. It also mirrors its fields into a tree view, where SetNode
' refreshes by the child keys ToNode created, and it can reset or copy its fields. DJ_Corner
' converts to and from a comma-separated text form whose first token is "J" and whose other tokens
' are "Name:value" pairs.
Imports System.Windows.Forms
Namespace GALVANO
Partial Public Class DispensingCCM
    Inherits DispensingXYZCA
    Partial Public Structure DJ_End

        Public X As Double
        Public Y As Double
        Public Z As Double
        Public C As Double
        Public Vel As Double
        Public ValveDelay As Double
        Public Valve As Boolean
        ''' <summary>
        ''' Init sets this and GapVelNum to -1; Run copies both unchanged into the DisPos and into
        ''' Dis.EndDot.
        ''' </summary>
        Public GapPosNum As Integer
        Public GapVelNum As Integer
        Public WaitPosZ As Double
        Public Slow_Vel As Double
        Public Slow_L As Double
        ''' <summary>
        ''' Whole seconds; Run multiplies by 1000 and by Dis.MoveDelayOffset before buffering the
        ''' pause, so 2 with an offset of 1 gives 2000.
        ''' </summary>
        Public Up_Delay As Integer
        Public Side As DisSideType
        ''' <summary>
        ''' Builds a level-free "F" node whose child keys equal the field names, which is what
        ''' SetNode later looks up.
        ''' </summary>
        Friend Function ToNode(ByVal Dis As DispensingCCM) As TreeNode
            Dim NodeI As New TreeNode
            ' Assigning a structure to Object boxes a copy, so later changes to this variable do
            ' not reach the tag until SetNode stores it again.
            NodeI.Tag = Me
            NodeI.Name = "F"
            NodeI.Text = ToStr(Dis)
            NodeI.ToolTipText = "FPC相关的喷胶点信息"

            NodeI.Nodes.Add("X", "X:" & Module1.Format(X, 3) & "mm")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点X轴坐标 单位：mm"
            NodeI.Nodes.Add("Y", "Y:" & Module1.Format(Y, 3) & "mm")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点Y轴坐标 单位：mm"
            NodeI.Nodes.Add("Z", "Z:" & Module1.Format(Z, 3) & "mm")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点Z轴坐标 单位：mm"
            NodeI.Nodes.Add("C", "C:" & Module1.Format(C, 3) & "°")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点C轴的角度坐标 单位：°；机补 = 产品坐标系坐标 + 机台C轴补偿值"
            NodeI.Nodes.Add("Vel", "Vel:" & Module1.Format(Vel, 3) & "mm/s")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点移动时的速度 单位：mm/s"

            NodeI.Nodes.Add("ValveDelay", "阀门延时：" & Module1.Format(ValveDelay, 3) & "s")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "点胶阀喷胶的时间 单位：s 当前指令为延长喷，表示到达第二个喷胶点时，停留喷胶的时间 当前指令为延铅笔头，表示到达第二个喷胶点后，先继续移动该数值的时间后，才开始喷胶"
            NodeI.Nodes.Add("Valve", "Valve:" & Valve.ToString)
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点是否喷胶。False:不喷胶，True：喷胶"
            NodeI.Nodes.Add("GapPosNum", "GapPosNum:" & GapPosNum)
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "解析喷胶点指令时，一次喷胶离散的点数 单位：次"
            NodeI.Nodes.Add("GapVelNum", "GapVelNum:" & GapVelNum)
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "解析喷胶点指令时，每次离散连接轨迹分成的速度段数 单位：段"
            NodeI.Nodes.Add("WaitPosZ", "Z轴回缩坐标：" & Module1.Format(WaitPosZ, 3) & "mm")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点停止喷胶后，Z轴的回缩坐标 单位：mm 如果设置了LiftZ，或发生了左右电气检测，则Z轴回缩到LiftZ的指定坐标或Dis.WaitZ的指定坐标；否则，忽略此指令，即Z轴在当前点直接进行下个动作"
            NodeI.Nodes.Add("Slow_Vel", "减速下降速度：" & Module1.Format(Slow_Vel, 3) & "mm/s")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点喷胶停止后，将Z轴坐标下碰时的速度 单位：mm/s"
            NodeI.Nodes.Add("Slow_L", "下降速度缩进量：" & Module1.Format(Slow_L, 3) & "mm")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点喷胶停止后，Z轴按照减速下降速度下降的减速距离 单位：mm"
            NodeI.Nodes.Add("Up_Delay", "等待时间：" & Module1.Format(Up_Delay, 3) & "s")
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点喷胶停增量持续时间 单位：s"
            NodeI.Nodes.Add("Side", "Side:" & Side.ToString)
            NodeI.Nodes(NodeI.Nodes.Count - 1).ToolTipText = "喷胶点位置 SideA：设备模型正上方点胶 ; SI SideM：设备模型左侧点胶; SideN：设备模型右侧点胶;"

            Return NodeI
        End Function
        Friend Function SetNode(ByVal Dis As DispensingCCM, ByVal Node As TreeNode) As Boolean
            ' Only a level-1 node named "F" is refreshed; its children are found by key, so a node
            ' not built by ToNode yields Nothing for a missing key and the Text assignment throws.
            If Node.Level = 1 AndAlso Node.Name = "F" Then
                Node.Tag = Me
                Node.Text = ToStr(Dis)
                Node.Nodes("X").Text = "X:" & Module1.Format(X, 3) & "mm"
                Node.Nodes("Y").Text = "Y:" & Module1.Format(Y, 3) & "mm"
                Node.Nodes("Z").Text = "Z:" & Module1.Format(Z, 3) & "mm"
                Node.Nodes("C").Text = "C:" & Module1.Format(C, 3) & "°"
                Node.Nodes("Vel").Text = "Vel:" & Module1.Format(Vel, 3) & "mm/s"
                Node.Nodes("ValveDelay").Text = "阀门延时：" & Module1.Format(ValveDelay, 3) & "s"
                Node.Nodes("Valve").Text = "Valve:" & Valve.ToString
                Node.Nodes("GapPosNum").Text = "GapPosNum:" & GapPosNum
                Node.Nodes("GapVelNum").Text = "GapVelNum:" & GapVelNum
                Node.Nodes("WaitPosZ").Text = "Z轴回缩坐标：" & Module1.Format(WaitPosZ, 3) & "mm"
                Node.Nodes("Slow_Vel").Text = "减速下降速度：" & Module1.Format(Slow_Vel, 3) & "mm/s"
                Node.Nodes("Slow_L").Text = "下降速度缩进量：" & Module1.Format(Slow_L, 3) & "mm"
                Node.Nodes("Up_Delay").Text = "等待时间：" & Module1.Format(Up_Delay, 3) & "s"
                Node.Nodes("Side").Text = "Side:" & Side.ToString
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' 初始化结构体
        ''' </summary>
        Public Sub Init()
            X = CDbl(0.0)
            Y = CDbl(0.0)
            Z = CDbl(0.0)
            C = CDbl(0.0)
            Vel = CDbl(30.0)
            ValveDelay = CDbl(0.0)
            Valve = CBool(False)
            GapPosNum = CInt(-1)
            GapVelNum = CInt(-1)
            WaitPosZ = CDbl(0.0)
            Slow_Vel = CDbl(0.0)
            Slow_L = CDbl(0.0)
            Up_Delay = CInt(0)
            Side = DisSideType.Null
        End Sub
        ''' <summary>
        ''' i is used only in the error text; Dis supplies the platform transforms, offsets, valve
        ''' output and motion buffer, and its EndDot is overwritten here.
        ''' </summary>
        Friend Sub Run(ByVal i As Integer, ByVal Dis As DispensingCCM)

            Dim DJPos As New DispensingCCM.DisPos
            Dim DotPos As New BaseStructure.XYZCAPosition

            DJPos.Pos.X = X
            DJPos.Pos.Y = Y
            DJPos.Pos.Z = Z
            ' The A axis comes from the shared tilt angle in Dis.Init, not from this point.
            DJPos.Pos.A = Dis.Init.TiltAngle
            DJPos.Pos.C = C
            DJPos.Vel = Vel
            DJPos.EndVel = 0
            DJPos.GapPosNum = GapPosNum
            DJPos.GapVelNum = GapVelNum
            DJPos.Side = Side

            ' Converts the product-frame point into the unit's dispensing frame before inverse
            ' kinematics.
            DJPos = Dis.Unit.GetPos(DJPos, PlatformUnitCCM.GetPosType.Dis, 0)

            ' A nonzero return from the inverse solve aborts the run before any motion or output
            ' is queued.
            If OperationPos_XYZCA(DJPos.Pos, Dis.Unit.CAstand, DotPos) <> 0 Then
                Throw New Exception("第" & i & "个喷胶点逆运动失败")
            End If

            ' Machine coordinates are the solved position plus the base offset plus the offset of
            ' the currently selected valve; the Z retract below reuses the same sum.
            Dis.EndDot.Pos.X = DotPos.X + Dis.BaseDis.X + Dis.ValveOffset(Dis.ValveSelect).X
            Dis.EndDot.Pos.Y = DotPos.Y + Dis.BaseDis.Y + Dis.ValveOffset(Dis.ValveSelect).Y
            Dis.EndDot.Pos.Z = DotPos.Z + Dis.BaseDis.Z + Dis.ValveOffset(Dis.ValveSelect).Z
            Dis.EndDot.Pos.A = DotPos.A
            ' C receives both the unit angle offset and the dispensing-specific angle offset.
            Dis.EndDot.Pos.C = DotPos.C + Dis.Unit.AngleOffset.Value + Dis.Unit.AngleOffsetDis.Value

            ' Vel scales the actual velocity: with ActualVel 500 and Vel 30 the segment speed is
            ' 500 * 30 / 1000 = 15.
            Dis.EndDot.Vel = Dis.Init.ActualVel(Dis) * Vel / 1000
            Dis.EndDot.EndVel = 0

            Dis.EndDot.GapPosNum = GapPosNum
            Dis.EndDot.GapVelNum = GapVelNum
            Dis.EndDot.Side = Side

            ' A negative delay schedules the valve change before the move, lasting -ValveDelay
            ' seconds; with -0.2 s, Valve True and ValveDelayOffset 1.5 the time is 0.2 * 1000 *
            ' 1.5 = 300.
            If Dis.Valve_EN AndAlso ValveDelay < 0 Then
                If Valve Then
                    ' CInt(True) is -1 in VB, so Math.Abs gives 1 for on and 0 for off.
                    Dis.Output_Out(Dis.Valve(0), 1, -ValveDelay * 1000 * Dis.ValveDelayOffset, Math.Abs(CInt(Valve)), False)
                Else
                    Dis.Output_Out(Dis.Valve(0), 1, -ValveDelay * 1000 / Dis.ValveDelayOffset, Math.Abs(CInt(Valve)), False)
                End If
            End If

            ' The point is reached with end velocity 0, so the valve output after it follows a
            ' stop.
            Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)

            ' These outputs follow the move and are not gated by Valve_EN; zero uses mode -1 with
            ' no time, otherwise the delay is divided by ValveDelayOffset when opening and
            ' multiplied when closing.
            If ValveDelay = 0 Then
                Dis.Output_Out(Dis.Valve(0), -1, 0, Math.Abs(CInt(Valve)), False)
            ElseIf Valve Then
                Dis.Output_Out(Dis.Valve(0), 0, ValveDelay * 1000 / Dis.ValveDelayOffset, Math.Abs(CInt(Valve)), False)
            Else
                Dis.Output_Out(Dis.Valve(0), 0, ValveDelay * 1000 * Dis.ValveDelayOffset, Math.Abs(CInt(Valve)), False)
            End If

            ' Pause after the valve step, skipped for zero or negative values.
            If Up_Delay > 0 Then
                Dis.BufDelay(Up_Delay * 1000 * Dis.MoveDelayOffset)
            End If

            ' Optional slow descent of Slow_L below the point, keeping X, Y, A and C; Slow_Vel is
            ' used directly, without the ActualVel scaling applied above.
            If Slow_L > 0 Then
                Dis.EndDot.Pos.Z = DotPos.Z - Slow_L + Dis.BaseDis.Z + Dis.ValveOffset(Dis.ValveSelect).Z
                Dis.EndDot.Vel = Slow_Vel
                Dis.EndDot.EndVel = Slow_Vel
                Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)
            End If
            ' WaitPosZ is written as given, without the base or valve Z offsets added to the other
            ' Z targets.
            Dis.EndDot.Pos.Z = WaitPosZ
            Dis.EndDot.Vel = Dis.AxisZ.DotMaxVel(0)
            Dis.EndDot.EndVel = 0
            Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)
            ' Execute is called only once, after every segment and output for this point has been
            ' added.
            Dis.Execute()

        End Sub
        ''' <summary>
        ''' Copies every field from Obj, so the result matches Obj field for field.
        ''' </summary>
        Friend Sub Import(ByVal Obj As DJ_End)
            X = Obj.X
            Y = Obj.Y
            Z = Obj.Z
            C = Obj.C
            Vel = Obj.Vel
            ValveDelay = Obj.ValveDelay
            Valve = Obj.Valve
            GapPosNum = Obj.GapPosNum
            GapVelNum = Obj.GapVelNum
            WaitPosZ = Obj.WaitPosZ
            Slow_Vel = Obj.Slow_Vel
            Slow_L = Obj.Slow_L
            Up_Delay = Obj.Up_Delay
            Side = Obj.Side
        End Sub
    End Structure
    Partial Public Structure DJ_Corner
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public C As Double
        Public Vel As Double
        Public EndVel As Double
        Public MaxVel As Double
        Public MoveDelay As Double
        Public OnValvAngle As Integer
        Public OffValvAngle As Integer
        Public Valve As Boolean
        Public GapPosNum As Integer
        Public GapVelNum As Integer
        Public Radius As Double
        Public Side As DisSideType
        ''' <summary>
        ''' 将字符串更新到此结构体，如果字符串不正确，则无效
        ''' </summary>
        Public Function ToObj(ByVal Str As String, ByVal Dis As DispensingCCM) As Boolean
            ' Returns False when the first token is not "J"; a malformed number, Boolean or Side
            ' value instead throws from the conversion, after earlier fields have already been
            ' overwritten.
            Dim TXT() As String
            Dim i As Integer
            TXT = Split(Str, ",")
            If TXT.Length > 0 Then
                Select Case TXT(0)
                    Case "J"
                        ' Fields not present in the text keep these defaults, which differ from
                        ' DJ_End.Init in MaxVel and Side; Radius is neither reset nor read.
                        X = 0
                        Y = 0
                        Z = 0
                        C = 0
                        Vel = 30
                        MaxVel = 100
                        EndVel = 0
                        MoveDelay = 0
                        OnValvAngle = 0
                        OffValvAngle = 0
                        Valve = False
                        GapPosNum = -1
                        GapVelNum = -1
                        Side = DisSideType.SideE
                        For i = 1 To TXT.Length - 1
                            ' Each token is matched by prefix and unknown tokens are skipped;
                            ' "MaxVel:" and "EndVel:" do not start with "Vel:", so their order
                            ' here does not matter.
                            Select Case True
                                Case TXT(i).StartsWith("X:")
                                    X = CDbl(TXT(i).Remove(0, 2))
                                Case TXT(i).StartsWith("Y:")
                                    Y = CDbl(TXT(i).Remove(0, 2))
                                Case TXT(i).StartsWith("Z:")
                                    Z = CDbl(TXT(i).Remove(0, 2))
                                Case TXT(i).StartsWith("C:")
                                    C = CDbl(TXT(i).Remove(0, 2))
                                Case TXT(i).StartsWith("Vel:")
                                    Vel = CDbl(TXT(i).Remove(0, 4))
                                Case TXT(i).StartsWith("MaxVel:")
                                    MaxVel = CDbl(TXT(i).Remove(0, 7))
                                Case TXT(i).StartsWith("EndVel:")
                                    EndVel = CDbl(TXT(i).Remove(0, 7))
                                Case TXT(i).StartsWith("MoveDelay:")
                                    MoveDelay = CDbl(TXT(i).Remove(0, 10))
                                Case TXT(i).StartsWith("OnValvAngle:")
                                    ' The Double is narrowed to Integer with VB rounding to even,
                                    ' so "OnValvAngle:2.5" stores 2.
                                    OnValvAngle = CDbl(TXT(i).Remove(0, 12))
                                Case TXT(i).StartsWith("OffValvAngle:")
                                    OffValvAngle = CDbl(TXT(i).Remove(0, 13))
                                Case TXT(i).StartsWith("Valve:")
                                    Valve = Boolean.Parse(TXT(i).Remove(0, 6))
                                Case TXT(i).StartsWith("GapPosNum:")
                                    GapPosNum = CDbl(TXT(i).Remove(0, 10))
                                Case TXT(i).StartsWith("GapVelNum:")
                                    GapVelNum = CDbl(TXT(i).Remove(0, 10))
                                Case TXT(i).StartsWith("Side:")
                                    ' Enum.Parse is case-sensitive here and throws for a name that
                                    ' is not a DisSideType member.
                                    Side = CType(System.Enum.Parse(GetType(DisSideType), TXT(i).Remove(0, 5)), DisSideType)
                            End Select
                        Next
                        Return True
                    Case Else
                        Return False

                End Select
            Else
                ' Split returns at least one element, so an empty input reaches Case Else with an
                ' empty tag rather than this branch.
                Return False
            End If
        End Function
        ''' <summary>
        ''' 将结构体的信息转换为字符串
        ''' </summary>
        Public Function ToStr(ByVal Dis As DispensingCCM) As String
            ' The text starts with the "J" tag, and each value follows its field name and a colon. Radius is not written.
            Return "J,X:" & Module1.Format(X, 3) & ",Y:" & Module1.Format(Y, 3) & ",Z:" & Module1.Format(Z, 3) & ",C:" & Module1.Format(C, 3) & ",Vel:" & Module1.Format(Vel, 3) & ",EndVel:" & Module1.Format(EndVel, 3) & ",MaxVel:" & Module1.Format(MaxVel, 3) & ",MoveDelay:" & Module1.Format(MoveDelay, 3) & ",OnValvAngle:" & OnValvAngle & ",OffValvAngle:" & OffValvAngle & ",Valve:" & Valve.ToString & ",GapPosNum:" & GapPosNum & ",GapVelNum:" & GapVelNum & ",Side:" & Side.ToString
        End Function
    End Structure
End Class
End Namespace
