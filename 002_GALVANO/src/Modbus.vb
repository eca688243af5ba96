' Sends single Modbus RTU requests over the serial port and waits for each reply by polling.
' Send_Data builds an eight-byte frame, has CRC append the checksum and sizes Ack_Byte to the
' expected reply. It then loops, with MyDataReceived filling Ack_Byte and CRC_Return checking and
' decoding it. Busy, claimed with Interlocked.Exchange, keeps callers from overlapping, and ALM
' records a timeout or port error.
Imports System.IO.Ports '引用
Imports System.Threading
Imports Garretor.VisionCore.Export.Vision.PLC

Namespace GALVANO
Public Class Modbus
    Inherits SerialPort
    Dim Ack_Byte() As Byte '上传字节，包含回传命令，结果，数据，校验位（低），校验位（高）
    Public Busy As Integer                   '串口忙信号
    Public Enum Command_FUN As Byte
        读位 = 1 '读AS\线圈
        读字 = 3 '读CR\保存寄存器
        写位 = 5 '写AS\线圈
        写字H6 = 6 '：写CR\保存寄存器，只能写一个
        写字H10 = &H10 '写CR\保存寄存器，可写多个
    End Enum
    Public ALM As Boolean
    ''' <summary>
    ''' The number of polling rounds, each with a 1 ms sleep, that Send_Data allows before it sets
    ''' ALM and fails.
    ''' </summary>
    Public ReturnDelay As Integer = 1000
    Public Sub New()
        PortName = "COM" & 1
        BaudRate = 9600
        DataBits = 8
        Parity = Parity.None
        StopBits = StopBits.One
        ' Send_Data polls MyDataReceived itself: Mono never raises DataReceived.
        AddHandler ErrorReceived, AddressOf MyErrorReceived '串口故障
    End Sub
    Public Function SerialPort_Open() As Boolean
        '打开串口
        Try
            '检查串口状态
            If [IsOpen] Then
                Me.Close()
            End If

            '初始化串口
            Open()
            Interlocked.Exchange(Busy, 0)   '串口忙信号置0
            ALM = False
            Return True
        Catch ex As Exception
            ALM = True
            Return False
        End Try
    End Function
    Public Sub SerialPort_Close()
        '关闭串口
        Try
            If [IsOpen] Then
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function Send_Data(ByVal Num As Byte, ByVal Fun As Command_FUN, ByVal Addr As UInt16, ByVal Data As UInt16, ByRef ReturnData() As UInt16) As Boolean
        '发送数据
        Dim Command(7) As Byte '发送字节，包含必须的8个字节
        Try
            If Not PLC.PLCRun Then Return False
            If [IsOpen] Then
                ' Spins until this caller swaps Busy from 0 to 1, so only one request is on the
                ' line at a time.
                While Interlocked.Exchange(Busy, 1) <> 0
                    Thread.Sleep(1)
                End While
                '设置数组值
                Command(0) = Num
                Command(1) = Fun
                ' Address and data go high byte first: Addr 300 gives bytes 1 and 44.
                Command(2) = Addr \ 256
                Command(3) = Addr Mod 256
                Command(4) = Data \ 256
                Command(5) = Data Mod 256
                If Not CRC(Command) Then
                    '生成CRC校验，并加入数组中
                    Busy = 0
                    Return False
                End If
                Select Case Fun '设置回传字节数组
                    Case Command_FUN.读位
                        ' A reply for n coils holds slave, function, byte count, one data byte per
                        ' eight coils and two CRC bytes, so 8 coils give 6 bytes.
                        ReDim Ack_Byte((Data + 7) \ 8 + 4)
                    Case Command_FUN.读字
                        ' n registers give slave, function, byte count, 2n data bytes and two CRC
                        ' bytes, so 2 registers give a 9-byte array.
                        ReDim Ack_Byte(Data * 2 + 4)
                    Case Command_FUN.写位
                        ReDim Ack_Byte(Command.Length - 1)
                    Case Command_FUN.写字H6, Command_FUN.写字H10
                        ReDim Ack_Byte(Command.Length - 1)
                End Select
                ' Dropping stale input keeps bytes of an earlier reply from counting toward this
                ' one.
                DiscardInBuffer() '丢弃缓冲区数据
                DiscardOutBuffer() '清空发送缓冲
                Write(Command, 0, Command.Length) '发送数据，不关门，串口故障在 ErrorReceived 查找，接收字节不够时循环等待
                Thread.Sleep(1)
                Dim i As Integer '计数器
                ' CRC_Return returns True while the reply is not yet valid, so the loop runs until
                ' a good frame is decoded into ReturnData or ReturnDelay rounds pass.
                While CRC_Return(Ack_Byte, ReturnData)
                    Thread.Sleep(1)
                    MyDataReceived()
                    i += 1
                    If i = ReturnDelay Then
                        ALM = True
                        Return False
                    End If
                End While
                ALM = False
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            Interlocked.Exchange(Busy, 0)
        End Try
    End Function

    ''' <summary>
    ''' Modbus CRC-16: start at FFFF, XOR in each byte, and for each bit shift right, XORing with
    ''' A001 when the dropped bit was 1. It covers all but the last two bytes and writes the result
    ''' there low byte first, changing the caller's array.
    ''' </summary>
    Public Shared Function CRC(ByVal command() As Byte) As Boolean
        '此函数功能是生成CRC校验位，并放入command（）数组中
        'CRC的起始是第0个字节，一直到倒数第三个字节
        If Not PLC.PLCRun Then Return False
        Try
            Dim crcRegister As UInt16 = &HFFFF
            For loop1 As Integer = 0 To command.Length - 2 - 1 Step 1
                crcRegister = crcRegister Xor command(loop1)
                For loop2 As Integer = 0 To 7 Step 1
                    If (crcRegister And &H1) <> 0 Then
                        crcRegister = (crcRegister >> 1) Xor &HA001
                    Else
                        crcRegister = crcRegister >> 1
                    End If
                Next loop2
            Next loop1
            command(command.Length - 2) = crcRegister And 255 '低字节
            command(command.Length - 1) = (crcRegister And 65280) / 256 '高字节
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inverted result: False means the frame passed and Data was filled; True means a wrong CRC, a
    ''' wrong byte count, or an exception.
    ''' </summary>
    Public Shared Function CRC_Return(ByVal Ack_Byte() As Byte, ByRef Data() As UInt16) As Boolean
        'CRC检测并处理上传数据 返回处理后数据
        If Not PLC.PLCRun Then Return False
        Try
            Dim crcRegister As UInt16 = &HFFFF
            For i As Integer = 0 To Ack_Byte.Length - 2 - 1 Step 1
                crcRegister = crcRegister Xor Ack_Byte(i)
                For t As Integer = 0 To 7 Step 1
                    If (crcRegister And &H1) <> 0 Then
                        crcRegister = (crcRegister >> 1) Xor &HA001
                    Else
                        crcRegister = crcRegister >> 1
                    End If
                Next t
            Next i
            Dim DL As Byte = crcRegister And 255
            Dim DH As Byte = (crcRegister And 65280) / 256
            ' Byte 2 must equal the data byte count, which is the frame length minus 5; a write (5, 6) is echoed.
            If Ack_Byte(Ack_Byte.Length - 2) = DL And Ack_Byte(Ack_Byte.Length - 1) = DH And (Ack_Byte(2) = (Ack_Byte.Length - 5) Or Ack_Byte(1) >= 5) Then
                ' Function codes 5 and up echo the request, so bytes 4 and 5 give back the written
                ' value as the single word.
                If Ack_Byte(1) >= 5 Then Data = New UInt16() {Ack_Byte(4) * 256 + Ack_Byte(5)} : Return False
                '0   r_Num 
                '1   r_fun 
                '2   r_byte 
                '3   DHH
                '4   DHL 
                'CRC判断正确
                ReDim Data((Ack_Byte(2) \ 2) - 1)
                ' Data holds byte count / 2 words, each two bytes high first from byte 3, so bytes
                ' 00 0A give 10.
                For i As Integer = 0 To Data.Length - 1 Step 1
                    Data(i) = (Ack_Byte(i * 2 + 3) * 256) + (Ack_Byte(i * 2 + 4))
                Next i
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

    Private Sub MyDataReceived() '串口数据处理
        Try
            ' Reads only when the waiting count equals the expected reply length exactly;
            ' otherwise the next polling round checks again.
            If BytesToRead = Ack_Byte.Length Then Read(Ack_Byte, 0, BytesToRead) '当接收到足够字节时，处理数据
        Catch ex As Exception
        End Try
    End Sub
    Private Sub MyErrorReceived() '串口通信故障处理
        ' Only the next successful Send_Data or SerialPort_Open clears this.
        ALM = True
    End Sub
End Class
End Namespace
