' Displays a PLC value as read-only, right-aligned text and lets technicians edit the IO remark
' stored for the control's address. A polling caller invokes Read. While the PLC runs, Read
' formats the value through DataShowText from the control's type, show mode, DT type, decimal
' places and address, and enables the control only for users at or above a set level. The
' properties depend on each other: Type and DTType force the DT type for certain data types,
' ShowMode clears decimal places for three modes, and Addr is checked against whatever type is set
' at that moment. A middle click opens a remarks dialog whose result RemarksUpdate writes to the
' IO repository, after which UpdateRemarks is raised.
Imports System.ComponentModel
Imports Garretor.Repositories

Namespace GALVANO
Public Class PLCNumShow
    Inherits TextBox
    ''' <summary>
    ''' Holds the address as returned by DataAddrChecked for the MyType current when Addr was
    ''' assigned; 0 until then.
    ''' </summary>
    Private Myaddr As Integer = 0
    ''' <summary>
    ''' Starts at 2 even though the default mode is decimal, because only the ShowMode setter clears
    ''' it and that setter has not run yet.
    ''' </summary>
    Private MyDecimalPlaces As UShort = 2
    ''' <summary>
    ''' Consulted by the Type and DTType setters to force the DT type, and by the Addr setter to
    ''' validate addresses.
    ''' </summary>
    Private MyType As GALVANO.Module1.Data_Type = GALVANO.Module1.Data_Type.DT
    Private MyDtType As GALVANO.Module1.DT_Type = GALVANO.Module1.DT_Type.U
    Private MyShowMode As GALVANO.Module1.ShowModeEnum = GALVANO.Module1.ShowModeEnum.十进制
    ''' <summary>
    ''' Minimum user level: Read enables the control only while the current User compares greater
    ''' than or equal to this.
    ''' </summary>
    Private MyUser As GALVANO.Module1._User

    ''' <summary>
    ''' Raised with this control as sender after the dialog returns OK and RemarksUpdate returns,
    ''' including when RemarksUpdate caught an error and only showed it.
    ''' </summary>
    Public Event UpdateRemarks(ByVal sender As Object)

    ''' <summary>
    ''' Sets up a display-only box that cannot be edited or reached by Tab, so its text changes only
    ''' through Read or the DecimalPlaces setter.
    ''' </summary>
    Public Sub New()
        Me.TextAlign = HorizontalAlignment.Right
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextAlign = HorizontalAlignment.Right
        '禁止文本编辑
        Me.ReadOnly = True
        '禁用焦点获取
        Me.TabStop = False
    End Sub
    <BrowsableAttribute(True),
        CategoryAttribute("PLC"),
        DescriptionAttribute("显示模式")>
    Public Property ShowMode() As ShowModeEnum
        Get
            Return MyShowMode
        End Get
        Set(ByVal Value As ShowModeEnum)
            MyShowMode = Value

            '纠正小数点，只有浮点数可以有小数，其他的都是0
            Select Case Value
                ' Any mode not listed keeps the current places, so after one of these three the
                ' places stay 0 until DecimalPlaces is set again. For example, 2 places, then
                ' hexadecimal, then any other mode still leaves 0.
                Case ShowModeEnum.十六进制, ShowModeEnum.十进制, ShowModeEnum.二进制
                    MyDecimalPlaces = 0
            End Select
        End Set
    End Property
    ''' <summary>
    ''' 地址
    ''' </summary>
    <CategoryAttribute("PLC"),
  BrowsableAttribute(True),
  DescriptionAttribute("地址")>
    Public Property Addr() As Integer
        Get
            Return Myaddr
        End Get
        Set(ByVal Value As Integer)
            '检查地址是否合法
            Myaddr = DataAddrChecked(Value, MyType)
        End Set
    End Property
    ''' <summary>
    ''' 用户权限
    ''' </summary>
    <BrowsableAttribute(True),
        CategoryAttribute("PLC"),
        DescriptionAttribute("操作用户")>
    Public Property UserNum() As _User
        Get
            Return MyUser
        End Get
        Set(ByVal Value As _User)
            MyUser = Value
        End Set
    End Property
    ''' <summary>
    ''' 小数点位置
    ''' </summary>
    <BrowsableAttribute(True),
        CategoryAttribute("PLC"),
        DescriptionAttribute("小数点")>
    Public Property DecimalPlaces() As UShort
        Get
            Return MyDecimalPlaces
        End Get
        Set(ByVal Value As UShort)
            MyDecimalPlaces = Value
            ' The text is overwritten at once with Format(0, MyDecimalPlaces), so any value shown
            ' earlier is replaced until the next Read.
            Me.Text = Format(0, MyDecimalPlaces)
        End Set
    End Property
    ''' <summary>
    ''' 对应的PLC数据类型
    ''' </summary>
    <BrowsableAttribute(True),
        CategoryAttribute("PLC"),
        DescriptionAttribute("类型")>
    Public Property Type() As GALVANO.Data_Type
        Get
            Return MyType
        End Get
        Set(ByVal Value As GALVANO.Data_Type)
            ' Changing the type does not re-check Addr, which was validated against the previous
            ' type, so Type should be assigned before Addr.
            MyType = Value
            ' Only the listed types force the DT type, and any other type keeps the previous one.
            ' For example, switching from Min (forced to DF) to DT leaves DF in place.
            Select Case MyType
                Case Data_Type.SS, Data_Type.SC, Data_Type.S1, Data_Type.S2, Data_Type.S3
                    MyDtType = DT_Type.U
                Case Data_Type.Min, Data_Type.Max, Data_Type.Axis_Current_Speed, Data_Type.Axis_Encoder, Data_Type.Axis_Position, Data_Type.EncoderPos
                    MyDtType = DT_Type.DF
            End Select
        End Set
    End Property

    ''' <summary>
    ''' DT BY U B DF FOFB
    ''' </summary>
    <BrowsableAttribute(True),
    CategoryAttribute("PLC"),
    DescriptionAttribute("数据类型")>
    Public Property DTType() As DT_Type
        Get
            Return MyDtType
        End Get
        Set(ByVal Value As DT_Type)
            ' The decision uses MyType at the moment of assignment. If DTType is set before Type,
            ' the forcing is judged against the old type, and Type's own setter then re-forces
            ' only its listed types.
            Select Case MyType
                ' Timer and counter values always get U, and the requested value is ignored. The
                ' Type setter does not force anything for these types, so this applies only once
                ' DTType is assigned after Type.
                Case Data_Type.C_SV, Data_Type.C_EV, Data_Type.T_SV, Data_Type.T_EV
                    MyDtType = DT_Type.U
                Case Data_Type.Min, Data_Type.Max, Data_Type.Axis_Current_Speed, Data_Type.Axis_Encoder, Data_Type.Axis_Position, Data_Type.EncoderPos
                    MyDtType = DT_Type.DF
                Case Else
                    MyDtType = Value
            End Select
        End Set
    End Property
    ''' <summary>
    ''' 移除了对于保持型继电器写入标记的处理
    ''' </summary>
    Public Sub Read()
        ' While PLCRun is false nothing changes, so the last shown text and enabled state remain.
        If PLCRun Then
            ' Evaluated on every read, so a change of the logged-in level takes effect at the next
            ' poll.
            Me.Enabled = (User >= MyUser)
            Dim Content As String
            Content = DataShowText(Me.Type, Me.ShowMode, Me.DTType, Me.DecimalPlaces, Me.Addr)
            ' Assigning only on change avoids raising TextChanged and repainting on every poll
            ' while the value is steady.
            If Me.Text <> Content Then Me.Text = Content
        End If
    End Sub

    Private Sub PLCNumShow_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Only a middle click by a user at level 技术员 or above does anything; other clicks and
        ' lower levels are ignored.
        If Int(User) >= Int(_User._技术员) AndAlso e.Button = MouseButtons.Middle Then
            ' The form is created and filled with the stored remark and explanation before the
            ' type is checked. For a type without a case below, it is created and then disposed
            ' without being shown.
            Dim RemarksForm As RemarksEditForm = New RemarksEditForm With {.Remarks = IO_db.Remarks(Type, Addr), .Explain = IO_db.Explain(Type, Addr)}
            Select Case Type
                Case Data_Type.WX
                    ' The format "00#" pads to at least two digits: Addr 5 gives X05, and Addr 123
                    ' gives X123.
                    RemarksForm.Text = "编辑 X" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.WY
                    RemarksForm.Text = "编辑 Y" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.WR
                    RemarksForm.Text = "编辑 R" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.WHR
                    RemarksForm.Text = "编辑 HR" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.WS
                    RemarksForm.Text = "编辑 S" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.T_SV
                    ' Timer and counter titles use the same padding. Their remarks are saved under
                    ' shared T or CT rows by RemarksUpdate, so preset and elapsed entries edit the
                    ' same text.
                    RemarksForm.Text = "编辑 定时器预设值" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.T_EV
                    RemarksForm.Text = "编辑 定时器计数值" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.C_SV
                    RemarksForm.Text = "编辑 计数器预设值" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.C_EV
                    RemarksForm.Text = "编辑 计数器计数值" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.DT
                    ' DT addresses are padded to four digits: Addr 12 gives DT0012.
                    RemarksForm.Text = "DT" & Strings.Format(Addr, "0000") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.WL
                    RemarksForm.Text = "编辑 L" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
                Case Data_Type.LW
                    RemarksForm.Text = "LW" & Strings.Format(Addr, "00#") & " 的注释"
                    If RemarksForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RemarksUpdate(RemarksForm.Remarks, RemarksForm.Explain)
                        RaiseEvent UpdateRemarks(Me)
                    End If
            End Select
            ' Reached for every type, whether or not the dialog was shown.
            RemarksForm.Dispose()
        End If
    End Sub
    ''' <summary>
    '''执行数据更新
    ''' </summary>
    Friend Sub RemarksUpdate(ByVal Remarks As String, ByVal Explain As String)
        ' Any failure from the query, the update or the insert ends in the Catch, including
        ' exceptions surfacing through .Result or .Wait. It is shown and swallowed, so the caller
        ' still raises UpdateRemarks.
        Try
            ' Data types not listed here fall through without any read or write.
            Select Case Type
                Case Data_Type.WX
                    ' Copied into a local so the filter expression compares against a fixed
                    ' Integer and not the property.
                    Dim AddrValue As Integer = Addr
                    ' .Result blocks until the query completes, and Item1 of the returned tuple is
                    ' the row list. Every row matches the same address, so only Tem(0) is changed
                    ' and any further duplicates are left untouched.
                    Dim Tem As IList(Of Io_row) = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "X", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            ' UpdateAsync is waited for, so the method returns only after it
                            ' completes, and its failures reach the Catch. If no row
                            ' exists, a new row is added with text only in the current language's
                            ' slots.
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.X.ToString, "", "", Remarks, Explain)
                        Case Else
                            ' Every language other than English writes the CN fields, and a newly
                            ' added row gets empty EN text.
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.X.ToString, Remarks, Explain, "", "")
                    End Select

                Case Data_Type.WY
                    Dim AddrValue As Integer = Addr
                    ' The literal "Y" in the filter matches Bit_Type.Y.ToString used on insert,
                    ' because an enum's ToString is its member name. The two must stay in step, or
                    ' a later edit will not find the row it added.
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "Y", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.Y.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.Y.ToString, Remarks, Explain, "", "")
                    End Select

                Case Data_Type.WR
                    Dim AddrValue As Integer = Addr
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "R", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.R.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.R.ToString, Remarks, Explain, "", "")
                    End Select

                Case Data_Type.WHR
                    Dim AddrValue As Integer = Addr
                    ' The HR code is two letters, matching Bit_Type.HR.ToString used when adding.
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "HR", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.HR.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.HR.ToString, Remarks, Explain, "", "")
                    End Select

                Case Data_Type.WS
                    Dim AddrValue As Integer = Addr
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "S", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.S.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.S.ToString, Remarks, Explain, "", "")
                    End Select

                Case Data_Type.WL
                    Dim AddrValue As Integer = Addr
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "L", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.L.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.L.ToString, Remarks, Explain, "", "")
                    End Select

                Case Data_Type.DT
                    Dim AddrValue As Integer = Int(Addr)
                    ' DT uses the same lookup and insert pattern as the bit types above, keyed by
                    ' the unpadded address, so the four-digit padding in the dialog title does not
                    ' affect storage.
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "DT", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.DT.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.DT.ToString, Remarks, Explain, "", "")
                    End Select

                Case Data_Type.LW
                    Dim AddrValue As Integer = Int(Addr)
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "LW", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.LW.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.LW.ToString, Remarks, Explain, "", "")
                    End Select

                ' Timer preset, timer elapsed and T_SV1 share one "T" row per address, so editing
                ' any of them overwrites the remark shown for the others.
                Case Data_Type.T_SV, Data_Type.T_SV1, Data_Type.T_EV
                    Dim AddrValue As Integer = Int(Addr)
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "T", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.T.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.T.ToString, Remarks, Explain, "", "")
                    End Select

                ' Counter preset and elapsed values likewise share one "CT" row per address.
                Case Data_Type.C_SV, Data_Type.C_EV
                    Dim AddrValue As Integer = Int(Addr)
                    Dim Tem = IO_db._repository.GetListAsync(Of Io_row)(Function(s) s.Addr = AddrValue AndAlso s.Type = "CT", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    Select Case SysLanguage
                        Case Language.LanguageEnum.英文
                            If Tem.Count > 0 Then Tem(0).R_EN = Remarks : Tem(0).E_EN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.CT.ToString, "", "", Remarks, Explain)
                        Case Else
                            If Tem.Count > 0 Then Tem(0).R_CN = Remarks : Tem(0).E_CN = Explain : IO_db._repository.UpdateAsync(Tem(0), Nothing).Wait() Else IO_db.Add(AddrValue, Bit_Type.CT.ToString, Remarks, Explain, "", "")
                    End Select

            End Select
        Catch ex As Exception
            ' Shows the full exception text, including the stack trace, and does not rethrow.
            MsgBox(ex.ToString)
        End Try
    End Sub


End Class
End Namespace
