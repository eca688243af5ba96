Namespace GALVANO
Partial Public Class IOForm
    Inherits GALVANO.PLCForm

    Friend WithEvents JOG_N As RadioButton
    Friend WithEvents Emg As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents TableLayoutPanel13 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel14 As TableLayoutPanel
    Friend WithEvents Speed As MyLabel
    Friend WithEvents TargetEndPos As MyLabel
    Friend WithEvents Position As MyLabel
    Friend WithEvents EncoderPos As MyLabel
    Friend WithEvents RunState As MyLabel
    Friend WithEvents DotRun00 As RadioButton
    Friend WithEvents DotRun01 As RadioButton
    Friend WithEvents DotRun02 As RadioButton
    Friend WithEvents DotRun03 As RadioButton
    Friend WithEvents DotRun04 As RadioButton
    Friend WithEvents DotRun05 As RadioButton
    Friend WithEvents DotRun06 As RadioButton
    Friend WithEvents DotRun07 As RadioButton
    Friend WithEvents DotRun08 As RadioButton
    Friend WithEvents DotRun09 As RadioButton
    Friend WithEvents DotRun10 As RadioButton
    Friend WithEvents DotRun11 As RadioButton
    Friend WithEvents DotRun12 As RadioButton
    Friend WithEvents DotRun13 As RadioButton
    Friend WithEvents DotRun14 As RadioButton
    Friend WithEvents DotRun15 As RadioButton
    Friend WithEvents DotFlag00 As RadioButton
    Friend WithEvents DotFlag01 As RadioButton
    Friend WithEvents DotFlag02 As RadioButton
    Friend WithEvents DotFlag03 As RadioButton
    Friend WithEvents DotFlag04 As RadioButton
    Friend WithEvents DotFlag05 As RadioButton
    Friend WithEvents DotFlag06 As RadioButton
    Friend WithEvents DotFlag07 As RadioButton
    Friend WithEvents DotFlag08 As RadioButton
    Friend WithEvents DotFlag09 As RadioButton
    Friend WithEvents DotFlag10 As RadioButton
    Friend WithEvents DotFlag11 As RadioButton
    Friend WithEvents DotFlag12 As RadioButton
    Friend WithEvents DotFlag13 As RadioButton
    Friend WithEvents DotFlag14 As RadioButton
    Friend WithEvents DotFlag15 As RadioButton
    Friend WithEvents TableLayoutPanel16 As TableLayoutPanel
    Friend WithEvents Vel15 As Label
End Class
End Namespace
