Imports System.IO.Ports

Namespace GALVANO
''' <summary>
''' An ST06D six-channel weighing unit on its own serial port (Modbus RTU): channel n's 32-bit value is at
''' registers CommandCode.PV1 + 2n (high word first). PLC's ST06D scan turns them into Weight(n).
''' </summary>
Public Class ST06D
    Inherits Modbus
    Public Enum CommandCode As UShort
        PV1 = 0
    End Enum
    Public Shared Count As Integer
    Public Shared Interval As Integer = 20
    Public St As New Stopwatch
    Public RunTime As Long
    Public Weight(5) As Integer
    Public ZERO(5) As Integer
    Public Scale() As Double = {1, 1, 1, 1, 1, 1}

    Public Sub New(PortName As String, Optional BaudRate As Integer = 9600)
        Me.PortName = PortName
        Me.BaudRate = BaudRate
    End Sub

    ''' <summary>
    ''' Reads Count registers from Code of unit number Station (slave address Station + 1), with up to
    ''' Tries attempts. On success Data holds the registers read.
    ''' </summary>
    Public Function ReadData(Station As Integer, Code As CommandCode, Count As Integer, ByRef Data() As Bit16_Base, Tries As Integer) As Boolean
        Dim R() As UShort = Nothing
        For n As Integer = 1 To Math.Max(Tries, 1)
            If Send_Data(Station + 1, Modbus.Command_FUN.读字, Code, Count, R) Then
                ReDim Data(R.Length - 1)
                For i As Integer = 0 To R.Length - 1
                    Data(i).U = R(i)
                Next
                Return True
            End If
        Next
        Return False
    End Function
End Class
End Namespace
