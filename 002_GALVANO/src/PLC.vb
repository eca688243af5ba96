' Holds the machine controller's shared state. This includes form and keypad references, database
' handles, an equipment status property that raises an event on change, and paths under
' AppDataPath for the INI and backup locations. It also holds the running product ID, which is
' kept in that INI, and fixed-size word, timer and counter arrays together with bit accessors.
' Everything is Shared, so all parts of the program see one copy. AppDataPath must be set before
' ConfigPath, CurrentID or GetCurrentID are used, because each path is recomputed from it on every
' access.
Imports Garretor.App.WMX3.CommonModules
Imports Garretor.Distributed.ID.SnowFlake

Namespace GALVANO
Partial Public Class PLC
    Public Shared CauseForm As CauseForm
    Public Shared NumKeyPad As NumKeyPad
    Public Shared NumKeyPadMaxMin As NumKeyPad 'Max Min修改
    Friend Shared StrKeyPad As StrKeyPad
    Friend Shared ComboBoxKeyPad As ComboBoxKeyPad
    Friend Shared MainForm As MainForm


    ''' <summary>
    ''' These Windows multimedia functions set the system timer resolution in milliseconds, and each
    ''' timeBeginPeriod call is meant to be matched by a timeEndPeriod call with the same value.
    ''' </summary>
    Private Declare Function timeBeginPeriod Lib "winmm.dll" Alias "timeBeginPeriod" (ByVal uPeriod As Integer) As Integer  '初始化多媒体配置'
    Private Declare Function timeEndPeriod Lib "winmm.dll" Alias "timeEndPeriod" (ByVal uPeriod As Integer) As Integer  '结束多媒体配置'


    ''' <summary>
    ''' The status starts at NONE, so the first assignment of any other status raises the change
    ''' event.
    ''' </summary>
    Private Shared _EQPCurrentStatus As EQPStatus = EQPStatus.NONE
    Public Shared Event EQPCurrentStatusChange As EQPCurrentStatusChangeEventHandler
    Public Shared Property EQPCurrentStatus As EQPStatus
        Get
            Return _EQPCurrentStatus
        End Get
        Set(value As EQPStatus)
            ' Returning early means the event fires only on a real change, so assigning the same
            ' status twice raises it once.
            If EQPCurrentStatus = value Then Return
            _EQPCurrentStatus = value
            RaiseEvent EQPCurrentStatusChange(EQPCurrentStatus)
        End Set
    End Property

    Public Shared Logdb As Log_db
    Public Shared IO_db As Io_db
    Public Shared Dis_db As Dis_db
    Public Shared User_db As User_db
    Public Shared Product_db As Product_db
    Public Shared ProductLog_db As ProductLog_db
    Public Shared Alarm_db As Alarm_db
    Public Shared AlarmLog_db As AlarmLog_db
    Public Shared CloseServiceEn As Boolean = True
    Public Shared CauseEN As Boolean
    Friend Shared MyCurrentID As Long

    Friend Shared SaveBase As ResourceService.SaveBase

    Public Const Master As Boolean = False
    Private Shared _AppDataPath As String = ""
    ''' <summary>
    ''' The setter is Friend, so only this assembly can change the ID, while outside code can only
    ''' read it.
    ''' </summary>
    Public Shared Property CurrentID As Long
        Get
            Return MyCurrentID
        End Get
        Friend Set(value As Long)
            ' The INI file is written only when the ID actually differs, which avoids a disk write
            ' on every repeated assignment.
            If MyCurrentID <> value Then
                MyCurrentID = value
                SetINI("正在运行的产品", "ID", MyCurrentID, ConfigPath)
            End If
        End Set
    End Property
    ''' <summary>
    ''' This loads the ID straight into the backing field, bypassing the setter, so a successful
    ''' read does not write the INI back.
    ''' </summary>
    Public Shared Sub GetCurrentID()
        Try
            ' GetINI's string result is converted implicitly to Long, and an empty or non-numeric
            ' value throws, which sends control to the Catch.
            MyCurrentID = GetINI("正在运行的产品", "ID", "", ConfigPath)
        Catch ex As Exception
            ' On a failed read, the current in-memory ID is written so the key exists with a
            ' numeric value the next time.
            SetINI("正在运行的产品", "ID", MyCurrentID, ConfigPath)
        End Try
    End Sub
    Public Shared ReadOnly Property CurrentProductName As String
        Get
            ' The null-conditional chain returns Nothing when either Product1 or its ProductRow is
            ' Nothing, instead of throwing.
            Return Product1?.ProductRow?.ProductName
        End Get
    End Property

    Public Shared Property AppDataPath As String
        Get
            Return _AppDataPath
        End Get
        Set(value As String)
            _AppDataPath = value
        End Set
    End Property
    Public Shared ReadOnly Property ConfigPath As String
        Get
            Return IO.Path.Combine(AppDataPath, "AppDATA.ini")
        End Get
    End Property
    Public Shared ReadOnly Property BackDir As String
        Get
            Return IO.Path.Combine(AppDataPath, "Backup")
        End Get
    End Property

    Public Shared ProgramNum As Log_db.LogType = Log_db.LogType.Program0  '程序尾号

    Public Shared ProgramTotal As Integer = 1 '登入程序总数：默认1，自动递增，会存ini，可由工控修改
    Public Shared LogSaveDay As Integer = 30
    ''' <summary>
    ''' 65534 matches the upper index of the DT and LW arrays.
    ''' </summary>
    Public Shared ProductAddr As Integer = 65534

    ''' <summary>
    ''' The value is stored as a Double but exposed as an Integer through CInt.
    ''' </summary>
    Private Shared IntervalT As Double = 20 '写位触发事件间隔时间ms，存ini
    Public Shared Property Interval As Integer
        Get
            Return CInt(IntervalT)
        End Get
        Set(value As Integer)
            ' Only values from 5 to 40 inclusive are accepted, and any other value is ignored
            ' without error; for example, 10 is stored, while 50 leaves the previous value, 20 by
            ' default, unchanged.
            Select Case value
                Case 5 To 40
                    IntervalT = value
            End Select
        End Set
    End Property
    Public Shared RunTime As Integer
    Public Shared TimerRunTime As Integer
    Public Shared Event LogRecord As LogRecordEventHandler
    Public Shared Event UserChageIn As UserChageInEventHandler
    Public Shared Event UserChageOut As UserChageOutEventHandler
    Public Shared Event MsconfigUpdata As MsconfigUpdataEventHandler
    Public Shared Sub OnMsconfigUpdata(Msg As String)
        RaiseEvent MsconfigUpdata(Msg)
    End Sub
    ''' <summary>
    ''' LoginName is read-only from outside, so only code inside this class changes the login name.
    ''' </summary>
    Private Shared MyLoginName As String = "来宾"
    Private Shared MyResourceServiceIsOpen As Boolean
    Public Shared ReadOnly Property LoginName As String
        Get
            Return MyLoginName
        End Get

    End Property
    Public Shared ReadOnly Property ResourceServiceIsOpen As Boolean
        Get
            Return MyResourceServiceIsOpen
        End Get

    End Property

    Public Shared Property HardwareCheck As Boolean = False '开启硬体检查
    Public Shared Event MainWorkErroring As MainWorkErroringEventHandler
    Private Shared Sub OnMainWorkErroring(ErrStr As String)
        RaiseEvent MainWorkErroring(ErrStr)
    End Sub
    Public Shared Event Closing As ClosingEventHandler
    Private Shared Sub OnClosing()
        RaiseEvent Closing()
    End Sub


    Public Shared Property Simulation As Boolean

    Public Shared Property RS485 As RS485
    ''' <summary>
    ''' The list is created at type initialization, so callers can add items without checking for
    ''' Nothing.
    ''' </summary>
    Public Shared Property ST03D As List(Of ST03D) = New List(Of ST03D)

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new timer detaches handlers from the old
    ''' object and attaches them to the new one.
    ''' </summary>
    Friend Shared WithEvents TimWork As QueueTimerPrecision
    Friend Shared WithEvents DoWork As QueueTimer
    Friend Shared WithEvents RS485_DoWork_Thread As PLC_Timer
    Friend Shared WithEvents ST03D_DoWork_Thread As PLC_Timer
    Friend Shared WithEvents ST06D_DoWork_Thread As PLC_Timer
    Private Shared ReadOnly StarTime As Long
    Private Shared ToolPort As ToolPort, PortCOM As Integer, PortIP As String
    Private Shared RunStateT As Long


#Region "逻辑类型"
    Public Shared Alm As Alm
    Public Shared Cam As Camera '相机
    Public Shared Dis As List(Of Dispensing)
    Public Shared IOForm1 As IOForm
    Public Shared WmxDMCForm1 As WmxDMCForm '向导图层
    Public Shared MessgForm1 As MessgForm '信息图层
    Public Shared DJForm1 As DJForm '点动图层
    Public Shared CameraForm As CameraForm

    Public Shared Product1 As New Product
    Private Shared MyLog_StartHour As Double = 8 '清空24小时内已写日志返回的ID的时间
    'Step1 VR左相机对位 step2 VR右相机对位 step 3 VR沾胶 step 4 VR吸晶粒 step 5 XY移动至出料 step 6 出料 Step7 
    Public Shared Main As Work

    Public Shared FirstPulse As Boolean = True  'FirstPulse标识系统启动脉冲 

#End Region

    Private Shared _RunCounter As UInt32
    Friend Shared PLCRun As Boolean
    Friend Shared St As New Stopwatch

    Public Shared Manual As New BitOtherClass(BitOtherClass.TypeEnum.Manual)
    Public Shared Auto As New BitOtherClass(BitOtherClass.TypeEnum.Auto)
    Public Shared Wait As New BitOtherClass(BitOtherClass.TypeEnum.Wait)
    Public Shared ALM_Flag As New BitOtherClass(BitOtherClass.TypeEnum.ALM_Flag)
    Public Shared DoorClose As New BitOtherClass(BitOtherClass.TypeEnum.DoorClose)
    ''' <summary>
    ''' The bounds are upper indices, so this array is 1000 by 3.
    ''' </summary>
    Public Shared Dot_S(999, 2) As Boolean
    Private Shared _DotBusy As Boolean
    ''' <summary>
    ''' Each word array has one more element than its declared bound, so WX holds 250 words, WR
    ''' 1000, WL 512, and DT and LW 65535 each.
    ''' </summary>
    Public Shared WX(249) As BaseStructure.Bit16_
    Public Shared WY(249) As BaseStructure.Bit16_
    Public Shared WR(999) As BaseStructure.Bit16_
    Public Shared WHR(249) As BaseStructure.Bit16_
    Public Shared WS(249) As BaseStructure.Bit16_
    Public Shared WL(511) As BaseStructure.Bit16_
    Public Shared DT(65534) As BaseStructure.Bit16_
    ''' <summary>
    ''' T and C each hold 4000 timer and counter entries.
    ''' </summary>
    Public Shared T(3999) As BaseStructure.Time
    Public Shared C(3999) As BaseStructure.Counter
    Public Shared LW(65534) As BaseStructure.Bit16_
    Public Shared UnitObj(299) As UnitObject

    ''' <summary>
    ''' The internal counter address starts at InternalCtStart.
    ''' </summary>
    Friend Shared InternalCtAddr As UInt16 = InternalCtStart
    Private Shared ReadOnly DFTemp(99999) As Boolean
    Private Shared DFNum As UInt16
    Private Shared DFUserNum As UInt16


    ''' <summary>
    ''' Multiplying radians by this constant gives degrees; for example, Math.PI * A_R = 180.
    ''' </summary>
    Public Const A_R As Double = 180 / Math.PI
    Friend Shared Tim_Internal As Boolean
    Friend Shared CT_Internal As Boolean
    Friend Shared ConfigureDone As Boolean

    Private Shared Counter_100ms, Counter_200ms, Counter_500ms, Counter_1s, Counter_5s, Counter_10s, Counter_1min, Counter_1h As Long
    Private Shared StateT As Integer

    Friend Shared MainSl As Threading.Mutex
    ''' <summary>
    ''' These lock objects are ReadOnly, so every SyncLock on them uses the same object identity.
    ''' </summary>
    Private Shared ReadOnly AddLogLock As New Object
    Private Shared ReadOnly UserLock As New Object

