Namespace GALVANO
''' <summary>
''' The work screen (PLC.DJForm1): a bar of the machine's command bits (R901.05-901.11 of the
''' program, as PLC.2.vb names them) and of the buttons that open the other screens and log a user
''' in; pages for the recipe manager PLC.Product1 and one program editor (DisControl) per PLC.Dis;
''' the active alarms (Alm.ListView1) below them. Its controls are refreshed every 100 ms.
''' </summary>
Public Class DJForm
    Private RefreshFailed As Boolean

    Public Sub New()
        InitializeComponent()
        PLC.DJForm1 = Me
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If DesignMode Then Exit Sub
        Dim bits() As PLCButton = {ManualButton, AutoButton, HomeButton, StopButton, StartButton, PauseButton, ResetButton}
        Dim addr() As Double = {901.05, 901.06, 901.07, 901.08, 901.09, 901.1, 901.11}
        For i = 0 To bits.Length - 1
            bits(i).RAddr = addr(i) + PLC.ProgramNum * 10
            bits(i).WAddr = addr(i) + PLC.ProgramNum * 10
        Next
        PLC.Product1.Dock = DockStyle.Fill
        ProductPage.Controls.Add(PLC.Product1)
        ' The active alarms stay in sight below the pages.
        Alm.ListView1.Dock = DockStyle.Bottom
        Alm.ListView1.Height = 120
        Controls.Add(Alm.ListView1)
        RS485Button.Visible = PLC.RS485.DTC_Count + PLC.RS485.ST03D_Count > 0
        NT60Button.Visible = Startup.NT60 IsNot Nothing
        If PLC.Dis IsNot Nothing Then
            For i = 0 To PLC.Dis.Count - 1
                ' A program view that cannot be built (its 3-D view needs WPF) is left out and logged.
                Try
                    AddProgramPage(i)
                Catch ex As Exception
                    Microsoft.Extensions.Logging.LoggerExtensions.LogError(Logger, ex, "DJForm: 程序{0}", i)
                End Try
            Next
        End If
        RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' Apart from OnLoad so that a DisControl type that cannot load fails here, inside its Try.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub AddProgramPage(i As Integer)
        Dim p As New TabPage("程序" & i) With {.Name = "DisPage" & i}
        Dim Editor As New DisControl() With {.Dis = PLC.Dis(i), .Dock = DockStyle.Fill, .IC_EN = Panel("IC"), .FPC_EN = Panel("FPC")}
        ' 复制到 offers the other heads.
        Editor.CopyStr.AddRange(PLC.Dis.Where(Function(D) D IsNot PLC.Dis(i)).Select(Function(D) CUInt(D.iDMC)))
        AddHandler Editor.CopyToDis, AddressOf Editor_CopyToDis
        p.Controls.Add(Editor)
        TabControl1.TabPages.Add(p)
    End Sub

    ''' <summary>复制到: the rows go to the end of the chosen head's program, and its editor shows them.</summary>
    Private Sub Editor_CopyToDis(Control As DisControl, CopyNum As Integer, EditNum As Integer)
        CopyRows(Control.Dis, CopyNum, EditNum)
        For Each Editor In TabControl1.TabPages.Cast(Of TabPage).SelectMany(Function(P) P.Controls.OfType(Of DisControl))
            If Editor.Dis.iDMC = CopyNum Then Editor.LoadTable()
        Next
    End Sub

    ''' <summary>
    ''' Appends the rows of sub-program EditNum of head From (current product) to the same sub-program
    ''' of head CopyNum (iDMC); that head reads them before its next run.
    ''' </summary>
    Friend Shared Sub CopyRows(From As Dispensing, CopyNum As Integer, EditNum As Integer)
        Dim Product = CStr(PLC.CurrentID)
        Try
            Dispensing.ReadMu.WaitOne()
            Dim Count = Dis_db.Find(Product, CopyNum, EditNum).Count
            Dim Rows = Dis_db.Find(Product, From.iDMC, EditNum)
            For i = 0 To Rows.Count - 1
                Rows(i).PathNum = CopyNum
                Rows(i).Num = Count + i
            Next
            If Rows.Count > 0 Then Dis_db.AddRange(Rows)
        Finally
            Dispensing.ReadMu.ReleaseMutex()
        End Try
        For Each D In PLC.Dis.Where(Function(H) H.iDMC = CopyNum)
            D.UpData = True
        Next
    End Sub

    ''' <summary>A panel feature that AppDATA.ini's [Panel] switches on (1); off when the key is missing.</summary>
    Private Shared Function Panel(Key As String) As Boolean
        Return GetINI("Panel", Key, "0", PLC.ConfigPath) = "1"
    End Function

    Private Sub RefreshTimer_Tick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        Try
            ' While no user is stored, whoever is logged in adds the first one in 用户.
            UserButton.UserNum = If(User_db.Find_ID_OrderBy.Count = 0, _User.来宾, UserForm.User)
        Catch ex As Exception
            If Not RefreshFailed Then Microsoft.Extensions.Logging.LoggerExtensions.LogError(Logger, ex, "DJForm刷新")
            RefreshFailed = True
        End Try
    End Sub

    ''' <summary>
    ''' 手动 and 自动 exclude each other and stay once pressed: a press clears both bits, then the pressed
    ''' button (切换开关) sets its own.
    ''' </summary>
    Private Sub ModeButton_MouseDown(sender As Object, e As MouseEventArgs) Handles ManualButton.MouseDown, AutoButton.MouseDown
        If e.Button <> MouseButtons.Left Then Return
        PLC.Manual(PLC.ProgramNum) = False
        PLC.Auto(PLC.ProgramNum) = False
    End Sub

    ''' <summary>Shows Screen, made by Make when it is not open.</summary>
    Private Shared Sub Open(Of F As Form)(ByRef Screen As F, Make As Func(Of F))
        If Screen Is Nothing OrElse Screen.IsDisposed Then Screen = Make()
        Screen.Show()
        Screen.Focus()
    End Sub
    Private RS485Screen As RS485Form, NT60Screen As NT60Form, BKScreen As BKForm, UserScreen As UserForm

    Private Sub IOButton_Click(sender As Object, e As EventArgs) Handles IOButton.Click
        Open(PLC.IOForm1, Function() New IOForm)
    End Sub

    Private Sub AxisButton_Click(sender As Object, e As EventArgs) Handles AxisButton.Click
        Open(PLC.WmxDMCForm1, Function() New WmxDMCForm)
    End Sub

    Private Sub RS485Button_Click(sender As Object, e As EventArgs) Handles RS485Button.Click
        Open(RS485Screen, Function() New RS485Form With {.DTC_Count = PLC.RS485.DTC_Count, .ST03D_Count = PLC.RS485.ST03D_Count})
    End Sub

    Private Sub NT60Button_Click(sender As Object, e As EventArgs) Handles NT60Button.Click
        Open(NT60Screen, Function() New NT60Form With {.NT60 = Startup.NT60})
    End Sub

    Private Sub BKButton_Click(sender As Object, e As EventArgs) Handles BKButton.Click
        Open(BKScreen, Function() New BKForm With {.Vision_EN = Panel("Vision"), .Ag_EN = Panel("Ag"), .IC_EN = Panel("IC"), .FPC_EN = Panel("FPC")})
    End Sub

    Private Sub UserButton_Click(sender As Object, e As EventArgs) Handles UserButton.Click
        Open(UserScreen, Function() New UserForm)
    End Sub

    ''' <summary>Asks for the name and the password on the text keypad and logs the user in (User_db.Login).</summary>
    Private Sub LoginButton_Click(sender As Object, e As EventArgs) Handles LoginButton.Click
        Dim Name = Ask("用户名")
        Dim Password = If(Name Is Nothing, Nothing, Ask("密码"))
        If Password Is Nothing Then Return
        If Not User_db.Login(Name, Password, UserChageMode.Manual) Then MessageBox.Show("用户名或密码错误", "登录")
    End Sub

    ''' <summary>The text typed on PLC.StrKeyPad under Title; Nothing when cancelled.</summary>
    Private Shared Function Ask(Title As String) As String
        PLC.StrKeyPad.Text = Title
        PLC.StrKeyPad.SourceValue = ""
        Return If(PLC.StrKeyPad.ShowDialog() = DialogResult.OK, PLC.StrKeyPad.StrOutput, Nothing)
    End Function

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        RefreshTimer.Stop()
        If PLC.DJForm1 Is Me Then PLC.DJForm1 = Nothing
        MyBase.OnFormClosed(e)
    End Sub
End Class
End Namespace
