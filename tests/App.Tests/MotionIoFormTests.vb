Imports System.Reflection
Imports System.Windows.Forms
Imports GALVANO
Imports WMX3ApiCLR.Simulation
Imports Xunit

''' <summary>IOForm's bit and register pages.</summary>
<Collection("Motion")>
Public Class MotionIoFormTests
    Sub New()
        MotionRig.Start()
        ' The administrator level is set before every test of the class.
        PLC.User = _User.管理员
    End Sub

    <Fact>
    Public Sub IOForm_ShowsAnInput_AndSetsAnOutput()
        ' F is declared outside the UI call so that the Finally can close it.
        Dim F As IOForm = Nothing
        ControlsRig.OnUi(Sub()
                             F = New IOForm
                             F.Show()
                             Application.DoEvents()
                         End Sub)
        Try
            ' Input byte 4 is the first byte of the second module, so its bit 3 is X2.03.
            Simulator.SetInput(4, 3, True)
            MotionRig.Scan()
            ControlsRig.OnUi(Sub()
                                 ' Word 2 is chosen, and the refresh fills the page's lamps from
                                 ' it.
                                 F.NumericUpDown1.Value = 2
                                 Dim Page As Control = F.TabPage1
                                 PLC.IterateThroughControls(Page)
                                 ' BitLamp is private, so it is read by reflection.
                                 Dim Lamps = CType(GetType(IOForm).GetField("BitLamp", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F), PLCLamp1())
                                 Assert.Equal("X002.03", Lamps(3).Text)
                                 Assert.Equal(Lamps(3).OnColor, Lamps(3).BackColor)
                                 Assert.Equal(Lamps(4).OffColor, Lamps(4).BackColor)
                                 ' The register page on WY2 (the second IO module): typing 4 there sets Y2.02.
                                 F.TabControl1.SelectedIndex = 1
                                 F.ComboBox2.SelectedIndex = 1
                                 F.NumericUpDown2.Value = 2
                                 Dim Inputs = CType(GetType(IOForm).GetField("DT_Lamp", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F), PLCNumInput())
                                 ' Pressing the first register input opens a NumKeyPad, and
                                 ' WithDialog types 4 into it.
                                 Dim Press = Sub() GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Inputs(0), {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                                 ControlsRig.WithDialog(Of NumKeyPad)(Sub(P) ControlsRig.Enter(P, "4"), Press)
                             End Sub)
            ' 4 is binary 100, so only bit 2 of WY2 is set, which is Y2.02.
            Assert.Equal(4US, PLC.WY(2).U)
            ' The default scan writes the second module's outputs, where Y2.02 is output byte 4,
            ' bit 2.
            MotionRig.Scan()
            Assert.True(Simulator.GetOutput(4, 2))
        Finally
            Simulator.SetInput(4, 3, False)
            ' The input, the register and the output written from it are all reset before the form
            ' closes.
            PLC.WY(2).U = 0
            MotionRig.Scan()
            ControlsRig.OnUi(Sub() F.Close())
        End Try
    End Sub

End Class
