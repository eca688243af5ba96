' Maps program-step words to step types, copies and loads a product's dispensing rows from Dis_db,
' shuts the controller down, converts between axis and Cartesian poses, and starts the run thread.
' ReadMu is held around every database access here, and it is released in Finally. Run calls
' ReadXml to refresh DataRow. In the XYZnAt and XYZtAn table modes it then calls Set_Inv, which
' reloads calibration, sets axis limits and captures live axis positions through InitPos.
' Coord_to_Axis hands those positions to the inverse kinematics. Axis_to_Coord and Coord_to_Axis
' mirror each other: Y and Z change sign and C becomes (360 − C) Mod 360 in both directions.
Imports WMX3ApiCLR
Imports Garretor.Motion.TrajectoryPlannings
Imports System.Threading
Imports Garretor.ZalbetoVision
Namespace GALVANO
Partial Public Class Dispensing
    ''' <summary>
    ''' Only the text before the first space, tab or ; is matched (a step name or FileKey), exactly and case-sensitively. Any unknown
    ''' word gives 无.
    ''' </summary>
    Public Shared Function DJ_GetType(ByVal Str As String) As DJ_Type
        ' If(Str, "") turns Nothing into an empty string, so Split cannot throw. An empty word
        ' matches no Case and falls to 无.
        Dim Ss As String() = If(Str, "").Split(Kexian)
        If Ss.Length > 0 Then
            Select Case Ss(0)
                ' Each Case accepts either the Chinese step name or that step class's FileKey, so
                ' both spellings in a saved program map to the same type. If two keys were equal,
                ' the first Case listed would win.
                Case "初始化", DJ_Init.FileKey
                    Return DJ_Type.初始化
                Case "移动选择", DJ_SetMoveSelect.FileKey
                    Return DJ_Type.移动选择
                Case "移动", DJ_Move.FileKey
                    Return DJ_Type.移动
                Case "起始点", DJ_Start.FileKey
                    Return DJ_Type.起始点
                Case "结束点", DJ_End.FileKey
                    Return DJ_Type.结束点
                Case "直线", DJ_Line.FileKey
                    Return DJ_Type.直线
                Case "多段线", DJ_Lines.FileKey
                    Return DJ_Type.多段线
                Case "组合直线", DJ_GroupLine.FileKey
                    Return DJ_Type.组合直线
                Case "点涂", DJ_Dot.FileKey
                    Return DJ_Type.点涂
                Case "延时", DJ_Delay.FileKey
                    Return DJ_Type.延时
                Case "驱动", DJ_Actuate.FileKey
                    Return DJ_Type.驱动
                Case "输出", DJ_Out.FileKey
                    Return DJ_Type.输出
                Case "输入等待", DJ_In.FileKey
                    Return DJ_Type.输入等待
                Case "轴状态等待", DJ_AxisWait.FileKey
                    Return DJ_Type.轴状态等待
                Case "三点圆弧", DJ_Arc_Pass.FileKey
                    Return DJ_Type.三点圆弧
                Case "圆心圆弧", DJ_Arc_Cen.FileKey
                    Return DJ_Type.圆心圆弧
                Case "曲线", DJ_Curve.FileKey
                    Return DJ_Type.曲线
                Case "轴运行", DJ_AxisRun.FileKey
                    Return DJ_Type.轴运行
                Case "轴停止", DJ_AxisStop.FileKey
                    Return DJ_Type.轴停止
                Case "定位拍照", DJ_Vision.FileKey
                    Return DJ_Type.定位拍照
                Case "定位计算", DJ_Calculate.FileKey
                    Return DJ_Type.定位计算
                Case "视觉检测", DJ_AOI.FileKey
                    Return DJ_Type.视觉检测
                Case "测高", DJ_Altimetry.FileKey
                    Return DJ_Type.测高
                Case "动作", DJ_Action.FileKey
                    Return DJ_Type.动作
                Case "阵列", DJ_Array.FileKey
                    Return DJ_Type.阵列
                Case "阵列结束", DJ_ArrayEnd.FileKey
                    Return DJ_Type.阵列结束
                Case "跳转", DJ_Goto.FileKey
                    Return DJ_Type.跳转
                Case "暂停", DJ_Pause.FileKey
                    Return DJ_Type.暂停
                Case "计数", DJ_Counter.FileKey
                    Return DJ_Type.计数
                Case "判断", DJ_Judge.FileKey
                    Return DJ_Type.判断
                Case "子程序", DJ_Sub.FileKey
                    Return DJ_Type.子程序
                Case "子程序结束", DJ_SubEnd.FileKey
                    Return DJ_Type.子程序结束
                Case "调用子程序", DJ_CallSub.FileKey
                    Return DJ_Type.调用子程序
                Case "程序结束", DJ_ProEnd.FileKey
                    Return DJ_Type.程序结束
                Case Else
                    Return DJ_Type.无
            End Select
        Else
            Return DJ_Type.无
        End If
    End Function
    ''' <summary>
    ''' Deletes every row stored under ProductName, then re-adds the rows of CurrentID relabelled
    ''' with ProductName, so an existing product is overwritten. If CurrentID has no rows, the
    ''' target product ends up empty.
    ''' </summary>
    Public Shared Sub CopyTo(ByVal ProductName As String)
        Dim Datas As New List(Of Dis_row)
        Try
            ReadMu.WaitOne()
            Dis_db.Del(ProductName)
            Datas = Dis_db.Find(CurrentID)
            If Datas.Count > 0 Then
                For x As Integer = 0 To Datas.Count - 1
                    Datas(x).ProductName = ProductName
                Next
                Dis_db.AddRange(Datas)
            End If
        Finally
            Datas.Clear()
            ReadMu.ReleaseMutex()
        End Try
    End Sub
    ''' <summary>
    ''' Reloads DataRow only when the UpData flag or Update is set, then clears UpData. If Find
    ''' throws, the exception is swallowed before UpData is cleared, so DataRow keeps its old value
    ''' and the next call retries.
    ''' </summary>
    Public Sub ReadXml(Optional ByVal Update As Boolean = False)
        Try
            ReadMu.WaitOne()
            If UpData Or Update Then
                DataRow = Dis_db.Find(CurrentID, iDMC, UseNum)  '只需要读取一行
                UpData = False
            End If
        Catch ex As Exception
        Finally
            ReadMu.ReleaseMutex()
        End Try
    End Sub
    ''' <summary>
    ''' UseNum changes only when a reload actually happens. With UpData and Update both False, Num
    ''' is ignored and the previous row selection stays.
    ''' </summary>
    Public Sub ReadXml(ByVal Num As UShort, Optional ByVal Update As Boolean = False)
        Try
            ReadMu.WaitOne()
            If UpData Or Update Then
                UseNum = Num
                DataRow = Dis_db.Find(CurrentID, iDMC, UseNum)  '只需要读取一行
                UpData = False
            End If
        Catch ex As Exception
        Finally
            ReadMu.ReleaseMutex()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the rows for Num directly without touching DataRow, UseNum or UpData. An exception
    ''' gives an empty list.
    ''' </summary>
    Public Function ReadXml(ByVal Num As UShort) As List(Of Dis_row)
        Dim Datas As New List(Of Dis_row)
        Try
            ReadMu.WaitOne()
            Datas = Dis_db.Find(CurrentID, iDMC, Num)  '只需要读取一行
        Catch ex As Exception
        Finally
            ReadMu.ReleaseMutex()
        End Try
        Return Datas
    End Function
    ''' <summary>
    ''' CurMark is reset to -1 only while no run is in progress, so the current mark is not
    ''' disturbed mid-run.
    ''' </summary>
    Friend Sub Ex()
        If Busy = False Then
            CurMark = -1
        End If
    End Sub
    Friend Sub Close()
        Dim Result As Integer
        '以下分别是: 清空LookAheadBuffer并解绑轴,
        'ClearPathIntplLookahead和FreePathIntplLookaheadBuffer需要在ClearPath之前调用
        '必须在ClearPath之前调用,
        'ClearPath后会自动解绑轴
        If GetMaxBuffer() > 0 Then
            Result = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "行距指令缓冲区", Result, False, , , 5790)
            Result = AdvancedMotion.AdvMotion.FreePathIntplLookaheadBuffer(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "行距指令缓冲区", Result, False, , , 5792)
        End If
        ' ClearPath runs after the lookahead calls and before the device is closed, as the comment
        ' above requires.
        ClearPath()
        Result = Wmx3Lib.CloseDevice()
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Base, "关闭控制器", Result, False, , , 5799)
    End Sub
    ''' <summary>
    ''' Reads live positions of X, Y, Z, C and A, putting axis A's position in the B slot, and runs
    ''' the forward conversion. C is reflected: a Pt.C of 90 gives 270, 0 gives 0, and -30 gives 390
    ''' Mod 360 = 30.
    ''' </summary>
    Public Function Axis_to_Coord() As DJ_Position
        '将轴坐标转换为笛卡尔坐标
        Axis_to_Coord = New DJ_Position
        Dim Set_Pt As New TrajectoryPlanning.XYZABC
        Set_Pt.X = AxisX.Position
        Set_Pt.Y = AxisY.Position
        Set_Pt.Z = AxisZ.Position
        Set_Pt.C = AxisC.Position
        Set_Pt.B = AxisA.Position
        Dim Pt As TrajectoryPlanning.XYZABC
        TrajectoryPlanning.Axis5ToPosAngDot(iDMC, Set_Pt, Pt)
        Axis_to_Coord.Position.X = Pt.X
        Axis_to_Coord.Position.Y = -Pt.Y
        Axis_to_Coord.Position.Z = -Pt.Z
        Axis_to_Coord.A = Pt.A
        Axis_to_Coord.B = Pt.B
        Axis_to_Coord.C = (360.0 - Pt.C) Mod 360.0
    End Function
    ''' <summary>
    ''' Same conversion as the overload above, but from the given axis positions instead of the live
    ''' ones.
    ''' </summary>
    Public Function Axis_to_Coord(pfAxisPos As TrajectoryPlanning.XYZABC) As DJ_Position
        Axis_to_Coord = New DJ_Position
        Dim Pt As New TrajectoryPlanning.XYZABC
        TrajectoryPlanning.Axis5ToPosAngDot(iDMC, pfAxisPos, Pt)
        Axis_to_Coord.Position.X = Pt.X
        Axis_to_Coord.Position.Y = -Pt.Y
        Axis_to_Coord.Position.Z = -Pt.Z
        Axis_to_Coord.A = Pt.A
        Axis_to_Coord.B = Pt.B
        Axis_to_Coord.C = (360.0 - Pt.C) Mod 360.0
    End Function
    ''' <summary>
    ''' Applies the inverse of Axis_to_Coord's sign and angle mapping before calling
    ''' PosAngToAxis5Dot with InitAxisPos, which InitPos captured. When SetMoveSelect is True, the
    ''' tool offset for Position.MoveSelect is loaded first. A failure there throws
    ''' ArgumentException and no conversion happens.
    ''' </summary>
    Public Function Coord_to_Axis(ByVal Position As DJ_Position, ByVal SetMoveSelect As Boolean) As TrajectoryPlanning.XYZABC
        Dim Coord As New TrajectoryPlanning.XYZABC
        Dim outAxis As TrajectoryPlanning.XYZABC
        Coord.X = Position.Position.X
        Coord.Y = -Position.Position.Y
        Coord.Z = -Position.Position.Z
        Coord.A = Position.A
        Coord.B = Position.B
        Coord.C = (360.0 - Position.C) Mod 360.0
        If SetMoveSelect Then
            If Not Set_Inv_PhyAxis_Offset(Position.MoveSelect) Then Throw New ArgumentException("设置偏移量失败.")
        End If
        TrajectoryPlanning.PosAngToAxis5Dot(iDMC, Coord, outAxis, InitAxisPos)
        Coord_to_Axis.X = outAxis.X
        Coord_to_Axis.Y = outAxis.Y
        Coord_to_Axis.Z = outAxis.Z
        Coord_to_Axis.A = outAxis.A
        Coord_to_Axis.B = outAxis.B
        ' C is rounded to 4 decimals before Mod, so 359.99999 becomes 360.0 and then 0. VB Mod
        ' keeps the dividend's sign, so -10 stays -10.
        Coord_to_Axis.C = Math.Round(outAxis.C, 4) Mod 360.0
    End Function
    ''' <summary>
    ''' A MoveSelect of -1 or below keeps the current MoveOffset.Num. The integer result converts to
    ''' Boolean, so a result of 0 gives False.
    ''' </summary>
    Public Function Set_Inv_PhyAxis_Offset(ByVal MoveSelect As MoveSelectMode) As Boolean
        '更新Tool_PhyAxis_Offset
        Dim ToolOffset As Double()
        Dim Result As Integer
        If MoveSelect > -1 Then
            MoveOffset.Num = MoveSelect
        End If
        ToolOffset = {MoveOffset.Xn(-1), MoveOffset.Yn(-1), MoveOffset.Zn(-1)}
        Result = TrajectoryPlanning.Tool_PhyAxis_Offset(iDMC, ToolOffset)
        Return Result
    End Function
    ''' <summary>
    ''' Only the XYZnAt and XYZtAn modes do any work. Every other mode returns True at once, without
    ''' resetting EndDot or MoveOffset.
    ''' </summary>
    Public Function Set_Inv(Optional ByVal MoveSelect As MoveSelectMode = MoveSelectMode.参数) As Boolean
        Dim B As Boolean
        Select Case Mode
            Case TableMode.XYZnAt, TableMode.XYZtAn
                ' Calibration is loaded from CalibrationPath followed by the controller number. A
                ' return of -1 means failure and aborts before limits or positions change.
                MyMachinePrecision = TrajectoryPlanning.SetStructDataAfterCameraChanged(iDMC, CalibrationPath + "" + CStr(iDMC), NpiontsDot)
                If MyMachinePrecision = -1 Then
                    Return False
                End If
                ' Axis limits are pushed for indices 0 through 5, and the first rejected axis
                ' stops the loop with False.
                For i As Integer = 0 To 5
                    B = TrajectoryPlanning.Set_Axis_Limit(iDMC, i, Axis_MaxPos(i), Axis_MinPos(i))
                    If B = False Then Return False
                Next
                ' InitPos(True) stores the current axis positions that later Coord_to_Axis calls
                ' use.
                InitPos(True)
            Case Else
                Return True
        End Select
        EndDot.FixedAxisA = False
        EndDot.FixedAxisA_Pos = 0
        If MoveSelect > -1 Then
            MoveOffset.Num = MoveSelect
        End If
        Return True
    End Function
    ''' <summary>
    ''' With AxisEN True, InitAxisPos is refreshed from live positions. With AxisEN False, the
    ''' stored value is returned unchanged.
    ''' </summary>
    Friend Function InitPos(ByVal AxisEN As Boolean) As TrajectoryPlanning.XYZABC
        If AxisEN Then
            InitAxisPos.X = AxisX.Position
            InitAxisPos.Y = AxisY.Position
            InitAxisPos.Z = AxisZ.Position
            InitAxisPos.C = AxisC.Position
            InitAxisPos.A = AxisA.Position
        End If
        Return InitAxisPos
    End Function

    ''' <summary>
    ''' Starts a run only when EN is True and no run is busy, otherwise it returns False. The
    ''' arguments are stored in fields for ContinueMove to read. OriginPos is snapshotted into
    ''' OriginPos1 so the run works from fixed X, Y, Z and C values.
    ''' </summary>
    Public Function Run(ByRef CCD_Pos As CCDPosition, ByVal EN As Boolean, ByVal ValveEN As Boolean, Optional ByVal OnlyVision As Boolean = False, Optional VisionMan As Boolean = True) As Boolean
        If EN AndAlso Busy = False Then
            ReadXml(False)
            Me.CCD_Pos = CCD_Pos
            Me.EN = EN
            Me.ValveEN = ValveEN
            Me.OnlyVision = OnlyVision
            Me.VisionMan = VisionMan
            OriginPos1.X = OriginPos.X
            OriginPos1.Y = OriginPos.Y
            OriginPos1.Z = OriginPos.Z
            OriginPos1.C = OriginPos.C
            Select Case Mode
                Case TableMode.YnZnXt, TableMode.XtZnYn
                    ' AxisC_EndAngle is set to NaN for these modes. In the five-axis modes, a
                    ' failed Set_Inv returns False before any thread starts.
                    AxisC_EndAngle = Double.NaN
                Case TableMode.XYZnAt, TableMode.XYZtAn
                    If Not Set_Inv(MoveSelectMode.参数) Then Return False
            End Select
            ' A new ContinueMove thread is created only when the previous one has finished. MyBusy
            ' is set before Start, so Busy is already true by the time the thread runs.
            If th.IsAlive = False Then
                MyBusy = True
                th = New Thread(AddressOf ContinueMove)
                th.Start()
            End If
            S(0) = True
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
