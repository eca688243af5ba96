Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>
''' The start of a machine that AppDATA.ini describes: one XYZ head on axes 0-2 with its valve on the
''' first output (Y0.00), the RS485 line (DTC 1, 2, ST03D 1, 2) and two NT60 drives of the serial stand-ins,
''' door 0's sensor on X0.05, every panel feature on and a camera; point 0 of axes 0-2 has speed 200 (Axis{n}.cfg).
''' </summary>
Public Class MachineDomain
    Inherits StartDomain
    Private Shared Devices As SerialDevices

    Sub New()
        MyBase.New(Settings())
    End Sub

    Private Shared Function Settings() As Dictionary(Of String, String)
        Devices = New SerialDevices
        Dim Files = Enumerable.Range(0, 3).ToDictionary(Function(n) Path.Combine("XML", "Axis" & n & ".cfg"), Function(n) "Dot0=0;200;")
        Files("AppDATA.ini") = String.Join(vbLf, "[RS485]", "Port=" & Devices.Port("rs485"), "DTC=2", "ST03D=2",
                           "[NT60]", "Port=" & Devices.Port("nt60"), "Axes=2",
                           "[Dispensing]", "Count=1", "[Dispensing0]", "Mode=XYZ", "X=0", "Y=1", "Z=2", "Valve=0.00",
                           "[Door]", "Inputs=0.05", "[Panel]", "Vision=1", "Ag=1", "IC=1", "FPC=1", "[Camera]", "Count=1")
        Return Files
    End Function

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Devices.Dispose()
    End Sub
End Class

