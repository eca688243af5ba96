Imports System.IO.Ports

Namespace GALVANO
''' <summary>
''' Modbus RTU master with the holding-register calls Encoder_EPV uses. A request without a valid reply
''' within DefaultTimeout ms throws TimeoutException.
''' </summary>
Public Class ModbusRTU
    Inherits Modbus
    Public DefaultTimeout As Integer = 100

    Public Function ReadHoldingRegisters(SlaveAddress As Byte, StartAddress As UShort, NumberOfPoints As UShort) As UShort()
        Dim R() As UShort = Nothing
        ReturnDelay = DefaultTimeout
        If Send_Data(SlaveAddress, Command_FUN.读字, StartAddress, NumberOfPoints, R) Then Return R
        Throw New TimeoutException("Modbus slave " & SlaveAddress & " register " & StartAddress & ": no reply")
    End Function

    Public Sub WriteSingleRegister(SlaveAddress As Byte, RegisterAddress As UShort, Value As UShort)
        Dim R() As UShort = Nothing
        ReturnDelay = DefaultTimeout
        If Not Send_Data(SlaveAddress, Command_FUN.写字H6, RegisterAddress, Value, R) Then
            Throw New TimeoutException("Modbus slave " & SlaveAddress & " register " & RegisterAddress & ": no reply")
        End If
    End Sub
End Class
End Namespace
