Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Temp folders, free UDP ports and client attachments to a station's shared memory.</summary>
Public Module Rig
    Function TempDir() As String
        Dim Dir = Path.Combine(Path.GetTempPath(), "rs-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        Return Dir
    End Function

    ''' <summary>N different free UDP ports on 127.0.0.1 (all held open until all are known).</summary>
    Function FreePorts(N As Integer) As Integer()
        Dim Us = Enumerable.Range(0, N).Select(Function(I) New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))).ToArray()
        Dim Ports = Us.Select(Function(U) DirectCast(U.Client.LocalEndPoint, IPEndPoint).Port).ToArray()
        For Each U In Us : U.Close() : Next
        Return Ports
    End Function

    ''' <summary>Attaches to the shared memory in ShmDir as GALVANO does: as a client.</summary>
    Function Client(ShmDir As String) As SaveBase
        Environment.SetEnvironmentVariable("PLC_SHM_DIR", ShmDir)
        PLC.Master = False
        Return New SaveBase
    End Function

    Function WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 15) As Boolean
        Dim Sw = Stopwatch.StartNew()
        While Sw.Elapsed.TotalSeconds < Seconds
            If Condition() Then Return True
            Thread.Sleep(50)
        End While
        Return Condition()
    End Function
End Module

''' <summary>An X display for the stations: the runner's own, or a private Xvfb.</summary>
Public Class Display
    Implements IDisposable
    Private ReadOnly Xvfb As Process
    Public ReadOnly Name As String = Environment.GetEnvironmentVariable("DISPLAY")

    Sub New()
        If Not String.IsNullOrEmpty(Name) Then Return
        Dim Psi As New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 800x600x24 -nolisten tcp") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Xvfb = Process.Start(Psi)
        Name = ":" & Xvfb.StandardOutput.ReadLine().Trim()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Xvfb IsNot Nothing AndAlso Not Xvfb.HasExited Then Xvfb.Kill()
    End Sub
End Class

''' <summary>One ResourceService.exe in its own folder (Data.kts, appsettings.json) with its own shared memory folder.</summary>
Public Class Station
    Implements IDisposable
    Public ReadOnly Dir, ShmDir As String
    Private ReadOnly Args, DisplayName As String
    Private Proc As Process

    ''' <param name="Ports">UDP port of each station; station NodeId is Ports(NodeId - 1).</param>
    Sub New(Root As String, NodeId As Integer, Ports As Integer(), Slice As String, DisplayName As String)
        Dir = Path.Combine(Root, "st" & NodeId)
        ShmDir = Path.Combine(Dir, "shm")
        Args = Slice
        Me.DisplayName = DisplayName
        Dim Bin = AppDomain.CurrentDomain.BaseDirectory
        Directory.CreateDirectory(Path.Combine(Dir, "en"))
        For Each F In Directory.GetFiles(Bin)
            File.Copy(F, Path.Combine(Dir, Path.GetFileName(F)))
        Next
        For Each F In Directory.GetFiles(Path.Combine(Bin, "en"))
            File.Copy(F, Path.Combine(Dir, "en", Path.GetFileName(F)))
        Next
        Dim Nodes = String.Join(",", Ports.Select(Function(P, I) $"{{""NodeId"":{I + 1},""Name"":""S{I + 1}"",""IsCurrent"":{(I + 1 = NodeId).ToString.ToLower},""IP"":""127.0.0.1"",""Port"":{P}}}"))
        File.WriteAllText(Path.Combine(Dir, "appsettings.json"), $"{{""DataBus"":{{""Nodes"":[{Nodes}],""SendInterval"":20,""OfflineTimeout"":1000}}}}")
    End Sub

    Public ReadOnly Property DataKts As String
        Get
            Return Path.Combine(Dir, "Data.kts")
        End Get
    End Property

    ''' <summary>Starts it and waits until its data bus is configured (the builder's last log line).</summary>
    Sub Start()
        Dim Logs = Path.Combine(Dir, "logs")
        Dim Before = StartCount(Logs)
        Dim Psi As New ProcessStartInfo("mono", "ResourceService.exe " & Args) With {.UseShellExecute = False, .WorkingDirectory = Dir}
        Psi.EnvironmentVariables("DISPLAY") = DisplayName
        Psi.EnvironmentVariables("PLC_SHM_DIR") = ShmDir
        Psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Proc = Process.Start(Psi)
        If Not WaitFor(Function() StartCount(Logs) > Before OrElse Proc.HasExited, 30) OrElse Proc.HasExited Then
            Throw New Exception("ResourceService did not start in " & Dir)
        End If
        Thread.Sleep(300)
    End Sub

    Private Shared Function StartCount(Logs As String) As Integer
        If Not Directory.Exists(Logs) Then Return 0
        Return Directory.GetFiles(Logs).Sum(Function(F) File.ReadAllText(F).Split({"添加环境变量"}, StringSplitOptions.None).Length - 1)
    End Function

    ''' <summary>Asks it to close as GALVANO does (State(15)) and waits for it to end.</summary>
    Function RequestClose() As Boolean
        Dim C = Client(ShmDir)
        C(15) = True
        C.Close()
        Return Proc.WaitForExit(15000)
    End Function

    ''' <summary>Kills it if still running and removes its folder.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Proc IsNot Nothing AndAlso Not Proc.HasExited Then Proc.Kill() : Proc.WaitForExit(5000)
        Directory.Delete(Dir, True)
        If Not Directory.EnumerateFileSystemEntries(Path.GetDirectoryName(Dir)).Any() Then Directory.Delete(Path.GetDirectoryName(Dir))
    End Sub
End Class
