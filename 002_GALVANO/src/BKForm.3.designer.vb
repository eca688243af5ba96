Namespace GALVANO
Partial Class BKForm
    Inherits PLCForm

    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput7 As GALVANO.PLCNumInput
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput8 As GALVANO.PLCNumInput
    Friend WithEvents MyComboBox1 As GALVANO.MyComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents MyComboBox2 As GALVANO.MyComboBox
    Friend WithEvents PlcNumInput17 As GALVANO.PLCNumInput
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Base As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput3 As GALVANO.PLCNumInput
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput2 As GALVANO.PLCNumInput
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput1 As GALVANO.PLCNumInput
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents 银胶 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput18 As GALVANO.PLCNumInput
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput19 As GALVANO.PLCNumInput
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput160 As GALVANO.PLCNumInput
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MyComboBox3 As GALVANO.MyComboBox
    Friend WithEvents FPC As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput20 As GALVANO.PLCNumInput
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ITO As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label49 As System.Windows.Forms.Label
End Class
End Namespace
