' Declares nested types for the DisControl user control: two delegate signatures, private
' structures for command rows, line segments and row tables, and enums for execution type and
' direction; it holds no executable logic.
Imports System.Math
Imports AdvancedMotion
Imports AdvancedMotionApi
Imports AdvancedMotionApi.AdvancedMotionException
Imports HelixToolkit.Wpf
Imports Garretor.Localization
Imports Garretor.Motion.TrajectoryPlanning
Imports Garretor.Motion.TrajectoryPlanning.TrajectoryPlanning
Imports Garretor.VisionCore.Common
Imports QT.VisionWindow.IVision
Imports Vision
Imports Visualization
Imports WMX3ApiCLR
Imports LOG
Imports KeyenceLJGo.LJG
Namespace GALVANO
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

#Region "运动控制"
    ''' <summary>
    ''' Signature for a parameterless step that reports success or failure.
    ''' </summary>
    Public Delegate Function Work() As Boolean

    ''' <summary>
    ''' Handler signature passing the source control plus two integer values.
    ''' </summary>
    Public Delegate Sub CopyToDisEventHandler(Control As DisControl, CopyNum As Integer, EditNum As Integer)

#Region "外部变量"

#End Region
#Region "延时"

#End Region
#End Region

#Region "辅助"

#Region "位置结构体"
    Private Structure DJData
        Public ID As Integer
        Public Command As String
    End Structure
    Private Structure GroupLINE
        Public Count As Integer
        Public START_X As Double
        Public START_Y As Double
        Public END_X As Double
        Public END_Y As Double
    End Structure
    ''' <summary>
    ''' The Rows array is Nothing until assigned, so it must be created before indexing.
    ''' </summary>
    Private Structure Table
        Dim Rows() As DJData
    End Structure
#End Region

#Region "执行类型"

    ''' <summary>
    ''' Null = 0 is the default value of an unassigned Type variable.
    ''' </summary>
    Public Enum Type
        Null = 0
        Vision = 1
        IC_PicoDot = 2
        IC_Pin = 3
        FPC_PicoDot = 4
        FPC_Pin = 5
        Ag_Dot = 6
        Ag_LineUP = 7
        Ag_LineDown = 8
        Ag_Line = 9
        TV = 10
        Eexternal = 11

    End Enum
    ''' <summary>
    ''' UShort backing with members valued 0 to 3.
    ''' </summary>
    Public Enum DirType As UShort
        上 = 0
        下 = 1
        左 = 2
        右 = 3
    End Enum
#End Region

#End Region
End Class
End Namespace
