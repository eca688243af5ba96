Imports System.IO
Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>
''' The start as the program makes it (Startup.Start: MainForm, InitConfigure with ResourceService
''' extracted and started, SaveBase as client, the scan's pieces), then what PLC.Run starts behind the
''' dongle check: the user, the scan timers, the RS485 line's scan, MainForm.Run and the work screen. It runs in an AppDomain of its own (its
''' PLC statics apart from the other tests') on a UI thread of its own, with private AppData and
''' shared-memory folders. Steps run there through DoCallBack; values come back through GetData.
''' </summary>
Public Module StartSteps
    Private Form As MainForm
    Private Ready As New Threading.ManualResetEvent(False)

    Friend Sub Put(Name As String, Value As Object)
        AppDomain.CurrentDomain.SetData(Name, Value)
    End Sub

    Friend Sub OnUi(Action As Action)
        Form.Invoke(Action)
    End Sub

    Sub Start()
        Put("since", Date.Now)
        ' The machine's settings of a StartDomain that has them (paths within AppData).
        Dim Files = CType(AppDomain.CurrentDomain.GetData("files"), Dictionary(Of String, String))
        Dim AppData = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), If(Reflection.Assembly.GetEntryAssembly, GetType(PLC).Assembly).GetName.Name)
        For Each F In If(Files, New Dictionary(Of String, String))
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(AppData, F.Key)))
            File.WriteAllText(Path.Combine(AppData, F.Key), F.Value)
        Next
        Dim Ui As New Threading.Thread(
            Sub()
                Form = Startup.Start("0 4 10 3")
                If Form Is Nothing Then Ready.Set() : Return
                AddHandler Form.Shown,
                    Sub()
                        PLC.SetUser(_User.来宾, UserChageMode.Manual, "")
                        PLC.PLCRun = True
                        PLC.St.Start()
                        PLC.TimWork = New QueueTimerPrecision("TimWork", 20)
                        PLC.TimWork.Start(0)
                        PLC.DoWork = New QueueTimer("DoWork", PLC.Interval)
                        PLC.DoWork.Start(0)
                        If PLC.RS485.DTC_Count > 0 Or PLC.RS485.ST03D_Count > 0 Then
                            PLC.RS485.SerialPort_Open()
                            PLC.RS485_DoWork_Thread = New ResourceService.PLC_Timer("RS485", PLC.RS485.Interval)
                            PLC.RS485_DoWork_Thread.Start()
                        End If
                        Form.Run()
                        ' A recipe stored before this start.
                        PLC.Product_db.Add(New Garretor.Repository.Product_row With {.ProductName = "配方1", .ProductID = "01", .DT = {}, .HR = {}})
                        Startup.ShowWorkScreen()
                        Ready.Set()
                    End Sub
                Application.Run(Form)
            End Sub)
        Ui.SetApartmentState(Threading.ApartmentState.STA)
        Ui.IsBackground = True
        Ui.Start()
        Ready.WaitOne(60000)
        Put("started", Form IsNot Nothing AndAlso PLC.DoWork IsNot Nothing AndAlso PLC.DoWork.IsAlive)
        Put("appdata", PLC.AppDataPath)
    End Sub

    ''' <summary>
    ''' The machine program drives timer 10 (SV 20 x 10 ms, counting down); the pulse bit is watched
    ''' for 1.5 s; ResourceService answers the scan's heartbeat flag.
    ''' </summary>
    Sub Scan()
        PLC.Main = Sub() PLC.T(10).Tim(True, 20, TIM_TYPE._10ms, Module1.Dir._Sub)
        Dim Seen(1) As Boolean, Sw = Stopwatch.StartNew()
        While Sw.ElapsedMilliseconds < 1500
            Seen(If(PLC.Pulse_100ms, 1, 0)) = True
            Threading.Thread.Sleep(10)
        End While
        Put("timer", PLC.T(10).Out AndAlso PLC.T(10).EV = 0 AndAlso PLC.T(10).SV = 20)
        Put("pulse", Seen(0) AndAlso Seen(1))
        Put("heartbeat", PLC.ResourceServiceIsOpen)
        PLC.Main = AddressOf Startup.MachineProgram
    End Sub

    ''' <summary>Writes DT 1000 (as L) and reads it back through a second view of ResourceService's block.</summary>
    Sub WriteDt()
        PLC.DT(1000).L = 123456
        PLC.DT(1002).F = 1.5F
        Dim View As New ResourceService.SaveBase
        Put("dt", View.ReadInt32(ResourceService.SaveBase.DT_No + 2000))
        Put("dtf", View.ReadSingle(ResourceService.SaveBase.DT_No + 2004))
        View.Close()
    End Sub

    ''' <summary>PLC.7's GetValue/SetValue and PLC.8's KEEP, ZRST, edges, compares and Limit.</summary>
    Sub Instructions()
        PLC.SetValue(Data_Type.DT, DT_Type.L, 2000, 2, -12.34)
        Put("setvalue", PLC.DT(2000).L)
        Put("getvalue", PLC.GetValue(Data_Type.DT, DT_Type.L, 2000, 2))
        PLC.SetValue(Data_Type.Max, DT_Type.DF, 7, 0, 2.5)
        Put("max", PLC.GetValue(Data_Type.Max, DT_Type.DF, 7, 3))
        Dim K As Boolean
        PLC.KEEP(True, False, K) : Dim K1 = K
        PLC.KEEP(False, False, K) : Dim K2 = K
        PLC.KEEP(True, True, K)
        Put("keep", K1 AndAlso K2 AndAlso Not K)
        For Each A In {100.01, 100.02, 100.15, 101.0}
            PLC.R(A) = True
        Next
        PLC.ZRST(True, 100, 101, Bit_Type.R)
        Put("zrst", Not PLC.R(100.01) AndAlso Not PLC.R(100.02) AndAlso Not PLC.R(100.15) AndAlso Not PLC.R(101.0))
        Dim Tmp As Boolean
        Put("df", PLC.DF(True, Tmp) AndAlso Not PLC.DF(True, Tmp) AndAlso Not PLC.DF(False, Tmp) AndAlso PLC.DF(True, Tmp))
        Put("compare", PLC.LT(1, 2) AndAlso Not PLC.GT(1.5, 2.5) AndAlso PLC.GE(3S, 3S) AndAlso PLC.EQ(4UI, 4UI))
        Put("limit", PLC.Limit(CShort(9), CShort(0), CShort(5)) = 5 AndAlso PLC.Limit(CUShort(2), CUShort(3), CUShort(5)) = 3)
    End Sub

    ''' <summary>Clicks each tray menu entry and notes the window it opened.</summary>
    Sub Tray()
        Dim Opened As New List(Of String)
        OnUi(Sub()
                 For Each Item As ToolStripItem In Form.ContextMenuStrip1.Items
                     Dim Before = Application.OpenForms.Count
                     Try
                         Item.PerformClick()
                         Application.DoEvents()
                     Catch ex As Exception
                         Opened.Add(Item.Name & ": " & ex.Message)
                     End Try
                     If Application.OpenForms.Count > Before Then
                         Dim F = Application.OpenForms(Application.OpenForms.Count - 1)
                         Opened.Add(F.GetType.Name)
                         F.Close()
                     End If
                 Next
             End Sub)
        Put("tray", String.Join(",", Opened))
    End Sub

    ''' <summary>Exit as the tray host does it: FormClosing, PLC.Colse, SaveBase(15) to ResourceService.</summary>
    Sub Close()
        If Form Is Nothing Then Return
        OnUi(Sub() Form.CloseProgram())
        Put("closed", Not PLC.PLCRun AndAlso Not PLC.DoWork.IsAlive AndAlso Not PLC.TimWork.IsAlive)
    End Sub
