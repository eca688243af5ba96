' Keeps the dispensing-table editor's commands and its 3D view in step with user level, PLC mode
' and the running program. Timer1_Tick is the periodic refresh: it enables or hides commands and
' moves NeedleModel to the current axis position. The run handlers post their work to the UI
' thread with BeginInvoke. RunStartEx sets _Busy and seeds the trace; DoWork_Tick then samples
' positions into RunCurve while _Busy holds; RunCompleteEx clears _Busy so the next DoWork tick
' stops sampling. RunCurve is the hand-off queue between sampling and drawing: points are queued
' by the sampler and drained into the RunLines polyline shown in View3D1.
Imports KT_Viewer
Imports HelixToolkit.Wpf
Imports System.Windows.Media.Media3D
Imports Garretor.Motion.TrajectoryPlanning
Imports TrajectoryAlgorithms
Imports QT.VisionWindow
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Windows.Interop
Imports System.Math

Namespace GALVANO
Partial Public Class DisControl
    Inherits UserControl

    ''' <summary>
    ''' Periodic UI refresh. The command rules below combine two flags: isp, the user-level check,
    ''' and BandT, whether the PLC is in manual mode for this program.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' A user level below UserDJ turns off every editing path below, because each rule starts
        ' from isp.
        Dim isp As Boolean = cB_GetUser() >= UserDJ
        Dim BandT As Boolean = PLC.Manual(Dis.ProgramNum)
        ' Stopping here and restarting at the end means the next tick comes a full interval after
        ' this refresh finishes, not after it started.
        Timer1.Stop()
        If Auto_Type <> 0 Then

            自动生成路径.Visible = True
        Else
            自动生成路径.Visible = False
        End If

        ToolStrip1.Enabled = isp
        ToolStrip3.Enabled = isp

        恢复.Visible = If(isp = False, False, BandT)
        恢复ToolStripMenuItem1.Visible = 恢复.Visible
        重做.Visible = If(isp = False, False, BandT)
        重做ToolStripMenuItem1.Visible = 重做.Visible

        ' Panel3 needs permission and a selected row but not manual mode.
        Panel3.Enabled = If(isp = False, False, (DotTableDataGridView.SelectedRows.Count > 0))
        ' The copy-to items also need manual mode and at least one entry in CopyStr. Paste and
        ' insert-from-clipboard need manual mode and a non-Nothing PasteStr.
        ContextMenuStrip1.Enabled = isp
        复制到.Enabled = If(isp = False, False, If(BandT = False, False, (CopyStr.Count > 0)))
        复制选项.Enabled = 复制到.Enabled

        粘贴.Enabled = If(isp = False, False, If(BandT = False, False, (PasteStr IsNot Nothing)))
        粘贴ToolStripMenuItem1.Enabled = 粘贴.Enabled
        插入剪贴板.Enabled = 粘贴.Enabled
        插入剪贴板ToolStripMenuItem1.Enabled = 粘贴.Enabled


        ElementHost1.Enabled = isp

        ' SubNoComboBox.Enabled mirrors isp, and the items that follow test it, so the 批量修改 items,
        ' 导入, 新建 and 自动生成路径 need both permission and manual mode. 全部删除 also needs at least one
        ' row.
        SubNoComboBox.Enabled = isp

        批量修改X轴位置.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        批量修改Y轴位置.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        批量修改Z轴位置.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        批量修改点胶速度.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        导入.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        导入ToolStripMenuItem.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        新建ToolStripMenuItem1.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        自动生成路径.Enabled = If(SubNoComboBox.Enabled = False, False, BandT)
        全部删除.Enabled = If(SubNoComboBox.Enabled = True AndAlso BandT = True AndAlso DotTableDataGridView.Rows.Count > 0, True, False)

        ' Del combines permission, manual mode and a selected row. The same flag drives delete,
        ' move up/down, copy, cut, insert and their context-menu twins.
        Dim Del As Boolean = If(SubNoComboBox.Enabled = True AndAlso BandT = True AndAlso DotTableDataGridView.SelectedRows.Count > 0, True, False)
        删除.Enabled = Del
        上移.Enabled = Del
        下移.Enabled = Del
        复制.Enabled = Del
        剪切.Enabled = Del

        插入ToolStripMenuItem1.Enabled = Del


        删除ToolStripMenuItem1.Enabled = Del
        上移ToolStripMenuItem1.Enabled = Del
        下移ToolStripMenuItem1.Enabled = Del
        复制ToolStripMenuItem1.Enabled = Del
        剪切ToolStripMenuItem1.Enabled = Del

        If Del Then
            ' Parses the instruction text in column 1 of the first selected row through DJ_SetStr.
            ' The resulting object's type decides whether 移动到 applies.
            Dim SetObj As Object = Dispensing.DJ_SetStr(DotTableDataGridView.SelectedRows(0).Cells(1).Value, Dis)
            ' Select Case True takes the first TypeOf test that holds. Any of the fourteen listed
            ' types enables 移动到. Any other object, including Nothing, falls to Case Else and
            ' disables it.
            Select Case True
                Case TypeOf SetObj Is Dispensing.DJ_Move
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Start
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Line
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Lines
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_GroupLine
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Arc_Pass
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Arc_Cen
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Dot
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Curve
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Vision
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_AOI
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_Altimetry
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_AxisRun
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf SetObj Is Dispensing.DJ_CallSub
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case Else
                    移动到.Enabled = False
                    移动到ToolStripMenuItem1.Enabled = False
            End Select

        Else
            移动到.Enabled = False
            移动到ToolStripMenuItem1.Enabled = False
        End If


        ' Shows the current instruction index reported by Dis.
        CurMark.Text = "当前指令：" & Dis.CurMark.ToString
        If Dis IsNot Nothing Then
            ' Keeps Dis.TableRowsCount equal to the grid's row count, writing only when the two
            ' differ.
            If Dis.TableRowsCount <> DotTableDataGridView.Rows.Count Then
                Dis.TableRowsCount = DotTableDataGridView.Rows.Count
            End If
        End If
        ' The camera label is one-based: CameraNum 0 is shown as 1.
        If C_NdividualImage1.TextStr <> CType((Dis.CameraNum + 1).ToString, Double) Then
            C_NdividualImage1.TextStr = (Dis.CameraNum + 1).ToString
        End If
        '3D设备位置跟随界面坐标
        Dim NeedLoc As Boolean = ShowRunCurve = True AndAlso PLC.Auto(Dis.ProgramNum) = False AndAlso DoWork.IsAlive = False
        ' NeedleModel follows the axes only when the run curve is shown, the PLC is not in
        ' automatic, and DoWork is not running. While a trace is being sampled, this tick leaves
        ' the model alone.
        If NeedLoc = True Then
            Select Case Dis.Mode
                ' Vision and Galvo modes read a converted coordinate from Axis_to_Coord, which
                ' also carries the B and C angles used below.
                Case Dispensing.TableMode.Vision, Dispensing.TableMode.Galvo
                    Dim Loc = Dis.Axis_to_Coord
                    ' Point3D is the position minus the offset chosen by the end instruction's
                    ' MoveSelect. X uses MoveOffset's default indexer; Y and Z use its Y and Z
                    ' members.
                    Dim Point3D As Point3D = New Point3D(Loc.Position.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Loc.Position.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Loc.Position.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect))
                    If NeedleModel IsNot Nothing AndAlso View3D1.Viewport3D.Children.Contains(NeedleModel) Then
                        ' Adding the same offset back makes AxisPoint3D equal Loc.Position, so the
                        ' model sits at the uncorrected coordinate.
                        Dim AxisPoint3D As Point3D = New Point3D(Point3D.X + Dis.MoveOffset(Dis.EndDot.MoveSelect), Point3D.Y + Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Point3D.Z + Dis.MoveOffset.Z(Dis.EndDot.MoveSelect))
                        ' Translation comes first, and both rotations pivot on AxisPoint3D.
                        ' Because the model has already been moved there, it turns in place: B
                        ' about X with its sign reversed, and C about Z plus C_ShowCorrection.
                        Dim TransMatrix = New MatrixTransform3D(New Matrix3D() With {.OffsetX = AxisPoint3D.X, .OffsetY = AxisPoint3D.Y, .OffsetZ = AxisPoint3D.Z})
                        Dim AxisRotation3D_B As RotateTransform3D = New RotateTransform3D(New AxisAngleRotation3D(New Vector3D(1, 0, 0), -Loc.B), AxisPoint3D)
                        Dim AxisRotation3D_C As RotateTransform3D = New RotateTransform3D(New AxisAngleRotation3D(New Vector3D(0, 0, 1), Loc.C + Vision.TransformPoint.C_ShowCorrection), AxisPoint3D)
                        Dim AllTransform = New Transform3DGroup
                        AllTransform.Children.Add(TransMatrix)
                        AllTransform.Children.Add(AxisRotation3D_B)
                        AllTransform.Children.Add(AxisRotation3D_C)
                        ' AllTransform.Value is the composed matrix at this moment. Writing it
                        ' into TransMatrix makes that single transform carry the translation and
                        ' both rotations, so only TransMatrix is assigned to the model.
                        TransMatrix.Matrix = AllTransform.Value
                        ' The assignment happens only when the matrix changed, so an idle machine
                        ' does not reset the model's transform on every tick.
                        If TransMatrix.Value <> NeedleModel.Transform.Value Then NeedleModel.Transform = TransMatrix
                    End If
                Case Else
                    ' Other modes use raw axis positions minus OriginPos and the MoveOffset, with
                    ' Z also reduced by DisPos_Z. Example: AxisX 120, OriginPos.X 20, offset 5
                    ' gives Point3D.X 95; the next line adds 5 back, giving 100.
                    Dim Point3D As Point3D = New Point3D(Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect) - Dis.DisPos_Z)
                    If NeedleModel IsNot Nothing AndAlso View3D1.Viewport3D.Children.Contains(NeedleModel) Then
                        Dim AxisPoint3D As Point3D = New Point3D(Point3D.X + Dis.MoveOffset(Dis.EndDot.MoveSelect), Point3D.Y + Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Point3D.Z + Dis.MoveOffset.Z(Dis.EndDot.MoveSelect))
                        Dim TransMatrix = New MatrixTransform3D(New Matrix3D() With {.OffsetX = AxisPoint3D.X, .OffsetY = AxisPoint3D.Y, .OffsetZ = AxisPoint3D.Z})
                        ' Both angles are zero here, so these modes apply translation only.
                        Dim AxisRotation3D_B As RotateTransform3D = New RotateTransform3D(New AxisAngleRotation3D(New Vector3D(1, 0, 0), 0), AxisPoint3D)
                        Dim AxisRotation3D_C As RotateTransform3D = New RotateTransform3D(New AxisAngleRotation3D(New Vector3D(0, 0, 1), 0), AxisPoint3D)
                        Dim AllTransform = New Transform3DGroup
                        AllTransform.Children.Add(TransMatrix)
                        AllTransform.Children.Add(AxisRotation3D_B)
                        AllTransform.Children.Add(AxisRotation3D_C)
                        TransMatrix.Matrix = AllTransform.Value
                        If TransMatrix.Value <> NeedleModel.Transform.Value Then NeedleModel.Transform = TransMatrix
                    End If
            End Select

        Else
            ' In automatic mode the model is removed from the viewport. This branch never adds it
            ' back.
            If PLC.Auto(Dis.ProgramNum) AndAlso View3D1.Viewport3D.Children.Contains(NeedleModel) Then View3D1.Viewport3D.Children.Remove(NeedleModel)
        End If
        ' Restarts the refresh once all the work above is done.
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' 运行轨迹路径定时器
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="Interval"></param>
    Private Sub DoWork_Tick(Name As String, Interval As Integer) Handles DoWork.Tick
        ' Sampling continues only while Dis reports busy, the table has rows, _Busy is set, and
        ' the PLC is not in automatic. Otherwise DoWork is stopped at the Else branch.
        If Dis.Busy = True AndAlso DotTableDataGridView.Rows.Count > 0 AndAlso _Busy = True AndAlso PLC.Auto(Dis.ProgramNum) = False Then
            Select Case Dis.Mode
                Case Dispensing.TableMode.Vision, Dispensing.TableMode.Galvo
                    Dim Loc = Dis.Axis_to_Coord
                    ' Same position formula as Timer1_Tick, so the trace and the model use one
                    ' coordinate frame.
                    Dim Point3D As Point3D = New Point3D(Loc.Position.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Loc.Position.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Loc.Position.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect))
                    If RunCurve.Count > 0 Then
                        ' A point is queued only if GetDistance to the newest queued point is 0.1
                        ' or more, which thins the trace. A step measuring 0.05 is dropped; one
                        ' measuring 0.1 is kept.
                        If GetDistance(Point3D, RunCurve(RunCurve.Count - 1)) >= 0.1 Then
                            RunCurve.Enqueue(Point3D)
                            ' BeginInvoke posts the redraw to the UI thread without waiting, so
                            ' rendering does not hold up sampling.
                            BeginInvoke(Sub()
                                            RunUpdateEx()
                                        End Sub)
                        End If
                    Else
                        ' When the queue is empty, the point is queued and RunStartEx is posted.
                        ' RunStartEx drains the queue into RunLines and recolours the rows.
                        RunCurve.Enqueue(Point3D)
                        BeginInvoke(New Action(AddressOf RunStartEx))
                    End If
                Case Else
                    Dim Point3D As Point3D = New Point3D(Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect) - Dis.DisPos_Z)
                    If RunCurve.Count > 0 Then
                        If GetDistance(Point3D, RunCurve(RunCurve.Count - 1)) >= 0.1 Then
                            RunCurve.Enqueue(Point3D)
                            BeginInvoke(Sub()
                                            ' Non-Vision, non-Galvo modes redraw through
                                            ' TrajectoryView.UpdateRunCurve instead of
                                            ' RunUpdateEx.
                                            TrajectoryView.UpdateRunCurve()
                                        End Sub)
                        End If
                    Else
                        RunCurve.Enqueue(Point3D)
                        BeginInvoke(New Action(AddressOf RunStartEx))
                    End If
            End Select
        Else
            ' Once any run condition fails, the sampler stops and the trace ends.
            DoWork.Stop()
        End If
    End Sub
    ''' <summary>
    ''' 点胶开始事件
    ''' </summary>
    ''' <param name="Dis"></param>
    Private Sub OnDisStart(Dis As Dispensing)
        BeginInvoke(Sub()

                    End Sub)
    End Sub
    ''' <summary>
    ''' 运行完成事件
    ''' </summary>
    ''' <param name="Dis"></param>
    Private Sub OnRunComplete(Dis As Dispensing, ALM_Code As Dispensing.DJ_ALM)
        ' Runs RunCompleteEx on the UI thread, where the 3D scene and the grid can be touched.
        BeginInvoke(New Action(AddressOf RunCompleteEx))
    End Sub
    ''' <summary>
    ''' 运行开始事件
    ''' </summary>
    ''' <param name="Dis"></param>
    Private Sub OnRunStart(Dis As Dispensing)
        ' Runs RunStartEx on the UI thread.
        BeginInvoke(New Action(AddressOf RunStartEx))
    End Sub
    ''' <summary>
    ''' 运行停止事件
    ''' </summary>
    ''' <param name="Dis"></param>
    Private Sub OnRunStop(Dis As Dispensing)
        BeginInvoke(Sub()

                    End Sub)
    End Sub
    ''' <summary>
    ''' 寻找指令指针变化
    ''' </summary>
    ''' <param name="Dis"></param>
    ''' <param name="CurMark"></param>
    Private Sub OnMarkChange(Dis As Dispensing, CurMark As Integer)
        BeginInvoke(Sub()

                    End Sub)
    End Sub

    ''' <summary>
    ''' Starts the visible trace. It marks the run busy, appends the current position, moves all
    ''' queued points into RunLines, and highlights the current instruction.
    ''' </summary>
    Private Sub RunStartEx()
        ' Setting _Busy lets DoWork_Tick keep sampling.
        _Busy = True
        Select Case Dis.Mode
            Case Dispensing.TableMode.Vision, Dispensing.TableMode.Galvo
                Dim Loc = Dis.Axis_to_Coord
                Dim Point3D As Point3D = New Point3D(Loc.Position.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Loc.Position.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Loc.Position.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect))
                RunCurve.Enqueue(Point3D)
            Case Else
                Dim Point3D As Point3D = New Point3D(Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect) - Dis.DisPos_Z)
                RunCurve.Enqueue(Point3D)
        End Select
        ' The For bound is read once, so the loop dequeues exactly the points present when it
        ' starts, adding them to RunLines in queue order and leaving RunCurve empty.
        For A = 0 To RunCurve.Count - 1
            RunLines.Points.Add(RunCurve.Dequeue)
        Next
        ' The trace is drawn blue at 1.5 times the overlay line size.
        RunLines.Size = Vision.Overlay3D.LineSize * 1.5
        RunLines.Color = Windows.Media.Colors.Blue
        ' RunLines is added to the viewport only once; later calls keep appending points to the
        ' same polyline.
        If View3D1.Viewport3D.Children.Contains(RunLines) = False Then View3D1.Viewport3D.Children.Add(RunLines)

        For B = 0 To DotTableDataGridView.Rows.Count - 1
            ' The current instruction's row gets DeepSkyBlue and is scrolled to the top. If
            ' CurMark matches no row index, nothing is highlighted or scrolled.
            If B = Dis.CurMark Then
                DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.DeepSkyBlue
                DotTableDataGridView.FirstDisplayedScrollingRowIndex = B
            Else
                ' Other rows are coloured by the type parsed from column 1: 移动 SkyBlue, the nine
                ' types in the next Case Wheat, 驱动 YellowGreen, 移动选择 Pink, the three in the fifth
                ' Case Khaki, and any other type LightGray.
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
            End If
        Next
    End Sub
    ''' <summary>
    ''' Ends the visible trace by recording the final position and handing row colouring to
    ''' RunCompleteColours.
    ''' </summary>
    Private Sub RunCompleteEx()
        ' Clearing _Busy makes the next DoWork_Tick stop DoWork.
        _Busy = False
        Select Case Dis.Mode
            Case Dispensing.TableMode.Vision, Dispensing.TableMode.Galvo
                Dim Loc = Dis.Axis_to_Coord
                Dim Point3D As Point3D = New Point3D(Loc.Position.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Loc.Position.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Loc.Position.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect))
                ' The end point is queued without the 0.1 distance check, so the trace reaches the
                ' stop position even after a short final move.
                RunCurve.Enqueue(Point3D)
            Case Else
                Dim Point3D As Point3D = New Point3D(Dis.AxisX.Position - Dis.OriginPos.X - Dis.MoveOffset(Dis.EndDot.MoveSelect), Dis.AxisY.Position - Dis.OriginPos.Y - Dis.MoveOffset.Y(Dis.EndDot.MoveSelect), Dis.AxisZ.Position - Dis.OriginPos.Z - Dis.MoveOffset.Z(Dis.EndDot.MoveSelect) - Dis.DisPos_Z)
                RunCurve.Enqueue(Point3D)
        End Select

        ' Drains the queue into RunLines the same way RunStartEx does.
        For A = 0 To RunCurve.Count - 1
            RunLines.Points.Add(RunCurve.Dequeue)
        Next

        RunCompleteColours()
    End Sub

    Private Sub MarkChangeEx()
        ' Acts only for a non-negative mark, a shown run curve, and manual mode. The current row
        ' is marked Red, unlike the DeepSkyBlue used by RunStartEx.
        If Dis.CurMark >= 0 AndAlso ShowRunCurve = True AndAlso PLC.Manual(Dis.ProgramNum) = True Then
            For B = 0 To DotTableDataGridView.Rows.Count - 1
                If B = Dis.CurMark Then
                    DotTableDataGridView.Rows(B).DefaultCellStyle.BackColor = Color.Red
                    DotTableDataGridView.FirstDisplayedScrollingRowIndex = B
                Else
                    ' Uses the same palette as RunStartEx, so a colour change must be made in both
                    ' places to stay consistent.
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
                End If
            Next
        End If
    End Sub

End Class
End Namespace
