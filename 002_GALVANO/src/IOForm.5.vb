Namespace GALVANO
Partial Public Class IOForm
    Inherits PLCForm

    ''' <summary>
    ''' Builds the 16 rows of the bit, register and timer/counter pages (row 0 holds each page's header),
    ''' selects the first area of each page, fills the axis list and follows the PLC scan.
    ''' </summary>
    Private Sub IOForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For i As Integer = 0 To 15
            ' Each pass builds one row on all three pages at once. Row i+1 is used because row 0
            ' holds the headers, so index 0 of every array lands in the first data row.
            BitLamp(i) = New PLCLamp1 With {.Dock = DockStyle.Fill, .Margin = New Padding(2)}
            Bit_Remarks(i) = NewRemarks()
            TableLayoutPanel1.Controls.Add(BitLamp(i), 0, i + 1)
            TableLayoutPanel1.Controls.Add(Bit_Remarks(i), 2, i + 1)
            DT_(i) = New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .ForeColor = Color.White}
            DT_Lamp(i) = New PLCNumInput With {.Dock = DockStyle.Fill}
            DT_Remarks(i) = NewRemarks()
            TableLayoutPanel9.Controls.Add(DT_(i), 0, i + 1)
            TableLayoutPanel9.Controls.Add(DT_Lamp(i), 1, i + 1)
            TableLayoutPanel9.Controls.Add(DT_Remarks(i), 3, i + 1)
            TC_(i) = New PLCLamp1 With {.Dock = DockStyle.Fill, .Margin = New Padding(2)}
            ' Set and elapsed values are capped at UShort.MaxValue (65535), so neither field
            ' accepts a value beyond 16 bits.
            TCS_Lamp(i) = New PLCNumInput With {.Dock = DockStyle.Fill, .Type = Module1.Data_Type.T_SV, .MaxNum = UShort.MaxValue}
            TCE_Lamp(i) = New PLCNumInput With {.Dock = DockStyle.Fill, .Type = Module1.Data_Type.T_EV, .MaxNum = UShort.MaxValue}
            TC_Remarks(i) = NewRemarks()
            TableLayoutPanel7.Controls.Add(TC_(i), 0, i + 1)
            TableLayoutPanel7.Controls.Add(TCS_Lamp(i), 1, i + 1)
            TableLayoutPanel7.Controls.Add(TCE_Lamp(i), 2, i + 1)
            TableLayoutPanel7.Controls.Add(TC_Remarks(i), 4, i + 1)
        Next
        ' Setting SelectedIndex to 0 needs each combo box to hold at least one item, or WinForms
        ' throws ArgumentOutOfRangeException.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        DT_U.Checked = True
        PLC.IOFormCheck3(Me)
        ' The handler is attached only when DoWork exists. FormClosed detaches the same handler,
        ' so a closed form stops getting TimeComplete calls.
        If PLC.DoWork IsNot Nothing Then AddHandler PLC.DoWork.TimeComplete, AddressOf TimeComplete
    End Sub

    ''' <summary>
    ''' Remark labels on every page come from here. AutoEllipsis trims long remarks to the cell
    ''' width.
    ''' </summary>
    Private Shared Function NewRemarks() As Label
        Return New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .AutoEllipsis = True, .ForeColor = Color.White}
    End Function

    Private Sub IOForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If PLC.DoWork IsNot Nothing Then RemoveHandler PLC.DoWork.TimeComplete, AddressOf TimeComplete
    End Sub
End Class
End Namespace
