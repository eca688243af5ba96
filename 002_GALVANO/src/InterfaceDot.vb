' A user control that edits one dot command and writes every change straight back to it. Init must
' run first. It stores the command and its DisControl, then sizes each numeric field from the
' machine limits in Dis and fills the fields from the command. While the shared Loading flag is
' True, the ValueChanged handlers do nothing. After Init, each edit copies one field into Obj and
' calls DisControl.UpdateCommand(Obj, True). The button reads the current axis position into the
' X, Y and Z fields, and those edits then flow through the same handlers.
Imports Dispensing
Imports StringProtection.StringTable

Namespace GALVANO
Public Class InterfaceDot

    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Loading = True
        ' The control starts hidden and fills its parent container.
        Me.Visible = False
        Me.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub

    ''' <summary>
    ''' The command being edited. Handlers write into this object itself, so edits reach whoever
    ''' else holds the reference.
    ''' </summary>
    Friend Obj As DJ_Dot
    ''' <summary>
    ''' True from construction until the end of Init, so that values assigned while loading are not
    ''' echoed back into Obj.
    ''' </summary>
    Friend Loading As Boolean = True

    Dim DisControl As DisControl

    ''' <summary>
    ''' Call this before the control is shown or edited. The handlers dereference Obj and
    ''' DisControl, which are Nothing until this method sets them.
    ''' </summary>
    Friend Sub Init(Obj As DJ_Dot, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True
        ' The import button is only offered when Dis.ImportEn is True.
        MyButton1.Visible = Me.DisControl.Dis.ImportEn
        Dim Flag As Boolean
        ' XY mode hides the Z field and its labels. XXZ leaves their visibility as it was. Every
        ' other mode shows them.
        Select Case DisControl.Dis.Mode
            Case TableMode.XXZ
            Case TableMode.XY
                Label3.Visible = False
                Label103.Visible = False
                MyNumericUpDown3.Visible = False
            Case Else
                Label3.Visible = True
                Label103.Visible = True
                MyNumericUpDown3.Visible = True
        End Select
        ' Limits are assigned before any Value. NumericUpDown.Value throws when set outside
        ' Minimum..Maximum, so this order matters.
        MyNumericUpDown1.Maximum = DisControl.Dis.X_Max
        MyNumericUpDown1.Minimum = DisControl.Dis.X_Min
        MyNumericUpDown2.Maximum = DisControl.Dis.Y_Max
        MyNumericUpDown2.Minimum = DisControl.Dis.Y_Min
        MyNumericUpDown3.Maximum = DisControl.Dis.Z_Max
        MyNumericUpDown3.Minimum = DisControl.Dis.Z_Min

        ' The WaitPos field shares the Z axis limits.
        MyNumericUpDown7.Maximum = DisControl.Dis.Z_Max
        MyNumericUpDown7.Minimum = DisControl.Dis.Z_Min

        ' Each stored value passes through NumChecked along with its control. The same Flag
        ' variable is passed to all twelve calls.
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.X, Flag)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Me.Obj.Y, Flag)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.Z, Flag)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.Speed, Flag)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.ActuateNum, Flag)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Me.Obj.Value, Flag)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Me.Obj.WaitPos, Flag)
        MyNumericUpDown8.Value = NumChecked(MyNumericUpDown8, Me.Obj.Slow, Flag)
        MyNumericUpDown9.Value = NumChecked(MyNumericUpDown9, Me.Obj.Slow_L, Flag)
        MyNumericUpDown10.Value = NumChecked(MyNumericUpDown10, Me.Obj.ON_Delay, Flag)
        MyNumericUpDown11.Value = NumChecked(MyNumericUpDown11, Me.Obj.Time, Flag)
        MyNumericUpDown12.Value = NumChecked(MyNumericUpDown12, Me.Obj.Up_Delay, Flag)
        ' Flag is False on declaration. If any NumChecked call left it True, the command is pushed
        ' back with False as the second argument, unlike the True used by user edits.
        If Flag Then DisControl.UpdateCommand(Me.Obj, False)
        ' Only from here on do the ValueChanged handlers write to Obj.
        Loading = False
    End Sub

    ''' <summary>
    ''' This and the following eleven handlers share one pattern. Each ignores events raised during
    ''' Init, copies one field into the matching Obj property, and asks DisControl to update the
    ''' command with True.
    ''' </summary>
    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Loading = True Then Return
        Obj.X = MyNumericUpDown1.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Loading = True Then Return
        Obj.Y = MyNumericUpDown2.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Loading = True Then Return
        Obj.Z = MyNumericUpDown3.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Loading = True Then Return
        Obj.Speed = MyNumericUpDown4.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Loading = True Then Return
        Obj.ActuateNum = MyNumericUpDown5.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Loading = True Then Return
        Obj.Value = MyNumericUpDown6.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Loading = True Then Return
        Obj.WaitPos = MyNumericUpDown7.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown8_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown8.ValueChanged
        If Loading = True Then Return
        Obj.Slow = MyNumericUpDown8.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown9_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown9.ValueChanged
        If Loading = True Then Return
        Obj.Slow_L = MyNumericUpDown9.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown10_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown10.ValueChanged
        If Loading = True Then Return
        Obj.ON_Delay = MyNumericUpDown10.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown11.ValueChanged
        If Loading = True Then Return
        Obj.Time = MyNumericUpDown11.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    Private Sub MyNumericUpDown12_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown12.ValueChanged
        If Loading = True Then Return
        Obj.Up_Delay = MyNumericUpDown12.Value
        DisControl.UpdateCommand(Obj, True)
    End Sub

    ''' <summary>
    ''' The same confirmation is shown with an English or non-English message depending on the
    ''' system language. Anything but OK leaves the fields untouched.
    ''' </summary>
    Private Sub MyButton1_Click(sender As Object, e As EventArgs) Handles MyButton1.Click
        If Language.SysLanguage = Language.LanguageEnum.英文 Then
            If MsgBox(DecryptString(67972), MsgBoxStyle.OkCancel, DecryptString(6876)) <> MsgBoxResult.Ok Then Return
        Else
            If MsgBox(DecryptString(68024), MsgBoxStyle.OkCancel, DecryptString(6900)) <> MsgBoxResult.Ok Then Return
        End If

        If IsNothing(DisControl.Dis) Then
            Exit Sub
        End If

        ' XXZ does nothing here. Any mode not listed also falls through with no change and no
        ' message.
        Select Case DisControl.Dis.Mode
            Case dispensing.TableMode.XXZ
            Case dispensing.TableMode.XY
                ' The position is taken relative to the configured origin. For example,
                ' AxisX.Position 125.5 with OriginPos.X 20 gives PosX 105.5.
                Dim PosX As Double = DisControl.Dis.AxisX.Position - DisControl.Dis.OriginPos.X
                Dim PosY As Double = DisControl.Dis.AxisY.Position - DisControl.Dis.OriginPos.Y
                ' The position is accepted only if every coordinate lies within its field's
                ' current limits and the involved axes report Home_OK. Because And evaluates every
                ' operand, all of these properties are read even after one check fails.
                If PosX <= CDbl(MyNumericUpDown1.Maximum) And PosX >= CDbl(MyNumericUpDown1.Minimum) And PosY <= CDbl(MyNumericUpDown2.Maximum) And PosY >= CDbl(MyNumericUpDown2.Minimum) And DisControl.Dis.AxisX.Home_OK And DisControl.Dis.AxisY.Home_OK Then
                    ' Assigning a different Value raises ValueChanged, and Loading is False by
                    ' now. So these lines also update Obj.X and Obj.Y and call UpdateCommand.
                    ' Assigning the same value raises no event.
                    MyNumericUpDown1.Value = CDec(PosX)
                    MyNumericUpDown2.Value = CDec(PosY)
                Else
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            MsgBox(DecryptString(68046), MsgBoxStyle.OkOnly, DecryptString(9598))
                        Case Else
                            MsgBox(DecryptString(68148), MsgBoxStyle.OkOnly, DecryptString(6772))
                    End Select
                End If
            ' The three-axis modes apply the same origin subtraction to Z. Z must also be in
            ' range, and the Z axis must be homed.
            Case dispensing.TableMode.XYZ, dispensing.TableMode.XYZC_Needle, dispensing.TableMode.XYZC_Platform
                Dim PosX As Double = DisControl.Dis.AxisX.Position - DisControl.Dis.OriginPos.X
                Dim PosY As Double = DisControl.Dis.AxisY.Position - DisControl.Dis.OriginPos.Y
                Dim PosZ As Double = DisControl.Dis.AxisZ.Position - DisControl.Dis.OriginPos.Z
                If PosX <= CDbl(MyNumericUpDown1.Maximum) And PosX >= CDbl(MyNumericUpDown1.Minimum) And PosY <= CDbl(MyNumericUpDown2.Maximum) And PosY >= CDbl(MyNumericUpDown2.Minimum) And PosZ <= CDbl(MyNumericUpDown3.Maximum) And PosZ >= CDbl(MyNumericUpDown3.Minimum) And DisControl.Dis.AxisX.Home_OK And DisControl.Dis.AxisY.Home_OK And DisControl.Dis.AxisZ.Home_OK Then
                    MyNumericUpDown1.Value = CDec(PosX)
                    MyNumericUpDown2.Value = CDec(PosY)
                    MyNumericUpDown3.Value = CDec(PosZ)
                Else
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            MsgBox(DecryptString(68046), MsgBoxStyle.OkOnly, DecryptString(9598))
                        Case Else
                            MsgBox(DecryptString(68148), MsgBoxStyle.OkOnly, DecryptString(6772))
                    End Select
                End If
            Case dispensing.TableMode.XYZCA
                ' This mode reads X, Y and Z directly from Axis_to_Coord.Position, with no origin
                ' subtracted.
                Dim PosX As Double = DisControl.Dis.Axis_to_Coord.Position.X
                Dim PosY As Double = DisControl.Dis.Axis_to_Coord.Position.Y
                Dim PosZ As Double = DisControl.Dis.Axis_to_Coord.Position.Z
                ' Here the A and C axes must also report Home_OK before the coordinates are
                ' copied.
                If PosX <= CDbl(MyNumericUpDown1.Maximum) And PosX >= CDbl(MyNumericUpDown1.Minimum) And PosY <= CDbl(MyNumericUpDown2.Maximum) And PosY >= CDbl(MyNumericUpDown2.Minimum) And PosZ <= CDbl(MyNumericUpDown3.Maximum) And PosZ >= CDbl(MyNumericUpDown3.Minimum) And DisControl.Dis.AxisX.Home_OK And DisControl.Dis.AxisY.Home_OK And DisControl.Dis.AxisZ.Home_OK And DisControl.Dis.AxisA.Home_OK And DisControl.Dis.AxisC.Home_OK Then
                    MyNumericUpDown1.Value = CDec(PosX)
                    MyNumericUpDown2.Value = CDec(PosY)
                    MyNumericUpDown3.Value = CDec(PosZ)
                Else
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            MsgBox(DecryptString(68046), MsgBoxStyle.OkOnly, DecryptString(9598))
                        Case Else
                            MsgBox(DecryptString(68148), MsgBoxStyle.OkOnly, DecryptString(6772))
                    End Select
                End If
            Case dispensing.TableMode.XYZCAB
                ' This mode uses the same Axis_to_Coord source as XYZCA and checks homing on X, Y,
                ' Z, A and C.
                Dim PosX As Double = DisControl.Dis.Axis_to_Coord.Position.X
                Dim PosY As Double = DisControl.Dis.Axis_to_Coord.Position.Y
                Dim PosZ As Double = DisControl.Dis.Axis_to_Coord.Position.Z
                If PosX <= CDbl(MyNumericUpDown1.Maximum) And PosX >= CDbl(MyNumericUpDown1.Minimum) And PosY <= CDbl(MyNumericUpDown2.Maximum) And PosY >= CDbl(MyNumericUpDown2.Minimum) And PosZ <= CDbl(MyNumericUpDown3.Maximum) And PosZ >= CDbl(MyNumericUpDown3.Minimum) And DisControl.Dis.AxisX.Home_OK And DisControl.Dis.AxisY.Home_OK And DisControl.Dis.AxisZ.Home_OK And DisControl.Dis.AxisA.Home_OK And DisControl.Dis.AxisC.Home_OK Then
                    ' As in the other modes, these assignments trigger the handlers, which write
                    ' Obj.X, Obj.Y and Obj.Z and push the command.
                    MyNumericUpDown1.Value = CDec(PosX)
                    MyNumericUpDown2.Value = CDec(PosY)
                    MyNumericUpDown3.Value = CDec(PosZ)
                Else
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            MsgBox(DecryptString(68046), MsgBoxStyle.OkOnly, DecryptString(9598))
                        Case Else
                            MsgBox(DecryptString(68148), MsgBoxStyle.OkOnly, DecryptString(6772))
                    End Select
                End If
        End Select
    End Sub
End Class
End Namespace
