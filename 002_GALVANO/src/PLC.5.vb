' Prepares the application at startup and keeps its form controls in sync with shared state.
' InitConfigure creates the per-user data folder, checks the motion library packages, opens the
' databases, replaces and starts the ResourceService helper, and shares Master and SaveBase with
' it before opening the controller. IterateThroughControls, SetManualNum and ControlDoubleBuffered
' each walk a control tree recursively, acting on every child whose type they recognise. SetUser
' switches the active user level, raising UserChageOut for the old level before UserChageIn for
' the new one.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Garretor.App
Imports Garretor.WMX3
Namespace GALVANO
Partial Public Class PLC

    ''' <summary>
    ''' ServiceComm is passed unchanged as the helper's command-line arguments. Any exception shows
    ''' its text in a message box and exits, so ConfigureDone stays False unless every step
    ''' succeeds.
    ''' </summary>
    Public Shared Sub InitConfigure(Optional ServiceComm As String = "")
        ' The entry assembly can be Nothing when the code is hosted by unmanaged code, so the
        ' executing assembly's name is the fallback. The name becomes the data folder under the
        ' user's application data folder.
        Dim AssName As String = If(Assembly.GetEntryAssembly, Assembly.GetExecutingAssembly).GetName.Name
        Try
            AppDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/" & AssName
            IO.Directory.CreateDirectory(AppDataPath)
            ' Setting DataDirectory lets connection strings that use the |DataDirectory| token
            ' resolve into this folder. It is set before any database object is created.
            System.AppDomain.CurrentDomain.SetData("DataDirectory", AppDataPath)
            GetCurrentID()

            '检查WMX3相关包的版本是否匹配
            If (Not WMX3CheckUtils.CheckPackageVersion(Simulation = False)) Then
                MsgBox("WMX3相关包版本号匹配失败")
                ' Application.Exit only asks the message loop to stop and then returns, so Exit
                ' Sub is needed to keep the rest of the setup from running.
                Application.Exit()
                Exit Sub
            End If

            ' Each database object gets a fixed name and 0 as its second argument. They are
            ' created after DataDirectory is set and before the helper and controller start.
            Logdb = New Log_db("Log", 0)
            IO_db = New Io_db("IO", 0)
            Dis_db = New Dis_db("Dis", 0)
            User_db = New User_db("User", 0)
            Product_db = New Product_db("Product", 0)
            ProductLog_db = New ProductLog_db("ProductLog", 0)
            Alarm_db = New Alarm_db("Alarm", 0)
            AlarmLog_db = New AlarmLog_db("AlarmLog", 0)
            OnMsconfigUpdata("数据库初始化完毕")
            Dim pss() As Process = {}
            ' When CloseServiceEn is set, running ResourceService instances are closed until none
            ' remain. Each pass tries a polite window close and kills the process if that request
            ' cannot be sent, then waits 100 ms before checking again.
            While CloseServiceEn
                pss = Process.GetProcessesByName("ResourceService")
                If pss.Length = 0 Then
                    Exit While
                End If
                For i As Integer = 0 To pss.Length - 1
                    If pss(i).CloseMainWindow() = False Then
                        pss(i).Kill()
                    End If
                Next
                Thread.Sleep(100)
            End While
            ' The helper executable is stored as a resource byte array and released into the data
            ' folder before it is started.
            If pss.Length = 0 Then
                Dim File = My.Resources.ResourceService
                Dim ReleaseTime As Date = New Date(2022, 1, 10).AddHours(15)
                Dim PCSPath As String = IO.Path.Combine(AppDataPath, "ResourceService.exe")
                If System.IO.File.Exists(PCSPath) Then
                    ' The existing file's version string is read as year.month.day.hour, so it
                    ' must have four numeric parts. A missing version or non-numeric part throws
                    ' here and ends startup through the Catch block.
                    Dim VConf As String() = FileVersionInfo.GetVersionInfo(PCSPath).FileVersion.Split(".")
                    Dim fileTime As Date = New Date(CInt(VConf(0)), CInt(VConf(1)), CInt(VConf(2))).AddHours(CInt(VConf(3)))
                    Dim Times As TimeSpan = (ReleaseTime - fileTime)
                    Dim sec As Double = Times.TotalSeconds
                    ' A positive difference means the file on disk is older than ReleaseTime. For
                    ' example, a version that works out to one hour before ReleaseTime gives sec =
                    ' 3600, and the file is overwritten. An equal or later version keeps the
                    ' existing file.
                    If sec > 0 Then
                        ' FileMode.Create truncates an existing file, so no bytes from the old
                        ' executable remain.
                        Dim FS As FileStream = New FileStream(PCSPath, FileMode.Create)
                        FS.Write(File, 0, File.Length)
                        FS.Close()
                        FS.Dispose()
                    End If
                Else
                    Dim FS As FileStream = New FileStream(PCSPath, FileMode.Create)
                    FS.Write(File, 0, File.Length)
                    FS.Close()
                    FS.Dispose()
                End If
                ' UseShellExecute = False starts the executable directly, and the working
                ' directory is set to the data folder. The fixed 3000 ms wait comes before Master
                ' and SaveBase are handed over.
                Dim MyProcess As Process = Process.Start(New ProcessStartInfo(PCSPath, ServiceComm) With {.UseShellExecute = False, .WorkingDirectory = AppDataPath})
                Thread.Sleep(3000)
                If Not MyProcess Is Nothing Then
                    ' Dispose only releases the process handle. The helper keeps running.
                    MyProcess.Dispose()
                End If
            End If
            For i As Integer = 0 To pss.Length - 1
                pss(i).Dispose()
            Next
            ' Master and SaveBase are shared with ResourceService.PLC. An existing SaveBase is
            ' kept, and one is created only when none has been set.
            ResourceService.PLC.Master = Master
            If SaveBase Is Nothing Then SaveBase = New ResourceService.SaveBase
            ResourceService.PLC.SaveBase = SaveBase
            ' The builder is configured through its IAppBuilder interface with the process command
            ' line and the data folder, and then the motion library is added. After that the
            ' controller is opened.
            Dim cfg = New DefaultAppBuilder()
            CType(cfg, IAppBuilder).Config(System.Environment.GetCommandLineArgs(), AppDataPath)
            CType(cfg, IAppBuilder).AddWMX3()
            Wmx_ControlerBase.Open()

            Alm = New GALVANO.Alm
            Dis = New List(Of Dispensing)
            ' This flag is set only after the alarm object and the empty dispensing list exist.
            ConfigureDone = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Application.Exit()
        End Try
    End Sub
    '压力测试
    Public Shared Sub MemTest()
        ' Appends increasing values to a list until adding throws, usually from running out of
        ' memory. The message then reports a size computed from the loop counter reached. Finally
        ' clears the list so the memory can be reclaimed.
        Dim i As Integer
        Dim TestM As New List(Of Double)
        Try
            For i = 0 To 2147483646
                If i = 0 Then
                    TestM.Add(0)
                Else
                    TestM.Add(TestM(i - 1) + 1)
                End If
            Next
        Catch ex As Exception
            ' i keeps the index that failed, so the figure reflects how far the loop got.
            Dim L_ As Double = (i / 1024 / 1024 * 64)
            MsgBox("超出内存范围:" & L_ & "M")
        Finally
            TestM.Clear()
        End Try
    End Sub
    '自动刷新界面
    Friend Shared Sub IterateThroughControls(ByRef parent As Control)
        ' Each control's Read is called whether it is visible or not. Only the recursion into its
        ' children requires the container to be visible, so controls inside hidden panels are
        ' skipped.
        For Each c As Control In parent.Controls
            If c.HasChildren And c.Visible Then
                IterateThroughControls(c)
            End If
            ' The If blocks are independent rather than ElseIf. A control that matches more than
            ' one listed type has Read called once for each match.
            If TypeOf c Is PLCButton Then
                CType(c, PLCButton).Read()
            End If
            If TypeOf c Is PLCComboBox Then
                CType(c, PLCComboBox).Read()
            End If
            If TypeOf c Is PLCLamp Then
                CType(c, PLCLamp).Read()
            End If
            If TypeOf c Is PLCLamp1 Then
                CType(c, PLCLamp1).Read()
            End If
            If TypeOf c Is PLCLabelBit Then
                CType(c, PLCLabelBit).Read()
            End If
            If TypeOf c Is PLCLabelData Then
                CType(c, PLCLabelData).Read()
            End If
            If TypeOf c Is PLCNumInput Then
                CType(c, PLCNumInput).Read()
            End If
            If TypeOf c Is PLCNumShow Then
                CType(c, PLCNumShow).Read()
            End If
            If TypeOf c Is PLCMultimodeButton Then
                CType(c, PLCMultimodeButton).Read()
            End If
            If TypeOf c Is PLCTrackBar Then
                CType(c, PLCTrackBar).Read()
            End If
            If TypeOf c Is PLCProgressBar Then
                CType(c, PLCProgressBar).Read()
            End If
            If TypeOf c Is PLCCheckBox Then
                CType(c, PLCCheckBox).Read()
            End If
            If TypeOf c Is PLCDoubleTrackBar Then
                CType(c, PLCDoubleTrackBar).Read()
            End If

            If TypeOf c Is MyNumericUpDown Then
                CType(c, MyNumericUpDown).Read()
            End If
            If TypeOf c Is MyNumericUpDown1 Then
                CType(c, MyNumericUpDown1).Read()
            End If
            If TypeOf c Is MyButton Then
                CType(c, MyButton).Read()
            End If
            If TypeOf c Is MyComboBox Then
                CType(c, MyComboBox).Read()
            End If
            If TypeOf c Is MyRadioButton Then
                CType(c, MyRadioButton).Read()
            End If
            If TypeOf c Is MyTextBox Then
                CType(c, MyTextBox).Read()
            End If
            If TypeOf c Is MyTextBox_ Then
                CType(c, MyTextBox_).Read()
            End If
            If TypeOf c Is MyMaskedTextBox Then
                CType(c, MyMaskedTextBox).Read()
            End If
            If TypeOf c Is MyCheckBox Then
                CType(c, MyCheckBox).Read()
            End If
            If TypeOf c Is MyTrackBar Then
                CType(c, MyTrackBar).Read()
            End If
            If TypeOf c Is MyDoubleTrackBar Then
                CType(c, MyDoubleTrackBar).Read()
            End If
            If TypeOf c Is StrTextBox Then
                CType(c, StrTextBox).Read()
            End If
        Next
    End Sub

    '控件重绘缓冲
    Public Shared Sub ControlDoubleBuffered(ByRef parent As Control)
        ' The recursion goes into every container, visible or not, so nested panels and lists are
        ' also set up.
        For Each c As Control In parent.Controls
            Select Case True
                Case TypeOf c Is TableLayoutPanel
                    ' DoubleBuffered is a protected property, so it is set through reflection with
                    ' NonPublic instance binding. Select Case True takes the first type that
                    ' matches.
                    c.GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(c, True, Nothing)
                Case TypeOf c Is ListView
                    c.GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(c, True, Nothing)
            End Select
            If (c.HasChildren) Then
                ControlDoubleBuffered(c)
            End If
        Next
    End Sub
    '手自动控件绑定
    Public Shared Sub SetManualNum(ByVal parent As Control, ManualNum As Integer)
        ' Children are updated before their parent, and hidden containers are included. Only the
        ' listed editable types take the number. Display types refreshed elsewhere, such as
        ' PLCNumShow, PLCLabelData and PLCProgressBar, are left unchanged.
        For Each c As Control In parent.Controls
            If c.HasChildren() Then
                SetManualNum(c, ManualNum)
            End If
            If TypeOf c Is PLCButton Then
                CType(c, PLCButton).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCComboBox Then
                CType(c, PLCComboBox).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCLamp Then
                CType(c, PLCLamp).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCLamp1 Then
                CType(c, PLCLamp1).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCLabelBit Then
                CType(c, PLCLabelBit).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCNumInput Then
                CType(c, PLCNumInput).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCMultimodeButton Then
                CType(c, PLCMultimodeButton).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCTrackBar Then
                CType(c, PLCTrackBar).ManualNum = ManualNum
            End If
            If TypeOf c Is PLCCheckBox Then
                CType(c, PLCCheckBox).ManualNum = ManualNum
            End If
            If TypeOf c Is MyNumericUpDown Then
                CType(c, MyNumericUpDown).ManualNum = ManualNum
            End If
            If TypeOf c Is MyNumericUpDown1 Then
                CType(c, MyNumericUpDown1).ManualNum = ManualNum
            End If
            If TypeOf c Is MyButton Then
                CType(c, MyButton).ManualNum = ManualNum
            End If
            If TypeOf c Is MyComboBox Then
                CType(c, MyComboBox).ManualNum = ManualNum
            End If
            If TypeOf c Is MyRadioButton Then
                CType(c, MyRadioButton).ManualNum = ManualNum
            End If
            If TypeOf c Is MyTextBox Then
                CType(c, MyTextBox).ManualNum = ManualNum
            End If
            If TypeOf c Is MyTextBox_ Then
                CType(c, MyTextBox_).ManualNum = ManualNum
            End If
            If TypeOf c Is MyMaskedTextBox Then
                CType(c, MyMaskedTextBox).ManualNum = ManualNum
            End If
            If TypeOf c Is MyCheckBox Then
                CType(c, MyCheckBox).ManualNum = ManualNum
            End If
            If TypeOf c Is MyTrackBar Then
                CType(c, MyTrackBar).ManualNum = ManualNum
            End If
            If TypeOf c Is StrTextBox Then
                CType(c, StrTextBox).ManualNum = ManualNum
            End If
        Next
    End Sub

    '修改用户
    Public Shared Sub SetUser(ByVal User As Module1._User, ByVal Mode As UserChageMode, Optional Name As String = "")
        ' Pre stays empty for an empty name or any of the listed role names. Any other name adds a
        ' prefix with the name between dashes to the login name built below.
        Dim Pre As String
        ' "工程师" appears twice in this list. Matching uses the first occurrence, so the repeat has
        ' no effect.
        Select Case Name
            Case String.Empty, "操作员", "客户", "User", "工程师", "开发员", "Dev", "管理员", "Admin", "工程师", "DevInstall", "睿兽", "Eng", "厂商", "RQ", "景泰", "Maker"
                Pre = String.Empty
            Case Else
                Pre = "普通用户-" & Name & "-"
        End Select
        ' Every handled level follows the same order. UserChageOut is raised with the current
        ' PLC.User and LoginName, then the level is stored, MyLoginName is rebuilt for the active
        ' language, and a log entry is written. UserChageIn is raised last with the new level.
        Select Case User
            Case Module1._User.来宾
                OnUserChageOut(PLC.User, Mode, LoginName)
                ' The assignment runs only when the level changes. Choosing the same level again
                ' still raises both events and writes the log entry.
                If PLC.User <> User Then PLC.User = Module1._User.来宾
                Select Case SysLanguage
                    Case LanguageEnum.英文
                        MyLoginName = "Guest-" & Pre
                    Case Else
                        MyLoginName = "操作员" & Pre
                End Select
                AddLog(LoginName & "：登录用户修改。", ProgramNum)
                OnUserChageIn(User, Mode, LoginName)
            Case Module1._User.操作员
                OnUserChageOut(PLC.User, Mode, LoginName)
                If PLC.User <> User Then PLC.User = Module1._User.操作员
                Select Case SysLanguage
                    Case LanguageEnum.英文
                        MyLoginName = "Operator-" & Pre
                    Case Else
                        MyLoginName = "客户-" & Pre
                End Select
                AddLog(LoginName & "：登录用户修改。", ProgramNum)
                OnUserChageIn(User, Mode, LoginName)
            Case Module1._User.工程师
                OnUserChageOut(PLC.User, Mode, LoginName)
                If PLC.User <> User Then PLC.User = Module1._User.工程师
                Select Case SysLanguage
                    Case LanguageEnum.英文
                        MyLoginName = "Engineer-" & Pre
                    Case Else
                        MyLoginName = "工程师-" & Pre
                End Select
                AddLog(LoginName & "：登录用户修改。", ProgramNum)
                OnUserChageIn(User, Mode, LoginName)
            Case Module1._User.管理员
                OnUserChageOut(PLC.User, Mode, LoginName)
                If PLC.User <> User Then PLC.User = Module1._User.管理员
                Select Case SysLanguage
                    Case LanguageEnum.英文
                        MyLoginName = "Admin-" & Pre
                    Case Else
                        MyLoginName = "开发员" & Pre
                End Select
                AddLog(LoginName & "：登录用户修改。", ProgramNum)
                OnUserChageIn(User, Mode, LoginName)
            Case Module1._User.厂商
                OnUserChageOut(PLC.User, Mode, LoginName)
                If PLC.User <> User Then PLC.User = Module1._User.厂商
                Select Case SysLanguage
                    Case LanguageEnum.英文
                        MyLoginName = "Maker" & Pre
                    Case Else
                        MyLoginName = "厂商" & Pre
                End Select
                AddLog(LoginName & "：登录用户修改。", ProgramNum)
                OnUserChageIn(User, Mode, LoginName)
            Case Module1._User.景泰
                OnUserChageOut(PLC.User, Mode, LoginName)
                If PLC.User <> User Then PLC.User = Module1._User.景泰
                Select Case SysLanguage
                    Case LanguageEnum.英文
                        MyLoginName = "Eng" & Pre
                    Case Else
                        MyLoginName = "工程师" & Pre
                End Select
                AddLog(LoginName & "：登录用户修改。", ProgramNum)
                OnUserChageIn(User, Mode, LoginName)
            ' Any value outside the listed levels returns without raising events, changing the
            ' user or logging.
            Case Else
                Exit Sub
        End Select
    End Sub
    Private Shared Sub OnUserChageIn(ByVal User As Module1._User, ByVal Mode As UserChageMode, ByVal LoginName As String)
        ' The event is raised through this Private helper so that only this class can raise it.
        RaiseEvent UserChageIn(User, Mode, LoginName)
    End Sub
    Private Shared Sub OnUserChageOut(ByVal User As Module1._User, ByVal Mode As UserChageMode, ByVal LoginName As String)
        RaiseEvent UserChageOut(User, Mode, LoginName)
    End Sub
End Class
End Namespace
