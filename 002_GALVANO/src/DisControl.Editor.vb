Namespace GALVANO
''' <summary>
''' The editor's row work: the grid holds one step text per row (column 1), taken from and saved to
''' Dis_db for (CurrentID, iDMC, EditNum). Every change is recorded for undo, saved, and redrawn.
''' </summary>
Partial Public Class DisControl

#Region "Rows: load, save, undo"
    ''' <summary>Row texts before each change (undo) and after each undo (redo).</summary>
    Private ReadOnly UndoList As New List(Of String())
    Private ReadOnly RedoList As New List(Of String())
    Private Const UndoDepth As Integer = 50

    ''' <summary>Index of the selected row, or -1. Setting it selects that row and scrolls it into view.</summary>
    Friend Property SelectionPosition As Integer
        Get
            If DotTableDataGridView.SelectedRows.Count > 0 Then Return DotTableDataGridView.SelectedRows(0).Index
            Return -1
        End Get
        Set(value As Integer)
            If value < 0 OrElse value >= DotTableDataGridView.Rows.Count Then
                DotTableDataGridView.ClearSelection()
                Return
            End If
            DotTableDataGridView.Rows(value).Selected = True
            If DotTableDataGridView.CurrentCell Is Nothing OrElse DotTableDataGridView.CurrentCell.RowIndex <> value Then
                DotTableDataGridView.CurrentCell = DotTableDataGridView.Rows(value).Cells(1)
            End If
        End Set
    End Property

    ''' <summary>The step texts of the grid, in row order.</summary>
    Private Function RowTexts() As String()
        Dim Texts(DotTableDataGridView.Rows.Count - 1) As String
        For i As Integer = 0 To Texts.Length - 1
            Texts(i) = CStr(DotTableDataGridView.Rows(i).Cells(1).Value)
        Next
        Return Texts
    End Function

    ''' <summary>Fills the grid with the texts (numbered from 0) and colours the rows by step type.</summary>
    Private Sub SetRows(Texts As IList(Of String), Optional Selected As Integer = -1)
        Dim Loaded As Boolean = LoadComp
        LoadComp = False
        DotTableDataGridView.Rows.Clear()
        For i As Integer = 0 To Texts.Count - 1
            DotTableDataGridView.Rows.Add(i, Texts(i), "")
        Next
        RunCompleteColours()
        LoadComp = Loaded
        SelectionPosition = Math.Min(Selected, DotTableDataGridView.Rows.Count - 1)
        If Dis IsNot Nothing Then Dis.TableRowsCount = DotTableDataGridView.Rows.Count
    End Sub

    ''' <summary>Row colours by step type: after a run (RunCompleteEx) and after each load of the table.</summary>
    Private Sub RunCompleteColours()
        For B = 0 To DotTableDataGridView.Rows.Count - 1
            Select Case Dispensing.DJ_GetType(DotTableDataGridView.Rows(B).Cells(1).Value)
                Case Dispensing.DJ_Type.移动
                    DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.SkyBlue
                Case Dispensing.DJ_Type.起始点, Dispensing.DJ_Type.结束点, Dispensing.DJ_Type.直线, Dispensing.DJ_Type.多段线, Dispensing.DJ_Type.组合直线, Dispensing.DJ_Type.点涂, Dispensing.DJ_Type.三点圆弧, Dispensing.DJ_Type.圆心圆弧, Dispensing.DJ_Type.曲线
                    DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.Wheat
                Case Dispensing.DJ_Type.驱动
                    DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.YellowGreen
                Case Dispensing.DJ_Type.移动选择
                    DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.Pink
                Case Dispensing.DJ_Type.定位拍照, Dispensing.DJ_Type.定位计算, Dispensing.DJ_Type.测高
                    DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.Khaki
                Case Else
                    DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.LightGray
            End Select
        Next
    End Sub

    ''' <summary>Loads the rows of the edited sub-program (Dis.EditNum) of the current product.</summary>
    Friend Sub LoadTable()
        Dim Texts As New List(Of String)
        For Each Row As Dis_row In Dis.ReadXml(CUShort(Dis.EditNum)).OrderBy(Function(r) r.Num)
            Texts.Add(Row.Command)
        Next
        SetRows(Texts, If(Texts.Count > 0, 0, -1))
    End Sub

    ''' <summary>Stores the grid as the rows of (CurrentID, iDMC, EditNum); the next run reloads them.</summary>
    Private Sub SaveTable()
        Dim Rows As New List(Of Dis_row)
        Dim Texts = RowTexts()
        For i As Integer = 0 To Texts.Length - 1
            Rows.Add(New Dis_row With {.ProductName = CStr(PLC.CurrentID), .PathNum = Dis.iDMC, .SubPathNum = Dis.EditNum, .Num = i, .Command = Texts(i)})
        Next
        Try
            Dispensing.ReadMu.WaitOne()
            Dis_db.Del(CStr(PLC.CurrentID), Dis.iDMC, Dis.EditNum)
            If Rows.Count > 0 Then Dis_db.AddRange(Rows)
        Finally
            Dispensing.ReadMu.ReleaseMutex()
        End Try
        Dis.UpData = True
    End Sub

    ''' <summary>Records the rows before a change, for 恢复 (undo); a new change drops the redo list.</summary>
    Private Sub Snapshot()
        UndoList.Add(RowTexts())
        If UndoList.Count > UndoDepth Then UndoList.RemoveAt(0)
        RedoList.Clear()
        UndoButtons()
    End Sub

    Private Sub UndoButtons()
        恢复ToolStripMenuItem1.Enabled = UndoList.Count > 0
        恢复.Enabled = UndoList.Count > 0
        重做ToolStripMenuItem1.Enabled = RedoList.Count > 0
        重做.Enabled = RedoList.Count > 0
    End Sub

    ''' <summary>After a change: save, redraw the program and show the selected step.</summary>
    Private Sub Changed(Optional Selected As Integer = -2)
        If Selected > -2 Then SelectionPosition = Selected
        SaveTable()
        DrawImage(View3D1)
        ShowSelected()
    End Sub

    ''' <summary>Shows the selected step's panel and point (or the whole program with no selection).</summary>
    Private Sub ShowSelected()
        Dim i As Integer = SelectionPosition
        If i >= 0 Then
            AddPoint(Dispensing.DJ_SetStr(CStr(DotTableDataGridView.Rows(i).Cells(1).Value), Dis), i)
        Else
            AddPoint(Nothing, -1)
        End If
    End Sub

    ''' <summary>Puts the previous rows back (undo).</summary>
    Friend Sub Restore(Grid As DataGridView)
        If UndoList.Count = 0 Then Return
        RedoList.Add(RowTexts())
        Dim Texts = UndoList(UndoList.Count - 1)
        UndoList.RemoveAt(UndoList.Count - 1)
        SetRows(Texts, Math.Max(0, Math.Min(SelectionPosition, Texts.Length - 1)))
        UndoButtons()
        Changed()
    End Sub

    ''' <summary>Applies the last undone change again (redo).</summary>
    Friend Sub Redo(Grid As DataGridView)
        If RedoList.Count = 0 Then Return
        UndoList.Add(RowTexts())
        Dim Texts = RedoList(RedoList.Count - 1)
        RedoList.RemoveAt(RedoList.Count - 1)
        SetRows(Texts, Math.Max(0, Math.Min(SelectionPosition, Texts.Length - 1)))
        UndoButtons()
        Changed()
    End Sub
