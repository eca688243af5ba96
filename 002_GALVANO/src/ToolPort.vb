Imports System.IO.Ports

Namespace GALVANO
''' <summary>The host ("tool") link: a serial port, or a TCP listener when PLC's PortIP is set.</summary>
Public Class ToolPort
    Inherits SerialPort
    Public Listener As Net.Sockets.TcpListener

    Public Sub SerialPort_Close()
        If IsOpen Then Close()
    End Sub

    Public Sub CloseListen()
        Listener?.Stop()
    End Sub
End Class

''' <summary>Server object PLC holds (PLC.FP_Server); nothing in the program uses its members.</summary>
Public Class FP_Server
End Class

''' <summary>
''' A unit that PLC.Output_Write writes out every scan: UserCount units, taken from PLC.UnitObj in this
''' program's slice. A unit does its output in Output.
''' </summary>
Public Class UnitObject
    Public Shared UserCount As Integer

    Public Shared Sub Write(Unit As UnitObject)
        Unit?.Output()
    End Sub

    Protected Overridable Sub Output()
    End Sub
End Class
End Namespace
