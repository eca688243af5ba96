Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>
''' What PLC.Run starts for the serial devices (the RS485, ST03D and ST06D scans), built by hand behind the
''' dongle check, with RS485Form and NT60Form on the stand-in devices.
''' </summary>
<Collection("Data")>
Public Class SerialScreenTests
    Implements IClassFixture(Of SerialDevices)
    Private ReadOnly Dev As SerialDevices
    ''' <summary>
    ''' Reaches Friend and Private members, both Shared and instance, because the scans, the
    ''' RS485_DoWork_Thread property and the forms' click handlers are all called through
    ''' reflection.
    ''' </summary>
    Private Const Flags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Each test sets PLCRun again and puts PLC.DT on the shared block, because other tests in the
    ''' "Data" collection also change these statics between runs.
    ''' </summary>
    Sub New(Dev As SerialDevices)
        Me.Dev = Dev
        SerialDevices.SetPLCRun(True)
        SerialDevices.StartRegisters()
    End Sub

    ''' <summary>
    ''' The PLC method gets its own name and 20 as its two arguments.
    ''' </summary>
    Private Shared Sub Scan(Name As String)
        GetType(GALVANO.PLC).GetMethod(Name, Flags).Invoke(Nothing, {Name, 20})
    End Sub
    Private Shared Sub Invoke(Target As Object, Name As String, ParamArray Args() As Object)
        Target.GetType().GetMethod(Name, Flags).Invoke(Target, Args)
    End Sub
    ''' <summary>
    ''' Searches nested child controls and takes the first match, so a missing name throws instead
    ''' of returning Nothing.
    ''' </summary>
    Private Shared Function Find(F As Control, Name As String) As Control
        Return F.Controls.Find(Name, True)(0)
    End Function
    ''' <summary>
    ''' Pumps the message loop on every poll so that form timers and Invoke'd updates can run on the
    ''' test thread. It returns False if Condition is still false when Seconds run out.
    ''' </summary>
    Private Shared Function Until(Condition As Func(Of Boolean), Optional Seconds As Double = 5) As Boolean
        Return DataRig.WaitFor(Function()
                                   Application.DoEvents()
                                   Return Condition()
                               End Function, Seconds)
    End Function

    ''' <summary>The RS485 line as PLC.Run has it: PLC.RS485 opened, its scan on a PLC_Timer.</summary>
    Private Function StartRS485() As RS485
        Dim R As New RS485(Dev.Port("rs485"), 2, 2)
        R.SerialPort_Open()
        ' The line is stored in PLC.RS485 and its timer in RS485_DoWork_Thread, so StopRS485 can
        ' find both again.
        GALVANO.PLC.RS485 = R
        Dim T As New ResourceService.PLC_Timer("RS485", R.Interval)
        GetType(GALVANO.PLC).GetProperty("RS485_DoWork_Thread", Flags).SetValue(Nothing, T)
        T.Start()
        Return R
    End Function
    Private Shared Sub StopRS485()
        CType(GetType(GALVANO.PLC).GetProperty("RS485_DoWork_Thread", Flags).GetValue(Nothing), ResourceService.PLC_Timer).Stop()
        ' This pause lets a scan that is already under way finish before the port is disposed.
        Thread.Sleep(100)
        GALVANO.PLC.RS485.Dispose()
    End Sub

    <Fact>
    Public Sub RS485Form_ShowsPvAndWritesTypedSv()
        Dim R = StartRS485()
        GALVANO.PLC.NumKeyPad = New NumKeyPad
        ' Stands in for the operator: when the keypad opens, it types 41.2 and accepts.
        AddHandler GALVANO.PLC.NumKeyPad.Shown, Sub(s, e)
                                                    Find(GALVANO.PLC.NumKeyPad, "Display").Text = "41.2"
                                                    GALVANO.PLC.NumKeyPad.Accept()
                                                End Sub
        Using F As New RS485Form With {.DTC_Count = 2, .ST03D_Count = 2}
            Try
                F.Show()
                Assert.True(Until(Function() Find(F, "PV").Text = "25.3"))
                Assert.True(R.DTC_Panel)
                ' SV_Click opens the keypad set above; the handler is not public, so it is invoked
                ' by reflection.
                Invoke(F, "SV_Click", Find(F, "SV"), EventArgs.Empty)
                Assert.True(Until(Function() Find(F, "SV").Text = "41.2"))
                Dim V As Integer
                ' The device keeps SV in tenths, so the 41.2 typed on the form reads back from
                ' register 4097 of DTC 1 as 41.2 × 10 = 412.
                R.Read_Data(1, 4097, V)
                Assert.Equal(412, V)
                ' Index 1 of the address picker makes the form's panel follow DTC 2.
                CType(Find(F, "编号"), ComboBox).SelectedIndex = 1
                Assert.True(Until(Function() R.DTC_Panel_Addr = 2))
                F.Close()
                Assert.False(R.DTC_Panel)
            Finally
                ' Stopping the timer here, even after a failed assert, frees the port for the next
                ' test's StartRS485.
                StopRS485()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RS485Scan_FillsSt03dWeightWithScaleAndZero()
        Dim R = StartRS485()
        Try
            R.ST03D_Scale(1) = 0.5
            R.ST03D_ZERO(1) = 10
            ' Weight(0) keeps the device's raw 1234. The expected 627 equals 1234 × 0.5 + 10, so
            ' the test holds only if the second scale also reads 1234 and the zero is added after
            ' scaling.
            Assert.True(DataRig.WaitFor(Function() R.ST03D_Weight(0) = 1234 AndAlso R.ST03D_Weight(1) = 627, 5))
            ' PV(1) holds tenths: 253 is the 25.3 that RS485Form shows.
            Assert.True(DataRig.WaitFor(Function() R.PV(1) = 253 AndAlso R.CT_Current(0) = 12, 5))
        Finally
            StopRS485()
        End Try
    End Sub

    <Fact>
    Public Sub St03dAndSt06dScans_FillWeights()
        Dim S As New ST03D(Dev.Port("st03d"))
        Dim S6 As New ST06D(Dev.Port("st06d"))
        Try
            GALVANO.PLC.ST03D.Add(S)
            GALVANO.St03d.Count = 1
            S.SerialPort_Open()
            ' Weight is checked only after St03d.Buffer scans of the one registered ST03D.
            For i As Integer = 1 To GALVANO.St03d.Buffer
                Scan("ST03D_DoWork")
            Next
            Assert.Equal(1234, S.Weight)
            GALVANO.PLC.ST06D = New List(Of ST06D) From {S6}
            ' Only channel 2 gets a scale, so Weight(2) is its reading doubled to 600 while
            ' Weight(0) stays at its raw 100.
            S6.Scale(2) = 2
            S6.SerialPort_Open()
            Scan("ST06D_DoWork")
            Assert.Equal(600, S6.Weight(2))
            Assert.Equal(100, S6.Weight(0))
        Finally
            ' Count and the list are reset so later scans see no ST03D.
            GALVANO.St03d.Count = 0
            GALVANO.PLC.ST03D.Clear()
            S.Dispose()
            S6.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub NT60Form_JogsAndHomesADrive()
        Using N As New NT60_Modbus(Dev.Port("nt60"), 2), F As New NT60Form With {.NT60 = N}
            N.SerialPort_Open()
            Try
                F.Show()
                ' There is one picker entry per drive, matching the 2 passed to NT60_Modbus.
                Assert.Equal(2, CType(Find(F, "ComboBox1"), ComboBox).Items.Count)
                Dim A = N.Axis(0)
                Dim Click As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
                Invoke(F, "Enable_Click", Find(F, "Servo_On"), Click)
                Assert.True(Until(Function() CType(Find(F, "Servo_On"), RadioButton).Checked))
                ' The jog runs while the button is held: MouseDown starts it and MouseUp below
                ' stops it, after which the axis must be in position and no longer busy.
                Invoke(F, "PlcButton2_MouseDown", Find(F, "PlcButton2"), Click)
                Assert.True(Until(Function() A.Position > 1 AndAlso CType(Find(F, "JOG_P"), RadioButton).Checked))
                Invoke(F, "PlcButton2_MouseUp", Find(F, "PlcButton2"), Click)
                Assert.True(Until(Function() A.INP AndAlso Not A.BUSY))
                Invoke(F, "回零_Click", Find(F, "回零"), Click)
                Assert.True(Until(Function() CType(Find(F, "Home_OK"), RadioButton).Checked AndAlso A.Position = 0))
                F.Close()
            Finally
                ' The port is closed here, before Using disposes the drive and the form.
                N.SerialPort_Close()
            End Try
        End Using
    End Sub
End Class
