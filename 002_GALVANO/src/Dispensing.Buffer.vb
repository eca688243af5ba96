Namespace GALVANO
Partial Public Class Dispensing
#Region "插补缓冲"
    ''' <summary>Commands handed to the controller buffer since it was last cleared.</summary>
    Private AddedCount As Long
    ''' <summary>Index of the first command of each AddPath batch; Mark holds the batch's program line.</summary>
    Private ReadOnly MarkStart As New Generic.List(Of Long)

    ''' <summary>
    ''' Hands the queued commands of program line i to the controller's look-ahead buffer, in
    ''' commands of at most 1000 points, and records which line they belong to.
    ''' </summary>
    Friend Sub AddPath(ByVal i As Integer)
        If PathCommandPoint.Count = 0 Then Exit Sub
        Dim ret As Integer
        Mark.Add(i) : MarkStart.Add(AddedCount)
        For s As Integer = 0 To PathCommandPoint.Count - 1 Step 1000
            Dim n As Integer = Math.Min(1000, PathCommandPoint.Count - s)
            Dim Command As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommand
            Command.NumPoints = CUInt(n)
            For k As Integer = 0 To n - 1
                Command.Point(k) = PathCommandPoint(s + k)
            Next
            ret = AdvancedMotion.AdvMotion.AddPathIntplLookaheadCommand(iDMC, Command)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "AddPathIntplLookaheadCommand", ret, False, "AddPath", "Dispensing")
            AddedCount += n
        Next
        PathCommandPoint.Clear()
    End Sub

    ''' <summary>Hands over what is still queued and starts the look-ahead path.</summary>
    Public Sub Execute()
        Dim ret As Integer
        If PathCommandPoint.Count > 0 Then AddPath(Math.Max(H - 1, 0))
        ret = AdvancedMotion.AdvMotion.StartPathIntplLookahead(iDMC)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "StartPathIntplLookahead", ret, False, "Execute", "Dispensing")
    End Sub

    ''' <summary>
    ''' True once every handed-over command is done, the path is no longer executing and X, Y
    ''' (and Z) are idle. A failed status read counts as done.
    ''' </summary>
    Public Function CheckBufferOK() As Boolean
        Dim ret As Integer
        Dim Status As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadStatus
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, Status)
        If Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "GetPathIntplLookaheadStatus", ret, False, "CheckBufferOK", "Dispensing") Then
            Return Status.RemainCommandCount = 0 AndAlso Status.State <> WMX3ApiCLR.AdvMotion.PathIntplLookaheadState.Executing AndAlso AxisFree()
        Else
            Return True
        End If
    End Function

    Private Function AxisFree() As Boolean
        Return Not AxisX.Busy(False) AndAlso Not AxisY.Busy(False) AndAlso (AxisZ Is Nothing OrElse Not AxisZ.Busy(False))
    End Function

    ''' <summary>
    ''' Sets CurMark to the program line whose commands the controller is executing, from the
    ''' number of commands already done.
    ''' </summary>
    Private Sub GetCurMark()
        If Mark.Count = 0 OrElse Not MyBusy Then Exit Sub
        Dim Done As Long = AddedCount - GetRemainCommandCount()
        Dim n As Integer = 0
        For k = 0 To MarkStart.Count - 1
            If MarkStart(k) <= Done Then n = k Else Exit For
        Next
        CurMark = Mark(n)
    End Sub

    ''' <summary>Stops an executing path and empties the controller buffer and the local queue.</summary>
    Private Function ClearPath() As Boolean
        Dim ret As Integer
        If GetState() = WMX3ApiCLR.AdvMotion.PathIntplLookaheadState.Executing Then
            ret = AdvancedMotion.AdvMotion.StopPathIntplLookahead(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "StopPathIntplLookahead", ret, False, "ClearPath", "Dispensing")
        End If
        ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(iDMC)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "ClearPathIntplLookahead", ret, False, "ClearPath", "Dispensing")
        PathCommandPoint.Clear()
        Mark.Clear() : MarkStart.Clear() : AddedCount = 0
        Return True
    End Function

    Private Function GetStatus() As WMX3ApiCLR.AdvMotion.PathIntplLookaheadStatus
        Dim ret As Integer
        Dim Status As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadStatus
        ret = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(iDMC, Status)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "GetPathIntplLookaheadStatus", ret, False, "GetStatus", "Dispensing")
        Return Status
    End Function

    Public Function GetState() As WMX3ApiCLR.AdvMotion.PathIntplLookaheadState
        Return GetStatus().State
    End Function

    Public Function GetRemainCommandCount() As UInteger
        Return GetStatus().RemainCommandCount
    End Function

    Public Function GetMaxBuffer() As UInteger
        Return GetStatus().MaxBuffer
    End Function

    ''' <summary>
    ''' Queues a switch of output Out to Value. Type says when it fires: at once when the buffer
    ''' reaches it, Offset after the start of the next move, or Offset before its end; with
    ''' TimeBased the offsets are milliseconds instead of millimetres.
    ''' </summary>
    Friend Sub Curve_Set_Cur_Trig_Output(ByVal Type As WMX3ApiCLR.AdvMotion.PathIntplOutputType, ByVal Offset As Double, ByVal Out As Wmx_Y, ByVal Value As Integer, ByVal TimeBased As Boolean)
        Dim CommandPoint As New WMX3ApiCLR.AdvMotion.PathIntplLookaheadCommandPoint
        CommandPoint.Type = WMX3ApiCLR.AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit
        CommandPoint.Data_SetOutputBit.ByteAddress = Out.Actual_Addr.CH
        CommandPoint.Data_SetOutputBit.BitAddress = Out.Actual_Addr.No
        CommandPoint.Data_SetOutputBit.Value = Value
        CommandPoint.Data_SetOutputBit.Source = WMX3ApiCLR.AdvMotion.PathIntplOutputSource.IOOutput
        CommandPoint.Data_SetOutputBit.TriggerValue = Offset
        If TimeBased Then
            Select Case Type
                Case WMX3ApiCLR.AdvMotion.PathIntplOutputType.CompletedDist : Type = WMX3ApiCLR.AdvMotion.PathIntplOutputType.CompletedTime
                Case WMX3ApiCLR.AdvMotion.PathIntplOutputType.RemainingDist : Type = WMX3ApiCLR.AdvMotion.PathIntplOutputType.RemainingTime
            End Select
        End If
        CommandPoint.Data_SetOutputBit.Type = Type
        PathCommandPoint.Add(CommandPoint)
    End Sub

    ''' <summary>
    ''' Switches the valve(s) of an actuate step: on for a positive Value, off otherwise; valve Num,
    ''' or every Wmx_Y valve when Num is negative. Before a planned path (InPath) the switch goes
    ''' to the planner as a control point, Count above 1 as a pulse train; otherwise it is queued
    ''' to fire Distance into the next move.
    ''' </summary>
    Friend Sub Output_Valve(ByVal Actuate As DJ_Actuate, ByVal InPath As Boolean)
        Dim St As Integer = If(Actuate.Value > 0, 1, 0)
        For v = 0 To Valve.Count - 1
            If (Actuate.Num < 0 OrElse v = Actuate.Num) AndAlso TypeOf Valve(v) Is Wmx_Y Then
                Dim Y = CType(Valve(v), Wmx_Y)
                If InPath Then
                    If Actuate.Count > 1 Then
                        OutList.Add(New OutType(Y, St, Actuate.Distance, Actuate.Count, Actuate.OnDistance, Actuate.OffDistance, Garretor.Motion.TrajectoryPlannings.TrajectoryPlanning.ControlMode.Output_Chang))
                    Else
                        OutList.Add(New OutType(Y, St, Actuate.Distance, 1, 0, 0, Garretor.Motion.TrajectoryPlannings.TrajectoryPlanning.ControlMode.ConnectPath))
                    End If
                ElseIf Actuate.Distance > 0 Then
                    Curve_Set_Cur_Trig_Output(WMX3ApiCLR.AdvMotion.PathIntplOutputType.CompletedDist, Actuate.Distance, Y, St, False)
                Else
                    Curve_Set_Cur_Trig_Output(WMX3ApiCLR.AdvMotion.PathIntplOutputType.Immediate, 0, Y, St, False)
                End If
            End If
        Next
    End Sub
#End Region
End Class
End Namespace
