Namespace GALVANO
Partial Class BKForm
    Inherits PLCForm

    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents Vision As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label10 As Label
    Friend WithEvents PlcNumInput21 As PLCNumInput
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Mark_X As PLCNumInput
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Mark_Y As PLCNumInput
    Friend WithEvents IC As GroupBox
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents PlcNumInput15 As PLCNumInput
    Friend WithEvents Label13 As Label
    Friend WithEvents PlcNumInput13 As PLCNumInput
    Friend WithEvents Label14 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents PlcNumInput14 As PLCNumInput
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents PlcNumInput4 As PLCNumInput
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents Label29 As Label
    Friend WithEvents PlcNumInput9 As PLCNumInput
    Friend WithEvents Label30 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents PlcNumInput10 As PLCNumInput
    Friend WithEvents Label34 As Label
    Friend WithEvents PlcNumInput12 As PLCNumInput
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents PlcNumInput11 As PLCNumInput
    Friend WithEvents Label38 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents PlcNumInput5 As PLCNumInput
    Friend WithEvents Label43 As Label
    Friend WithEvents PlcNumInput6 As PLCNumInput
    Friend WithEvents Label27 As Label
End Class
End Namespace