''' <summary>Steps on the work screen of the started program, run in its AppDomain.</summary>
Public Module WorkScreenSteps
    Friend ReadOnly Property Screen As DJForm
        Get
            Return PLC.DJForm1
        End Get
    End Property

    ''' <summary>A left-button event of a control (OnMouseDown, OnMouseUp).</summary>
    Friend Sub Mouse(B As Control, Name As String)
        GetType(Control).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(B, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    ''' <summary>A left click: pressed, then released with the mouse held by the control, as it is in between.</summary>
    Private Sub Press(B As Control)
        Mouse(B, "OnMouseDown")
        B.Capture = True
        Mouse(B, "OnMouseUp")
    End Sub

    Friend Sub LogIn(User As _User)
        PLC.SetUser(User, UserChageMode.Manual, "")
        PLC.IterateThroughControls(Screen)
    End Sub

    ''' <summary>
    ''' Runs Body on the UI thread while a timer answers each modal dialog it opens, in order, with the
    ''' next of Answers; any other one (a message box) is closed and its caption noted under "message".
    ''' </summary>
    Private Sub Answering(Body As Action, ParamArray Answers As Action(Of Form)())
        Dim Queue As New Queue(Of Action(Of Form))(Answers)
        ' A dialog is answered once a showing (the keypad is one form shown again and again).
        Dim Answered As New HashSet(Of Form), Hooked As New List(Of Form)
        Dim Reshown As EventHandler = Sub(F, e) If CType(F, Form).Visible Then Answered.Remove(CType(F, Form))
        StartSteps.OnUi(Sub()
                            Dim Tm As New Timer With {.Interval = 50}
                            AddHandler Tm.Tick, Sub()
                                                    For Each F As Form In Application.OpenForms
                                                        If F.Visible AndAlso F.Modal AndAlso Answered.Add(F) Then
                                                            If Not Hooked.Contains(F) Then Hooked.Add(F) : AddHandler F.VisibleChanged, Reshown
                                                            If TypeOf F Is StrKeyPad OrElse TypeOf F Is NumKeyPad OrElse TypeOf F Is NewUserForm Then
                                                                Queue.Dequeue()(F)
                                                            Else
                                                                StartSteps.Put("message", F.Text)
                                                                F.Close()
                                                            End If
                                                            Exit For
                                                        End If
                                                    Next
                                                End Sub
                            Tm.Start()
                            Try
                                Body()
                            Finally
                                Tm.Dispose()
                                Hooked.ForEach(Sub(F) RemoveHandler F.VisibleChanged, Reshown)
                            End Try
                        End Sub)
    End Sub

    Private Function Typed(Text As String) As Action(Of Form)
        Return Sub(F)
                   ControlsRig.Find(Of TextBox)(F, "InputText").Text = Text
                   ControlsRig.Find(Of Button)(F, "OKButton").PerformClick()
               End Sub
    End Function

    ''' <summary>The work screen after the start: its pages, the head built from the settings, the recipes listed.</summary>
    Sub Shown()
        StartSteps.OnUi(
            Sub()
                StartSteps.Put("shown", Screen IsNot Nothing AndAlso Screen.Visible)
                StartSteps.Put("pages", String.Join(",", Screen.TabControl1.TabPages.Cast(Of TabPage).Select(Function(P) P.Name)))
                ' Where the editor cannot load (it needs WPF), its page is left out and logged.
                Dim Since = CDate(AppDomain.CurrentDomain.GetData("since")).ToString("yyyy-MM-dd HH:mm:ss")
                StartSteps.Put("logged", Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logs")).Any(
                    Function(F)
                        Using R As New StreamReader(New FileStream(F, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                            Return R.ReadToEnd().Split({vbLf}, StringSplitOptions.None).Any(Function(L) L.Contains("DJForm: 程序0") AndAlso String.CompareOrdinal(L, Since) >= 0)
                        End Using
                    End Function))
                Dim D = PLC.Dis.Single()
                StartSteps.Put("head", String.Join(",", D.Mode, D.AxisX.Num, D.AxisY.Num, D.AxisZ.Num, D.AxisC Is Nothing, D.Valve.Single() Is Wmx_ControlerBase.Card.IO(0).Y(0)))
                StartSteps.Put("recipes", String.Join(",", PLC.Product1.PrescriptionDataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(0).Value)))
            End Sub)
    End Sub

    ''' <summary>Each screen button, clicked by a guest and then by an administrator: the windows opened.</summary>
    Sub Screens()
        StartSteps.OnUi(
            Sub()
                Dim Names = {"IOButton", "AxisButton", "RS485Button", "NT60Button", "BKButton", "UserButton"}
                LogIn(_User.来宾)
                ' 用户 follows the users stored (Login).
                StartSteps.Put("guest", String.Join(",", Names.Where(Function(N) N <> "UserButton" AndAlso ControlsRig.Find(Of MyButton)(Screen, N).Enabled)))
                LogIn(_User.管理员)
                Dim Before = Application.OpenForms.Cast(Of Form).ToList
                For Each N In Names
                    ControlsRig.Find(Of MyButton)(Screen, N).PerformClick()
                    Application.DoEvents()
                Next
                Dim Opened = Application.OpenForms.Cast(Of Form).Except(Before).ToList
                StartSteps.Put("screens", String.Join(",", Opened.Select(Function(F) F.GetType.Name)))
                StartSteps.Put("axisform", PLC.WmxDMCForm1 IsNot Nothing AndAlso Opened.Contains(PLC.WmxDMCForm1))
                For Each F In Opened
                    F.Close()
                Next
            End Sub)
    End Sub

    ''' <summary>Whether the guest's 用户 is enabled, once the work screen has refreshed.</summary>
    Private Function GuestUserButton() As Boolean
        Threading.Thread.Sleep(300)
        Dim Enabled As Boolean
        StartSteps.OnUi(Sub()
                            LogIn(_User.来宾)
                            Enabled = Screen.UserButton.Enabled
                        End Sub)
        Return Enabled
    End Function

    ''' <summary>
    ''' On the empty User.db the guest opens 用户 and adds the first user there; then the guest's 用户,
    ''' and the login button with a wrong and with the right password.
    ''' </summary>
    Sub Login()
        StartSteps.Put("first", GuestUserButton())
        Answering(Sub()
                      Screen.UserButton.PerformClick()
                      Dim F = Application.OpenForms.OfType(Of UserForm).Single()
                      ControlsRig.Find(Of Button)(F, "新增").PerformClick()
                      F.Close()
                  End Sub,
                  Sub(F)
                      ControlsRig.Find(Of TextBox)(F, "UserName").Text = "张工"
                      ControlsRig.Find(Of TextBox)(F, "Password").Text = "2468"
                      ControlsRig.Find(Of ComboBox)(F, "Grade").SelectedIndex = 1
                      ControlsRig.Find(Of Button)(F, "Button1").PerformClick()
                  End Sub)
        StartSteps.Put("after", GuestUserButton())
        Answering(Sub() Screen.LoginButton.PerformClick(), Typed("张工"), Typed("1357"))
        StartSteps.Put("refused", PLC.User = _User.来宾)
        Answering(Sub() Screen.LoginButton.PerformClick(), Typed("张工"), Typed("2468"))
        StartSteps.Put("loggedin", PLC.LoginName)
        StartSteps.Put("user", CInt(PLC.User).ToString)
    End Sub

    ''' <summary>
    ''' The axis screen's jog button (Door set) for 景泰 in 手动: whether it is enabled with the sensor
    ''' input X0.05 on, then with it off.
    ''' </summary>
    Sub Door()
        Dim F = OpenInManual(Of WmxDMCForm)("AxisButton")
        Dim Closed = Enabled(F, "PlcButton1")
        DoorClosed(False)
        StartSteps.Put("door", Closed & "," & Enabled(F, "PlcButton1"))
        StartSteps.OnUi(Sub() F.Close())
    End Sub

    ''' <summary>Door 0's sensor input X0.05.</summary>
    Private Sub DoorClosed(State As Boolean)
        DispensingRig.SetInput(Wmx_ControlerBase.Card.IO.SelectMany(Function(M) M.X).First(Function(X) BaseStructure.CHData.Addr_To_No(X.Addr.Addr) = BaseStructure.CHData.Addr_To_No(0.05)), State)
    End Sub

    ''' <summary>Whether the named controls of a window are enabled, once the scan and the window have refreshed.</summary>
    Private Function Enabled(F As Form, ParamArray Names As String()) As String
        Threading.Thread.Sleep(300)
        Dim States As String = Nothing
        StartSteps.OnUi(Sub() States = String.Join(",", Names.Select(Function(N) DataRig.Find(Of Control)(F, N).Enabled)))
        Return States
    End Function

    ''' <summary>The screen a work screen button opens, clicked by 景泰 in 手动 with door 0 closed.</summary>
    Private Function OpenInManual(Of T As Form)(Button As String) As T
        Dim F As T = Nothing
        DoorClosed(True)
        StartSteps.OnUi(Sub()
                            LogIn(_User.景泰)
                            PLC.Manual(PLC.ProgramNum) = True
                            ControlsRig.Find(Of MyButton)(Screen, Button).PerformClick()
                            F = Application.OpenForms.OfType(Of T).Single()
                        End Sub)
        Return F
    End Function

    ''' <summary>
    ''' The levels, door, manual mode and state the windows' controls follow: NT60's jog and 使能 for an
    ''' operator, for 景泰 with the door closed and open, its 回零/停止 while the drive jogs and after;
    ''' the manual mark's jog for an operator with the door closed and open and for a guest; the log
    ''' windows' clear button for an operator and an administrator.
    ''' </summary>
    Sub Windows()
        Dim F As Form = OpenInManual(Of NT60Form)("NT60Button")
        StartSteps.OnUi(Sub() LogIn(_User.操作员))
        Dim Jog = {"PlcButton2", "Servo_On"}
        Dim NT60 = Enabled(F, Jog)
        StartSteps.OnUi(Sub() LogIn(_User.景泰))
        NT60 &= "|" & Enabled(F, Jog)
        DoorClosed(False)
        StartSteps.Put("nt60", NT60 & "|" & Enabled(F, Jog))
        DoorClosed(True)
        Dim Drive = CType(F, NT60Form).NT60.Axis(0)
        StartSteps.OnUi(Sub() Mouse(DataRig.Find(Of Control)(F, "Servo_On"), "OnMouseClick"))
        DataRig.WaitFor(Function() Drive.Servo_On)
        StartSteps.OnUi(Sub() Mouse(DataRig.Find(Of Control)(F, "PlcButton2"), "OnMouseDown"))
        DataRig.WaitFor(Function() Drive.BUSY)
        Dim Moving = Enabled(F, "回零", "Stop_")
        StartSteps.OnUi(Sub() Mouse(DataRig.Find(Of Control)(F, "PlcButton2"), "OnMouseUp"))
        DataRig.WaitFor(Function() Not Drive.BUSY)
        StartSteps.Put("nt60state", Moving & "|" & Enabled(F, "回零", "Stop_"))
        StartSteps.OnUi(Sub() F.Close())

        ' The manual mark a vision step opens.
        StartSteps.OnUi(Sub() LogIn(_User.操作员))
        F = Nothing
        PLC.Cam.Man(0, False, 0, 1, False, False, "") = True
        DataRig.WaitFor(Function()
                            StartSteps.OnUi(Sub() F = Application.OpenForms.OfType(Of CCDForm).FirstOrDefault())
                            Return F IsNot Nothing AndAlso F.Visible
                        End Function)
        Dim Mark = {"X_F", "X_R", "Y_F", "Y_R"}
        Dim CCD = Enabled(F, Mark)
        DoorClosed(False)
        CCD &= "|" & Enabled(F, Mark)
        DoorClosed(True)
        StartSteps.OnUi(Sub() LogIn(_User.来宾))
        StartSteps.Put("mark", CCD & "|" & Enabled(F, Mark))
        StartSteps.OnUi(Sub() F.Close())

        ' The log windows of the tray menu.
        Dim Logs As Form() = Nothing
        StartSteps.OnUi(Sub()
                            LogIn(_User.操作员)
                            PLC.MainForm.操作记录ToolStripMenuItem.PerformClick()
                            PLC.MainForm.报警记录ToolStripMenuItem.PerformClick()
                            Logs = {PLC.MainForm.LogForm, PLC.MainForm.AlarmLogForm}
                        End Sub)
        Dim Clear = Enabled(Logs(0), "Button4") & "," & Enabled(Logs(1), "Button4")
        StartSteps.OnUi(Sub() LogIn(_User.管理员))
        StartSteps.Put("logs", Clear & "|" & Enabled(Logs(0), "Button4") & "," & Enabled(Logs(1), "Button4"))
        StartSteps.OnUi(Sub() Array.ForEach(Logs, Sub(L) L.Close()))
    End Sub

    ''' <summary>
    ''' NT60's first drive for 景泰 in 手动: a click on 停止 while 回零 homes it from a jog away; 最大速度's
    ''' keypad range and 0, 2000, 500 typed there, each with the box and the drive's MaxVel after it; 保存
    ''' and the drive's max vel register (&amp;H42-43, pulses); alarm bits 0 and 1 in the alarm label; the
    ''' box for an operator.
    ''' </summary>
    Sub Drive()
        Dim F = OpenInManual(Of NT60Form)("NT60Button")
        Dim A = F.NT60.Axis(0)
        A.Servo_On = True
        DataRig.WaitFor(Function() A.Servo_On)
        StartSteps.OnUi(Sub() Mouse(F.PlcButton2, "OnMouseDown"))
        Threading.Thread.Sleep(3000)
        StartSteps.OnUi(Sub() Mouse(F.PlcButton2, "OnMouseUp"))
        DataRig.WaitFor(Function() Not A.BUSY)
        StartSteps.OnUi(Sub() Mouse(F.回零, "OnMouseClick"))
        DataRig.WaitFor(Function() A.Homeing AndAlso Enabled(F, "Stop_") = "True")
        StartSteps.OnUi(Sub() Press(F.Stop_))
        DataRig.WaitFor(Function() A.Current_Speed = 0)
        Dim Stopped = A.Position
        StartSteps.Put("stopped", (Stopped > 1 AndAlso Not A.Home_OK) & "," & Enabled(F, "Stop_") & "," & (A.Position = Stopped))

        Dim Keyed As New List(Of String)
        Dim Typed = Function(Value As String) CType(Sub(K As Form)
                                                         Dim Pad = CType(K, NumKeyPad)
                                                         Keyed.Add(Pad.MIN & ".." & Pad.MAX)
                                                         ControlsRig.Enter(Pad, Value)
                                                         If Pad.DialogResult <> DialogResult.OK Then ControlsRig.Find(Of Button)(Pad, "KeyCancel").PerformClick()
                                                     End Sub, Action(Of Form))
        Answering(Sub()
                      For i = 1 To 3
                          Mouse(F.MaxVel, "OnMouseDown")
                          Keyed.Add(F.MaxVel.Text & "," & A.MaxVel)
                      Next
                      Mouse(F.Save, "OnMouseClick")
                  End Sub, Typed("0"), Typed("2000"), Typed("500"))
        StartSteps.Put("keyed", String.Join("|", Keyed))
        Dim R() As UShort = Nothing
        DataRig.WaitFor(Function() F.NT60.Send_Data(1, Modbus.Command_FUN.读字, &H42, 2, R) AndAlso (CInt(R(0)) << 16 Or R(1)) = 200000)
        StartSteps.Put("saved", CInt(R(0)) << 16 Or R(1))
        F.NT60.Send_Data(1, Modbus.Command_FUN.写字H6, 1, 3, R)
        DataRig.WaitFor(Function() F.AlmCode.Text <> F.AlmCode.Headlinet)
        StartSteps.Put("alarms", F.AlmCode.Text.Substring(F.AlmCode.Headlinet.Length))
        F.NT60.Send_Data(1, Modbus.Command_FUN.写字H6, 1, 0, R)
        StartSteps.OnUi(Sub() LogIn(_User.操作员))
        StartSteps.Put("operator", Enabled(F, "MaxVel"))
        StartSteps.OnUi(Sub() F.Close())
    End Sub

    ''' <summary>
    ''' The axis screen's axis 0 for 景泰 in 手动: 清零 when idle after a jog, at once and as shown, and
    ''' while a jog of the same length moves it; 清零 in 自动 and for an operator; 回零 stopped by 停止
    ''' while it moves, the position and 回零完成 after it, then 回零 left to run.
    ''' </summary>
    Sub AxisZero()
        Dim F = OpenInManual(Of WmxDMCForm)("AxisButton")
        Dim A = Wmx_ControlerBase.Card.Axis(0)
        StartSteps.OnUi(Sub() Press(F.Servo_On))
        DataRig.WaitFor(Function() A.Servo_On)
        Dim Moving As String = Nothing
        Dim Jog = Function() As Double
                      Dim From = A.Position
                      StartSteps.OnUi(Sub() Mouse(F.PlcButton2, "OnMouseDown"))
                      Threading.Thread.Sleep(2000)
                      Moving = Enabled(F, "ZERO")
                      StartSteps.OnUi(Sub() Mouse(F.PlcButton2, "OnMouseUp"))
                      DataRig.WaitFor(Function() Not A.Busy AndAlso A.Current_Speed = 0)
                      Return A.Position - From
                  End Function
        Dim Length = Jog()
        Dim Zero = Enabled(F, "ZERO")
        StartSteps.OnUi(Sub()
                            Press(F.ZERO)
                            Wmx_Axis.GetAxisStatus(True)
                            Zero &= "," & (A.Position = 0 AndAlso Not A.Busy)
                        End Sub)
        Zero &= "," & Shown(F)
        Dim Again = Jog()
        StartSteps.Put("zero", Zero & "," & (Math.Abs(Again - Length) < Length / 4 AndAlso Math.Abs(A.Position - Again) < 0.001) & "," & Moving)
        StartSteps.OnUi(Sub() Press(Screen.AutoButton))
        Dim Others = Enabled(F, "ZERO")
        StartSteps.OnUi(Sub()
                            Press(Screen.ManualButton)
                            LogIn(_User.操作员)
                        End Sub)
        StartSteps.Put("others", Others & "," & Enabled(F, "ZERO"))
        StartSteps.OnUi(Sub() LogIn(_User.景泰))

        StartSteps.OnUi(Sub() Press(F.回零))
        DataRig.WaitFor(Function() A.Homeing AndAlso A.Current_Speed <> 0)
        StartSteps.OnUi(Sub() Press(F.Stop_))
        DataRig.WaitFor(Function() Not A.Homeing AndAlso A.Current_Speed = 0)
        Dim Stopped = A.Position
        Dim Homes = Shown(F) & "," & (Stopped <> 0 AndAlso A.Position = Stopped)
        StartSteps.OnUi(Sub() Press(F.回零))
        DataRig.WaitFor(Function() A.Homeing)
        DataRig.WaitFor(Function() Not A.Homeing, 30)
        StartSteps.Put("homes", Homes & "|" & Shown(F))
        StartSteps.OnUi(Sub() F.Close())
    End Sub

    ''' <summary>The axis screen's position and 回零完成, once the screen has refreshed.</summary>
    Private Function Shown(F As WmxDMCForm) As String
        Threading.Thread.Sleep(300)
        Dim Text As String = Nothing
        StartSteps.OnUi(Sub() Text = F.Position.Text.Substring(F.Position.Headlinet.Length) & "," & F.Home_OK.Checked)
        Return Text
    End Function

    ''' <summary>The panel entries that 参数 shows (of IC, FPC, 银胶 and the vision group with the Mark entries).</summary>
    Sub Panel()
        StartSteps.OnUi(Sub()
                            LogIn(_User.操作员)
                            Screen.BKButton.PerformClick()
                            Dim F = Application.OpenForms.OfType(Of BKForm).Single()
                            StartSteps.Put("panel", String.Join(",", {"IC", "FPC", "银胶", "Vision", "Mark_Z"}.Where(Function(N) F.Controls.Find(N, True).Length > 0)))
                            F.Close()
                        End Sub)
    End Sub

    ''' <summary>An alarm bit raised while the scan runs: the work screen's list of active alarms.</summary>
    Sub Alarm()
        PLC.Alarm_db.Add(New Alarm_row With {.Addr = 950.03, .ALCD = 7, .Alarm = "胶量不足", .AlarmE = "Glue low"})
        PLC.SaveBase.AlarmInit = True
        PLC.R(950.03) = True
        DataRig.WaitFor(Function() Alm.ListView1.Items.Count > 0)
        StartSteps.OnUi(Sub()
                            StartSteps.Put("alarm", Alm.ListView1.FindForm() Is Screen AndAlso Alm.ListView1.Items.Cast(Of ListViewItem).Any(Function(I) I.SubItems(2).Text = "胶量不足"))
                        End Sub)
        PLC.R(950.03) = False
    End Sub

    ''' <summary>自动, then 手动 twice, each pressed and released.</summary>
    Sub Modes()
        StartSteps.OnUi(Sub()
                            LogIn(_User.操作员)
                            Press(Screen.AutoButton)
                            StartSteps.Put("auto", PLC.Auto(PLC.ProgramNum) AndAlso Not PLC.Manual(PLC.ProgramNum))
                            ' Manual last: the program refuses to exit in auto.
                            Press(Screen.ManualButton)
                            Press(Screen.ManualButton)
                            StartSteps.Put("manual", PLC.Manual(PLC.ProgramNum) AndAlso Not PLC.Auto(PLC.ProgramNum))
                        End Sub)
    End Sub
End Module

<Collection("Start")>
Public Class WorkScreenTests
    Implements IClassFixture(Of MachineDomain)
    Private ReadOnly S As MachineDomain
    Sub New(S As MachineDomain)
        Me.S = S
    End Sub

    <Fact> Sub TheStartBuildsTheMachineAndShowsTheWorkScreen()
        S.Run(AddressOf WorkScreenSteps.Shown)
        Assert.True(CBool(S.Data("shown")))
        Assert.Equal("XYZ,0,1,2,True,True", CStr(S.Data("head")))
        Assert.Equal("配方1", CStr(S.Data("recipes")))
        If CStr(S.Data("pages")) <> "ProductPage,DisPage0" Then
            Assert.Equal("ProductPage", CStr(S.Data("pages")))
            Assert.True(CBool(S.Data("logged")))
        End If
    End Sub

    <Fact> Sub EachButtonOpensItsScreenForItsUserLevel()
        S.Run(AddressOf WorkScreenSteps.Screens)
        Assert.Equal("", CStr(S.Data("guest")))
        Assert.Equal("IOForm,WmxDMCForm,RS485Form,NT60Form,BKForm,UserForm", CStr(S.Data("screens")))
        Assert.True(CBool(S.Data("axisform")))
    End Sub

    <Fact> Sub TheGuestAddsTheFirstUser_WhoLogsInWithTheRightPasswordOnly()
        S.Run(AddressOf WorkScreenSteps.Login)
        Assert.True(CBool(S.Data("first")))
        Assert.False(CBool(S.Data("after")))
        Assert.True(CBool(S.Data("refused")))
        Assert.StartsWith("登录", CStr(S.Data("message")))
        Assert.Equal("2", CStr(S.Data("user")))
        Assert.Contains("张工", CStr(S.Data("loggedin")))
    End Sub

    <Fact> Sub JogButtonsFollowTheDoorSensor()
        S.Run(AddressOf WorkScreenSteps.Door)
        Assert.Equal("True,False", CStr(S.Data("door")))
    End Sub

    <Fact> Sub EachWindowAppliesItsControlsLevelsDoorsAndStates()
        S.Run(AddressOf WorkScreenSteps.Windows)
        Assert.Equal("False,False|True,True|False,True", CStr(S.Data("nt60")))
        Assert.Equal("False,True|True,False", CStr(S.Data("nt60state")))
        Assert.Equal("True,True,True,True|False,False,False,False|False,False,False,False", CStr(S.Data("mark")))
        Assert.Equal("False,False|True,True", CStr(S.Data("logs")))
    End Sub

    <Fact> Sub TheAxisScreenZeroesAnIdleAxisAndAStoppedHomingLeavesItUnhomed()
        S.Run(AddressOf WorkScreenSteps.AxisZero)
        Assert.Equal("True,True,0.000 mm,False,True,False", CStr(S.Data("zero")))
        Assert.Equal("False,False", CStr(S.Data("others")))
        Dim Homes = CStr(S.Data("homes")).Split("|"c)
        Assert.EndsWith(",False,True", Homes(0))
        Assert.DoesNotContain("0.000 mm", Homes(0))
        Assert.Equal("0.000 mm,True", Homes(1))
    End Sub

    <Fact> Sub TheNT60ScreenStopsItsDriveAndTakesItsSettings()
        S.Run(AddressOf WorkScreenSteps.Drive)
        Assert.Equal("True,False,True", CStr(S.Data("stopped")))
        Assert.Equal("1..1000|100.000,100|1..1000|100.000,100|1..1000|500,500", CStr(S.Data("keyed")))
        Assert.Equal(200000, CInt(S.Data("saved")))
        Assert.Equal("IVE1", CStr(S.Data("alarms")))
        Assert.Equal("False", CStr(S.Data("operator")))
    End Sub

    <Fact> Sub ParametersShowThePanelFeaturesSwitchedOn()
        S.Run(AddressOf WorkScreenSteps.Panel)
        Assert.Equal("IC,FPC,银胶,Vision,Mark_Z", CStr(S.Data("panel")))
    End Sub

    <Fact> Sub ARaisedAlarmShowsInTheActiveList()
        S.Run(AddressOf WorkScreenSteps.Alarm)
        Assert.True(CBool(S.Data("alarm")))
    End Sub

    <Fact> Sub ManualAndAutoStayOnceSelected()
        S.Run(AddressOf WorkScreenSteps.Modes)
        Assert.True(CBool(S.Data("manual")))
        Assert.True(CBool(S.Data("auto")))
    End Sub
End Class
