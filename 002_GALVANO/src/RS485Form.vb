' Shows and edits RS485 devices on two tabs: temperature controllers on one and weighing stations
' on the other. On load it fills each station picker and removes the tab of any device kind whose
' count is zero. A timer then polls the shared PLC.RS485 object on each tick, copies the selected
' controller's values into fields and paints them. Picking a controller sets DTC_Panel_Addr and
' DTC_Panel, which the tick pushes to PLC.RS485; closing the form clears that flag again. Clicking
' a value label opens the shared keypad with limits and writes the scaled result to a controller
' register through Write_Data, while each weighing station maps to four consecutive PLC data
' addresses from ST03D_Addr.
Namespace GALVANO
Public Class RS485Form
    Inherits PLCForm
    ''' <summary>
    ''' Holds the 1-based station number of the current picker selection; both pickers and the tab
    ''' handler overwrite it.
    ''' </summary>
    Dim Addr As Byte

    ''' <summary>
    ''' True while the controller tab is active; each timer tick copies it, with DTC_Panel_Addr,
    ''' onto PLC.RS485.
    ''' </summary>
    Dim DTC_Panel As Boolean
    Dim DTC_Panel_Addr As Integer
    Public ST03D_Addr As Integer

    ''' <summary>
    ''' Copied to the four PlcNumInput controls during Load, so it must be set before the form is
    ''' shown.
    ''' </summary>
    Public [User] As _User = _User.工程师

    ''' <summary>
    ''' Keypad bounds used only by SV_Click; every other editable value has fixed limits in its own
    ''' handler.
    ''' </summary>
    Public SV_Max As Integer = 100
    Public SV_Min As Integer = 0
    ''' <summary>
    ''' Subtracted in amps after the raw current is divided by 10: raw 125 with CT 0.5 shows "电流
    ''' 12.0 A".
    ''' </summary>
    Public CT As Double = 0

    ''' <summary>
    ''' Optional station names, indexed by the 0-based picker selection, so a non-empty array needs
    ''' at least DTC_Count entries.
    ''' </summary>
    Public DTC_Str() As String
    ' Title prefixes of the two tabs, followed by the station number or its DTC_Str/ST03D_Str name.
    Public DTC_PanelS As String = "温控器 "
    Public ST03D_PanelS As String = "称重 "
    Public ST03D_Str() As String
    ''' <summary>
    ''' Both counts must be set before Load; they decide which tabs stay and how many numbers each
    ''' picker offers.
    ''' </summary>
    Public DTC_Count As Integer
    Public ST03D_Count As Integer

    ''' <summary>
    ''' Input type codes; everything above 12 (from _0_5V on) is shown and written as whole numbers,
    ''' while 12 and below, Pt100 included, use tenths.
    ''' </summary>
    Enum 传感器 As UInt16
        K = &H0
        J = &H1
        T = &H2
        E = &H3
        N = &H4
        R = &H5
        S = &H6
        B = &H7
        L = &H8
        U = &H9
        TXK = &HA
        JPt100 = &HB
        Pt100 = &HC
        _0_5V = &HD
        _0_10V = &HE
        _0_20ma = &HF
        _4_20ma = &H10
        _0_50ma = &H11
    End Enum

    Dim ST03D_Weight As Integer
    ''' <summary>
    ''' Chooses the scaling used by the display, the keypad decimals and Raw; at its default, K (0),
    ''' the tenths path applies.
    ''' </summary>
    Dim InputType As 传感器
    Dim DTC_Run As Boolean
    Dim DTC_PV As Integer
    Dim DTC_SV As Integer
    Dim DTC_Out1 As Boolean
    Dim DTC_Out2 As Boolean
    Dim DTC_ALM1 As Boolean
    Dim DTC_RX As Boolean
    Dim DTC_TX As Boolean
    Dim DTC_CT_ALM As Boolean
    Dim DTC_CT_Current As Integer
    Dim MyDTC_ALM_U As Integer
    Dim DTC_ALM_U As Integer
    Dim MyDTC_ALM_D As Integer
    Dim DTC_ALM_D As Integer
    Dim MyDTC_AT As Boolean
    Dim DTC_AT As Boolean
    Dim MyDTC_Offset As Integer
    Dim DTC_Offset As Integer
    Dim MyDTC_OUT_Value As Integer
    Dim DTC_OUT_Value As Integer
    Dim DTC_OUT_Max As Integer
    Dim DTC_OUT_Min As Integer

    ''' <summary>
    ''' Clearing the flag on RS485 as well as locally keeps the scan from going on reading this
    ''' controller after the form is gone; the null check covers an RS485 object that does not
    ''' exist.
    ''' </summary>
    Private Sub DTC_Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        DTC_Panel = False
        If PLC.RS485 IsNot Nothing Then PLC.RS485.DTC_Panel = False
    End Sub

    Private Sub DTE10P_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Close does not leave Load, so the remaining steps still run after either Close call.
        If PLC.PLCRun = False Then Me.Close()

        If DTC_Count = 0 And ST03D_Count = 0 Then Me.Close()

        PlcNumInput1.UserNum = [User]
        PlcNumInput2.UserNum = [User]
        PlcNumInput3.UserNum = [User]
        PlcNumInput4.UserNum = [User]

        If DTC_Count > 0 Then

            ' Set before the picker selection so the first tick already tells RS485 to read the
            ' controller.
            DTC_Panel = True

            编号.Items.Clear()
            For i = 1 To DTC_Count
                编号.Items.Add(i)
            Next
            编号.SelectedIndex = 0
        Else
            ' With the controller tab removed, the weighing tab becomes index 0, which
            ' TabControl1_SelectedIndexChanged handles in its one-kind case.
            TabControl1.Controls.Remove(TabPage1)
        End If

        If ST03D_Count > 0 Then
            For i As Integer = 1 To ST03D_Count
                编号1.Items.Add(i)
            Next
            编号1.SelectedIndex = 0
        Else
            TabControl1.Controls.Remove(TabPage2)
        End If
        TabControl1.SelectedIndex = 0

        ' Started only after both pickers are filled, so the first tick sees a valid station
        ' address.
        Me.Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' The timer is stopped during the tick so a slow read or an open error box cannot
            ' start another tick; both exits restart it.
            Me.Timer1.[Stop]()

            ' Live values: the RS485 scan reads the selected controller in full while DTC_Panel is set.
            If DTC_Count > 0 Then
                With PLC.RS485
                    .DTC_Panel_Addr = DTC_Panel_Addr : .DTC_Panel = DTC_Panel
                    ' RS485 arrays are indexed from 0, so controller address 3 reads element 2.
                    Dim n = DTC_Panel_Addr - 1
                    DTC_PV = .PV(n) : DTC_SV = .SV(n) : DTC_OUT_Value = .OUT_Value(n) : DTC_OUT_Max = .OUT_Max(n) : DTC_OUT_Min = .OUT_Min(n)
                    DTC_Offset = .补偿值(n) : DTC_ALM_U = .ALM_U(n) : DTC_ALM_D = .ALM_D(n) : DTC_CT_Current = .CT_Current(n) : DTC_CT_ALM = .CT_ALM(n)
                    DTC_Run = .RUN(n) : DTC_AT = .AT(n) : DTC_Out1 = .Out1(n) : DTC_Out2 = .Out2(n) : DTC_ALM1 = .ALM1(n) : DTC_RX = .RX(n) : DTC_TX = .TX(n)
                End With
            End If
            ' Weights are read by the 0-based picker index; an empty picker (index -1) skips the
            ' read.
            If ST03D_Count > 0 AndAlso 编号1.SelectedIndex >= 0 Then ST03D_Weight = PLC.RS485.ST03D_Weight(编号1.SelectedIndex)

            If DTC_Count > 0 Then
                If DTC_Run = True Then
                    Run.BackColor = Drawing.Color.Lime
                Else
                    Run.BackColor = Drawing.Color.Green
                End If
                If DTC_AT = True Then
                    AT.BackColor = Drawing.Color.Orange
                Else
                    AT.BackColor = Drawing.Color.SaddleBrown
                End If
                If DTC_Out1 = True Then
                    Out1.BackColor = Drawing.Color.Yellow
                Else
                    Out1.BackColor = Drawing.Color.Olive

                End If
                ' The Out2 flag drives the lamp named ALM1; DTC_ALM1 is read but not painted.
                If DTC_Out2 = True Then
                    ALM1.BackColor = Drawing.Color.Red
                Else
                    ALM1.BackColor = Drawing.Color.Maroon

                End If

                电流.Text = "电流  " & Format((DTC_CT_Current / 10 - CT), "0.0") & " A"

                If InputType > 12 Then
                    ' These sentinel PV values replace the reading with a fault text in red
                    ' instead of a number.
                    Select Case DTC_PV
                        Case &H8002
                            Me.PV.Text = "过范围"
                            PV.ForeColor = Color.Red
                        Case &H8003
                            Me.PV.Text = "负超限"
                            Me.PV.ForeColor = Color.Red
                        Case &H8004
                            Me.PV.Text = "AD异常"
                            Me.PV.ForeColor = Color.Red
                        Case &H8006
                            Me.PV.Text = "传感器开路"
                            Me.PV.ForeColor = Color.Red
                        Case &H8007
                            Me.PV.Text = "内部故障0x88"
                            Me.PV.ForeColor = Color.Red
                        Case Else
                            Me.PV.Text = DTC_PV

                            ' All three values share the raw register scale: with SV 1000, ALM_U
                            ' 50, ALM_D 30, PV 1060 is red, 960 is lime and 1000 is white.
                            Select Case DTC_PV > DTC_SV + DTC_ALM_U
                                Case True
                                    PV.ForeColor = Color.Red
                                Case Else

                                    Select Case DTC_PV < DTC_SV - DTC_ALM_D

                                        Case True
                                            PV.ForeColor = Color.Lime
                                        Case Else
                                            Me.PV.ForeColor = Color.White
                                    End Select
                            End Select

                    End Select

                    SV.Text = DTC_SV
                    OUT.Text = DTC_OUT_Value
                    OUT_U.Text = DTC_OUT_Max
                    OUT_D.Text = DTC_OUT_Min
                    温度误差.Text = DTC_Offset
                    ALM_U.Text = DTC_ALM_U
                    ALM_D.Text = DTC_ALM_D
                Else
                    Select Case DTC_PV
                        Case &H8002
                            PV.Text = "过范围"
                            PV.ForeColor = Color.Red
                        Case &H8003
                            PV.Text = "负超限"
                            PV.ForeColor = Color.Red
                        Case &H8004
                            PV.Text = "AD异常"
                            PV.ForeColor = Color.Red
                        Case &H8006
                            PV.Text = "传感器开路"
                            PV.ForeColor = Color.Red
                        Case &H8007
                            PV.Text = "内部故障0x88"
                            PV.ForeColor = Color.Red
                        Case Else
                            ' Raw readings are in tenths here, so 1234 shows as "123.4"; SV and
                            ' the other values follow the same scale.
                            PV.Text = Format(DTC_PV / 10, "0.0")
                            Select Case DTC_PV > DTC_SV + DTC_ALM_U
                                Case True
                                    PV.ForeColor = Color.Red
                                Case Else

                                    Select Case DTC_PV < DTC_SV - DTC_ALM_D

                                        Case True
                                            PV.ForeColor = Color.Lime
                                        Case Else
                                            PV.ForeColor = Color.White
                                    End Select
                            End Select

                    End Select

                    SV.Text = Format(DTC_SV / 10, "0.0")
                    OUT.Text = Format(DTC_OUT_Value / 10, "0.0")
                    OUT_U.Text = Format(DTC_OUT_Max / 10, "0.0")
                    OUT_D.Text = Format(DTC_OUT_Min / 10, "0.0")
                    温度误差.Text = Format(DTC_Offset / 10, "0.0")
                    ALM_U.Text = Format(DTC_ALM_U / 10, "0.0")
                    ALM_D.Text = Format(DTC_ALM_D / 10, "0.0")
                End If
            End If
            If ST03D_Count > 0 Then
                ' The weight is shown as the raw integer, with no scaling.
                PV1.Text = ST03D_Weight
            End If

            ' Restarted only after a full tick; the Catch restarts it after the modal box closes,
            ' so a repeating error shows one box at a time.
            Me.Timer1.Start()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Me.Text)
            Me.Timer1.Start()
        End Try
    End Sub

    Private Sub SV_Click(sender As Object, e As EventArgs) Handles SV.Click
        Try
            ' The keypad is one shared dialog, so each handler sets its owner, decimals and limits
            ' again before showing it.
            PLC.NumKeyPad.InputControl = Me
            If InputType > 12 Then
                PLC.NumKeyPad.Float_Num = 0
            Else
                PLC.NumKeyPad.Float_Num = 1

            End If

            ' The limits apply to the value typed, before Raw scales it to register units.
            PLC.NumKeyPad.MAX = SV_Max
            PLC.NumKeyPad.MIN = SV_Min
            ' Any result other than OK writes nothing to the controller.
            If PLC.NumKeyPad.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim i = PLC.NumKeyPad.NumOutput
                ' Written to the controller picked on the tab; in tenths mode 25.3 becomes 253
                ' through Raw.
                PLC.RS485.Write_Data(DTC_Panel_Addr, 4097, Raw(i))
            Else

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OUT_U_Click(sender As Object, e As EventArgs) Handles OUT_U.Click
        Try
            PLC.NumKeyPad.InputControl = Me
            If InputType > 12 Then
                PLC.NumKeyPad.Float_Num = 0
            Else
                PLC.NumKeyPad.Float_Num = 1
            End If
            ' Fixed bounds of 0 to 100 for whatever input type is set.
            PLC.NumKeyPad.MAX = 100
            PLC.NumKeyPad.MIN = 0
            If PLC.NumKeyPad.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim i = PLC.NumKeyPad.NumOutput
                PLC.RS485.Write_Data(DTC_Panel_Addr, 4151, Raw(i))
            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OUT_D_Click(sender As Object, e As EventArgs) Handles OUT_D.Click
        Try
            PLC.NumKeyPad.InputControl = Me
            If InputType > 12 Then
                PLC.NumKeyPad.Float_Num = 0
            Else
                PLC.NumKeyPad.Float_Num = 1
            End If
            PLC.NumKeyPad.MAX = 100
            PLC.NumKeyPad.MIN = 0
            If PLC.NumKeyPad.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim i = PLC.NumKeyPad.NumOutput
                PLC.RS485.Write_Data(DTC_Panel_Addr, 4152, Raw(i))

            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub 温度误差_Click(sender As Object, e As EventArgs) Handles 温度误差.Click
        Try
            PLC.NumKeyPad.InputControl = Me
            If InputType > 12 Then
                PLC.NumKeyPad.Float_Num = 0
            Else
                PLC.NumKeyPad.Float_Num = 1
            End If
            ' The only editable value allowed below zero; -1.5 is written as -15 in tenths mode.
            PLC.NumKeyPad.MAX = 20
            PLC.NumKeyPad.MIN = -20
            If PLC.NumKeyPad.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim i = PLC.NumKeyPad.NumOutput
                PLC.RS485.Write_Data(DTC_Panel_Addr, 4118, Raw(i))
            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ALM_U_Click(sender As Object, e As EventArgs) Handles ALM_U.Click
        Try
            PLC.NumKeyPad.InputControl = Me
            If InputType > 12 Then
                PLC.NumKeyPad.Float_Num = 0
            Else
                PLC.NumKeyPad.Float_Num = 1
            End If
            ' The alarm bands are limited to 0 to 20 in keypad units, which is 200 raw in tenths
            ' mode.
            PLC.NumKeyPad.MAX = 20
            PLC.NumKeyPad.MIN = 0
            If PLC.NumKeyPad.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim i = PLC.NumKeyPad.NumOutput
                PLC.RS485.Write_Data(DTC_Panel_Addr, 4132, Raw(i))
            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ALM_D_Click(sender As Object, e As EventArgs) Handles ALM_D.Click
        Try
            PLC.NumKeyPad.InputControl = Me
            If InputType > 12 Then
                PLC.NumKeyPad.Float_Num = 0
            Else
                PLC.NumKeyPad.Float_Num = 1
            End If
            PLC.NumKeyPad.MAX = 20
            PLC.NumKeyPad.MIN = 0
            If PLC.NumKeyPad.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim i = PLC.NumKeyPad.NumOutput
                PLC.RS485.Write_Data(DTC_Panel_Addr, 4133, Raw(i))

            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Keypad value to register units: tenths for the temperature inputs (codes up to 12).</summary>
    Private Function Raw(Value As Double) As Integer
        ' CInt rounds to the nearest integer with halves to even, so 0.25 becomes 2.5 and then 2.
        Return CInt(Value * If(InputType > 12, 1, 10))
    End Function

    Private Sub AT_DoubleClick(sender As Object, e As EventArgs) Handles AT.DoubleClick

    End Sub

    Private Sub Run_DoubleClick(sender As Object, e As EventArgs) Handles Run.DoubleClick

    End Sub

    Private Sub 编号_SelectedIndexChanged(sender As Object, e As EventArgs) Handles 编号.SelectedIndexChanged
        ' DTC_Panel_Addr is what the tick sends to RS485 and what every register write targets.
        Addr = 编号.SelectedIndex + 1
        DTC_Panel_Addr = Addr
        Text = DTC_PanelS & Addr
        If DTC_Str IsNot Nothing Then
            ' Uses the name when names are supplied; otherwise the 1-based number follows the
            ' prefix.
            Text = DTC_PanelS & DTC_Str(编号.SelectedIndex)
        Else
            Text = DTC_PanelS & Addr
        End If
    End Sub

    Private Sub 编号1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles 编号1.SelectedIndexChanged
        Addr = 编号1.SelectedIndex + 1
        If ST03D_Str IsNot Nothing Then
            Text = ST03D_PanelS & ST03D_Str(编号1.SelectedIndex)
        Else
            Text = ST03D_PanelS & Addr
        End If

        ' Station index k owns addresses ST03D_Addr+4k to +4k+3; with ST03D_Addr 100, the third
        ' station uses 108 to 111.
        PlcNumInput1.Addr = ST03D_Addr + 编号1.SelectedIndex * 4
        PlcNumInput2.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 1

        PlcNumInput3.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 2
        PlcNumInput4.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 3
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Try

            ' Select Case True runs the first case that holds; with a single kind present, tab
            ' index 0 is that kind's tab.
            Select Case True
                Case DTC_Count > 0 And ST03D_Count = 0
                    If 编号.SelectedIndex < 0 Then 编号.SelectedIndex = 0
                    Addr = 编号.SelectedIndex + 1
                    DTC_Panel = True
                    DTC_Panel_Addr = Addr
                    Text = DTC_PanelS & Addr
                Case DTC_Count = 0 And ST03D_Count > 0
                    If 编号1.SelectedIndex < 0 Then 编号1.SelectedIndex = 0
                    Addr = 编号1.SelectedIndex + 1
                    ' Leaving the controller view clears the flag, and the next tick passes that
                    ' to RS485.
                    DTC_Panel = False
                    Text = ST03D_PanelS & Addr
                    PlcNumInput1.Addr = ST03D_Addr + 编号1.SelectedIndex * 4
                    PlcNumInput2.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 1
                    PlcNumInput3.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 2
                    PlcNumInput4.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 3

                Case DTC_Count > 0 And ST03D_Count > 0
                    Select Case TabControl1.SelectedIndex
                        Case 0
                            If 编号.SelectedIndex < 0 Then 编号.SelectedIndex = 0
                            Addr = 编号.SelectedIndex + 1
                            DTC_Panel = True
                            DTC_Panel_Addr = Addr
                            ' The title here uses the station number even when DTC_Str holds
                            ' names, unlike the picker handler.
                            Text = DTC_PanelS & Addr
                        Case 1
                            If 编号1.SelectedIndex < 0 Then 编号1.SelectedIndex = 0
                            Addr = 编号1.SelectedIndex + 1
                            DTC_Panel = False
                            Text = ST03D_PanelS & Addr
                            PlcNumInput1.Addr = ST03D_Addr + 编号1.SelectedIndex * 4
                            PlcNumInput2.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 1
                            PlcNumInput3.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 2
                            PlcNumInput4.Addr = ST03D_Addr + 编号1.SelectedIndex * 4 + 3
                    End Select
            End Select
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PlcNumInput1_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput1.TextChanged
        ' Reads the stored PLC value at input 1's address, not the typed text, and makes it input
        ' 2's maximum; the mirror handler makes input 2's value input 1's minimum, so input 2
        ' stays at or below input 1.
        PlcNumInput2.MaxNum = PLC.DT(PlcNumInput1.Addr).S
    End Sub

    Private Sub PlcNumInput2_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput2.TextChanged
        PlcNumInput1.MinNum = PLC.DT(PlcNumInput2.Addr).S
    End Sub

End Class
End Namespace
