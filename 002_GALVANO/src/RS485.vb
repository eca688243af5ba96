Imports System.IO.Ports

Namespace GALVANO
''' <summary>
''' One RS485 line shared by Delta DTC temperature controllers (stations 1 to DTC_Count, registers from
''' &amp;H1000: 4096 PV, 4097 SV, 4114 output, 4118 offset, 4132/4133 alarm band, 4138 output lamps,
''' 4139 CT current, 4142 status lamps, 4151/4152 output limits, 4153 CT alarm) and ST03D weighing units
''' (stations 1 to ST03D_Count, 32-bit measured value at register Command_FUN.测量值). PLC's RS485 scan
''' reads them every Interval ms into the arrays below; index = station - 1.
''' </summary>
Public Class RS485
    Inherits Modbus
    Public Shadows Enum Command_FUN As UShort
        测量值 = 0
    End Enum
    Public ReadOnly DTC_Count As Integer
    Public ReadOnly ST03D_Count As Integer
    Public Interval As Integer = 20
    ''' <summary>Length of the moving average over the ST03D readings.</summary>
    Public ST03D_buffer As Integer = 5
    ''' <summary>While set, the scan reads every register of station DTC_Panel_Addr only (RS485Form).</summary>
    Public DTC_Panel As Boolean
    Public DTC_Panel_Addr As Integer = 1
    Public PV(), SV(), OUT_Value(), OUT_Max(), OUT_Min(), 补偿值(), ALM_U(), ALM_D(), CT_Current() As Integer
    Public CT_ALM(), RUN(), RX(), TX(), AT(), Out1(), Out2(), ALM1() As Boolean
    Public ST03D_Weight(), ST03D_ZERO() As Integer
    Public ST03D_Scale() As Double

    Public Sub New(PortName As String, DTC_Count As Integer, ST03D_Count As Integer, Optional BaudRate As Integer = 9600)
        Me.PortName = PortName
        Me.BaudRate = BaudRate
        Me.DTC_Count = DTC_Count
        Me.ST03D_Count = ST03D_Count
        ReDim PV(DTC_Count - 1), SV(DTC_Count - 1), OUT_Value(DTC_Count - 1), OUT_Max(DTC_Count - 1), OUT_Min(DTC_Count - 1),
            补偿值(DTC_Count - 1), ALM_U(DTC_Count - 1), ALM_D(DTC_Count - 1), CT_Current(DTC_Count - 1), CT_ALM(DTC_Count - 1),
            RUN(DTC_Count - 1), RX(DTC_Count - 1), TX(DTC_Count - 1), AT(DTC_Count - 1), Out1(DTC_Count - 1), Out2(DTC_Count - 1),
            ALM1(DTC_Count - 1), ST03D_Weight(ST03D_Count - 1), ST03D_ZERO(ST03D_Count - 1), ST03D_Scale(ST03D_Count - 1)
        For i As Integer = 0 To ST03D_Count - 1
            ST03D_Scale(i) = 1
        Next
    End Sub

    ''' <summary>
    ''' Reads one register (function 3). Unsigned False reads it as a signed 16-bit value. A failed read
    ''' leaves Value as it was and returns False.
    ''' </summary>
    Public Function Read_Data(Station As Integer, Reg As UShort, ByRef Value As Integer, Optional Unsigned As Boolean = True) As Boolean
        Dim R() As UShort = Nothing
        If Not Send_Data(Station, Modbus.Command_FUN.读字, Reg, 1, R) Then Return False
        Value = If(Unsigned Or R(0) < &H8000, CInt(R(0)), CInt(R(0)) - &H10000)
        Return True
    End Function

    ''' <summary>Writes one register (function 6); a negative Value goes out as its 16-bit two's complement.</summary>
    Public Function Write_Data(Station As Integer, Reg As UShort, Value As Integer) As Boolean
        Dim R() As UShort = Nothing
        Return Send_Data(Station, Modbus.Command_FUN.写字H6, Reg, CUShort(Value And &HFFFF), R)
    End Function

    ''' <summary>Reads the signed 32-bit value (high word first) of an ST03D unit.</summary>
    Public Function GetData(Station As Integer, Fun As Command_FUN, ByRef V As Integer) As Boolean
        Dim R() As UShort = Nothing
        If Not Send_Data(Station, Modbus.Command_FUN.读字, Fun, 2, R) Then Return False
        V = (CInt(R(0)) << 16) Or R(1)
        Return True
    End Function
End Class
End Namespace
