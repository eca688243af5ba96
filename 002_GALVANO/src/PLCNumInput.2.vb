Imports System.Math

Namespace GALVANO
Partial Public Class PLCNumInput
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' Handles a mouse press on the box. The left button opens the numeric keypad and writes the
    ''' confirmed value to the register selected by MyType, MyDtType and Addr. The middle button
    ''' opens the remarks editor. Any other button does nothing.
    ''' </summary>
    Private Sub Me_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Every step of both button paths runs inside this one Try. The first exception in any
        ' step, such as reading a register, showing a dialog, building the log text, writing the
        ' value or raising an event, ends the whole click, and no later step of that click runs.
        ' Nothing is retried, so after the message box closes the operator has to click again.
        Try
            ' Only the left and middle buttons have a case here. Right-clicks and extra buttons
            ' fall through without any effect.
            Select Case e.Button
                ' The left-button path runs in a fixed order. First comes the optional gate, then
                ' the keypad settings that are the same for every area, then one dispatch. That
                ' dispatch loads the current value into the keypad and shows it. On OK it logs,
                ' writes and notifies, in that order.
                Case MouseButtons.Left
                    ' InputAffirm is an optional gate. When it is attached and returns False, the
                    ' keypad never opens and nothing is logged or written.
                    If Not IsNothing(InputAffirm) Then
                        ' The gate runs once per left click, before any keypad property is
                        ' assigned. A refusal therefore leaves NumKeyPad holding whatever the
                        ' previous click gave it. The middle-button path never consults
                        ' InputAffirm.
                        If InputAffirm() = False Then Exit Sub
                    End If

                    ' NumKeyPad is not created here, so it keeps whatever an earlier use left in
                    ' it. Every input it reads is therefore reassigned on each click before it is
                    ' shown.
                    NumKeyPad.InputControl = Me
                    ' This is the scale the keypad starts with. The timer and counter cases below
                    ' reset MyDecimalPlaces and send Float_Num again, because this line has
                    ' already passed the earlier value.
                    NumKeyPad.Float_Num = MyDecimalPlaces
                    ' The keypad receives MyMaxDifferent on every click. This method never reads
                    ' MaxDifferent back or compares anything against it, so any effect it has
                    ' comes from inside the keypad while the dialog is open.
                    NumKeyPad.MaxDifferent = MyMaxDifferent
                    ' MAX and MIN are handed to the keypad only. This method never compares
                    ' NumOutput against them before writing.
                    NumKeyPad.MAX = MaxNum
                    ' Both limits are read from MaxNum and MinNum at the moment of the click. A
                    ' change to either property between two clicks therefore applies from the next
                    ' click on.
                    NumKeyPad.MIN = MinNum
                    ' CauseEN comes from PLC and is passed straight through. The reason typed into
                    ' the keypad comes back as CauseString and goes into the log text.
                    NumKeyPad.CauseEN = PLC.CauseEN

                    ' An AddrMaxMin of -1 means the control's own Addr is used for the keypad's
                    ' limit lookup. Any other value is passed on unchanged.
                    Select Case AddrMaxMin
                        ' Suppose Addr is 12. When AddrMaxMin is -1 the keypad gets 12, and when
                        ' AddrMaxMin is 30 it gets 30 whatever Addr is. Only the exact value -1
                        ' triggers the substitution, so -2 or any other negative number is passed
                        ' through unchanged.
                        Case -1
                            NumKeyPad.AddrMaxMin = Addr
                        Case Else
                            NumKeyPad.AddrMaxMin = AddrMaxMin
                    End Select

                    ' The keypad is given DTType, while the dispatch below branches on MyDtType.
                    ' They are separate members and nothing in this method keeps them equal, so
                    ' the keypad's idea of the data kind follows DTType alone.
                    NumKeyPad.DtType = DTType

                    ' The value is dispatched first on the register area (MyType), then on how the
                    ' word is read (MyDtType). A combination without a case opens no keypad and
                    ' changes nothing.
                    Select Case MyType
                        ' From here through LW, each area case reads and writes the same array
                        ' element, indexed by Addr, through the same property. The value shown,
                        ' the value logged as "from" and the value overwritten therefore all come
                        ' from one slot of one array.
                        Case Data_Type.WX
                            ' Every word area below repeats this same set of MyDtType cases.
                            ' Integer kinds are scaled by 10 ^ MyDecimalPlaces, while F and DF are
                            ' stored unscaled.
                            Select Case MyDtType
                                ' In Visual Basic both / and ^ produce a Double here, so the shown
                                ' value is never cut down by integer division. A raw 7 with
                                ' MyDecimalPlaces = 1 becomes 0.7, not 0. A negative
                                ' MyDecimalPlaces turns the division into a multiplication: with
                                ' -1, a raw 7 becomes 7 / 0.1 = 70.
                                Case DT_Type.U
                                    ' The stored integer is shown with its decimal point restored.
                                    ' With MyDecimalPlaces = 2, a raw 1234 appears in the keypad
                                    ' as 12.34.
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    ' Only an OK result commits anything. A cancel leaves the
                                    ' register, the log and OnDataUpdate untouched.
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        ' The log is written before the assignment below, so the
                                        ' "from" value is still read from the register before it
                                        ' is overwritten. This line scales by DecimalPlaces, not
                                        ' MyDecimalPlaces, so the logged old value matches the
                                        ' keypad value only while the two hold the same number.
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' The entered value is turned back into register units.
                                        ' With MyDecimalPlaces = 2, entering 12.5 gives 12.5 * 100
                                        ' = 1250. If the target property is an integer type,
                                        ' Visual Basic rounds the Double product to the nearest
                                        ' whole number (ties to even). A result outside the
                                        ' property's range throws OverflowException, which is
                                        ' caught at the end.
                                        WX(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        ' Listeners receive the value as the operator typed it
                                        ' (12.5 in the example), not the scaled register value.
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                ' This is the same pattern as U, applied to the S view of the
                                ' word.
                                Case DT_Type.S
                                    ' Signed values pass through the same formula in both
                                    ' directions. With MyDecimalPlaces = 1, a raw -25 appears as
                                    ' -2.5. Confirming -2.5 writes -2.5 * 10 = -25 back into S.
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    ' Passing FindForm() makes the keypad modal to the form that
                                    ' hosts this box. The call blocks until the keypad closes, so
                                    ' the log, the write and the notification below all run
                                    ' afterwards, within the same click.
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        ' The log text is joined in a fixed sequence: LoginName,
                                        ' the action word, LogName, the reason label with
                                        ' CauseString, ShowText, the area and Addr in brackets,
                                        ' the old value, and the new value. ProgramNum goes to
                                        ' AddLog as a separate second argument, not into the text.
                                        ' Every area case below builds the same sequence with its
                                        ' own area label.
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' When MyDecimalPlaces is 0 the factor is 10 ^ 0 = 1, so
                                        ' the entered number is written unscaled. A fractional
                                        ' entry is then affected only by whatever conversion the
                                        ' property's type applies on assignment.
                                        WX(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        ' This call comes after the write, so it is skipped when
                                        ' the assignment throws. Listeners are therefore not told
                                        ' about a value that never reached S.
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                ' This is the same pattern as U, applied to the D view of the
                                ' word.
                                Case DT_Type.D
                                    ' SourceValue is computed before the dialog opens, but the log
                                    ' reads D again after the dialog closes. If D changes while
                                    ' the keypad is open, the keypad starts from the earlier
                                    ' number and the logged "from" value shows the later one.
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' With MyDecimalPlaces = 2, confirming 7.25 writes 7.25 *
                                        ' 100 = 725 into D. The same power of ten that divided the
                                        ' register for display multiplies the entry back here.
                                        WX(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                ' This is the same pattern as U, applied to the L view of the
                                ' word.
                                Case DT_Type.L
                                    ' L uses the U formulas exactly. A raw 100000 with
                                    ' MyDecimalPlaces = 3 is shown as 100 with three decimals, and
                                    ' confirming 100.5 writes 100500.
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' The product stays a Double until the moment of
                                        ' assignment, so the scaling step itself loses no
                                        ' fractional digits. Only the conversion into L can drop
                                        ' them.
                                        WX(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                ' For F the register already holds the real value, so it is
                                ' neither divided nor multiplied. MyDecimalPlaces only sets how
                                ' many decimals are shown.
                                Case DT_Type.F
                                    ' For F, SourceValue skips the division, so the keypad starts
                                    ' from the register's own number. A stored 2.5 starts the
                                    ' keypad at 2.5 whatever MyDecimalPlaces is.
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        ' The old value in this log line is also taken without
                                        ' dividing by 10 ^ DecimalPlaces. For F and DF, the logged
                                        ' "from" and "to" values are therefore in the same unit as
                                        ' the register.
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' This is stored exactly as entered, with no 10 ^
                                        ' MyDecimalPlaces factor.
                                        WX(Addr).F = NumKeyPad.NumOutput
                                        ' Here the number passed to listeners equals the number
                                        ' just stored. In the integer cases the register instead
                                        ' holds that number multiplied by 10 ^ MyDecimalPlaces.
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                ' DF follows the F rules: no scaling, and the decimal places
                                ' affect display only.
                                Case DT_Type.DF
                                    ' DF is read, logged and written only through its DF property.
                                    ' None of the three steps applies a division or a factor,
                                    ' exactly as for F.
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WX(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                ' ULng and Lng go back to the scaled integer rule used for U.
                                Case DT_Type.ULng
                                    ' ULng returns to scaled storage. With MyDecimalPlaces = 2, a
                                    ' raw 500 shows as 5 with two decimals, and confirming 6.75
                                    ' writes 675.
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WX(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(WX(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WX" & Addr & "]由" & Format(WX(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' As in every scaled case, the value handed to
                                        ' OnDataUpdate on the next line is NumOutput, not the
                                        ' scaled number that was just written to Lng.
                                        WX(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' WY repeats the WX block case for case. Only the array and the "WY" label
                        ' in the log differ.
                        Case Data_Type.WY
                            ' WY reuses the WX MyDtType cases and formulas line for line. A change
                            ' to scaling, logging order or notification in the WX block has to be
                            ' repeated here and in each later word-area block, or the areas will
                            ' behave differently for the same MyDtType.
                            Select Case MyDtType
                                Case DT_Type.U
                                    ' In WY with MyDecimalPlaces = 1, a raw 250 in U appears in
                                    ' the keypad as 25 shown with one decimal place.
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        ' The log joins Addr directly, with no padding. Addr 3
                                        ' appears as "[WY3]" here, while the middle-button title
                                        ' for the same register pads it to "[WY0003]".
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' Continuing the example, confirming 25.5 writes 25.5 * 10
                                        ' = 255 into WY(Addr).U.
                                        WY(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.S
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WY(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.D
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WY(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.L
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WY(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.F
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' F in WY stores NumOutput with no factor, so the value in
                                        ' the register and the value passed to OnDataUpdate on the
                                        ' next line are the same number.
                                        WY(Addr).F = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.DF
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WY(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.ULng
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WY(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(WY(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WY" & Addr & "]由" & Format(WY(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WY(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' WR repeats the WX block case for case. Only the array and the "WR" label
                        ' in the log differ.
                        Case Data_Type.WR
                            ' Only the array and the label change from WX. For the same MyDtType
                            ' and MyDecimalPlaces, a WR control shows, scales and logs values in
                            ' the same way as a WX control.
                            Select Case MyDtType
                                Case DT_Type.U
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' With MyDecimalPlaces = 2, confirming 0.05 writes 0.05 *
                                        ' 100 = 5. Confirming 0.004 gives 0.4, which an integer
                                        ' property rounds to 0, so digits finer than the chosen
                                        ' decimal places do not survive the write.
                                        WR(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.S
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' With MyDecimalPlaces = 1, confirming -0.5 gives -5 for
                                        ' S, and the log on the line above shows the old and new
                                        ' values before this write happens.
                                        WR(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.D
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WR(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.L
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WR(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.F
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WR(Addr).F = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.DF
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WR(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.ULng
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WR(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(WR(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WR" & Addr & "]由" & Format(WR(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' The Lng write in WR follows the same scale rule as U.
                                        ' With MyDecimalPlaces = 3, confirming 2.5 stores 2500.
                                        WR(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' WHR repeats the WX block case for case. Only the array and the "WHR"
                        ' label in the log differ.
                        Case Data_Type.WHR
                            ' WHR repeats the eight MyDtType cases unchanged. The area prefix in
                            ' the log is three letters here, so Addr 7 is logged as "[WHR7]".
                            Select Case MyDtType
                                Case DT_Type.U
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' With MyDecimalPlaces = 3, confirming 1.2346 gives about
                                        ' 1234.6, which an integer property stores as 1235. The
                                        ' fourth decimal only influences the rounding and is
                                        ' otherwise lost.
                                        WHR(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.S
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WHR(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.D
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WHR(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.L
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WHR(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.F
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' F in WHR stores the entry unscaled, so MyDecimalPlaces
                                        ' affects only how the starting value was formatted for
                                        ' the keypad.
                                        WHR(Addr).F = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.DF
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WHR(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.ULng
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WHR(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(WHR(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WHR" & Addr & "]由" & Format(WHR(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WHR(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' WS repeats the WX block case for case. Only the array and the "WS" label
                        ' in the log differ.
                        Case Data_Type.WS
                            Select Case MyDtType
                                Case DT_Type.U
                                    ' In WS, MyDecimalPlaces = 0 makes the display a plain copy of
                                    ' the register. A raw 42 in U appears as 42 because 42 / 10 ^
                                    ' 0 = 42 / 1.
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' Continuing that case, confirming 42 writes 42 * 1 = 42.
                                        ' With zero places the round trip returns whole numbers
                                        ' unchanged.
                                        WS(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.S
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        ' For S with both MyDecimalPlaces and DecimalPlaces at 2,
                                        ' an old raw -150 is logged as -1.5, formatted to two
                                        ' decimals.
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WS(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.D
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WS(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.L
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WS(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.F
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WS(Addr).F = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.DF
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WS(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.ULng
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WS(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(WS(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WS" & Addr & "]由" & Format(WS(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' The Lng case ends the WS dispatch. The value written is
                                        ' NumOutput times 10 ^ MyDecimalPlaces, as in the other
                                        ' scaled WS cases.
                                        WS(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' WL repeats the WX block case for case. Only the array and the "WL" label
                        ' in the log differ.
                        Case Data_Type.WL
                            Select Case MyDtType
                                Case DT_Type.U
                                    ' In WL with MyDecimalPlaces = 4, a raw 12345 in U appears in
                                    ' the keypad as 1.2345.
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' Confirming 1.2345 there writes about 12345 back. An
                                        ' integer property receives the rounded product, so small
                                        ' binary errors in the Double do not leave a fractional
                                        ' part behind.
                                        WL(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.S
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WL(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.D
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WL(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.L
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WL(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.F
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' WL's F case, like the other F cases, writes NumOutput
                                        ' directly with no power-of-ten factor.
                                        WL(Addr).F = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.DF
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WL(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.ULng
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WL(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(WL(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[WL" & Addr & "]由" & Format(WL(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        WL(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' DT repeats the WX block case for case. Only the array and the "DT" label
                        ' in the log differ.
                        Case Data_Type.DT
                            Select Case MyDtType
                                Case DT_Type.U
                                    ' DT reads and writes the same DT(Addr) element for display,
                                    ' log and store. The log joins Addr without padding, so Addr 7
                                    ' is logged as "[DT7]".
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' With MyDecimalPlaces = 1, confirming 99.9 writes 99.9 *
                                        ' 10 = 999 into DT(Addr).U.
                                        DT(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.S
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        DT(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.D
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        DT(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.L
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        DT(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.F
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        DT(Addr).F = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.DF
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        DT(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.ULng
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        DT(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(DT(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[DT" & Addr & "]由" & Format(DT(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        DT(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' LW repeats the WX block case for case. Only the array and the "LW" label
                        ' in the log differ.
                        Case Data_Type.LW
                            Select Case MyDtType
                                Case DT_Type.U
                                    ' LW is the last area that dispatches on MyDtType. The timer,
                                    ' counter, Max and Min cases below do not read MyDtType at
                                    ' all.
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).U / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' With MyDecimalPlaces = 2, confirming 3.14 writes 314
                                        ' into LW(Addr).U.
                                        LW(Addr).U = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.S
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).S / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        LW(Addr).S = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.D
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).D / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        LW(Addr).D = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.L
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).L / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        LW(Addr).L = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.F
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).F, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).F, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        LW(Addr).F = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.DF
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).DF, MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).DF, DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        LW(Addr).DF = NumKeyPad.NumOutput
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.ULng
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).ULng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        LW(Addr).ULng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                                Case DT_Type.Lng
                                    NumKeyPad.SourceValue = FormatDbl(LW(Addr).Lng / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                                    If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                        AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[LW" & Addr & "]由" & Format(LW(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                        ' After this inner Select ends, no other MyType case runs.
                                        ' Control leaves through End Try with no further work for
                                        ' this click.
                                        LW(Addr).Lng = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                        OnDataUpdate(NumKeyPad.NumOutput)
                                    End If
                            End Select
                        ' Timer and counter values are handled as whole numbers, and MyDtType is
                        ' not consulted for them.
                        Case Data_Type.T_SV
                            ' This assigns the field itself, not a local. The control stays at 0
                            ' decimal places for every later click, including on any other MyType
                            ' it may be switched to.
                            MyDecimalPlaces = 0
                            ' The keypad was already given the old MyDecimalPlaces earlier in this
                            ' method, so the new 0 has to be sent again before the dialog opens.
                            NumKeyPad.Float_Num = MyDecimalPlaces
                            ' With MyDecimalPlaces now 0, the division is by 10 ^ 0 = 1. A raw
                            ' preset of 150 appears as 150 with no decimals.
                            NumKeyPad.SourceValue = FormatDbl(T(Addr).SV / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                            If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                ' In the log, timers are labelled "Time" followed by Addr, and the
                                ' entry names which timer value changed.
                                AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[Time" & Addr & "]预置时间由" & Format(T(Addr).SV / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                ' Entering 150 writes 150 * 1 = 150 into SV of timer Addr. The T
                                ' array is indexed by the same Addr that follows "Time" in the log
                                ' label.
                                T(Addr).SV = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                OnDataUpdate(NumKeyPad.NumOutput)
                            End If
                        ' This follows the T_SV rules for the SV1 value of the same timer.
                        Case Data_Type.T_SV1
                            ' The same field reset happens here, so a T_SV1 control also keeps 0
                            ' decimal places from this click on.
                            MyDecimalPlaces = 0
                            NumKeyPad.Float_Num = MyDecimalPlaces
                            NumKeyPad.SourceValue = FormatDbl(T(Addr).SV1 / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                            If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                ' The wording in this entry differs from the T_SV case, so log
                                ' entries for SV and SV1 of one timer address can be told apart.
                                AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[Time" & Addr & "]预置时间1由" & Format(T(Addr).SV1 / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                T(Addr).SV1 = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                OnDataUpdate(NumKeyPad.NumOutput)
                            End If
                        ' This follows the T_SV rules for the EV value of the timer. It writes the
                        ' running value, not a preset.
                        Case Data_Type.T_EV
                            ' T_EV forces 0 places just like the presets, so the running value is
                            ' shown and written as a whole number scaled by 1.
                            MyDecimalPlaces = 0
                            NumKeyPad.Float_Num = MyDecimalPlaces
                            NumKeyPad.SourceValue = FormatDbl(T(Addr).EV / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                            If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                ' A distinct wording marks this entry as the running value,
                                ' separating it from the preset entries that carry the same "Time"
                                ' address.
                                AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[Time" & Addr & "]经过时间由" & Format(T(Addr).EV / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                T(Addr).EV = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                OnDataUpdate(NumKeyPad.NumOutput)
                            End If
                        ' Counters use the same whole-number rules as timers and are labelled
                        ' "Count" in the log.
                        Case Data_Type.C_SV
                            ' C_SV forces 0 places in the same way, so a raw counter setting of 30
                            ' appears in the keypad as 30.
                            MyDecimalPlaces = 0
                            NumKeyPad.Float_Num = MyDecimalPlaces
                            NumKeyPad.SourceValue = FormatDbl(C(Addr).SV / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                            If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                ' "Count" and Addr are joined without padding, so the setting of
                                ' counter 4 is logged as "[Count4]".
                                AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[Count" & Addr & "]计数器设定值由" & Format(C(Addr).SV / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                C(Addr).SV = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                OnDataUpdate(NumKeyPad.NumOutput)
                            End If
                        ' This follows the C_SV rules for the EV value of the counter.
                        Case Data_Type.C_EV
                            ' The counter's current value is also shown and written with 0 places,
                            ' using the same re-send of Float_Num before the dialog opens.
                            MyDecimalPlaces = 0
                            NumKeyPad.Float_Num = MyDecimalPlaces
                            NumKeyPad.SourceValue = FormatDbl(C(Addr).EV / (10 ^ MyDecimalPlaces), MyDecimalPlaces)
                            If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[Count" & Addr & "]计数值由" & Format(C(Addr).EV / (10 ^ DecimalPlaces), DecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                ' Confirming 0 writes 0 * 1 = 0 into the counter's current value,
                                ' through the same conversion path as any other entry.
                                C(Addr).EV = NumKeyPad.NumOutput * (10 ^ MyDecimalPlaces)
                                OnDataUpdate(NumKeyPad.NumOutput)
                            End If
                        ' The current maximum is read as a Double from SaveBase. Each slot is 8
                        ' bytes wide and indexed by Addr, so Addr 5 reads at the base offset plus
                        ' 40.
                        Case Data_Type.Max
                            ' The value read here is used both as the keypad's starting value and
                            ' as the "from" value in the log.
                            Dim nn As Double = SaveBase.ReadDouble(ResourceService.SaveBase.Max_No + Addr * 8)
                            ' The stored Double is shown without any division, so Max and Min
                            ' values are kept in the same units the operator types.
                            NumKeyPad.SourceValue = FormatDbl(nn, MyDecimalPlaces)
                            If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                ' The old value here is formatted with MyDecimalPlaces and the new
                                ' one with DecimalPlaces.
                                AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[MA" & Addr & "]最大设定值由" & Format(nn, MyDecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                ' The write uses the same offset formula as the read, so it
                                ' replaces the slot that was shown. Addr 0 writes at Max_No itself
                                ' and Addr 1 at Max_No + 8.
                                SaveBase.Write(ResourceService.SaveBase.Max_No + Addr * 8, NumKeyPad.NumOutput)
                                ' As in the other cases, listeners get the entered value.
                                OnDataUpdate(NumKeyPad.NumOutput)
                            End If
                        ' This mirrors the Max case: same 8-byte slot layout per Addr, but its own
                        ' base offset.
                        Case Data_Type.Min
                            ' For Addr 0 the read starts at Min_No itself, and Addr 2 starts at
                            ' Min_No + 16.
                            Dim nn As Double = SaveBase.ReadDouble(ResourceService.SaveBase.Min_No + Addr * 8)
                            NumKeyPad.SourceValue = FormatDbl(nn, MyDecimalPlaces)
                            If NumKeyPad.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then
                                ' Max and Min entries both use the "MA" label with Addr. The
                                ' wording after the bracket is what tells a maximum change from a
                                ' minimum change in the log.
                                AddLog(LoginName & "修改" & LogName & "。原因：" & NumKeyPad.CauseString & "，" & ShowText & "地址[MA" & Addr & "]最小设定值由" & Format(nn, MyDecimalPlaces) & "变更为" & Format(NumKeyPad.NumOutput, DecimalPlaces), ProgramNum)
                                ' NumOutput is written without any 10 ^ MyDecimalPlaces factor,
                                ' matching the read above, which applied none either.
                                SaveBase.Write(ResourceService.SaveBase.Min_No + Addr * 8, NumKeyPad.NumOutput)
                                OnDataUpdate(NumKeyPad.NumOutput)
                            End If
                    End Select
                ' The middle button edits the descriptive text only. No register value is touched
                ' here.
                Case MouseButtons.Middle
                    ' Users ranked below 调机人员 get no editor at all, and the method returns without
                    ' any message.
                    If User < UserClass.调机人员 Then Exit Sub
                    ' A new editor form is built on every click and disposed after the Select
                    ' below.
                    Dim R As New RemarksEditForm
                    ' Both fields are filled from IO_db before showing, so the operator edits the
                    ' current text rather than starting blank.
                    R.Remarks = IO_db.Remarks(Type, Addr)
                    ' Both lookups use Type and Addr, so the text loaded into the form belongs to
                    ' the same key that picks the title below.
                    R.Explain = IO_db.Explain(Type, Addr)
                    ' This dispatch reads Type, while the left-button path reads MyType. T_SV1,
                    ' Max and Min have no case here, so for them the form is created and disposed
                    ' without ever being shown.
                    Select Case Type
                        ' The title pads Addr with the pattern "0000", so Addr 42 becomes
                        ' "[WX0042]". An Addr with more than four digits keeps all of them,
                        ' because the pattern does not truncate.
                        Case Data_Type.WX
                            R.Text = "[WX" & Format(Addr, "0000") & "]的地址和备注"
                            ' This dialog is shown without an owner argument, unlike the keypad.
                            ' It is still modal, so the lines below wait until it closes.
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' The stored text is updated first, then OnUpdateRemarks reports
                                ' this control. The notification comes only after RemarksUpdate
                                ' has run.
                                RemarksUpdate(R.Remarks, R.Explain)
                                ' OnUpdateRemarks receives the control itself rather than the two
                                ' texts, so a handler learns which box changed and can read
                                ' anything else it needs from it.
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.WY
                            ' For WY, Addr 42 gives the title "[WY0042]"; the save and notify
                            ' steps are the same as for WX.
                            R.Text = "[WY" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.WR
                            ' WR builds its title the same way: Addr 5 gives "[WR0005]".
                            R.Text = "[WR" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.WHR
                            ' The three-letter prefix makes the WHR title one character longer:
                            ' Addr 42 gives "[WHR0042]".
                            R.Text = "[WHR" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.WS
                            ' For WS, Addr 42 gives "[WS0042]", again with four-digit padding.
                            R.Text = "[WS" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.T_SV
                            ' T_SV and T_EV share the same "Time" title because the remarks belong
                            ' to the timer address, not to a particular value.
                            R.Text = "[Time" & Format(Addr, "0000") & "]的地址和备注"
                            ' An OK here updates the remarks for the timer address, whichever
                            ' timer value the control edits on the left button.
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.T_EV
                            R.Text = "[Time" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.C_SV
                            ' C_SV and C_EV share the same "Count" title for the same reason.
                            R.Text = "[Count" & Format(Addr, "0000") & "]的地址和备注"
                            ' As with timers, an OK saves the text against the counter address and
                            ' then raises OnUpdateRemarks for this control.
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.C_EV
                            R.Text = "[Count" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.DT
                            ' DT titles use three digits while the other areas use four. Addr 7
                            ' shows as "[DT007]" here but as "[WX0007]" under WX.
                            R.Text = "[DT" & Format(Addr, "000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.WL
                            ' WL uses the four-digit pattern like the other word areas, so Addr 42
                            ' gives "[WL0042]".
                            R.Text = "[WL" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                OnUpdateRemarks(Me)
                            End If
                        Case Data_Type.LW
                            ' LW is the last case in this Select. Its title follows the four-digit
                            ' pattern, so Addr 42 gives "[LW0042]".
                            R.Text = "[LW" & Format(Addr, "0000") & "]的地址和备注"
                            If R.ShowDialog = Windows.Forms.DialogResult.OK Then
                                RemarksUpdate(R.Remarks, R.Explain)
                                ' Each OK result calls RemarksUpdate and raises the event once. A
                                ' Cancel on the form skips both, for this case as for every other
                                ' case above.
                                OnUpdateRemarks(Me)
                            End If
                    End Select
                    ' This runs for every Type, including those with no case above, so each
                    ' click's form is released. The Dispose call is not reached if an exception is
                    ' thrown before it.
                    R.Dispose()
            End Select
        Catch ex As Exception
            ' Any exception in either path ends up here and is shown as full text in a message
            ' box, for example an Addr outside the range of the register table or an overflow when
            ' converting the scaled value. Nothing is rethrown, so the control stays usable. A
            ' write or log entry made before the exception is not undone.
            MsgBox(ex.ToString)
        End Try
    End Sub


End Class
End Namespace
