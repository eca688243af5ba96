Imports System.Windows.Forms

Namespace GALVANO
Partial Class NT60Form
    Inherits PLCForm

    Friend WithEvents 回零 As MyButton
    Friend WithEvents Stop_ As MyButton
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents ComboBox1 As MyComboBox
    Friend WithEvents Remarks As MyTextBox_
    Friend WithEvents Label28 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Subdivide As MyTextBox
    Friend WithEvents MaxVel As MyTextBox
    Friend WithEvents Acc As MyTextBox
    Friend WithEvents Dec As MyTextBox
    Friend WithEvents TurnDistance As MyTextBox
    Friend WithEvents Home_HighVel As MyTextBox
    Friend WithEvents Home_SolwVel As MyTextBox
    Friend WithEvents Home_Acc As MyTextBox
    Friend WithEvents HomeOffset As MyTextBox
    Friend WithEvents Home_Mode As MyComboBox
    Friend WithEvents TrackingErr As MyLabel
    Friend WithEvents Label20 As Label
    Friend WithEvents MotorDir As MyTextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents JOG_Fast As MyTextBox
    Friend WithEvents JOG_Acc As MyTextBox
    Friend WithEvents JOG_Dec As MyTextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents JOG_Slow As MyTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents BusVoltage As MyLabel
End Class
End Namespace
