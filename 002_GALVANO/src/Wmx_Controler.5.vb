' Runs pick-and-place point sequences as step machines that are advanced once per call. Each
' Dot_Run overload moves its sequence only as far as the current feedback allows and then returns
' without waiting. Step state lives in the shared table Dot_S, one row per call, and the row is
' chosen by the shared counter SNum; every call that gets past the PLCRun check advances that
' counter by one at its end. The shared flag DotBusy is set when any sequence starts and cleared
' when it ends or is disabled, so only one of these sequences can be started at a time. The usual
' order is: clear the Z side by retracting cylinders or parking Z motors, move the main axes to
' point RunNum with DotMove and wait for DotFlag, then, if Drop is set, lower the selected Z.
Imports Wmx3Lib.PlcIoItem
Imports Garretor.App.WMX3.Motion
Imports Garretor.Motion.TrajectoryPlanning



Namespace GALVANO
Partial Public NotInheritable Class Wmx_Controler
    Inherits Wmx_ControlerBase

#Region "取料"
    ''' <summary>
    ''' Steps are as follows. Step 0 retracts both cylinders and waits for both Off signals. Step 1
    ''' moves Axis to point RunNum. Step 2 runs only when Drop is set: it extends the cylinder
    ''' chosen by DropNum and waits for its On signal. DropNum 0 picks AxisZ1 and 1 picks AxisZ2.
    ''' Any other value matches no Case, so step 2 stays set and DotBusy stays held until EN goes
    ''' False.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal Axis As Wmx_Axis, ByVal AxisZ1 As Cylinder, ByVal AxisZ2 As Cylinder, ByVal DropNum As Integer, ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean)       '=== Z轴两个气缸模式 ===

        ' With PLCRun False the call returns before SNum is advanced and without touching Dot_S or
        ' DotBusy. Every sequence therefore keeps its current step and carries on from it once
        ' PLCRun is True again.
        If PLCRun = False Then Exit Sub

        ' With EN False, this row's step flags are cleared on every cycle. None of the step blocks
        ' below run, because each of them also tests EN. A row that held DotBusy releases it.
        If EN = False Then
            ' The release is limited to a row that had a step active, so disabling an idle row
            ' never frees a DotBusy lock taken by another row's running sequence.
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        ' A start needs Run, no sequence holding DotBusy, and this row idle. A finished row clears
        ' all three of its flags, so if Run is still True the sequence starts again on the next
        ' call after it completes.
        If Run = True AndAlso
           DotBusy = False AndAlso
           Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False Then
            If EN = True Then
                DotBusy = True
                ' Setting step 0 in the same call as the start lets the step-0 block below act at
                ' once, without a separate pass.
                Dot_S(SNum, 0) = True
            End If
        End If

        ' The step blocks are checked top to bottom within one call, so when feedback is already
        ' in place a sequence can pass several steps in a single call. For example, starting with
        ' both cylinders already reporting Off sets step 0, moves on to step 1 and issues DotMove,
        ' all in the same pass.
        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                AxisZ1.Valve = False
                AxisZ2.Valve = False

                ' Both Off signals are needed before the axis move. A cylinder that never reports
                ' Off keeps this row in step 0 with DotBusy set, and that blocks every other
                ' sequence from starting.
                If AxisZ1.Off = True AndAlso AxisZ2.Off = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If


        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                ' DotMove is issued again on every call while step 1 is active. The step ends only
                ' when Axis.DotFlag(RunNum) turns True.
                DotMove(Axis, RunNum)
                If Axis.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    ' Drop False ends the sequence here, with both cylinder valves left False.
                    ' Drop True goes on to step 2.
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                Select Case DropNum
                    Case 0
                        AxisZ1.Valve = True
                        ' The flags and DotBusy clear only once the On signal arrives, so Valve
                        ' stays commanded True on each call until then.
                        If AxisZ1.On = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                    Case 1
                        AxisZ2.Valve = True
                        If AxisZ2.On = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                End Select
            End If
        End If

        ' For example, three Dot_Run calls in a pass that begins with SNum = 0 use rows 0, 1 and 2
        ' and leave SNum at 3. A given call must see the same SNum on every pass for its steps to
        ' carry over between calls.
        SNum += 1
    End Sub

    ''' <summary>
    ''' This version has the same three steps as the two-cylinder one, but with a third cylinder.
    ''' Step 0 waits for the Off signals of AxisZ1, AxisZ2 and AxisZ3. In step 2, DropNum 0, 1 or 2
    ''' selects which one is extended. Any other DropNum leaves step 2 pending, with DotBusy held,
    ''' until EN goes False.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal Axis As Wmx_Axis, ByVal AxisZ1 As Cylinder, ByVal AxisZ2 As Cylinder, ByVal AxisZ3 As Cylinder, ByVal DropNum As Integer, ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean)       '=== Z轴三个气缸模式 ===

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        If Run = True AndAlso
           DotBusy = False AndAlso
           Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                AxisZ1.Valve = False
                AxisZ2.Valve = False
                AxisZ3.Valve = False

                ' The move in step 1 waits for all three cylinders, even though step 2 will extend
                ' only one of them.
                If AxisZ1.Off = True AndAlso AxisZ2.Off = True AndAlso AxisZ3.Off = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If


        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                ' The cylinders are not checked again during the move; their valves stay as step 0
                ' left them.
                DotMove(Axis, RunNum)
                If Axis.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                Select Case DropNum
                    Case 0
                        AxisZ1.Valve = True
                        If AxisZ1.On = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                    Case 1
                        AxisZ2.Valve = True
                        If AxisZ2.On = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                    Case 2
                        ' The step-0 retract still keeps the other two valves False, so at the end
                        ' only the cylinder chosen here is commanded on.
                        AxisZ3.Valve = True
                        If AxisZ3.On = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                End Select
            End If
        End If

        SNum += 1
    End Sub

    ''' <summary>
    ''' Z is a motor here instead of cylinders. Step 0 sends AxisZ to point AxisZ_WaitPos. Step 1
    ''' moves Axis to RunNum. Step 2, only with Drop set, sends AxisZ to point RunNum. Axis and
    ''' AxisZ are therefore driven with the same point index for the work position, and that point
    ''' has to exist on both.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal Axis As Wmx_Axis, ByVal AxisZ As Wmx_Axis, ByVal AxisZ_WaitPos As UInt16, ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean)       '=== Z轴两个电机模式 ===

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        If Run = True AndAlso
           Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso
           Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If
        '轴Z与取料位循环运行到ZS2位置
        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                ' AxisZ_WaitPos is passed in the same argument position as RunNum, to the same
                ' DotMove and DotFlag calls. Step 1 does not start until
                ' AxisZ.DotFlag(AxisZ_WaitPos) is True.
                DotMove(AxisZ, AxisZ_WaitPos)
                If AxisZ.DotFlag(AxisZ_WaitPos) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If

        '运行取料位
        If Dot_S(SNum, 1) = True Then
            If EN = True Then

                DotMove(Axis, RunNum)
                If Axis.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    ' With Drop False, AxisZ is left at its wait point when the sequence ends.
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        '放料循环运行到位
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                DotMove(AxisZ, RunNum)
                If AxisZ.DotFlag(RunNum) = True Then
                    ' Only this overload writes DotRun, and only for AxisZ at point RunNum, as it
                    ' finishes. No other path in this file writes to DotRun.
                    AxisZ.DotRun(RunNum) = False
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If

        SNum += 1
    End Sub

    ''' <summary>
    ''' This is a single-step version: it only moves AxisX and AxisY to point RunNum and has no Z
    ''' stage and no Drop parameter. VectorEN True, the default, uses the two-axis DotMove overload.
    ''' VectorEN False gives each axis its own DotMove call.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal RunNum As UInt16, ByVal EN As Boolean,
                              ByVal Run As Boolean, Optional VectorEN As Boolean = True)       '=== XY 轴运行一个点位信号 ===

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If
        '轴X Y直线插补模式运行
        If Run = True AndAlso
            Dot_S(SNum, 0) = False AndAlso
            Dot_S(SNum, 1) = False AndAlso
            Dot_S(SNum, 2) = False AndAlso
            DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        '插补模式执行
        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                If VectorEN Then
                    DotMove(AxisX, AxisY, RunNum)
                Else
                    DotMove(AxisX, RunNum)
                    DotMove(AxisY, RunNum)
                End If

                ' Both axes must report the point, so in the separate-move mode the step waits for
                ' the slower of the two.
                If AxisX.DotFlag(RunNum) = True AndAlso
                    AxisY.DotFlag(RunNum) = True Then
                    ' Only step 0 needs clearing, because this overload never sets steps 1 or 2.
                    Dot_S(SNum, 0) = False
                    '=== 取料完成复位 ==================
                    DotBusy = False
                End If
            End If
        End If

        SNum += 1
    End Sub

    ''' <summary>
    ''' The order is Z wait, then XY, then Z. Step 0 parks AxisZ at point AxisZ_WaitPos. Step 1
    ''' moves AxisX and AxisY to RunNum, interpolated or separately depending on VectorEN. Step 2,
    ''' only with Drop set, sends AxisZ to point RunNum.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisZ As Wmx_Axis, ByVal AxisZ_WaitPos As UInt16,
                              ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean, Optional VectorEN As Boolean = True)       '=== XY 轴运行一个点位信号 =====Z>>XY循环》》Z1 放下      

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If
        '轴X Y直线插补模式运行
        If Run = True AndAlso
            Dot_S(SNum, 0) = False AndAlso
            Dot_S(SNum, 1) = False AndAlso
            Dot_S(SNum, 2) = False AndAlso
            DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        '轴Z执行等待位
        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                DotMove(AxisZ, AxisZ_WaitPos)
                ' The XY move does not start until AxisZ reports its wait point.
                If AxisZ.DotFlag(AxisZ_WaitPos) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If


        '插补模式执行
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                If VectorEN Then
                    DotMove(AxisX, AxisY, RunNum)
                Else
                    DotMove(AxisX, RunNum)
                    DotMove(AxisY, RunNum)
                End If

                If AxisX.DotFlag(RunNum) = True AndAlso
                    AxisY.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        '#3 轴Z运行到取料位
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                ' The Z target reuses RunNum, so point RunNum has to be defined on AxisZ as well
                ' as on AxisX and AxisY.
                DotMove(AxisZ, RunNum)
                If AxisZ.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If

        SNum += 1
    End Sub

    '=== 取料复合模式 一个轴一个气缸 
    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisZ As Cylinder, ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean, Optional VectorEN As Boolean = True)       ' === PLC 单独启动取料轴动作序列 =====

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        '取料电磁阀多个
        If Run = True AndAlso Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                AxisZ.Valve = False
                ' A cylinder whose Off signal never arrives stalls the sequence here with DotBusy
                ' held.
                If AxisZ.Off = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If

        '电机运行到X取料
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                If VectorEN Then
                    DotMove(AxisX, AxisY, RunNum)
                Else
                    DotMove(AxisX, RunNum)
                    DotMove(AxisY, RunNum)
                End If
                ' The XY step waits for both axes to report RunNum before Drop is looked at.
                If AxisX.DotFlag(RunNum) = True AndAlso
                    AxisY.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        '取料气缸ON
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                ' Valve is written True on every call while step 2 is active, until On is
                ' reported.
                AxisZ.Valve = True
                If AxisZ.On = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If

        SNum += 1
    End Sub

    ''' <summary>
    ''' This is like the single-cylinder XY version, but the second axis AxisC is always moved with
    ''' its own DotMove call. There is no VectorEN option, so X and C never go through the two-axis
    ''' DotMove overload.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis, ByVal AxisC As Wmx_Axis, ByVal AxisZ As Cylinder, ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean)       '=== X 轴加旋转轴关联 运行动作序列 ===   

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        '取料电磁阀多个
        If Run = True AndAlso Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                AxisZ.Valve = False

                If AxisZ.Off = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If

        '电机运行到X关联C轴取料
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                DotMove(AxisX, RunNum)
                DotMove(AxisC, RunNum)
                ' The step waits for both X and C to report point RunNum, so that point must be
                ' defined on both axes.
                If AxisX.DotFlag(RunNum) = True AndAlso
                    AxisC.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        '取料气缸ON控制
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                AxisZ.Valve = True
                If AxisZ.On = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If

        SNum += 1
    End Sub

    ''' <summary>
    ''' In vector mode only X and Y go through the two-axis DotMove, and AxisC is always moved on
    ''' its own. Step 1 waits until all three axes report RunNum. Steps 0 and 2 drive the single
    ''' cylinder AxisZ as in the other cylinder overloads.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisC As Wmx_Axis, ByVal AxisZ As Cylinder, ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean, Optional VectorEN As Boolean = True)       '=== XY 轴加旋转轴关联 运行动作序列 ===   

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        '取料电磁阀多个
        If Run = True AndAlso Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                AxisZ.Valve = False

                If AxisZ.Off = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If

        '电机运行到X关联C轴取料
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                If VectorEN Then
                    DotMove(AxisX, AxisY, RunNum)
                    ' AxisC starts in the same call as the XY move, so the rotation runs alongside
                    ' it rather than after it.
                    DotMove(AxisC, RunNum)
                Else
                    DotMove(AxisX, RunNum)
                    DotMove(AxisY, RunNum)
                    DotMove(AxisC, RunNum)
                End If
                ' Completion needs all three DotFlag values. A C axis that never reaches RunNum
                ' holds the sequence in step 1.
                If AxisX.DotFlag(RunNum) = True AndAlso
                    AxisY.DotFlag(RunNum) = True AndAlso
                    AxisC.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        '取料气缸ON控制
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                AxisZ.Valve = True
                If AxisZ.On = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If

        SNum += 1
    End Sub

    ''' <summary>
    ''' The Z stage here has a motor AxisZ1 and a cylinder AxisZ2. In step 0, AxisZ1 is moved to
    ''' point RunNum while AxisZ2 is retracted, and the step waits for both. There is no separate
    ''' wait point, and AxisZ1 is not commanded again in later steps.
    ''' </summary>
    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisC As Wmx_Axis, ByVal AxisZ1 As Wmx_Axis, ByVal AxisZ2 As Cylinder, ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean, Optional VectorEN As Boolean = True)       '=== XY 轴加旋转轴关联 运行动作序列 ===

        '=== 使用说明, Axis 两个轴 ,Cylinder 一个气缸 , Run-> 插补轴都到位 ON -> AxisZ2 到位

        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        '电磁阀多个
        If Run = True AndAlso Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                AxisZ2.Valve = False
                DotMove(AxisZ1, RunNum)
                ' Both conditions must hold together, so a slow AxisZ1 move or a late Off signal
                ' from AxisZ2 each hold the XY move back.
                If AxisZ1.DotFlag(RunNum) = True AndAlso
                     AxisZ2.Off = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If

        '电机运行到 XY关联C轴取料
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                If VectorEN Then
                    ' As in the XY-plus-C version, AxisC is moved separately even when X and Y run
                    ' through the two-axis DotMove.
                    DotMove(AxisX, AxisY, RunNum)
                    DotMove(AxisC, RunNum)
                Else
                    DotMove(AxisX, RunNum)
                    DotMove(AxisY, RunNum)
                    DotMove(AxisC, RunNum)
                End If
                If AxisX.DotFlag(RunNum) = True AndAlso
                    AxisY.DotFlag(RunNum) = True AndAlso
                    AxisC.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        '电磁阀ON控制
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                ' Step 2 drives only the cylinder; AxisZ1 stays where step 0 sent it.
                AxisZ2.Valve = True
                If AxisZ2.On = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = False
                    Dot_S(SNum, 2) = False
                    DotBusy = False
                End If
            End If
        End If

        SNum += 1
    End Sub

    Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisZ1 As Wmx_Axis,
                              ByVal AxisZ2 As Wmx_Axis, ByVal AxisZ_Num As UInt16, ByVal AxisZ_WaitPos As UInt16,
                              ByVal Drop As Boolean, ByVal RunNum As UInt16, ByVal EN As Boolean, ByVal Run As Boolean,
                              Optional VectorEN As Boolean = True)       '=== XY 轴加Z轴二个轴
        ' This version uses two Z motors. Step 0 sends both AxisZ1 and AxisZ2 to point
        ' AxisZ_WaitPos and waits for both. Step 1 moves XY to RunNum. Step 2, only with Drop set,
        ' lowers the Z chosen by AxisZ_Num to point RunNum.
        If PLCRun = False Then Exit Sub

        If EN = False Then
            If Dot_S(SNum, 0) = True OrElse Dot_S(SNum, 1) = True OrElse Dot_S(SNum, 2) = True Then
                DotBusy = False
            End If
            '初始化
            Dot_S(SNum, 0) = False
            Dot_S(SNum, 1) = False
            Dot_S(SNum, 2) = False
        End If

        If Run = True AndAlso Dot_S(SNum, 0) = False AndAlso Dot_S(SNum, 1) = False AndAlso Dot_S(SNum, 2) = False AndAlso DotBusy = False Then
            If EN = True Then
                DotBusy = True
                Dot_S(SNum, 0) = True
            End If
        End If

        '两个轴带Z过等待位
        If Dot_S(SNum, 0) = True Then
            If EN = True Then
                DotMove(AxisZ1, AxisZ_WaitPos)
                DotMove(AxisZ2, AxisZ_WaitPos)
                ' Both Z motors must report the wait point, even if step 2 will lower only one of
                ' them.
                If AxisZ1.DotFlag(AxisZ_WaitPos) = True AndAlso AxisZ2.DotFlag(AxisZ_WaitPos) = True Then
                    Dot_S(SNum, 0) = False
                    Dot_S(SNum, 1) = True
                End If
            End If
        End If

        '电机运行到 XY
        If Dot_S(SNum, 1) = True Then
            If EN = True Then
                If VectorEN Then
                    DotMove(AxisX, AxisY, RunNum)
                Else
                    DotMove(AxisX, RunNum)
                    DotMove(AxisY, RunNum)
                End If
                ' Both XY DotFlag values must be True before Drop decides whether step 2 follows.
                If AxisX.DotFlag(RunNum) = True AndAlso AxisY.DotFlag(RunNum) = True Then
                    Dot_S(SNum, 1) = False
                    If Drop = True Then
                        Dot_S(SNum, 2) = True
                    Else
                        Dot_S(SNum, 0) = False
                        Dot_S(SNum, 1) = False
                        Dot_S(SNum, 2) = False
                        DotBusy = False
                    End If
                End If
            End If
        End If

        '轴Z循环运行
        If Dot_S(SNum, 2) = True Then
            If EN = True Then
                ' AxisZ_Num 0 lowers only AxisZ1, and 1 lowers only AxisZ2. Any other value, for
                ' example 2, lowers both and waits until both report RunNum, so unlike DropNum in
                ' the cylinder overloads, no value leaves step 2 unable to finish.
                Select Case AxisZ_Num
                    Case 0
                        DotMove(AxisZ1, RunNum)
                        If AxisZ1.DotFlag(RunNum) = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                    Case 1
                        DotMove(AxisZ2, RunNum)
                        If AxisZ2.DotFlag(RunNum) = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                    Case Else
                        DotMove(AxisZ1, RunNum)
                        DotMove(AxisZ2, RunNum)
                        If AxisZ1.DotFlag(RunNum) = True AndAlso AxisZ2.DotFlag(RunNum) = True Then
                            Dot_S(SNum, 0) = False
                            Dot_S(SNum, 1) = False
                            Dot_S(SNum, 2) = False
                            DotBusy = False
                        End If
                End Select
            End If
        End If

        ' The increment runs on every call that passed the PLCRun check, whether or not EN or Run
        ' is set. A disabled call therefore still uses up its row, and the rows of later calls do
        ' not shift.
        SNum += 1

    End Sub
#End Region
End Class
End Namespace
