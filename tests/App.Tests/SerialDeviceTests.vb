Imports System.Threading
Imports GALVANO
Imports Xunit

''' <summary>RS485 (DTC, ST03D on one line), ST03D, ST06D and NT60_Modbus against the stand-in devices.</summary>
<Collection("Data")>
Public Class SerialDeviceTests
    Implements IClassFixture(Of SerialDevices)
    Private ReadOnly Dev As SerialDevices
    ''' <summary>
    ''' The SerialDevices fixture is shared by every test in the class.
    ''' </summary>
    Sub New(Dev As SerialDevices)
        Me.Dev = Dev
        ' The PLC run flag is set because Modbus.CRC writes nothing while the PLC is stopped.
        SerialDevices.SetPLCRun(True)
    End Sub

    <Fact>
    Public Sub RS485_ReadsPvAndWritesSv()
        Using R As New RS485(Dev.Port("rs485"), 2, 2)
            Assert.True(R.SerialPort_Open())
            Dim V As Integer
            Assert.True(R.Read_Data(1, 4096, V))
            Assert.Equal(253, V)
            Assert.True(R.Write_Data(1, 4097, 412))
            Assert.True(R.Read_Data(1, 4097, V))
            Assert.Equal(412, V)
        End Using
    End Sub

    <Fact>
    Public Sub RS485_SignedReadAndFailedReadKeepsValue()
        Using R As New RS485(Dev.Port("rs485"), 2, 0)
            R.SerialPort_Open()
            R.Write_Data(2, 4118, -15)
            Dim V As Integer
            ' The last argument selects the reading: False gives -15 and True gives 65536 − 15 =
            ' 65521.
            R.Read_Data(2, 4118, V, False)
            Assert.Equal(-15, V)
            R.Read_Data(2, 4118, V, True)
            Assert.Equal(65521, V)
            ' A short ReturnDelay keeps the wait for the silent slave 9 brief. The failed read
            ' returns False and leaves V at 65521.
            R.ReturnDelay = 50
            Assert.False(R.Read_Data(9, 4096, V))
            Assert.Equal(65521, V)
        End Using
    End Sub

    <Fact>
    Public Sub RS485_GetDataReadsSt03dWeight()
        Using R As New RS485(Dev.Port("rs485"), 2, 2)
            R.SerialPort_Open()
            Dim V As Integer
            Assert.True(R.GetData(2, RS485.Command_FUN.测量值, V))
            Assert.Equal(1234, V)
            Assert.Equal(2, R.PV.Length)
            Assert.Equal(1.0, R.ST03D_Scale(1))
        End Using
    End Sub

    <Fact>
    Public Sub St03d_GetDataOnOwnPort()
        Using S As New ST03D(Dev.Port("st03d"))
            S.SerialPort_Open()
            Dim V As Integer
            Assert.True(S.GetData(ST03D.Command_FUN.测量值, V))
            Assert.Equal(1234, V)
        End Using
    End Sub

    <Fact>
    Public Sub St06d_ReadDataGivesTwelveRegistersOrFalse()
        Using S As New ST06D(Dev.Port("st06d")) With {.ReturnDelay = 50}
            S.SerialPort_Open()
            Dim D(0) As BaseStructure.Bit16_Base
            ' Reading 12 registers resizes D from one element to 12, and register 5 holds 300.
            ' Address 3 has no reply, so the second read returns False.
            Assert.True(S.ReadData(0, ST06D.CommandCode.PV1, 12, D, 5))
            Assert.Equal(12, D.Length)
            Assert.Equal(0, D(4).U)
            Assert.Equal(300, D(5).U)
            Assert.False(S.ReadData(3, ST06D.CommandCode.PV1, 12, D, 2))
        End Using
    End Sub

    <Fact>
    Public Sub NtAxis_ConvertsUnitsByTurnDistanceAndSubdivision()
        ' With Unit 1, pulses = units × MotorSubdivide / TurnDistance, so 10 × 4000 / 10 = 4000.
        ' In reverse, 1000 × 10 / 4000 = 2.5. With Unit 0, values pass through unchanged.
        Dim A As New NtAxis(Nothing, 1) With {.Unit = 1, .MotorSubdivide = 4000, .TurnDistance = 10}
        Assert.Equal(4000, A.ToPulse(10))
        Assert.Equal(2.5, A.ToUnit(1000))
        A.Unit = 0
        Assert.Equal(1000, A.ToPulse(1000))
        Assert.Equal(1000.0, A.ToUnit(1000))
    End Sub

    <Fact>
    Public Sub NtAxis_CommandsShowAtOnceAndAlarmBits()
        ' No port is given, so the checks below only show that commands and status read back at
        ' once.
        Dim A As New NtAxis(Nothing, 1)
        A.Servo_On = True
        A.JOG_P = True
        Assert.True(A.Servo_On And A.JOG_P)
        A.BUSY = True
        Assert.True(A.BUSY)
        ' An alarm code of 1 reports the IVE bit.
        A.ALM_Code.Code.U = 1
        Assert.True(A.ALM_Code.GetBit(NT60_Modbus.AlarmCodeBit.IVE))
    End Sub

    <Fact>
    Public Sub NT60_JogsAndHomesADrive()
        Using N As New NT60_Modbus(Dev.Port("nt60"), 2)
            Assert.True(N.SerialPort_Open())
            Dim A = N.Axis(1)
            A.Servo_On = True
            ' WaitFor polls each condition until it holds or the limit of 5 passes. The drive
            ' answers in the background after each command.
            Assert.True(DataRig.WaitFor(Function() A.Servo_On AndAlso A.BusVoltage = 24, 5))
            A.JOG_P = True
            Assert.True(DataRig.WaitFor(Function() A.Position > 1, 5))
            ' Jogging runs at JogSlow, compared to 3 decimal places.
            Assert.Equal(A.JogSlow, A.Current_Speed, 3)
            A.JOG_P = False
            Assert.True(DataRig.WaitFor(Function() A.INP AndAlso Not A.BUSY, 5))
            ' Homing finishes with Home_OK set and the position at 0.
            A.Homeing = True
            Assert.True(DataRig.WaitFor(Function() A.Home_OK, 5))
            Assert.Equal(0.0, A.Position)
            N.SerialPort_Close()
        End Using
    End Sub
End Class
