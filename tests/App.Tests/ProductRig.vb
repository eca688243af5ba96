Imports System.Drawing
Imports System.Windows.Forms
Imports GALVANO

''' <summary>
''' PLC.Product1 on a shown host form, over what the start builds for the data layer and registers
''' (ControlsRig, on its UI thread), and a way to answer the dialogs an action opens.
''' </summary>
Public Module ProductRig
    Public Host As Form

    Sub Start()
        ControlsRig.Init()
        If PLC.Dis Is Nothing Then PLC.Dis = New List(Of Dispensing)
        If Host Is Nothing Then
            OnUi(Sub()
                     If PLC.NumKeyPad Is Nothing Then PLC.NumKeyPad = New NumKeyPad
                     ' Test IDs are longer than the default two characters.
                     PLC.Product1.ID_Length = 8
                     Host = New Form With {.Size = New Size(900, 650), .Text = "Product", .StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0)}
                     Host.Controls.Add(PLC.Product1)
                     Host.Show()
                     PLC.Product1.Init()
                 End Sub)
        End If
    End Sub

    ''' <summary>Runs Body on the UI thread that owns the forms.</summary>
    Sub OnUi(Body As Action)
        ControlsRig.OnUi(Body)
    End Sub

    ''' <summary>Shows a form (a BKForm with its flags set, ...), runs Body with PLCRun set (as after PLC.Run), closes it.</summary>
    Sub WithForm(Of T As Form)(F As T, Body As Action(Of T))
        OnUi(Sub()
                 ControlsRig.SetRun(True)
                 Try
                     F.Show()
                     Body(F)
                 Finally
                     F.Close()
                     ControlsRig.SetRun(False)
                 End Try
             End Sub)
    End Sub

    Function Tag() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>A DT snapshot of DTSaveNum registers: panel width and length (mm) in registers 0-3.</summary>
    Function Regs(Width As Double, Length As Double) As Byte()
        Dim B(Product.DTSaveNum * 2 - 1) As Byte
        BitConverter.GetBytes(CInt(Width * 1000)).CopyTo(B, 0)
        BitConverter.GetBytes(CInt(Length * 1000)).CopyTo(B, 4)
        Return B
    End Function

    ''' <summary>Creates a product through Product1 and gives its stored row.</summary>
    Function NewProduct(Name As String, ID As String, Width As Double) As Garretor.Repository.Product_row
        PLC.Product1.NewProduct(Name, ID, Regs(Width, 50), New Byte(Product.HRSaveNum * 2 - 1) {}, Now)
        Return PLC.Product_db.Find(Name).Single()
    End Function

    Function Grid(Name As String) As DataGridView
        Return DataRig.Find(Of DataGridView)(PLC.Product1, Name)
    End Function

    Function RowOf(Name As String) As Integer
        Dim G = Grid("PrescriptionDataGridView")
        For i = 0 To G.Rows.Count - 1
            If G.Rows(i).Cells(0).Value?.ToString = Name Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Calls a protected On... method of a control, as its input would.</summary>
    Sub Raise(C As Object, Method As String, e As EventArgs)
        C.GetType().GetMethod(Method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, {e.GetType()}, Nothing).Invoke(C, {e})
    End Sub

    ''' <summary>
    ''' Runs Work while a timer hands each newly shown form to Answer. A form Answer does not take
    ''' (returns False) is closed and its title and texts are returned.
    ''' </summary>
    Function WithDialogs(Work As Action, Answer As Func(Of Form, Boolean)) As List(Of String)
        Dim Seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim Other As New List(Of String)
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F In Application.OpenForms.Cast(Of Form).ToList
                                   If Seen.Contains(F) OrElse Not F.Visible OrElse TypeOf F Is MessgForm Then Continue For
                                   Seen.Add(F)
                                   If Not Answer(F) Then
                                       Other.Add(F.Text & ": " & String.Join(" ", AllTexts(F)))
                                       F.Close()
                                   End If
                               Next
                           End Sub
        T.Start()
        Try
            Work()
        Finally
            T.Stop()
            T.Dispose()
        End Try
        Return Other
    End Function

    ''' <summary>The texts of a form's controls; a message box's text too (Mono paints it).</summary>
    Private Function AllTexts(C As Control) As IEnumerable(Of String)
        Dim Msg = C.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim Own As IEnumerable(Of String) = If(Msg Is Nothing, New String() {}, New String() {CStr(Msg.GetValue(C))})
        Return Own.Concat(C.Controls.Cast(Of Control).SelectMany(Function(x) {x.Text}.Concat(AllTexts(x))))
    End Function

    ''' <summary>Answers the name/ID dialog with Name and ID.</summary>
    Function Mask(Name As String, ID As String) As Func(Of Form, Boolean)
        Return Function(F)
                   Dim M = TryCast(F, MaskForm)
                   If M Is Nothing Then Return False
                   M.Product_Name = Name
                   M.Product_ID = ID
                   M.DialogResult = DialogResult.OK
                   Return True
               End Function
    End Function

    ''' <summary>Answers the numeric keypad with Value.</summary>
    Function Keypad(Value As Double) As Func(Of Form, Boolean)
        Return Function(F)
                   Dim K = TryCast(F, NumKeyPad)
                   If K Is Nothing Then Return False
                   K.Display.Text = Value.ToString(Globalization.CultureInfo.InvariantCulture)
                   Return K.Accept()
               End Function
    End Function

    ''' <summary>Types Value into a PLCNumInput as the operator does: click, keypad, OK.</summary>
    Sub Enter(Input As PLCNumInput, Value As Double)
        Dim Left = WithDialogs(Sub() Raise(Input, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)), Keypad(Value))
        If Left.Count > 0 Then Throw New InvalidOperationException(String.Join("; ", Left))
    End Sub
End Module
