' Holds the state and events of a dispensing controller: command keyword tables, axis handles and
' WMX3 API objects, stored positions, and per-axis Go coordinate lists. Changing CurMark drives
' notification. A new mark value can raise RunStart once, when it reaches RunStartNum, and then
' always raises MarkChange. The private On helpers wrap the RaiseEvent calls, and OnRunStop also
' clears the pending start mark.
Imports System.Threading
Imports Garretor.Motion.TrajectoryPlannings
Imports Garretor.Core.Geometry2D
Imports System.Windows.Forms
Imports Garretor.Motion.TaskInfo
Imports Garretor.Vision

Namespace GALVANO
Partial Public Class Dispensing
	Public Event DisStart As DisStartEventHandler '点胶开始事件
	Public Event RunStart As RunStartEventHandler '运行开始事件
    Public Event RunStop As RunStopEventHandler  '运行停止事件
    Public Event RunComplete As RunCompleteEventHandler  '运行完成事件
    Public Event MarkChange As MarkChangeEventHandler  '运行Mark

#Region "点胶属性"
    ''' <summary>
    ''' Keyword table aligned by index with CmdStrE, so the end marker for CmdStr(i) is CmdStrE(i),
    ''' which is the keyword plus "_END". Both tables hold 34 entries, and "GF" sits at indexes 7
    ''' and 15, so an index search that stops at the first hit returns 7.
    ''' </summary>
    Public Shared CmdStr() As String = {"A", "AM", "E", "ED", "F", "SP", "GS", "GF", "CTS", "GA", "GB", "PAC", "CYA", "CY", "TMD", "GF", "GM", "WT", "OG", "OT", "ANG", "ACC", "DCC", "SCC", "WTIN", "DELAYOFF", "SETON", "SETOFF", "PULSEADD", "INPUT", "OUTPUT", "AIO_OFFSET", "ARC", "ARC_START"}
    Public Shared CmdStrE() As String = {"A_END", "AM_END", "E_END", "ED_END", "F_END", "SP_END", "GS_END", "GF_END", "CTS_END", "GA_END", "GB_END", "PAC_END", "CYA_END", "CY_END", "TMD_END", "GF_END", "GM_END", "WT_END", "OG_END", "OT_END", "ANG_END", "ACC_END", "DCC_END", "SCC_END", "WTIN_END", "DELAYOFF_END", "SETON_END", "SETOFF_END", "PULSEADD_END", "INPUT_END", "OUTPUT_END", "AIO_OFFSET_END", "ARC_END", "ARC_START_END"}

    Public DefaultValue As My_Default
    Private _Mode As TableMode
    Public ReadOnly Property CalibrationPath() As String
        Get
            ' Joins the application's product name with the decimal text of iDMC, so a product
            ' named P with iDMC 1 yields "P1". The result depends on the axis mode held when it is
            ' read.
            Return "" & Application.ProductName & "" & CStr(iDMC)
        End Get
    End Property
    Public Property Mode() As TableMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As TableMode)
            _Mode = value
        End Set
    End Property
    Public Property CurMark() As Integer
        Get
            Return MyCurMark
        End Get
        Set(ByVal value As Integer)
            ' Assigning the value already held does nothing, so a repeated mark raises neither
            ' event.
            If MyCurMark <> value Then
                MyCurMark = value
                '要在启动标记编号
                If RunStartNum > 0 AndAlso CurMark >= RunStartNum Then
                    RunStartNum = -1
                    OnRunStart()
                End If
                OnMarkChange()
            End If
        End Set
    End Property
    Public Property Go() As Boolean
        Get
            Return _Go
        End Get
        Set(ByVal value As Boolean)
            _Go = value
        End Set
    End Property
    Public Property Go_X() As List(Of Double)
        Get
            Return _Go_X
        End Get
        Set(ByVal value As List(Of Double))
            _Go_X = value
        End Set
    End Property
    Public Property Go_Y() As List(Of Double)
        Get
            Return _Go_Y
        End Get
        Set(ByVal value As List(Of Double))
            _Go_Y = value
        End Set
    End Property
    Public Property Go_Z() As List(Of Double)
        Get
            Return _Go_Z
        End Get
        Set(ByVal value As List(Of Double))
            _Go_Z = value
        End Set
    End Property
    Public Property Go_A() As List(Of Double)
        Get
            Return _Go_A
        End Get
        Set(ByVal value As List(Of Double))
            _Go_A = value
        End Set
    End Property
    Public Property Go_B() As List(Of Double)
        Get
            Return _Go_B
        End Get
        Set(ByVal value As List(Of Double))
            _Go_B = value
        End Set
    End Property
    Public Property Go_C() As List(Of Double)
        Get
            Return _Go_C
        End Get
        Set(ByVal value As List(Of Double))
            _Go_C = value
        End Set
    End Property
    Public Property Go_Num() As Integer
        Get
            Return _Go_Num
        End Get
        Set(ByVal value As Integer)
            _Go_Num = value
        End Set
    End Property
    Private _Go As Boolean
    ''' <summary>
    ''' Each coordinate list starts empty rather than Nothing, but the public setters accept any
    ''' list, including Nothing.
    ''' </summary>
    Private _Go_X As New List(Of Double)
    Private _Go_Y As New List(Of Double)
    Private _Go_Z As New List(Of Double)
    Private _Go_A As New List(Of Double)
    Private _Go_B As New List(Of Double)
    Private _Go_C As New List(Of Double)
    Private _Go_Num As Integer
    Private _Go_Type As Integer  '0单独整列;1单独整行;2圆整列;3圆整行;4三角整列;5三角整行;6矩形整列;7矩形整行
    Private _Go_MoveOffsetSelect As Integer '0-2补偿偏置选择，3不执行偏置
    Public UpData As Boolean

    Public ImportEn As Boolean  '单独导入使能


    Private _VisionSimulation As Boolean
    Private _AOI_Simulation As Boolean
    Public iDMC As Integer '运行轴模式
    Public AxisX As Wmx_Axis
    Public AxisY As Wmx_Axis
    Public AxisZ As Wmx_Axis
    Public AxisC As Wmx_Axis
    Public AxisA As Wmx_Axis
    Public AxisB As Wmx_Axis

    Public ProgramNum As Integer '程序编号
    Public NeedleLength As Double  '针头长度
    Public AxisC_StartAngle As Double

    '机台精度
    Private MyMachinePrecision As Double
    Public OriginOffset As BaseStructure.XYZPosition     '原点偏置
    Private MyBusy As Boolean
    Private ContinueNum As Integer
    Public OriginPos As BaseStructure.XYZCPosition '下降开始Z坐标  轴原点坐标
    Friend OriginPos1 As BaseStructure.XYZCPosition  '轴原点坐标
    Private _WaitPos_Z As Double  '等待Z坐标
    Private _DisPos_Z As Double  '点胶Z坐标
    Public Altimetry_offset As BaseStructure.XYPosition '测高补偿
    Private ALM_Code_Temp As DJ_ALM   '报警代码
    Private ArcReverse_Temp As Boolean
    Private SubAddr As Integer ''调用地址
    Public Barrier As Barrier
    Friend Temp_Obj As Object
    ''' <summary>
    ''' Shared, so one Mutex instance serves every Dispensing object in the process.
    ''' </summary>
    Friend Shared ReadMu As New Mutex
    Friend ReadBusy As Integer


    Private H As Integer
    Private Start As Boolean
    Public StartDot As DJ_Position
    Friend EndDot As DJ_Position
    Private VisionDot As DJ_Position
    Private DJINIT As DJ_Init
    Public InitAxisPos As TrajectoryPlanning.XYZABC
    Friend TableRowsCount As Integer
    Private ArrayClass As UInt16
    Private FlagNum As Integer
    Private CCD_Num As Integer
    Public CCD_Pos As CCDPosition
    Public Camera As Camera
    Public CameraNum As Integer    '全部使用的相机数量
    Public RotateCenPos As BaseStructure.XYPosition '旋转中心坐标
    Public Wmx3Lib As WMX3ApiCLR.WMX3Api
    Public CoreMotion As WMX3ApiCLR.CoreMotion
    Public AdvancedMotion As WMX3ApiCLR.AdvancedMotion

    Private EN_Temp As Boolean
    Private ValveEN_Temp As Boolean '阀门使用
    Private Waiting_Temp As Boolean
    Private OnlyVision_Temp As Boolean
#End Region

    Private Sub OnDisStart()
        RaiseEvent DisStart(Me)
    End Sub
    Private Sub OnRunComplete()
        ' Handlers receive ALM_Code as it stands at the moment completion is reported.
        RaiseEvent RunComplete(Me, ALM_Code)
    End Sub
    Private Sub OnRunStart()
        RaiseEvent RunStart(Me)
    End Sub
    Private Sub OnRunStop()
        ' Clearing RunStartNum before raising RunStop cancels a pending start mark, so a later
        ' CurMark change cannot raise RunStart after a stop.
        RunStartNum = -1
        RaiseEvent RunStop(Me)
    End Sub
    Private Sub OnMarkChange()
        RaiseEvent MarkChange(Me, CurMark)
    End Sub
End Class
End Namespace
