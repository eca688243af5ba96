' Hides parts of a PLC-backed form at load according to feature flags, and lets four combo boxes
' each pick which point's parameters a group of inputs edits. Each selection handler computes PLC
' addresses from the selected index and relabels the group box and each input's log name with the
' 1-based point number.
Namespace GALVANO
Partial Public Class BKForm
    Inherits GALVANO.PLCForm

    Private Sub BKForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim lang As Language.LanguageEnum = Language.SysLanguage

        ' The length and width inputs are capped by the Max_L and Max_W limits.
        PlcNumInput1.MaxNum = Max_L
        PlcNumInput2.MaxNum = Max_W

        ' If neither Vision nor Ag is enabled, the whole TableLayoutPanel1 is removed and the form
        ' is narrowed by 165. Otherwise only the disabled control is removed from it, and the
        ' width is unchanged.
        If Vision_EN Or Ag_EN Then
            If Not Vision_EN Then
                TableLayoutPanel1.Controls.Remove(Me.Vision)
            End If

            If Not Ag_EN Then
                TableLayoutPanel1.Controls.Remove(银胶)
            End If
        Else
            TableLayoutPanel4.Controls.Remove(TableLayoutPanel1)
            Me.Width = Me.Width - 165
        End If

        If Not IC_EN Then
            TableLayoutPanel4.Controls.Remove(IC)
        End If

        If Not FPC_EN Then
            TableLayoutPanel4.Controls.Remove(FPC)
        End If

        ' ITO is removed only when both IC and FPC are off, and the form then narrows by a further
        ' 338.
        If Not IC_EN And Not FPC_EN Then
            TableLayoutPanel4.Controls.Remove(ITO)
            Me.Width = Me.Width - 338
        End If

    End Sub

    Private Sub MyComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox1.SelectedIndexChanged

        ' In VB, + binds tighter than &, so the label shows index+1. With no selection (index -1),
        ' it reads 点位0 and the addresses fall one stride below the first point.
        GroupBox6.Text = "点位" & MyComboBox1.SelectedIndex + 1

        ' Each IC point takes 8 address slots starting at offset 102. For example, index 2 gives
        ' X=60118, Y=60120, width=60122, length=60123 and height=60124.
        PlcNumInput9.Addr = 60000 + MyComboBox1.SelectedIndex * 8 + 102
        PlcNumInput10.Addr = 60000 + MyComboBox1.SelectedIndex * 8 + 104
        PlcNumInput11.Addr = 60000 + MyComboBox1.SelectedIndex * 8 + 106
        PlcNumInput12.Addr = 60000 + MyComboBox1.SelectedIndex * 8 + 107
        PlcNumInput23.Addr = 60000 + MyComboBox1.SelectedIndex * 8 + 108

        PlcNumInput9.LogName = "点位" & MyComboBox1.SelectedIndex + 1 & "-" & "IC X"
        PlcNumInput10.LogName = "点位" & MyComboBox1.SelectedIndex + 1 & "-" & "IC Y"
        PlcNumInput11.LogName = "点位" & MyComboBox1.SelectedIndex + 1 & "-" & "IC宽"
        PlcNumInput12.LogName = "点位" & MyComboBox1.SelectedIndex + 1 & "-" & "IC长"
        PlcNumInput23.LogName = "点位" & MyComboBox1.SelectedIndex + 1 & "-" & "IC高"

    End Sub

    Private Sub MyComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox2.SelectedIndexChanged

        GroupBox7.Text = "点位" & MyComboBox2.SelectedIndex + 1

        ' FPC points use the same 8-slot stride from offset 202. The direction combo is at +208,
        ' so index 0 gives 60208.
        PlcNumInput13.Addr = 60000 + MyComboBox2.SelectedIndex * 8 + 202
        PlcNumInput14.Addr = 60000 + MyComboBox2.SelectedIndex * 8 + 204
        PlcNumInput15.Addr = 60000 + MyComboBox2.SelectedIndex * 8 + 206
        PlcNumInput16.Addr = 60000 + MyComboBox2.SelectedIndex * 8 + 207
        PlcComboBox6.Addr = 60000 + MyComboBox2.SelectedIndex * 8 + 208

        PlcNumInput13.LogName = "点位" & MyComboBox2.SelectedIndex + 1 & "-" & "FPC X"
        PlcNumInput14.LogName = "点位" & MyComboBox2.SelectedIndex + 1 & "-" & "FPC Y"
        PlcNumInput15.LogName = "点位" & MyComboBox2.SelectedIndex + 1 & "-" & "FPC宽"
        PlcNumInput16.LogName = "点位" & MyComboBox2.SelectedIndex + 1 & "-" & "FPC长"
        PlcComboBox6.LogName = "点位" & MyComboBox2.SelectedIndex + 1 & "-" & "FPC方向"

    End Sub


    Private Sub MyComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox3.SelectedIndexChanged

        GroupBox8.Text = "点位" & MyComboBox3.SelectedIndex + 1

        ' Silver-glue points also use the 8-slot stride from offset 302, but only X and Y are
        ' bound.
        PlcNumInput18.Addr = 60000 + MyComboBox3.SelectedIndex * 8 + 302
        PlcNumInput19.Addr = 60000 + MyComboBox3.SelectedIndex * 8 + 304

        PlcNumInput18.LogName = "点位" & MyComboBox3.SelectedIndex + 1 & "-" & "银胶点X"
        PlcNumInput19.LogName = "点位" & MyComboBox3.SelectedIndex + 1 & "-" & "银胶点Y"

    End Sub

    Private Sub MyComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox4.SelectedIndexChanged

        GroupBox2.Text = "点位" & MyComboBox4.SelectedIndex + 1

        ' Mark points use a 6-slot stride from offset 400. For example, index 1 gives X=60406,
        ' Y=60408 and Z=60410.
        Mark_X.Addr = 60000 + MyComboBox4.SelectedIndex * 6 + 400
        Mark_Y.Addr = 60000 + MyComboBox4.SelectedIndex * 6 + 402
        Mark_Z.Addr = 60000 + MyComboBox4.SelectedIndex * 6 + 404

        Mark_X.LogName = "点位" & MyComboBox4.SelectedIndex + 1 & "-" & "Mark点X值"
        Mark_Y.LogName = "点位" & MyComboBox4.SelectedIndex + 1 & "-" & "Mark点Y值"
        Mark_Z.LogName = "点位" & MyComboBox4.SelectedIndex + 1 & "-" & "Mark点Z值"

    End Sub

End Class
End Namespace
