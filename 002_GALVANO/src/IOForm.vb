Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class IOForm
    Inherits PLCForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events with Handles clauses,
    ''' and assigning a new control to a field moves those handlers to it; Friend also lets other
    ''' code in the assembly reach each control.
    ''' </summary>
    Friend WithEvents Note13 As System.Windows.Forms.Label
    Friend WithEvents Note14 As System.Windows.Forms.Label
    Friend WithEvents Note15 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TableLayoutPanel places its child controls in the cells of a grid of rows and columns, so
    ''' moving a control means changing its row and column, not its location.
    ''' </summary>
    Friend WithEvents TableLayoutPanel17 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' A NumericUpDown holds a Decimal Value that it keeps between its Minimum and Maximum.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PlcNumShow1 As PLCNumShow
    ''' <summary>
    ''' RadioButtons in the same container clear each other, so at most one of them in that
    ''' container is checked at a time.
    ''' </summary>
    Friend WithEvents R_EL_N As System.Windows.Forms.RadioButton
    Friend WithEvents R_EL_P As System.Windows.Forms.RadioButton
    Friend WithEvents ActualPos As MyLabel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TurnDistance As MyTextBox_
    Friend WithEvents TurnDistance_pls As System.Windows.Forms.Label

    ''' <summary>
    ''' Friend access lets other code in this assembly read and set this value. A Short holds -32768
    ''' to 32767 and starts at 0.
    ''' </summary>
    Friend AxisNum As Short
End Class
End Namespace
