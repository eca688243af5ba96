' Declares the fields of a designer-generated WinForms user control for editing a list of
' dispensing commands. The control holds a grid of rows (ID, command, parameter), a context menu
' and toolbar of edit and view actions, and a status strip. An ElementHost embeds WPF content,
' which the Media3D and Helix contour fields feed. One private editor object is declared per
' command kind, and ReadOnly lists collect arrays, subroutines and 3D contours.
Imports System.Windows.Media.Media3D
Imports HelixToolkit.Wpf
Imports Vision

Namespace GALVANO
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The three timers are declared WithEvents, so handlers can attach to their Tick events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 新建ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 移动到ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上移ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 剪切ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 恢复ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入剪贴板ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重做ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents 自适应 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 放大 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 缩小 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The grid's columns are kept as fields so code can reach them by name, not by column index.
    ''' </summary>
    Friend WithEvents 参数DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents DotTableDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CommandDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 子程序结束ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 调用子程序ToolStripMenuItem1 As ToolStripMenuItem
    ''' <summary>
    ''' Hosting WPF content inside a WinForms UserControl needs this ElementHost, since the
    ''' ModelVisual3D and contour fields below are WPF types.
    ''' </summary>
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents 显示对象 As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator

#Region "窗体/控件  事件"


    ''' <summary>
    ''' The delegate type CopyToDisEventHandler fixes what a handler receives. Subscribers attach
    ''' with AddHandler or a Handles clause on a WithEvents reference.
    ''' </summary>
    Public Event CopyToDis As CopyToDisEventHandler

#End Region

#Region "变量"

    ''' <summary>
    ''' Enum.GetValues returns an untyped Array, so Cast turns it into a typed sequence. The list
    ''' then starts with every DJ_Type member, ordered by underlying value. For example, an enum of
    ''' five members gives five entries.
    ''' </summary>
    Public EditStr As New List(Of Dispensing.DJ_Type)([Enum].GetValues(GetType(Dispensing.DJ_Type)).Cast(Of Dispensing.DJ_Type)())
    Public CCM As Boolean

    Public Model As ModelContour3D

    ''' <summary>
    ''' Unlike Model and NeedleModel, which stay Nothing until assigned, this visual is created when
    ''' the control is constructed.
    ''' </summary>
    Private PanleModel As New ModelVisual3D

    Public NeedleModel As ModelVisual3D

    Public Position As Integer
    Public MaxSpeed As Double

    Public jz As BaseStructure.XYPosition

    Public IC_EN As Boolean, FPC_EN As Boolean, Vision_EN As Boolean, AOI_EN As Boolean

    ''' <summary>
    ''' Starts as an empty list. Being a public field, it can be replaced or filled from outside the
    ''' control.
    ''' </summary>
    Public CopyStr As New List(Of UInteger)

    Public Auto_Type As Type

    Public DefaultValue As Dispensing.My_Default

    Public UDNegative_EN As Boolean

    Public UserDJ As _User

    Public AutoWork As Work

    ''' <summary>
    ''' At class level, Dim declares a Private field, just as the explicit Private declarations do.
    ''' </summary>
    Dim PasteStr As String

    Dim LoadComp As Boolean

    Dim RoiMove As Boolean

#End Region


    Dim MyShowRunCurve As Boolean

#Region "点胶控件"

    ''' <summary>
    ''' Each editor field shares its type's name, which VB permits. All of these editors are Nothing
    ''' until assigned.
    ''' </summary>
    Private InterfaceSetMoveSelect As InterfaceSetMoveSelect

    Private InterfaceMove As InterfaceMove

    Private InterfaceStart As InterfaceStart

    Private InterfaceEnd As InterfaceEnd

    Private InterfaceLine As InterfaceLine

    Private InterfaceLines As InterfaceLines

    Private InterfaceGroupLine As InterfaceGroupLine

    Private InterfaceDot As InterfaceDot

    Private InterfaceDelay As InterfaceDelay

    Private InterfaceActuate As InterfaceActuate

    Private InterfaceOut As InterfaceOut

    Private InterfaceIn As InterfaceIn

    Private InterfaceAxisWait As InterfaceAxisWait

    Private InterfaceArc_Pass As InterfaceArc_Pass
    Private InterfaceArc_Cen As InterfaceArc_Cen

    Private InterfaceCurve As InterfaceCurve

    Private InterfaceAxisRun As InterfaceAxisRun

    Private InterfaceAxisStop As InterfaceAxisStop

    Private InterfaceVision As InterfaceVision

    Private InterfaceCalculate As InterfaceCalculate

    Private InterfaceAoi As InterfaceAoi

    Private InterfaceAltimetry As InterfaceAltimetry

    Private InterfaceAction As InterfaceAction

    Private InterfaceArray As InterfaceArray

    Private InterfaceArrayEnd As InterfaceArrayEnd

    Private InterfaceGoto As InterfaceGoto

    Private InterfacePause As InterfacePause

    Private InterfaceCounter As InterfaceCounter

    Private InterfaceJudge As InterfaceJudge

    Private InterfaceSub As InterfaceSub

    Private InterfaceSubEnd As InterfaceSubEnd

    Private InterfaceCallSub As InterfaceCallSub

    Private InterfaceProEnd As InterfaceProEnd

#End Region

    ''' <summary>
    ''' Backing store for a busy flag. It starts False, as every Boolean field does.
    ''' </summary>
    Private _Busy As Boolean

    ''' <summary>
    ''' ReadOnly fixes only the list reference. Items can still be added or cleared, but the field
    ''' cannot be pointed at a new list after construction.
    ''' </summary>
    Private ReadOnly DJ_Array As New List(Of Dispensing.DJ_Array)

    Private ReadOnly DJ_ArrayEnd As New List(Of Dispensing.DJ_ArrayEnd)

    Private ReadOnly DJ_SubList As New List(Of Dispensing.DJ_Sub)

    ''' <summary>
    ''' Point, line, polyline and curve contours are kept in separate lists, one per Helix contour
    ''' type, so each kind can be enumerated without type checks.
    ''' </summary>
    Private ReadOnly PointList As New List(Of PointContour3D)
    Private ReadOnly LineList As New List(Of LineContour3D)
    Private ReadOnly PolylineList As New List(Of PolylineContour3D)
    Private ReadOnly CurveList As New List(Of CurveContour3D)

End Class
End Namespace
