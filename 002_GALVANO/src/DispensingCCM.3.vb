' Defines the dispensing start step and the pass-through point step of a CCM dispensing program.
' Each step is a structure with text, tree and motion forms. ToStr writes a tab-separated line
' that ToObj reads back, and ToNode builds the tree node that SetNode refreshes later. Import
' copies the values from another start step. Run turns a start step into three motion segments on
' the shared Dis.EndDot, with valve output timed around the last one.
Option Strict On
Option Infer On
Option Explicit On

Imports GALVANO.BaseStructure

Namespace GALVANO
Partial Public Class DispensingCCM
    Inherits DispensingXYZCA

    Partial Public Structure DJ_Start
        ''' <summary>
        ''' Parses one tab-separated program line into this start step and returns True only when
        ''' the first field is the vbCC00 tag; any other tag leaves the fields unchanged and returns
        ''' False.
        ''' </summary>
        Public Function ToObj(ByVal Str As String, ByVal Dis As DispensingCCM) As Boolean
            Dim Str1() As String
            Dim i As Integer
            Dim A As String
            Str1 = Split(Str, vbTab)

            If Str1.Length > 0 Then

                A = Str1(0)
                ' The tag decides whether the line belongs to this step type; only fields after
                ' index 0 carry values.
                Select Case A
                    ' Every field is reset before parsing, so a key missing from the line keeps
                    ' this default rather than an older value. The defaults match Init except that
                    ' Side becomes SideE here, not Null.
                    Case vbCC00
                        X = 0
                        Y = 0
                        Z = 0
                        C = 0
                        Vel = 30
                        EndVel = 0
                        MoveDelay = 0
                        ValveDelay = 0
                        Valve = False
                        GapPosNum = -1
                        GapVelNum = -1
                        Side = DisSideType.SideE
                        ' Fields may come in any order, and a field whose prefix matches no key is
                        ' skipped without error.
                        For i = 1 To Str1.Length - 1
                            ' The first matching prefix wins, so a key that is itself the start of
                            ' a longer key must appear after that longer key.
                            Select Case True
                                Case Str1(i).StartsWith(vbCCX)
                                    ' The count passed to Remove must equal the length of the
                                    ' matching prefix constant, or digits are lost or prefix
                                    ' letters reach CDbl. CDbl throws on text that is not a
                                    ' number, and the exception leaves the fields partly parsed.
                                    X = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbCCY)
                                    Y = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbCCZ)
                                    Z = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbCCC)
                                    C = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbVEL)
                                    Vel = CDbl(Str1(i).Remove(0, 4))
                                Case Str1(i).StartsWith(vbENDVEL)
                                    EndVel = CDbl(Str1(i).Remove(0, 7))
                                Case Str1(i).StartsWith(vbMOVEDELAY)
                                    MoveDelay = CDbl(Str1(i).Remove(0, 10))
                                Case Str1(i).StartsWith(vbVALVEDELAY)
                                    ValveDelay = CDbl(Str1(i).Remove(0, 11))
                                Case Str1(i).StartsWith(vbValve)
                                    ' Boolean.Parse accepts only True or False text, as written by
                                    ' Valve.ToString() in ToStr, and throws FormatException on
                                    ' anything else.
                                    Valve = Boolean.Parse(Str1(i).Remove(0, 6))
                                Case Str1(i).StartsWith(vbGapPosNum)
                                    ' The text is read as a Double and then rounded with CInt, so
                                    ' a value written as 2.0 is still accepted; the default -1
                                    ' survives when the key is absent.
                                    GapPosNum = CInt(CDbl(Str1(i).Remove(0, 10)))
                                Case Str1(i).StartsWith(vbGapVelNum)
                                    GapVelNum = CInt(CDbl(Str1(i).Remove(0, 10)))
                                Case Str1(i).StartsWith(vbDisSide)
                                    ' Enum.Parse takes the member name that Side.ToString() writes
                                    ' and throws ArgumentException on an unknown name.
                                    Side = CType([Enum].Parse(GetType(DisSideType), Str1(i).Remove(0, 5)), DisSideType)
                            End Select
                        Next
                        Return True
                    Case Else
                        Return False
                End Select

            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Writes all twelve values with the same prefixes ToObj reads, so the output of ToStr
        ''' parses back into the same step; numbers go through Format with argument 3.
        ''' </summary>
        Public Function ToStr(ByVal Dis As DispensingCCM) As String
            Return vbCC00 & vbTab & vbCCX & Format(X, 3) _
             & vbTab & vbCCY & Format(Y, 3) _
             & vbTab & vbCCZ & Format(Z, 3) _
             & vbTab & vbCCC & Format(C, 3) _
             & vbTab & vbVEL & Format(Vel, 3) _
             & vbTab & vbENDVEL & Format(EndVel, 3) _
             & vbTab & vbMOVEDELAY & Format(MoveDelay, 3) _
             & vbTab & vbVALVEDELAY & Format(ValveDelay, 3) _
             & vbTab & vbValve & Valve.ToString() _
             & vbTab & vbGapPosNum & CStr(GapPosNum) _
             & vbTab & vbGapVelNum & CStr(GapVelNum) _
             & vbTab & vbDisSide & Side.ToString()
        End Function

        ''' <summary>
        ''' Builds a display node whose Tag points to a copy of this structure. Each value is a
        ''' child node keyed by its prefix constant, with a unit suffix and a tooltip, and SetNode
        ''' later finds the children by these keys.
        ''' </summary>
        Friend Function ToNode(ByVal Dis As DispensingCCM) As TreeNode
            Dim Node, NN As TreeNode
            Node = New TreeNode
            Node.Tag = Me
            Node.Name = vbCC00
            Node.Text = ToStr(Dis)
            Node.ToolTipText = vbDJCCStart

            Node.Nodes.Add(vbCCX, vbCCX & Format(X, 3) & vbMilliMeter)
            ' Add returns nothing used here, so the child just added is taken as the last item in
            ' Nodes in order to set its tooltip.
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJStandPos

            Node.Nodes.Add(vbCCY, vbCCY & Format(Y, 3) & vbMilliMeter)
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJAnglePos

            Node.Nodes.Add(vbCCZ, vbCCZ & Format(Z, 3) & vbMilliMeter)
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbWaitZPosDes

            Node.Nodes.Add(vbCCC, vbCCC & Format(C, 3) & vbDegree)
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJCDes

            Node.Nodes.Add(vbVEL, vbVEL & Format(Vel, 3) & vbMMpS)
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJVelDes

            Node.Nodes.Add(vbENDVEL, vbENDVEL & Format(EndVel, 3) & vbMMpS)
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJEndVelDes

            Node.Nodes.Add(vbMOVEDELAY, vbMOVEDELAY & Format(MoveDelay, 3) & vbSec)
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJMoveDelay

            Node.Nodes.Add(vbVALVEDELAY, vbVALVEDELAY & Format(ValveDelay, 3) & vbSec)
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJDelayDes

            Node.Nodes.Add(vbValve, vbValve & Valve.ToString())
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbDJValveDes

            Node.Nodes.Add(vbGapPosNum, vbGapPosNum & CStr(GapPosNum))
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbCCGapPosNum

            Node.Nodes.Add(vbGapVelNum, vbGapVelNum & CStr(GapVelNum))
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbCCGapVelNum

            Node.Nodes.Add(vbDisSide, vbDisSide & Side.ToString())
            NN = Node.Nodes(Node.Nodes.Count - 1)
            NN.ToolTipText = vbCCDisPara

            Return Node
        End Function

        ''' <summary>
        ''' Refreshes a node made by ToNode from the current values and returns False without
        ''' changes when the node is not a level-1 start-step node.
        ''' </summary>
        Friend Function SetNode(ByVal Dis As DispensingCCM, ByVal Node As TreeNode) As Boolean
            ' Level 1 means the node sits directly under a root node. The Name check keeps other
            ' step types from being overwritten.
            If Node.Level = 1 AndAlso Node.Name = vbCC00 Then
                Node.Tag = Me
                Node.Text = ToStr(Dis)
                ' Children are found by key. A node not built by ToNode may lack a key, and
                ' Nodes(key) then yields Nothing, so setting Text throws.
                Node.Nodes(vbCCX).Text = vbCCX & Format(X, 3) & vbMilliMeter
                Node.Nodes(vbCCY).Text = vbCCY & Format(Y, 3) & vbMilliMeter
                Node.Nodes(vbCCZ).Text = vbCCZ & Format(Z, 3) & vbMilliMeter
                Node.Nodes(vbCCC).Text = vbCCC & Format(C, 3) & vbDegree

                Node.Nodes(vbVEL).Text = vbVEL & Format(Vel, 3) & vbMMpS
                Node.Nodes(vbENDVEL).Text = vbENDVEL & Format(EndVel, 3) & vbMMpS

                Node.Nodes(vbMOVEDELAY).Text = vbMOVEDELAY & Format(MoveDelay, 3) & vbSec
                Node.Nodes(vbVALVEDELAY).Text = vbVALVEDELAY & Format(ValveDelay, 3) & vbSec

                Node.Nodes(vbValve).Text = vbValve & Valve.ToString()
                Node.Nodes(vbGapPosNum).Text = vbGapPosNum & CStr(GapPosNum)
                Node.Nodes(vbGapVelNum).Text = vbGapVelNum & CStr(GapVelNum)
                Node.Nodes(vbDisSide).Text = vbDisSide & Side.ToString()
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Restores the default values; Side becomes Null here, unlike the SideE default applied
        ''' while parsing.
        ''' </summary>
        Public Sub Init()
            X = 0
            Y = 0
            Z = 0
            C = 0
            Vel = 30
            EndVel = 0
            MoveDelay = 0
            ValveDelay = 0
            Valve = False
            GapPosNum = -1
            GapVelNum = -1
            Side = DisSideType.Null
        End Sub
        ''' <summary>
        ''' Turns the step into motion for step index i. It maps the taught point to axis
        ''' coordinates and then sends three segments through Dis.EndDot and Conti_Lines: lift Z to
        ''' the wait height, travel in XY at that height, then descend to the dispensing height. The
        ''' valve output goes before or after the descent depending on the sign of ValveDelay. A
        ''' positive MoveDelay then adds BufDelay of MoveDelay × 1000 × MoveDelayOffset, so 0.5 with
        ''' an offset of 1 gives 500.
        ''' </summary>
        Friend Sub Run(ByVal i As Integer, ByVal Dis As DispensingCCM)
            Dim PosDis As DisPos
            Dim PosDis2 As XYZCAPosition
            PosDis = New DisPos
            PosDis2 = New XYZCAPosition
            '获取理论轴坐标
            PosDis.Pos.X = X
            PosDis.Pos.Y = Y
            PosDis.Pos.Z = Z
            ' A comes from the setup tilt angle, not from the step, because the step stores no A
            ' value.
            PosDis.Pos.A = Dis.Init.TiltAngle
            PosDis.Pos.C = C
            PosDis.Vel = Vel
            PosDis.EndVel = EndVel
            PosDis.GapPosNum = GapPosNum
            PosDis.GapVelNum = GapVelNum
            PosDis.Side = Side
            ' GetPos transforms the taught point with the Dis position type before the axis
            ' conversion below.
            PosDis = Dis.Unit.GetPos(PosDis, PlatformUnitCCM.GetPosType.Dis, 0)

            Dim Err As Integer
            ' OperationPos_XYZCA writes the axis coordinates into PosDis2 and returns nonzero when
            ' they cannot be reached.
            Err = OperationPos_XYZCA(PosDis.Pos, Dis.Unit.CAstand, PosDis2)

            ' The message includes step index i so the failing step can be located; nothing has
            ' been sent to Conti_Lines yet at this point.
            If Err <> 0 Then Throw New Exception(vbSTOP & CStr(i) & vbDisPosOVLimit)


            ' Only Z, the speed fields and the gap and side fields change here. X, Y, A and C keep
            ' whatever the previous step left in Dis.EndDot, so the first segment is a pure
            ' vertical lift.
            Dis.EndDot.Pos.Z = Dis.Init.WaitPosZ 'Z 轴返回初始位置
            Dis.EndDot.Vel = Dis.AxisZ.DotMaxVel(0)
            Dis.EndDot.EndVel = 0
            Dis.EndDot.GapPosNum = GapPosNum
            Dis.EndDot.GapVelNum = GapVelNum
            Dis.EndDot.Side = Side
            Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)

            '平台XY移动至第一个点X、Y；补偿XY角度偏差值,Z轴需要完成此移动（保证Z向有足够安全距离）
            Dis.EndDot.Pos.X = PosDis2.X + Dis.BaseDis.X + Dis(Dis.ValveSelect).X
            Dis.EndDot.Pos.Y = PosDis2.Y + Dis.BaseDis.Y + Dis(Dis.ValveSelect).Y
            Dis.EndDot.Pos.Z = Dis.Init.WaitPosZ
            Dis.EndDot.Pos.A = PosDis2.A
            '此处使用CB补偿---------------------
            Dis.EndDot.Pos.C = PosDis2.C + Dis.Unit.AngleOffset.Value + Dis.Unit.AngleOffsetDis.Value
            Dis.EndDot.Vel = Vel
            Dis.EndDot.EndVel = 0
            Dis.EndDot.GapPosNum = GapPosNum
            Dis.EndDot.GapVelNum = GapVelNum
            Dis.EndDot.Side = Side
            Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)
            '------------------------------
            '调整到制胶高度并以较高速移动到第一个点X、Y
            Dis.EndDot.Pos.X = PosDis2.X + Dis.BaseDis.X + Dis(Dis.ValveSelect).X
            Dis.EndDot.Pos.Y = PosDis2.Y + Dis.BaseDis.Y + Dis(Dis.ValveSelect).Y
            ' Z now takes the converted height plus the base and valve Z offsets, which is the
            ' dispensing height for this point.
            Dis.EndDot.Pos.Z = PosDis2.Z + Dis.BaseDis.Z + Dis(Dis.ValveSelect).Z
            Dis.EndDot.Pos.A = PosDis2.A
            '此处使用CB补偿---------------------
            Dis.EndDot.Pos.C = PosDis2.C + Dis.Unit.AngleOffset.Value + Dis.Unit.AngleOffsetDis.Value
            '------------------------------
            Dis.EndDot.Vel = Dis.AxisZ.DotMaxVel(0)
            ' The end speed scales EndVel by Dis.Init(Dis) / 1000. For example, EndVel 0.5 and a
            ' factor of 200 give 0.1.
            Dis.EndDot.EndVel = Dis.Init(Dis) * EndVel / 1000
            Dis.EndDot.GapPosNum = GapPosNum
            Dis.EndDot.GapVelNum = GapVelNum
            Dis.EndDot.Side = Side

            ' A negative ValveDelay acts before the descent segment, with mode 1 and a delay of
            ' -ValveDelay × 1000 scaled by ValveDelayOffset.
            If Dis.Valve_EN AndAlso ValveDelay < 0 Then
                If Valve Then
                    ' Math.Abs(CInt(Valve)) is 1 for True because CInt(True) is -1 in Visual
                    ' Basic, and 0 for False. Opening multiplies the delay by the offset and
                    ' closing divides by it, so -0.2 with offset 1.5 gives 300 when opening and
                    ' 133.3 when closing.
                    Dis.Output_Out(Dis.Valve(0), 1, (-ValveDelay * 1000 * Dis.ValveDelayOffset), Math.Abs(CInt(Valve)), False)
                Else
                    Dis.Output_Out(Dis.Valve(0), 1, (-ValveDelay * 1000 / Dis.ValveDelayOffset), Math.Abs(CInt(Valve)), False)
                End If
            End If
            ' The descent segment is sent between the two valve branches, which fixes whether the
            ' valve output comes before it or after it.
            Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)

            ' A zero or positive ValveDelay acts after the descent. The scaling is reversed
            ' compared with the negative case: opening divides by ValveDelayOffset and closing
            ' multiplies by it.
            If Dis.Valve_EN AndAlso ValveDelay >= 0 Then
                If ValveDelay = 0 Then
                    ' Zero sends mode -1 with no delay, unlike the delayed modes 0 and 1.
                    Dis.Output_Out(Dis.Valve(0), -1, 0, Math.Abs(CInt(Valve)), False)
                Else
                    If Valve Then
                        Dis.Output_Out(Dis.Valve(0), 0, (ValveDelay * 1000 / Dis.ValveDelayOffset), Math.Abs(CInt(Valve)), False)
                    Else
                        Dis.Output_Out(Dis.Valve(0), 0, (ValveDelay * 1000 * Dis.ValveDelayOffset), Math.Abs(CInt(Valve)), False)
                    End If
                End If
            End If

            '和调试有关----------------------
            If MoveDelay > 0 Then Dis.BufDelay(CUInt(MoveDelay * 1000 * Dis.MoveDelayOffset))
            '-------------------------------
        End Sub

        ''' <summary>
        ''' Copies all twelve values from Obj, overwriting every field of this step.
        ''' </summary>
        Friend Sub Import(ByVal Obj As DJ_Start)
            X = Obj.X
            Y = Obj.Y
            Z = Obj.Z
            C = Obj.C
            Vel = Obj.Vel
            EndVel = Obj.EndVel
            MoveDelay = Obj.MoveDelay
            ValveDelay = Obj.ValveDelay
            Valve = Obj.Valve
            GapPosNum = Obj.GapPosNum
            GapVelNum = Obj.GapVelNum
            Side = Obj.Side
        End Sub
    End Structure
    Partial Public Structure DJ_Pass
        ''' <summary>
        ''' Fields of the pass-through point step, with the same meaning and key order as in the
        ''' start step.
        ''' </summary>
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public C As Double
        Public Vel As Double
        Public EndVel As Double
        Public MoveDelay As Double
        Public ValveDelay As Double
        Public Valve As Boolean
        Public GapPosNum As Integer
        Public GapVelNum As Integer
        Public Side As DisSideType
        ''' <summary>
        ''' Parses a line tagged vbPassCC with the same rules, defaults and prefix lengths as the
        ''' start step and returns False for any other tag.
        ''' </summary>
        Public Function ToObj(ByVal Str As String, ByVal Dis As DispensingCCM) As Boolean
            Dim Str1() As String
            Dim i As Integer
            Dim A As String
            Str1 = Split(Str, vbTab)

            If Str1.Length > 0 Then

                A = Str1(0)
                Select Case A
                    Case vbPassCC
                        X = 0
                        Y = 0
                        Z = 0
                        C = 0
                        Vel = 30
                        EndVel = 0
                        MoveDelay = 0
                        ValveDelay = 0
                        Valve = False
                        GapPosNum = -1
                        GapVelNum = -1
                        Side = DisSideType.SideE
                        For i = 1 To Str1.Length - 1
                            Select Case True
                                Case Str1(i).StartsWith(vbCCX)
                                    X = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbCCY)
                                    Y = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbCCZ)
                                    Z = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbCCC)
                                    C = CDbl(Str1(i).Remove(0, 2))
                                Case Str1(i).StartsWith(vbVEL)
                                    Vel = CDbl(Str1(i).Remove(0, 4))
                                Case Str1(i).StartsWith(vbENDVEL)
                                    EndVel = CDbl(Str1(i).Remove(0, 7))
                                Case Str1(i).StartsWith(vbMOVEDELAY)
                                    MoveDelay = CDbl(Str1(i).Remove(0, 10))
                                Case Str1(i).StartsWith(vbVALVEDELAY)
                                    ValveDelay = CDbl(Str1(i).Remove(0, 11))
                                Case Str1(i).StartsWith(vbValve)
                                    Valve = Boolean.Parse(Str1(i).Remove(0, 6))
                                Case Str1(i).StartsWith(vbGapPosNum)
                                    GapPosNum = CInt(CDbl(Str1(i).Remove(0, 10)))
                                Case Str1(i).StartsWith(vbGapVelNum)
                                    GapVelNum = CInt(CDbl(Str1(i).Remove(0, 10)))
                                Case Str1(i).StartsWith(vbDisSide)
                                    Side = CType([Enum].Parse(GetType(DisSideType), Str1(i).Remove(0, 5)), DisSideType)
                            End Select
                        Next
                        Return True
                    Case Else
                        Return False
                End Select

            Else
                Return False
            End If
        End Function

    End Structure
End Class
End Namespace
