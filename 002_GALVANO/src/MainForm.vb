' Main window of a machine-control program: it registers itself with the PLC module, owns the tray
' icon and a context menu that opens the secondary forms, and drives a periodic UI pass from the
' PLC timer event. Run must be called to attach TimeComplete, and FormClosing detaches it before
' the PLC shutdown sequence. Each tick refreshes controls under the MainSl lock and drops the user
' to 来宾 after enough idle time. User-level changes from PLC.UserChageIn and PLC.UserChageOut
' toggle the alarm-edit menu item.
Imports System.ComponentModel
Imports System.Reflection
Imports Garretor.QuintinVision
Imports KT_Viewer
Imports Garretor.Logging
Imports Microsoft.Extensions.Logging

' Namespace GALVANO 中的类用于处理与 PLC (可编程逻辑控制器) 相关的主程序窗体
' 主要实现了窗体的加载、关闭、用户权限变更等逻辑，并管理一个通知图标用于托盘显示。
Namespace GALVANO
    Public Class MainForm

        Private _logger As ILogger

        ' 定义一个只读属性 Logger，用于获取当前类的日志记录器
        ' 只有在首次访问时才创建 Logger 实例（延迟初始化）
        Protected ReadOnly Property Logger As ILogger
            Get
                ' The logger is created on first access and then reused, so code can log before
                ' Load runs.
                If _logger Is Nothing Then
                    _logger = LoggerFactory.Instance.CreateLogger(Of MainForm)()
                End If
                Return _logger
            End Get
        End Property

        ' 定义一个公共的 WmxSystem 实例变量，用于显示系统信息
        Public WmxSystem As WmxSystem

        ' 定义一个公共的 AlarmLogForm 实例变量，用于显示报警日志
        Public AlarmLogForm As AlarmLogForm

        ' 定义一个公共的 AlarmEditForm 实例变量，用于编辑报警信息
        Public AlarmEditForm As AlarmEditForm

        ' 定义一个公共的 LogForm 实例变量，用于显示操作日志
        Public LogForm As LogForm

        ' 定义一个公共的 ProduceLogForm 实例变量，用于显示生产日志
        Public ProduceLogForm As ProduceLogForm

        ' 定义一个公共的 About 实例变量，用于显示关于信息
        Public AboutForm As About
        ' 定义一个 Boolean 类型的数组 Temp，其大小为 10，用于临时存储布尔值
        Dim Temp(9) As Boolean

        ' 定义一个 Double 类型的 IdleTime 变量，用于跟踪系统的空闲时间
        Public IdleTime As Double

        ''' <summary>
        ''' The designer attributes expose the delay in the property grid; a value of 0 turns
        ''' automatic logout off in TimeComplete.
        ''' </summary>
        <Category("PLC")>
        <Browsable(True)>
        <Description("权限登出延时")>
        Public Property UserOutDelay As UInt16 = 20

        <Category("PLC")>
        <Browsable(True)>
        <Description("任务栏显示文本")>
        <Localizable(True)>
        Public Property NotifyIconText() As String
            Get
                ' Passes straight through to the tray icon's tooltip, so no separate backing field
                ' exists.
                Return NotifyIcon1.Text
            End Get
            Set(ByVal Value As String)
                NotifyIcon1.Text = Value
            End Set
        End Property

        Private Sub FormLanguageChange(ByVal OldLanguage As Language.LanguageEnum, ByVal NewLanguage As Language.LanguageEnum)
            ' Skips the list refresh in the designer, where the runtime alarm data is not in use.
            If Me.DesignMode = True Then Exit Sub
            Alm.ListViewLanguage()
        End Sub

        Public Sub New()
            ' 调用设计器所需的方法。
            InitializeComponent()
            ' The form starts hidden, and storing it in PLC.MainForm lets the PLC module reach it
            ' before it is shown.
            Me.Visible = False
            PLC.MainForm = Me
            AddHandler Language.FormLanguageChange, AddressOf FormLanguageChange
        End Sub
        ''' <summary>
        ''' Starts at 100 so the first timer tick already reaches the threshold and runs the work at
        ''' once.
        ''' </summary>
        Dim RuningNum As Integer = 100
        '定时处理
        Private Sub TimeComplete(ByVal RunTime As Integer, ByVal Realtime As Integer)
            If Me Is Nothing Then Exit Sub
            ' The PLC timer event is raised off the UI thread, so all control access is queued
            ' onto the form's thread with BeginInvoke.
            Me.BeginInvoke(Sub()
                               RuningNum += Interval
                               ' Work runs only when the accumulated Interval reaches 100; with an
                               ' Interval of 10 the first tick gives 110 and runs, then ten more
                               ' ticks reach 100 again. The reset is to 0, so any amount past 100
                               ' is dropped.
                               If RuningNum >= 100 Then
                                   RuningNum = 0
                                   If Runing = True AndAlso Me.Visible = True Then
                                       Try
                                           ' MainSl is held across the control walk so that other
                                           ' code taking the same lock does not run during it;
                                           ' ReleaseMutex sits in Finally so a failing control
                                           ' does not leave the lock held.
                                           MainSl.WaitOne()
                                           IterateThroughControls(Me)
                                       Catch ex As Exception
                                           Logger.LogError(ex, "Loop file exception")
                                           ' Only users at 装调员 level or higher see the full
                                           ' exception text; everyone else gets only the log
                                           ' entry.
                                           If User >= _User.装调员 Then MsgBox(ex.ToString)
                                       Finally
                                           MainSl.ReleaseMutex()
                                       End Try
                                   End If

                                   If UserOutDelay > 0 And User <> _User.来宾 Then
                                       IdleTime = OpenIdleTime()
                                       ' The delay is multiplied by 60 before the comparison, so
                                       ' the default of 20 gives a threshold of 1200 in the units
                                       ' OpenIdleTime returns.
                                       If IdleTime >= UserOutDelay * 60 Then
                                           SetUser(_User.来宾, Module1.UserChageMode.Auto, "")
                                       End If
                                   End If
                               End If
                           End Sub)
        End Sub

        ''' <summary>
        ''' Set by CloseProgram so that FormClosing skips the yes/no confirmation for a closing
        ''' requested in code.
        ''' </summary>
        Dim CloseP As Boolean
        Public Sub CloseProgram()
            CloseP = True
            Me.Close()
        End Sub


        Private Sub PLCForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    ' The close is refused if any axis from 0 to MaxAxis is in automatic mode.
                    ' CloseP is reset so a later manual close asks for confirmation again.
                    For i As Byte = 0 To MaxAxis
                        If PLC.Auto(i) = True Then MsgBox("The device is operating", vbOKOnly, "prompt") : e.Cancel = True : CloseP = False : Exit Sub
                    Next
                    If CloseP = False Then
                        If MsgBox("Are you sure to exit the program?", vbQuestion + vbYesNo, "Prompt") = vbNo Then e.Cancel = True : Exit Sub
                    End If
                Case Else
                    For i As Byte = 0 To MaxAxis
                        If PLC.Auto(i) = True Then MsgBox("设备正在运行中,无法退出", vbOKOnly, "提示") : e.Cancel = True : CloseP = False : Exit Sub
                    Next
                    If CloseP = False Then
                        If MsgBox("你确定要退出程序吗？", vbQuestion + vbYesNo, "提示") = vbNo Then e.Cancel = True : Exit Sub
                    End If
            End Select

            ' Shutdown order: hide the window, detach the timer handler so no more ticks queue UI
            ' work, stop St, then close the IO and DJ forms if they are open.
            Me.Visible = False
            RemoveHandler PLC.DoWork.TimeComplete, AddressOf TimeComplete
            PLC.St.Stop()
            If Application.OpenForms("IOForm") IsNot Nothing Then PLC.IOForm1?.Close()
            If Application.OpenForms("DJForm") IsNot Nothing Then PLC.DJForm1?.Close()

            PLC.MessgForm1 = New MessgForm
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    PLC.MessgForm1.str = "The system is being parsed"
                Case Else
                    PLC.MessgForm1.str = "系统正在解析卸载"
            End Select
            ' Refresh paints the message form right away, because PLC.Colse runs on the UI thread
            ' and would otherwise block painting until it returns.
            PLC.MessgForm1.Show()
            PLC.MessgForm1.Refresh()
            PLC.Colse()
            PLC.MessgForm1.Close()
        End Sub

        Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If Me.DesignMode = True Then Exit Sub
            ' Only English triggers the runtime language switch; any other language keeps the
            ' texts loaded by InitializeComponent.
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    Language.SetLanguage(Me)
                    Language.CurrentLanguage = Language.SysLanguage
                Case Else

            End Select
            PLCForm.CurrentScreen = Screen.FromControl(Me)
            Me.Text = VersionStr()
            NotifyIcon1.Visible = True
            NotifyIcon1.Icon = My.Resources.JTlogo1
            ' Login and logout share one handler, since both only need the new user level.
            AddHandler PLC.UserChageIn, AddressOf UserChage
            AddHandler PLC.UserChageOut, AddressOf UserChage
        End Sub

        Public Sub Run()
            ' The periodic work starts only here, not in the constructor or Load, so the caller
            ' chooses when ticks begin; FormClosing removes this same handler.
            AddHandler PLC.DoWork.TimeComplete, AddressOf TimeComplete
        End Sub

        Public Shared Function VersionStr() As String
            Dim Str As String = ""
            ' The entry assembly is preferred and the executing assembly is the fallback; if
            ' neither has the informational version attribute, an empty string is returned.
            Dim Ver As AssemblyInformationalVersionAttribute = If(System.Reflection.Assembly.GetEntryAssembly(), System.Reflection.Assembly.GetExecutingAssembly()).GetCustomAttribute(Of AssemblyInformationalVersionAttribute)
            If Not Ver Is Nothing Then
                Str = String.Format("Version:" + Ver.InformationalVersion)
            End If
            Return Str
        End Function
        Public Shared Function LibVersionStr() As String
            ' Reads the file version of the assembly that defines PLCForm, which can differ from
            ' the application version in VersionStr.
            Dim Ver As String = System.Diagnostics.FileVersionInfo.GetVersionInfo(GetType(PLCForm).Assembly.Location).FileVersion
            Return String.Format("System Version:" + Ver)
        End Function
        Private Sub NotifyIcon1_MouseDoubleClick() Handles NotifyIcon1.MouseDoubleClick
            ' Double-clicking the tray icon switches between minimized and normal, and Activate
            ' brings the restored window to the front.
            Select Case Me.WindowState
                Case FormWindowState.Minimized
                    Me.WindowState = FormWindowState.Normal
                    Me.Activate()
                Case Else
                    Me.WindowState = FormWindowState.Minimized
            End Select
        End Sub


        Private Sub 系统信息ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 系统信息ToolStripMenuItem.Click
            ' Open forms are looked up by form name. A new instance is created only when none is
            ' open; otherwise the instance kept in the field gets focus, so only one copy of each
            ' window exists at a time.
            If Application.OpenForms("WmxSystem") Is Nothing Then
                WmxSystem = New WmxSystem
                WmxSystem.Show()
            Else
                WmxSystem.Focus()
            End If
        End Sub

        Private Sub 报警记录ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 报警记录ToolStripMenuItem.Click
            If Application.OpenForms("AlarmLogForm") Is Nothing Then
                AlarmLogForm = New AlarmLogForm
                AlarmLogForm.Show()
            Else
                AlarmLogForm.Focus()
            End If
        End Sub

        Private Sub 操作记录ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 操作记录ToolStripMenuItem.Click
            If Application.OpenForms("LogForm") Is Nothing Then
                LogForm = New LogForm
                LogForm.Show()
            Else
                LogForm.Focus()
            End If
        End Sub

        Private Sub 生产报表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 生产报表ToolStripMenuItem.Click
            If Application.OpenForms("ProduceLogForm") Is Nothing Then
                ProduceLogForm = New ProduceLogForm
                ProduceLogForm.Show()
            Else
                ProduceLogForm.Focus()
            End If
        End Sub

        Private Sub 关于景泰ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于景泰ToolStripMenuItem.Click
            If Application.OpenForms("About") Is Nothing Then
                AboutForm = New About
                AboutForm.Show()
            Else
                AboutForm.Focus()
            End If
        End Sub

        Private Sub 报警编辑ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 报警编辑ToolStripMenuItem.Click
            ' Unlike the other menu handlers, this one catches errors from building the editor,
            ' logs them, and shows the details only to users at 装调员 level or higher.
            Try
                If Application.OpenForms("AlarmEditForm") Is Nothing Then
                    AlarmEditForm = New AlarmEditForm
                    AlarmEditForm.Show()
                Else
                    AlarmEditForm.Focus()
                End If
            Catch ex As Exception
                Logger.LogError(ex, "报警编辑ToolStripMenuItem")
                If User >= _User.装调员 Then MsgBox(ex.ToString)
            End Try
        End Sub

        Private Sub UserChage(ByVal User As _User, ByVal Mode As UserChageMode, ByVal LoginName As String)
            If Me Is Nothing Then Exit Sub
            ' The parameter User hides the shared User value, so the check uses the level passed
            ' with the event, and BeginInvoke moves the change onto the UI thread.
            Me.BeginInvoke(Sub()
                               报警编辑ToolStripMenuItem.Visible = User >= _User.装调员
                           End Sub)
        End Sub


        Private Sub ContextMenuStrip1_VisibleChanged(sender As Object, e As EventArgs) Handles ContextMenuStrip1.VisibleChanged
            If ContextMenuStrip1.Visible Then
                ' The localized texts are reapplied to every menu item each time the menu opens,
                ' so the items follow the current UI culture after a language change without
                ' rebuilding the menu.
                Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
                ContextMenuStrip1.SuspendLayout()
                For i As Integer = 0 To ContextMenuStrip1.Items.Count - 1
                    resources.ApplyResources(ContextMenuStrip1.Items(i), ContextMenuStrip1.Items(i).Name)
                Next
                ContextMenuStrip1.ResumeLayout(False)
            End If

        End Sub

    End Class

End Namespace
