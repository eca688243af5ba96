Namespace GALVANO
''' <summary>
''' The start of GALVANO in the order the code implies: MainForm (the tray host), PLC.InitConfigure
''' (databases, ResourceService, SaveBase as client, app builder), what the scan needs, then the
''' user, PLC.Run (behind the dongle check), MainForm.Run and the work screen; and the machine routine
''' that the scan runs.
''' </summary>
Public Module Startup

    ''' <summary>
    ''' The machine routine that MainWork invokes each scan (PLC.Main). First the doors: DoorClose(i)
    ''' follows the sensor input of door i ([Door] Inputs; with none, door 0 counts as closed). On the
    ''' rising edge of the work screen's command bits: 回零, while no head runs, switches the servos of
    ''' every head's axes on and has each axis home once its servo is on; 启动 in 自动 resumes paused
    ''' runs or, with the heads idle and homed, runs the current product's program on each head; 暂停
    ''' pauses the runs, 停止 ends them; 报警复位 clears the alarm flag and the axes' alarms. Then the
    ''' editor's move-to (MoveTo).
    ''' </summary>
    Public Sub MachineProgram()
        Dim Heads = PLC.Dis
        If DoorInputs.Length = 0 Then PLC.DoorClose(0) = True
        For i = 0 To DoorInputs.Length - 1
            PLC.DoorClose(i) = PLC.X(DoorInputs(i))
        Next
        If PLC.DF(PLC.回零按钮, Edges(0)) AndAlso Not Heads.Any(Function(D) D.Busy) Then
            For Each A In Heads.SelectMany(AddressOf Axes)
                A.Servo_On = True
                ToHome.Add(A)
            Next
        End If
        ' A drive reports its servo on a scan or more after the switch; an alarm drops the request.
        For Each A In ToHome.ToList
            If A.Servo_On Then A.Homeing = True
            If A.Servo_On OrElse A.ALM Then ToHome.Remove(A)
        Next
        If PLC.DF(PLC.启动按钮, Edges(1)) AndAlso PLC.Auto(PLC.ProgramNum) Then
            If Heads.Any(Function(D) D.Busy) Then
                Heads.ForEach(Sub(D) D.Resume_Run())
            ElseIf Heads.SelectMany(AddressOf Axes).All(Function(A) A.Home_OK) Then
                For Each D In Heads
                    ' The path switches the head's valves and outputs while it runs; its end hands them back.
                    For Each Output In D.Valve.OfType(Of Wmx_Y)().Concat(D.YOut)
                        Output.Y_EX = True
                    Next
                    D.ReadXml(True)
                    D.Run(New CCDPosition, True, True)
                Next
            End If
        End If
        If PLC.DF(PLC.暂停按钮, Edges(2)) Then Heads.ForEach(Sub(D) D.Pause_Run())
        If PLC.DF(PLC.停止按钮, Edges(3)) Then Heads.ForEach(Sub(D) D.Busy = False)
        If PLC.DF(PLC.报警复位按钮, Edges(4)) Then
            PLC.ALM_Flag(PLC.ProgramNum) = False
            Wmx_ControlerBase.Card.Axis.ForEach(Sub(A) A.ALM_Clr())
        End If
        Heads.ForEach(AddressOf MoveTo)
    End Sub
    Private ReadOnly Edges(4) As Boolean
    Private ReadOnly Going As New HashSet(Of Dispensing)
    Private ReadOnly ToHome As New HashSet(Of Wmx_Axis)
    ''' <summary>The X address of each door's sensor (AppDATA.ini [Door] Inputs); on = closed.</summary>
    Private DoorInputs As Double() = {}

    ''' <summary>A head's X, Y, Z, C, A and B axes (Nothing where it has none).</summary>
    Private Function AxisSet(D As Dispensing) As Wmx_Axis()
        Return {D.AxisX, D.AxisY, D.AxisZ, D.AxisC, D.AxisA, D.AxisB}
    End Function

    ''' <summary>The axes a head has.</summary>
    Private Function Axes(D As Dispensing) As IEnumerable(Of Wmx_Axis)
        Return AxisSet(D).Where(Function(A) A IsNot Nothing)
    End Function

    ''' <summary>
    ''' While a head's Go is set (the editor's 移动到 held) and it does not run, its axes go at their
    ''' JogFast speed to point Go_Num of Go_X..Go_C, from the head's origin: a vision point
    ''' (Go_Type Vision and after) with offset 0, as the run takes it, any other with the offset
    ''' Go_MoveOffsetSelect chooses (none past the last). They stop when Go is cleared.
    ''' </summary>
    Private Sub MoveTo(D As Dispensing)
        If D.Go AndAlso Not D.Busy AndAlso Going.Add(D) Then
            Dim n = D.Go_Num
            Dim Sel = If(D.Go_Type >= MachineSetValue.GoTypeInfor.Vision, 0, D.Go_MoveOffsetSelect)
            Dim O As New BaseStructure.XYZPosition
            If Sel < D.MoveOffset.Count Then O = New BaseStructure.XYZPosition With {.X = D.MoveOffset.X(Sel), .Y = D.MoveOffset.Y(Sel), .Z = D.MoveOffset.Z(Sel)}
            Dim Targets = {D.Go_X(n) + D.OriginPos.X + O.X, D.Go_Y(n) + D.OriginPos.Y + O.Y, D.Go_Z(n) + D.OriginPos.Z + O.Z, D.Go_C(n) + D.OriginPos.C, D.Go_A(n), D.Go_B(n)}
            Dim All = AxisSet(D)
            For i = 0 To All.Length - 1
                If All(i) IsNot Nothing Then Wmx_Controler.PMove(All(i), All(i).JogFast, Targets(i), All(i).Acc)
            Next
        ElseIf Not D.Go AndAlso Going.Remove(D) Then
            For Each A In Axes(D)
                A.Stop()
            Next
        End If
    End Sub

    ''' <summary>The NT60 drives and the encoder/EPV line of AppDATA.ini; Nothing where it names none.</summary>
    Public NT60 As NT60_Modbus
    Public Encoder As Encoder_EPV

    ''' <summary>
    ''' Steps 1-3: creates MainForm, configures (ResourceService started from AppDataPath with
    ''' ServiceComm, GALVANO attached to its memory as client) and creates what the scan uses.
    ''' Nothing when the configuration failed (InitConfigure has told the user).
    ''' </summary>
    Public Function Start(ServiceComm As String) As MainForm
        ' appsettings.json and NLog.config beside the program are the defaults of AppDataPath, where
        ' the app builder and ResourceService read them.
        Dim AppData As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), If(Reflection.Assembly.GetEntryAssembly, Reflection.Assembly.GetExecutingAssembly).GetName.Name)
        IO.Directory.CreateDirectory(AppData)
        For Each F As String In {"appsettings.json", "NLog.config"}
            If Not IO.File.Exists(IO.Path.Combine(AppData, F)) AndAlso IO.File.Exists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, F)) Then
                IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, F), IO.Path.Combine(AppData, F))
            End If
        Next
        ' The extracted ResourceService.exe runs from AppDataPath and finds its libraries in this
        ' program's folder (Mono's search path, inherited by the child process).
        If Environment.OSVersion.Platform = PlatformID.Unix Then Environment.SetEnvironmentVariable("MONO_PATH", AppDomain.CurrentDomain.BaseDirectory)
        Dim Form As New MainForm
        PLC.InitConfigure(ServiceComm)
        If Not PLC.ConfigureDone Then Return Nothing
        ' ResourceService's PLC_Timer (RS485, ST03D, ST06D, DisControl) re-arms while its PLC.Runing
        ' is set: in this process that follows GALVANO's PLC.
        ResourceService.PLC.Runing = True
        AddHandler PLC.Closing, Sub() ResourceService.PLC.Runing = False
        Prepare()
        Return Form
    End Function

    ''' <summary>What the scan dereferences and nothing else creates.</summary>
    Public Sub Prepare()
        PLC.MainSl = New Threading.Mutex
        PLC.InitRegisters()
        PLC.Main = AddressOf MachineProgram
        ' The machine's devices and dispensing heads, from AppDATA.ini (keys: README); a missing key is no such device.
        PLC.RS485 = New RS485(Ini("RS485", "Port", "COM1"), CInt(Ini("RS485", "DTC", "0")), CInt(Ini("RS485", "ST03D", "0")))
        PLC.ST03D = List("ST03D", "Ports").Select(Function(P) New ST03D(P)).ToList
        St03d.Count = PLC.ST03D.Count
        PLC.ST06D = List("ST06D", "Ports").Select(Function(P) New ST06D(P)).ToList
        St06d.Count = PLC.ST06D.Count
        NT60 = If(Ini("NT60", "Port") = "", Nothing, New NT60_Modbus(Ini("NT60", "Port"), CInt(Ini("NT60", "Axes", "1"))))
        Encoder = If(Ini("Encoder", "Port") = "", Nothing, New Encoder_EPV(CUShort(Ini("Encoder", "Count", "0")), CUShort(Ini("Encoder", "CircleAddr", "0"))) With {.PortName = Ini("Encoder", "Port")})
        PLC.Cam = If(Ini("Camera", "Count") = "", Nothing, New Camera(CInt(Ini("Camera", "Count"))))
        For i = 0 To CInt(Ini("Dispensing", "Count", "0")) - 1
            AddHead("Dispensing" & i)
        Next
        DoorInputs = List("Door", "Inputs").Select(Function(V) Val(V)).ToArray
        PLC.DoorCount = CUShort(DoorInputs.Length)
        PLC.NumKeyPad = New NumKeyPad
        PLC.NumKeyPadMaxMin = New NumKeyPad
        PLC.StrKeyPad = New StrKeyPad
        PLC.ComboBoxKeyPad = New ComboBoxKeyPad
        PLC.CauseForm = New CauseForm
    End Sub

    ''' <summary>Key of [Section] in AppDATA.ini (PLC.ConfigPath).</summary>
    Private Function Ini(Section As String, Key As String, Optional DefaultValue As String = "") As String
        Return GetINI(Section, Key, DefaultValue, PLC.ConfigPath)
    End Function

    ''' <summary>A comma-separated key of AppDATA.ini.</summary>
    Private Function List(Section As String, Key As String) As String()
        Return Ini(Section, Key).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' The dispensing head of AppDATA.ini's [Section]: table mode, the axis numbers of X, Y, Z, C, A, B,
    ''' the Y addresses of its valve outputs and its camera of PLC.Cam.
    ''' </summary>
    Private Sub AddHead(Section As String)
        Dim D As New Dispensing With {.Mode = CType([Enum].Parse(GetType(Dispensing.TableMode), Ini(Section, "Mode", "XYZ")), Dispensing.TableMode)}
        Dim Axis = Function(Key As String) If(Ini(Section, Key) = "", Nothing, Wmx_ControlerBase.Card.Axis(CInt(Ini(Section, Key))))
        D.AxisX = Axis("X") : D.AxisY = Axis("Y") : D.AxisZ = Axis("Z") : D.AxisC = Axis("C") : D.AxisA = Axis("A") : D.AxisB = Axis("B")
        For Each V In List(Section, "Valve")
            D.Valve.Add(Wmx_ControlerBase.Card.IO.SelectMany(Function(M) M.Y).First(Function(Y) BaseStructure.CHData.Addr_To_No(Y.Addr.Addr) = BaseStructure.CHData.Addr_To_No(Val(V))))
        Next
        If PLC.Cam IsNot Nothing AndAlso Ini(Section, "Camera") <> "" Then D.Camera = PLC.Cam : D.CameraNum = CInt(Ini(Section, "Camera"))
        PLC.Dis.Add(D)
    End Sub

    ''' <summary>Step 4, once MainForm has loaded: guest user, PLC.Run (the dongle check first), MainForm.Run, the work screen.</summary>
    Public Sub Go(Form As MainForm)
        PLC.SetUser(_User.来宾, UserChageMode.Manual, "")
        PLC.Run()
        Form.Run()
        ShowWorkScreen()
    End Sub

    ''' <summary>
    ''' Behind the licence check: the NT60 and encoder scans, the recipe list, the folder where a failed
    ''' step is logged (AppDataPath\Log), and the work screen.
    ''' </summary>
    Public Sub ShowWorkScreen()
        NT60?.SerialPort_Open()
        Encoder?.ModbusOpen(Encoder.PortName)
        PLC.Product1.Init()
        IO.Directory.CreateDirectory(IO.Path.Combine(PLC.AppDataPath, "Log"))
        Call New DJForm().Show()
    End Sub
End Module
End Namespace
