' Holds the settings and runtime state of one dispensing program, and gives each instance its own
' WMX3 device and path-interpolation lookahead buffer. The constructor sets default axis ranges
' and allocates the point arrays. It then derives the index iDMC and uses that one number as the
' mutex name, the device name and the lookahead buffer channel. The buffer is created or rebuilt
' and the path is cleared. The properties store sub-program counts, travel limits, heights and
' simulation flags, while Pause_Run and Resume_Run stop or restart that buffer according to its
' reported state. Both act only while Busy, which follows the worker thread th running
' ContinueMove.
Imports System.Threading
Imports HelixToolkit.Wpf
Imports Garretor.Motion.TrajectoryPlannings
Imports WMX3ApiCLR

Namespace GALVANO
Partial Public Class Dispensing


    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 15 flags, indexed 0 to 14.
    ''' </summary>
    Private S(14) As Boolean

    ''' <summary>
    ''' 运行初始行
    ''' </summary>
    Private RunStartNum As Integer = -1
    Private MyCurMark As Integer = -1

#Region "计时器"
    Private CCD_Pos_Num As Integer = 0
#End Region

#Region "解释区"

#End Region


    Public Name As String = ""
    Public Obj_UpdateEN As Boolean = True
    Public Property Go_Type As Integer
        Get
            Return _Go_Type
        End Get
        Set(value As Integer)
            _Go_Type = value
        End Set
    End Property

    Public Property Go_MoveOffsetSelect As Integer
        Get
            Return _Go_MoveOffsetSelect
        End Get
        Set(value As Integer)
            _Go_MoveOffsetSelect = value
        End Set
    End Property

    Private Shared _StartNum As Integer
    ''' <summary>
    ''' Shared by every instance; the constructor adds it to PLC.Dis.Count to get iDMC, so it must
    ''' be set before an instance is constructed.
    ''' </summary>
    Public Shared Property StartNum As Integer
        Get
            Return _StartNum
        End Get
        Set(value As Integer)
            _StartNum = value
        End Set
    End Property

    Private UseNum_Temp As Byte = 0
    ''' <summary>
    ''' Selected sub-program index; it is only accepted when it lies inside 0 to SubNo-1.
    ''' </summary>
    Public Property UseNum As Byte
        Get
            Return UseNum_Temp
        End Get
        Set(value As Byte)
            ' Out-of-range or unchanged values are dropped without error, and UpData is raised
            ' only on a real change. With three SubStr entries, SubNo is 3: setting 2 is stored
            ' and flags UpData, while setting 3 leaves the current value in place.
            If value < SubNo AndAlso UseNum <> value Then
                UseNum_Temp = value
                UpData = True
            End If
        End Set
    End Property

    Private EditNum_Temp As Byte = 0
    ''' <summary>
    ''' Same range rule as UseNum, but a change here does not raise UpData.
    ''' </summary>
    Public Property EditNum As Byte
        Get
            Return EditNum_Temp
        End Get
        Set(value As Byte)
            If EditNum_Temp <> value AndAlso value < SubNo Then
                EditNum_Temp = value
            End If
        End Set
    End Property


#Region "补充"

    Private _SubStr As New Generic.List(Of String)
    Public Property SubStr As Generic.List(Of String)
        Get
            Return _SubStr
        End Get
        Set(value As Generic.List(Of String))
            _SubStr = value
        End Set
    End Property

    ''' <summary>
    ''' Fallback count that is only used while SubStr is empty.
    ''' </summary>
    Private SubNo_Temp As Byte = 1
    ''' <summary>
    ''' 补充程序总数
    ''' </summary>
    Public Property SubNo As Byte
        Get
            ' A non-empty SubStr always wins, so its entry count is the sub-program total. CByte
            ' throws OverflowException if the list holds more than 255 entries.
            If SubStr.Count > 0 Then Return CByte(SubStr.Count)

            Return SubNo_Temp
        End Get
        Set(value As Byte)
            ' The setter only takes effect while SubStr is empty and the value is at least 1.
            ' Setting 0, or setting any value once SubStr has entries, is ignored.
            If value > 0 AndAlso SubStr.Count = 0 Then
                SubNo_Temp = value
            End If
        End Set
    End Property
