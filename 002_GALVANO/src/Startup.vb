Namespace GALVANO
''' <summary>
''' The start of GALVANO in the order the code implies: MainForm (the tray host), PLC.InitConfigure
''' (databases, ResourceService, SaveBase as client, app builder), what the scan needs, then the
''' user, PLC.Run (behind the dongle check) and MainForm.Run.
''' </summary>
Public Module Startup

    ''' <summary>
    ''' The machine-program hook that MainWork invokes each scan (PLC.Main). The program holds no
    ''' machine program: this routine does nothing; a machine's own Work routine replaces it.
    ''' </summary>
    Public Sub MachineProgram()
    End Sub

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
        PLC.RS485 = New RS485("COM1", 0, 0)
        PLC.ST06D = New List(Of ST06D)
        PLC.NumKeyPad = New NumKeyPad
        PLC.NumKeyPadMaxMin = New NumKeyPad
        PLC.StrKeyPad = New StrKeyPad
        PLC.ComboBoxKeyPad = New ComboBoxKeyPad
        PLC.CauseForm = New CauseForm
    End Sub

    ''' <summary>Step 4, once MainForm has loaded: guest user, PLC.Run (the dongle check first), MainForm.Run.</summary>
    Public Sub Go(Form As MainForm)
        PLC.SetUser(_User.来宾, UserChageMode.Manual, "")
        PLC.Run()
        Form.Run()
    End Sub
End Module
End Namespace
