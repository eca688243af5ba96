Namespace GALVANO
    Partial Class NT60Form
        Inherits PLCForm

        Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
        Friend WithEvents GroupBox3 As GroupBox
        Friend WithEvents TableLayoutPanel11 As TableLayoutPanel
        Friend WithEvents Label7 As Label
        Friend WithEvents Label13 As Label
        Friend WithEvents Label8 As Label
        Friend WithEvents Label14 As Label
        Friend WithEvents Label3 As Label
        Friend WithEvents Label5 As Label
        Friend WithEvents GroupBox18 As GroupBox
        Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
        Friend WithEvents Label122 As Label
        Friend WithEvents Label120 As Label
        Friend WithEvents Label123 As Label
        Friend WithEvents PlcButton1 As MyButton
        Friend WithEvents PlcButton2 As MyButton
        Friend WithEvents PlcButton3 As MyButton
        Friend WithEvents GroupBox4 As GroupBox
        Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
        Friend WithEvents Label11 As Label
        Friend WithEvents Label12 As Label
        Friend WithEvents Label107 As Label
        Friend WithEvents Label31 As Label
        Friend WithEvents Label10 As Label
        Friend WithEvents Label106 As Label
        Friend WithEvents Label30 As Label
        Friend WithEvents GroupBox1 As GroupBox
        Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
        Friend WithEvents AlmCode As MyLabel
        Friend WithEvents EncoderPos As MyLabel
        Friend WithEvents Servo_On As MyRadioButton
        Friend WithEvents Homeing As RadioButton
        Friend WithEvents JOG_Fast_0 As RadioButton
        Friend WithEvents JOG_P As RadioButton
        Friend WithEvents JOG_N As RadioButton
        Friend WithEvents INP As RadioButton
        Friend WithEvents ALM As RadioButton
        Friend WithEvents EL_P As RadioButton
        Friend WithEvents EL_N As RadioButton
        Friend WithEvents Home_OK As RadioButton
        Friend WithEvents Speed As MyLabel
        Friend WithEvents TargetEndPos As MyLabel
        Friend WithEvents Position As MyLabel
        Friend WithEvents ActualPos As MyLabel
        Friend WithEvents Busy As RadioButton
    End Class
End Namespace