End Module

''' <summary>One started GALVANO in its own AppDomain, with ResourceService running beside it.</summary>
Public Class StartDomain
    Implements IDisposable
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "start-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Domain As AppDomain
    Private Closed As Boolean
    Private ReadOnly Saved As String()

    Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>A start with Files (path within AppData, text) written first: AppDATA.ini, XML\Axis{n}.cfg.</summary>
    Protected Sub New(Files As Dictionary(Of String, String))
        ' The data tests' block is set up first; until Dispose the variables below are this start's.
        DataRig.Start()
        Saved = {Environment.GetEnvironmentVariable("PLC_SHM_DIR"), Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")}
        Directory.CreateDirectory(Path.Combine(Dir, "shm"))
        Environment.SetEnvironmentVariable("PLC_SHM_DIR", Path.Combine(Dir, "shm"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Dir, "config"))
        Domain = AppDomain.CreateDomain("start", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Domain.SetData("files", Files)
        ' A run cut short still ends this start's ResourceService.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() StopService()
        Try
            Run(AddressOf StartSteps.Start)
        Catch
            StopService()
            Throw
        End Try
    End Sub

    ''' <summary>Runs a step in the domain, failing after 60 s.</summary>
    Sub Run(Steps As CrossAppDomainDelegate)
        Dim Err As Exception = Nothing
        Dim T As New Threading.Thread(Sub()
                                          Try
                                              Domain.DoCallBack(Steps)
                                          Catch ex As Exception
                                              Err = ex
                                          End Try
                                      End Sub)
        T.Start()
        If Not T.Join(60000) Then Throw New TimeoutException(Steps.Method.Name)
        If Err IsNot Nothing Then Throw New Exception(Steps.Method.Name, Err)
    End Sub

    Function Data(Name As String) As Object
        Return Domain.GetData(Name)
    End Function

    ''' <summary>The ResourceService processes started from this start's AppData folder.</summary>
    Function Services() As List(Of Process)
        Dim L As New List(Of Process)
        For Each P In Process.GetProcesses()
            Try
                If File.ReadAllText("/proc/" & P.Id & "/cmdline").Contains(Dir) Then L.Add(P)
            Catch ex As Exception
            End Try
        Next
        Return L
    End Function
    Function ServiceRunning() As Boolean
        Return Services().Count > 0
    End Function
    Private Sub StopService()
        For Each P In Services()
            P.Kill()
        Next
    End Sub

    Sub Close()
        If Closed Then Return
        Closed = True
        Run(AddressOf StartSteps.Close)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Try
            Close()
        Finally
            If Not DataRig.WaitFor(Function() Not ServiceRunning(), 10) Then StopService()
            AppDomain.Unload(Domain)
            ' The other tests of the process go on with the data tests' block.
            Environment.SetEnvironmentVariable("PLC_SHM_DIR", Saved(0))
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Saved(1))
            Try
                Directory.Delete(Dir, True)
            Catch ex As IOException
            End Try
        End Try
    End Sub
End Class

<CollectionDefinition("Start", DisableParallelization:=True)>
Public Class StartCollection
End Class

<Collection("Start")>
Public Class StartTests
    Implements IClassFixture(Of StartDomain)
    Private ReadOnly S As StartDomain
    Sub New(S As StartDomain)
        Me.S = S
    End Sub

    <Fact> Sub StartsResourceServiceAndRunsTheScan()
        Assert.True(CBool(S.Data("started")))
        Assert.True(S.ServiceRunning())
        Assert.True(File.Exists(Path.Combine(CStr(S.Data("appdata")), "ResourceService.exe")))
    End Sub

    <Fact> Sub ScanAdvancesTimerAndPulse()
        S.Run(AddressOf StartSteps.Scan)
        Assert.True(CBool(S.Data("timer")))
        Assert.True(CBool(S.Data("pulse")))
        Assert.True(CBool(S.Data("heartbeat")))
    End Sub

    <Fact> Sub DtWritesLandInTheSharedBlock()
        S.Run(AddressOf StartSteps.WriteDt)
        Assert.Equal(123456, CInt(S.Data("dt")))
        Assert.Equal(1.5F, CSng(S.Data("dtf")))
    End Sub

    <Fact> Sub PlcInstructions()
        S.Run(AddressOf StartSteps.Instructions)
        Assert.Equal(-1234, CInt(S.Data("setvalue")))
        Assert.Equal(-12.34, CDbl(S.Data("getvalue")))
        Assert.Equal(2.5, CDbl(S.Data("max")))
        For Each Name In {"keep", "zrst", "df", "compare", "limit"}
            Assert.True(CBool(S.Data(Name)), Name)
        Next
    End Sub

    <Fact> Sub WithNoDoorNamedJogButtonsAreEnabled()
        S.Run(AddressOf WorkScreenSteps.Door)
        Assert.Equal("True,True", CStr(S.Data("door")))
    End Sub

    <Fact> Sub TrayMenuOpensEachWindow()
        S.Run(AddressOf StartSteps.Tray)
        Assert.Equal("WmxSystem,AlarmLogForm,AlarmEditForm,LogForm,ProduceLogForm,About", CStr(S.Data("tray")))
    End Sub
End Class

<Collection("Start")>
Public Class StartCloseTests
    ''' <summary>Exit through PLC.Colse: ResourceService ends and has saved the DT word in Data.kts.</summary>
    <Fact> Sub CloseEndsResourceService()
        Using S As New StartDomain
            Assert.True(CBool(S.Data("started")))
            S.Run(AddressOf StartSteps.WriteDt)
            S.Close()
            Assert.True(CBool(S.Data("closed")))
            Assert.True(DataRig.WaitFor(Function() Not S.ServiceRunning(), 15))
            Using F As New FileStream(Path.Combine(CStr(S.Data("appdata")), "Data.kts"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim B(3) As Byte
                F.Position = ResourceService.SaveBase.DT_No + 2000
                F.Read(B, 0, 4)
                Assert.Equal(123456, BitConverter.ToInt32(B, 0))
            End Using
        End Using
    End Sub
End Class

Public Class FrameworkTests
    <Fact> Sub DongleCheckRefusesWithoutKey()
        Assert.False(Dog.DogCheck.Init(False))
    End Sub

    <Fact> Sub FormatShowsFixedDecimals()
        Assert.Equal("1.50", Module1.Format(1.5, 2))
        Assert.Equal("-3", Module1.Format(-3.2, 0))
        Assert.Equal("007", Module1.Format(7, "000"))
    End Sub

    <Fact> Sub FormatDblRoundsHalvesAway()
        Assert.Equal(0.13, FormatDbl(0.125, 2))
        Assert.Equal(-0.13, FormatDbl(-0.125, 2))
    End Sub

    <Fact> Sub AddrCheckCarriesBitsIntoTheWord()
        Assert.Equal(11.0, AddrCheck(10.16))
        Assert.Equal(10.1, AddrCheck(10.1))
        Assert.Equal(3.02, BaseStructure.CHData.No_To_Addr(50))
        Assert.Equal(3, BaseStructure.CHData.Interval(1.14, 2.01))
    End Sub

    <Fact> Sub DecToBinUsesTheTypeWidth()
        Assert.Equal("0000000000000101", DEC_to_BIN(CShort(5)))
        Assert.Equal(New String("1"c, 32), DEC_to_BIN(-1))
    End Sub

    <Fact> Sub IniKeepsValuesBySection()
        Dim F = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        SetINI("A", "K", "1", F)
        SetINI("B", "K", "2", F)
        SetINI("A", "K", "3", F)
        Assert.Equal("3", GetINI("A", "K", "", F))
        Assert.Equal("2", GetINI("B", "K", "", F))
        Assert.Equal("d", GetINI("C", "K", "d", F))
        File.Delete(F)
    End Sub
End Class
