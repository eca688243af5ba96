' The pieces of the CCM line that no first-commit file defines, written from their callers: the texts
' DvLang(n) and vb* used by DJ_Start/DJ_Pass and ContinueMove, the steps DJ_Delay and DJ_Valve, and
' DJ_Corner.Run/Import.
Namespace GALVANO
Partial Public Class DispensingCCM

    ''' <summary>Hidden-string getter: the text is not decoded; a placeholder made from n ("S" &amp; n).</summary>
    Friend Shared Function DvLang(n As Integer) As String
        Return "S" & n
    End Function

    ' Line tags (as DJ_End's "End") and field prefixes of the DJ_Start/DJ_Pass line: the Remove counts in ToObj fix
    ' the prefix lengths ("Name:" as in DJ_Corner).
    Friend Const vbCC00 As String = "Start", vbPassCC As String = "Pass"
    Friend Const vbCCX As String = "X:", vbCCY As String = "Y:", vbCCZ As String = "Z:", vbCCC As String = "C:"
    Friend Const vbVEL As String = "Vel:", vbENDVEL As String = "EndVel:", vbMOVEDELAY As String = "MoveDelay:"
    Friend Const vbVALVEDELAY As String = "ValveDelay:", vbValve As String = "Valve:", vbDisSide As String = "Side:"
    Friend Const vbGapPosNum As String = "GapPosNum:", vbGapVelNum As String = "GapVelNum:"
    ' Units, tool tips and messages: each text is its key.
    Friend Const vbMilliMeter As String = "MilliMeter", vbDegree As String = "Degree", vbMMpS As String = "MMpS", vbSec As String = "Sec"
    Friend Const vbDJCCStart As String = "DJCCStart", vbDJStandPos As String = "DJStandPos", vbDJAnglePos As String = "DJAnglePos"
    Friend Const vbWaitZPosDes As String = "WaitZPosDes", vbDJCDes As String = "DJCDes", vbDJVelDes As String = "DJVelDes"
    Friend Const vbDJEndVelDes As String = "DJEndVelDes", vbDJMoveDelay As String = "DJMoveDelay", vbDJDelayDes As String = "DJDelayDes"
    Friend Const vbDJValveDes As String = "DJValveDes", vbCCGapPosNum As String = "CCGapPosNum", vbCCGapVelNum As String = "CCGapVelNum"
    Friend Const vbCCDisPara As String = "CCDisPara", vbSTOP As String = "STOP", vbDisPosOVLimit As String = "DisPosOVLimit"

    ''' <summary>
    ''' Machine position of a program point, as DJ_Pass.Run computes it: unit correction, inverse
    ''' kinematics, base and valve offsets, C offsets. Throws for a point out of reach.
    ''' </summary>
    Private Function MachinePos(i As Integer, X As Double, Y As Double, Z As Double, C As Double, GapPosNum As Integer, GapVelNum As Integer, Side As DisSideType) As BaseStructure.XYZCAPosition
        Dim P As New DisPos, R As New BaseStructure.XYZCAPosition
        P.Pos.X = X : P.Pos.Y = Y : P.Pos.Z = Z : P.Pos.A = Init.TiltAngle : P.Pos.C = C
        P.GapPosNum = GapPosNum : P.GapVelNum = GapVelNum : P.Side = Side
        P = Unit.GetPos(P, PlatformUnitCCM.GetPosType.Dis, 0)
        If OperationPos_XYZCA(P.Pos, Unit.CAstand, R) <> ResultType.成功 Then Throw New Exception(vbSTOP & CStr(i) & vbDisPosOVLimit)
        R.X += BaseDis.X + ValveOffset(ValveSelect).X
        R.Y += BaseDis.Y + ValveOffset(ValveSelect).Y
        R.Z += BaseDis.Z + ValveOffset(ValveSelect).Z
        R.C += Unit.AngleOffset.Value + Unit.AngleOffsetDis.Value
        Return R
    End Function

    Partial Public Structure DJ_Corner
        ''' <summary>
        ''' Rounds the corner at this point with Radius: from the point before (Dis.EndDot) it moves to
        ''' the first tangent point, along the arc to the second one and stops there, so the next step
        ''' goes on from the arc's end. Without a radius, or when the next step has no point, it moves
        ''' straight to the point. Speeds are scaled like DJ_Pass and capped at MaxVel.
        ''' </summary>
        Friend Sub Run(ByVal i As Integer, ByVal Dis As DispensingCCM)
            Dim P2 As BaseStructure.XYZCAPosition = Dis.MachinePos(i, X, Y, Z, C, GapPosNum, GapVelNum, Side)
            Dim V As Double = Math.Min(Dis.Init(Dis) * Vel / 1000, MaxVel)
            Dim EV As Double = Math.Min(Dis.Init(Dis) * EndVel / 1000, MaxVel)
            Dim P3 As BaseStructure.XYZCAPosition, HasNext As Boolean = True
            Dim N As Object = If(i + 1 < Dis.Obj.Count, Dis.Obj(i + 1), Nothing)
            Select Case True
                Case TypeOf N Is DJ_Pass
                    Dim S As DJ_Pass = CType(N, DJ_Pass)
                    P3 = Dis.MachinePos(i + 1, S.X, S.Y, S.Z, S.C, S.GapPosNum, S.GapVelNum, S.Side)
                Case TypeOf N Is DJ_End
                    Dim S As DJ_End = CType(N, DJ_End)
                    P3 = Dis.MachinePos(i + 1, S.X, S.Y, S.Z, S.C, S.GapPosNum, S.GapVelNum, S.Side)
                Case TypeOf N Is DJ_Corner
                    Dim S As DJ_Corner = CType(N, DJ_Corner)
                    P3 = Dis.MachinePos(i + 1, S.X, S.Y, S.Z, S.C, S.GapPosNum, S.GapVelNum, S.Side)
                Case Else
                    HasNext = False
            End Select
            Dim PosAngel As Double, Arc As New List(Of BaseStructure.XYZCAPosition)
            If HasNext AndAlso Radius > 0 AndAlso Dis.GetPosAngel(Dis.EndDot.Pos, P2, P3, PosAngel) AndAlso PosAngel > 0 AndAlso PosAngel < 180 Then
                Const Steps As Integer = 10
                For k As Integer = 0 To Steps
                    Dim Q As New BaseStructure.XYZCAPosition
                    If Not Dis.GetPos_C(Dis.EndDot.Pos, P2, P3, Radius, PosAngel * k / Steps, Q) Then Arc.Clear() : Exit For
                    Arc.Add(Q)
                Next
            End If
            If Arc.Count = 0 Then Arc.Add(P2)
            Dis.EndDot.GapPosNum = GapPosNum
            Dis.EndDot.GapVelNum = GapVelNum
            Dis.EndDot.Side = Side
            For k As Integer = 0 To Arc.Count - 1
                ' The valve takes this step's state on reaching the start of the arc.
                If k = 1 AndAlso Dis.Valve_EN Then Dis.Output_Out(Dis.Valve(0), -1, 0, Math.Abs(CInt(Valve)), False)
                Dis.EndDot.Pos = Arc(k)
                Dis.EndDot.Vel = V
                Dis.EndDot.EndVel = If(k = Arc.Count - 1, EV, V)
                Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)
            Next
            If Arc.Count = 1 AndAlso Dis.Valve_EN Then Dis.Output_Out(Dis.Valve(0), -1, 0, Math.Abs(CInt(Valve)), False)
            If MoveDelay > 0 Then Dis.BufDelay(CUInt(MoveDelay * 1000 * Dis.MoveDelayOffset))
        End Sub

        Friend Sub Import(ByVal Obj As DJ_Corner)
            X = Obj.X : Y = Obj.Y : Z = Obj.Z : C = Obj.C
            Vel = Obj.Vel : EndVel = Obj.EndVel : MaxVel = Obj.MaxVel : MoveDelay = Obj.MoveDelay
            OnValvAngle = Obj.OnValvAngle : OffValvAngle = Obj.OffValvAngle : Valve = Obj.Valve
            GapPosNum = Obj.GapPosNum : GapVelNum = Obj.GapVelNum : Radius = Obj.Radius : Side = Obj.Side
        End Sub
    End Structure

    ''' <summary>A pause in the program: Delay seconds (0-1000), queued in the motion buffer.</summary>
    Public Structure DJ_Delay
        Public Delay As Double

        ''' <summary>Reads the text ToStr writes: the line "DJ_Delay", then "Delay=value" (lines split by vbLf).</summary>
        Public Function ToObj(ByVal Str As String, ByVal Dis As DispensingCCM) As Boolean
            Dim T As String() = Split(Str, vbLf)
            If T(0) <> "DJ_Delay" Then Return False
            Delay = 0
            For j As Integer = 1 To T.Length - 1
                If T(j).StartsWith("Delay=") Then Delay = CDbl(T(j).Remove(0, 6))
            Next
            Return True
        End Function
        Public Function ToStr(ByVal Dis As DispensingCCM) As String
            Return "DJ_Delay" & vbLf & "Delay=" & Format(Delay, 3)
        End Function
        Friend Function ToNode(ByVal Dis As DispensingCCM) As TreeNode
            Dim T As New TreeNode With {.Tag = Me, .Name = "Delay", .Text = ToStr(Dis)}
            T.Nodes.Add("Delay", "Delay=" & Format(Delay, 3) & "(s)")
            Return T
        End Function
        Friend Function SetNode(ByVal Dis As DispensingCCM, ByVal Node As TreeNode) As Boolean
            If Node.Level = 1 AndAlso Node.Name = "Delay" Then
                Node.Tag = Me
                Node.Text = ToStr(Dis)
                Node.Nodes("Delay").Text = "Delay=" & Format(Delay, 3) & "(s)"
                Return True
            End If
            Return False
        End Function
        Public Sub Init()
            Delay = 0
        End Sub
        Friend Sub Run(ByVal i As Integer, ByVal Dis As DispensingCCM)
            If Delay > 0 Then Dis.BufDelay(CUInt(Delay * 1000))
        End Sub
        Friend Sub Import(ByVal Obj As DJ_Delay)
            Delay = Obj.Delay
        End Sub
    End Structure

    ''' <summary>
    ''' Switches the first valve to Valve in the motion buffer, after ValveDelay seconds (0 = at
    ''' once), when the run has the valve enabled.
    ''' </summary>
    Public Structure DJ_Valve
        Public Valve As Boolean
        Public ValveDelay As Double

        ''' <summary>Reads the text ToStr writes: the line "DJ_Valve", then "Valve=" and "ValveDelay=" lines.</summary>
        Public Function ToObj(ByVal Str As String, ByVal Dis As DispensingCCM) As Boolean
            Dim T As String() = Split(Str, vbLf)
            If T(0) <> "DJ_Valve" Then Return False
            Valve = False : ValveDelay = 0
            For j As Integer = 1 To T.Length - 1
                Select Case True
                    Case T(j).StartsWith("Valve=") : Valve = Boolean.Parse(T(j).Remove(0, 6))
                    Case T(j).StartsWith("ValveDelay=") : ValveDelay = CDbl(T(j).Remove(0, 11))
                End Select
            Next
            Return True
        End Function
        Public Function ToStr(ByVal Dis As DispensingCCM) As String
            Return "DJ_Valve" & vbLf & "Valve=" & Valve.ToString & vbLf & "ValveDelay=" & Format(ValveDelay, 3)
        End Function
        Friend Function ToNode(ByVal Dis As DispensingCCM) As TreeNode
            Dim T As New TreeNode With {.Tag = Me, .Name = "Valve", .Text = ToStr(Dis)}
            T.Nodes.Add("Valve", "Valve=" & Valve.ToString)
            T.Nodes.Add("ValveDelay", "ValveDelay=" & Format(ValveDelay, 3) & "(s)")
            Return T
        End Function
        Friend Function SetNode(ByVal Dis As DispensingCCM, ByVal Node As TreeNode) As Boolean
            If Node.Level = 1 AndAlso Node.Name = "Valve" Then
                Node.Tag = Me
                Node.Text = ToStr(Dis)
                Node.Nodes("Valve").Text = "Valve=" & Valve.ToString
                Node.Nodes("ValveDelay").Text = "ValveDelay=" & Format(ValveDelay, 3) & "(s)"
                Return True
            End If
            Return False
        End Function
        Public Sub Init()
            Valve = False
            ValveDelay = 0
        End Sub
        Friend Sub Run(ByVal i As Integer, ByVal Dis As DispensingCCM)
            If Not Dis.Valve_EN Then Exit Sub
            If ValveDelay = 0 Then
                Dis.Output_Out(Dis.Valve(0), -1, 0, Math.Abs(CInt(Valve)), False)
            Else
                Dis.Output_Out(Dis.Valve(0), 0, ValveDelay * 1000, Math.Abs(CInt(Valve)), False)
            End If
        End Sub
        Friend Sub Import(ByVal Obj As DJ_Valve)
            Valve = Obj.Valve
            ValveDelay = Obj.ValveDelay
        End Sub
    End Structure
End Class
End Namespace