#End Region

    ''' <summary> 视觉模拟有效，虚拟其实编程的视觉运动值为原点 </summary>
    Public Property VisionSimulation As Boolean
        Get
            Return _VisionSimulation
        End Get
        Set(value As Boolean)
            _VisionSimulation = value
        End Set
    End Property

    ''' <summary> 视觉模拟有效，虚拟其实编程的视觉运动值为原点 </summary>
    Public Property AOI_Simulation As Boolean
        Get
            Return _AOI_Simulation
        End Get
        Set(value As Boolean)
            _AOI_Simulation = value
        End Set
    End Property

    Public FollowDis As New Generic.List(Of Integer)
    Public Remarks As String = ""
    Public AOI As New Generic.List(Of Work_Class)
    Public Action As New Generic.List(Of Work_Class)
    Public AxisExt As New Generic.List(Of Wmx_Axis)
    Public Valve As New Generic.List(Of Object)
    Public YOut As New Generic.List(Of Wmx_Y)
    Public XIn As New Generic.List(Of Wmx_X)
    Public MoveOffset As New XnYnZnPosition(2)


    Public Man_AxisX_Negate As Boolean = False
    Public Man_AxisY_Negate As Boolean = False

#Region "行程限位"
    ''' <summary>
    ''' X/Y/Z default to ±2000 and ±1000, and A/B to ±100; these match or sit inside the per-index
    ''' ranges the constructor writes into Axis_MinPos/Axis_MaxPos.
    ''' </summary>
    Private _X_Max As Double = 2000
    Public Property X_Max As Double
        Get
            Return _X_Max
        End Get
        Set(value As Double)
            _X_Max = value
        End Set
    End Property

    Private _X_Min As Double = -2000
    Public Property X_Min As Double
        Get
            Return _X_Min
        End Get
        Set(value As Double)
            _X_Min = value
        End Set
    End Property

    Private _Y_Max As Double = 2000
    Public Property Y_Max As Double
        Get
            Return _Y_Max
        End Get
        Set(value As Double)
            _Y_Max = value
        End Set
    End Property

    Private _Y_Min As Double = -2000
    Public Property Y_Min As Double
        Get
            Return _Y_Min
        End Get
        Set(value As Double)
            _Y_Min = value
        End Set
    End Property

    Private _Z_Max As Double = 1000
    Public Property Z_Max As Double
        Get
            Return _Z_Max
        End Get
        Set(value As Double)
            _Z_Max = value
        End Set
    End Property
    Private _Z_Min As Double = -1000
    Public Property Z_Min As Double
        Get
            Return _Z_Min
        End Get
        Set(value As Double)
            _Z_Min = value
        End Set
    End Property

    Private _A_Max As Double = 100
    Public Property A_Max As Double
        Get
            Return _A_Max
        End Get
        Set(value As Double)
            _A_Max = value
        End Set
    End Property
    Private _A_Min As Double = -100
    Public Property A_Min As Double
        Get
            Return _A_Min
        End Get
        Set(value As Double)
            _A_Min = value
        End Set
    End Property

    Private _B_Max As Double = 100
    Public Property B_Max As Double
        Get
            Return _B_Max
        End Get
        Set(value As Double)
            _B_Max = value
        End Set
    End Property
    Private _B_Min As Double = -100
    Public Property B_Min As Double
        Get
            Return _B_Min
        End Get
        Set(value As Double)
            _B_Min = value
        End Set
    End Property

#End Region

#Region "插补中转"

    ''' <summary>
    ''' 插补点队列
    ''' </summary>
    Public NpiontsDot(4) As PositionArray

    ''' <summary>
    ''' 设置轴或工序行程
    ''' </summary> 
    Public Axis_MaxPos(5) As Double
    ''' <summary>
    ''' 设置轴或工序行程
    ''' </summary>
    Public Axis_MinPos(5) As Double

    Public ReadOnly Property MachinePrecision As Double
        Get
            Return MyMachinePrecision
        End Get
    End Property

    ''' <summary>
    ''' 终点角度（C轴
    ''' </summary>
    Private AxisC_EndAngle As Double = Double.NaN

