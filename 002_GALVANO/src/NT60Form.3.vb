' Binds this settings form to the per-axis parameters held in Me.NT60. Choosing an axis in
' ComboBox1 copies that axis's values into the controls, and each later edit writes back to the
' same axis through its change handler. The MyLoad flag sets the order of events: it is cleared
' while the fields are filled, so the TextChanged events this causes do not echo values back, and
' it is set again once loading ends. Z is the shared axis index every handler uses, and
' Unit_Selected relabels the unit captions for that axis.
Namespace GALVANO
Partial Public Class NT60Form
    Inherits PLCForm
    ''' <summary>
    ''' Clearing MyLoad on close stops any later control event from writing into the axis data.
    ''' </summary>
    Private Sub WmxDMCForm_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.MyLoad = False
    End Sub

    Private Sub WmxDMCForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' MyLoad stays False until ComboBox1_SelectedIndexChanged has finished filling the fields.
        Me.MyLoad = False
        ' Registers Home_Mode
        Home_Mode.Items.Clear()
        Home_Mode.Items.Add(NT60_Modbus.Home_Mode.Home_F.ToString)
        Home_Mode.Items.Add(NT60_Modbus.Home_Mode.Home_R.ToString)
        Home_Mode.Items.Add(NT60_Modbus.Home_Mode.Fwd_LS.ToString)
        Home_Mode.Items.Add(NT60_Modbus.Home_Mode.Rev_LS.ToString)
        Home_Mode.Items.Add(NT60_Modbus.Home_Mode.Machine_F.ToString)
        Home_Mode.Items.Add(NT60_Modbus.Home_Mode.Machine_R.ToString)
        ComboBox1.Items.Clear()
        ' One entry per axis, so an entry's index is the axis index later used as Z.
        For i As Integer = 0 To Me.NT60.Axis.Count - 1
            ComboBox1.Items.Add(i)
        Next
        ' Setting index 0 raises SelectedIndexChanged, which loads axis 0; at least one axis is
        ' needed, because selecting index 0 in an empty list throws.
        ComboBox1.SelectedIndex = 0
        Timer1.Start()

    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Writes are blocked first because each Text assignment below fires its handler. Otherwise
        ' every shown value would be written back in its formatted form, so a MaxVel of 1.23456
        ' shown as "1.235" would be stored as 1.235.
        Me.MyLoad = False
        Z = ComboBox1.SelectedIndex
        Unit_Selected()

        Remarks.Text = Me.NT60.Axis(Z).Remarks
        MotorDir.Text = Me.NT60.Axis(Z).MotorDir
        Me.Subdivide.Text = Me.NT60.Axis(Z).MotorSubdivide.ToString
        ' Three decimals here match the rounding the edit handlers apply when storing.
        Me.TurnDistance.Text = Me.NT60.Axis(Z).TurnDistance.ToString("0.000")
        Me.MaxVel.Text = Me.NT60.Axis(Z).MaxVel.ToString("0.000")
        Me.Acc.Text = Me.NT60.Axis(Z).Acc.ToString("0.000")
        Me.Dec.Text = Me.NT60.Axis(Z).Dec.ToString("0.000")
        Me.JOG_Fast.Text = Me.NT60.Axis(Z).JogFast.ToString("0.000")
        Me.JOG_Slow.Text = Me.NT60.Axis(Z).JogSlow.ToString("0.000")
        Me.JOG_Acc.Text = Me.NT60.Axis(Z).JOGAcc.ToString("0.000")
        Me.JOG_Dec.Text = Me.NT60.Axis(Z).JOGDec.ToString("0.000")

        ' The stored integer is used directly as the list position, so it must lie within 0 to 5
        ' for the six entries added at load.
        Me.Home_Mode.SelectedIndex = Me.NT60.Axis(Z).Home_Mode
        Me.Home_HighVel.Text = Me.NT60.Axis(Z).Home_HighVel.ToString("0.000")
        Me.Home_SolwVel.Text = Me.NT60.Axis(Z).Home_SolwVel.ToString("0.000")
        Me.Home_Acc.Text = Me.NT60.Axis(Z).Home_AccDec.ToString("0.000")
        Me.HomeOffset.Text = Me.NT60.Axis(Z).HomeOffset.ToString("0.000")

        ' From here on, every edit goes straight into Axis(Z).
        Me.MyLoad = True
    End Sub
    Private Sub Remarks_TextChanged(sender As System.Object, e As System.EventArgs) Handles Remarks.TextChanged
        If Me.MyLoad Then
            Me.NT60.Axis(Z).Remarks = Remarks.Text
        End If
    End Sub
    Private Sub MotorDir_TextChanged(sender As System.Object, e As System.EventArgs) Handles MotorDir.TextChanged
        ' Only numeric text is taken; CInt rounds to the nearest whole number with halves going to
        ' the even one, so "2.5" stores 2 and "3.5" stores 4.
        If Me.MyLoad AndAlso IsNumeric(MotorDir.Text) Then
            Me.NT60.Axis(Z).MotorDir = CInt(MotorDir.Text)
        End If
    End Sub
    Private Sub Subdivide_TextChanged(sender As System.Object, e As System.EventArgs) Handles Subdivide.TextChanged
        If Me.MyLoad AndAlso IsNumeric(Subdivide.Text) Then
            ' Same whole-number conversion as MotorDir, so a typed fraction is rounded rather than
            ' rejected.
            Me.NT60.Axis(Z).MotorSubdivide = CInt(Subdivide.Text)
        End If
    End Sub
    Private Sub TurnDistance_TextChanged(sender As System.Object, e As System.EventArgs) Handles TurnDistance.TextChanged
        If Me.MyLoad AndAlso IsNumeric(TurnDistance.Text) Then
            ' Stored rounded to three decimals, so typing 12.34567 stores 12.346; text that is not
            ' numeric, such as an empty box, is ignored and the previous value stays.
            Me.NT60.Axis(Z).TurnDistance = Math.Round(CDbl(TurnDistance.Text), 3)
        End If
    End Sub
    Private Sub MaxVel_TextChanged(sender As System.Object, e As System.EventArgs) Handles MaxVel.TextChanged
        If Me.MyLoad AndAlso IsNumeric(MaxVel.Text) Then
            ' MaxVel is stored exactly as typed, with no rounding, unlike the fields around it.
            Me.NT60.Axis(Z).MaxVel = CDbl(MaxVel.Text)
        End If
    End Sub
    Private Sub Acc_TextChanged(sender As System.Object, e As System.EventArgs) Handles Acc.TextChanged
        If Me.MyLoad AndAlso IsNumeric(Acc.Text) Then
            Me.NT60.Axis(Z).Acc = Math.Round(CDbl(Acc.Text), 3)
        End If
    End Sub
    Private Sub Dec_TextChanged(sender As System.Object, e As System.EventArgs) Handles Dec.TextChanged
        If Me.MyLoad AndAlso IsNumeric(Dec.Text) Then
            Me.NT60.Axis(Z).Dec = Math.Round(CDbl(Dec.Text), 3)
        End If
    End Sub
    Private Sub JOG_Fast_TextChanged(sender As System.Object, e As System.EventArgs) Handles JOG_Fast.TextChanged
        If Me.MyLoad AndAlso IsNumeric(JOG_Fast.Text) Then
            Me.NT60.Axis(Z).JogFast = Math.Round(CDbl(JOG_Fast.Text), 3)
        End If
    End Sub
    Private Sub JOG_Slow_TextChanged(sender As System.Object, e As System.EventArgs) Handles JOG_Slow.TextChanged
        If Me.MyLoad AndAlso IsNumeric(JOG_Slow.Text) Then
            Me.NT60.Axis(Z).JogSlow = Math.Round(CDbl(JOG_Slow.Text), 3)
        End If
    End Sub
    Private Sub JOG_Acc_TextChanged(sender As System.Object, e As System.EventArgs) Handles JOG_Acc.TextChanged
        If Me.MyLoad AndAlso IsNumeric(JOG_Acc.Text) Then
            Me.NT60.Axis(Z).JOGAcc = Math.Round(CDbl(JOG_Acc.Text), 3)
        End If
    End Sub
    Private Sub JOG_Dec_TextChanged(sender As System.Object, e As System.EventArgs) Handles JOG_Dec.TextChanged
        If Me.MyLoad AndAlso IsNumeric(JOG_Dec.Text) Then
            Me.NT60.Axis(Z).JOGDec = Math.Round(CDbl(JOG_Dec.Text), 3)
        End If
    End Sub
    Private Sub Home_HighVel_TextChanged(sender As System.Object, e As System.EventArgs) Handles Home_HighVel.TextChanged
        If Me.MyLoad AndAlso IsNumeric(Home_HighVel.Text) Then
            ' Homing speeds and offset follow the same rule: numeric text only, rounded to three
            ' decimals.
            Me.NT60.Axis(Z).Home_HighVel = Math.Round(CDbl(Home_HighVel.Text), 3)
        End If
    End Sub
    Private Sub Home_SolwVel_TextChanged(sender As System.Object, e As System.EventArgs) Handles Home_SolwVel.TextChanged
        If Me.MyLoad AndAlso IsNumeric(Home_SolwVel.Text) Then
            Me.NT60.Axis(Z).Home_SolwVel = Math.Round(CDbl(Home_SolwVel.Text), 3)
        End If
    End Sub
    Private Sub Home_Acc_TextChanged(sender As System.Object, e As System.EventArgs) Handles Home_Acc.TextChanged
        If Me.MyLoad AndAlso IsNumeric(Home_Acc.Text) Then
            Me.NT60.Axis(Z).Home_AccDec = Math.Round(CDbl(Home_Acc.Text), 3)
        End If
    End Sub
    Private Sub HomeOffset_TextChanged(sender As System.Object, e As System.EventArgs) Handles HomeOffset.TextChanged
        If Me.MyLoad AndAlso IsNumeric(HomeOffset.Text) Then
            Me.NT60.Axis(Z).HomeOffset = Math.Round(CDbl(HomeOffset.Text), 3)
        End If
    End Sub
    Private Sub Home_Mode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Home_Mode.SelectedIndexChanged
        If Me.MyLoad Then
            ' The selected position becomes the axis Home_Mode value, using the order fixed at
            ' load.
            Me.NT60.Axis(Z).Home_Mode = Home_Mode.SelectedIndex
        End If
    End Sub
    Private Sub Unit_Selected()
        ' The axis Unit picks the caption set: 0 for pulses, 1 for millimetres, 2 for degrees. Any
        ' other value leaves the labels as they were.
        Select Case Me.NT60.Axis(Z).Unit
            Case 0 '脉冲
                Label4.Text = "pulse/s"
                Label5.Text = "pulse"
                Label17.Text = "pulse/s"
                Label123.Text = "pulse/s"
                Label24.Text = "pulse/s"
                Label12.Text = "pulse/s"
                Label31.Text = "pulse"
                ' Label8, Label107, Label14, Label22 and Label23 take the acceleration unit;
                ' Label5 and Label31 take the plain distance unit, and the rest take the velocity
                ' unit.
                Label8.Text = "pulse/s²"
                Label107.Text = "pulse/s²"
                Label14.Text = "pulse/s²"
                Label22.Text = "pulse/s²"
                Label23.Text = "pulse/s²"
            Case 1
                Label4.Text = "mm/s"
                Label5.Text = "mm"
                Label17.Text = "mm/s"
                Label123.Text = "mm/s"
                Label24.Text = "mm/s"
                Label12.Text = "mm/s"
                Label31.Text = "mm"
                Label8.Text = "mm/s²"
                Label107.Text = "mm/s²"
                Label14.Text = "mm/s²"
                Label22.Text = "mm/s²"
                Label23.Text = "mm/s²"
            Case 2
                ' Degree captions mirror the other two cases label for label, so a new label has
                ' to be added to all three branches.
                Label4.Text = "°/s"
                Label5.Text = "°"
                Label17.Text = "°/s"
                Label123.Text = "°/s"
                Label24.Text = "°/s"
                Label12.Text = "°/s"
                Label31.Text = "°"
                Label8.Text = "°/s²"
                Label107.Text = "°/s²"
                Label14.Text = "°/s²"
                Label22.Text = "°/s²"
                Label23.Text = "°/s²"
        End Select
    End Sub
End Class
End Namespace
