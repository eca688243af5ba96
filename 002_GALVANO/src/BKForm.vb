' Declares the window's controls as WithEvents fields on a designer-generated partial form derived
' from PLCForm, together with public stage-enable flags and two size limits that the code opening
' the form sets before showing it. The constructor runs InitializeComponent, and Dispose releases
' the component container before handing off to the base form.
Imports System.ComponentModel
Imports Garretor.QuintinVision

Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BKForm
    Inherits PLCForm

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events, and assigning a
    ''' new control to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput16 As PLCNumInput
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents PlcComboBox1 As PLCComboBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents PlcComboBox2 As PLCComboBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents PlcComboBox5 As PLCComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput22 As PLCNumInput
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MyComboBox4 As MyComboBox
    Friend WithEvents PlcComboBox6 As PLCComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Mark_Z As PLCNumInput
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput23 As PLCNumInput
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput24 As PLCNumInput
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents PlcNumInput25 As PLCNumInput
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label

    ''' <summary>
    ''' These flags start False, so each stage counts as disabled unless the opener (DJForm, from
    ''' AppDATA.ini [Panel]) sets it.
    ''' </summary>
    Public Vision_EN As Boolean
    Public Ag_EN As Boolean
    Public IC_EN As Boolean
    Public FPC_EN As Boolean
    ''' <summary>
    ''' LRCenPos_EN is the one flag initialised True, so it reads as enabled unless the opener
    ''' clears it.
    ''' </summary>
    Public LRCenPos_EN As Boolean = True
    Public UDCenPos_EN As Boolean
    Public UDNegative_EN As Boolean
    ''' <summary>
    ''' Max_L and Max_W each default to 200 until a caller assigns them.
    ''' </summary>
    Public Max_L As Double = 200
    Public Max_W As Double = 200

    ''' <summary>
    ''' This is the only constructor; put any extra setup after InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose still runs if components.Dispose throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True). It is
            ' skipped when it is Nothing, which happens when no component was added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
