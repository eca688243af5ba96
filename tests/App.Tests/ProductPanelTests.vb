Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>BKForm, the panel model of the product (DT 60000 and up), as the operator fills it in.</summary>
<Collection("Data")>
Public Class ProductPanelTests
    Sub New()
        ProductRig.Start()
    End Sub

    Private Shared Function Input(F As Form, Name As String) As PLCNumInput
        ' Finds the named number input anywhere on the form.
        Return DataRig.Find(Of PLCNumInput)(F, Name)
    End Function

    <Fact>
    Sub Entries_land_in_the_registers_Panle_reads()
        ' Every section is enabled, so all the inputs used below exist.
        ProductRig.WithForm(New BKForm With {.Vision_EN = True, .Ag_EN = True, .IC_EN = True, .FPC_EN = True},
            Sub(F)
                ProductRig.Enter(Input(F, "PlcNumInput1"), 150)
                ProductRig.Enter(Input(F, "PlcNumInput2"), 80.5)
                ProductRig.Enter(Input(F, "PlcNumInput4"), 2.25)
                Assert.Equal(150.0, Panle.Width)
                Assert.Equal(80.5, Panle.Length)
                Assert.Equal(2.25, Panle.ITO_U)
                ' The width is kept in thousandths: 150 × 1000 = 150000 at DT 60000.
                Assert.Equal(150000, PLC.DT(60000).L)
                ' Before a chip is picked, the first chip's length and height have registers of their own.
                Assert.Equal(60107, Input(F, "PlcNumInput12").Addr)
                ProductRig.Enter(Input(F, "PlcNumInput23"), 1.5)
                Assert.Equal(1.5, Panle.IC_Height(0))

                ' Two chips: the picker offers both; the second one's X goes to its record.
                ProductRig.Enter(Input(F, "PlcNumInput8"), 2)
                ' The refresh rebuilds the chip picker from the count of 2 just entered.
                PLC.IterateThroughControls(F)
                Dim Pick = DataRig.Find(Of MyComboBox)(F, "MyComboBox1")
                Assert.Equal(2, Pick.Items.Count)
                Pick.SelectedIndex = 1
                ' Choosing the second chip moves the X input to its register, 60110.
                Assert.Equal(60110, Input(F, "PlcNumInput9").Addr)
                ProductRig.Enter(Input(F, "PlcNumInput9"), -12.5)
                Assert.Equal(2US, Panle.IC_Count)
                Assert.Equal(-12.5, Panle.IC_X(1))
                ' The first chip's X is left at 0.
                Assert.Equal(0.0, Panle.IC_X(0))

                ' Marks are 6 registers apart.
                ProductRig.Enter(Input(F, "PlcNumInput21"), 3)
                PLC.IterateThroughControls(F)
                Dim Marks = DataRig.Find(Of MyComboBox)(F, "MyComboBox4")
                Assert.Equal(3, Marks.Items.Count)
                Marks.SelectedIndex = 2
                ProductRig.Enter(Input(F, "Mark_Y"), 7.125)
                Assert.Equal(7.125, Panle.Mark_Y(2))
                ' At 6 registers apart, mark 2's Y is 12 past mark 0's, which is therefore at
                ' 60402.
                Assert.Equal(60414, Input(F, "Mark_Y").Addr)
            End Sub)
    End Sub

    <Fact>
    Sub Positions_are_limited_to_the_panel_from_its_origin()
        ' Centred in X: a chip's X lies within half the width either side.
        ProductRig.WithForm(New BKForm With {.IC_EN = True},
            Sub(F)
                ProductRig.Enter(Input(F, "PlcNumInput1"), 100)
                ProductRig.Enter(Input(F, "PlcNumInput2"), 60)
                PLC.IterateThroughControls(F)
                ' A width of 100, centred, gives ±50 for X; the length of 60 gives 0 to 60 for Y.
                Assert.Equal(50.0, Input(F, "PlcNumInput9").MaxNum)
                Assert.Equal(-50.0, Input(F, "PlcNumInput9").MinNum)
                Assert.Equal(60.0, Input(F, "PlcNumInput10").MaxNum)
                Assert.Equal(0.0, Input(F, "PlcNumInput10").MinNum)
                ' The keypad refuses a value outside; the register keeps its value.
                ProductRig.Enter(Input(F, "PlcNumInput8"), 1)
                PLC.IterateThroughControls(F)
                Dim Before = PLC.DT(60102).L
                Dim Accepted As Boolean? = Nothing
                Dim Shown = ProductRig.WithDialogs(Sub() ProductRig.Raise(Input(F, "PlcNumInput9"), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)),
                                                   Function(K)
                                                       If TypeOf K IsNot NumKeyPad Then Return False
                                                       ' 60 lies outside ±50, so Accept refuses it, and the
                                                       ' keypad is then closed with Cancel.
                                                       CType(K, NumKeyPad).Display.Text = "60"
                                                       Accepted = CType(K, NumKeyPad).Accept()
                                                       CType(K, NumKeyPad).DialogResult = DialogResult.Cancel
                                                       Return True
                                                   End Function)
                Assert.Empty(Shown)
                Assert.False(Accepted)
                ' The register still holds the value it had before the refused entry.
                Assert.Equal(Before, PLC.DT(60102).L)
            End Sub)
        ' From the edges, with Y running negative.
        ProductRig.WithForm(New BKForm With {.IC_EN = True, .LRCenPos_EN = False, .UDNegative_EN = True},
            Sub(F)
                ProductRig.Enter(Input(F, "PlcNumInput1"), 120)
                ProductRig.Enter(Input(F, "PlcNumInput2"), 40)
                PLC.IterateThroughControls(F)
                Assert.Equal(120.0, Input(F, "PlcNumInput9").MaxNum)
                Assert.Equal(0.0, Input(F, "PlcNumInput9").MinNum)
                Assert.Equal(0.0, Input(F, "PlcNumInput10").MaxNum)
                Assert.Equal(-40.0, Input(F, "PlcNumInput10").MinNum)
            End Sub)
    End Sub

    <Fact>
    Sub Load_leaves_out_the_disabled_sections_and_applies_the_size_limits()
        Dim Full As Integer
        ' Full is the width of the form with every section shown.
        ProductRig.WithForm(New BKForm With {.Vision_EN = True, .Ag_EN = True, .IC_EN = True, .FPC_EN = True}, Sub(F) Full = F.Width)
        ProductRig.WithForm(New BKForm With {.Vision_EN = True, .Max_L = 300, .Max_W = 250},
            Sub(F)
                Dim Table = DataRig.Find(Of TableLayoutPanel)(F, "TableLayoutPanel4")
                Assert.DoesNotContain(Table.Controls.Cast(Of Control), Function(c) c.Name = "IC" OrElse c.Name = "FPC" OrElse c.Name = "ITO")
                Assert.Empty(F.Controls.Find("银胶", True))
                Assert.Single(F.Controls.Find("Vision", True))
                ' Without the IC, FPC, ITO and 银胶 sections, the form is 338 narrower.
                Assert.Equal(Full - 338, F.Width)
                ' Max_L caps the first input, and Max_W caps the second.
                Assert.Equal(300.0, Input(F, "PlcNumInput1").MaxNum)
                Assert.Equal(250.0, Input(F, "PlcNumInput2").MaxNum)
            End Sub)
        ' With no section enabled, the form loses another 165 when Vision is left out as well.
        ProductRig.WithForm(New BKForm, Sub(F) Assert.Equal(Full - 338 - 165, F.Width))
    End Sub
End Class
