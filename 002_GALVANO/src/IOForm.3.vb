' Runs a PLC monitoring form with three panels, each fed from a memory area chosen in a combo box:
' sixteen bits of one word, sixteen consecutive registers, and sixteen timers or counters. When an
' area changes, the handler sets the scroll and spin limits from the length of that area's array
' in PLC. It then restores the start address kept in NumSave for that panel and area, and rebuilds
' the panel by giving each lamp a type, address, caption and remark from PLC.IO_db. The rebuild
' routines only assign addresses; PLC.IOFormCheck0 and IOFormCheck1 are handed the whole form.
' Combo index order (0 = WX/X through 7 = LW) must match in every Select Case.
Namespace GALVANO
Partial Public Class IOForm
    Inherits PLCForm

    ''' <summary>
    ''' The bit panel shows a single word, so any index in the area's array is a valid start and the
    ''' limit is Length - 1. For example, a 100-word PLC.WX allows starts 0 to 99.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case ComboBox1.SelectedIndex
            Case 0
                Me.VScrollBar1.Maximum = PLC.WX.Length - 1
                Me.NumericUpDown1.Maximum = PLC.WX.Length - 1
            Case 1
                Me.VScrollBar1.Maximum = PLC.WY.Length - 1
                Me.NumericUpDown1.Maximum = PLC.WY.Length - 1
            Case 2
                Me.VScrollBar1.Maximum = PLC.WR.Length - 1
                Me.NumericUpDown1.Maximum = PLC.WR.Length - 1
            Case 3
                Me.VScrollBar1.Maximum = PLC.WHR.Length - 1
                Me.NumericUpDown1.Maximum = PLC.WHR.Length - 1
            Case 4
                Me.VScrollBar1.Maximum = PLC.WS.Length - 1
                Me.NumericUpDown1.Maximum = PLC.WS.Length - 1
            Case 5
                Me.VScrollBar1.Maximum = PLC.WL.Length - 1
                Me.NumericUpDown1.Maximum = PLC.WL.Length - 1
            Case 6
                Me.VScrollBar1.Maximum = PLC.DT.Length - 1
                Me.NumericUpDown1.Maximum = PLC.DT.Length - 1
            Case 7
                Me.VScrollBar1.Maximum = PLC.LW.Length - 1
                Me.NumericUpDown1.Maximum = PLC.LW.Length - 1
        End Select
        ' Row 0 of NumSave holds the bit panel's last start address for each area. Maximum is set
        ' first because NumericUpDown throws when Value is assigned above its Maximum. BitUpdata
        ' is then called directly, so the lamps follow the new area even if the restored Value
        ' equals the current one.
        Me.NumericUpDown1.Value = NumSave(0, ComboBox1.SelectedIndex)
        Me.BitUpdata()
    End Sub

    ''' <summary>
    ''' The register panel shows 16 words from the start, so the limit is Length - 16, which keeps
    ''' the last shown address Num + 15 at Length - 1 or below. For example, 100 words give starts 0
    ''' to 84, with row 15 reading word 99. An array shorter than 16 gives a negative limit.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Select Case ComboBox2.SelectedIndex
            Case 0
                Me.VScrollBar2.Maximum = PLC.WX.Length - 16
                Me.NumericUpDown2.Maximum = PLC.WX.Length - 16
            Case 1
                Me.VScrollBar2.Maximum = PLC.WY.Length - 16
                Me.NumericUpDown2.Maximum = PLC.WY.Length - 16
            Case 2
                Me.VScrollBar2.Maximum = PLC.WR.Length - 16
                Me.NumericUpDown2.Maximum = PLC.WR.Length - 16
            Case 3
                Me.VScrollBar2.Maximum = PLC.WHR.Length - 16
                Me.NumericUpDown2.Maximum = PLC.WHR.Length - 16
            Case 4
                Me.VScrollBar2.Maximum = PLC.WS.Length - 16
                Me.NumericUpDown2.Maximum = PLC.WS.Length - 16
            Case 5
                Me.VScrollBar2.Maximum = PLC.WL.Length - 16
                Me.NumericUpDown2.Maximum = PLC.WL.Length - 16
            Case 6
                Me.VScrollBar2.Maximum = PLC.DT.Length - 16
                Me.NumericUpDown2.Maximum = PLC.DT.Length - 16
            Case 7
                Me.VScrollBar2.Maximum = PLC.LW.Length - 16
                Me.NumericUpDown2.Maximum = PLC.LW.Length - 16
        End Select
        ' Row 1 of NumSave is the register panel's saved start for each area.
        Me.NumericUpDown2.Value = NumSave(1, ComboBox2.SelectedIndex)
        Me.RegUpdata()
    End Sub

    ''' <summary>
    ''' Only indexes 0 (timers) and 1 (counters) are handled in TC_Updata, and no limit is set here,
    ''' so NumericUpDown3's range is whatever it already holds. Row 2 of NumSave stores its start.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Me.NumericUpDown3.Value = NumSave(2, ComboBox3.SelectedIndex)
        Me.TC_Updata()
    End Sub

    ''' <summary>
    ''' Changing MyComboBox2 hands the form to both PLC check routines, in the order 0 then 1.
    ''' </summary>
    Private Sub MyComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyComboBox2.SelectedIndexChanged
        PLC.IOFormCheck0(Me)
        PLC.IOFormCheck1(Me)
    End Sub

    ''' <summary>
    ''' Points the sixteen bit lamps at bits 0 to 15 of the word chosen in NumericUpDown1, within
    ''' the area chosen in ComboBox1, and fills each remark from IO_db using the lamp's own type and
    ''' address.
    ''' </summary>
    Private Sub BitUpdata()
        ' Assigning the Decimal Value to an Integer rounds it, so s is always a whole word number.
        Dim s As Integer = Me.NumericUpDown1.Value
        ' The Catch is empty, so an exception at lamp i stops the loop. Lamps before i keep their
        ' new settings and later lamps keep the old ones.
        Try
            For i As Integer = 0 To 15
                Select Case ComboBox1.SelectedIndex
                    Case 0
                        ' Bit_Label receives the same text on all sixteen passes, so only the
                        ' final write matters.
                        Bit_Label.Text = "X" & s
                        BitLamp(i).Type = Module1.Bit_Type.X
                        ' Bit position is encoded as a decimal fraction of the word number. The /
                        ' operator is floating division, so s = 12 and i = 5 give 12.05, and bit
                        ' 15 gives 12.15. Remarks are looked up with that same value.
                        BitLamp(i).Addr = s + i / 100
                        ' The captions pad to three and two digits. For s = 7 and i = 3 the
                        ' caption is "X007.03"; words above 999 keep all their digits.
                        BitLamp(i).OffShowText = "X" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "X" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 1
                        Bit_Label.Text = "Y" & s
                        BitLamp(i).Type = Module1.Bit_Type.Y
                        BitLamp(i).Addr = s + i / 100
                        BitLamp(i).OffShowText = "Y" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "Y" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 2
                        Bit_Label.Text = "R" & s
                        BitLamp(i).Type = Module1.Bit_Type.R
                        BitLamp(i).Addr = s + i / 100
                        BitLamp(i).OffShowText = "R" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "R" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 3
                        Bit_Label.Text = "HR" & s
                        BitLamp(i).Type = Module1.Bit_Type.HR
                        BitLamp(i).Addr = s + i / 100
                        BitLamp(i).OffShowText = "HR" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "HR" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 4
                        Bit_Label.Text = "S" & s
                        BitLamp(i).Type = Module1.Bit_Type.S
                        BitLamp(i).Addr = s + i / 100
                        BitLamp(i).OffShowText = "S" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "S" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 5
                        Bit_Label.Text = "L" & s
                        BitLamp(i).Type = Module1.Bit_Type.L
                        BitLamp(i).Addr = s + i / 100
                        BitLamp(i).OffShowText = "L" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "L" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 6
                        Bit_Label.Text = "DT" & s
                        BitLamp(i).Type = Module1.Bit_Type.DT
                        BitLamp(i).Addr = s + i / 100
                        BitLamp(i).OffShowText = "DT" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "DT" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 7
                        Bit_Label.Text = "LW" & s
                        BitLamp(i).Type = Module1.Bit_Type.LW
                        BitLamp(i).Addr = s + i / 100
                        BitLamp(i).OffShowText = "LW" & Format(s, "000") & "." & Format(i, "00")
                        BitLamp(i).OnShowText = "LW" & Format(s, "000") & "." & Format(i, "00")
                        Bit_Remarks(i).Text = PLC.IO_db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                End Select
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Points PlcNumShow1 and the sixteen register rows at consecutive words starting at
    ''' NumericUpDown2's value, in the area from ComboBox2.
    ''' </summary>
    Private Sub RegUpdata()
        Dim Num As Integer = Me.NumericUpDown2.Value
        Try
            ' PlcNumShow1 shows the start word itself with the same type as row 0, so it always
            ' matches the first row.
            Me.PlcNumShow1.Addr = Num
            Select Case ComboBox2.SelectedIndex
                Case 0
                    PlcNumShow1.Type = Module1.Data_Type.WX
                Case 1
                    PlcNumShow1.Type = Module1.Data_Type.WY
                Case 2
                    PlcNumShow1.Type = Module1.Data_Type.WR
                Case 3
                    PlcNumShow1.Type = Module1.Data_Type.WHR
                Case 4
                    PlcNumShow1.Type = Module1.Data_Type.WS
                Case 5
                    PlcNumShow1.Type = Module1.Data_Type.WL
                Case 6
                    PlcNumShow1.Type = Module1.Data_Type.DT
                Case 7
                    PlcNumShow1.Type = Module1.Data_Type.LW
            End Select

            ' Each row i reads word Num + i. ComboBox2's limit of Length - 16 keeps row 15 inside
            ' the array.
            For i As Integer = 0 To 15
                Select Case ComboBox2.SelectedIndex
                    Case 0
                        ' For example, Num = 40 labels row 15 as "WX055".
                        DT_(i).Text = "WX" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.WX
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 1
                        DT_(i).Text = "WY" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.WY
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 2
                        DT_(i).Text = "WR" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.WR
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 3
                        DT_(i).Text = "HR" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.WHR
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 4
                        DT_(i).Text = "WS" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.WS
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 5
                        DT_(i).Text = "WL" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.WL
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 6
                        DT_(i).Text = "DT" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.DT
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 7
                        DT_(i).Text = "LW" & Format(Num + i, "000")
                        DT_Lamp(i).Addr = Num + i
                        DT_Lamp(i).Type = Module1.Data_Type.LW
                        DT_Remarks(i).Text = PLC.IO_db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                End Select
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills sixteen timer or counter rows starting at NumericUpDown3's value. Each row has a bit
    ''' lamp (TC_) and two value lamps (TCS_Lamp, TCE_Lamp), all pointed at the same number.
    ''' </summary>
    Private Sub TC_Updata()
        Dim Num As Integer = Me.NumericUpDown3.Value
        Try
            ' Any index other than 0 or 1 matches no case, so the panel keeps its previous
            ' settings.
            Select Case ComboBox3.SelectedIndex
                Case 0
                    For j As Integer = 0 To 15
                        ' TC_ uses the Bit_Type enum, while the two value lamps use Data_Type:
                        ' T_SV and T_EV for timers here, and C_SV and C_EV for counters below.
                        TC_(j).Type = Module1.Bit_Type.T
                        TC_(j).OffShowText = "T" & Format(Num + j, "000")
                        TC_(j).OnShowText = "T" & Format(Num + j, "000")
                        TC_(j).Addr = Num + j
                        TCS_Lamp(j).Addr = Num + j
                        TCS_Lamp(j).Type = Module1.Data_Type.T_SV
                        TCE_Lamp(j).Addr = Num + j
                        TCE_Lamp(j).Type = Module1.Data_Type.T_EV
                        ' The remark is looked up by the TCS_Lamp type (T_SV) and address, so all
                        ' three lamps in a row share one IO_db remark entry.
                        TC_Remarks(j).Text = PLC.IO_db.Remarks(TCS_Lamp(j).Type, TCS_Lamp(j).Addr)
                    Next
                Case 1
                    For j As Integer = 0 To 15
                        TC_(j).Type = Module1.Bit_Type.CT
                        TC_(j).OffShowText = "CT" & Format(Num + j, "000")
                        TC_(j).OnShowText = "CT" & Format(Num + j, "000")
                        TC_(j).Addr = Num + j
                        TCS_Lamp(j).Addr = Num + j
                        TCS_Lamp(j).Type = Module1.Data_Type.C_SV
                        TCE_Lamp(j).Addr = Num + j
                        TCE_Lamp(j).Type = Module1.Data_Type.C_EV
                        TC_Remarks(j).Text = PLC.IO_db.Remarks(TCS_Lamp(j).Type, TCS_Lamp(j).Addr)
                    Next
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This sub has no Handles clause, so it runs only if it is attached to a timer with
    ''' AddHandler. It calls IOFormCheck0 but not IOFormCheck1, and the empty Catch discards any
    ''' exception that check throws.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            PLC.IOFormCheck0(Me)
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
