Imports System.Reflection
Imports System.Windows.Forms
Imports GALVANO
Imports WMX3ApiCLR.Simulation
Imports Xunit

<Collection("Motion")>
Public Class MotionFormTests
    ''' <summary>
    ''' Runs before every test of the class, so the user level and manual mode are set afresh for
    ''' each test.
    ''' </summary>
    Sub New()
        MotionRig.Start()
        ' The axis screen's controls are for the 景泰 user level, in manual mode.
        PLC.User = _User.景泰
        PLC.Manual(0) = True
    End Sub

    ''' <summary>
    ''' Calls the form's private Timer1_Tick by reflection, so a refresh happens at once instead of
    ''' waiting for the timer; callers run it on the UI thread through OnUi.
    ''' </summary>
    Private Shared Sub Tick(F As Form)
        F.GetType().GetMethod("Timer1_Tick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(F, {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub WmxDMCForm_DrivesTheSelectedAxis_AndShowsItsPosition()
        ' The servo is turned off so that the form's Servo_On button has something to switch on.
        Dim A = MotionRig.Ready(6, 0)
        A.Servo_On = False
        A.JogSlow = 20 : A.Acc = 100000
        Dim F As WmxDMCForm = Nothing
        ' The form is built and shown on the UI thread; DoEvents lets the handlers queued by Show
        ' run before the axis is chosen.
        ControlsRig.OnUi(Sub()
                             F = New WmxDMCForm
                             F.Show()
                             Application.DoEvents()
                             ' Index 6 is axis 6, the axis readied above, and the type label
                             ' confirms it is a servo axis.
                             F.ComboBox1.SelectedIndex = 6
                             Assert.Equal("ServoAxis", F.TypeLabel.Text)
                             F.Servo_On.PerformClick()
                         End Sub)
        Try
            Assert.True(A.Servo_On)
            ' The jog buttons act on the selected axis (PLCButton -> PLC.PLCButtonJog_P/_Stop).
            PLC.PLCButtonJog_P("PlcButton2", CInt(F.PlcButton2.WAddr))
            ' The jog started by the button keeps running until its stop call.
            Assert.True(MotionRig.ScanUntil(Function() A.Position > 1))
            PLC.PLCButtonJog_P_Stop("PlcButton2", CInt(F.PlcButton2.WAddr))
            Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
            Dim P = A.Position
            ControlsRig.OnUi(Sub()
                                 ' The refresh writes the position with three decimals, the same
                                 ' format as Module1.Format(P, 3).
                                 Tick(F)
                                 Assert.Contains(Module1.Format(P, 3), F.Position.Text)
                             End Sub)
            ' Homing from the form, in the current-position mode, to the home position typed on it.
            ControlsRig.OnUi(Sub()
                                 ' The index is set from the enum value CurPos, so the list order
                                 ' must follow the enum.
                                 F.Home_Mode.SelectedIndex = Wmx_Axis.Home_Mode.CurPos
                                 F.Home_Pos.Value = 1.5D
                                 ' The click only requests homing; the homing itself runs in
                                 ' MotionRig.Scan below.
                                 F.回零.PerformClick()
                             End Sub)
            Assert.True(MotionRig.ScanUntil(Function() Not A.Homeing))
            Assert.True(A.Home_OK)
            Assert.Equal(1.5, A.Position, 6)
            ' Stop ends a move before its target.
            Assert.True(Wmx_Controler.PMove(A, 20, 100, 100000))
            MotionRig.ScanUntil(Function() A.Position > 2)
            ControlsRig.OnUi(Sub()
                                 Tick(F)
                                 ' The tick runs first so that Stop_ is enabled from the axis
                                 ' being busy.
                                 Assert.True(F.Stop_.Enabled)
                                 F.Stop_.PerformClick()
                             End Sub)
            Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
            ' The axis stopped past 2 and short of 50, far from the target 100.
            Assert.InRange(A.Position, 2, 50)
            ControlsRig.OnUi(Sub()
                                 Tick(F)
                                 Assert.Contains(Module1.Format(A.Position, 3), F.Position.Text)
                                 Assert.False(F.Busy.Checked)
                             End Sub)
        Finally
            ' The form was created on the UI thread, so it is closed there too.
            ControlsRig.OnUi(Sub() F.Close())
        End Try
    End Sub

    <Fact>
    Public Sub WmxDMCForm_Edits_ReachTheAxis_AndAreThereAgain_WhenReopened()
        Dim A = MotionRig.Ready(7)
        ControlsRig.OnUi(Sub()
                             Using F As New WmxDMCForm
                                 F.Show()
                                 Application.DoEvents()
                                 F.ComboBox1.SelectedIndex = 7
                                 ' These four edits are checked on the axis after the form is
                                 ' gone.
                                 F.JOG_Slow.Value = 7D
                                 F.Home_Vel.Value = 42D
                                 F.Unit.SelectedIndex = 0
                                 F.Remarks.Text = "Z lift"
                                 F.Close()
                             End Using
                         End Sub)
        Assert.Equal(7, A.JogSlow) : Assert.Equal(42, A.Home_Vel) : Assert.Equal(0, A.Unit) : Assert.Equal("Z lift", A.Remarks)
        ControlsRig.OnUi(Sub()
                             Using F As New WmxDMCForm
                                 F.Show()
                                 Application.DoEvents()
                                 F.ComboBox1.SelectedIndex = 7
                                 ' A new form on the same axis shows the values stored above.
                                 Assert.Equal(7D, F.JOG_Slow.Value)
                                 Assert.Equal(42D, F.Home_Vel.Value)
                                 Assert.Equal(0, F.Unit.SelectedIndex)
                                 F.Close()
                             End Using
                         End Sub)
        ' Saved with the axis: an axis built anew for the same slave reads them back.
        Dim Again As New Wmx_Axis(A.NodeInfo, 0, Wmx_Axis.ModeType.ServoAxis)
        Assert.Equal(7, Again.JogSlow) : Assert.Equal("Z lift", Again.Remarks)
        ' Unit is set back to 1 and saved, replacing the 0 this test stored, because an axis built
        ' anew reads back what was saved.
        A.Unit = 1
        A.SaveParameter()
    End Sub

    <Fact>
    Public Sub IOForm_AxisPage_FollowsTheSelectedAxis()
        ' Axis 5 stands at 3.25, so its page must show 3.250.
        Dim A = MotionRig.Ready(5, 3.25)
        ControlsRig.OnUi(Sub()
                             Using F As New IOForm
                                 F.Show()
                                 Application.DoEvents()
                                 ' Tab 3 is the axis page; index 5 in its combo box chooses axis
                                 ' 5.
                                 F.TabControl1.SelectedIndex = 3
                                 F.MyComboBox2.SelectedIndex = 5
                                 ' The next refresh (the scan-driven tick) shows the newly chosen axis.
                                 PLC.IOFormCheck0(F)
                                 ' The servo box is checked because Ready turned the servo on.
                                 Assert.True(F.Servo_On.Checked)
                                 Assert.Contains("3.250", F.Position.Text)
                                 F.Close()
                             End Using
                         End Sub)
    End Sub
End Class
