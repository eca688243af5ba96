Imports System.Reflection
Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>The moves in relative mode, the arcs' direction and the soft limits saved with an axis.</summary>
<Collection("Motion")>
Public Class SlipsMotionTests
    ''' <summary>
    ''' Each test starts from MotionRig's fresh state.
    ''' </summary>
    Sub New()
        MotionRig.Start()
    End Sub

    <Fact>
    Public Sub RelativeMode_MovesByTheDistance_InPMove_AndInTheLines()
        ' The second argument is the start position, which the moves below are measured from.
        Dim X = MotionRig.Ready(4, 10), Y = MotionRig.Ready(5, 20)
        ' -4 is the distance: 10 - 4 = 6. The third argument of Assert.Equal below compares to 6
        ' decimal places.
        Assert.True(Wmx_Controler.PMove(X, 100, -4, 100000, Module1.Posi_Mode.相对))
        Assert.True(MotionRig.ScanUntil(Function() Not X.Busy))
        Assert.Equal(6, X.Position, 6)
        ' Line2 also moves by the distance: X goes 6 + 1 = 7 and Y goes 20 - 2 = 18.
        Assert.True(Wmx_Controler.Line2(X, Y, 1, -2, 100, Module1.Posi_Mode.增量))
        Assert.True(MotionRig.ScanUntil(Function() Not X.Busy AndAlso Not Y.Busy))
        Assert.Equal(7, X.Position, 6) : Assert.Equal(18, Y.Position, 6)
    End Sub

    <Fact>
    Public Sub Arcs_TurnTheWayTheyAreAsked()
        Dim X = MotionRig.Ready(4, 10), Y = MotionRig.Ready(5, 5), Z = MotionRig.Ready(6)
        ' Clockwise around (0, 5) from (10, 5) to (0, -5): the quarter below the centre, never above it.
        Dim MaxY As Double = 5
        Assert.True(Wmx_Controler.Arc_Move(X, Y, 0, -5, 0, 5, 100, Module1.Arc_Dir.CW, 0))
        Assert.True(MotionRig.ScanUntil(Function()
                                            MaxY = Math.Max(MaxY, Y.Position)
                                            Return Not X.Busy AndAlso Not Y.Busy
                                        End Function))
        Assert.Equal(0, X.Position, 6) : Assert.Equal(-5, Y.Position, 6)
        Assert.InRange(MaxY, 5, 5.001)
        ' Helix: a further clockwise quarter from (0, -5) ends at (-10, 5) while Z rises to 3.
        Assert.True(Wmx_Controler.Arc_Move(X, Y, Z, 90, 3, 0, 5, 100, Module1.Arc_Dir.CW, 0))
        Assert.True(MotionRig.ScanUntil(Function() Not X.Busy AndAlso Not Y.Busy AndAlso Not Z.Busy))
        Assert.Equal(-10, X.Position, 6) : Assert.Equal(5, Y.Position, 6) : Assert.Equal(3, Z.Position, 6)
    End Sub

    <Fact>
    Public Sub SavedSoftLimits_StopTheAxis_AfterTheControllerOpens()
        MotionRig.Ready(7, 0)
        ' The limits are read from XML\Axis{Num}.cfg under AppDataPath when the controller opens,
        ' so the file has to be written before Open.
        Dim Cfg = IO.Path.Combine(PLC.AppDataPath, "XML", "Axis" & MotionRig.Axis(7).Num & ".cfg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Cfg))
        IO.File.WriteAllLines(Cfg, {"MyRLimit_U=300", "MyRLimit_D=-10"})
        Try
            ControlsRig.OnUi(Sub() Assert.True(Wmx_ControlerBase.Open()))
            Dim A = MotionRig.Axis(7)
            ' A move to 400 is cut off at the saved upper limit of 300, and the limit flag is set.
            Assert.True(Wmx_Controler.PMove(A, 1000, 400, 100000))
            Assert.True(MotionRig.ScanUntil(Function() Not A.Busy))
            Assert.Equal(300, A.Position, 6)
            Assert.True(A.R_EL(0))
        Finally
            IO.File.Delete(Cfg)
            ' The file and the axis limits are cleared so that later tests on axis 7 can move
            ' freely.
            MotionRig.Axis(7).RLimit_U = 0 : MotionRig.Axis(7).RLimit_D = 0
        End Try
    End Sub
End Class

''' <summary>The entry limits of IOForm's register and timer pages and of BKForm's panel model.</summary>
<Collection("Data")>
Public Class SlipsEntryTests
    Sub New()
        ProductRig.Start()
    End Sub

    Private Shared Function Refused(Input As PLCNumInput, Value As Double) As String
        ' Returns the message of the InvalidOperationException that Enter raises for an
        ' out-of-range value; it fails if nothing is thrown.
        Return Assert.Throws(Of InvalidOperationException)(Sub() ProductRig.Enter(Input, Value)).Message
    End Function

    <Fact>
    Public Sub IOForm_RegisterAndTimerEntries_TakeTheRangeOfTheirWords()
        ProductRig.WithForm(New IOForm,
            Sub(F)
                ' Picker index 1 with word 3 and timer 7 makes DT_Lamp write WY(3) and TCS_Lamp
                ' write T(7).SV. Each field is an array of inputs, and only its first is used.
                F.ComboBox2.SelectedIndex = 1
                F.NumericUpDown2.Value = 3
                F.NumericUpDown3.Value = 7
                Dim Field = Function(Name As String) CType(GetType(IOForm).GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F), PLCNumInput())(0)
                ProductRig.Enter(Field("DT_Lamp"), 200)
                Assert.Equal(200US, PLC.WY(3).U)
                ProductRig.Enter(Field("TCS_Lamp"), 2000)
                Assert.Equal(2000US, PLC.T(7).SV)
            End Sub)
        ' The words are cleared for the other Data tests.
        PLC.WY(3).U = 0 : PLC.T(7).SV = 0
    End Sub

    <Fact>
    Public Sub BKForm_Entries_TakeTheLimitsItComputes_WhileThePlcRuns_AndFitTheirRegisters()
        PLC.St.Start()
        Try
            ProductRig.WithForm(New BKForm With {.Vision_EN = True, .IC_EN = True, .FPC_EN = True},
                Sub(F)
                    Dim Input = Function(Name As String) DataRig.Find(Of PLCNumInput)(F, Name)
                    ProductRig.Enter(Input("PlcNumInput1"), 100)
                    ProductRig.Enter(Input("PlcNumInput2"), 60)
                    ProductRig.Enter(Input("PlcNumInput8"), 1)
                    ProductRig.Enter(Input("PlcNumInput21"), 1)
                    ' The form's own refresh shows the values and fills the pickers.
                    ControlsRig.Pump(Function() DataRig.Find(Of MyComboBox)(F, "MyComboBox4").Items.Count = 1, 3000)
                    Assert.Equal("100.000", Input("PlcNumInput1").Text)
                    Assert.Equal(1, DataRig.Find(Of MyComboBox)(F, "MyComboBox1").Items.Count)
                    ' Centred in X: within half the width either side.
                    ProductRig.Enter(Input("PlcNumInput9"), -12.5)
                    Assert.Equal(-12.5, Panle.IC_X(0))
                    ' The X limit is half of the 100 entered in PlcNumInput1: 100 / 2 = 50, so 51
                    ' is refused.
                    Assert.Contains("-50.000 ~ 50.000", Refused(Input("PlcNumInput9"), 51))
                    ProductRig.Enter(Input("Mark_Z"), 40)
                    Assert.Equal(40.0, Panle.Mark_Z(0))
                    ' Sizes are 16-bit words at 3 decimals: at most 65.535 mm.
                    Assert.Contains("65.535", Refused(Input("PlcNumInput11"), 70))
                    Assert.Contains("65.535", Refused(Input("PlcNumInput16"), 150))
                    ProductRig.Enter(Input("PlcNumInput11"), 65.5)
                    Assert.Equal(65.5, Panle.IC_Width(0))
                End Sub)
        Finally
            PLC.St.Stop()
        End Try
    End Sub
End Class
