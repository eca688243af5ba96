' Manages stored products for a PLC as a WinForms user control; each Product_row holds a name, an
' ID and two byte blobs copied from the PLC's DT registers from 60000 upward and its WHR registers
' from 0 upward. Saving reads those registers into the loaded row (ProductRow) and writes it to
' PLC.Product_db. Loading first saves the outgoing row, then writes the chosen row's blobs back
' into the registers, sets PLC.CurrentID, flags the displays and PLC.SaveBase and asks the camera
' to open its scheme. The product grid's selection drives SelectRow through Checked, which also
' fills the detail boxes, the per-product log grid and a preview drawn from the first four DT
' words. Creating, renaming and deleting keep Product_db, the product log, Dis_db and camera
' schemes in step, raising Start/Complete events around each step.
Imports Garretor.Repository

Namespace GALVANO

Partial Public Class Product
    ''' <summary>
    ''' The product whose data sits in the PLC registers. Init sets it from PLC.CurrentID, each load
    ''' replaces it, and Save and Save1 overwrite its DT and HR blobs with fresh register contents.
    ''' </summary>
    Friend ProductRow As Product_row
    ''' <summary>
    ''' The row behind the current grid selection, looked up by name in Checked and set to Nothing
    ''' when the selection is cleared; delete, rename and the parameterless load all act on it.
    ''' </summary>
    Friend SelectRow As Product_row
    ''' <summary>
    ''' Number of 16-bit DT words saved from DT(60000) upward; Checked draws the preview only when a
    ''' stored DT blob decodes to exactly this many words.
    ''' </summary>
    Private Shared MyDTSaveNum As Integer = 500
    Public Shared Property DTSaveNum As Integer
        Get
            Return MyDTSaveNum
        End Get
        Set(value As Integer)
            ' Negative values are ignored and the previous count stays; 0 is accepted and makes
            ' SaveDT return an empty array.
            If value >= 0 Then MyDTSaveNum = value
        End Set
    End Property
    ''' <summary>
    ''' Number of WHR words saved from WHR(0) upward; unlike DTSaveNum it has no range check on
    ''' assignment.
    ''' </summary>
    Public Shared Property HRSaveNum As Integer = 10
    ''' <summary>
    ''' True while Save or Save1 is running; both clear it in Finally and Save also clears it when
    ''' its prompt is declined, so outside code can poll Saveing.
    ''' </summary>
    Private MySaveing As Boolean
    ReadOnly Property Saveing As Boolean
        Get
            Return MySaveing
        End Get
    End Property
    ''' <summary>
    ''' When False, IDChecked accepts any ID, the ID box is hidden, rename clears the stored ID and
    ''' new products skip the ID uniqueness check.
    ''' </summary>
    Public ID_EN As Boolean = True
    ''' <summary>
    ''' Together with ID_EN, makes 新建_Click and rename refuse an ID already in Product_db; the
    ''' public NewProduct refuses duplicate IDs whenever ID_EN is set, whatever this says.
    ''' </summary>
    Public ProductID_Only As Boolean = True
    ''' <summary>
    ''' Longest ID that IDChecked accepts; the ID box is also sized at 12 pixels per character, so
    ''' the default 2 gives 24 pixels.
    ''' </summary>
    Public ID_Length As Integer = 2
    ''' <summary>
    ''' LRCenPos_EN, UDCenPos_EN and UDNegative_EN choose the origin Checked passes to the preview
    ''' drawing: an axis is centred when its flag is set, otherwise X is 0 and Y is 0, or the full
    ''' height h when UDNegative_EN is set.
    ''' </summary>
    Public LRCenPos_EN As Boolean = True
    Public UDCenPos_EN As Boolean
    Public UDNegative_EN As Boolean
    ''' <summary>
    ''' Enables the picture tab and preview; Init and Product_Resize force it False whenever
    ''' ShowRight_EN is False.
    ''' </summary>
    Public Picture_EN As Boolean = True
    ''' <summary>
    ''' Controls the right-hand TabControl; when False the left panel spans both columns, Checked
    ''' skips filling the log grid and no preview is drawn.
    ''' </summary>
    Public ShowRight_EN As Boolean = True
    Public AutoSave_EN As Boolean = False
    ''' <summary>
    ''' Auto-save period in seconds; the timer interval is this times 1000, so 3600 gives one save
    ''' per hour.
    ''' </summary>
    Public AutoSave_Delay As Integer = 3600
    ''' <summary>
    ''' Chooses whether product log rows store the user's card ID from PLC.FindUserCardID or the
    ''' name parsed from the login, and Init sets the log grid header to match.
    ''' </summary>
    Public UserCardIDShow As Boolean = False
    ''' <summary>
    ''' When False, 新建_Click and 加载_Click show a message and stop, blocking manual creation and
    ''' loading.
    ''' </summary>
    Public Model_ChangeEN As Boolean = True

    ''' <summary>
    ''' Events come in Start/Complete pairs around create (SaveAs), save, load and delete;
    ''' LoadComplete and SaveAsComplete receive the row before and after, and NameChange also
    ''' receives the grid row index.
    ''' </summary>
    Public Event SaveAsStart(Product As Product_row)
    Public Event SaveAsComplete(OldProduct As Product_row, NewProduct As Product_row)
    Public Event SaveStart(Product As Product_row)
    Public Event SaveComplete(Product As Product_row)
    Public Event LoadStart(OldProduct As Product_row)
    Public Event LoadComplete(OldProduct As Product_row, NewProduct As Product_row)
    Public Event DelStart(Product As Product_row)
    Public Event DelComplete(Product As Product_row)
    Public Event NameChange(No As Integer, OldProduct As Product_row, NewProduct As Product_row)

    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Width = 364
        Me.Height = 610
        Anchor = AnchorStyles.None
        TabStop = False
        ' Dock Fill lets the parent size the control once it is placed, so the fixed Width and
        ' Height above only apply before docking.
        Dock = DockStyle.Fill
    End Sub
    ''' <summary>
    ''' Optional confirmation hooks run before create, delete, manual load and rename respectively;
    ''' a hook that returns False cancels the action, and Nothing skips the check.
    ''' </summary>
    Public NewAffirm As Affirm
    Public DeleteAffirm As Affirm
    Public LoadAffirm As Affirm
    Public ChangeAffirm As Affirm
    Delegate Function Affirm() As Boolean
    ''' <summary>
    ''' Friend save entry point that defaults to Save1, the prompt-free save which leaves the
    ''' buttons and the product log untouched.
    ''' </summary>
    Friend ProductSave As ProductSaveDelegate = AddressOf Save1
    Friend Delegate Sub ProductSaveDelegate()
    ''' <summary>
    ''' The SetXAuthority methods pass an access level to the UserNum of the matching control; the
    ''' name authority covers both the name and ID boxes because double-clicking either opens the
    ''' rename dialog.
    ''' </summary>
    Public Sub SetNewAuthority(Authority As _User)
        新建.UserNum = Authority
    End Sub
    Public Sub SetLoadAuthority(Authority As _User)
        加载.UserNum = Authority
    End Sub
    Public Sub SetDelAuthority(Authority As _User)
        删除.UserNum = Authority
    End Sub
    Public Sub SetNameTextBoxAuthority(Authority As _User)
        MyTextBox_1.UserNum = Authority
        MyTextBox_4.UserNum = Authority
    End Sub
    ''' <summary>
    ''' Sets ProductRow, fills the product grid and applies layout, auto-save and log header
    ''' settings. Save, 删除_Click and the load paths read ProductRow, so it is filled here when
    ''' PLC.CurrentID is non-zero; 0 leaves it unset.
    ''' </summary>
    Public Sub Init()
        Try
            If PLC.CurrentID <> 0 Then
                Dim Rows = PLC.Product_db.Find(PLC.CurrentID)
                If Rows.Count > 0 Then
                    ProductRow = Rows.Item(0)
                End If
            End If
            ' Grid rows carry only name and ID; Checked later resolves the full row by the name in
            ' column 0, so the first row with a repeated name wins.
            Dim Rows1 = PLC.Product_db.Find_ID_OrderBy
            PrescriptionDataGridView.Rows.Clear()
            For i = 0 To Rows1.Count - 1
                Dim index = PrescriptionDataGridView.Rows.Add()
                PrescriptionDataGridView.Rows(index).Cells(0).Value = Rows1.Item(i).ProductName
                PrescriptionDataGridView.Rows(index).Cells(1).Value = Rows1.Item(i).ProductID
            Next
            ' Hiding the right panel also turns Picture_EN off, so no preview is drawn for the
            ' rest of the control's life unless Picture_EN is set again.
            If Not ShowRight_EN Then
                TabControl1.Visible = False
                TableLayoutPanel1.SetColumnSpan(TableLayoutPanel2, 2)
                TableLayoutPanel2.Dock = DockStyle.Fill
                Picture_EN = False
            ElseIf Not Picture_EN Then
                ' Removes the first tab outright, whereas Product_Resize only hides it.
                TabControl1.TabPages.RemoveAt(0)
            End If
            If AutoSave_EN Then
                ' AutoSave_Delay * 1000 is Integer arithmetic, so delays above 2147483 seconds
                ' overflow; VB raises an OverflowException, which this Try shows in a message box.
                Timer1.Interval = AutoSave_Delay * 1000
                Timer1.Start()
            End If
            If UserCardIDShow Then
                ' Header choice matches what AddProductLog stores in the User column for the same
                ' UserCardIDShow setting.
                ProductLogDataGridView.Columns(2).HeaderText = CStr_User
            Else
                ProductLogDataGridView.Columns(2).HeaderText = CStr_UserName
            End If
            MyTextBox_4.Visible = ID_EN
            ' Same sizing rule as FormLanguageChange: 12 pixels per allowed ID character.
            MyTextBox_4.Width = Me.ID_Length * 12

        Catch ex As Exception

            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The getters without an argument forward to their Id overloads with PLC.CurrentID.
    ''' </summary>
    Public Function GetCurrentProduct() As List(Of Garretor.Repository.Product_row)
        Return GetProductByID(PLC.CurrentID)
    End Function
    Public Function GetProductByID(ID As Long) As List(Of Garretor.Repository.Product_row)
        Return PLC.Product_db.Find(ID)
    End Function
    Public Function GetProductByProductID(ProductID As String) As List(Of Garretor.Repository.Product_row)
        Return PLC.Product_db.FindID(ProductID)
    End Function
    Public Function GetProductByName(ProductName As String) As List(Of Garretor.Repository.Product_row)
        Return PLC.Product_db.Find(ProductName)
    End Function
    Public Function GetProductID() As String
        Return GetProductID(PLC.CurrentID)
    End Function
    Public Function GetName() As String
        Return GetName(PLC.CurrentID)
    End Function
    Public Function GetLoadTime() As String
        Return GetLoadTime(PLC.CurrentID)
    End Function
    Public Function GetSaveTime() As String
        Return GetSaveTime(PLC.CurrentID)
    End Function

    Public Function GetDT() As List(Of Bit16_Base)
        Return GetDT(PLC.CurrentID)
    End Function
    Public Function GetHR() As List(Of Bit16_Base)
        Return GetHR(PLC.CurrentID)
    End Function
    ''' <summary>
    ''' Each Id-based getter returns an empty string when Product_db has no row for the Id and
    ''' otherwise reads only the first row found.
    ''' </summary>
    Public Function GetProductID(ID As Long) As String
        Dim row = PLC.Product_db.Find(ID)
        If row.Count = 0 Then Return ""
        Return row(0).ProductID
    End Function


    Public Function GetName(ID As Long) As String
        Dim row = PLC.Product_db.Find(ID)
        If row.Count = 0 Then Return ""
        Return row(0).ProductName
    End Function
    Public Function GetLoadTime(ID As Long) As String
        Dim row = PLC.Product_db.Find(ID)
        If row.Count = 0 Then Return ""
        Return row(0).LoadTime.ToString
    End Function
    Public Function GetSaveTime(ID As Long) As String
        Dim row = PLC.Product_db.Find(ID)
        If row.Count = 0 Then Return String.Empty
        Return row(0).SaveTime.ToString
    End Function

    ''' <summary>
    ''' Splits the stored DT blob into consecutive byte pairs, By(0) first. A 1000-byte blob gives
    ''' 500 words; a trailing odd byte is dropped by the integer division, so 7 bytes give 3 words.
    ''' An unknown Id returns an empty list.
    ''' </summary>
    Public Function GetDT(ID As Long) As List(Of Bit16_Base)
        Dim row = PLC.Product_db.Find(ID)
        Dim DTList As New List(Of Bit16_Base)
        If row.Count > 0 Then
            For i = 0 To row(0).DT.Length \ 2 - 1
                Dim a As Bit16_Base
                a.By(0) = row(0).DT(i * 2 + 0)
                a.By(1) = row(0).DT(i * 2 + 1)
                DTList.Add(a)
            Next
        End If
        Return DTList
    End Function
    ''' <summary>
    ''' Same byte-pair decoding as GetDT, applied to the HR blob.
    ''' </summary>
    Public Function GetHR(ID As Long) As List(Of Bit16_Base)
        Dim row = PLC.Product_db.Find(ID)
        Dim HRList As New List(Of Bit16_Base)
        If row.Count > 0 Then
            For i = 0 To row(0).HR.Length \ 2 - 1
                Dim a As Bit16_Base
                a.By(0) = row(0).HR(i * 2 + 0)
                a.By(1) = row(0).HR(i * 2 + 1)
                HRList.Add(a)
            Next
        End If
        Return HRList
    End Function
    ''' <summary>
    ''' Concatenates the bytes of DTSaveNum registers from DT(60000) upward. LoadDT and GetDT read
    ''' the result back two bytes per register, so a 1000-byte blob restores DT(60000) through
    ''' DT(60499).
    ''' </summary>
    Private Shared Function SaveDT() As Byte()
        Dim BytesListList As New List(Of Byte)
        For i = 0 To DTSaveNum - 1
            BytesListList.AddRange(PLC.DT(60000 + i).Bytes(DT_Type.S))
        Next
        Return BytesListList.ToArray
    End Function
    ''' <summary>
    ''' Writes as many registers as the blob holds rather than DTSaveNum, so a blob saved under a
    ''' different count restores that count of words; an empty blob writes nothing.
    ''' </summary>
    Private Shared Sub LoadDT(Data As Byte())
        For i = 0 To Data.Length \ 2 - 1
            PLC.DT(60000 + i).By(0) = Data(i * 2 + 0)
            PLC.DT(60000 + i).By(1) = Data(i * 2 + 1)
        Next
    End Sub
    ''' <summary>
    ''' Same layout as SaveDT over WHR(0) through WHR(HRSaveNum - 1).
    ''' </summary>
    Private Shared Function SaveHR() As Byte()
        Dim BytesListList As New List(Of Byte)
        For i = 0 To HRSaveNum - 1
            BytesListList.AddRange(PLC.WHR(0 + i).Bytes(DT_Type.S))
        Next
        Return BytesListList.ToArray
    End Function
    ''' <summary>
    ''' Mirror of LoadDT for WHR starting at index 0.
    ''' </summary>
    Private Shared Sub LoadHR(Data As Byte())
        For i = 0 To Data.Length \ 2 - 1
            PLC.WHR(0 + i).By(0) = Data(i * 2 + 0)
            PLC.WHR(0 + i).By(1) = Data(i * 2 + 1)
        Next
    End Sub
    ''' <summary>
    ''' Loads SelectRow into the PLC. When it differs from PLC.CurrentID, Save1 first stores the
    ''' live registers into the outgoing ProductRow; running LoadDT first would overwrite those
    ''' values before they were kept. Loading the product that is already current skips that save,
    ''' so its stored blobs replace whatever the registers hold.
    ''' </summary>
    Private Sub Prescription_load()

        Try
            If PrescriptionDataGridView.SelectedRows.Count = 0 Then Exit Sub
            If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
            ' Fetches the row by SelectRow.Id; if it no longer exists the method returns with
            ' nothing changed.
            Dim Rows = PLC.Product_db.Find(SelectRow.Id)
            If Rows.Count = 0 Then Exit Sub
            ' Both branches run the same steps and differ only in the language of the log text.
            Select Case SysLanguage
                Case LanguageEnum.英文
                    If Rows.Item(0).Id <> PLC.CurrentID Then
                        Save1()
                        ' The entry is written after Save1, so it records the blobs just captured
                        ' from the registers.
                        AddProductLog("Prepare save " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    End If
                    ProductRow = Rows.Item(0)
                    LoadDT(ProductRow.DT)
                    LoadHR(ProductRow.HR)

                    ' PLC.CurrentID changes only inside this branch, so the same comparison still
                    ' separates a switch from a reload.
                    If Rows.Item(0).Id <> PLC.CurrentID Then
                        PLC.CurrentID = ProductRow.Id
                        AddProductLog("Model switch " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    Else
                        AddProductLog("Model not switch " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    End If
                Case Else
                    If Rows.Item(0).Id <> PLC.CurrentID Then
                        Save1()
                        AddProductLog("准备保存 " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    End If
                    ProductRow = Rows.Item(0)
                    LoadDT(ProductRow.DT)
                    LoadHR(ProductRow.HR)

                    If Rows.Item(0).Id <> PLC.CurrentID Then
                        PLC.CurrentID = ProductRow.Id
                        AddProductLog("车型切换 " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    Else
                        AddProductLog("车型未切换 " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    End If
            End Select
            ' Stamps LoadTime and writes it back to Product_db, then Checked refreshes the detail
            ' boxes for the selection.
            ProductRow.LoadTime = Now
            MyTextBox_3.Text = ProductRow.LoadTime
            PLC.Product_db.Updata(ProductRow)
            Checked()

            ' Sets every display's UpData flag, asks the camera, when one exists, to open the
            ' scheme for the new Id, and sets SaveBase.ProductUpdata.
            If PLC.Dis.Count > 0 Then
                For i = 0 To PLC.Dis.Count - 1
                    PLC.Dis(i).UpData = True
                Next
            End If
            PLC.Cam?.OpenScheme(PLC.CurrentID, True)
            PLC.SaveBase.ProductUpdata = True

        Catch ex As Exception
            ' Errors are shown here and not rethrown, so a caller such as 加载_Click carries on with
            ' its own steps afterward.
            Select Case SysLanguage
                Case LanguageEnum.英文
                    MessageBox.Show(ex.ToString, "Model Load Err !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    MessageBox.Show(ex.ToString, "车型加载出错！", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

        End Try
    End Sub
    ''' <summary>
    ''' The public loaders look up by Id, by ProductID or by name, use the first match and return
    ''' False when there is none.
    ''' </summary>
    Public Function Prescription_load(ID As Long) As Boolean
        Dim Rows = PLC.Product_db.Find(ID)
        If Rows.Count = 0 Then Return False

        Return Productload(Rows(0))
    End Function
    Public Function Prescription_load(ProductID As String) As Boolean

        Dim Rows = PLC.Product_db.FindID(ProductID)
        If Rows.Count = 0 Then Return False
        Return Productload(Rows(0))
    End Function
    ''' <summary>
    ''' Needs its own name because a String overload already exists for ProductID.
    ''' </summary>
    Public Function Prescription_load1(ProductName As String) As Boolean

        Dim Rows = PLC.Product_db.Find(ProductName)
        If Rows.Count = 0 Then Return False
        Return Productload(Rows(0))
    End Function
    ''' <summary>
    ''' Unlike the parameterless Prescription_load, this always calls Save1 first, even when row is
    ''' already current, and returns False on any exception without a message. OldProduct is cloned
    ''' before Save1, so LoadComplete gets the state from before the save; if ProductRow is Nothing,
    ''' OldProduct is Nothing and Save1 creates a fresh row to receive the registers.
    ''' </summary>
    Private Function Productload(row As Product_row) As Boolean
        Try
            If row Is Nothing Then Return False
            Dim OldProduct = ProductRow?.Clone
            Save1()
            RaiseEvent LoadStart(ProductRow)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    AddProductLog("Prepare save  " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)

                    ' Only after the outgoing row is saved and logged are the new blobs written
                    ' into the registers and PLC.CurrentID switched.
                    ProductRow = row
                    LoadDT(ProductRow.DT)
                    LoadHR(ProductRow.HR)
                    PLC.CurrentID = ProductRow.Id
                    AddProductLog("Model switch " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                Case Else
                    AddProductLog("准备保存 " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)

                    ProductRow = row
                    LoadDT(ProductRow.DT)
                    LoadHR(ProductRow.HR)
                    PLC.CurrentID = ProductRow.Id
                    AddProductLog("车型切换 " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
            End Select

            ProductRow.LoadTime = Now
            MyTextBox_3.Text = ProductRow.LoadTime
            PLC.Product_db.Updata(ProductRow)
            ' Selecting the row with the loaded name raises SelectionChanged, which runs Checked
            ' and refreshes SelectRow.
            For i = 0 To PrescriptionDataGridView.Rows.Count - 1
                If PrescriptionDataGridView.Rows(i).Cells(0).Value = ProductRow.ProductName Then
                    PrescriptionDataGridView.Rows(i).Selected = True
                    Exit For
                End If
            Next
            Checked()
            If PLC.Dis.Count > 0 Then
                For i = 0 To PLC.Dis.Count - 1
                    PLC.Dis(i).UpData = True
                Next
            End If
            PLC.Cam?.OpenScheme(PLC.CurrentID, True)
            PLC.SaveBase.ProductUpdata = True
            RaiseEvent LoadComplete(OldProduct, ProductRow)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Tip = True asks for confirmation and logs a completed save under the login name; Tip =
    ''' False, used by the timer, saves without asking and logs a preparatory save. Exit Sub on a
    ''' declined prompt still passes through Finally, which re-enables the controls and restarts the
    ''' auto-save timer.
    ''' </summary>
    Public Sub Save(Optional Tip As Boolean = True)
        MySaveing = True
        ' Stopping here and restarting in Finally makes the auto-save period count from the end of
        ' each save.
        Timer1.Stop()
        Try
            Select Case SysLanguage
                Case LanguageEnum.英文
                    If Tip AndAlso MsgBox("Save " & ProductRow.ProductName & " Parameter?", MsgBoxStyle.OkCancel, "Warning") <> vbOK Then
                        MySaveing = False
                        Exit Sub
                    End If
                    MessgForm = New MessgForm() With {.str = "Saving..."}
                    MessgForm.Show()
                    MessgForm.Refresh()

                    加载.EEnabled = False
                    当前.EEnabled = False
                    新建.EEnabled = False
                    删除.EEnabled = False
                    PrescriptionDataGridView.Enabled = False
                    ' A missing ProductRow becomes a new row before the registers are captured
                    ' into it.
                    If ProductRow Is Nothing Then ProductRow = New Product_row
                    RaiseEvent SaveStart(ProductRow)

                    ProductRow.DT = SaveDT()
                    ProductRow.HR = SaveHR()
                    ProductRow.SaveTime = Now
                    If Tip Then
                        AddProductLog("Save " & ProductRow.ProductName & " completed", ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    Else
                        AddProductLog("Prepare save " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    End If

                    PLC.Product_db.Updata(ProductRow)
                    ' Runs only with a selection; Checked then shows the new SaveTime in the
                    ' detail boxes.
                    If PrescriptionDataGridView.SelectedRows.Count > 0 Then Checked()
                    If Tip Then
                        ' PLC.AddLog writes the system log, while AddProductLog writes the
                        ' per-product log keyed by Id.
                        PLC.AddLog(PLC.LoginName & " 保存 " & ProductRow.ProductName & " parameter", PLC.ProgramNum)
                    Else
                        PLC.AddLog("Prepare save " & ProductRow.ProductName, PLC.ProgramNum)
                    End If
                    RaiseEvent SaveComplete(ProductRow)
                Case Else
                    If Tip AndAlso MsgBox("保存 " & ProductRow.ProductName & " 参数,是否继续? ", MsgBoxStyle.OkCancel, "警告") <> vbOK Then
                        MySaveing = False
                        Exit Sub
                    End If
                    MessgForm = New MessgForm() With {.str = "保存中..."}
                    MessgForm.Show()
                    MessgForm.Refresh()

                    加载.EEnabled = False
                    当前.EEnabled = False
                    新建.EEnabled = False
                    删除.EEnabled = False
                    PrescriptionDataGridView.Enabled = False
                    If ProductRow Is Nothing Then ProductRow = New Product_row
                    RaiseEvent SaveStart(ProductRow)

                    ProductRow.DT = SaveDT()
                    ProductRow.HR = SaveHR()
                    ProductRow.SaveTime = Now
                    PLC.Product_db.Updata(ProductRow)
                    If Tip Then
                        AddProductLog("保存 " & ProductRow.ProductName & " 完成", ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    Else
                        AddProductLog("准备保存 " & ProductRow.ProductName, ProductRow.Id, ProductRow.DT, ProductRow.HR)
                    End If

                    If PrescriptionDataGridView.SelectedRows.Count > 0 Then Checked()
                    If Tip Then
                        PLC.AddLog(PLC.LoginName & " 保存 " & ProductRow.ProductName & " 参数", PLC.ProgramNum)
                    Else
                        PLC.AddLog("准备保存 " & ProductRow.ProductName, PLC.ProgramNum)
                    End If
                    RaiseEvent SaveComplete(ProductRow)
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            加载.EEnabled = PrescriptionDataGridView.SelectedRows.Count > 0
            当前.EEnabled = True
            新建.EEnabled = True
            删除.EEnabled = True
            PrescriptionDataGridView.Enabled = True
            MySaveing = False
            ' MessgForm is a field, so this closes whichever progress form was stored there last.
            If MessgForm IsNot Nothing Then MessgForm.Close()
            If AutoSave_EN Then
                Timer1.Interval = AutoSave_Delay * 1000
                Timer1.Start()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves without a prompt, product log entry or button disabling; only the product grid is
    ''' locked during the capture. Both load paths run it before switching products.
    ''' </summary>
    Public Sub Save1()
        MySaveing = True
        Try
            Timer1.Stop()
            Select Case SysLanguage
                Case LanguageEnum.英文
                    MessgForm = New MessgForm() With {.str = "Saving..."}
                    MessgForm.Show()
                    MessgForm.Refresh()

                    PrescriptionDataGridView.Enabled = False
                    If ProductRow Is Nothing Then ProductRow = New Product_row
                    RaiseEvent SaveStart(ProductRow)
                    ProductRow.DT = SaveDT()
                    ProductRow.HR = SaveHR()
                    ProductRow.SaveTime = Now
                    PLC.Product_db.Updata(ProductRow)
                    PrescriptionDataGridView.Enabled = True
                    RaiseEvent SaveComplete(ProductRow)
                Case Else
                    MessgForm = New MessgForm() With {.str = "保存中..."}
                    MessgForm.Show()
                    MessgForm.Refresh()

                    PrescriptionDataGridView.Enabled = False
                    If ProductRow Is Nothing Then ProductRow = New Product_row
                    RaiseEvent SaveStart(ProductRow)
                    ProductRow.DT = SaveDT()
                    ProductRow.HR = SaveHR()
                    ProductRow.SaveTime = Now
                    PLC.Product_db.Updata(ProductRow)
                    PrescriptionDataGridView.Enabled = True
                    RaiseEvent SaveComplete(ProductRow)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            MySaveing = False
            If MessgForm IsNot Nothing Then MessgForm.Close()
            If AutoSave_EN Then
                Timer1.Interval = AutoSave_Delay * 1000
                Timer1.Start()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates a product from supplied blobs and date instead of the live registers. An ID failing
    ''' IDChecked, an empty name, a name equal to My_DefaultChanged_Str or a duplicate makes it
    ''' return without a message.
    ''' </summary>
    Public Sub NewProduct(Product_Name As String, Product_ID As String, DT_Data As Byte(), HR_Data As Byte(), SaveDate As Date)
        Try

            If IDChecked(Product_ID) And Product_Name.Length > 0 And Product_Name <> My_DefaultChanged_Str Then
                If PLC.Product_db.Find(Product_Name).Count > 0 Then Exit Sub
                If ID_EN Then If PLC.Product_db.FindID(Product_ID).Count > 0 Then Exit Sub
                RaiseEvent SaveAsStart(ProductRow)
                Dim NewProduct = New Product_row With {.Current = False, .SaveTime = SaveDate, .ProductName = Product_Name, .ProductID = Product_ID, .DT = DT_Data, .HR = HR_Data}
                MessgForm = New MessgForm() With {.str = "处理中..."}
                MessgForm.Show()
                MessgForm.Refresh()
                PLC.Product_db.Add(NewProduct)
                ' Adding and selecting the row raises SelectionChanged, which runs Checked on the
                ' new product.
                Dim index = PrescriptionDataGridView.Rows.Add()
                PrescriptionDataGridView.Rows(index).Cells(0).Value = NewProduct.ProductName
                PrescriptionDataGridView.Rows(index).Cells(1).Value = NewProduct.ProductID
                PrescriptionDataGridView.Rows(index).Selected = True
                ' Everything keyed by NewProduct.Id runs after Product_db.Add.
                PLC.ProductLog_db.Del_Overdue()
                Dispensing.CopyTo(NewProduct.Id)
                If PLC.Dis.Count > 0 Then
                    For i = 0 To PLC.Dis.Count - 1
                        PLC.Dis(i).ReadXml(True)
                    Next
                End If
                ' With PLC.Cam Nothing the ?. yields Nothing, which VB's string = treats as equal
                ' to "", so the CreateScheme branch is taken and its ?. call is skipped as well.
                If PLC.Cam?.GetCurrentProduct() = "" Then
                    PLC.Cam?.CreateScheme(NewProduct.Id)
                Else
                    PLC.Cam?.CloneScheme(NewProduct.Id)
                End If
                加载.EEnabled = False
                当前.EEnabled = False
                新建.EEnabled = False
                删除.EEnabled = False
                PrescriptionDataGridView.Enabled = False
                Checked()
                AddProductLog("新建车型 " & NewProduct.ProductName, NewProduct.Id, NewProduct.DT, NewProduct.HR)
                PLC.AddLog(PLC.LoginName & " 新建车型 " & NewProduct.ProductName & ",若没有操作新建车型,请系统管理员注意!", PLC.ProgramNum)

                RaiseEvent SaveAsComplete(ProductRow, NewProduct)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            加载.EEnabled = PrescriptionDataGridView.SelectedRows.Count > 0
            当前.EEnabled = True
            新建.EEnabled = True
            删除.EEnabled = True
            PrescriptionDataGridView.Enabled = True
            If MessgForm IsNot Nothing Then MessgForm.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Creates a product from the current register values. Nothing happens unless PLC.PLCRun is
    ''' True; NewAffirm and Model_ChangeEN can then cancel. The name must be unused, and the ID too
    ''' when both ID_EN and ProductID_Only are set.
    ''' </summary>
    Private Sub 新建_Click(sender As Object, e As EventArgs) Handles 新建.Click
        Dim mask = New MaskForm
        If PLC.PLCRun Then
            If NewAffirm IsNot Nothing AndAlso Not NewAffirm.Invoke() Then Exit Sub
            Select Case SysLanguage
                Case LanguageEnum.英文
                    If Not Model_ChangeEN Then
                        MsgBox("Please link!,If not. exit !")
                        Exit Sub
                    End If
                    Try
                        mask.Product_Name = String.Empty
                        mask.Product_ID = String.Empty
                        mask.Text = "Input New Model Name And ID"
                        ' Exit Sub inside this Try still reaches Finally, which disposes the
                        ' dialog and re-enables the controls.
                        If mask.ShowDialog = DialogResult.OK Then
                            If IDChecked(mask.Product_ID) And mask.Product_Name.Length > 0 And mask.Product_Name <> My_DefaultChanged_Str Then
                                If PLC.Product_db.Find(mask.Product_Name).Count > 0 Then
                                    MsgBox("The Model Name Already exists !", MsgBoxStyle.OkOnly, "Warning")
                                    Exit Sub
                                End If
                                If ID_EN AndAlso ProductID_Only Then
                                    If PLC.Product_db.FindID(mask.Product_ID).Count > 0 Then
                                        MsgBox("The Model ID Already exists !", MsgBoxStyle.OkOnly, "Warning")
                                        Exit Sub
                                    End If
                                End If
                                RaiseEvent SaveAsStart(ProductRow)
                                ' SaveDT and SaveHR snapshot the registers at this moment, so the
                                ' new product starts as a copy of the live settings.
                                Dim NewProduct = New Product_row With {.Current = False, .SaveTime = Now, .ProductName = mask.Product_Name, .ProductID = mask.Product_ID, .DT = SaveDT(), .HR = SaveHR()}

                                MessgForm = New MessgForm() With {.str = "Processing..."}

                                MessgForm.Show()
                                MessgForm.Refresh()

                                PLC.Product_db.Add(NewProduct)
                                Dim index = PrescriptionDataGridView.Rows.Add()
                                PrescriptionDataGridView.Rows(index).Cells(0).Value = NewProduct.ProductName
                                PrescriptionDataGridView.Rows(index).Cells(1).Value = NewProduct.ProductID
                                PrescriptionDataGridView.Rows(index).Selected = True
                                PLC.ProductLog_db.Del_Overdue()
                                Dispensing.CopyTo(NewProduct.Id)
                                If PLC.Dis.Count > 0 Then
                                    For i = 0 To PLC.Dis.Count - 1
                                        PLC.Dis(i).ReadXml(True)
                                    Next
                                End If
                                If PLC.Cam?.GetCurrentProduct() = "" Then
                                    PLC.Cam?.CreateScheme(NewProduct.Id)
                                Else
                                    PLC.Cam?.CloneScheme(NewProduct.Id)
                                End If
                                加载.EEnabled = False
                                当前.EEnabled = False
                                新建.EEnabled = False
                                删除.EEnabled = False
                                PrescriptionDataGridView.Enabled = False
                                Checked()
                                AddProductLog("New Model " & NewProduct.ProductName, NewProduct.Id, NewProduct.DT, NewProduct.HR)
                                PLC.AddLog(PLC.LoginName & " Create new Model " & NewProduct.ProductName & ", if not. exit !", PLC.ProgramNum)
                                RaiseEvent SaveAsComplete(ProductRow, NewProduct)
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    Finally
                        mask.Dispose()
                        加载.EEnabled = PrescriptionDataGridView.SelectedRows.Count > 0
                        当前.EEnabled = True
                        新建.EEnabled = True
                        删除.EEnabled = True
                        PrescriptionDataGridView.Enabled = True
                        If MessgForm IsNot Nothing Then MessgForm.Close()
                    End Try
                Case Else
                    If Not Model_ChangeEN Then
                        MsgBox("请联机!,若没有操作新建车型,请系统管理员注意!")
                        Exit Sub
                    End If
                    Try

                        mask.Product_Name = String.Empty
                        mask.Product_ID = String.Empty
                        mask.Text = "请输入新建车型名称及ID"
                        If mask.ShowDialog = DialogResult.OK Then
                            If IDChecked(mask.Product_ID) And mask.Product_Name.Length > 0 And mask.Product_Name <> My_DefaultChanged_Str Then
                                If PLC.Product_db.Find(mask.Product_Name).Count > 0 Then
                                    MsgBox("车型名已存在!", MsgBoxStyle.OkOnly, "警告")
                                    Exit Sub
                                End If
                                If ID_EN AndAlso ProductID_Only Then
                                    If PLC.Product_db.FindID(mask.Product_ID).Count > 0 Then
                                        MsgBox("车型ID已存在!", MsgBoxStyle.OkOnly, "警告")
                                        Exit Sub
                                    End If
                                End If
                                Dim NewProduct = New Product_row With {.Current = False, .SaveTime = Now, .ProductName = mask.Product_Name, .ProductID = mask.Product_ID, .DT = SaveDT(), .HR = SaveHR()}
                                RaiseEvent SaveAsStart(ProductRow)
                                MessgForm = New MessgForm() With {.str = "处理中..."}
                                MessgForm.Show()
                                MessgForm.Refresh()

                                PLC.Product_db.Add(NewProduct)
                                Dim index = PrescriptionDataGridView.Rows.Add()
                                PrescriptionDataGridView.Rows(index).Cells(0).Value = NewProduct.ProductName
                                PrescriptionDataGridView.Rows(index).Cells(1).Value = NewProduct.ProductID
                                PrescriptionDataGridView.Rows(index).Selected = True
                                PLC.ProductLog_db.Del_Overdue()
                                Dispensing.CopyTo(NewProduct.Id)
                                If PLC.Dis.Count > 0 Then
                                    For i = 0 To PLC.Dis.Count - 1
                                        PLC.Dis(i).ReadXml(True)
                                    Next
                                End If
                                If PLC.Cam?.GetCurrentProduct() = "" Then
                                    PLC.Cam?.CreateScheme(NewProduct.Id)
                                Else
                                    PLC.Cam?.CloneScheme(NewProduct.Id)
                                End If
                                加载.EEnabled = False
                                当前.EEnabled = False
                                新建.EEnabled = False
                                删除.EEnabled = False
                                PrescriptionDataGridView.Enabled = False
                                Checked()
                                AddProductLog("新建车型 " & NewProduct.ProductName, NewProduct.Id, NewProduct.DT, NewProduct.HR)
                                PLC.AddLog(PLC.LoginName & " 新建车型 " & NewProduct.ProductName & ",若没有操作新建车型,请系统管理员注意!", PLC.ProgramNum)
                                RaiseEvent SaveAsComplete(ProductRow, NewProduct)
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    Finally
                        mask.Dispose()
                        加载.EEnabled = PrescriptionDataGridView.SelectedRows.Count > 0
                        当前.EEnabled = True
                        新建.EEnabled = True
                        删除.EEnabled = True
                        PrescriptionDataGridView.Enabled = True
                        If MessgForm IsNot Nothing Then MessgForm.Close()
                    End Try
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Moves the grid selection to the loaded product by name; the first match wins when names
    ''' repeat, and a missing ProductRow ends in the Catch message.
    ''' </summary>
    Private Sub 当前_Click(sender As Object, e As EventArgs) Handles 当前.Click
        Try
            For i = 0 To PrescriptionDataGridView.Rows.Count - 1
                If PrescriptionDataGridView.Rows(i).Cells(0).Value = ProductRow.ProductName Then
                    PrescriptionDataGridView.Rows(i).Selected = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes by grid index without confirmation or DeleteAffirm. Index 0 and indexes past the
    ''' last row are ignored. Selecting row Num runs Checked, which sets SelectRow, and the loaded
    ''' product is refused by name.
    ''' </summary>
    Public Sub Del(Num As Integer)
        Try
            If Num = 0 OrElse Num >= PrescriptionDataGridView.Rows.Count Then Exit Sub
            PrescriptionDataGridView.Rows(Num).Selected = True
            If SelectRow.ProductName = ProductRow.ProductName Then Exit Sub
            RaiseEvent DelStart(SelectRow)
            MessgForm = New MessgForm() With {.str = "删除中..."}
            MessgForm.Show()
            MessgForm.Refresh()

            ' Removes the product row, then the camera scheme, the Dis_db rows and the product log
            ' for the same Id, and finally the grid row.
            PLC.Product_db.Del(SelectRow)
            PLC.AddLog(PLC.LoginName & " 删除 " & SelectRow.ProductName & " 车型", PLC.ProgramNum)
            PLC.Cam?.DeleteScheme(SelectRow.Id)
            PLC.Dis_db.Del(SelectRow.Id)
            PLC.ProductLog_db.Del(SelectRow.Id)
            PrescriptionDataGridView.Rows.RemoveAt(PrescriptionDataGridView.SelectedRows(0).Index)
            RaiseEvent DelComplete(SelectRow)
            ' ProductLogRefresh(True) also reruns the search grid so the deleted name drops out of
            ' it.
            ProductLogRefresh(True)
            Checked()
            PrescriptionDataGridView.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If MessgForm IsNot Nothing Then MessgForm.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Delete from the button: needs a selection, DeleteAffirm, a name other than the loaded
    ''' product's and an OK answer, then performs the same cleanup as Del.
    ''' </summary>
    Private Sub 删除_Click(sender As Object, e As EventArgs) Handles 删除.Click
        If PrescriptionDataGridView.SelectedRows.Count = 0 Then Exit Sub
        If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
        Select Case SysLanguage
            Case LanguageEnum.英文
                Try
                    If DeleteAffirm IsNot Nothing AndAlso Not DeleteAffirm.Invoke() Then Exit Sub
                    If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value = ProductRow.ProductName Then
                        MessageBox.Show("Please Load Else Model,then Delete This Model !", "警告")
                        Exit Sub
                    End If
                    If MsgBox("Delete " & PrescriptionDataGridView.SelectedRows(0).Cells(0).Value & " ?", MsgBoxStyle.OkCancel, "Warning") = vbOK Then
                        RaiseEvent DelStart(SelectRow)
                        MessgForm = New MessgForm() With {.str = "Delete Model"}
                        MessgForm.Show()
                        MessgForm.Refresh()

                        PLC.Product_db.Del(SelectRow)
                        PLC.AddLog(PLC.LoginName & " 删除 " & SelectRow.ProductName & " 车型", PLC.ProgramNum)
                        PLC.Cam?.DeleteScheme(SelectRow.Id)
                        PLC.Dis_db.Del(SelectRow.Id)
                        PLC.ProductLog_db.Del(SelectRow.Id)
                        PrescriptionDataGridView.Rows.RemoveAt(PrescriptionDataGridView.SelectedRows(0).Index)
                        RaiseEvent DelComplete(SelectRow)
                        ProductLogRefresh(True)
                        Checked()
                        PrescriptionDataGridView.Enabled = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    If MessgForm IsNot Nothing Then MessgForm.Close()
                End Try
            Case Else
                Try
                    If DeleteAffirm IsNot Nothing AndAlso Not DeleteAffirm.Invoke() Then Exit Sub
                    If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value = ProductRow.ProductName Then
                        MessageBox.Show("请先加载其它车型,才能删除该车型!", "警告")
                        Exit Sub
                    End If
                    If MsgBox("删除 " & PrescriptionDataGridView.SelectedRows(0).Cells(0).Value & " 车型,是否继续? ", MsgBoxStyle.OkCancel, "警告") = vbOK Then
                        RaiseEvent DelStart(SelectRow)
                        MessgForm = New MessgForm() With {.str = "删除中..."}
                        MessgForm.Show()
                        MessgForm.Refresh()

                        PLC.Product_db.Del(SelectRow)
                        PLC.AddLog(PLC.LoginName & " 删除 " & SelectRow.ProductName & " 车型", PLC.ProgramNum)
                        PLC.Cam?.DeleteScheme(SelectRow.Id)
                        PLC.Dis_db.Del(SelectRow.Id)
                        PLC.ProductLog_db.Del(SelectRow.Id)
                        PrescriptionDataGridView.Rows.RemoveAt(PrescriptionDataGridView.SelectedRows(0).Index)
                        RaiseEvent DelComplete(SelectRow)
                        ProductLogRefresh(True)
                        Checked()
                        PrescriptionDataGridView.Enabled = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    If MessgForm IsNot Nothing Then MessgForm.Close()
                End Try
        End Select

    End Sub
    ''' <summary>
    ''' Manual load of the selected product, gated by PLC.PLCRun, a selection, LoadAffirm,
    ''' Model_ChangeEN and an OK answer. OldProduct is cloned before the switch so LoadComplete can
    ''' report both rows.
    ''' </summary>
    Private Sub 加载_Click(sender As Object, e As EventArgs) Handles 加载.Click
        If PLC.PLCRun = False Then Exit Sub
        If PrescriptionDataGridView.SelectedRows.Count = 0 Then Exit Sub
        If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
        If LoadAffirm IsNot Nothing AndAlso Not LoadAffirm.Invoke() Then Exit Sub
        Select Case SysLanguage
            Case LanguageEnum.英文
                If Not Model_ChangeEN Then
                    MsgBox("Please link!,If not. exit !")
                    Exit Sub
                End If
                Try
                    If MsgBox("Switch to Model:" & SelectRow.ProductName & " ?", MsgBoxStyle.OkCancel, "Warning") = vbOK Then
                        Dim OldProduct = ProductRow?.Clone
                        RaiseEvent LoadStart(ProductRow)
                        加载.EEnabled = False
                        当前.EEnabled = False
                        新建.EEnabled = False
                        删除.EEnabled = False
                        PrescriptionDataGridView.Enabled = False

                        ' Prescription_load shows its own errors without throwing, so the system
                        ' log entry and LoadComplete below still follow it.
                        Prescription_load()

                        MessgForm = New MessgForm() With {.str = "Switcth………"}
                        MessgForm.Show()
                        MessgForm.Refresh()

                        PLC.AddLog(PLC.LoginName & " 加载 " & SelectRow.ProductName & " 车型", PLC.ProgramNum)
                        RaiseEvent LoadComplete(OldProduct, ProductRow)
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    加载.EEnabled = PrescriptionDataGridView.SelectedRows.Count > 0
                    当前.EEnabled = True
                    新建.EEnabled = True
                    删除.EEnabled = True
                    PrescriptionDataGridView.Enabled = True
                    If MessgForm IsNot Nothing Then MessgForm.Close()
                End Try
            Case Else
                If Not Model_ChangeEN Then
                    MsgBox("请联机!,若没有操作加载车型,请系统管理员注意!")
                    Exit Sub
                End If
                Try
                    If MsgBox("是否加载车型 " & SelectRow.ProductName & " ?", MsgBoxStyle.OkCancel, "警告") = vbOK Then
                        Dim OldProduct = ProductRow?.Clone
                        RaiseEvent LoadStart(ProductRow)
                        加载.EEnabled = False
                        当前.EEnabled = False
                        新建.EEnabled = False
                        删除.EEnabled = False
                        PrescriptionDataGridView.Enabled = False

                        Prescription_load()

                        MessgForm = New MessgForm() With {.str = "车型加载中……"}
                        MessgForm.Show()
                        MessgForm.Refresh()

                        PLC.AddLog(PLC.LoginName & " 加载 " & SelectRow.ProductName & " 车型", PLC.ProgramNum)
                        RaiseEvent LoadComplete(OldProduct, ProductRow)
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    加载.EEnabled = PrescriptionDataGridView.SelectedRows.Count > 0
                    当前.EEnabled = True
                    新建.EEnabled = True
                    删除.EEnabled = True
                    PrescriptionDataGridView.Enabled = True
                    If MessgForm IsNot Nothing Then MessgForm.Close()
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Rename dialog for the selected product, opened by double-clicking either the name or the ID
    ''' box. Duplicate checks apply only to a changed name or ID, so keeping a value is allowed. The
    ''' empty Catch ends a failing rename without a message; Finally still disposes the dialog.
    ''' </summary>
    Private Sub MyTextBox_1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MyTextBox_1.MouseDoubleClick, MyTextBox_4.MouseDoubleClick
        If PrescriptionDataGridView.SelectedRows.Count = 0 Then Exit Sub
        If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
        If ChangeAffirm IsNot Nothing AndAlso Not ChangeAffirm.Invoke() Then Exit Sub
        Dim mask = New MaskForm
        Select Case SysLanguage
            Case LanguageEnum.英文
                Try
                    If MyTextBox_1.Text.Length = 0 Then Exit Sub
                    If MyTextBox_1.Text = My_DefaultChanged_Str Then Exit Sub
                    mask.Product_Name = MyTextBox_1.Text
                    mask.Product_ID = MyTextBox_4.Text
                    mask.Text = "Change Model Name And ID"
                    If mask.ShowDialog = DialogResult.OK Then
                        If IDChecked(mask.Product_ID) And mask.Product_Name.Length > 0 Then
                            If mask.Product_Name <> MyTextBox_1.Text AndAlso PLC.Product_db.Find(mask.Product_Name).Count > 0 Then
                                MsgBox("The Model Name Already exists !", MsgBoxStyle.OkOnly, "Warning")
                                Exit Sub
                            End If
                            If ID_EN AndAlso mask.Product_ID <> MyTextBox_4.Text AndAlso ProductID_Only AndAlso PLC.Product_db.FindID(mask.Product_ID).Count > 0 Then
                                MsgBox("The Model ID Already exists !", MsgBoxStyle.OkOnly, "Warning")
                                Exit Sub
                            End If

                            ' Occurrences of My_DefaultChanged_Str in the new name become
                            ' My_ProductChanged_Str; the same string also separates the name and
                            ' ID parts of the log text below.
                            mask.Product_Name = mask.Product_Name.Replace(My_DefaultChanged_Str, My_ProductChanged_Str)
                            If ID_EN Then
                                If MyTextBox_1.Text <> mask.Product_Name Or MyTextBox_4.Text <> mask.Product_ID Then
                                    ' The entry is keyed by SelectRow.Id but carries ProductRow's
                                    ' blobs.
                                    AddProductLog("修改车型 " & MyTextBox_1.Text & " 到 " & mask.Product_Name & My_DefaultChanged_Str & MyTextBox_4.Text & " 到 " & mask.Product_ID, SelectRow.Id, ProductRow.DT, ProductRow.HR)
                                    ProductLogRename(MyTextBox_1.Text, mask.Product_Name)
                                End If

                                MyTextBox_1.Text = mask.Product_Name
                                MyTextBox_4.Text = mask.Product_ID
                            Else
                                If MyTextBox_1.Text <> mask.Product_Name Then
                                    AddProductLog("修改车型 " & MyTextBox_1.Text & " 到 " & mask.Product_Name, SelectRow.Id, ProductRow.DT, ProductRow.HR)
                                    ProductLogRename(MyTextBox_1.Text, mask.Product_Name)
                                End If
                                MyTextBox_1.Text = mask.Product_Name
                                ' Without ID_EN the stored ID is cleared.
                                MyTextBox_4.Text = ""
                            End If
                            ' Cloned before SelectRow changes, so NameChange can report the old
                            ' and new row.
                            Dim OldProduct = SelectRow.Clone
                            SelectRow.ProductName = MyTextBox_1.Text
                            SelectRow.ProductID = MyTextBox_4.Text

                            PrescriptionDataGridView.Rows(PrescriptionDataGridView.SelectedRows(0).Index).Cells(0).Value = SelectRow.ProductName
                            PrescriptionDataGridView.Rows(PrescriptionDataGridView.SelectedRows(0).Index).Cells(1).Value = SelectRow.ProductID
                            PLC.Product_db.Updata(SelectRow)
                            ' Keeps the loaded row in step when the renamed product is the current
                            ' one, so the next save writes the new name.
                            If ProductRow.Id = SelectRow.Id Then
                                ProductRow.ProductName = SelectRow.ProductName
                                ProductRow.ProductID = SelectRow.ProductID
                            End If

                            RaiseEvent NameChange(PrescriptionDataGridView.SelectedRows(0).Index, OldProduct, SelectRow)
                        End If
                    End If
                Catch ex As Exception

                Finally
                    mask.Dispose()

                End Try
            Case Else
                Try
                    If MyTextBox_1.Text.Length = 0 Then Exit Sub
                    If MyTextBox_1.Text = My_DefaultChanged_Str Then Exit Sub
                    mask.Product_Name = MyTextBox_1.Text
                    mask.Product_ID = MyTextBox_4.Text
                    mask.Text = "修改车型名及ID"
                    If mask.ShowDialog = DialogResult.OK Then
                        If IDChecked(mask.Product_ID) And mask.Product_Name.Length > 0 Then
                            If mask.Product_Name <> MyTextBox_1.Text AndAlso PLC.Product_db.Find(mask.Product_Name).Count > 0 Then
                                MsgBox("车型名已存在!", MsgBoxStyle.OkOnly, "警告")
                                Exit Sub
                            End If
                            If ID_EN AndAlso mask.Product_ID <> MyTextBox_4.Text AndAlso ProductID_Only AndAlso PLC.Product_db.FindID(mask.Product_ID).Count > 0 Then
                                MsgBox("车型ID已存在!", MsgBoxStyle.OkOnly, "警告")
                                Exit Sub
                            End If

                            mask.Product_Name = mask.Product_Name.Replace(My_DefaultChanged_Str, My_ProductChanged_Str)
                            If ID_EN Then
                                If MyTextBox_1.Text <> mask.Product_Name Or MyTextBox_4.Text <> mask.Product_ID Then
                                    AddProductLog("修改车型 " & MyTextBox_1.Text & " 到 " & mask.Product_Name & My_DefaultChanged_Str & MyTextBox_4.Text & " 到 " & mask.Product_ID, SelectRow.Id, ProductRow.DT, ProductRow.HR)
                                    ProductLogRename(MyTextBox_1.Text, mask.Product_Name)
                                End If

                                MyTextBox_1.Text = mask.Product_Name
                                MyTextBox_4.Text = mask.Product_ID
                            Else
                                If MyTextBox_1.Text <> mask.Product_Name Then
                                    AddProductLog("修改车型 " & MyTextBox_1.Text & " 到 " & mask.Product_Name, SelectRow.Id, ProductRow.DT, ProductRow.HR)
                                    ProductLogRename(MyTextBox_1.Text, mask.Product_Name)
                                End If
                                MyTextBox_1.Text = mask.Product_Name
                                MyTextBox_4.Text = ""
                            End If
                            Dim OldProduct = SelectRow.Clone
                            SelectRow.ProductName = MyTextBox_1.Text
                            SelectRow.ProductID = MyTextBox_4.Text

                            PrescriptionDataGridView.Rows(PrescriptionDataGridView.SelectedRows(0).Index).Cells(0).Value = SelectRow.ProductName
                            PrescriptionDataGridView.Rows(PrescriptionDataGridView.SelectedRows(0).Index).Cells(1).Value = SelectRow.ProductID
                            PLC.Product_db.Updata(SelectRow)
                            If ProductRow.Id = SelectRow.Id Then
                                ProductRow.ProductName = SelectRow.ProductName
                                ProductRow.ProductID = SelectRow.ProductID

                            End If

                            RaiseEvent NameChange(PrescriptionDataGridView.SelectedRows(0).Index, OldProduct, SelectRow)
                        End If
                    End If
                Catch ex As Exception

                Finally
                    mask.Dispose()
                End Try
        End Select
    End Sub


    ''' <summary>
    ''' Shows the data error text instead of the grid's default error dialog.
    ''' </summary>
    Private Sub PrescriptionDataGridView_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles PrescriptionDataGridView.DataError
        MessageBox.Show(e.Exception.Message)
    End Sub
    ''' <summary>
    ''' Repeats Init's layout rules on each resize; here the first tab is hidden, not removed.
    ''' </summary>
    Private Sub Product_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If Not ShowRight_EN Then
            TabControl1.Visible = False
            TableLayoutPanel1.SetColumnSpan(TableLayoutPanel2, 2)
            TableLayoutPanel2.Dock = DockStyle.Fill
            Picture_EN = False
        ElseIf Not Picture_EN AndAlso TabControl1.TabPages.Count > 0 Then
            TabControl1.TabPages(0).Visible = False
        End If
    End Sub
    Private Sub Product_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Subscribed on Load so the ID box settings are reapplied after each language change.
        AddHandler Language.FormLanguageChange, AddressOf FormLanguageChange
    End Sub
    Private Sub FormLanguageChange(OldLanguage As LanguageEnum, NewLanguage As LanguageEnum)
        MyTextBox_4.Visible = ID_EN
        MyTextBox_4.Width = Me.ID_Length * 12
    End Sub
    ''' <summary>
    ''' The Delete key deletes only while 删除 is enabled, and, as 删除, refuses the loaded recipe.
    ''' Dis_db and the product log are removed by Id, and DelComplete is
    ''' raised before the log is removed.
    ''' </summary>
    Private Sub PrescriptionDataGridView_KeyDown(sender As Object, e As KeyEventArgs) Handles PrescriptionDataGridView.KeyDown
        If PrescriptionDataGridView.SelectedRows.Count = 0 Then Exit Sub
        If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
        Select Case SysLanguage
            Case LanguageEnum.英文
                Try
                    ' Or evaluates both sides; any key other than Delete, or a disabled 删除, leaves
                    ' before anything is shown.
                    If e.KeyCode <> Keys.Delete Or Not 删除.Enabled Then Exit Sub
                    If SelectRow.ProductName = ProductRow.ProductName Then
                        MessageBox.Show("Please Load Else Model,then Delete This Model !", "警告")
                        Exit Sub
                    End If
                    If MsgBox("Delete " & SelectRow.ProductName & " ?", MsgBoxStyle.OkCancel, "Warning") = vbOK Then
                        RaiseEvent DelStart(SelectRow)
                        MessgForm = New MessgForm() With {.str = "Delete Model"}
                        MessgForm.Show()
                        MessgForm.Refresh()

                        PLC.Product_db.Del(SelectRow)
                        PLC.Dis_db.Del(SelectRow.Id)
                        PLC.AddLog(PLC.LoginName & " 删除 " & SelectRow.ProductName & " 车型", PLC.ProgramNum)
                        RaiseEvent DelComplete(SelectRow)
                        PLC.ProductLog_db.Del(SelectRow.Id)
                        PrescriptionDataGridView.Rows.RemoveAt(PrescriptionDataGridView.SelectedRows(0).Index)
                        ProductLogRefresh(True)
                        Checked()
                        PrescriptionDataGridView.Enabled = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    If MessgForm IsNot Nothing Then MessgForm.Close()
                End Try
            Case Else
                Try
                    If e.KeyCode <> Keys.Delete Or Not 删除.Enabled Then Exit Sub
                    If SelectRow.ProductName = ProductRow.ProductName Then
                        MessageBox.Show("请先加载其它车型,才能删除该车型!", "警告")
                        Exit Sub
                    End If
                    If MsgBox("删除 " & SelectRow.ProductName & " 车型,是否继续? ", MsgBoxStyle.OkCancel, "警告") = vbOK Then
                        RaiseEvent DelStart(SelectRow)
                        MessgForm = New MessgForm() With {.str = "删除中..."}
                        MessgForm.Show()
                        MessgForm.Refresh()

                        PLC.Product_db.Del(SelectRow)
                        PLC.Dis_db.Del(SelectRow.Id)
                        PLC.AddLog(PLC.LoginName & " 删除 " & SelectRow.ProductName & " 车型", PLC.ProgramNum)
                        RaiseEvent DelComplete(SelectRow)
                        PLC.ProductLog_db.Del(SelectRow.Id)
                        PrescriptionDataGridView.Rows.RemoveAt(PrescriptionDataGridView.SelectedRows(0).Index)
                        ProductLogRefresh(True)
                        Checked()
                        PrescriptionDataGridView.Enabled = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    If MessgForm IsNot Nothing Then MessgForm.Close()
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Each character of this string is forbidden in an ID on its own.
    ''' </summary>
    Public Shared ID_ExcludeChar As String = ">"
    Public Shared ID_MaskChar As String = "÷"
    ''' <summary>
    ''' Returns True when ID checks are off; otherwise the ID must be 1 to ID_Length characters long
    ''' and contain no character of ID_ExcludeChar. With ID_Length 2: "A1" passes, "A12" and ""
    ''' fail, and "A&gt;" fails on the default exclusion.
    ''' </summary>
    Public Shared Function IDChecked(ID As String) As Boolean
        ' Settings come from the shared PLC.Product1 instance, not from the instance the call is
        ' made on.
        If Not PLC.Product1.ID_EN Then Return True
        If ID.Length > PLC.Product1.ID_Length Then
            Return False
        ElseIf ID.Length = 0 Then
            Return False
        Else
            For i = 0 To ID_ExcludeChar.Length - 1
                If ID.Contains(ID_ExcludeChar.Substring(i, 1)) Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    ''' <summary>
    ''' Refreshes SelectRow, the detail boxes, the log grid and the preview from the grid selection.
    ''' It does nothing while PictureBox1 is narrower than 1 pixel, so SelectRow and the boxes are
    ''' then not updated. The row is found by the name in column 0; an empty result throws, and
    ''' every exception only clears the image.
    ''' </summary>
    Private Sub Checked()
        Try
            If PictureBox1.Width < 1 Then Exit Sub
            If PrescriptionDataGridView.SelectedRows.Count = 0 Then Exit Sub
            If PrescriptionDataGridView.SelectedRows(0).Cells(0).Value Is Nothing Then Exit Sub
            Dim Rows = PLC.Product_db.Find(PrescriptionDataGridView.SelectedRows(0).Cells(0).Value.ToString)
            SelectRow = Rows(0)

            Dim ImageBMP As New Bitmap(PictureBox1.Width, PictureBox1.Height)


            Dim DTList = GetDT(SelectRow.Id)
            If ShowRight_EN Then
                Dim Logs = PLC.ProductLog_db.Find(SelectRow.Id)
                ProductLogDataGridView.Rows.Clear()
                If Logs.Count > 0 Then
                    For i = 0 To Logs.Count - 1
                        Dim index = ProductLogDataGridView.Rows.Add()
                        ProductLogDataGridView.Rows(index).Cells(0).Value = Logs.Item(i).CreationTime
                        ProductLogDataGridView.Rows(index).Cells(1).Value = Logs.Item(i).Log
                        ProductLogDataGridView.Rows(index).Cells(2).Value = Logs.Item(i).User
                    Next
                End If
            End If
            MyTextBox_1.Text = SelectRow.ProductName
            MyTextBox_4.Text = SelectRow.ProductID
            MyTextBox_6.Text = SelectRow.Id
            MyTextBox_2.Text = SelectRow.SaveTime
            MyTextBox_3.Text = SelectRow.LoadTime
            Dim aa As Bit32_Base
            Dim l As Double
            Dim h As Double
            ' The preview needs a DT blob of exactly DTSaveNum words; words 0-1 and 2-3 each form
            ' a 32-bit value through aa, scaled by 0.001 into the extents l and h.
            If DTList.Count = DTSaveNum Then

                aa.S(0) = DTList.Item(0).S
                aa.S(1) = DTList.Item(1).S
                l = aa.L * 0.001
                aa.S(0) = DTList.Item(2).S
                aa.S(1) = DTList.Item(3).S
                h = aa.L * 0.001

                Dim powx As Double
                ' Scales by the tighter axis with a 20-pixel margin. For width 300, height 400, l
                ' 120 and h 100: 2.5 is below 4, so powx = 280 / 120 ≈ 2.333.
                If PictureBox1.Width / l <= PictureBox1.Height / h Then
                    powx = (PictureBox1.Width - 20) / l
                Else
                    powx = (PictureBox1.Height - 20) / h
                End If

                Dim PointLeftTop As PointF
                ' Centres the outline: with those numbers X = (290 / 2.333 - 120) / 2 ≈ 2.14 and Y
                ' = (390 / 2.333 - 100) / 2 ≈ 33.6, in drawing units.
                PointLeftTop.X = ((PictureBox1.Width - 10) / powx - l) / 2
                PointLeftTop.Y = ((PictureBox1.Height - 10) / powx - h) / 2

                ' Select Case True takes the first flag combination that holds.
                Select Case True
                    Case LRCenPos_EN And UDCenPos_EN
                        CenPos.X = l / 2
                        CenPos.Y = h / 2
                    Case Not LRCenPos_EN And UDCenPos_EN
                        CenPos.X = 0
                        CenPos.Y = h / 2
                    Case LRCenPos_EN And Not UDCenPos_EN
                        CenPos.X = l / 2
                        If UDNegative_EN Then
                            CenPos.Y = h
                        Else
                            CenPos.Y = 0
                        End If
                    Case Else
                        CenPos.X = 0
                        If UDNegative_EN Then
                            CenPos.Y = h
                        Else
                            CenPos.Y = 0
                        End If
                End Select
                ' Zero extents give infinite or NaN Double results rather than an exception, so
                ' the checks on l and h keep those values from reaching Draw_MK.
                If ShowRight_EN And Picture_EN And ImageBMP.Width > 0 And l > 0 And h > 0 Then
                    Panle.Draw_MK(DTList, powx, PointLeftTop, CenPos, ImageBMP, PanelState.Center)
                    PictureBox1.Image = ImageBMP
                Else
                    PictureBox1.Image = Nothing
                End If
            Else
                PictureBox1.Image = Nothing
            End If
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' ProductLogRefresh runs before Checked, so it uses SelectRow as it stood before this
    ''' selection change.
    ''' </summary>
    Private Sub PrescriptionDataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles PrescriptionDataGridView.SelectionChanged

        ProductLogRefresh(False)
        If PrescriptionDataGridView.SelectedRows.Count = 0 Then
            ' An empty selection clears SelectRow, disables loading and deleting and empties the
            ' name, ID and time boxes.
            SelectRow = Nothing
            加载.EEnabled = False
            删除.EEnabled = False
            MyTextBox_1.Text = ""
            MyTextBox_4.Text = ""
            MyTextBox_2.Text = ""
            MyTextBox_3.Text = ""
            Exit Sub
        End If
        加载.EEnabled = True
        删除.EEnabled = True
        Checked()
    End Sub
    ''' <summary>
    ''' Origin chosen in Checked from the LRCenPos_EN, UDCenPos_EN and UDNegative_EN flags and
    ''' passed to Draw_MK.
    ''' </summary>
    Private CenPos As XYPosition
    ''' <summary>
    ''' Shared progress form reference; each operation replaces it and its Finally block closes
    ''' whatever it holds.
    ''' </summary>
    Private MessgForm As MessgForm
    ''' <summary>
    ''' Mirrors a pick in the search results grid onto the main grid by matching names; ?.ToString
    ''' lets empty cells compare as Nothing, and the first match is selected, which triggers the
    ''' main grid's SelectionChanged.
    ''' </summary>
    Private Sub PrescriptionDataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles PrescriptionDataGridView1.SelectionChanged, PrescriptionDataGridView1.CellValueChanged, PrescriptionDataGridView1.CellClick
        If PrescriptionDataGridView1.SelectedRows.Count > 0 Then
            For i = 0 To PrescriptionDataGridView.Rows.Count - 1
                If PrescriptionDataGridView.Rows(i).Cells(0).Value?.ToString = PrescriptionDataGridView1.SelectedRows(0).Cells(0).Value?.ToString Then
                    PrescriptionDataGridView.Rows(i).Selected = True
                    Exit For
                End If

            Next
        End If
    End Sub
    ''' <summary>
    ''' Paints 1-based row numbers into the row header cells (column index -1) of both product
    ''' grids, right-aligned with a 2-pixel inset; Handled stops the default header painting.
    ''' </summary>
    Private Sub PrescriptionDataGridView1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles PrescriptionDataGridView1.CellPainting, PrescriptionDataGridView.CellPainting
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim rect As Rectangle = e.CellBounds
            rect.Inflate(-2, -2)
            ' 绘制行索引  
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, rect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Timer-driven save: no prompt, and the log records a preparatory save.
        Save(False)
    End Sub
    ''' <summary>
    ''' The second parameter is stored as the log's ProductName. Callers pass the product's
    ''' Id. Overdue entries are purged before every add.
    ''' </summary>
    Public Sub AddProductLog(Str As String, ProductName As String, DT As Byte(), HR As Byte())
        Try
            Dim User As String
            If UserCardIDShow Then
                If PLC.LoginName.Contains("_") Then
                    ' Takes the text between the first "_" and the first CStr_User_: for a login
                    ' "ab_cdeX" with CStr_User_ equal to "X", the start is 3 and the length 6 - 2
                    ' - 1 = 3, giving "cde". A login with "_" but no CStr_User_ makes the length
                    ' negative, Substring throws, and the Catch handles it.
                    User = PLC.LoginName.Substring(PLC.LoginName.IndexOf("_") + 1, PLC.LoginName.IndexOf(CStr_User_) - PLC.LoginName.IndexOf("_") - 1)
                Else
                    User = PLC.LoginName
                End If
                Dim LogRow = New ProductLog_row With {
                    .Log = Str,
                    .ProductName = ProductName,
                    .User = PLC.FindUserCardID(User)
                }
                PLC.ProductLog_db.Del_Overdue()
                PLC.ProductLog_db.AddLog(LogRow)
            Else
                If PLC.LoginName.Contains("_") Then
                    User = PLC.LoginName.Substring(PLC.LoginName.IndexOf("_") + 1, PLC.LoginName.IndexOf(CStr_User_) - PLC.LoginName.IndexOf("_") - 1)
                Else
                    User = PLC.LoginName
                End If
                Dim LogRow = New ProductLog_row With {
                    .Log = Str,
                    .ProductName = ProductName,
                    .User = User
                }
                PLC.ProductLog_db.Del_Overdue()
                PLC.ProductLog_db.AddLog(LogRow)
            End If
            ' Refreshes the log grid for the current selection so a new entry for that product
            ' shows at once.
            ProductLogRefresh(False)
        Catch ex As Exception
            ' Errors are shown only to users at level _User.管理员 or above; for others the entry is
            ' dropped silently.
            If PLC.User >= _User.管理员 Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub ProductLogDataGridView_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles ProductLogDataGridView.CellPainting
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim rect As Rectangle = e.CellBounds
            rect.Inflate(-2, -2)
            ' 绘制行索引   
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, rect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If
    End Sub
    Private Sub MyTextBox_5_TextChanged(sender As Object, e As EventArgs) Handles MyTextBox_5.TextChanged
        FindPrescription()
    End Sub
    ''' <summary>
    ''' Rebuilds the search results grid from Product_db.FindStr; an empty search box leaves it
    ''' empty, and the ID column is filled only when the grid has a second column.
    ''' </summary>
    Private Sub FindPrescription()
        PrescriptionDataGridView1.Rows.Clear()
        If MyTextBox_5.Text.Length > 0 Then
            Dim Rows = PLC.Product_db.FindStr(MyTextBox_5.Text)
            If Rows.Count > 0 Then
                For i = 0 To Rows.Count - 1
                    Dim index = PrescriptionDataGridView1.Rows.Add()
                    PrescriptionDataGridView1.Rows(index).Cells(0).Value = Rows.Item(i).ProductName
                    If PrescriptionDataGridView1.Columns.Count > 1 Then PrescriptionDataGridView1.Rows(index).Cells(1).Value = Rows.Item(i).ProductID
                Next
            End If

        End If
    End Sub
    ''' <summary>
    ''' Refresh = True also rebuilds the search grid; the log grid is reloaded only when there is a
    ''' selection and SelectRow is set, otherwise it keeps its rows.
    ''' </summary>
    Private Sub ProductLogRefresh(Refresh As Boolean)
        If Refresh Then FindPrescription()
        If PrescriptionDataGridView.SelectedRows.Count > 0 AndAlso SelectRow IsNot Nothing Then
            Dim Logs = PLC.ProductLog_db.Find(SelectRow.Id)
            ProductLogDataGridView.Rows.Clear()
            If Logs.Count > 0 Then
                For i = 0 To Logs.Count - 1
                    Dim index = ProductLogDataGridView.Rows.Add()
                    ProductLogDataGridView.Rows(index).Cells(0).Value = Logs.Item(i).CreationTime
                    ProductLogDataGridView.Rows(index).Cells(1).Value = Logs.Item(i).Log
                    ProductLogDataGridView.Rows(index).Cells(2).Value = Logs.Item(i).User
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks up log rows by OldName, sets each row's ProductName to NewName and writes them all
    ''' back in one RangeUpdata call; no matching rows means no write.
    ''' </summary>
    Private Sub ProductLogRename(OldName As String, NewName As String)
        Dim Logs = PLC.ProductLog_db.Find(OldName)
        If Logs.Count > 0 Then
            For i = 0 To Logs.Count - 1
                Logs.Item(i).ProductName = NewName
            Next
            PLC.ProductLog_db.RangeUpdata(Logs)
        End If
    End Sub
End Class
End Namespace