#Region "实例化PLC位元件"
    ''' <summary>
    ''' There is one shared bit accessor for each Bit_Type, built at type initialization so it is
    ''' ready before any other member of the class is used.
    ''' </summary>
    Public Shared X As BitClass = New BitClass(Bit_Type.X)
    Public Shared Y As BitClass = New BitClass(Bit_Type.Y)
    Public Shared R As BitClass = New BitClass(Bit_Type.R)
    Public Shared HR As BitClass = New BitClass(Bit_Type.HR)
    Public Shared S As BitClass = New BitClass(Bit_Type.S)
    Public Shared L As BitClass = New BitClass(Bit_Type.L)
    Public Shared DT_B As BitClass = New BitClass(Bit_Type.DT)
    Public Shared LW_B As BitClass = New BitClass(Bit_Type.LW)
    Public Shared T_SV_Bit As BitClass = New BitClass(Bit_Type.TS)
    Public Shared T_SV1_Bit As BitClass = New BitClass(Bit_Type.TS1)
    Public Shared T_EV_Bit As BitClass = New BitClass(Bit_Type.TE)
    Public Shared C_SV_Bit As BitClass = New BitClass(Bit_Type.CS)
    Public Shared C_EV_Bit As BitClass = New BitClass(Bit_Type.CE)
#End Region

End Class
End Namespace