#End Region

#Region "Step edits"
    ''' <summary>
    ''' Writes the step's text into the selected row. With Record (a user edit) the change is
    ''' recorded for undo, saved and redrawn; without it (a value corrected while a panel loads) only
    ''' the row and the store are updated.
    ''' </summary>
    Friend Sub UpdateCommand(Obj As Object, Optional Record As Boolean = False)
        Dim i As Integer = SelectionPosition
        If i < 0 OrElse Obj Is Nothing Then Return
        Dim Text As String = Dispensing.DJ_GetStr(Obj, Dis)
        If Text = CStr(DotTableDataGridView.Rows(i).Cells(1).Value) Then Return
        If Record Then Snapshot()
        DotTableDataGridView.Rows(i).Cells(1).Value = Text
        SaveTable()
        If Record Then DrawImage(View3D1) : AddPoint(Obj, i)
    End Sub

    ''' <summary>A new step of the type with its default values.</summary>
    Private Function NewStep(Type As Dispensing.DJ_Type) As Object
        Select Case Type
            Case Dispensing.DJ_Type.初始化 : Dim s As New Dispensing.DJ_Init : s.Init() : Return s
            Case Dispensing.DJ_Type.移动选择 : Dim s As New Dispensing.DJ_SetMoveSelect : s.Init() : Return s
            Case Dispensing.DJ_Type.移动 : Dim s As New Dispensing.DJ_Move : s.Init() : Return s
            Case Dispensing.DJ_Type.起始点 : Dim s As New Dispensing.DJ_Start : s.Init() : Return s
            Case Dispensing.DJ_Type.结束点 : Dim s As New Dispensing.DJ_End : s.Init() : Return s
            Case Dispensing.DJ_Type.直线 : Dim s As New Dispensing.DJ_Line : s.Init() : Return s
            Case Dispensing.DJ_Type.多段线 : Dim s As New Dispensing.DJ_Lines : s.Init() : Return s
            Case Dispensing.DJ_Type.组合直线 : Dim s As New Dispensing.DJ_GroupLine : s.Init() : Return s
            Case Dispensing.DJ_Type.点涂 : Dim s As New Dispensing.DJ_Dot : s.Init() : Return s
            Case Dispensing.DJ_Type.延时 : Dim s As New Dispensing.DJ_Delay : s.Init() : Return s
            Case Dispensing.DJ_Type.驱动 : Dim s As New Dispensing.DJ_Actuate : s.Init() : Return s
            Case Dispensing.DJ_Type.输出 : Dim s As New Dispensing.DJ_Out : s.Init() : Return s
            Case Dispensing.DJ_Type.输入等待 : Dim s As New Dispensing.DJ_In : s.Init() : Return s
            Case Dispensing.DJ_Type.轴状态等待 : Dim s As New Dispensing.DJ_AxisWait : s.Init() : Return s
            Case Dispensing.DJ_Type.三点圆弧 : Dim s As New Dispensing.DJ_Arc_Pass : s.Init() : Return s
            Case Dispensing.DJ_Type.圆心圆弧 : Dim s As New Dispensing.DJ_Arc_Cen : s.Init() : Return s
            Case Dispensing.DJ_Type.曲线 : Dim s As New Dispensing.DJ_Curve : s.Init() : Return s
            Case Dispensing.DJ_Type.轴运行 : Dim s As New Dispensing.DJ_AxisRun : s.Init() : Return s
            Case Dispensing.DJ_Type.轴停止 : Dim s As New Dispensing.DJ_AxisStop : s.Init() : Return s
            Case Dispensing.DJ_Type.定位拍照 : Dim s As New Dispensing.DJ_Vision : s.Init(Dis) : Return s
            Case Dispensing.DJ_Type.定位计算 : Dim s As New Dispensing.DJ_Calculate : s.Init() : Return s
            Case Dispensing.DJ_Type.视觉检测 : Dim s As New Dispensing.DJ_AOI : s.Init() : Return s
            Case Dispensing.DJ_Type.测高 : Dim s As New Dispensing.DJ_Altimetry : s.Init() : Return s
            Case Dispensing.DJ_Type.动作 : Dim s As New Dispensing.DJ_Action : s.Init() : Return s
            Case Dispensing.DJ_Type.阵列 : Dim s As New Dispensing.DJ_Array : s.Init() : Return s
            Case Dispensing.DJ_Type.阵列结束 : Dim s As New Dispensing.DJ_ArrayEnd : s.Init() : Return s
            Case Dispensing.DJ_Type.跳转 : Dim s As New Dispensing.DJ_Goto : s.Init() : Return s
            Case Dispensing.DJ_Type.暂停 : Dim s As New Dispensing.DJ_Pause : s.Init() : Return s
            Case Dispensing.DJ_Type.计数 : Dim s As New Dispensing.DJ_Counter : s.Init() : Return s
            Case Dispensing.DJ_Type.判断 : Dim s As New Dispensing.DJ_Judge : s.Init() : Return s
            Case Dispensing.DJ_Type.子程序 : Dim s As New Dispensing.DJ_Sub : s.Init() : Return s
            Case Dispensing.DJ_Type.子程序结束 : Return New Dispensing.DJ_SubEnd
            Case Dispensing.DJ_Type.调用子程序 : Dim s As New Dispensing.DJ_CallSub : s.Init() : Return s
            Case Dispensing.DJ_Type.程序结束 : Return New Dispensing.DJ_ProEnd
        End Select
        Return Nothing
    End Function

    ''' <summary>Adds a new step of the type at the end and selects it.</summary>
    Friend Sub NewRow(Type As Dispensing.DJ_Type)
        Dim Obj = NewStep(Type)
        If Obj Is Nothing Then Return
        Snapshot()
        DotTableDataGridView.Rows.Add(DotTableDataGridView.Rows.Count, Dispensing.DJ_GetStr(Obj, Dis), "")
        Renumber()
        Changed(DotTableDataGridView.Rows.Count - 1)
    End Sub

    ''' <summary>Inserts a new step of the type above the selected row (at the end with none) and selects it.</summary>
    Friend Sub InsertNewRow(Type As Dispensing.DJ_Type)
        Dim Obj = NewStep(Type)
        If Obj Is Nothing Then Return
        InsertText(Dispensing.DJ_GetStr(Obj, Dis))
    End Sub

    Private Sub InsertText(Text As String)
        Dim At As Integer = SelectionPosition
        If At < 0 Then At = DotTableDataGridView.Rows.Count
        Snapshot()
        DotTableDataGridView.Rows.Insert(At, At, Text, "")
        Renumber()
        Changed(At)
    End Sub

    ''' <summary>Row numbers (column 0) and colours after rows were added, removed or moved.</summary>
    Private Sub Renumber()
        For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
            DotTableDataGridView.Rows(i).Cells(0).Value = i
        Next
        RunCompleteColours()
        If Dis IsNot Nothing Then Dis.TableRowsCount = DotTableDataGridView.Rows.Count
    End Sub

    ''' <summary>Inserts the clipboard step (PasteStr) above the selected row.</summary>
    Friend Sub Insert()
        If PasteStr Is Nothing Then Return
        InsertText(PasteStr)
    End Sub

    ''' <summary>Deletes the selected row; the next row (or the new last one) is selected.</summary>
    Friend Sub Del()
        Dim i As Integer = SelectionPosition
        If i < 0 Then Return
        Snapshot()
        DotTableDataGridView.Rows.RemoveAt(i)
        Renumber()
        Changed(Math.Min(i, DotTableDataGridView.Rows.Count - 1))
    End Sub

    ''' <summary>Deletes every row.</summary>
    Friend Sub AllDel()
        If DotTableDataGridView.Rows.Count = 0 Then Return
        Snapshot()
        DotTableDataGridView.Rows.Clear()
        Renumber()
        Changed(-1)
    End Sub

    ''' <summary>Swaps the selected row with the one above; the caller then selects the moved row.</summary>
    Friend Sub MoveUp()
        Dim i As Integer = SelectionPosition
        If i < 1 Then Return
        Snapshot()
        SwapRows(i - 1, i)
        SaveTable()
        DrawImage(View3D1)
    End Sub

    ''' <summary>Swaps the selected row with the one below; the caller then selects the moved row.</summary>
    Friend Sub MoveDown()
        Dim i As Integer = SelectionPosition
        If i < 0 OrElse i >= DotTableDataGridView.Rows.Count - 1 Then Return
        Snapshot()
        SwapRows(i, i + 1)
        SaveTable()
        DrawImage(View3D1)
    End Sub

    Private Sub SwapRows(a As Integer, b As Integer)
        Dim Text = DotTableDataGridView.Rows(a).Cells(1).Value
        DotTableDataGridView.Rows(a).Cells(1).Value = DotTableDataGridView.Rows(b).Cells(1).Value
        DotTableDataGridView.Rows(b).Cells(1).Value = Text
        RunCompleteColours()
    End Sub

    ''' <summary>Copies the selected step to the clipboard (PasteStr).</summary>
    Friend Sub Copy()
        Dim i As Integer = SelectionPosition
        If i < 0 Then Return
        PasteStr = CStr(DotTableDataGridView.Rows(i).Cells(1).Value)
    End Sub

    ''' <summary>Copies the selected step to the clipboard and deletes it, after confirmation.</summary>
    Private Sub Cut()
        If SelectionPosition < 0 Then Return
        Dim Ask As String = If(Language.SysLanguage = Language.LanguageEnum.英文, "Are you sure you want to cut this entry?", "您确定要剪切此项目吗？")
        If MsgBox(Ask, MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Return
        Copy()
        Del()
    End Sub

    ''' <summary>Replaces the selected step with the clipboard step.</summary>
    Private Sub Paste()
        Dim i As Integer = SelectionPosition
        If PasteStr Is Nothing OrElse i < 0 Then Return
        Snapshot()
        DotTableDataGridView.Rows(i).Cells(1).Value = PasteStr
        RunCompleteColours()
        Changed(i)
    End Sub

    ''' <summary>A point dragged in the 3D view: its position goes into the selected step (see AddPoint for the ROI order).</summary>
    Private Sub RoiChanged()
        Dim i As Integer = SelectionPosition
        If i < 0 OrElse View3D1.Roi.Count = 0 OrElse Not PLC.Manual(Dis.ProgramNum) Then Return
        Dim Obj As Object = Dispensing.DJ_SetStr(CStr(DotTableDataGridView.Rows(i).Cells(1).Value), Dis)
        Dim R0 = RoiPoint(0), R1 = RoiPoint(1)
        If R0 Is Nothing Then Return
        Dim C0 As Double = R0.C - Vision.TransformPoint.C_ShowCorrection
        Select Case True
            Case TypeOf Obj Is Dispensing.DJ_Move
                Dim P As Dispensing.DJ_Move = Obj : P.X = R0.X : P.Y = R0.Y : P.Z = R0.Z : P.B = R0.B : P.C = C0 : Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Start
                Dim P As Dispensing.DJ_Start = Obj : P.X = R0.X : P.Y = R0.Y : P.Z = R0.Z : P.B = R0.B : P.C = C0 : Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Line
                Dim P As Dispensing.DJ_Line = Obj : P.X = R0.X : P.Y = R0.Y : P.Z = R0.Z : P.B = R0.B : P.C = C0 : Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Dot
                Dim P As Dispensing.DJ_Dot = Obj : P.X = R0.X : P.Y = R0.Y : P.Z = R0.Z : Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Vision
                Dim P As Dispensing.DJ_Vision = Obj : P.X = R0.X : P.Y = R0.Y : P.Z = R0.Z : P.B = R0.B : P.C = C0 : Obj = P
            Case TypeOf Obj Is Dispensing.DJ_AOI
                Dim P As Dispensing.DJ_AOI = Obj : P.X = R0.X : P.Y = R0.Y : P.Z = R0.Z : P.B = R0.B : P.C = C0 : Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Altimetry
                Dim P As Dispensing.DJ_Altimetry = Obj : P.X = R0.X : P.Y = R0.Y : P.Z = R0.Z : Obj = P
            Case TypeOf Obj Is Dispensing.DJ_GroupLine
                Dim P As Dispensing.DJ_GroupLine = Obj
                P.START_X = R0.X : P.START_Y = R0.Y : P.START_Z = R0.Z
                If R1 IsNot Nothing Then P.END_X = R1.X : P.END_Y = R1.Y : P.END_Z = R1.Z
                Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Arc_Pass
                Dim P As Dispensing.DJ_Arc_Pass = Obj
                P.Pass_X = R0.X : P.Pass_Y = R0.Y : P.Pass_Z = R0.Z
                If R1 IsNot Nothing Then P.X = R1.X : P.Y = R1.Y : P.Z = R1.Z : P.B = R1.B : P.C = R1.C - Vision.TransformPoint.C_ShowCorrection
                Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Arc_Cen
                Dim P As Dispensing.DJ_Arc_Cen = Obj
                P.Cen_X = R0.X : P.Cen_Y = R0.Y
                If R1 IsNot Nothing Then P.X = R1.X : P.Y = R1.Y : P.Z = R1.Z : P.B = R1.B : P.C = R1.C - Vision.TransformPoint.C_ShowCorrection
                Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Lines
                Dim P As Dispensing.DJ_Lines = Obj
                If Not SetListPoint(P.Position, P.Attitude, InterfaceLines.SelectNum - 1, R0, C0) Then Return
                Obj = P
            Case TypeOf Obj Is Dispensing.DJ_Curve
                Dim P As Dispensing.DJ_Curve = Obj
                If Not SetListPoint(P.Position, P.Attitude, InterfaceCurve.SelectNum - 1, R0, C0) Then Return
                Obj = P
            Case Else
                Return
        End Select
        UpdateCommand(Obj, True)
    End Sub

    Private Function RoiPoint(n As Integer) As Vision.Position6D
        If View3D1.Roi.Count <= n Then Return Nothing
        Dim SP = TryCast(View3D1.Roi.Item(n).Shape, Vision.PointContour3D)
        Return SP?.Point
    End Function

    Private Shared Function SetListPoint(Position As List(Of XYZPosition), Attitude As List(Of ABCPosition), j As Integer, R As Vision.Position6D, C As Double) As Boolean
        If Position Is Nothing OrElse j < 0 OrElse j >= Position.Count Then Return False
        Dim p As XYZPosition = Position(j)
        p.X = R.X : p.Y = R.Y : p.Z = R.Z
        Position(j) = p
        If Attitude IsNot Nothing AndAlso j < Attitude.Count Then
            Dim g As ABCPosition = Attitude(j)
            g.B = R.B : g.C = C
            Attitude(j) = g
        End If
        Return True
    End Function

    ''' <summary>The 3D view's ROI changed: a drag in progress is committed when the mouse is released.</summary>
    Private Sub View3D1_RoiChanged(sender As Object, e As EventArgs)
        If LoadComp Then RoiMove = True
    End Sub
#End Region

#Region "Support"
    ''' <summary>The logged-in user level.</summary>
    Private Function cB_GetUser() As _User
        Return PLC.User
    End Function

    ''' <summary>Sum of the current array offsets (X, Y, Z) of the arrays being drawn.</summary>
    Private Function ArrayX() As Double
        Return DJ_Array.Sum(Function(a) a.ArrayTemp.X)
    End Function
    Private Function ArrayY() As Double
        Return DJ_Array.Sum(Function(a) a.ArrayTemp.Y)
    End Function
    Private Function ArrayZ() As Double
        Return DJ_Array.Sum(Function(a) a.ArrayTemp.Z)
    End Function

    ''' <summary>
    ''' Centre of the circle through three points; False when they lie on one line (no circle).
    ''' </summary>
    Private Shared Function GetCenter(P1 As BaseStructure.XYPosition, P2 As BaseStructure.XYPosition, P3 As BaseStructure.XYPosition, ByRef Arc As BaseStructure.ArcPass) As Boolean
        Dim D As Double = 2 * (P1.X * (P2.Y - P3.Y) + P2.X * (P3.Y - P1.Y) + P3.X * (P1.Y - P2.Y))
        Return Math.Abs(D) > 0.000000001
    End Function

    ''' <summary>Models drawn see-through in the 3D view.</summary>
    Private Sub AddTransparentMode(Model As System.Windows.Media.Media3D.ModelVisual3D)
        If Model IsNot Nothing AndAlso Not View3D1.TransparentModelList.Contains(Model) Then View3D1.TransparentModelList.Add(Model)
    End Sub
    Private Sub RemoveTransparentMode(Model As System.Windows.Media.Media3D.ModelVisual3D)
        If Model IsNot Nothing Then View3D1.TransparentModelList.Remove(Model)
    End Sub

    ''' <summary>Moves the recorded run points into the run track and places the needle at the last one.</summary>
    Private Sub RunUpdateEx()
        If RunCurve.Count = 0 Then Return
        Dim Place As New NeedlePlacement(Nothing) With {.Owner = Me, .Position = RunCurve.Last(), .DotPosition = Dis.EndDot}
        Place.Apply()
        If ShowRunCurve AndAlso Not View3D1.Viewport3D.Children.Contains(RunLines) Then View3D1.Viewport3D.Children.Add(RunLines)
    End Sub

    ''' <summary>The run-track view of this editor.</summary>
    Private ReadOnly Property TrajectoryView As TrajectoryViewer
        Get
            Return New TrajectoryViewer(Me)
        End Get
    End Property

    Friend NotInheritable Class TrajectoryViewer
        Private ReadOnly Owner As DisControl
        Friend Sub New(Owner As DisControl)
            Me.Owner = Owner
        End Sub
        Friend Sub UpdateRunCurve()
            Owner.RunUpdateEx()
        End Sub
    End Class
#End Region

#Region "Handlers"
    ''' <summary>Picking a row shows its step.</summary>
    Private Sub DotTableDataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles DotTableDataGridView.SelectionChanged
        If LoadComp Then ShowSelected()
    End Sub

    ''' <summary>The offset (tool) that 移动到 moves with.</summary>
    Private Sub SelectComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SelectComboBox.SelectedIndexChanged
        If SelectComboBox.SelectedIndex >= 0 Then Dis.Go_MoveOffsetSelect = SelectComboBox.SelectedIndex
    End Sub

    ''' <summary>Switches the edited sub-program: its rows are loaded and drawn.</summary>
    Private Sub SubNoComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SubNoComboBox.SelectedIndexChanged
        If SubNoComboBox.SelectedIndex < 0 Then Return
        Dis.EditNum = CByte(SubNoComboBox.SelectedIndex)
        UndoList.Clear() : RedoList.Clear() : UndoButtons()
        LoadTable()
        If LoadComp Then
            DrawImage(View3D1)
            ShowSelected()
        End If
    End Sub

    ''' <summary>Another product was loaded: show its program.</summary>
    Private Sub OnLoadComplete(OldProduct As Garretor.Repository.Product_row, NewProduct As Garretor.Repository.Product_row)
        BeginInvoke(Sub()
                        UndoList.Clear() : RedoList.Clear() : UndoButtons()
                        LoadTable()
                        DrawImage(View3D1)
                        ShowSelected()
                    End Sub)
    End Sub

    Private Sub 剪切_Click(sender As Object, e As EventArgs) Handles 剪切.Click, 剪切ToolStripMenuItem1.Click
        If CurrentID <> 0 Then Cut()
    End Sub

    Private Sub 粘贴_Click(sender As Object, e As EventArgs) Handles 粘贴.Click, 粘贴ToolStripMenuItem1.Click
        If CurrentID <> 0 Then Paste()
    End Sub

    ''' <summary>The context-menu twins run their toolbar button.</summary>
    Private Sub MenuTwin_Click(sender As Object, e As EventArgs) Handles 删除ToolStripMenuItem1.Click, 上移ToolStripMenuItem1.Click, 下移ToolStripMenuItem1.Click, 复制ToolStripMenuItem1.Click, 恢复ToolStripMenuItem1.Click, 重做ToolStripMenuItem1.Click, 插入剪贴板ToolStripMenuItem1.Click
        Select Case True
            Case sender Is 删除ToolStripMenuItem1 : 删除.PerformClick()
            Case sender Is 上移ToolStripMenuItem1 : 上移.PerformClick()
            Case sender Is 下移ToolStripMenuItem1 : 下移.PerformClick()
            Case sender Is 复制ToolStripMenuItem1 : 复制.PerformClick()
            Case sender Is 恢复ToolStripMenuItem1 : 恢复.PerformClick()
            Case sender Is 重做ToolStripMenuItem1 : 重做.PerformClick()
            Case sender Is 插入剪贴板ToolStripMenuItem1 : 插入剪贴板.PerformClick()
        End Select
    End Sub

    ''' <summary>The host appends the rows of this sub-program to the chosen program.</summary>
    Private Sub 复制到_Click(sender As Object, e As EventArgs) Handles 复制到.Click
        If CopyStr Is Nothing OrElse 复制选项.SelectedIndex < 0 OrElse 复制选项.SelectedIndex >= CopyStr.Count Then Return
        RaiseEvent CopyToDis(Me, CInt(CopyStr(复制选项.SelectedIndex)), Dis.EditNum)
    End Sub

    Private Sub 批量修改_Click(sender As Object, e As EventArgs) Handles 批量修改X轴位置.Click, 批量修改Y轴位置.Click, 批量修改Z轴位置.Click, 批量修改点胶速度.Click
        If DotTableDataGridView.Rows.Count = 0 Then Return
        Dim Opt As BatchChangeForm._Option
        Select Case True
            Case sender Is 批量修改X轴位置 : Opt = BatchChangeForm._Option.X轴位置
            Case sender Is 批量修改Y轴位置 : Opt = BatchChangeForm._Option.Y轴位置
            Case sender Is 批量修改Z轴位置 : Opt = BatchChangeForm._Option.Z轴位置
            Case Else : Opt = BatchChangeForm._Option.速度
        End Select
        Using Form As New BatchChangeForm With {.Dis = Dis, .MeOption = Opt, .Max = DotTableDataGridView.Rows.Count - 1}
            If Form.ShowDialog(Me) <> DialogResult.OK Then Return
            Dim Texts = BatchChangeForm.Apply(RowTexts(), Opt, Form.SartDot, Form.EndDot, Form.Value, Dis)
            Snapshot()
            SetRows(Texts, SelectionPosition)
            Changed()
        End Using
    End Sub

    ''' <summary>移动到: held down, the axes go to the selected step's point (Dis.Go_*, set by AddPoint).</summary>
    Private Sub 移动到_MouseDown(sender As Object, e As EventArgs) Handles 移动到.MouseDown, 移动到ToolStripMenuItem1.MouseDown
        If PLC.Manual(Dis.ProgramNum) = False OrElse Dis.Busy Then Exit Sub
        Dis.Go = True
    End Sub

    Private Sub 移动到_MouseUp(sender As Object, e As EventArgs) Handles 移动到.MouseUp, 移动到.MouseLeave, 移动到ToolStripMenuItem1.MouseUp, 移动到ToolStripMenuItem1.MouseLeave
        Dis.Go = False
    End Sub

    ''' <summary>
    ''' Builds the path for Auto_Type. The external generator (AutoWork) writes the rows itself; for
    ''' the panel-geometry types this version has no generator, which the operator is told.
    ''' </summary>
    Private Sub 自动生成路径_Click(sender As Object, e As EventArgs) Handles 自动生成路径.Click
        If Auto_Type = Type.Eexternal AndAlso AutoWork IsNot Nothing Then
            Snapshot()
            If AutoWork.Invoke() Then
                LoadTable()
                DrawImage(View3D1)
                ShowSelected()
            End If
        Else
            MsgBox(If(Language.SysLanguage = Language.LanguageEnum.英文, "No path generator for this type.", "此类型没有路径生成器。"), MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' DXF import: CADForm1 turns a drawing into steps; on OK they replace the rows (a leading
    ''' 初始化 row is kept, since a program starts with it).
    ''' </summary>
    Private Sub 导入_Click(sender As Object, e As EventArgs) Handles 导入.Click, 导入ToolStripMenuItem.Click
        Using Form As New CADForm1 With {.DisControl = Me}
            If Form.ShowDialog(Me) <> DialogResult.OK OrElse Form.Result.Count = 0 Then Return
            Dim Texts As New List(Of String)
            If DotTableDataGridView.Rows.Count > 0 AndAlso TypeOf Dispensing.DJ_SetStr(CStr(DotTableDataGridView.Rows(0).Cells(1).Value), Dis) Is Dispensing.DJ_Init Then
                Texts.Add(CStr(DotTableDataGridView.Rows(0).Cells(1).Value))
            End If
            Texts.AddRange(Form.Result)
            Snapshot()
            SetRows(Texts, 0)
            Changed()
        End Using
    End Sub

    ''' <summary>Double click on the camera image opens the camera settings.</summary>
    Private Sub ClickDoubleHandler(sender As Object, e As EventArgs)
        OpenCamSet.PerformClick()
    End Sub

    ''' <summary>The camera image position under the mouse, shown in the status bar.</summary>
    Private Sub HMouseMoveHandler(sender As Object, e As HalconDotNet.HMouseEventArgs)
        CurMark.ToolTipText = String.Format("X={0:F1} Y={1:F1}", e.X, e.Y)
    End Sub
    Private Sub HMouseDownHandler(sender As Object, e As HalconDotNet.HMouseEventArgs)
        C_NdividualImage1.Focus()
    End Sub
    Private Sub HMouseUpHandler(sender As Object, e As HalconDotNet.HMouseEventArgs)
    End Sub
#End Region
End Class
End Namespace
