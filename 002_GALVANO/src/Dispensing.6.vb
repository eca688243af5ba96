' Runs a loaded dispensing program as a polled state machine that repeats once per loop tick until
' MyBusy goes False. The S array of step flags drives it: S(0) builds or checks Continue_Obj and
' resets the axes; S(1) validates instructions from index H and runs them until one must wait,
' then calls Execute; S(2) waits for Waiting to clear and CheckBufferOK before finishing that
' instruction; S(3) to S(6) wait on the camera, manual confirmation and the AOI and Action
' callbacks. Each wait step resumes S(1), moves H to an NG_Goto target, or ends the run.
' Afterwards Stop_Run is called, the valve and Y outputs are switched off and OnRunComplete is
' raised.
Imports System.IO

Namespace GALVANO
Partial Public Class Dispensing

    ''' <summary>
    ''' Blocks the calling thread for the whole run, polling with a 1 ms sleep per tick. Structural
    ''' errors in the program are raised as ArgumentException and caught inside the loop. Each one
    ''' is logged and sets ALM_Code, so a bad program ends the run without the exception leaving
    ''' this method.
    ''' </summary>
    Private Sub ContinueMove()
        ' Declared outside the loop, so its value carries over between ticks. It is True once
        ' every axis used by the current Mode reports INP. The vision, altimetry and AOI cases in
        ' S(2) wait on it.
        Dim TempBusy As Boolean
        ' Set False at S(0) and True when the output shutdown after the loop runs.
        Dim Free As Boolean
        ' These locals sit outside the While loop, so the instruction found in S(1) is still held
        ' when later ticks handle S(2), S(3) or S(4). Vision is read again in S(3) and S(4), and
        ' AltimetryD and AxisWait are read in S(2).
        Dim AxisWait As DJ_AxisWait
        Dim Vision As DJ_Vision
        Dim AltimetryD As DJ_Altimetry
        OnDisStart()
        ' Returning here skips the whole Try block after the loop, so neither Stop_Run nor
        ' OnRunComplete is called when the PLC is not running.
        If Not PLC.PLCRun Then Exit Sub
        While MyBusy
            Try
                ' GetCurMark refreshes CurMark on each tick, before the in-position test.
                GetCurMark()
                ' When CurMark is 0, the X, Y and Z in-position flags are combined first. The Mode
                ' switch below replaces that value for every mode it lists.
                If CurMark = 0 Then
                    TempBusy = (AxisX.INP AndAlso AxisY.INP AndAlso AxisZ.INP)
                End If
                ' Only the axes that the table mode uses are checked. For example, in XY mode a Z
                ' axis that is still moving does not hold TempBusy False.
                Select Case Mode
                    Case TableMode.XY
                        TempBusy = (AxisX.INP AndAlso AxisY.INP)
                    Case TableMode.XYZ
                        TempBusy = (AxisX.INP AndAlso AxisY.INP AndAlso AxisZ.INP)
                    Case TableMode.XYZC_Needle, TableMode.XYZC_Platform
                        TempBusy = (AxisX.INP AndAlso AxisY.INP AndAlso AxisZ.INP AndAlso AxisC.INP)
                    Case TableMode.XYZCA
                        TempBusy = (AxisX.INP AndAlso AxisY.INP AndAlso AxisZ.INP AndAlso AxisC.INP AndAlso AxisA.INP)
                End Select

                Dim SetMoveSelect As DJ_SetMoveSelect
                Dim Move As DJ_Move
                Dim StartD As DJ_Start
                Dim EndD As DJ_End
                Dim Line As DJ_Line
                Dim Lines As DJ_Lines
                Dim GroupLine As DJ_GroupLine
                Dim Dot As DJ_Dot
                Dim Delay As DJ_Delay
                Dim Actuate As DJ_Actuate
                Dim Out As DJ_Out
                Dim Indj As DJ_In
                Dim Arc_Pass As DJ_Arc_Pass
                Dim Arc_Cen As DJ_Arc_Cen
                Dim Curve As DJ_Curve
                Dim AxisRun As DJ_AxisRun
                Dim AxisStop As DJ_AxisStop
                Dim Calculate As DJ_Calculate
                Dim AOI_D As DJ_AOI
                Dim Action_D As DJ_Action
                Dim ArrayD As DJ_Array
                Dim ArrayEnd As DJ_ArrayEnd
                Dim Goto_D As DJ_Goto
                Dim Pause_D As DJ_Pause
                Dim Counter As DJ_Counter
                Dim Judge As DJ_Judge
                Dim SubD As DJ_Sub
                Dim SubEnd As DJ_SubEnd
                Dim CallSub As DJ_CallSub
                Dim ProEnd As DJ_ProEnd
                ' S(0) is the one-time setup step. It leaves S(1) set, so dispatch starts on the
                ' same tick.
                If S(0) Then
                    ' With Obj_UpdateEN set, the instruction objects are rebuilt from the DataRow
                    ' command strings through DJ_SetStr. Otherwise the list left by the previous
                    ' run is reused. Either way an empty program throws, which is caught below and
                    ' ends the run.
                    If Obj_UpdateEN Then
                        If DataRow.Count = 0 Then Throw New ArgumentException($"程序为空，请检查")
                        Continue_Obj.Clear()
                        For i = 0 To DataRow.Count - 1
                            Continue_Obj.Add(DJ_SetStr(DataRow(i).Command, Me))
                        Next
                    Else
                        If Continue_Obj.Count = 0 Then Throw New ArgumentException($"程序为空，请检查")
                    End If

                    ' Writes False to the All(False) flag on X and Y, on Z, C and A only when they
                    ' exist, and on every user axis in AxisExt. This clears that flag on each axis
                    ' before the program starts.
                    AxisX.All(False) = False
                    AxisY.All(False) = False
                    If AxisZ IsNot Nothing Then
                        AxisZ.All(False) = False
                    End If
                    If AxisC IsNot Nothing Then
                        AxisC.All(False) = False
                    End If
                    If AxisA IsNot Nothing Then
                        AxisA.All(False) = False
                    End If
                    If AxisExt.Count > 0 Then
                        For i = 0 To AxisExt.Count - 1
                            AxisExt(i).All(False) = False
                        Next
                    End If
                    ' Resets the run state: normal alarm, no open Start block, H at 0 and
                    ' RunStartNum at -1 until a DJ_Start records its index. It then moves from
                    ' setup to dispatch.
                    ALM_Code = DJ_ALM.正常 : Start = False : Free = False
                    Start = False : H = 0 : RunStartNum = -1 : S(0) = False : S(1) = True
                End If
                ' S(1) runs instructions in order from index H. The loop ends early at any
                ' instruction that needs the queued motion to finish or an outside event to occur.
                ' That instruction stays in Temp_Obj so S(2) knows what to wait for.
                If S(1) Then
                    ' The loop variable i is separate from H. Setting H inside the loop only
                    ' changes where the next S(1) pass starts.
                    For i = H To Continue_Obj.Count - 1

                        ' Index 0 must hold a DJ_Init. Every later check that reads Continue_Obj(i
                        ' - 1) therefore runs only with i of at least 1, so the lookback never
                        ' goes below 0.
                        If i = 0 AndAlso (Not TypeOf Continue_Obj(i) Is DJ_Init) Then Throw New ArgumentException($"程序第{i}句必须是初始化指令")

                        ' Select Case True picks the first case whose TypeOf test matches. Each
                        ' case checks its placement rules before Run, so a misplaced instruction
                        ' throws before anything runs.
                        Select Case True
                            Case TypeOf Continue_Obj(i) Is DJ_Init
                                If i > 0 Then Throw New ArgumentException($"程序第{i}句 初始化指令只能放在程序的第一句")
                                ' DJINIT is kept because later steps scale speeds from DJINIT.Vel.
                                Temp_Obj = Continue_Obj(i) : DJINIT = CType(Continue_Obj(i), DJ_Init) : DJINIT.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_SetMoveSelect
                                ' Start marks an open Start block that a DJ_End has not closed
                                ' yet. Standalone moves such as SetMoveSelect, Move, Dot and the
                                ' inspection instructions are rejected while it is open.
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                Temp_Obj = Continue_Obj(i) : SetMoveSelect = CType(Continue_Obj(i), DJ_SetMoveSelect) : SetMoveSelect.Run(i, Me)

                            Case TypeOf Continue_Obj(i) Is DJ_Move
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                Temp_Obj = Continue_Obj(i) : Move = CType(Continue_Obj(i), DJ_Move) : Move.Run(i, Me)

                            Case TypeOf Continue_Obj(i) Is DJ_Start
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                ' Opens a path block and records its index in RunStartNum. A
                                ' second DJ_Start before a DJ_End throws.
                                Start = True : Temp_Obj = Continue_Obj(i) : StartD = CType(Continue_Obj(i), DJ_Start) : StartD.Run(i, Me) : RunStartNum = i

                            ' An End without a matching open Start is rejected. The error message
                            ' is the same one used for the inside-a-block errors.
                            Case TypeOf Continue_Obj(i) Is DJ_End
                                If Not Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                Start = False : Temp_Obj = Continue_Obj(i) : EndD = CType(Continue_Obj(i), DJ_End) : EndD.Run(i, Me)
                                ' Closing a path block stops dispatch, so Execute can run the
                                ' buffered path. S(2) then calls OnRunStop and either finishes or
                                ' resumes.
                                Exit For
                            Case TypeOf Continue_Obj(i) Is DJ_Line
                                ' Path segments (Line, Lines, GroupLine, both arcs and Curve) are
                                ' accepted only inside an open Start block.
                                If Not Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                ' Requires at least one instruction after this one. For example,
                                ' with Count 10, i = 9 gives 11 > 10 and throws, while i = 8
                                ' passes.
                                If i + 2 > Continue_Obj.Count Then Throw New ArgumentException($"程序第{i}句 点位数量不足")
                                Temp_Obj = Continue_Obj(i) : Line = CType(Continue_Obj(i), DJ_Line) : Line.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_Lines
                                If Not Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If i + 2 > Continue_Obj.Count Then Throw New ArgumentException($"程序第{i}句 点位数量不足")
                                Temp_Obj = Continue_Obj(i) : Lines = CType(Continue_Obj(i), DJ_Lines) : Lines.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_GroupLine
                                If Not Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If i + 2 > Continue_Obj.Count Then Throw New ArgumentException($"程序第{i}句 点位数量不足")
                                Temp_Obj = Continue_Obj(i) : GroupLine = CType(Continue_Obj(i), DJ_GroupLine) : GroupLine.Run(i, Me)

                            Case TypeOf Continue_Obj(i) Is DJ_Dot
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                Temp_Obj = Continue_Obj(i) : Dot = CType(Continue_Obj(i), DJ_Dot) : Dot.Run(i, Me)

                            Case TypeOf Continue_Obj(i) Is DJ_Delay
                                ' The third argument is True only outside a Start block, so
                                ' Delay.Run can tell a standalone pause from one inside a path.
                                Temp_Obj = Continue_Obj(i) : Delay = CType(Continue_Obj(i), DJ_Delay) : Delay.Run(i, Me, Not Start)
                            Case TypeOf Continue_Obj(i) Is DJ_Actuate
                                ' Each I/O or axis instruction first checks that the hardware list
                                ' it uses (Valve, YOut, XIn or AxisExt) is not empty.
                                If Valve.Count = 0 Then Throw New ArgumentException($"程序第{i}句没有配置点胶阀")
                                Temp_Obj = Continue_Obj(i) : Actuate = CType(Continue_Obj(i), DJ_Actuate) : Actuate.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_Out
                                If YOut.Count = 0 Then Throw New ArgumentException($"程序第{i}句没有配置Y输出")
                                Temp_Obj = Continue_Obj(i) : Out = CType(Continue_Obj(i), DJ_Out) : Out.Run(i, Me)

                            Case TypeOf Continue_Obj(i) Is DJ_In
                                If XIn.Count = 0 Then Throw New ArgumentException($"程序第{i}句没有配置X输入")
                                Temp_Obj = Continue_Obj(i) : Indj = CType(Continue_Obj(i), DJ_In) : Indj.Run(i, Me)
                                ' Waiting for an input stops dispatch. S(2) polls XIn until the
                                ' input reaches the wanted state.
                                Exit For

                            Case TypeOf Continue_Obj(i) Is DJ_AxisWait
                                If AxisExt.Count = 0 Then Throw New ArgumentException($"程序第{i}句没有配置用户轴")
                                Temp_Obj = Continue_Obj(i) : AxisWait = CType(Continue_Obj(i), DJ_AxisWait) : AxisWait.Run(i, Me)
                                ' S(2) takes over from here and polls the user axis until its
                                ' All(False) flag matches AxisWait.State.
                                Exit For

                            Case TypeOf Continue_Obj(i) Is DJ_Arc_Pass
                                If Not Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If i + 2 > Continue_Obj.Count Then Throw New ArgumentException($"程序第{i}句 点位数量不足")
                                Temp_Obj = Continue_Obj(i) : Arc_Pass = CType(Continue_Obj(i), DJ_Arc_Pass) : Arc_Pass.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_Arc_Cen
                                If Not Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If i + 2 > Continue_Obj.Count Then Throw New ArgumentException($"程序第{i}句 点位数量不足")
                                Temp_Obj = Continue_Obj(i) : Arc_Cen = CType(Continue_Obj(i), DJ_Arc_Cen) : Arc_Cen.Run(i, Me)

                            Case TypeOf Continue_Obj(i) Is DJ_Curve
                                If Not Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If i + 2 > Continue_Obj.Count Then Throw New ArgumentException($"程序第{i}句 点位数量不足")
                                Temp_Obj = Continue_Obj(i) : Curve = CType(Continue_Obj(i), DJ_Curve) : Curve.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_AxisRun
                                If AxisExt.Count = 0 Then Throw New ArgumentException($"程序第{i}句没有配置用户轴")
                                Temp_Obj = Continue_Obj(i) : AxisRun = CType(Continue_Obj(i), DJ_AxisRun) : AxisRun.Run(i, Me)
                                ' DJ_AxisRun only gets its checks here. The move command itself is
                                ' sent from S(2), once the buffer has drained.
                                Exit For

                            Case TypeOf Continue_Obj(i) Is DJ_AxisStop
                                If AxisExt.Count = 0 Then Throw New ArgumentException($"程序第{i}句没有配置用户轴")
                                Temp_Obj = Continue_Obj(i) : AxisStop = CType(Continue_Obj(i), DJ_AxisStop) : AxisStop.Run(i, Me)
                                Exit For

                            ' Vision needs a configured Camera and cannot sit inside a path.
                            ' Dispatch stops so the photo position can be reached before the
                            ' trigger in S(2).
                            Case TypeOf Continue_Obj(i) Is DJ_Vision
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If Camera Is Nothing Then Throw New ArgumentException($"程序第{i}句未配置相机信息")
                                Temp_Obj = Continue_Obj(i) : Vision = CType(Continue_Obj(i), DJ_Vision) : Vision.Run(i, Me)
                                Exit For
                            Case TypeOf Continue_Obj(i) Is DJ_Calculate
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                Temp_Obj = Continue_Obj(i) : Calculate = CType(Continue_Obj(i), DJ_Calculate)
                                ' The calculation result sets ALM_Code: each listed failure gets
                                ' its own alarm, success gives the normal alarm, and any other
                                ' value counts as a detection failure.
                                Dim Result = Calculate.Run(i, Me)
                                Select Case Result
                                    Case Module1.ResultType.同一位置
                                        ALM_Code = DJ_ALM.两个检测点重合
                                    Case Module1.ResultType.无定位数据, Module1.ResultType.定位失败
                                        ALM_Code = DJ_ALM.检测失败
                                    Case Module1.ResultType.角度偏差过大
                                        ALM_Code = DJ_ALM.角度偏差超范围
                                    Case Module1.ResultType.距离偏差过大
                                        ALM_Code = DJ_ALM.检测点距离超范围
                                    Case Module1.ResultType.无权限
                                        ALM_Code = DJ_ALM.无权限
                                    Case Module1.ResultType.成功
                                        ALM_Code = DJ_ALM.正常
                                    Case Else
                                        ALM_Code = DJ_ALM.检测失败
                                End Select
                                ' A result whose value is 0 continues dispatch, and when this is
                                ' the last instruction the run ends. Any other result ends the
                                ' run, unless H already equals Count or NG_Goto gives a positive
                                ' index to store in H.
                                If Result = 0 Then
                                    If i = Continue_Obj.Count - 1 Then
                                        MyBusy = False
                                    End If
                                Else
                                    If H = Continue_Obj.Count Then
                                        MyBusy = False
                                    Else
                                        If Calculate.NG_Goto > 0 Then
                                            H = Calculate.NG_Goto
                                        Else
                                            MyBusy = False
                                        End If
                                    End If
                                End If
                            Case TypeOf Continue_Obj(i) Is DJ_AOI
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If Camera Is Nothing Then Throw New ArgumentException($"程序第{i}句未配置相机信息")
                                Temp_Obj = Continue_Obj(i) : AOI_D = CType(Continue_Obj(i), DJ_AOI)
                                ' Run returns whether dispatch should stop here. On True, S(2)
                                ' later waits for TempBusy and then triggers the AOI work. On
                                ' False, the following instructions keep running in this pass.
                                If AOI_D.Run(i, Me) Then Exit For
                            Case TypeOf Continue_Obj(i) Is DJ_Altimetry
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                Temp_Obj = Continue_Obj(i) : AltimetryD = CType(Continue_Obj(i), DJ_Altimetry) : AltimetryD.Run(i, Me)
                                ' Height measurement always stops dispatch. S(2) reads Altimetry
                                ' once the axes are in position.
                                Exit For

                            Case TypeOf Continue_Obj(i) Is DJ_Action
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                Temp_Obj = Continue_Obj(i) : Action_D = CType(Continue_Obj(i), DJ_Action)
                                ' As with AOI, a True return from Run stops dispatch and hands the
                                ' callback to S(2) and S(6). A False return keeps dispatching.
                                If Action_D.Run(i, Me) Then Exit For

                            Case TypeOf Continue_Obj(i) Is DJ_Array
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                ' Array blocks cannot border path commands. The instruction before
                                ' must not be Start, Line, GroupLine or an arc. An Array cannot be
                                ' last, and the instruction after must not be a path segment or an
                                ' ArrayEnd, so the block is never empty.
                                If TypeOf Continue_Obj(i - 1) Is DJ_Start Then Throw New ArgumentException($"程序第{i}句 不能放在起点指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令下面")
                                If i = Continue_Obj.Count - 1 Then Throw New ArgumentException($"程序第{i}句不能放在程序的最后一句")
                                If TypeOf Continue_Obj(i + 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_ArrayEnd Then Throw New ArgumentException($"程序第{i}句 不能放在阵列指令上面")
                                Temp_Obj = Continue_Obj(i) : ArrayD = CType(Continue_Obj(i), DJ_Array) : ArrayD.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_ArrayEnd
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Start Then Throw New ArgumentException($"程序第{i}句 不能放在起点指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Array Then Throw New ArgumentException($"程序第{i}句 不能放在阵列指令下面")
                                ' An ArrayEnd may be the last instruction, so the checks on the
                                ' next instruction run only when one exists.
                                If i < Continue_Obj.Count - 1 Then
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令上面")
                                End If
                                Temp_Obj = Continue_Obj(i) : ArrayEnd = CType(Continue_Obj(i), DJ_ArrayEnd) : ArrayEnd.Run(i, Me)

                            ' Sub uses the same neighbour rules as Array: not directly after a
                            ' path command, not last, and not directly before a path segment or an
                            ' ArrayEnd.
                            Case TypeOf Continue_Obj(i) Is DJ_Sub
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Start Then Throw New ArgumentException($"程序第{i}句 不能放在起点指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令下面")
                                If i = Continue_Obj.Count - 1 Then Throw New ArgumentException($"程序第{i}句不能放在程序的最后一句")
                                If TypeOf Continue_Obj(i + 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令上面")
                                If TypeOf Continue_Obj(i + 1) Is DJ_ArrayEnd Then Throw New ArgumentException($"程序第{i}句 不能放在阵列指令上面")
                                Temp_Obj = Continue_Obj(i) : SubD = CType(Continue_Obj(i), DJ_Sub) : SubD.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_SubEnd
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Start Then Throw New ArgumentException($"程序第{i}句 不能放在起点指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令下面")
                                If i < Continue_Obj.Count - 1 Then
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_ArrayEnd Then Throw New ArgumentException($"程序第{i}句 不能放在阵列指令上面")
                                End If
                                Temp_Obj = Continue_Obj(i) : SubEnd = CType(Continue_Obj(i), DJ_SubEnd) : SubEnd.Run(i, Me)
                                ' SubEnd stops dispatch. S(2) sends it straight back to S(1), so
                                ' the next pass starts from whatever H now holds.
                                Exit For
                            Case TypeOf Continue_Obj(i) Is DJ_CallSub
                                If Start Then Throw New ArgumentException($"程序第{i}句不能放在起点指令中间")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Start Then Throw New ArgumentException($"程序第{i}句 不能放在起点指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令下面")
                                If TypeOf Continue_Obj(i - 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令下面")
                                If i < Continue_Obj.Count - 1 Then
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Line Then Throw New ArgumentException($"程序第{i}句 不能放在连线指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_GroupLine Then Throw New ArgumentException($"程序第{i}句 不能放在组合连线指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Cen Then Throw New ArgumentException($"程序第{i}句 不能放在圆心圆弧指令上面")
                                    If TypeOf Continue_Obj(i + 1) Is DJ_Arc_Pass Then Throw New ArgumentException($"程序第{i}句 不能放在经过圆弧指令上面")
                                    ' A CallSub cannot come directly before a SubEnd. All other
                                    ' neighbour checks match those for SubEnd.
                                    If TypeOf Continue_Obj(i + 1) Is DJ_SubEnd Then Throw New ArgumentException($"程序第{i}句 不能放在子程序结尾指令上面")
                                End If
                                ' After Run, the instance is written back into the list at the
                                ' same index.
                                Temp_Obj = Continue_Obj(i) : CallSub = CType(Continue_Obj(i), DJ_CallSub) : CallSub.Run(i, Me) : Continue_Obj(i) = CallSub
                                Exit For
                            Case TypeOf Continue_Obj(i) Is DJ_Goto
                                ' Goto, Counter and Judge have no placement checks and do not stop
                                ' dispatch.
                                Temp_Obj = Continue_Obj(i) : Goto_D = CType(Continue_Obj(i), DJ_Goto) : Goto_D.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_Pause
                                Temp_Obj = Continue_Obj(i)
                                Pause_D = CType(Continue_Obj(i), DJ_Pause)
                                ' A False return from Pause clears MyBusy, which makes the loop
                                ' exit just below and skip Execute.
                                If Not Pause_D.Run(i, Me) Then MyBusy = False
                            Case TypeOf Continue_Obj(i) Is DJ_Counter
                                Temp_Obj = Continue_Obj(i) : Counter = CType(Continue_Obj(i), DJ_Counter) : Counter.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_Judge
                                Temp_Obj = Continue_Obj(i) : Judge = CType(Continue_Obj(i), DJ_Judge) : Judge.Run(i, Me)
                            Case TypeOf Continue_Obj(i) Is DJ_ProEnd
                                Temp_Obj = Continue_Obj(i) : ProEnd = CType(Continue_Obj(i), DJ_ProEnd) : ProEnd.Run(i, Me)
                                ' The steps buffered before it are executed first; the S(2) branch
                                ' ends the run once the buffer has drained.
                                Exit For
                        End Select
                        ' Stops dispatch right away once Pause or Calculate has ended the run.
                        If Not MyBusy Then Exit For
                    Next
                    ' When the run is still active, the collected motion is sent to Execute. When
                    ' it has ended, Execute is skipped and control goes straight to the shutdown
                    ' after the loop.
                    If MyBusy Then
                        Execute()
                    Else
                        Exit While
                    End If
                    ' The batch is queued, so the next step is to wait for it in S(2).
                    S(1) = False : S(2) = True
                End If
                ' S(2) does nothing until Waiting is False and CheckBufferOK reports the queued
                ' motion finished. Until then the flag stays set and is checked again on every
                ' tick.
                If S(2) AndAlso (Not Waiting) AndAlso CheckBufferOK() Then

                    ' The run is finished when H has reached the end of the program and the last
                    ' instruction run needs no further work. Vision, AOI, Altimetry, Action, End,
                    ' In, AxisWait and AxisRun all still need their S(2) handling first.
                    If H = DataRow.Count AndAlso TypeOf Temp_Obj IsNot DJ_Vision AndAlso TypeOf Temp_Obj IsNot DJ_AOI AndAlso TypeOf Temp_Obj IsNot DJ_Altimetry AndAlso TypeOf Temp_Obj IsNot DJ_Action AndAlso TypeOf Temp_Obj IsNot DJ_End _
                        AndAlso TypeOf Temp_Obj IsNot DJ_In AndAlso TypeOf Temp_Obj IsNot DJ_AxisWait AndAlso TypeOf Temp_Obj IsNot DJ_AxisRun Then
                        S(2) = False : MyBusy = False
                    Else
                        Select Case True
                            Case TypeOf Temp_Obj Is DJ_ProEnd
                                S(2) = False : MyBusy = False
                            Case TypeOf Temp_Obj Is DJ_End
                                OnRunStop()
                                ' OnRunStop is raised for every closed path block. The run ends
                                ' only if H has reached the end; otherwise dispatch resumes.
                                S(2) = False : If H = DataRow.Count Then MyBusy = False Else S(1) = True
                            ' Vision waits for TempBusy, so the trigger fires only after every
                            ' axis in the current Mode is in position.
                            Case TypeOf Temp_Obj Is DJ_Vision AndAlso TempBusy
                                Vision = CType(Temp_Obj, DJ_Vision)
                                ' A non-negative SavePos is the slot in CCD_Pos_List directly. A
                                ' negative one is counted from CounterValue(0). For example, with
                                ' a counter of 5, SavePos -1 gives 5 + 1 - 1 = 5 and SavePos -3
                                ' gives 7.
                                If Vision.SavePos >= 0 Then
                                    CCD_Pos_Num = Vision.SavePos
                                Else
                                    CCD_Pos_Num = CounterValue(0) - Vision.SavePos - 1
                                End If
                                CCD_Num = Vision.T_Num
                                ' The photo point is the taught position plus the current array
                                ' offset and SubXYZ. The speed is a percentage of the init speed:
                                ' with DJINIT.Vel 200 and Speed 50, Vel is 200 / 100 * 50 = 100.
                                VisionDot.Position.X = CDbl(Vision.X) + ArrayX() + SubXYZ.X : VisionDot.Position.Y = CDbl(Vision.Y) + ArrayY() + SubXYZ.Y : VisionDot.Position.Z = CDbl(Vision.Z) + ArrayZ() + SubXYZ.Z
                                VisionDot.A = CDbl(Vision.A) : VisionDot.B = CDbl(Vision.B) : VisionDot.C = CDbl(Vision.C) : VisionDot.Vel = DJINIT.Vel / 100 * Vision.Speed : VisionDot.Type = DJ_Type.定位拍照 : VisionDot.MoveSelect = 0
                                ' In simulation, a zero offset with OK is written in place of a
                                ' real camera result, and S(3) is skipped entirely.
                                If VisionSimulation Then
                                    Camera.UpdateImage(CameraNum) : CCD_Pos_List(CCD_Pos_Num).Xp = 0 : CCD_Pos_List(CCD_Pos_Num).Yp = 0 : CCD_Pos_List(CCD_Pos_Num).Cp = 0 : CCD_Pos_List(CCD_Pos_Num).OK = True
                                    S(2) = False
                                    If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                Else
                                    ' When SetTrigger returns False, S(2) stays set, so the
                                    ' trigger is tried again on the next tick.
                                    If Camera.SetTrigger(CameraNum, CCD_Num) Then S(2) = False : S(3) = True

                                End If

                            Case TypeOf Temp_Obj Is DJ_Altimetry AndAlso TempBusy
                                Dim MesZ = Altimetry
                                ' SavePos follows the same rule as Vision: a direct slot when
                                ' non-negative, otherwise counted back from CounterValue(0).
                                If AltimetryD.SavePos >= 0 Then
                                    CCD_Pos_Num = AltimetryD.SavePos
                                Else
                                    CCD_Pos_Num = CounterValue(0) - AltimetryD.SavePos - 1
                                End If
                                ' The reading passes when it lies inside plus or minus Tolerance.
                                ' With Tolerance 0.2, a reading of 0.15 is stored in Zp, while
                                ' 0.25 fails with the height alarm.
                                If MesZ >= -AltimetryD.Tolerance AndAlso MesZ <= AltimetryD.Tolerance Then
                                    CCD_Pos_List(CCD_Pos_Num).Zp = Altimetry : CCD_Pos_List(CCD_Pos_Num).OK = True
                                    S(2) = False
                                    If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                Else
                                    CCD_Pos_List(CCD_Pos_Num).OK = False
                                    ALM_Code = DJ_ALM.测高失败
                                    S(2) = False
                                    If H = Continue_Obj.Count Then
                                        MyBusy = False
                                    Else
                                        ' On failure, a positive NG_Goto sends dispatch to that
                                        ' index. Otherwise the run stops.
                                        If AltimetryD.NG_Goto > 0 Then
                                            H = AltimetryD.NG_Goto : S(1) = True
                                        Else
                                            MyBusy = False
                                        End If
                                    End If

                                End If

                            ' Array ends and subroutine instructions only needed the buffer
                            ' drained. Dispatch then resumes at H with no end-of-program check
                            ' here.
                            Case TypeOf Temp_Obj Is DJ_ArrayEnd, TypeOf Temp_Obj Is DJ_Sub, TypeOf Temp_Obj Is DJ_SubEnd, TypeOf Temp_Obj Is DJ_CallSub
                                S(2) = False : S(1) = True

                            Case TypeOf Temp_Obj Is DJ_AOI AndAlso TempBusy

                                AOI_D = CType(Temp_Obj, DJ_AOI)
                                ' The AOI simulation marks the flag as succeeded at once, without
                                ' calling the external work.
                                If AOI_Simulation Then
                                    Camera.UpdateImage(CameraNum) : AOI(FlagNum).Flag = State.成功 : S(2) = False
                                    If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                Else
                                    ' Stores the AOI number and its two data values for the
                                    ' callback made in S(5).
                                    ContinueNum = AOI_D.Num
                                    ContinueData.Clear()
                                    ContinueData.Add(AOI_D.Data0)
                                    ContinueData.Add(AOI_D.Data1)
                                    S(2) = False : S(5) = True
                                End If
                            ' The Action case does not wait for TempBusy. It hands ten data values
                            ' to S(6), and CCD_Num is set to -1 for that callback.
                            Case TypeOf Temp_Obj Is DJ_Action
                                Action_D = CType(Temp_Obj, DJ_Action)
                                ContinueNum = Action_D.Num
                                ContinueData.Clear()
                                ContinueData.Add(Action_D.Data0)
                                ContinueData.Add(Action_D.Data1)
                                ContinueData.Add(Action_D.Data2)
                                ContinueData.Add(Action_D.Data3)
                                ContinueData.Add(Action_D.Data4)
                                ContinueData.Add(Action_D.Data5)
                                ContinueData.Add(Action_D.Data6)
                                ContinueData.Add(Action_D.Data7)
                                ContinueData.Add(Action_D.Data8)
                                ContinueData.Add(Action_D.Data9)
                                CCD_Num = -1
                                S(2) = False : S(6) = True
                            Case TypeOf Temp_Obj Is DJ_In
                                Indj = CType(Temp_Obj, DJ_In)
                                Select Case True
                                    ' State 0 waits for the input to be off and State 1 for it to
                                    ' be on. When MyBusy is already False, S(2) is cleared.
                                    Case Indj.State = 0 AndAlso (Not XIn(Indj.Num).Input)
                                        S(2) = False
                                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                    Case Indj.State = 1 AndAlso XIn(Indj.Num).Input
                                        S(2) = False
                                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                    Case Not MyBusy
                                        S(2) = False
                                End Select
                            Case TypeOf Temp_Obj Is DJ_AxisWait
                                AxisWait = CType(Temp_Obj, DJ_AxisWait)
                                Select Case True
                                    ' Same pattern applied to the user axis's All(False) flag:
                                    ' State 0 waits for False, State 1 for True.
                                    Case AxisWait.State = 0 AndAlso (Not AxisExt(AxisWait.Num).All(False))
                                        S(2) = False
                                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                    Case AxisWait.State = 1 AndAlso AxisExt(AxisWait.Num).All(False)
                                        S(2) = False
                                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                    Case Not MyBusy
                                        S(2) = False
                                End Select
                            Case TypeOf Temp_Obj Is DJ_AxisRun
                                AxisRun = CType(Temp_Obj, DJ_AxisRun)
                                ' The move is issued only while the axis's All(False) flag reads
                                ' False and no earlier PMove has succeeded. iBusy keeps PMove's
                                ' return, so a False return leads to another try on the next tick.
                                If Not AxisExt(AxisRun.Num).All(False) Then
                                    If Not AxisRun.iBusy Then
                                        AxisRun.iBusy = Wmx_Controler.PMove(AxisExt.Item(AxisRun.Num), AxisRun.Speed, AxisRun.Distance, AxisExt.Item(AxisRun.Num).Acc, CType(AxisRun.Mode, Module1.Posi_Mode))
                                    End If
                                End If
                                Select Case True
                                    ' With WaitStop, dispatch resumes only after the axis flag
                                    ' reads False again. Without it, dispatch resumes once the
                                    ' move has been issued.
                                    Case AxisRun.iBusy AndAlso AxisRun.WaitStop AndAlso (Not AxisExt(AxisRun.Num).All(False))
                                        S(2) = False
                                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                    Case AxisRun.iBusy AndAlso (Not AxisRun.WaitStop)
                                        S(2) = False
                                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                                    Case Not MyBusy
                                        S(2) = False
                                End Select
                            Case TypeOf Temp_Obj Is DJ_AxisStop
                                AxisStop = CType(Temp_Obj, DJ_AxisStop)
                                ' Clears the user axis's All(False) flag if it is set, then
                                ' continues without waiting.
                                If AxisExt(AxisStop.Num).All(False) Then
                                    AxisExt(AxisStop.Num).All(False) = False
                                End If
                                S(2) = False
                                If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                        End Select
                    End If

                End If
                ' S(3) waits for the camera to leave Busy. A non-empty result list means the part
                ' was found, and an empty one opens manual confirmation in S(4).
                If S(3) AndAlso MyBusy AndAlso (Not Camera.Busy(CameraNum)) Then
                    If Camera.CCD_Result(CameraNum).Count > 0 Then
                        CCD_Pos_List(CCD_Pos_Num).X = Vision.X
                        CCD_Pos_List(CCD_Pos_Num).Y = Vision.Y
                        CCD_Pos_List(CCD_Pos_Num).Z = Vision.Z
                        ' Pixel results are divided by 1000: a Q_COL of 1500 gives Xp = 1.5. The
                        ' angle goes into Cp.
                        CCD_Pos_List(CCD_Pos_Num).Xp = Camera.CCD_Result(CameraNum)(0).Q_COL / 1000 : CCD_Pos_List(CCD_Pos_Num).Yp = Camera.CCD_Result(CameraNum)(0).Q_ROW / 1000 : CCD_Pos_List(CCD_Pos_Num).Cp = Camera.CCD_Result(CameraNum)(0).Q_Angle : CCD_Pos_List(CCD_Pos_Num).OK = True
                        VisionDot.Position.X = CDbl(Vision.X) + ArrayX() + SubXYZ.X + CCD_Pos_List(CCD_Pos_Num).Xp
                        VisionDot.Position.Y = CDbl(Vision.Y) + ArrayY() + SubXYZ.Y + CCD_Pos_List(CCD_Pos_Num).Yp
                        ' The Z offset is whatever Zp already holds in this slot. Only the
                        ' altimetry step writes Zp.
                        VisionDot.Position.Z = CDbl(Vision.Z) + ArrayZ() + SubXYZ.Z + CCD_Pos_List(CCD_Pos_Num).Zp
                        VisionDot.A = CDbl(Vision.A) : VisionDot.B = CDbl(Vision.B) : VisionDot.C = CDbl(Vision.C) : VisionDot.Vel = DJINIT.Vel / 100 * Vision.Speed : VisionDot.Type = DJ_Type.定位拍照 : VisionDot.MoveSelect = 0

                        S(3) = False
                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                    Else
                        ' Setting the Man property with VisionMan starts the manual step. S(4)
                        ' then reads the same property to see when it is done.
                        Camera.Man(CameraNum, False, AxisX.Num, AxisY.Num, Man_AxisX_Negate, Man_AxisY_Negate, "") = VisionMan
                        S(3) = False : S(4) = True
                    End If
                End If

                ' S(4) waits until Man reads False. Any result present by then is accepted with Cp
                ' forced to 0.
                If S(4) AndAlso MyBusy AndAlso (Not Camera.Man(CameraNum, True, -1, -1, False, False, "")) Then
                    If Camera.CCD_Result(CameraNum).Count > 0 Then
                        CCD_Pos_List(CCD_Pos_Num).X = Vision.X
                        CCD_Pos_List(CCD_Pos_Num).Y = Vision.Y
                        CCD_Pos_List(CCD_Pos_Num).Z = Vision.Z
                        CCD_Pos_List(CCD_Pos_Num).Xp = Camera.CCD_Result(CameraNum)(0).Q_COL / 1000 : CCD_Pos_List(CCD_Pos_Num).Yp = Camera.CCD_Result(CameraNum)(0).Q_ROW / 1000 : CCD_Pos_List(CCD_Pos_Num).Cp = 0 : CCD_Pos_List(CCD_Pos_Num).OK = True
                        VisionDot.Position.X = CDbl(Vision.X) + ArrayX() + SubXYZ.X + CCD_Pos_List(CCD_Pos_Num).Xp
                        VisionDot.Position.Y = CDbl(Vision.Y) + ArrayY() + SubXYZ.Y + CCD_Pos_List(CCD_Pos_Num).Yp
                        VisionDot.Position.Z = CDbl(Vision.Z) + ArrayZ() + SubXYZ.Z + CCD_Pos_List(CCD_Pos_Num).Zp
                        VisionDot.A = CDbl(Vision.A) : VisionDot.B = CDbl(Vision.B) : VisionDot.C = CDbl(Vision.C) : VisionDot.Vel = DJINIT.Vel / 100 * Vision.Speed : VisionDot.Type = DJ_Type.定位拍照 : VisionDot.MoveSelect = 0

                        S(4) = False
                        If H = Continue_Obj.Count Then MyBusy = False Else S(1) = True
                    Else
                        ' No result after manual handling fails the slot. A positive
                        ' Vision.NG_Goto then redirects H; otherwise the run ends.
                        CCD_Pos_List(CCD_Pos_Num).OK = False
                        ALM_Code = DJ_ALM.检测失败
                        S(4) = False
                        If H = Continue_Obj.Count Then
                            MyBusy = False
                        Else
                            If Vision.NG_Goto > 0 Then
                                H = Vision.NG_Goto : S(1) = True
                            Else
                                MyBusy = False
                            End If
                        End If

                    End If
                End If

                ' S(5) polls the shared AOI flag. Success resumes or finishes. Failure raises the
                ' external-program alarm. Manual confirmation is decided from the camera result
                ' once Man reads False.
                If S(5) AndAlso MyBusy Then
                    Select Case AOI(FlagNum).Flag
                        Case State.成功
                            AOI(FlagNum).Flag = State.无效
                            S(5) = False
                            If H = DataRow.Count Then MyBusy = False Else S(1) = True
                            GoTo updata
                        Case State.失败
                            AOI(FlagNum).Flag = State.无效
                            ALM_Code = DJ_ALM.外部程序失败
                            S(5) = False

                            If DJArray.Count > 0 Then
                                ' A failure inside an array jumps to the array's end rather than
                                ' stopping. For example, with PosNum 3 and EndPosNum 9, an H of 5
                                ' becomes 9. Outside that range the run ends.
                                If H > DJArray(ArrayClass).PosNum AndAlso H <= DJArray(ArrayClass).EndPosNum Then H = DJArray(ArrayClass).EndPosNum : S(1) = True : GoTo updata

                                MyBusy = False
                                GoTo updata
                            End If
                            MyBusy = False
                            GoTo updata
                        Case State.手动确认
                            If Camera.Man(CameraNum, True, -1, -1, False, False, "") Then
                                ' While manual confirmation is still open, nothing is decided on
                                ' this tick.
                                GoTo updata
                            Else
                                If Camera.CCD_Result(CameraNum).Count > 0 Then
                                    AOI(FlagNum).Flag = State.成功
                                    GoTo updata
                                Else
                                    AOI(FlagNum).Flag = State.失败
                                    GoTo updata
                                End If
                            End If
                    End Select
                    ' Reached only when the flag is in none of the three handled states. The AOI
                    ' work is then called with ContinueNum, the collected data and CCD_Num, on
                    ' each tick until the flag changes.
                    AOI(FlagNum).Work.Invoke(iDMC, ContinueNum, ContinueData.ToArray, CCD_Num)
                End If
' This label follows the AOI block, so the jumps from S(5) come here and still check S(6) on the
' same tick.
updata:
                ' S(6) follows the same pattern as S(5), using the Action entry for FlagNum and
                ' its callback.
                If S(6) AndAlso MyBusy Then
                    Select Case Action(FlagNum).Flag
                        Case State.成功
                            Action(FlagNum).Flag = State.无效
                            S(6) = False
                            If H = DataRow.Count Then MyBusy = False Else S(1) = True
                            GoTo updata2
                        Case State.失败
                            Action(FlagNum).Flag = State.无效
                            ALM_Code = DJ_ALM.外部程序失败
                            S(6) = False
                            If DJArray.Count > 0 Then
                                If H > DJArray(ArrayClass).PosNum AndAlso H <= DJArray(ArrayClass).EndPosNum Then H = DJArray(ArrayClass).EndPosNum : S(1) = True : GoTo updata2

                                MyBusy = False
                                GoTo updata2
                            End If
                            MyBusy = False
                            GoTo updata2
                        Case State.手动确认
                            If Camera.Man(CameraNum, True, -1, -1, False, False, "") Then
                                GoTo updata2
                            Else
                                If Camera.CCD_Result(CameraNum).Count > 0 Then
                                    Action(FlagNum).Flag = State.成功
                                    GoTo updata2
                                Else
                                    Action(FlagNum).Flag = State.失败
                                    GoTo updata2
                                End If
                            End If
                    End Select
                    Action(FlagNum).Work.Invoke(iDMC, ContinueNum, ContinueData.ToArray, CCD_Num)
                End If
' Jumps from S(6) land here, at the end of the tick's work inside the Try.
updata2:
            Catch ex As System.Runtime.InteropServices.SEHException
                ' Every caught error is appended to a per-device log file under PLC.AppDataPath,
                ' with the time and full exception text. It then sets the execution-error alarm
                ' and ends the loop.
                System.IO.File.AppendAllText($"{PLC.AppDataPath}\Log\指令执行失败-设备位号{iDMC}.txt", $"{Now.ToString}:{vbCrLf}{ex.ToString}{vbCrLf}")

                ALM_Code = DJ_ALM.指令执行错误
                MyBusy = False
            Catch ex2 As Exception
                System.IO.File.AppendAllText($"{PLC.AppDataPath}\Log\指令执行失败-设备位号{iDMC}.txt", $"{Now.ToString}:{vbCrLf}{ex2.ToString}{vbCrLf}")

                ALM_Code = DJ_ALM.指令执行错误
                MyBusy = False
            End Try
            ' Yields for 1 ms between ticks so the polling loop does not spin constantly.
            System.Threading.Thread.Sleep(1)
        End While


        Try
            ' Runs after the loop ends for any reason, including a caught error.
            Stop_Run()
            If Free = False Then
                Free = True
                ' Switches off every valve output, writing both Y_EX and Out. A Wmx_Y is switched
                ' directly and a DistanceValve through its Out. Other valve types are left as they
                ' are.
                If Valve.Count > 0 Then
                    For i = 0 To Valve.Count - 1
                        Select Case True
                            Case TypeOf Valve(i) Is Wmx_Y
                                Dim Y = CType(Valve(i), Wmx_Y)
                                Y.Y_EX = False : Y.Out = False
                            Case TypeOf Valve(i) Is DistanceValve
                                Dim Y = CType(Valve(i), DistanceValve)
                                Y.Out.Y_EX = False : Y.Out.Out = False
                        End Select
                    Next
                End If
                If YOut.Count > 0 Then
                    For i = 0 To YOut.Count - 1
                        YOut(i).Y_EX = False : YOut(i).Out = False
                    Next
                End If

                ' Clears every step flag, including S(0), and closes any open Start block with H
                ' back at 0.
                Array.Clear(S, 0, S.Length)
                Start = False : H = 0
            End If
        Catch ex2 As Exception
            ' An error during shutdown is logged the same way and only sets the alarm. The Finally
            ' below still raises OnRunComplete.
            System.IO.File.AppendAllText($"{PLC.AppDataPath}\Log\指令执行失败-设备位号{iDMC}.txt", $"{Now.ToString}:{vbCrLf}{ex2.ToString}{vbCrLf}")

            ALM_Code = DJ_ALM.指令执行错误
        Finally
            OnRunComplete()
        End Try
    End Sub
End Class
End Namespace
