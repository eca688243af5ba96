Imports System.Windows.Forms
Imports GALVANO
Imports WMX3ApiCLR.Simulation
Imports Xunit

''' <summary>PLC.8's SR and ZRST, a run ended by DJ_ProEnd, and the current shift of the log screens.</summary>
<Collection("Data")>
Public Class SlipsPlcLogsTests

    <Fact>
    Sub SR_and_ZRST_take_in_every_bit_of_their_range()
        SerialDevices.StartRegisters()
        PLC.PLCRun = True
        PLC.WR(110).U = 0
        ' Each clock moves 110.00–110.05 up one bit and puts State into 110.00. Clocking T, F, T
        ' leaves bits 2 and 0 set, which is &B101.
        For Each State In {True, False, True}
            PLC.SR(True, State, 110.0, 110.05, Bit_Type.R)
        Next
        Assert.Equal(&B101US, PLC.WR(110).U)
        ' Across a word boundary: a 1 clocked in and moved three bits on.
        PLC.WR(111).U = 0 : PLC.WR(112).U = 0
        For Each State In {True, False, False, False}
            ' The range has five bits: 111.14, 111.15, 112.00, 112.01 and 112.02. The 1 clocked
            ' into 111.14 moves three times, through 111.15 and 112.00, and lands at 112.01.
            PLC.SR(True, State, 111.14, 112.02, Bit_Type.R)
        Next
        Assert.Equal(0US, PLC.WR(111).U)
        Assert.Equal(&B10US, PLC.WR(112).U)
        ' Both ends are cleared, whichever address is larger.
        PLC.WR(120).U = &HFFFFUS : PLC.WR(121).U = &HFFFFUS
        PLC.ZRST(True, 120.0, 120.15, Bit_Type.R)
        ' With the ends reversed, bits 121.08 to 121.15 are cleared and the low byte &HFF stays.
        PLC.ZRST(True, 121.15, 121.08, Bit_Type.R)
        Assert.Equal(0US, PLC.WR(120).U)
        Assert.Equal(&HFFUS, PLC.WR(121).U)
    End Sub

    <Fact>
    Sub ProEnd_ends_the_run_after_the_steps_buffered_before_it()
        Dim Dis = DispensingRig.Dis()
        ' Object updates are off for the run and switched back on once it ends.
        Dis.Obj_UpdateEN = False
        ' The list runs a line, two dots and an output pulse, then DJ_ProEnd, with a last dot
        ' after it.
        Dis.Continue_Obj.Clear()
        Dis.Continue_Obj.AddRange({New Dispensing.DJ_Init With {.Vel = 200, .CornerRadial = 0, .DotInterval = 0.1},
            New Dispensing.DJ_Start With {.X = 10, .Y = 10, .Z = 5, .Speed = 100},
            New Dispensing.DJ_Line With {.X = 20, .Y = 10, .Z = 5, .Speed = 100},
            New Dispensing.DJ_End With {.WaitPos = 0, .Slow = 10},
            New Dispensing.DJ_Dot With {.X = 30, .Y = 30, .Z = 5, .Speed = 100, .Value = 1, .Time = 10, .Slow = 10},
            New Dispensing.DJ_Dot With {.X = 40, .Y = 40, .Z = 5, .Speed = 100, .Value = 1, .Time = 10, .Slow = 10},
            New Dispensing.DJ_Out With {.Num = 0, .State = 1, .Count = 1},
            New Dispensing.DJ_ProEnd,
            New Dispensing.DJ_Dot With {.X = 60, .Y = 60, .Z = 5, .Speed = 100, .Value = 1, .Time = 10, .Slow = 10}})
        Dim OutSeen As Boolean
        Dis.YOut(0).Y_EX = True
        DispensingRig.Scanning(Sub()
                                   Assert.True(Dis.Run(New CCDPosition, True, True))
                                   Dim Sw = Stopwatch.StartNew()
                                   While Dis.Busy AndAlso Sw.Elapsed.TotalSeconds < 20
                                       ' The output is polled every millisecond while the run is
                                       ' busy, so a pulse of Count 1 is still seen; polling gives
                                       ' up after 20 s.
                                       OutSeen = OutSeen OrElse DispensingRig.Output(Dis.YOut(0))
                                       Threading.Thread.Sleep(1)
                                   End While
                               End Sub)
        Dis.Obj_UpdateEN = True
        Assert.Equal(Dispensing.DJ_ALM.正常, Dis.ALM_Code)
        Assert.True(OutSeen, "output never switched")
        ' The head stands at the second dot; the dot after ProEnd is never reached.
        Assert.Equal(40.0, Simulator.GetPosition(Dis.AxisX.Num), 2)
        Assert.Equal(40.0, Simulator.GetPosition(Dis.AxisY.Num), 2)
    End Sub

    ''' <summary>
    ''' The current shift (mode 0) of LogForm and AlarmLogForm with the start hour 8: 19:30 lies in the
    ''' day shift, 08:00 to 20:00 of the same day, and its records show; 20:00 starts the night shift.
    ''' </summary>
    <Fact>
    Sub Current_shift_runs_from_the_start_hour_for_twelve_hours()
        DataRig.Start()
        Dim Saved = PLC.Log_StartHour
        PLC.Log_StartHour = 8
        ' A fresh Guid tag makes sure the grids match only these two records.
        Dim Day As New Date(2024, 3, 5), Tag = Guid.NewGuid().ToString("N")
        ' The records are stamped at 19.2 hours, inside the day shift that starts at hour 8.
        PLC.Logdb._repository.InsertAsync(New Log_row With {.Log = Tag, .Type = Log_db.LogType.Program0, .CreationTime = Day.AddHours(19.2)}).Wait()
        PLC.AlarmLog_db.Add(New AlarmLog_row With {.Addr = 950.01, .Alarm = Tag, .AlarmE = Tag, .TriggerDate = Day.AddHours(19.2), .ResetDate = Day.AddHours(19.3)})
        Try
            For Each F As Form In {New LogForm, New AlarmLogForm}
                Dim At = Day.AddHours(19.5)
                ' Clock closes over At, so setting At later moves the time the form sees.
                If TypeOf F Is LogForm Then DirectCast(F, LogForm).Clock = Function() At Else DirectCast(F, AlarmLogForm).Clock = Function() At
                Using DataRig.Open(F)
                    Dim Range = Function() DataRig.Find(Of DateTimePicker)(F, "DateTimePicker1").Value.ToString("MM-dd ") & DataRig.Find(Of NumericUpDown)(F, "NumericUpDown1").Value &
                                    " " & DataRig.Find(Of DateTimePicker)(F, "DateTimePicker2").Value.ToString("MM-dd ") & DataRig.Find(Of NumericUpDown)(F, "NumericUpDown2").Value
                    ' The range is shown as start date and hour, then end date and hour: 8 + 12 =
                    ' 20 on the same day.
                    Assert.Equal("03-05 8 03-05 20", Range())
                    Dim Grid = DataRig.Find(Of DataGridView)(F, If(TypeOf F Is LogForm, "LogDataGridView", "Alarm_logDataGridView"))
                    Assert.Contains(DataRig.Texts(Grid), Function(r) r.Contains(Tag))
                    At = Day.AddHours(20)
                    ' Switching the mode away and back redoes the current-shift query at the new
                    ' At of 20:00, which gives 20 to 8 of the next day.
                    DataRig.Find(Of ComboBox)(F, "ComboBox1").SelectedIndex = 1
                    DataRig.Find(Of ComboBox)(F, "ComboBox1").SelectedIndex = 0
                    Assert.Equal("03-05 20 03-06 8", Range())
                End Using
            Next
        Finally
            ' The start hour is restored so that other log tests keep their own.
            PLC.Log_StartHour = Saved
        End Try
    End Sub
End Class
