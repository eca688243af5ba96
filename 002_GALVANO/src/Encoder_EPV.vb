' Polls rotary encoders over a shared Modbus RTU serial line and keeps a turn count and an in-turn
' position for each one in consecutive PLC data registers. The same line also drives valves. The
' constructor builds one Encode view per encoder and starts a timer whose Tick calls EncodeEx.
' EncodeEx reads every encoder, adjusts the turn count when a reading jumps across the wrap point,
' stores the result and raises EncoderUpdate. Every bus access takes _balanceLock and sets
' BaudRate first, because encoders use EncoderBaudRate and valves use ValveEPVBaudRate on one
' port.
Imports System.IO.Ports
Imports System.Threading
Imports Garretor.VisionCore.Export.Vision.PLC

Namespace GALVANO
Public Class Encoder_EPV
    Inherits ModbusRTU
    Public Time As PLC_Timer
    Public EncoderBaudRate As Integer = 9600
    Public Delegate Sub EncoderUpdateEventHandler(No As Integer)
    ''' <summary>
    ''' Base PLC data register: encoder i keeps its turn count in DT(CircleAddr + 2i) and its
    ''' position in the register after it.
    ''' </summary>
    Public CircleAddr As UShort
    Public Event EncoderUpdate As EncoderUpdateEventHandler
    Public ReadOnly EncodeCount As Integer
    ''' <summary>
    ''' ToUnit multiplies the number of turns by this, so it acts as the distance per revolution.
    ''' </summary>
    Public Diameter As Double = 20
    ''' <summary>
    ''' Pulses per revolution. EncodeEx and WriteEncoderZero use half of it for wrap detection, and
    ''' ToPls and ToUnit scale by it.
    ''' </summary>
    Public PPR As UShort = 1024
    Public ReadOnly EncodeValue() As Encode
    Public Sub New(Optional EncodeCount As UShort = 0, Optional CircleAddr As UShort = 0)
        MyBase.New()
        Me.CircleAddr = CircleAddr
        Me.EncodeCount = EncodeCount
        ' With the default EncodeCount of 0 the array is empty, and the loop and the polling do
        ' nothing.
        ReDim EncodeValue(Me.EncodeCount - 1)
        For i = 0 To Me.EncodeCount - 1
            EncodeValue(i) = New Encode(Me, i)
            RaiseEvent EncoderUpdate(i)
        Next
        ' Polling starts as soon as the object exists, but EncodeEx skips its work until a port is
        ' open.
        Time = New PLC_Timer("编码器定时器", 1)
        AddHandler Time.Tick, AddressOf Time_Tick
        Time.Start()
    End Sub
    ''' <summary>
    ''' Leaves BaudRate unchanged; each read or write method sets it before its exchange.
    ''' </summary>
    Public Sub ModbusOpen(ByVal COM As String)
        Try
            If [IsOpen] Then
                MyBase.Close()
            End If
            PortName = COM
            DataBits = 8
            StopBits = StopBits.One
            Parity = Parity.None
            ReadTimeout = DefaultTimeout
            WriteTimeout = DefaultTimeout
            MyBase.Open()
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "Modbus串口打开")
        End Try
    End Sub

    ''' <summary>
    ''' Stores both rates so later calls can switch the shared port between encoder and valve
    ''' speeds, then opens at the encoder rate; errors go to a message box instead of being thrown.
    ''' </summary>
    Public Sub ModbusOpen(ByVal COM As String, EncoderBaudRate As Integer, ValveEPVBaudRate As Integer)
        Try
            If Me.IsOpen Then
                MyBase.Close()
            End If
            Me.EncoderBaudRate = EncoderBaudRate
            Me.ValveEPVBaudRate = ValveEPVBaudRate
            PortName = COM
            BaudRate = EncoderBaudRate
            DataBits = 8
            StopBits = StopBits.One
            Parity = Parity.None
            ReadTimeout = DefaultTimeout
            WriteTimeout = DefaultTimeout
            MyBase.Open()
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "Modbus串口打开")
        End Try
    End Sub
    Private Sub Time_Tick(Name As String, Interval As Integer)
        EncodeEx()
    End Sub
    Private Sub EncodeEx()
        If [IsOpen] AndAlso EncodeCount > 0 Then
            ' A failed encoder keeps its stored values and raises no update; the flag only records
            ' that some read in this pass failed.
            Dim PollFailed As Boolean = False
            For Index = 0 To EncodeCount - 1
                Dim EncoderNow As UShort
                If Not TryReadEncoderValue1(CUShort(Index), EncoderNow) Then
                    PollFailed = True
                    Continue For
                End If
                ' A jump of more than half a turn is taken as crossing zero, not real motion: with
                ' PPR 1024, going from 10 to 1015 is a jump of 1005 with a larger new value, so
                ' Circle drops by one; going from 1015 to 10 adds one.
                If Math.Abs(CInt(EncoderNow) - EncodeValue(Index).SingleValue) > (PPR / 2) Then
                    If EncoderNow > EncodeValue(Index).SingleValue Then
                        ' The turn count wraps between Short.MinValue and Short.MaxValue instead
                        ' of overflowing.
                        If EncodeValue(Index).Circle = Short.MinValue Then
                            EncodeValue(Index).Circle = Short.MaxValue
                        Else
                            EncodeValue(Index).Circle -= 1
                        End If
                    Else
                        If EncodeValue(Index).Circle = Short.MaxValue Then
                            EncodeValue(Index).Circle = Short.MinValue
                        Else
                            EncodeValue(Index).Circle += 1
                        End If
                    End If
                End If
                EncodeValue(Index).SingleValue = EncoderNow
                RaiseEvent EncoderUpdate(Index)
            Next
            ' Shows the box only when a pass fails after a pass that did not, so a lost encoder
            ' gives one message rather than one per tick.
            If PollFailed AndAlso Not _pollReadFailed Then
                MessageBox.Show("编码器值读取失败", "编码器值读取失败")
            End If
            _pollReadFailed = PollFailed
        End If
    End Sub
    ''' <summary>
    ''' Serialises every transaction on the shared port, so timer polling and direct calls never
    ''' interleave frames or baud-rate changes.
    ''' </summary>
    Private ReadOnly _balanceLock As New Object
    Public ValveEPVBaudRate As Integer = 9600  '电磁阀的波特率，默认值 9600
    Public Enum Dir
        CW
        CCW
    End Enum
    ''' <summary>
    ''' Stores no reading itself: both properties go to PLC registers offset from the owner's
    ''' CircleAddr, so copies stay in step. For CircleAddr 100 and Num 2, the turn count is DT(104)
    ''' and the position is DT(105).
    ''' </summary>
    Public Structure Encode
        ReadOnly Master As Encoder_EPV
        ReadOnly Num As UInt16
        Public Property SingleValue As UInt16
            Get
                Return PLC.DT(Master.CircleAddr + Num * 2 + 1).U
            End Get
            Set(value As UInt16)
                If Not Me.SingleValue = value Then
                    PLC.DT(Master.CircleAddr + Num * 2 + 1).U = value
                End If
            End Set
        End Property
        Public Property Circle As Short
            Get
                Return PLC.DT(Master.CircleAddr + Num * 2).S
            End Get
            Set(value As Short)
                If Not Me.Circle = value Then
                    PLC.DT(Master.CircleAddr + Num * 2).S = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Reads the device rather than the stored register; returns 0 if the port is closed or the
        ''' read fails.
        ''' </summary>
        Public Function GetValue() As UInt16
            Return Master.ReadEncoderValue1(Num)
        End Function
        Public Sub SetZero()
            Master.WriteEncoderZero(Num)
        End Sub
        Public Sub SetDir(ByVal Dir As Dir)
            Master.WriteEncoderDirectiono(Num, Dir)
        End Sub
        Public Sub New(ByVal Master As Encoder_EPV, ByVal Num As UInt16)
            Me.Num = Num
            Me.Master = Master
        End Sub
        ''' <summary>
        ''' With the -24 pulses below and Diameter 20, -24 / 1024 * 20 gives -0.46875.
        ''' </summary>
        Public Function ToUnit() As Double
            Return (CDbl(ToPls()) / CDbl(Master.PPR)) * Master.Diameter
        End Function
        ''' <summary>
        ''' Total pulses from zero: Circle -1, SingleValue 1000 and PPR 1024 give -24.
        ''' </summary>
        Public Function ToPls() As Integer
            Return Me.Circle * Master.PPR + Me.SingleValue
        End Function
    End Structure
    Public Function ReadEncoderValue1(ByVal EncoderNo As UShort) As UInt16
        Dim ret As UInt16 = 0
        Try
            SyncLock _balanceLock
                If [IsOpen] Then
                    BaudRate = EncoderBaudRate
                    ' Encoder n is slave n + 1 and its position is register 0. A closed port or an
                    ' error also yields 0, so 0 cannot be told apart from a real reading.
                    ret = ReadHoldingRegisters(EncoderNo + 1, 0, 1)(0)
                End If
                Thread.Sleep(1)
            End SyncLock
            Return ret
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "编码器值读取失败")
            Return ret
        End Try
    End Function
    Private _pollReadFailed As Boolean = False
    ''' <summary>
    ''' Polling variant that reports failure through its result instead of a message box, so
    ''' EncodeEx can show one combined message.
    ''' </summary>
    Private Function TryReadEncoderValue1(ByVal EncoderNo As UShort, ByRef value As UInt16) As Boolean
        Try
            SyncLock _balanceLock
                If Not [IsOpen] Then Return False
                BaudRate = EncoderBaudRate
                value = ReadHoldingRegisters(EncoderNo + 1, 0, 1)(0)
                Thread.Sleep(1)
            End SyncLock
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function ReadEncoderValue2(ByVal EncoderNo As UShort) As UInt16
        Dim ret As UInt16 = 0
        Try
            SyncLock _balanceLock
                If [IsOpen] Then
                    BaudRate = EncoderBaudRate
                    ret = ReadHoldingRegisters(EncoderNo + 1, &H19, 1)(0)
                End If
                Thread.Sleep(1)
            End SyncLock
            Return ret
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "编码器值读取失败")
            Return ret
        End Try
    End Function
    Public Function WriteEncoderZero(ByVal EncoderNo As UShort) As Boolean
        Try
            SyncLock (_balanceLock)
                If [IsOpen] Then
                    BaudRate = EncoderBaudRate
                    ' Writes 1 to register 8, waits DefaultTimeout, then reads the position back
                    ' to reseed the stored values.
                    WriteSingleRegister(EncoderNo + 1, &H8, 1)
                    Thread.Sleep(DefaultTimeout)
                    Dim value As UInt16 = ReadHoldingRegisters(EncoderNo + 1, 0, 1)(0)
                    ' A reading above half a turn is taken as just below zero: with PPR 1024, a
                    ' reading of 1020 sets Circle to -1, so ToPls gives -4; a reading of 5 sets
                    ' Circle to 0.
                    If value > (PPR / 2) Then
                        EncodeValue(EncoderNo).Circle = -1
                    Else
                        EncodeValue(EncoderNo).Circle = 0
                    End If
                    EncodeValue(EncoderNo).SingleValue = value
                    RaiseEvent EncoderUpdate(EncoderNo)
                    Return True
                End If
                Return False
            End SyncLock
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "编码器归零")
            Return False
        End Try
    End Function
    Public Function WriteEncoderDirectiono(ByVal EncoderNo As UShort, Dir As Encoder_EPV.Dir) As Boolean
        Try
            SyncLock (_balanceLock)
                If [IsOpen] Then
                    BaudRate = EncoderBaudRate
                    ' The enum order makes CW write 0 and CCW write 1.
                    WriteSingleRegister(EncoderNo + 1, &H9, CUShort(Dir))
                    Thread.Sleep(DefaultTimeout)
                    Return True
                End If
                Return False
            End SyncLock
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "编码器方向切换")
            Return False
        End Try
    End Function

    '电比例/EPV
    ''' <summary>
    ''' 电磁阀归零
    ''' </summary>
    Public Sub ZeroSet(ByRef EPVID As UInt16)
        ' Valves are addressed by EPVID as given, without the +1 used for encoders. Failures here
        ' are reported in a message box.
        Try
            SyncLock (_balanceLock)
                BaudRate = ValveEPVBaudRate
                WriteSingleRegister(EPVID, 3, 1)
                Thread.Sleep(1)
            End SyncLock

        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "电磁阀归零")
        End Try
    End Sub

    ''' <summary>
    ''' 电磁阀写压力；
    ''' </summary>
    Public Sub PressureSet(ByRef EPVID As UInt16, ByRef PressureValue As UInt16)
        Try
            SyncLock (_balanceLock)
                BaudRate = ValveEPVBaudRate
                ' The value is written raw to register 0; no range is checked here.
                WriteSingleRegister(EPVID, 0, PressureValue)
                Thread.Sleep(1)
            End SyncLock

        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "电磁阀写压力")
        End Try
    End Sub
    ''' <summary>
    '''  电磁阀读压力；
    ''' </summary>
    Public Function PressureGet(ByRef EPVID As UInt16) As UInt16
        Try
            SyncLock (_balanceLock)
                BaudRate = ValveEPVBaudRate
                Dim DataValue As UInt16 = ReadHoldingRegisters(EPVID, 0, 1)(0)
                Thread.Sleep(1)
                Return DataValue
            End SyncLock
        Catch ex As Exception
            ' Unlike the other valve calls, a failure returns 0 with no message.
            Return 0
        End Try
    End Function

End Class
End Namespace
