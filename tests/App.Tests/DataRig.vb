Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports GALVANO

''' <summary>
''' What the start builds for the data layer (InitConfigure): the data folder, the eight stores, the
''' shared block as a client (a stand-in holds the master lock that ResourceService would hold), Alm.
''' </summary>
Public Module DataRig
    <DllImport("libc", EntryPoint:="open")> Private Function SysOpen(path As String, flags As Integer, mode As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="flock")> Private Function Flock(fd As Integer, operation As Integer) As Integer
    End Function

    Private ReadOnly Gate As New Object
    Public Dir As String

    Function TempDir() As String
        Dim D = Path.Combine(Path.GetTempPath(), "data-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(D)
        Return D
    End Function

    Private Function Field(Name As String) As FieldInfo
        Return GetType(PLC).GetField(Name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
    End Function

    ''' <summary>GALVANO's SaveBase (a Friend field of PLC).</summary>
    Function Block() As ResourceService.SaveBase
        Return CType(Field("SaveBase").GetValue(Nothing), ResourceService.SaveBase)
    End Function

    Sub Start()
        SyncLock Gate
            If Dir IsNot Nothing Then Return
            Dir = TempDir()
            If Block() Is Nothing Then
                Dim Shm = Path.Combine(Dir, "shm")
                Directory.CreateDirectory(Shm)
                Environment.SetEnvironmentVariable("PLC_SHM_DIR", Shm)
                Using F As New FileStream(Path.Combine(Shm, "PLC.shm"), FileMode.Create)
                    F.SetLength(ResourceService.SaveBase.SaveNum + 4)
                End Using
                ' The master's lock, held for the life of the test process.
                Flock(SysOpen(Path.Combine(Shm, "PLC.shm"), 2, 0), 2 Or 4)
                ResourceService.PLC.Master = False
                Field("SaveBase").SetValue(Nothing, New ResourceService.SaveBase)
            End If
            ResourceService.PLC.SaveBase = Block()
            PLC.AppDataPath = Dir
            AppDomain.CurrentDomain.SetData("DataDirectory", Dir)
            PLC.Logdb = New Log_db("Log", 0)
            PLC.IO_db = New Io_db("IO", 0)
            PLC.Dis_db = New Dis_db("Dis", 0)
            PLC.User_db = New User_db("User", 0)
            PLC.Product_db = New Product_db("Product", 0)
            PLC.ProductLog_db = New ProductLog_db("ProductLog", 0)
            PLC.Alarm_db = New Alarm_db("Alarm", 0)
            PLC.AlarmLog_db = New AlarmLog_db("AlarmLog", 0)
            PLC.Alm = New Alm
        End SyncLock
    End Sub

    Function WaitFor(Condition As Func(Of Boolean), Optional Seconds As Double = 10) As Boolean
        Dim Sw = Stopwatch.StartNew()
        While Sw.Elapsed.TotalSeconds < Seconds
            If Condition() Then Return True
            Threading.Thread.Sleep(20)
        End While
        Return Condition()
    End Function

    ''' <summary>Shows a form as the tray menu does and lets it load.</summary>
    Function Open(Of F As Form)(Form As F) As F
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    Function Find(Of C As Control)(Parent As Control, Name As String) As C
        Return CType(Parent.Controls.Find(Name, True).Single(), C)
    End Function

    ''' <summary>Runs Body with English as the system language (the byte Language reads in the shared block), then Chinese again.</summary>
    Sub InEnglish(Body As Action)
        Block().Write(ResourceService.SaveBase.Language_No, CByte(1))
        Try
            Body()
        Finally
            Block().Write(ResourceService.SaveBase.Language_No, CByte(0))
        End Try
    End Sub

    ''' <summary>Cell texts of a grid, one string per row, cells joined by "|".</summary>
    Function Texts(Grid As DataGridView) As List(Of String)
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(R) String.Join("|", R.Cells.Cast(Of DataGridViewCell).Select(Function(C) If(C.Value Is Nothing, "", C.Value.ToString)))).ToList
    End Function
End Module
