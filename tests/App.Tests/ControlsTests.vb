Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>
''' What the start builds for the controls (the data layer and shared block of DataRig, the registers
''' of Startup.Prepare), a second attachment to the shared block standing for
''' ResourceService's, and one UI thread that owns every form of these tests.
''' </summary>
Public Class ControlsRig
    ''' <summary>
    ''' Set only as Init's last step and tested at its start, so Init does its work once per
    ''' process. Tests read the DT registers through it at the offsets ResourceService uses.
    ''' </summary>
    Public Shared Block As ResourceService.SharedMemory
    Private Shared Ui As Control

    Public Shared Sub Init()
        ' The constructor of ControlsTests calls Init before every test, so each call after the
        ' first returns here.
        If Block IsNot Nothing Then Return
        ' The data layer must exist before the registers and the shared block are touched. Start
        ' has its own once-only check on Dir, so a call it already served returns at once.
        DataRig.Start()
        ' The registers as InitConfigure builds them (Startup.Prepare).
        If PLC.DT(1).Offset = 0 Then GetType(PLC).GetMethod("InitRegisters", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        ' The RS485 line the start builds where the settings name none.
        If PLC.RS485 Is Nothing Then PLC.RS485 = New RS485("COM1", 0, 0)
        ' The scan's lock, which the windows' refresh takes too (Startup.Prepare).
        If PLC.MainSl Is Nothing Then PLC.MainSl = New Mutex
        ' Opened with the size SaveBase.SaveNum, the same size DataRig gives the backing file, so
        ' reads at DT_No plus an offset stay inside the block.
        Block = New ResourceService.SharedMemory
        Block.Open("PLC", ResourceService.SaveBase.SaveNum)
    End Sub

    ''' <summary>Runs Body on the UI thread, inside its message loop; its exception is rethrown here.</summary>
    Public Shared Sub OnUi(Body As Action)
        ' The UI thread is started lazily on the first call. Ui is not guarded by a lock; the
        ' tests run one at a time.
        If Ui Is Nothing Then
            Dim Ready As New ManualResetEvent(False)
            ' The control is created on the new thread, so its handle belongs to that thread and
            ' every later Ui.Invoke runs there.
            Dim T As New Thread(Sub()
                                    Ui = New Control
                                    Ui.CreateControl()
                                    ' Ready is set once the handle exists. An Invoke that arrives
                                    ' before Application.Run starts waits in the queue until the
                                    ' loop pumps it.
                                    Ready.Set()
                                    ' Run without a form keeps the loop alive until ExitThread is
                                    ' called on this thread.
                                    Application.Run()
                                End Sub) With {.IsBackground = True}
            ' Windows Forms needs a single-threaded apartment, and the state must be set before
            ' Start.
            T.SetApartmentState(ApartmentState.STA)
            T.Start()
            ' Blocks until Ui holds a created control, so the Invoke below has a handle to post
            ' to.
            Ready.WaitOne()
            ' At the run's end the windows are closed and the loop left before Mono unloads the domain:
            ' a thread aborted while it paints can hold the unload past its time limit.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Ui.Invoke(Sub()
                                                                              ' ToList takes a snapshot, because disposing a form
                                                                              ' removes it from OpenForms while the loop walks it.
                                                                              For Each F In Application.OpenForms.Cast(Of Form)().ToList()
                                                                                  F.Dispose()
                                                                              Next
                                                                              ' Ends the Application.Run started above, so the
                                                                              ' thread leaves its loop.
                                                                              Application.ExitThread()
                                                                          End Sub)
        End If
        ' Invoke is synchronous, so Err holds Body's exception, if any, by the time Invoke
        ' returns.
        Dim Err As Exception = Nothing
        Ui.Invoke(Sub()
                      Try
                          ' Catching here keeps a failure, such as a failed Assert, off the UI
                          ' thread's message loop.
                          Body()
                      Catch ex As Exception
                          Err = ex
                      End Try
                  End Sub)
        ' Capture then Throw raises the exception on the test thread with its original stack
        ' trace, so xUnit reports the real failing line.
        If Err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Err).Throw()
    End Sub

    ''' <summary>PLCRun (set by PLC.Run) gates Read of the first-commit controls.</summary>
    Public Shared Sub SetRun(Value As Boolean)
        ' The field has no public setter, so it is set by reflection. Every test that sets it to
        ' True sets it back to False in a Finally, because the value is shared by the whole
        ' process.
        GetType(PLC).GetField("PLCRun", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Value)
    End Sub

    ''' <summary>Runs Body; the first visible form of type T that appears meanwhile is handed to OnShown.</summary>
    Public Shared Function WithDialog(Of T As Form)(OnShown As Action(Of T), Body As Action) As T
        ' Stays Nothing if no matching form became visible, which lets callers assert that the
        ' dialog appeared.
        Dim Seen As T = Nothing
        ' A Windows Forms timer ticks on the UI thread's message loop. It fires only while Body
        ' pumps messages, for example inside the modal loop of a dialog Body opens.
        Dim Tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Tm.Tick, Sub()
                                For Each F As Form In Application.OpenForms
                                    ' Waiting for Visible means OnShown acts on a dialog that is
                                    ' already shown and laid out.
                                    If TypeOf F Is T AndAlso F.Visible Then
                                        ' The timer is stopped before OnShown runs, because
                                        ' OnShown can pump messages when it closes the dialog;
                                        ' without this a second tick could hand the form over
                                        ' again.
                                        Tm.Stop()
                                        Seen = CType(F, T)
                                        OnShown(Seen)
                                        ' Exit For also leaves OpenForms alone after OnShown may
                                        ' have closed or opened forms.
                                        Exit For
                                    End If
                                Next
                            End Sub
        Tm.Start()
        Try
            ' Body typically opens a modal dialog, so this call returns only after OnShown has
            ' closed it.
            Body()
        Finally
            ' Disposed in Finally, so a failing Body leaves no timer ticking into later tests.
            Tm.Dispose()
        End Try
        Return Seen
    End Function

    Public Shared Function Find(Of C As Control)(Parent As Control, Name As String) As C
        ' Searches all nested controls and takes the first control with that name; a missing name
        ' throws instead of returning Nothing.
        Return CType(Parent.Controls.Find(Name, True)(0), C)
    End Function

    ''' <summary>Types Text on the keypad's keys and presses OK.</summary>
    Public Shared Sub Enter(Pad As NumKeyPad, Text As String)
        ' Clears first, so the value the pad opens with does not prefix the typed digits.
        Find(Of Button)(Pad, "KeyClear").PerformClick()
        For Each Ch In Text
            ' Each character maps to a key name: "12.3" presses Key1, Key2, KeyDot, Key3, and "-"
            ' presses KeySign.
            Find(Of Button)(Pad, If(Ch = "."c, "KeyDot", If(Ch = "-"c, "KeySign", "Key" & Ch))).PerformClick()
        Next
        ' When OK refuses the value, the pad stays open, and the caller must close it or the modal
        ' loop never ends.
        Find(Of Button)(Pad, "KeyOK").PerformClick()
    End Sub

    ''' <summary>
    ''' Returns when Until is true or Ms has passed, without saying which. DoEvents lets timers and
    ''' input run between checks, and the 10 ms sleep keeps the wait from spinning.
    ''' </summary>
    Public Shared Sub Pump(Until As Func(Of Boolean), Ms As Integer)
        Dim Sw = Stopwatch.StartNew()
        While Not Until() AndAlso Sw.ElapsedMilliseconds < Ms
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Shows the controls one below the other on a form.</summary>
    Public Shared Function Host(ParamArray Controls As Control()) As Form
        ' One 40-pixel row per control plus 20 pixels: two controls give a client height of 100.
        Dim F As New Form With {.ShowInTaskbar = False, .ClientSize = New Drawing.Size(400, 40 * Controls.Length + 20)}
        For i = 0 To Controls.Length - 1
            ' Row i starts at y = 10 + 40 i, so the second control sits at y = 50.
            Controls(i).Location = New Drawing.Point(10, 10 + 40 * i)
            F.Controls.Add(Controls(i))
        Next
        ' Show creates the handles, and DoEvents handles the load and layout messages, so the
        ' controls are live before a test presses them.
        F.Show()
        Application.DoEvents()
        Return F
    End Function
End Class

''' <summary>The controls with the mouse presses the tests make.</summary>
Public Class TestNumInput
    Inherits PLCNumInput
    ''' <summary>
    ''' Calls the protected OnMouseDown directly, with no real mouse. Left opens the value keypad;
    ''' the remark test uses Middle to open the remarks editor.
    ''' </summary>
    Public Sub Press(Optional Button As MouseButtons = MouseButtons.Left)
        ' One click at (5, 5), inside the control, with a wheel delta of 0.
        OnMouseDown(New MouseEventArgs(Button, 1, 5, 5, 0))
    End Sub
End Class
Public Class TestButton
    Inherits PLCButton
    ''' <summary>
    ''' Down and Up are separate calls, so a test can check the bit while the button is held.
    ''' </summary>
    Public Sub Down()
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub
    Public Sub Up()
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub
End Class
Public Class TestMultimode
    Inherits PLCMultimodeButton
    ''' <summary>
    ''' Raises the click handler directly, which is the action for the constant, increment and
    ''' decrement modes; the cycle mode is driven by Down and Up instead.
    ''' </summary>
    Public Sub DoClick()
        OnClick(EventArgs.Empty)
    End Sub
    Public Sub Down()
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub
    Public Sub Up()
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub
End Class

''' <summary>
''' Shares the collection named Data, so xUnit runs these tests in series with the other classes in
''' it.
''' </summary>
<Collection("Data")>
Public Class ControlsTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before each one. The user is reset
    ''' every time, so a test that changes PLC.User does not leak into the next.
    ''' </summary>
    Sub New()
        ControlsRig.Init()
        PLC.User = _User.管理员
    End Sub

    ''' <summary>
    ''' An unsigned DT input limited to 0 through 50 with one decimal, so a typed 12.3 is stored as
    ''' 123 and a typed 50.1 is over the limit.
    ''' </summary>
    Private Shared Function NewInput(Addr As Integer) As TestNumInput
        Dim I As New TestNumInput With {.Type = Data_Type.DT}
        I.DTType = DT_Type.U
        I.Addr = Addr
        I.MaxNum = 50
        I.MinNum = 0
        I.DecimalPlaces = 1
        Return I
    End Function

    <Fact>
    Public Sub NumInput_Click_OpensKeypad_AndTheTypedValueLandsInItsDTRegister()
        Dim Pad As NumKeyPad = Nothing
        ControlsRig.OnUi(Sub()
                             Dim Input = NewInput(1200)
                             ' Zeroed first, so the later 123 can only come from the typed value.
                             PLC.DT(1200).U = 0
                             Using F = ControlsRig.Host(Input)
                                 ' Press opens the modal keypad. WithDialog's timer finds it,
                                 ' Enter types and presses OK, the pad closes, and Press returns.
                                 Pad = ControlsRig.WithDialog(Of NumKeyPad)(Sub(P) ControlsRig.Enter(P, "12.3"), AddressOf Input.Press)
                             End Using
                         End Sub)
        Assert.NotNull(Pad)
        Assert.Equal(123US, PLC.DT(1200).U)
        ' In the shared block (as ResourceService sees it) DT starts at DT_No, one word an address.
        Assert.Equal(123US, ControlsRig.Block.ReadUInt16(ResourceService.SaveBase.DT_No + 1200 * 2))
    End Sub

    <Fact>
    Public Sub NumInput_MaxAndMinTypes_StoreTheTypedLimitInTheirSlots()
        ' The limit slots are 8-byte doubles, one per address, so address 7 sits 56 bytes past
        ' Max_No and Min_No. They are zeroed first, so 2.5 proves the write.
        PLC.SaveBase.Write(ResourceService.SaveBase.Max_No + 7 * 8, 0.0) : PLC.SaveBase.Write(ResourceService.SaveBase.Min_No + 7 * 8, 0.0)
        ControlsRig.OnUi(Sub()
                             ' Both types use address 7, and the asserts show that each writes its
                             ' own slot.
                             For Each T In {Data_Type.Max, Data_Type.Min}
                                 Dim Input As New TestNumInput With {.Type = T, .MaxNum = 10, .DecimalPlaces = 1}
                                 Input.Addr = 7
                                 Using F = ControlsRig.Host(Input)
                                     ControlsRig.WithDialog(Of NumKeyPad)(Sub(P) ControlsRig.Enter(P, "2.5"), AddressOf Input.Press)
                                 End Using
                             Next
                         End Sub)
        ' The slot holds the typed double as it is, 2.5, with no scaling by DecimalPlaces, unlike
        ' the DT register of the first test.
        Assert.Equal(2.5, PLC.SaveBase.ReadDouble(ResourceService.SaveBase.Max_No + 7 * 8))
        Assert.Equal(2.5, PLC.SaveBase.ReadDouble(ResourceService.SaveBase.Min_No + 7 * 8))
    End Sub

    <Fact>
    Public Sub NumInput_RemarkEditedTwiceInEnglish_IsReadBackInEnglish()
        DataRig.InEnglish(Sub()
                              ControlsRig.OnUi(Sub()
                                                   Dim Input = NewInput(1202)
                                                   Using F = ControlsRig.Host(Input)
                                                       ' Editing twice checks that the second remark
                                                       ' replaces the first and is not added beside it.
                                                       For Each Remark In {"Feed", "Feed rate"}
                                                           ControlsRig.WithDialog(Of RemarksEditForm)(Sub(R)
                                                                                                          ' The form's properties are set directly instead of
                                                                                                          ' typing into its fields.
                                                                                                          R.Remarks = Remark : R.Explain = Remark & " of head 1"
                                                                                                          ControlsRig.Find(Of Button)(R, "OKButton").PerformClick()
                                                                                                      End Sub, Sub() Input.Press(MouseButtons.Middle))
                                                       Next
                                                   End Using
                                               End Sub)
                              ' Read while still inside InEnglish, so the lookup is made with
                              ' English as the language.
                              Assert.Equal("Feed rate", PLC.IO_db.Remarks(Data_Type.DT, 1202))
                              Assert.Equal("Feed rate of head 1", PLC.IO_db.Explain(Data_Type.DT, 1202))
                          End Sub)
    End Sub

    <Fact>
    Public Sub NumInput_ValueOutsideMaxMin_IsRefused_AndTheRegisterKeepsItsValue()
        ' Both values are captured inside the handler, because the pad is gone once Cancel closes
        ' it.
        Dim Msg As String = Nothing, StillOpen As Boolean
        ControlsRig.OnUi(Sub()
                             Dim Input = NewInput(1201)
                             ' The prefilled 77 shows whether the refused value was written
                             ' anyway.
                             PLC.DT(1201).U = 77
                             Using F = ControlsRig.Host(Input)
                                 ControlsRig.WithDialog(Of NumKeyPad)(Sub(P)
                                                                          ' 50.1 is above MaxNum 50.
                                                                          ControlsRig.Enter(P, "50.1")
                                                                          Msg = ControlsRig.Find(Of Label)(P, "MsgLabel").Text
                                                                          ' Checked right after OK: a refused value must leave
                                                                          ' the pad open.
                                                                          StillOpen = P.Visible
                                                                          ' Cancel closes the modal pad, so Press and then
                                                                          ' WithDialog can return.
                                                                          ControlsRig.Find(Of Button)(P, "KeyCancel").PerformClick()
                                                                      End Sub, AddressOf Input.Press)
                             End Using
                         End Sub)
        Assert.True(StillOpen)
        Assert.False(String.IsNullOrEmpty(Msg))
        Assert.Equal(77US, PLC.DT(1201).U)
    End Sub

    <Fact>
    Public Sub Keypad_Accept_RefusesValuesOutsideMaxMin_AndRoundsToFloatNum()
        ControlsRig.OnUi(Sub()
                             ' The pad is never shown. Accept is called directly after Display's
                             ' text is set, so its checks run on their own.
                             Using Pad As New NumKeyPad With {.MAX = 10, .MIN = -10, .Float_Num = 2}
                                 Dim D = ControlsRig.Find(Of TextBox)(Pad, "Display")
                                 ' 10.01 is above MAX 10, -10.5 is below MIN -10, and "abc" is not
                                 ' a number, so all three are refused.
                                 D.Text = "10.01" : Assert.False(Pad.Accept())
                                 D.Text = "-10.5" : Assert.False(Pad.Accept())
                                 D.Text = "abc" : Assert.False(Pad.Accept())
                                 ' A refusal leaves DialogResult at None, which would keep a shown
                                 ' pad open.
                                 Assert.Equal(DialogResult.None, Pad.DialogResult)
                                 ' 3.14159 is in range and is rounded to Float_Num = 2 places,
                                 ' 3.14, before DialogResult becomes OK.
                                 D.Text = "3.14159" : Assert.True(Pad.Accept())
                                 Assert.Equal(3.14, Pad.NumOutput)
                                 Assert.Equal(DialogResult.OK, Pad.DialogResult)
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub Button_Momentary_SetsItsBitWhilePressed_AndResetsItOnRelease()
        ControlsRig.OnUi(Sub()
                             ' Door = False leaves out the door check. Reading and writing the
                             ' same bit lets the button's state follow what it writes.
                             Dim B As New TestButton With {.RType = Bit_Type.R, .WType = Bit_Type.R, .Door = False}
                             B.RAddr = 977.03 : B.WAddr = 977.03
                             ' Cleared first, so a set bit after Down proves the press.
                             PLC.SetBit(977.03, Bit_Type.R, False)
                             Using F = ControlsRig.Host(B)
                                 B.Down()
                                 Assert.True(PLC.GetBit(977.03, Bit_Type.R))
                                 B.Up()
                                 Assert.False(PLC.GetBit(977.03, Bit_Type.R))
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub Button_Toggle_InvertsItsBitOnEachPress()
        ControlsRig.OnUi(Sub()
                             ' With the toggle set type, each press inverts the bit, and the text
                             ' follows the new state.
                             Dim B As New TestButton With {.RType = Bit_Type.R, .WType = Bit_Type.R, .SetType = _SetType.切换开关, .Door = False, .OnShowText = "开", .OffShowText = "关"}
                             B.RAddr = 977.04 : B.WAddr = 977.04
                             PLC.SetBit(977.04, Bit_Type.R, False)
                             Using F = ControlsRig.Host(B)
                                 ' One press is a Down and Up pair; the asserts after each pair
                                 ' show the bit flips once per pair.
                                 B.Down() : B.Up()
                                 Assert.True(PLC.GetBit(977.04, Bit_Type.R))
                                 Assert.Equal("开", B.Text)
                                 B.Down() : B.Up()
                                 Assert.False(PLC.GetBit(977.04, Bit_Type.R))
                                 Assert.Equal("关", B.Text)
                             End Using
                         End Sub)
    End Sub

    ''' <summary>DecimalPlaces of PLCMultimodeButton is the factor between step value and register.</summary>
    Private Shared Function NewMulti(Addr As Integer, Mode As _MulitiSetType, Data1 As UShort) As TestMultimode
        ' The limits are MinNum 2 and MaxNum 20, which the increment and decrement steps below
        ' hit.
        Dim M As New TestMultimode With {.Type = Data_Type.DT, .SetType = Mode, .Data1 = Data1, .DecimalPlaces = 1, .MaxNum = 20, .MinNum = 2}
        M.Addr = Addr
        Return M
    End Function

    <Fact>
    Public Sub Multimode_WriteConstant_WritesData1()
        ControlsRig.OnUi(Sub()
                             ' Constant mode writes Data1 as it is: 7 lands as 7.
                             Dim M = NewMulti(1300, _MulitiSetType.写入常数, 7)
                             PLC.DT(1300).U = 0
                             Using F = ControlsRig.Host(M)
                                 M.DoClick()
                             End Using
                         End Sub)
        Assert.Equal(7US, PLC.DT(1300).U)
    End Sub

    <Fact>
    Public Sub Multimode_IncrementAndDecrement_StepAndStopAtTheLimits()
        ControlsRig.OnUi(Sub()
                             ' Read is gated by PLCRun, so it is set for this test and cleared in
                             ' Finally.
                             ControlsRig.SetRun(True)
                             Try
                                 ' Both buttons work on register 1301, so each starts from the
                                 ' value the other left.
                                 Dim Up = NewMulti(1301, _MulitiSetType.递加, 8)
                                 Dim Dn = NewMulti(1301, _MulitiSetType.递减, 8)
                                 PLC.DT(1301).U = 5
                                 Using F = ControlsRig.Host(Up, Dn)
                                     ' Read loads the current 5 into the button before the click:
                                     ' 5 + 8 = 13.
                                     Up.Read() : Up.DoClick()
                                     Assert.Equal(13US, PLC.DT(1301).U)
                                     ' 13 + 8 = 21 would pass MaxNum 20, so the value stops at 20.
                                     Up.DoClick()
                                     Assert.Equal(20US, PLC.DT(1301).U)
                                     ' Dn reads 20 first. 20 - 8 = 12, 12 - 8 = 4, and 4 - 8 would
                                     ' fall below MinNum 2, so the value stops at 2.
                                     Dn.Read() : Dn.DoClick()
                                     Assert.Equal(12US, PLC.DT(1301).U)
                                     Dn.DoClick()
                                     Assert.Equal(4US, PLC.DT(1301).U)
                                     Dn.DoClick()
                                     Assert.Equal(2US, PLC.DT(1301).U)
                                 End Using
                             Finally
                                 ControlsRig.SetRun(False)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub Multimode_Cycle_StepsTheRegisterWhileHeld()
        ' Filled on the UI thread inside Pump and read after OnUi returns.
        Dim Seen As New List(Of UShort)
        ControlsRig.OnUi(Sub()
                             Dim M = NewMulti(1302, _MulitiSetType.周期循环, 9)
                             M.Frequency = 1
                             PLC.DT(1302).U = 2
                             Using F = ControlsRig.Host(M)
                                 ' Down starts the stepping, which runs while Pump lets timer
                                 ' messages through, until Up stops it.
                                 M.Down()
                                 ControlsRig.Pump(Function()
                                                      ' Only changes are recorded, so the first entry is
                                                      ' the starting 2 and repeated reads of one value
                                                      ' count once.
                                                      If Seen.Count = 0 OrElse Seen.Last <> PLC.DT(1302).U Then Seen.Add(PLC.DT(1302).U)
                                                      Return Seen.Count >= 4
                                                  End Function, 6000)
                                 M.Up()
                             End Using
                         End Sub)
        ' From 0 up by 9 to MaxNum 20, then down again: 9, 18, 20, 11 …
        Assert.Equal(New UShort() {2, 9, 18, 20}, Seen.ToArray)
    End Sub

    <Fact>
    Public Sub Controls_AreDisabledForAUserBelowTheirUserNum()
        ControlsRig.OnUi(Sub()
                             ControlsRig.SetRun(True)
                             Try
                                 ' One control of each kind. The array is typed Control, which has
                                 ' no UserNum or Read, so both are reached by name at run time.
                                 Dim All As Control() = {
                                     New PLCButton With {.Door = False},
                                     New PLCMultimodeButton With {.Type = Data_Type.DT, .DecimalPlaces = 1, .Manual = False},
                                     NewInput(1203),
                                     New MyButton With {.Door = False},
                                     New PLCComboBox,
                                     New MyTextBox_,
                                     New PLCCheckBox}
                                 For Each C In All
                                     CallByName(C, "UserNum", CallType.Let, _User.工程师)
                                 Next
                                 Using F = ControlsRig.Host(All)
                                     ' The user is switched after hosting, so the first Read sees
                                     ' a user below the required level.
                                     PLC.User = _User.操作员
                                     For Each C In All
                                         ' Read applies the enable rule. The type name in each
                                         ' assert names the control that failed.
                                         CallByName(C, "Read", CallType.Method)
                                         Assert.False(C.Enabled, C.GetType.Name)
                                     Next
                                     PLC.User = _User.工程师
                                     For Each C In All
                                         CallByName(C, "Read", CallType.Method)
                                         Assert.True(C.Enabled, C.GetType.Name)
                                     Next
                                 End Using
                             Finally
                                 ControlsRig.SetRun(False)
                             End Try
                         End Sub)
    End Sub
    <Fact>
    Public Sub Controls_WithManualSet_AreEnabledOnlyInManualMode_AndDoorButtonsOnlyWithTheDoorClosed()
        ControlsRig.OnUi(Sub()
                             ControlsRig.SetRun(True)
                             Try
                                 Dim Input = NewInput(1204)
                                 ' Both controls are limited to manual mode, and the button is
                                 ' also tied to door 0.
                                 Input.Manual = True
                                 Dim B As New PLCButton With {.Manual = True, .Door = True, .DoorNum = 0}
                                 Using F = ControlsRig.Host(Input, B)
                                     ' Machine 0 is not in manual mode and its door is closed, so
                                     ' both controls are disabled.
                                     PLC.Manual(0) = False : PLC.DoorClose(0) = True
                                     Input.Read() : B.Read()
                                     Assert.False(Input.Enabled) : Assert.False(B.Enabled)
                                     ' In manual mode with the door closed, both controls are
                                     ' enabled.
                                     PLC.Manual(0) = True
                                     Input.Read() : B.Read()
                                     Assert.True(Input.Enabled) : Assert.True(B.Enabled)
                                     ' Opening the door disables only the button; the input has no
                                     ' door rule, so only B is read again.
                                     PLC.DoorClose(0) = False
                                     B.Read()
                                     Assert.False(B.Enabled)
                                 End Using
                             Finally
                                 ' Resets the shared manual and door flags to False, so later
                                 ' tests do not see this state.
                                 PLC.Manual(0) = False : PLC.DoorClose(0) = False
                                 ControlsRig.SetRun(False)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub Keypad_WithCauseEN_AcceptsOnlyWithAReason()
        Dim NoReason, WithReason As Boolean, Cause As String = Nothing
        ControlsRig.OnUi(Sub()
                             Using Pad As New NumKeyPad With {.MAX = 10, .MIN = 0, .CauseEN = True}
                                 ControlsRig.Find(Of TextBox)(Pad, "Display").Text = "5"
                                 ' Setting DialogResult on the modal CauseForm closes it. NoReason
                                 ' is true only if the form appeared and the pad was not accepted.
                                 NoReason = ControlsRig.WithDialog(Of CauseForm)(Sub(C) C.DialogResult = DialogResult.Cancel, Sub() Pad.Accept()) IsNot Nothing AndAlso Pad.DialogResult <> DialogResult.OK
                                 ControlsRig.WithDialog(Of CauseForm)(Sub(C)
                                                                          ' The cause is given with spaces around it; the
                                                                          ' assert expects CauseString to hold it trimmed.
                                                                          C.Cause = " 换胶 "
                                                                          ControlsRig.Find(Of Button)(C, "OKButton").PerformClick()
                                                                      End Sub, Sub() WithReason = Pad.Accept())
                                 Cause = Pad.CauseString
                             End Using
                         End Sub)
        Assert.True(NoReason)
        Assert.True(WithReason)
        Assert.Equal("换胶", Cause)
    End Sub

    <Fact>
    Public Sub Keypad_WhileRunning_RefusesAChangeLargerThanMaxDifferent()
        ' A private stopwatch of PLC. While it runs, the pad applies MaxDifferent, as the accepted
        ' 90 after Reset shows.
        Dim St = CType(GetType(PLC).GetField("St", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Stopwatch)
        ControlsRig.OnUi(Sub()
                             ' With SourceValue 20 and MaxDifferent 5, 26 differs by 6 and is
                             ' refused, while 25 differs by exactly 5 and is accepted.
                             Using Pad As New NumKeyPad With {.MAX = 100, .MIN = 0, .MaxDifferent = 5, .SourceValue = 20}
                                 Dim D = ControlsRig.Find(Of TextBox)(Pad, "Display")
                                 St.Start()
                                 Try
                                     D.Text = "26" : Assert.False(Pad.Accept())
                                     D.Text = "25" : Assert.True(Pad.Accept())
                                 Finally
                                     ' Reset stops the watch and zeroes it, so later tests see it
                                     ' stopped.
                                     St.Reset()
                                 End Try
                                 ' 90 differs by 70 but is accepted once the watch is stopped.
                                 D.Text = "90" : Assert.True(Pad.Accept())
                             End Using
                         End Sub)
    End Sub

    <Fact>
    Public Sub ComboBox_ShowsItsRegister_AndAChoiceWritesIt()
        ControlsRig.OnUi(Sub()
                             Dim C As New PLCComboBox With {.Type = Data_Type.DT, .DTType = DT_Type.U}
                             C.Addr = 1205
                             C.Items.AddRange({"A", "B", "C"})
                             ' The register's value is used as the index: 2 selects "C".
                             PLC.DT(1205).U = 2
                             Using F = ControlsRig.Host(C)
                                 C.Read()
                                 Assert.Equal(2, C.SelectedIndex)
                                 C.SelectedIndex = 1
                                 ' Setting SelectedIndex in code does not raise
                                 ' SelectionChangeCommitted, which Windows Forms raises only for a
                                 ' user's choice, so the protected method is called by reflection.
                                 GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(C, {EventArgs.Empty})
                             End Using
                         End Sub)
        ' The chosen index 1 is written to the register as 1.
        Assert.Equal(1US, PLC.DT(1205).U)
    End Sub

    <Fact>
    Public Sub WorkScreen_Opens_AndItsStartButtonDrivesTheStartBit()
        Dim Pressed, Released As Boolean
        ControlsRig.OnUi(Sub()
                             Using F As New DJForm
                                 F.Show()
                                 Application.DoEvents()
                                 ' The real work screen's start button, found by its name after
                                 ' the form has loaded.
                                 Dim B = ControlsRig.Find(Of PLCButton)(F, "StartButton")
                                 Dim Args As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
                                 ' OnMouseDown is protected and PLCButton is not one of the test
                                 ' subclasses, so it is invoked through reflection.
                                 GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(B, {Args})
                                 ' Read between press and release, so the two values show the bit
                                 ' following the button.
                                 Pressed = PLC.启动按钮
                                 GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(B, {Args})
                                 Released = PLC.启动按钮
                                 ' Showing the form makes PLC.DJForm1 refer to this instance.
                                 Assert.Same(F, PLC.DJForm1)
                             End Using
                         End Sub)
        Assert.True(Pressed)
        Assert.False(Released)
    End Sub

    ''' <summary>
    ''' Bounds are in the parent's coordinates, so only siblings are compared. Each visible pair is
    ''' checked once (j &gt; i), and then each child's own children are checked.
    ''' </summary>
    Private Shared Sub AssertNoOverlap(Parent As Control)
        Dim Shown = Parent.Controls.Cast(Of Control).Where(Function(C) C.Visible).ToList
        For i = 0 To Shown.Count - 1
            For j = i + 1 To Shown.Count - 1
                Assert.False(Shown(i).Bounds.IntersectsWith(Shown(j).Bounds), Parent.Name & ": " & Shown(i).Name & " / " & Shown(j).Name)
            Next
            AssertNoOverlap(Shown(i))
        Next
    End Sub

    <Fact>
    Public Sub Dialogs_LayOutTheirControlsWithoutOverlap()
        ControlsRig.OnUi(Sub()
                             ' Each dialog is shown so its layout runs. MessgForm is given a text,
                             ' and Using disposes each form before the next one is shown.
                             For Each F As Form In {New NumKeyPad, New CauseForm, New StrKeyPad, New ComboBoxKeyPad, New RemarksEditForm, New MessgForm With {.str = "…"}, New DJForm}
                                 Using F
                                     F.Show()
                                     Application.DoEvents()
                                     AssertNoOverlap(F)
                                 End Using
                             Next
                         End Sub)
    End Sub
End Class
