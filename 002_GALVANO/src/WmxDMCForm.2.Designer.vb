Namespace GALVANO
Partial Class WmxDMCForm
    Inherits GALVANO.PLCForm

    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents Label107 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label106 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents GroupBox18 As GroupBox
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Label122 As Label
    Friend WithEvents Label120 As Label
    Friend WithEvents Label121 As Label
    Friend WithEvents Label123 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Position As MyLabel
    Friend WithEvents Speed As MyLabel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ZERO As MyButton
    Friend WithEvents Label10 As Label
    Friend WithEvents Home_Pos As MyNumericUpDown
    Friend WithEvents Home_Acc As MyNumericUpDown
    Friend WithEvents Home_Vel As MyNumericUpDown
    Friend WithEvents Acc As MyNumericUpDown
    Friend WithEvents RatioDenominator As MyNumericUpDown
    Friend WithEvents RatioNumerator As MyNumericUpDown
    Friend WithEvents Unit As MyComboBox
    Friend WithEvents RLimit_D As MyNumericUpDown
    Friend WithEvents RLimit_U As MyNumericUpDown
    Friend WithEvents JOG_Slow As MyNumericUpDown
    Friend WithEvents JOG_Fast As MyNumericUpDown
End Class
End Namespace
