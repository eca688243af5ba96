Imports System.IO
Imports System.Threading
Imports GALVANO
Imports Xunit

''' <summary>Modbus.vb: CRC, reply checks, request frames and timeouts against the stand-in devices.</summary>
<Collection("Data")>
Public Class SerialModbusTests
    Implements IClassFixture(Of SerialDevices)
    Private ReadOnly Dev As SerialDevices
    Sub New(Dev As SerialDevices)
        Me.Dev = Dev
        ' Each test starts with the PLC running, because CRC refuses to write while it is stopped.
        SerialDevices.SetPLCRun(True)
    End Sub

    ''' <summary>
    ''' Frame appends two zero bytes and lets Modbus.CRC fill them, so 6 request bytes become an
    ''' 8-byte frame.
    ''' </summary>
    Private Shared Function Frame(ParamArray B() As Byte) As Byte()
        Dim F(B.Length + 1) As Byte
        B.CopyTo(F, 0)
        Modbus.CRC(F)
        Return F
    End Function

    <Fact>
    Public Sub Crc_IsLowByteFirstModbusCrc16()
        ' This is a read request to slave 1 for 10 registers from address 0. The CRC is stored low
        ' byte first: C5, then CD.
        Dim F = Frame(1, 3, 0, 0, 0, 10)
        Assert.Equal(New Byte() {1, 3, 0, 0, 0, 10, &HC5, &HCD}, F)
    End Sub

    <Fact>
    Public Sub Crc_WritesNothingWhilePlcStopped()
        SerialDevices.SetPLCRun(False)
        Try
            Dim F(7) As Byte
            ' While stopped, CRC returns False and leaves both CRC bytes at zero. The Finally
            ' restores the run flag for later tests.
            Assert.False(Modbus.CRC(F))
            Assert.Equal(0, F(6) + F(7))
        Finally
            SerialDevices.SetPLCRun(True)
        End Try
    End Sub

    <Fact>
    Public Sub CrcReturn_ReadReplyGivesBigEndianWords()
        Dim D() As UShort = Nothing
        ' CRC_Return returns False for a good reply. The data bytes 01 2C and 00 05 are read
        ' big-endian as 300 and 5.
        Assert.False(Modbus.CRC_Return(Frame(1, 3, 4, 1, &H2C, 0, 5), D))
        Assert.Equal(New UShort() {300, 5}, D)
    End Sub

    <Fact>
    Public Sub CrcReturn_AcceptsEchoOfSingleWrite()
        Dim D() As UShort = Nothing
        ' The echo of a function 6 write gives back the written value 0x012C = 300. A function 5
        ' coil echo is also accepted.
        Assert.False(Modbus.CRC_Return(Frame(1, 6, &H10, 1, 1, &H2C), D))
        Assert.Equal(New UShort() {300}, D)
        Assert.False(Modbus.CRC_Return(Frame(1, 5, 0, 3, &HFF, 0), D))
    End Sub

    <Fact>
    Public Sub CrcReturn_RejectsBadCrcAndWrongByteCount()
        Dim D() As UShort = Nothing
        Dim F = Frame(1, 3, 4, 1, &H2C, 0, 5)
        ' Flipping one bit of the CRC makes CRC_Return report an error (True). So does a byte
        ' count of 2 when 4 data bytes follow.
        F(8) = F(8) Xor 1
        Assert.True(Modbus.CRC_Return(F, D))
        Assert.True(Modbus.CRC_Return(Frame(1, 3, 2, 1, &H2C, 0, 5), D))
    End Sub

    <Fact>
    Public Sub SendData_ReadsAndWritesRegisters()
        Using M As New Modbus With {.PortName = Dev.Port("rs485")}
            Assert.True(M.SerialPort_Open())
            Dim R() As UShort = Nothing
            ' Send_Data returns True on success, the opposite sense to CRC_Return. A function 6
            ' write returns the echoed value 7, and ALM stays clear.
            Assert.True(M.Send_Data(2, Modbus.Command_FUN.读字, 4096, 2, R))
            Assert.Equal(2, R.Length)
            Assert.True(M.Send_Data(2, Modbus.Command_FUN.写字H6, 4118, 7, R))
            Assert.Equal(New UShort() {7}, R)
            Assert.False(M.ALM)
            Assert.True(M.Send_Data(2, Modbus.Command_FUN.读字, 4118, 1, R))
            Assert.Equal(New UShort() {7}, R)
        End Using
    End Sub

    ''' <summary>Runs Body with a new pty pair: the port the program opens, and the far end read (and written) by the test.</summary>
    Private Sub WithPtyPair(Name As String, Body As Action(Of String, FileStream))
        ' A is the path the program opens, and B is the far end. socat links two raw ptys at these
        ' paths, and Kill in the Finally removes them.
        Dim A = Dev.Port(Name), B = Dev.Port(Name & ".dev")
        Dim S = Process.Start("socat", "pty,raw,echo=0,link=" & A & " pty,raw,echo=0,link=" & B)
        Try
            ' socat creates the links asynchronously, so the test waits for B before opening it.
            Assert.True(DataRig.WaitFor(Function() File.Exists(B), 5))
            ' FileShare.ReadWrite lets a test open B a second time for writing while this read
            ' stream stays open.
            Using F As New FileStream(B, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Body(A, F)
            End Using
        Finally
            S.Kill()
        End Try
    End Sub

    Private Shared Function ReadBytes(F As FileStream, Count As Integer) As Byte()
        ' Read may return fewer bytes than asked for, so the loop keeps reading until Count bytes
        ' have arrived.
        Dim Buf(Count - 1) As Byte, n = 0
        While n < Count
            n += F.Read(Buf, n, Count - n)
        End While
        Return Buf
    End Function

    <Fact>
    Public Sub Requests_AreEightByteFramesWithCrc()
        WithPtyPair("raw", Sub(A, F)
                               Using R As New RS485(A, 1, 0) With {.ReturnDelay = 20}
                                   Assert.True(R.SerialPort_Open())
                                   ' No slave answers, and ReturnDelay 20 keeps each wait short.
                                   ' The request bytes still appear on the far end: 4097 = 0x1001
                                   ' and 412 = 0x019C, then 4096 = 0x1000 for the read.
                                   R.Write_Data(1, 4097, 412)
                                   R.Read_Data(2, 4096, 0)
                                   ' 16 bytes are exactly the two 8-byte frames, in the order they
                                   ' were sent.
                                   Assert.Equal(Frame(1, 6, &H10, 1, 1, &H9C).Concat(Frame(2, 3, &H10, 0, 0, 1)), ReadBytes(F, 16))
                               End Using
                           End Sub)
    End Sub

    <Fact>
    Public Sub SendData_TakesTheOneByteReplyOfEightCoils()
        WithPtyPair("coils", Sub(A, F)
                                 Using M As New Modbus With {.PortName = A, .ReturnDelay = 1000}, W As New FileStream(F.Name, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
                                     Assert.True(M.SerialPort_Open())
                                     ' A fake slave reads the 8-byte request and replies with
                                     ' function 1, a byte count of 1 and one data byte, 0xA5,
                                     ' which carries all eight coils.
                                     Dim Slave = Tasks.Task.Run(Sub()
                                                                    ReadBytes(F, 8)
                                                                    Dim Ack = Frame(1, 1, 1, &HA5)
                                                                    W.Write(Ack, 0, Ack.Length) : W.Flush()
                                                                End Sub)
                                     Dim R() As UShort = Nothing
                                     Dim Ok = M.Send_Data(1, Modbus.Command_FUN.读位, 0, 8, R)
                                     ' Waiting on the slave task shows the reply was written
                                     ' within the 1000 ms ReturnDelay.
                                     Assert.True(Slave.Wait(5000))
                                     Assert.True(Ok)
                                 End Using
                             End Sub)
    End Sub

    <Fact>
    Public Sub SendData_TimesOutAfterReturnDelayWhenNoSlaveAnswers()
        Using M As New Modbus With {.PortName = Dev.Port("rs485"), .ReturnDelay = 100}
            M.SerialPort_Open()
            Dim R() As UShort = Nothing
            Dim Sw = Stopwatch.StartNew()
            ' Slave 9 never answers. The call returns False after about ReturnDelay (90 to 1000
            ' ms) and sets ALM, and the next good exchange with slave 1 clears it.
            Assert.False(M.Send_Data(9, Modbus.Command_FUN.读字, 4096, 1, R))
            Assert.InRange(Sw.ElapsedMilliseconds, 90, 1000)
            Assert.True(M.ALM)
            Assert.True(M.Send_Data(1, Modbus.Command_FUN.读字, 4096, 1, R))
            Assert.False(M.ALM)
        End Using
    End Sub

    <Fact>
    Public Sub SendData_RefusedOnClosedPortOrStoppedPlc()
        Using M As New Modbus With {.PortName = Dev.Port("rs485")}
            Dim R() As UShort = Nothing
            ' The port is not open yet, so the request is refused.
            Assert.False(M.Send_Data(1, Modbus.Command_FUN.读字, 4096, 1, R))
            M.SerialPort_Open()
            SerialDevices.SetPLCRun(False)
            Try
                ' The port is open, but with the PLC stopped the request is still refused.
                Assert.False(M.Send_Data(1, Modbus.Command_FUN.读字, 4096, 1, R))
            Finally
                SerialDevices.SetPLCRun(True)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SerialPortOpen_FailsOnMissingPort()
        Using M As New Modbus With {.PortName = Dev.Port("none")}
            ' Opening a path that does not exist fails and sets ALM.
            Assert.False(M.SerialPort_Open())
            Assert.True(M.ALM)
        End Using
    End Sub

    <Fact>
    Public Sub ModbusRTU_ThrowsTimeoutWithoutReply()
        Using M As New ModbusRTU With {.PortName = Dev.Port("enc"), .DefaultTimeout = 50}
            M.SerialPort_Open()
            ' ModbusRTU throws TimeoutException when slave 7 is silent, rather than returning a
            ' flag. Slave 5 answers, so its register round-trips 321.
            Assert.Throws(Of TimeoutException)(Function() M.ReadHoldingRegisters(7, 0, 1))
            Assert.Throws(Of TimeoutException)(Sub() M.WriteSingleRegister(7, 0, 1))
            M.WriteSingleRegister(5, 0, 321)
            Assert.Equal(321, M.ReadHoldingRegisters(5, 0, 1)(0))
        End Using
    End Sub
End Class
