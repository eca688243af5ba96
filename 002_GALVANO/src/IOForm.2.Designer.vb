Namespace GALVANO
Partial Class IOForm
    Inherits GALVANO.PLCForm

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Bit_Label As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents VScrollBar3 As System.Windows.Forms.VScrollBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents VScrollBar2 As System.Windows.Forms.VScrollBar
    Friend WithEvents TableLayoutPanel100 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DT_U As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DT_S As System.Windows.Forms.RadioButton
    Friend WithEvents DT_DF As System.Windows.Forms.RadioButton
    Friend WithEvents DT_D As System.Windows.Forms.RadioButton
    Friend WithEvents DT_F As System.Windows.Forms.RadioButton
    Friend WithEvents DT_L As System.Windows.Forms.RadioButton
    Friend WithEvents Reg_Label As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MyComboBox2 As GALVANO.MyComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents AccLabel As System.Windows.Forms.Label
    Friend WithEvents Acc As GALVANO.MyTextBox_
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Remarks As GALVANO.MyTextBox_
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DT_ULng As System.Windows.Forms.RadioButton
    Friend WithEvents DT_Lng As System.Windows.Forms.RadioButton
    Friend WithEvents Servo_On As System.Windows.Forms.RadioButton
    Friend WithEvents INP As System.Windows.Forms.RadioButton
    Friend WithEvents ALM As System.Windows.Forms.RadioButton
    Friend WithEvents EL_P As System.Windows.Forms.RadioButton
    Friend WithEvents EL_N As System.Windows.Forms.RadioButton
    Friend WithEvents Home_OK As System.Windows.Forms.RadioButton
    Friend WithEvents Busy As System.Windows.Forms.RadioButton
    Friend WithEvents Homeing As System.Windows.Forms.RadioButton
    Friend WithEvents JOG_Fast_0 As System.Windows.Forms.RadioButton
    Friend WithEvents JOG_P As System.Windows.Forms.RadioButton
End Class
End Namespace
