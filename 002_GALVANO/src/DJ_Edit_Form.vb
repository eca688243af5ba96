' Provides a two-step dialog for adding, inserting or modifying one instruction of a Dispensing
' program. The caller sets MyOption and Dis, plus Obj when modifying, before showing the form.
' Load then picks the instruction type in ComboBox1, either as a fixed default or from Obj's
' runtime type. Button1 runs EX in two stages: the first press has the chosen DJ_* type fill the
' fields through Data_Update and swaps TableLayoutPanel1 for TableLayoutPanel2, and the second
' passes the form to that type's EX and closes with DialogResult.OK. The 导入位置 buttons copy live
' axis positions from Dis into the coordinate fields after checking travel limits and homing.
Imports GALVANO.Dispensing

Namespace GALVANO
Partial Public Class DJ_Edit_Form
    Inherits GALVANO.PLCForm

    ''' <summary>
    ''' Three edit modes stored as Short values 0, 1 and 2. Because 新增 is 0, MyOption falls back to
    ''' it when the caller never assigns a mode. Load's English branch titles the modes "New",
    ''' "Insert" and "Modify", and only 修改 reads Obj.
    ''' </summary>
    Friend Enum _Option As Short
        新增 = 0
        插入
        修改
    End Enum
    ''' <summary>
    ''' Default of 1000, set at construction. The field is Friend, so other code in the assembly can
    ''' read or replace the value after the form is created. Nothing in this class reads it.
    ''' </summary>
    Friend MaxSpeed As Double = 1000
    ''' <summary>
    ''' Starts at 0 and, like MaxSpeed, is Friend and is not read anywhere in this class.
    ''' </summary>
    Friend WaitPos As Double = 0
    ''' <summary>
    ''' Declared without a type, so it holds any Object. In 修改 mode Load tests its runtime type to
    ''' choose the ComboBox1 entry, so it must hold the instruction being edited before the form
    ''' loads. EX later casts it to DJ_Vision for the vision command, and that cast throws if Obj
    ''' holds any other type.
    ''' </summary>
    Friend Obj
    ''' <summary>
    ''' Must be set before Load runs, because Load reads it only once to choose the title, the
    ''' starting panel and the initial instruction.
    ''' </summary>
    Friend MyOption As _Option
    ''' <summary>
    ''' Supplies the program number, table mode, axes, origin, limits and offsets. Load reads
    ''' Dis.ProgramNum without a null check, so Dis must be assigned before the form is shown. The
    ''' 导入位置 handlers, by contrast, test it for Nothing first.
    ''' </summary>
    Friend Dis As Dispensing


    ''' <summary>
    ''' Drops the form's reference to the Dispensing object when the window closes. After that, a
    ''' stray 导入位置 click falls through its IsNothing guard and does nothing.
    ''' </summary>
    Private Sub DJ_Edit_Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dis = Nothing
    End Sub


    ''' <summary>
    ''' Gives the same _User value to the fourteen numeric fields, both 导入位置 buttons and Button1.
    ''' ComboBox1 and the labels are not given one. Nothing in this class calls it, so the owner has
    ''' to call it.
    ''' </summary>
    Public Sub SetUser(ByVal User As _User)

        MyNumericUpDown1.UserNum = User
        MyNumericUpDown2.UserNum = User
        MyNumericUpDown3.UserNum = User
        MyNumericUpDown4.UserNum = User
        MyNumericUpDown5.UserNum = User
        MyNumericUpDown6.UserNum = User
        MyNumericUpDown7.UserNum = User
        MyNumericUpDown8.UserNum = User
        MyNumericUpDown9.UserNum = User
        MyNumericUpDown10.UserNum = User
        MyNumericUpDown11.UserNum = User
        MyNumericUpDown12.UserNum = User
        MyNumericUpDown13.UserNum = User
        MyNumericUpDown14.UserNum = User

        导入位置1.UserNum = User
        导入位置2.UserNum = User
        Button1.UserNum = User
    End Sub

    ''' <summary>
    ''' Prepares the form each time it loads: it hides the field grid, locks or unlocks the
    ''' instruction picker, sets the window title, and chooses the initial instruction. In 修改 mode
    ''' it also advances the wizard one step by calling EX.
    ''' </summary>
    Private Sub DJ_Edit_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Skips all setup when the form is hosted by the designer. This keeps the designer from
        ' touching Dis, PLC or the instruction types, none of which are set up there.
        If (Me.DesignMode = False) Then


            ' Every caption label from both groups, 1–14 and 101–114, starts hidden on each load,
            ' whatever the mode or the instruction type.
            Label1.Visible = False
            Label2.Visible = False
            Label3.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            Label6.Visible = False
            Label7.Visible = False
            Label8.Visible = False
            Label9.Visible = False
            Label10.Visible = False
            Label11.Visible = False
            Label12.Visible = False
            Label13.Visible = False
            Label14.Visible = False
            Label101.Visible = False
            Label102.Visible = False
            Label103.Visible = False
            Label104.Visible = False
            Label105.Visible = False
            Label106.Visible = False
            Label107.Visible = False
            Label108.Visible = False
            Label109.Visible = False
            Label110.Visible = False
            Label111.Visible = False
            Label112.Visible = False
            Label113.Visible = False
            Label114.Visible = False

            ' All fourteen numeric fields are hidden as well, so the grid starts empty before any
            ' instruction is chosen.
            MyNumericUpDown1.Visible = False
            MyNumericUpDown2.Visible = False
            MyNumericUpDown3.Visible = False
            MyNumericUpDown4.Visible = False
            MyNumericUpDown5.Visible = False
            MyNumericUpDown6.Visible = False
            MyNumericUpDown7.Visible = False
            MyNumericUpDown8.Visible = False
            MyNumericUpDown9.Visible = False
            MyNumericUpDown10.Visible = False
            MyNumericUpDown11.Visible = False
            MyNumericUpDown12.Visible = False
            MyNumericUpDown13.Visible = False
            MyNumericUpDown14.Visible = False

            ' The English branch mirrors the Chinese branch below it line for line. It differs
            ' only in its titles and messages and in matching items against CmdStrE instead of
            ' CmdStr. It ends with Return, so the Chinese branch never runs when English is
            ' selected.
            If (SysLanguage = LanguageEnum.英文) Then

                ' The instruction type can be changed only while PLC.Manual returns True for this
                ' program number. Otherwise the picker is disabled, and only the preset type can
                ' be used.
                If (PLC.Manual(Dis.ProgramNum) = True) Then
                    ComboBox1.Enabled = True
                Else
                    ComboBox1.Enabled = False
                End If


                ' Each of the three modes shows TableLayoutPanel1 filling the form and hides
                ' TableLayoutPanel2. They differ only in the title and in how the initial
                ' ComboBox1 index is found.
                Select Case MyOption
                    Case _Option.新增
                        Me.Text = "New"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill
                        ' A new instruction starts on index 5. That is the same position the
                        ' Modify mapping below uses for DJ_Line.
                        ComboBox1.SelectedIndex = 5
                    ' Insert is handled exactly like New apart from the window title. Where the
                    ' instruction lands in the program is decided outside this form.
                    Case _Option.插入
                        Me.Text = "Insert"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill
                        ComboBox1.SelectedIndex = 5
                    ' Modify selects the entry that matches the type of Obj, then calls EX so the
                    ' form opens already on the second panel.
                    Case _Option.修改
                        Me.Text = "Modify"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill
                        ' Select Case True evaluates the TypeOf tests from top to bottom, and the
                        ' first one that holds wins. Place any new instruction type so that an
                        ' earlier case cannot match it first.
                        Select Case True
                            Case TypeOf (Obj) Is Dispensing.DJ_Init
                                ' The first ten types, from DJ_Init through DJ_Actuate, map to
                                ' fixed indices 0–9. This relies on ComboBox1 listing those
                                ' commands first and in that order.
                                ComboBox1.SelectedIndex = 0
                            Case TypeOf (Obj) Is Dispensing.DJ_SetMoveSelect
                                ComboBox1.SelectedIndex = 1
                            Case TypeOf (Obj) Is Dispensing.DJ_Move
                                ComboBox1.SelectedIndex = 2
                            Case TypeOf (Obj) Is Dispensing.DJ_Start
                                ComboBox1.SelectedIndex = 3
                            Case TypeOf (Obj) Is Dispensing.DJ_End
                                ComboBox1.SelectedIndex = 4
                            Case TypeOf (Obj) Is Dispensing.DJ_Line
                                ComboBox1.SelectedIndex = 5
                            Case TypeOf (Obj) Is Dispensing.DJ_GroupLine
                                ComboBox1.SelectedIndex = 6
                            Case TypeOf (Obj) Is Dispensing.DJ_Dot
                                ComboBox1.SelectedIndex = 7
                            Case TypeOf (Obj) Is Dispensing.DJ_Delay
                                ComboBox1.SelectedIndex = 8
                            Case TypeOf (Obj) Is Dispensing.DJ_Actuate
                                ComboBox1.SelectedIndex = 9
                            Case TypeOf (Obj) Is Dispensing.DJ_Out
                                ' From DJ_Out onward the entry is found by comparing item text
                                ' with CmdStrE(n), so the type is found wherever its text sits in
                                ' the list. Exit For keeps the first match. For example, if
                                ' CmdStrE(10) is the eleventh item, i stops at 10 and
                                ' SelectedIndex becomes 10.
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(10) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                ' The message appears when the loop left nothing selected, which
                                ' means no list item carries that command's text. The form stays
                                ' open in that case.
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_In
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(11) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_AxisWait
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(12) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Arc_Pass
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(13) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Arc_Cen
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(14) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Curve
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(15) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Curve_End
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(16) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Annular
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(17) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_AxisRun
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(18) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_AxisStop
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(19) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Vision
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(20) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Calculate
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(21) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_AOI
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(22) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Altimetry
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(23) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Action
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(24) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Array
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(25) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_ArrayEnd
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(26) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Goto
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(27) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Pause
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(28) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Counter
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(29) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_Judge
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(30) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            Case TypeOf (Obj) Is Dispensing.DJ_ProEnd
                                For i = 0 To ComboBox1.Items.Count - 1
                                    If ComboBox1.Items(i) = CmdStrE(31) Then
                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                                If (ComboBox1.SelectedIndex = -1) Then
                                    MsgBox("ComboBox.Items No such instruction!!!")
                                End If
                            ' An Obj of any other type, including Nothing, gets an error message
                            ' and a close request.
                            Case Else
                                MsgBox("Unknown instruction!!!")
                                Me.Close()
                        End Select
                        ' This call runs only for 修改. While Button1 still reads "Next" or "下一步",
                        ' it performs EX's first stage: the chosen type's Data_Update fills the
                        ' fields, TableLayoutPanel2 takes over, and the button becomes "Complete".
                        EX()
                End Select
                ' Leaves Load here, so the Chinese branch below never runs for English.
                Return
            End If
            ' Same rule as in the English branch: the picker is editable only while PLC.Manual is
            ' True for Dis.ProgramNum.
            If (PLC.Manual(Dis.ProgramNum) = True) Then
                ComboBox1.Enabled = True
            Else
                ComboBox1.Enabled = False
            End If

            ' Chinese-language counterpart of the selection above. It uses the same panel layout
            ' and the same default index 5 for 新增 and 插入.
            Select Case MyOption
                Case _Option.新增
                    Me.Text = "新增"
                    TableLayoutPanel1.Visible = True
                    TableLayoutPanel2.Visible = False
                    TableLayoutPanel1.Dock = DockStyle.Fill
                    ComboBox1.SelectedIndex = 5
                Case _Option.插入
                    Me.Text = "插入"
                    TableLayoutPanel1.Visible = True
                    TableLayoutPanel2.Visible = False
                    TableLayoutPanel1.Dock = DockStyle.Fill
                    ComboBox1.SelectedIndex = 5
                Case _Option.修改
                    Me.Text = "修改"
                    TableLayoutPanel1.Visible = True
                    TableLayoutPanel2.Visible = False
                    TableLayoutPanel1.Dock = DockStyle.Fill
                    ' The type-to-index mapping is the same as in the English branch. Types from
                    ' DJ_Out onward are searched by CmdStr text, so the list must contain the
                    ' Chinese command names while this language is active.
                    Select Case True
                        Case TypeOf (Obj) Is Dispensing.DJ_Init
                            ComboBox1.SelectedIndex = 0
                        Case TypeOf (Obj) Is Dispensing.DJ_SetMoveSelect
                            ComboBox1.SelectedIndex = 1
                        Case TypeOf (Obj) Is Dispensing.DJ_Move
                            ComboBox1.SelectedIndex = 2
                        Case TypeOf (Obj) Is Dispensing.DJ_Start
                            ComboBox1.SelectedIndex = 3
                        Case TypeOf (Obj) Is Dispensing.DJ_End
                            ComboBox1.SelectedIndex = 4
                        Case TypeOf (Obj) Is Dispensing.DJ_Line
                            ComboBox1.SelectedIndex = 5
                        Case TypeOf (Obj) Is Dispensing.DJ_GroupLine
                            ComboBox1.SelectedIndex = 6
                        Case TypeOf (Obj) Is Dispensing.DJ_Dot
                            ComboBox1.SelectedIndex = 7
                        Case TypeOf (Obj) Is Dispensing.DJ_Delay
                            ComboBox1.SelectedIndex = 8
                        Case TypeOf (Obj) Is Dispensing.DJ_Actuate
                            ComboBox1.SelectedIndex = 9
                        Case TypeOf (Obj) Is Dispensing.DJ_Out
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(10) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            ' The message is in Chinese and fires when the loop found no item
                            ' whose text equals CmdStr(10). The same check repeats for each of the
                            ' following types.
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_In
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(11) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_AxisWait
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(12) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Arc_Pass
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(13) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Arc_Cen
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(14) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Curve
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(15) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Curve_End
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(16) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Annular
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(17) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_AxisRun
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(18) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_AxisStop
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(19) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Vision
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(20) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Calculate
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(21) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_AOI
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(22) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Altimetry
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(23) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Action
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(24) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Array
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(25) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_ArrayEnd
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(26) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Goto
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(27) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Pause
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(28) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Counter
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(29) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_Judge
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(30) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        Case TypeOf (Obj) Is Dispensing.DJ_ProEnd
                            For i = 0 To ComboBox1.Items.Count - 1
                                If ComboBox1.Items(i) = CmdStr(31) Then
                                    ComboBox1.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                            If (ComboBox1.SelectedIndex = -1) Then
                                MsgBox("ComboBox.Items无此指令!!!")
                            End If
                        ' An unrecognised Obj type reports an error in Chinese and asks the form
                        ' to close. As in the English branch, EX still follows.
                        Case Else
                            MsgBox("未知的指令!!!")
                            Me.Close()
                    End Select
                    ' Advances the Modify wizard to the second panel through EX's first stage,
                    ' just as in the English branch.
                    EX()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs EX for each press of Button1 and turns any exception into a message box, titled in the
    ''' current language. An exception leaves the form open in whichever stage it had reached.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' If Data_update throws during stage one, the panels are not swapped and the button
            ' keeps its "Next" text, so the user can press again. If a type's EX throws during
            ' stage two, DialogResult is not set and the form stays open.
            EX()
        Catch ex As Exception
            If (SysLanguage = LanguageEnum.英文) Then
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "message")
            Else
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "信息")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Button1.Text is the only state of the two-step wizard. "下一步"/"Next" means the first stage is
    ''' due, and "完成"/"Complete" means the second. Any other text makes the call do nothing. Both
    ''' language spellings are accepted whatever SysLanguage is, so the state survives a language
    ''' switch.
    ''' </summary>
    Private Sub EX()
        ' First stage: load the chosen instruction's data into the fields, then show the parameter
        ' panel.
        If Button1.Text = "下一步" OrElse Button1.Text = "Next" Then
            ' Runs before the panel swap, so a failing Data_Update leaves the form on
            ' TableLayoutPanel1 with the button unchanged.
            Data_update()
            TableLayoutPanel1.Visible = False
            TableLayoutPanel2.Visible = True
            TableLayoutPanel2.Dock = DockStyle.Fill
            If (SysLanguage = LanguageEnum.英文) Then
                ' Relabelling the button moves the wizard to its second stage. The next press
                ' takes the "Complete" path.
                Button1.Text = "Complete"
            Else
                Button1.Text = "完成"
            End If
            ' Returns without running the second stage, so one press never both fills and commits
            ' the instruction.
            Return
        ElseIf Button1.Text = "完成" OrElse Button1.Text = "Complete" Then
            ' Dispatch uses the visible ComboBox1.Text, not the index. Each case lists the Chinese
            ' and English names at the same CmdStr/CmdStrE position, so either language's text
            ' selects the same DJ_* type.
            Select Case ComboBox1.Text
                Case CmdStr(0), CmdStrE(0)
                    Call DJ_Init.EX(Me)
                Case CmdStr(1), CmdStrE(1)
                    Call DJ_SetMoveSelect.EX(Me)
                Case CmdStr(2), CmdStrE(2)
                    Call DJ_Move.EX(Me)
                Case CmdStr(3), CmdStrE(3)
                    Call DJ_Start.EX(Me)
                Case CmdStr(4), CmdStrE(4)
                    Call DJ_End.EX(Me)
                Case CmdStr(5), CmdStrE(5)
                    Call DJ_Line.EX(Me)
                Case CmdStr(6), CmdStrE(6)
                    Call DJ_GroupLine.EX(Me)
                Case CmdStr(7), CmdStrE(7)
                    Call DJ_Dot.EX(Me)
                Case CmdStr(8), CmdStrE(8)
                    Call DJ_Delay.EX(Me)
                Case CmdStr(9), CmdStrE(9)
                    Call DJ_Actuate.EX(Me)
                Case CmdStr(10), CmdStrE(10)
                    Call DJ_Out.EX(Me)
                Case CmdStr(11), CmdStrE(11)
                    Call DJ_In.EX(Me)
                Case CmdStr(12), CmdStrE(12)
                    Call DJ_AxisWait.EX(Me)
                Case CmdStr(13), CmdStrE(13)
                    Call DJ_Arc_Pass.EX(Me)
                Case CmdStr(14), CmdStrE(14)
                    Call DJ_Arc_Cen.EX(Me)
                Case CmdStr(15), CmdStrE(15)
                    Call DJ_Curve.EX(Me)
                Case CmdStr(16), CmdStrE(16)
                    Call DJ_Curve_End.EX(Me)
                Case CmdStr(17), CmdStrE(17)
                    Call DJ_Annular.EX(Me)
                Case CmdStr(18), CmdStrE(18)
                    Call DJ_AxisRun.EX(Me)
                Case CmdStr(19), CmdStrE(19)
                    Call DJ_AxisStop.EX(Me)
                Case CmdStr(20), CmdStrE(20)
                    Call DJ_Vision.EX(Me)
                    ' After DJ_Vision.EX, Obj is read as a DJ_Vision. A T_Num of 0 or more lets
                    ' the dialog close normally, while a negative value means no template was
                    ' selected.
                    If (CType(Obj, DJ_Vision).T_Num >= 0) Then

                    Else
                        If (SysLanguage = LanguageEnum.英文) Then
                            MsgBox("not selected template", MsgBoxStyle.OkOnly, "message")
                        Else
                            MsgBox("未选定模板", MsgBoxStyle.OkOnly, "信息")

                        End If
                        ' Returning here skips DialogResult.OK and Close, so the user stays on the
                        ' parameter panel and can pick a template.
                        Return
                    End If
                Case CmdStr(21), CmdStrE(21)
                    Call DJ_Calculate.EX(Me)
                Case CmdStr(22), CmdStrE(22)
                    Call DJ_AOI.EX(Me)
                Case CmdStr(23), CmdStrE(23)
                    Call DJ_Altimetry.EX(Me)
                Case CmdStr(24), CmdStrE(24)
                    Call DJ_Action.EX(Me)
                Case CmdStr(25), CmdStrE(25)
                    Call DJ_Array.EX(Me)
                Case CmdStr(26), CmdStrE(26)
                Case CmdStr(27), CmdStrE(27)
                    Call DJ_Goto.EX(Me)
                Case CmdStr(28), CmdStrE(28)
                    Call DJ_Pause.EX(Me)
                Case CmdStr(29), CmdStrE(29)
                    Call DJ_Counter.EX(Me)
                Case CmdStr(30), CmdStrE(30)
                    Call DJ_Judge.EX(Me)
                Case CmdStr(31), CmdStrE(31)
                    Call DJ_ProEnd.EX(Me)
                ' Text that matches no command returns without setting a result or closing.
                ' Nothing is committed, and the form stays open.
                Case Else
                    Return
            End Select
            ' Only a successful stage two reaches this point. The caller can therefore treat
            ' DialogResult.OK as "the instruction was built", and treat any other result as
            ' cancelled.
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Stage-one dispatch. It hands the form to the DJ_* type whose CmdStr or CmdStrE name equals
    ''' ComboBox1.Text, so that type can fill and show its fields. Unlike EX, it has no Case Else,
    ''' so unknown text silently does nothing.
    ''' </summary>
    Private Sub Data_update()
        ' Matches on the same paired CmdStr(n)/CmdStrE(n) names as EX, so a command added to one
        ' Select Case must be added to the other to work in both stages.
        Select Case ComboBox1.Text
            Case CmdStr(0), CmdStrE(0)
                Call DJ_Init.Data_Update(Me)
            Case CmdStr(1), CmdStrE(1)
                Call DJ_SetMoveSelect.Data_Update(Me)
            Case CmdStr(2), CmdStrE(2)
                Call DJ_Move.Data_Update(Me)
            Case CmdStr(3), CmdStrE(3)
                Call DJ_Start.Data_Update(Me)
            Case CmdStr(4), CmdStrE(4)
                Call DJ_End.Data_Update(Me)
            Case CmdStr(5), CmdStrE(5)
                Call DJ_Line.Data_Update(Me)
            Case CmdStr(6), CmdStrE(6)
                Call DJ_GroupLine.Data_Update(Me)
            Case CmdStr(7), CmdStrE(7)
                Call DJ_Dot.Data_Update(Me)
            Case CmdStr(8), CmdStrE(8)
                Call DJ_Delay.Data_Update(Me)
            Case CmdStr(9), CmdStrE(9)
                Call DJ_Actuate.Data_Update(Me)
            Case CmdStr(10), CmdStrE(10)
                Call DJ_Out.Data_Update(Me)
            Case CmdStr(11), CmdStrE(11)
                Call DJ_In.Data_Update(Me)
            Case CmdStr(12), CmdStrE(12)
                Call DJ_AxisWait.Data_Update(Me)
            Case CmdStr(13), CmdStrE(13)
                Call DJ_Arc_Pass.Data_Update(Me)
            Case CmdStr(14), CmdStrE(14)
                Call DJ_Arc_Cen.Data_Update(Me)
            Case CmdStr(15), CmdStrE(15)
                Call DJ_Curve.Data_Update(Me)
            Case CmdStr(16), CmdStrE(16)
                Call DJ_Curve_End.Data_Update(Me)
            Case CmdStr(17), CmdStrE(17)
                Call DJ_Annular.Data_Update(Me)
            Case CmdStr(18), CmdStrE(18)
                Call DJ_AxisRun.Data_Update(Me)
            Case CmdStr(19), CmdStrE(19)
                Call DJ_AxisStop.Data_Update(Me)
            Case CmdStr(20), CmdStrE(20)
                Call DJ_Vision.Data_Update(Me)
            Case CmdStr(21), CmdStrE(21)
                Call DJ_Calculate.Data_Update(Me)
            Case CmdStr(22), CmdStrE(22)
                Call DJ_AOI.Data_Update(Me)
            Case CmdStr(23), CmdStrE(23)
                Call DJ_Altimetry.Data_Update(Me)
            Case CmdStr(24), CmdStrE(24)
                Call DJ_Action.Data_Update(Me)
            Case CmdStr(25), CmdStrE(25)
                Call DJ_Array.Data_Update(Me)
            Case CmdStr(26), CmdStrE(26)
                Call DJ_ArrayEnd.Data_Update(Me)
            Case CmdStr(27), CmdStrE(27)
                Call DJ_Goto.Data_Update(Me)
            Case CmdStr(28), CmdStrE(28)
                Call DJ_Pause.Data_Update(Me)
            Case CmdStr(29), CmdStrE(29)
                Call DJ_Counter.Data_Update(Me)
            Case CmdStr(30), CmdStrE(30)
                Call DJ_Judge.Data_Update(Me)
            Case CmdStr(31), CmdStrE(31)
                Call DJ_ProEnd.Data_Update(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Copies the table's current position into the first-point fields: X into MyNumericUpDown1, Y
    ''' into 2, Z into 3 and A into 14. What is copied depends on the table mode and on the selected
    ''' command. A command or mode that is not listed does nothing, and shows no message.
    ''' </summary>
    Private Sub 导入位置1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入位置1.Click
        If IsNothing(Dis) = False Then
            ' Only the XYZCA, XY and XYZ modes are handled. For any other Dis.Mode the button has
            ' no effect.
            Select Case Dis.Mode

                Case Dispensing.TableMode.XYZCA

                    Select Case ComboBox1.Text
                        ' In XYZCA mode, point import is offered for CmdStr/CmdStrE indices 3, 15,
                        ' 16 and 23. The separate cases for index 2 and for indices 20 and 22
                        ' perform the same copy.
                        Case Dispensing.CmdStr(3), Dispensing.CmdStr(15), CmdStr(16), Dispensing.CmdStr(23), Dispensing.CmdStrE(3), Dispensing.CmdStrE(15), CmdStrE(16), Dispensing.CmdStrE(23)
                            ' Every VB And operand is evaluated, so all positions and Home_OK
                            ' flags are read even after one test fails. In XYZCA mode the
                            ' origin-relative X and Y positions must lie within X_Min..X_Max and
                            ' Y_Min..Y_Max, bounds included. All four axes must report Home_OK,
                            ' but Z is not range-checked here.
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK And Dis.AxisA.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                ' Each stored coordinate is the axis position minus OriginPos,
                                ' minus the MoveOffset entry chosen by MyComboBox1.SelectedIndex.
                                ' For example, with AxisY.Position 80, OriginPos.Y 10 and that
                                ' offset 5, the limit test sees 70 but the field gets 65.
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown3.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                                ' The A axis has no origin term. Only the selected MoveOffset.A
                                ' entry is subtracted, so A.Position 30 with an offset of 2 stores
                                ' 28.
                                Me.MyNumericUpDown14.Value = Dis.AxisA.Position - Dis.MoveOffset.A(MyComboBox1.SelectedIndex)
                            Else
                                ' If a position is out of range or an axis is not homed, the
                                ' message names both causes without saying which one applied. No
                                ' field is changed.
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If
                            End If
                        ' The index 2 command in XYZCA mode uses exactly the same test and the
                        ' same four-axis copy as the case above.
                        Case Dispensing.CmdStr(2), Dispensing.CmdStrE(2)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK And Dis.AxisA.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown3.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown14.Value = Dis.AxisA.Position - Dis.MoveOffset.A(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If


                            End If
                        ' Commands 20 and 22 in XYZCA mode also use the same limit test and copy
                        ' X, Y, Z and A.
                        Case Dispensing.CmdStr(20), CmdStr(22), Dispensing.CmdStrE(20), CmdStrE(22)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK And Dis.AxisA.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown3.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown14.Value = Dis.AxisA.Position - Dis.MoveOffset.A(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If


                            End If
                    End Select
                ' In XY mode only X and Y are tested and copied. MyNumericUpDown3 and 14 are left
                ' as they were.
                Case Dispensing.TableMode.XY
                    Select Case ComboBox1.Text
                        ' XY mode accepts a wider list than XYZCA: indices 3, 5, 6, 7, 13, 15, 16
                        ' and 23. Indices 14, 20, 22 and 2 follow in their own cases with the same
                        ' two-axis behaviour.
                        Case Dispensing.CmdStr(3), Dispensing.CmdStr(5), CmdStr(6), Dispensing.CmdStr(13), CmdStr(15), CmdStr(16), CmdStr(7), CmdStr(23), Dispensing.CmdStrE(3), Dispensing.CmdStrE(5), CmdStrE(6), Dispensing.CmdStrE(13), CmdStrE(15), CmdStrE(16), CmdStrE(7), CmdStrE(23)

                            ' Only the X and Y limits and their Home_OK flags are checked. The Z
                            ' and A axes are not read at all in this mode.
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If


                            End If

                        ' Index 14 gets the same X/Y test and copy as the list above, in a case of
                        ' its own.
                        Case Dispensing.CmdStr(14), Dispensing.CmdStrE(14)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If


                            End If
                        Case Dispensing.CmdStr(20), CmdStr(22), Dispensing.CmdStrE(20), CmdStrE(22)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If


                            End If
                        Case Dispensing.CmdStr(2), Dispensing.CmdStrE(2)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If


                            End If
                    End Select

                ' XYZ mode accepts the same command list as XY mode but adds the third axis. For
                ' most commands it checks Z against Z_Min..Z_Max, requires AxisZ.Home_OK, and
                ' writes Z into MyNumericUpDown3.
                Case Dispensing.TableMode.XYZ
                    Select Case ComboBox1.Text
                        Case Dispensing.CmdStr(3), Dispensing.CmdStr(5), CmdStr(6), Dispensing.CmdStr(13), CmdStr(15), CmdStr(16), CmdStr(7), CmdStr(23), Dispensing.CmdStrE(3), Dispensing.CmdStrE(5), CmdStrE(6), Dispensing.CmdStrE(13), CmdStrE(15), CmdStrE(16), CmdStrE(7), CmdStrE(23)
                            ' Here all three origin-relative positions must fall within their
                            ' limits and all three axes must be homed. For example, Z at 45 with
                            ' OriginPos.Z 5 is tested as 40 against Z_Min..Z_Max.
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.Z_Max >= Dis.AxisZ.Position - Dis.OriginPos.Z And Dis.Z_Min <= Dis.AxisZ.Position - Dis.OriginPos.Z _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown3.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If
                            End If
                        ' In XYZ mode, index 14 is the exception: Z is neither checked nor copied,
                        ' so only MyNumericUpDown1 and 2 change.
                        Case Dispensing.CmdStr(14), Dispensing.CmdStrE(14)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If
                            End If
                        ' Commands 20 and 22 in XYZ mode check and copy all three axes, the same
                        ' as the main list.
                        Case Dispensing.CmdStr(20), CmdStr(22), Dispensing.CmdStrE(20), CmdStrE(22)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.Z_Max >= Dis.AxisZ.Position - Dis.OriginPos.Z And Dis.Z_Min <= Dis.AxisZ.Position - Dis.OriginPos.Z _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown3.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If
                            End If
                        ' The index 2 command in XYZ mode likewise tests X, Y and Z against their
                        ' limits and copies all three.
                        Case Dispensing.CmdStr(2), Dispensing.CmdStrE(2)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.Z_Max >= Dis.AxisZ.Position - Dis.OriginPos.Z And Dis.Z_Min <= Dis.AxisZ.Position - Dis.OriginPos.Z _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK) Then
                                Me.MyNumericUpDown1.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown2.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown3.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If
                            End If
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Copies the current position into the second-point fields: X into MyNumericUpDown8, Y into 9
    ''' and Z into 10. This is offered only for CmdStr/CmdStrE indices 6, 13 and 14, using the same
    ''' origin and MoveOffset subtraction as 导入位置1.
    ''' </summary>
    Private Sub 导入位置2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入位置2.Click
        If IsNothing(Dis) = False Then
            Select Case Dis.Mode
                Case Dispensing.TableMode.XY
                    Select Case ComboBox1.Text
                        ' In XY mode only X and Y are tested and copied into fields 8 and 9. Field
                        ' 10 is untouched.
                        Case Dispensing.CmdStr(6), Dispensing.CmdStr(13), CmdStr(14), Dispensing.CmdStrE(6), Dispensing.CmdStrE(13), CmdStrE(14)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK) Then
                                ' The offset entry is again picked by MyComboBox1.SelectedIndex.
                                ' Both import buttons therefore subtract the same offset for the
                                ' same selection.
                                Me.MyNumericUpDown8.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown9.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If


                            End If
                    End Select
                ' In XYZ mode the Z limits and AxisZ.Home_OK are also required, and Z goes into
                ' MyNumericUpDown10.
                Case Dispensing.TableMode.XYZ
                    Select Case ComboBox1.Text
                        Case Dispensing.CmdStr(6), Dispensing.CmdStr(13), CmdStr(14), Dispensing.CmdStrE(6), Dispensing.CmdStrE(13), CmdStrE(14)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                And Dis.Z_Max >= Dis.AxisZ.Position - Dis.OriginPos.Z And Dis.Z_Min <= Dis.AxisZ.Position - Dis.OriginPos.Z _
                                And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK) Then
                                Me.MyNumericUpDown8.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown9.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown10.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If
                            End If
                    End Select

                ' XYZCA mode performs the same three-axis test and copy as XYZ. Unlike the
                ' first-point import, it does not require AxisA.Home_OK and writes no A value.
                Case Dispensing.TableMode.XYZCA
                    Select Case ComboBox1.Text
                        Case Dispensing.CmdStr(6), Dispensing.CmdStr(13), CmdStr(14), Dispensing.CmdStrE(6), Dispensing.CmdStrE(13), CmdStrE(14)
                            If (Dis.X_Max >= Dis.AxisX.Position - Dis.OriginPos.X And Dis.X_Min <= Dis.AxisX.Position - Dis.OriginPos.X _
                                 And Dis.Y_Max >= Dis.AxisY.Position - Dis.OriginPos.Y And Dis.Y_Min <= Dis.AxisY.Position - Dis.OriginPos.Y _
                                 And Dis.Z_Max >= Dis.AxisZ.Position - Dis.OriginPos.Z And Dis.Z_Min <= Dis.AxisZ.Position - Dis.OriginPos.Z _
                                 And Dis.AxisX.Home_OK And Dis.AxisY.Home_OK And Dis.AxisZ.Home_OK) Then
                                Me.MyNumericUpDown8.Value = Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown9.Value = Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(MyComboBox1.SelectedIndex)
                                Me.MyNumericUpDown10.Value = Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(MyComboBox1.SelectedIndex)
                            Else
                                If (SysLanguage = LanguageEnum.英文) Then
                                    MsgBox("Beyond the current position or the motor not home", MsgBoxStyle.OkOnly, "error")
                                Else
                                    MsgBox("当前位置超范围或电机未归零", MsgBoxStyle.OkOnly, "错误")

                                End If
                            End If
                    End Select
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Clamps Num into the given control's Minimum..Maximum range and returns the result. Values
    ''' inside the range, bounds included, come back unchanged. Num is passed ByRef but never
    ''' written, so the caller's variable keeps its original value.
    ''' </summary>
    Friend Function Checked(ByVal NumericUpDown As MyNumericUpDown, ByRef Num As Double) As Double
        ' Worked case: with Minimum −50 and Maximum 500, Num 620 returns 500, −80 returns −50, and
        ' 120 returns 120.
        Select Case Num
            Case Is > NumericUpDown.Maximum
                Return NumericUpDown.Maximum
            Case Is < NumericUpDown.Minimum
                Return NumericUpDown.Minimum
            Case Else
                Return Num
        End Select
    End Function
End Class
End Namespace