#End Region


    Public Continue_Obj As New Generic.List(Of Object)
    ''' <summary>
    ''' Busy is false when no thread object exists, and true while the worker thread is alive or
    ''' MyBusy is set.
    ''' </summary>
    Public Property Busy As Boolean
        Get
            If th Is Nothing Then Return False
            Return th.IsAlive OrElse MyBusy
        End Get
        Set(value As Boolean)
            ' Only a False assignment has any effect, and only while th is alive. Because IsAlive
            ' keeps the getter true, Busy still reads True afterwards until the thread ends, and
            ' assigning True is ignored.
            If th IsNot Nothing AndAlso value = False AndAlso th.IsAlive Then
                MyBusy = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' 延时运行
    ''' </summary>
    Public ContinueData As New Generic.List(Of Integer)

    ''' <summary>
    ''' 待机高度
    ''' </summary>
    Public Property WaitPos_Z As Double
        Get
            Return _WaitPos_Z
        End Get
        Set(value As Double)
            _WaitPos_Z = value
        End Set
    End Property

    ''' <summary>
    ''' 点胶泄压高度
    ''' </summary>
    Public Property DisPos_Z As Double
        Get
            Return _DisPos_Z
        End Get
        Set(value As Double)
            _DisPos_Z = value
        End Set
    End Property

    ''' <summary>
    ''' 高度传感器
    ''' </summary>
    Private Altimetry_Temp As New LockDouble
    ''' <summary>
    ''' Stored in a LockDouble instead of a plain Double field; reads and writes go through its
    ''' Value.
    ''' </summary>
    Public Property Altimetry As Double
        Get
            Return Altimetry_Temp.Value
        End Get
        Set(value As Double)
            Altimetry_Temp.Value = value
        End Set
    End Property

    Public Property ALM_Code As DJ_ALM
        Get
            Return ALM_Code_Temp
        End Get
        Set(value As DJ_ALM)
            ALM_Code_Temp = value
        End Set
    End Property

    Public Property ArcReverse As Boolean
        Get
            Return ArcReverse_Temp
        End Get
        Set(value As Boolean)
            ArcReverse_Temp = value
        End Set
    End Property


    ''' <summary>
    ''' 暂停缓冲
    ''' </summary>
    Dim PausePos_Temp As New LockDouble(1 / 4)
    ''' <summary>
    ''' Backed by a LockDouble constructed with 1/4, as is ResumePos below.
    ''' </summary>
    Public Property PausePos As Double
        Get
            Return PausePos_Temp.Value
        End Get
        Set(value As Double)
            PausePos_Temp.Value = value
        End Set
    End Property
    ''' <summary>
    ''' 恢复缓冲
    ''' </summary>
    Dim ResumePos_Temp As New LockDouble(1 / 4)
    Public Property ResumePos As Double
        Get
            Return ResumePos_Temp.Value
        End Get
        Set(value As Double)
            ResumePos_Temp.Value = value
        End Set
    End Property

    Public DJArray As New Generic.List(Of DJ_Array)
    Public DJSub As New Generic.List(Of DJ_Sub)

    ''' <summary>
    ''' ReadOnly fixes only which list instance is held; its contents can still be added to and
    ''' cleared.
    ''' </summary>
    Private ReadOnly PathCommandPoint As New Generic.List(Of AdvMotion.PathIntplLookaheadCommandPoint)
    Private ReadOnly PathCommandPointOut As New Generic.List(Of AdvMotion.PathIntplLookaheadCommandPoint)

    Private ReadOnly Mark As New Generic.List(Of Integer)
    Private ReadOnly DJArrayEnd As New Generic.List(Of DJ_ArrayEnd)

    Private ReadOnly DJSubEnd As New Generic.List(Of DJ_SubEnd)

    Private ReadOnly OutList As New Generic.List(Of OutType)
    ''' <summary>
    ''' 100 counters, indexed 0 to 99.
    ''' </summary>
    Friend ReadOnly CounterValue(99) As Integer

    Friend ReadOnly TableData As New Generic.List(Of String()), TableData1 As New Generic.List(Of String())

    ''' <summary>
    ''' 对CCD偏移过后的Sub点
    ''' </summary>
    Private SubXYZ As New XYZPosition

    Private Actuate As New DJ_Actuate

#Region "运动"

    ''' <summary>
    ''' The thread object is created here but not started, so Busy reports false until something
    ''' starts it.
    ''' </summary>
    Private th As New Thread(AddressOf ContinueMove)

    ''' <summary>
    ''' Sums ArrayTemp.X over every DJArray entry and returns 0 for an empty list. For example, two
    ''' entries with X of 5 and 10 give 15.
    ''' </summary>
    Private Function ArrayX() As Double
        Dim AX As Double = 0
        If DJArray.Count > 0 Then

            For X As Integer = 0 To DJArray.Count - 1
                AX += DJArray(X).ArrayTemp.X
            Next

        End If
        Return AX
    End Function

    ''' <summary>
    ''' Same accumulation as ArrayX, applied to the Y components.
    ''' </summary>
    Private Function ArrayY() As Double
        Dim AX As Double = 0
        If DJArray.Count > 0 Then

            For X As Integer = 0 To DJArray.Count - 1
                AX += DJArray(X).ArrayTemp.Y
            Next

        End If
        Return AX
    End Function

    ''' <summary>
    ''' Same accumulation as ArrayX, applied to the Z components.
    ''' </summary>
    Private Function ArrayZ() As Double
        Dim AX As Double = 0
        If DJArray.Count > 0 Then

            For X As Integer = 0 To DJArray.Count - 1
                AX += DJArray(X).ArrayTemp.Z
            Next

        End If
        Return AX
    End Function
#End Region


    Public DataRow As New Generic.List(Of Dis_row)


    ''' <summary>
    ''' 1000 slots, indexed 0 to 999; no element is allocated here, so each slot starts as Nothing.
    ''' </summary>
    Public CCD_Pos_List(999) As XYZ_XpYpZpCp_Position

    ''' <summary>
    ''' 是否启用
    ''' </summary>
    Public Property EN As Boolean
        Get
            Return EN_Temp
        End Get
        Set(value As Boolean)
            EN_Temp = value
        End Set
    End Property

    ''' <summary>
    ''' 是否启用
    ''' </summary>
    Public Property ValveEN As Boolean
        Get
            Return ValveEN_Temp
        End Get
        Set(value As Boolean)
            ValveEN_Temp = value
        End Set
    End Property


    ''' <summary>
    ''' 等待运行
    ''' </summary>
    Public Property Waiting As Boolean
        Get
            Return Waiting_Temp
        End Get
        Set(value As Boolean)
            Waiting_Temp = value
        End Set
    End Property

    ''' <summary>
    ''' 仅视觉取点
    ''' </summary>
    Public Property OnlyVision As Boolean
        Get
            Return OnlyVision_Temp
        End Get
        Set(value As Boolean)
            OnlyVision_Temp = value
        End Set
    End Property

    Private VisionMan_Temp As Boolean = True
    ''' <summary>
    ''' 需要视觉控制[视觉点 代表其他所有点  ;非视觉点
    ''' </summary>
    Public Property VisionMan As Boolean
        Get
            Return VisionMan_Temp
        End Get
        Set(value As Boolean)
            VisionMan_Temp = value
        End Set
    End Property


    ''' <summary>
    ''' points sets the capacity of the lookahead buffer created below, 100000 by default.
    ''' </summary>
    Public Sub New(Optional points As UInteger = 100000UI)
        ' Indices 0 to 2 get ±2000, indices 3 and 4 get ±100, and index 5 gets 0 to 360.
        Axis_MinPos(0) = -2000
        Axis_MaxPos(0) = 2000
        Axis_MinPos(1) = -2000
        Axis_MaxPos(1) = 2000
        Axis_MinPos(2) = -2000
        Axis_MaxPos(2) = 2000
        Axis_MinPos(3) = -100
        Axis_MaxPos(3) = 100
        Axis_MinPos(4) = -100
        Axis_MaxPos(4) = 100
        Axis_MinPos(5) = 0
        Axis_MaxPos(5) = 360

        Dim ret As Integer
        ' Each of the 5 slots gets its own PositionArray, so later code can use them without null
        ' checks.
        For i As Integer = 0 To NpiontsDot.Length - 1
            NpiontsDot(i) = New PositionArray
        Next

        ' Derives this instance's channel from the current PLC.Dis count plus the shared StartNum.
        ' For example, 2 existing entries with StartNum 0 give iDMC = 2.
        iDMC = PLC.Dis.Count + StartNum
        ' Reuses a mutex with this name if one already exists system-wide, and otherwise creates
        ' one that the calling thread does not initially own.
        If Not Mutex.TryOpenExisting("" & CStr(iDMC), ReadMu) Then
            ReadMu = New Mutex(False, "" & CStr(iDMC))
        End If

        ' Each result code is passed to ErrProcess straight away, and the device name is also
        ' built from iDMC.
        Wmx3Lib = New WMX3Api()
        ret = Wmx3Lib.CreateDevice("", DeviceType.DeviceTypeNormal, 10000UI)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Base, "", ret, False, "", "", 957)
        ret = Wmx3Lib.SetDeviceName("" & CStr(iDMC))
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Base, "", ret, False, "", "", 961)

        ' Both motion wrappers are bound to the device just created, so they must be constructed
        ' after CreateDevice.
        CoreMotion = New WMX3ApiCLR.CoreMotion(Wmx3Lib)
        AdvancedMotion = New WMX3ApiCLR.AdvancedMotion(Wmx3Lib)

        ' When no buffer exists on this channel, a new one is created with capacity points.
        If GetMaxBuffer() = 0 Then
            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(iDMC, points)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "", ret, False, "", "", 968)
        Else
            ' An existing buffer is cleared and freed before being created again, so the buffer
            ' always ends up with capacity points whatever capacity it had before.
            ret = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "", ret, False, "", "", 971)
            ret = AdvancedMotion.AdvMotion.FreePathIntplLookaheadBuffer(iDMC)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "", ret, False, "", "", 973)
            ret = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(iDMC, points)
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "", ret, False, "", "", 975)
        End If

        ' Runs last, after the buffer exists, so the path starts empty.
        ClearPath()
    End Sub

    ''' <summary>
    ''' Does nothing when idle; otherwise it assigns Busy = False, which only clears MyBusy, and
    ''' then clears the path.
    ''' </summary>
    Private Sub Stop_Run()
        If Busy Then
            Busy = False
            ClearPath()
        End If
    End Sub

    ''' <summary>
    ''' The stop command is sent only when the buffer reports Executing, so calling this while
    ''' already stopped or idle sends nothing.
    ''' </summary>
    Public Sub Pause_Run()
        If Busy Then
            Dim ret As Integer
            Dim state As AdvMotion.PathIntplLookaheadState = GetState()
            If state = AdvMotion.PathIntplLookaheadState.Executing Then
                ret = AdvancedMotion.AdvMotion.StopPathIntplLookahead(iDMC)
                Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "", ret, False, "", "", 5241)
            End If
        End If
    End Sub

    Public Sub Resume_Run()
        If Busy Then
            Dim ret As Integer
            Dim state As AdvMotion.PathIntplLookaheadState = GetState()
            ' A restart needs both the Stopped state and at least one remaining command. A path
            ' that has already finished, or one that was never paused, is left as it is.
            If state = AdvMotion.PathIntplLookaheadState.Stopped AndAlso GetRemainCommandCount() > 0 Then
                ret = AdvancedMotion.AdvMotion.StartPathIntplLookahead(iDMC)
                Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.AdvancedMotion, "", ret, False, "", "", 5254)
            End If
        End If
    End Sub
    End Class
End Namespace
