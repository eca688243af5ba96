' Holds the designer-generated half of a PLCForm-derived form: it declares the form's controls as
' WithEvents fields, two private fields, and a Dispose override that releases the designer's
' component container before the base form cleans up.
Imports System.Threading
Imports System.Windows.Forms
Imports Garretor.App.WMX3.DMC

Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WmxDMCForm
    Inherits PLCForm
    Dim MyLoad As Boolean = False
    Dim Z As Int32

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False, managed components are left alone and only the base cleanup
            ' runs; AndAlso short-circuits, so a form with no container never dereferences
            ' Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any handler with a Handles clause on it is rebound
    ''' whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents ComboBox1 As MyComboBox
    Friend WithEvents Home_Mode As MyComboBox
    Friend WithEvents Homeing As RadioButton
    Friend WithEvents ALM As RadioButton
    Friend WithEvents INP As RadioButton
    Friend WithEvents EL_P As RadioButton
    Friend WithEvents EL_N As RadioButton
    Friend WithEvents JOG_P As RadioButton
    Friend WithEvents JOG_N As RadioButton
    Friend WithEvents JOG_Fast_0 As RadioButton
    Friend WithEvents Servo_On As MyRadioButton
    Friend WithEvents TableLayoutPanel11 As TableLayoutPanel
    Friend WithEvents Remarks As MyTextBox_
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Max_Vel As MyNumericUpDown
    Friend WithEvents Label14 As Label
    Friend WithEvents ActualPos As MyLabel
    Friend WithEvents PlcButton1 As PLCButton
    Friend WithEvents PlcButton2 As PLCButton
    Friend WithEvents PlcButton3 As PLCButton
    Friend WithEvents Stop_ As MyButton
    Friend WithEvents 回零 As MyButton
    Friend WithEvents RunState As MyLabel
    Friend WithEvents REL_P As RadioButton
    Friend WithEvents REL_N As RadioButton
    Friend WithEvents TargetEndPos As MyLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TypeLabel As Label
    Friend WithEvents Home_OK As RadioButton
    Friend WithEvents Emg As RadioButton
    Friend WithEvents Busy As RadioButton
    Friend WithEvents EncoderPos As MyLabel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents AlmCode As MyLabel
    Friend WithEvents Label18 As Label
    Friend WithEvents HomeShiftDistance As MyNumericUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TurnDistance As MyNumericUpDown
    Friend WithEvents Label5 As Label
End Class
End Namespace
