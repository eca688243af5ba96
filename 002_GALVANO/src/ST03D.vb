Imports System.IO.Ports

Namespace GALVANO
''' <summary>
''' An ST03D weighing unit on its own serial port (Modbus RTU, slave Station): the 32-bit measured value
''' (high word first) at register Command_FUN.测量值. PLC's ST03D scan averages Buffer readings into Weight.
''' </summary>
Public Class ST03D
    Inherits Modbus
    Public Shadows Enum Command_FUN As UShort
        测量值 = 0
    End Enum
    Public Shared Count As Integer
    Public Shared Interval As Integer = 20
    Public Shared Buffer As Integer = 5
    Public Station As Byte = 1
    Public St As New Stopwatch
    Public Weight As Integer
    Public Scale As Double = 1
    Public ZERO As Integer
    Public RunTime As Long

    Public Sub New(PortName As String, Optional Station As Byte = 1, Optional BaudRate As Integer = 9600)
        Me.PortName = PortName
        Me.Station = Station
        Me.BaudRate = BaudRate
    End Sub

    Public Function GetData(Fun As Command_FUN, ByRef V As Integer) As Boolean
        Dim R() As UShort = Nothing
        If Not Send_Data(Station, Modbus.Command_FUN.读字, Fun, 2, R) Then Return False
        V = (CInt(R(0)) << 16) Or R(1)
        Return True
    End Function
End Class
End Namespace
