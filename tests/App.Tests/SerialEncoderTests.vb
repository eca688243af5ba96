Imports System.Threading
Imports GALVANO
Imports Xunit

''' <summary>Encoder_EPV on ModbusRTU: turn counting into PLC.DT, zeroing, pulse/unit conversion, EPV pressure.</summary>
<Collection("Data")>
Public Class SerialEncoderTests
    Implements IClassFixture(Of SerialDevices)
    Private ReadOnly Dev As SerialDevices
    Sub New(Dev As SerialDevices)
        Me.Dev = Dev
        SerialDevices.SetPLCRun(True)
    End Sub

    <Fact>
    Public Sub Encode_ConvertsTurnsAndCountToPulsesAndUnits()
        SerialDevices.StartRegisters()
        ' The second constructor argument is where the turn count is mirrored in PLC.DT: 300 here,
        ' so the last assertion reads DT(300).
        Using E As New Encoder_EPV(1, 300)
            Dim V = E.EncodeValue(0)
            V.Circle = -1
            V.SingleValue = 1000
            ' These cases fix the conversion: −1 turn with a count of 1000 gives −24 pulses, and 2
            ' turns with a count of 0 give 40.0 units.
            Assert.Equal(-24, V.ToPls())
            V.Circle = 2
            V.SingleValue = 0
            Assert.Equal(40.0, V.ToUnit())
            Assert.Equal(2, GALVANO.PLC.DT(300).S)
        End Using
    End Sub

    <Fact>
    Public Sub EncoderEpv_CountsTurnsAndZeroes()
        SerialDevices.StartRegisters()
        Using E As New Encoder_EPV(1, 310)
            E.ModbusOpen(Dev.Port("enc"))
            ' The turn count is cleared first, so reaching 2 shows that turns are counted from
            ' polled readings.
            E.EncodeValue(0).Circle = 0
            Assert.True(DataRig.WaitFor(Function() E.EncodeValue(0).Circle >= 2, 5))
            Assert.True(E.WriteEncoderZero(0))
            ' After WriteEncoderZero, the position is near zero, within 700 pulses.
            Assert.InRange(Math.Abs(E.EncodeValue(0).ToPls()), 0, 700)
            ' The polling timer is stopped before the encoder is disposed.
            E.Time.Stop()
        End Using
    End Sub

    <Fact>
    Public Sub EncoderEpv_SetsAndZeroesEpvPressure()
        Using E As New Encoder_EPV()
            E.ModbusOpen(Dev.Port("enc"), 9600, 19200)
            ' Channel 5 takes 350 and reads it back. ZeroSet clears it, and channel 6, never set,
            ' reads 0.
            E.PressureSet(5, 350)
            Assert.Equal(350, E.PressureGet(5))
            E.ZeroSet(5)
            Assert.Equal(0, E.PressureGet(5))
            Assert.Equal(0, E.PressureGet(6))
        End Using
    End Sub
End Class
