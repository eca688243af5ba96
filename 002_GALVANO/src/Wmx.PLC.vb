' A Windows Forms panel for one servo axis driven through an NT60_Modbus object, plus a small
' indexer class for PLC bits. A timer repeatedly copies the state of axis Z into check boxes,
' button colours and labels. The mouse handlers write back into the same axis object: servo
' enable, homing, stop, jog and parameter save. The panel only sets flags and calls methods on the
' axis; it does not itself poll the device. BitClass maps an address and a fixed bit type onto
' PLC.GetBit and PLC.SetBit.
Namespace GALVANO
Partial Public Class NT60Form
    Inherits PLCForm
    ''' <summary>
    ''' Every handler dereferences this field, so it must be assigned before the timer runs or any
    ''' button is clicked.
    ''' </summary>
    Public NT60 As NT60_Modbus
    ''' <summary>
    ''' Index into NT60.Axis used by every handler. It is not assigned in this file.
    ''' </summary>
    Dim Z As Integer

    Friend WithEvents Save As MyButton

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer stays stopped while this refresh runs and is restarted on both exits. A slow
        ' refresh or the open error message box therefore cannot start another tick.
        Timer1.Stop()
        Try
            Stop_.EEnabled = NT60.Axis(Z).BUSY
            回零.EEnabled = Not NT60.Axis(Z).BUSY
            Save.EEnabled = Not NT60.Axis(Z).BUSY
            Servo_On.Checked = NT60.Axis(Z).Servo_On
            INP.Checked = NT60.Axis(Z).INP
            ALM.Checked = NT60.Axis(Z).ALM
            EL_P.Checked = NT60.Axis(Z).EL_P
            EL_N.Checked = NT60.Axis(Z).EL_N
            Home_OK.Checked = NT60.Axis(Z).Home_OK

            Busy.Checked = NT60.Axis(Z).BUSY
            Homeing.Checked = NT60.Axis(Z).Homeing

            JOG_P.Checked = NT60.Axis(Z).JOG_P
            JOG_N.Checked = NT60.Axis(Z).JOG_N

            ' The fast-jog flag is read through NtAxis rather than through the selected axis
            ' instance.
            JOG_Fast_0.Checked = NtAxis.JOG_Fast_Flag
            If NT60.Axis(Z).JOG_N Then
                ' The colour and text are compared before they are assigned, so a control is
                ' written only when its value actually changes.
                If PlcButton1.BackColor <> Color.Peru Then PlcButton1.BackColor = Color.Peru
            Else
                If PlcButton1.BackColor <> SystemColors.Control Then PlcButton1.BackColor = SystemColors.Control
            End If
            If NT60.Axis(Z).JOG_P Then
                If PlcButton2.BackColor <> Color.Peru Then PlcButton2.BackColor = Color.Peru
            Else
                If PlcButton2.BackColor <> SystemColors.Control Then PlcButton2.BackColor = SystemColors.Control
            End If
            If NtAxis.JOG_Fast_Flag Then
                If PlcButton3.BackColor <> Color.Peru Then PlcButton3.BackColor = Color.Peru
                Select Case CurrentLanguage
                    Case LanguageEnum.英文
                        If PlcButton3.Text <> ChrW(&H5FEB) & ChrW(&H901F) Then PlcButton3.Text = ChrW(&H5FEB) & ChrW(&H901F)
                    Case Else
                        If PlcButton3.Text <> ChrW(&H9AD8) & ChrW(&H901F) Then PlcButton3.Text = ChrW(&H9AD8) & ChrW(&H901F)
                End Select
            Else
                If PlcButton3.BackColor <> SystemColors.Control Then PlcButton3.BackColor = SystemColors.Control
                Select Case CurrentLanguage
                    Case LanguageEnum.英文
                        If PlcButton3.Text <> ChrW(&H4E2D) & ChrW(&H901F) Then PlcButton3.Text = ChrW(&H4E2D) & ChrW(&H901F)
                    Case Else
                        If PlcButton3.Text <> ChrW(&H4F4E) & ChrW(&H901F) Then PlcButton3.Text = ChrW(&H4F4E) & ChrW(&H901F)
                End Select
            End If
            BusVoltage.Text = BusVoltage.Headlinet & NT60.Axis(Z).BusVoltage.ToString("0.00") & ChrW(86)
            ' Any non-zero raw alarm value turns the label red; zero turns it green.
            If NT60.Axis(Z).ALM_Code.Code.U > 0 Then
                If AlmCode.ForeColor <> Color.Red Then AlmCode.ForeColor = Color.Red
            Else
                If AlmCode.ForeColor <> Color.Green Then AlmCode.ForeColor = Color.Green
            End If


            Dim Err As String = ""
            ' Checks alarm bits 0 through 8. Each set bit appends that bit's AlarmCodeBit name
            ' with no separator. For example, with bits 1 and 3 set, the label gets the headline
            ' text, then the name of member 1, then the name of member 3.
            For N As Integer = 0 To 8
                If NT60.Axis(Z).ALM_Code.GetBit(N) Then Err += "" & CType(N, NT60_Modbus.AlarmCodeBit).ToString
            Next
            If AlmCode.Text <> AlmCode.Headlinet & Err Then AlmCode.Text = AlmCode.Headlinet & Err
            Select Case NT60.Axis(Z).Unit
                Case 0
                    Speed.Text = Speed.Headlinet & Format(NT60.Axis(Z).Current_Speed, 2) & ""
                    Position.Text = Position.Headlinet & Format(NT60.Axis(Z).Position, 3) & ""
                    ActualPos.Text = ActualPos.Headlinet & Format(NT60.Axis(Z).ActualPos, 3) & ""
                    TrackingErr.Text = TrackingErr.Headlinet & Format(NT60.Axis(Z).TrackingErr, 3) & ""
                Case 1
                    Speed.Text = Speed.Headlinet & Format(NT60.Axis(Z).Current_Speed, 2) & ""
                    Position.Text = Position.Headlinet & Format(NT60.Axis(Z).Position, 3) & ""
                    ActualPos.Text = ActualPos.Headlinet & Format(NT60.Axis(Z).ActualPos, 3) & ""
                    TrackingErr.Text = TrackingErr.Headlinet & Format(NT60.Axis(Z).TrackingErr, 3) & ""
                Case 2
                    Speed.Text = Speed.Headlinet & Format(NT60.Axis(Z).Current_Speed, 2) & ""
                    Position.Text = Position.Headlinet & Format(NT60.Axis(Z).Position, 3) & ""
                    ActualPos.Text = ActualPos.Headlinet & Format(NT60.Axis(Z).ActualPos, 3) & ""
                    TrackingErr.Text = TrackingErr.Headlinet & Format(NT60.Axis(Z).TrackingErr, 3) & ""
            End Select
            EncoderPos.Text = EncoderPos.Headlinet & Format(NT60.Axis(Z).EncoderPos, 0)
            Timer1.Start()
        Catch ex As Exception
            ' The exception is shown, and the timer is still restarted, so polling continues after
            ' an error.
            MsgBox(ex.ToString, , "")
            Timer1.Start()
        End Try
    End Sub
    ''' <summary>
    ''' Clicking the Busy check box also runs this stop. Homing is cleared first, then the motion is
    ''' reset, and only then is BUSY released.
    ''' </summary>
    Private Sub Stop__Click(sender As Object, e As EventArgs) Handles Busy.MouseClick, Stop_.MouseClick, Stop_.Click
        NT60.Axis(Z).Homeing = False
        NT60.Axis(Z).DotRunReset()
        NT60.Axis(Z).BUSY = False
    End Sub


    Private Sub Enable_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Servo_On.MouseClick
        NT60.Axis(Z).Servo_On = Not NT60.Axis(Z).Servo_On
    End Sub

    Private Sub 回零_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles 回零.MouseClick
        NT60.Axis(Z).Homeing = True

    End Sub

    ''' <summary>
    ''' Jogging continues only while the button is held: MouseDown sets the direction flag and
    ''' MouseUp clears it.
    ''' </summary>
    Private Sub PlcButton1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PlcButton1.MouseDown
        NT60.Axis(Z).JOG_N = True
    End Sub

    Private Sub PlcButton2_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PlcButton2.MouseDown
        NT60.Axis(Z).JOG_P = True
    End Sub

    Private Sub PlcButton1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PlcButton1.MouseUp
        NT60.Axis(Z).JOG_N = False
    End Sub

    Private Sub PlcButton2_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PlcButton2.MouseUp
        NT60.Axis(Z).JOG_P = False
    End Sub

    ''' <summary>
    ''' If either jog button loses focus, both directions are cleared. This ends a jog even when no
    ''' MouseUp arrives.
    ''' </summary>
    Private Sub PlcButton1_LostFocus(sender As Object, e As EventArgs) Handles PlcButton1.LostFocus, PlcButton2.LostFocus
        NT60.Axis(Z).JOG_N = False
        NT60.Axis(Z).JOG_P = False
    End Sub
    Private Sub PlcButton3_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PlcButton3.MouseClick
        ' Toggles the shared fast/slow jog setting. The next timer tick shows the change on
        ' PlcButton3.
        NtAxis.JOG_Fast_Flag = Not NtAxis.JOG_Fast_Flag
    End Sub
    Private Sub Save_Click(sender As Object, e As EventArgs) Handles Save.MouseClick
        ' Parameters are saved only when the axis is not BUSY. Otherwise a message is shown and
        ' nothing is written.
        If NT60.Axis(Z).BUSY Then
            MsgBox(ChrW(23454) & ChrW(29616) & ChrW(20445) & ChrW(23384) & ChrW(21442) & ChrW(25968) & ChrW(21608) & ChrW(26399) & ChrW(24517) & ChrW(39035) & ChrW(20572) & ChrW(27490) & ChrW(36816) & ChrW(34892))
        Else
            NT60.Axis(Z).SaveParameter()
            MsgBox(ChrW(20445) & ChrW(23384) & ChrW(21442) & ChrW(25968) & ChrW(21608) & ChrW(26399) & ChrW(65292) & ChrW(36864) & ChrW(20986) & ChrW(25511) & ChrW(20214) & ChrW(31243) & ChrW(24207) & ChrW(20877) & ChrW(35835) & ChrW(20837) & ChrW(25165) & ChrW(29983) & ChrW(25928), , "")
        End If
    End Sub


End Class
''' <summary>
''' Indexer over PLC bits of one Bit_Type. It lets code read or write `bits(addr)` without passing
''' the type on every call.
''' </summary>
Public Class BitClass
    ''' <summary>
    ''' The type is fixed at construction, so every access through this instance uses the same bit
    ''' type.
    ''' </summary>
    Public ReadOnly Type As Bit_Type
    Default Public Property Item(addr As Double) As Boolean
        Get
            ' Reads and writes go straight through to PLC; the class keeps no cached values.
            Return PLC.GetBit(addr, Type)
        End Get
        Set(value As Boolean)
            PLC.SetBit(addr, Type, value)
        End Set
    End Property
    Sub New(Type As Bit_Type)
        Me.Type = Type
    End Sub
End Class
End Namespace
