Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports GALVANO
Imports Xunit

''' <summary>
''' The stand-in devices (stubs/SerialDevices/devices.py) on socat pseudo-terminals, started for each of the
''' Serial test classes (each a class fixture; the classes join the "Data" collection, whose tests also
''' set PLCRun and PLC.RS485): rs485 (DTC 1, 2 and ST03D 1, 2), st03d, st06d, nt60 (drives 1, 2), enc (encoder 1, EPV 5).
''' </summary>
Public Class SerialDevices
    Implements IDisposable
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "serial-" & Guid.NewGuid().ToString("N").Substring(0, 8))
    Private ReadOnly Devices As Process

    Sub New()
        Directory.CreateDirectory(Dir)
        Dim D = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(D.FullName, "stubs/SerialDevices/devices.py"))
            D = D.Parent
        End While
        Dim Lines = {"rs485=dtc:1,dtc:2,st03d:1,st03d:2", "st03d=st03d:1", "st06d=st06d:1", "nt60=nt60:1,nt60:2", "enc=enc:1,epv:5"}
        Dim Args = String.Join(" ", Lines.Select(Function(a) """" & Path.Combine(Dir, a) & """"))
        Devices = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(D.FullName, "stubs/SerialDevices/devices.py") & """ --until-eof " & Args) With
                                {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardInput = True})
        Devices.StandardOutput.ReadLine()
        EnablePtyModem()
        SetPLCRun(True)
    End Sub

    Public Function Port(Name As String) As String
        Return Path.Combine(Dir, Name)
    End Function

    <DllImport("__Internal")>
    Private Shared Sub mono_dllmap_insert(Assembly As IntPtr, Dll As String, Func As String, TDll As String, TFunc As String)
    End Sub

    ''' <summary>Under Mono, SerialPort.Open's DTR/RTS call goes to libc's abs, as mono-config.sh does for a program.</summary>
    Shared Sub EnablePtyModem()
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        mono_dllmap_insert(IntPtr.Zero, "MonoPosixHelper", "set_signal", "libc.so.6", "abs")
        mono_dllmap_insert(IntPtr.Zero, "MonoPosixHelper", Nothing, "libMonoPosixHelper.so", Nothing)
    End Sub

    ''' <summary>PLC.PLCRun (Friend), and ResourceService's PLC.Runing that keeps PLC_Timer ticking.</summary>
    Shared Sub SetPLCRun(Value As Boolean)
        GetType(GALVANO.PLC).GetField("PLCRun", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(Nothing, Value)
        ResourceService.PLC.Runing = True
    End Sub

    ''' <summary>PLC.DT on a shared block, as the start has it (DataRig's block, PLC.InitRegisters).</summary>
    Shared Sub StartRegisters()
        DataRig.Start()
        If GALVANO.PLC.DT(1).Offset = 0 Then GetType(GALVANO.PLC).GetMethod("InitRegisters", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Devices.StandardInput.Close()
        Devices.WaitForExit(5000)
        Directory.Delete(Dir, True)
    End Sub
End Class
