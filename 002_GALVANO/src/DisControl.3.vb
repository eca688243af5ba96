' Prepares the program-editing control when it loads and relabels its offset list when the
' language changes. Loading registers the 3D models for transparent drawing and rebuilds Panel3
' with one fresh parameter panel per step type. It shows only the menu entries for step types
' listed in EditStr and fills the copy-target, offset and subroutine lists from Dis. It then draws
' the 3D view, shows the point of the selected table row, subscribes to production, run-state,
' marker, language and 3D-view events, and finally starts Timer1. LoadComp stays False from before
' the view is drawn until just after, and is set True once drawing finishes.
Imports ChoiceTech.Halcon.Control
Imports HalconDotNet

Namespace GALVANO
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

#Region "Form_Load  窗体加载执行"

    ''' <summary>
    ''' 窗体加载
    ''' </summary>
    Private Sub DJForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' At design time the designer hosts the control without the runtime objects used below,
        ' such as Dis, PLC and the camera image, so loading stops here.
        If Me.DesignMode Then Exit Sub
        ' This is a shared member on Vision.TransformPoint, so it is set again on every load and
        ' the value applies to every user of that class, not only this control.
        Vision.TransformPoint.C_ShowCorrection = -90.0#
        '视觉3D背景透明
        If Me.Model IsNot Nothing Then
            ' The Contains check stops a model from being added twice when Load runs again or when
            ' the same model object is already in the list; a model that is Nothing is skipped
            ' entirely.
            If Not View3D1.TransparentModelList.Contains(Me.Model) Then
                View3D1.TransparentModelList.Add(Me.Model)
            End If
        End If
        If Me.NeedleModel IsNot Nothing Then
            ' Same rule as for Model: add the needle model to the transparent list once only.
            If Not View3D1.TransparentModelList.Contains(Me.NeedleModel) Then
                View3D1.TransparentModelList.Add(Me.NeedleModel)
            End If
        End If
        If Me.PanleModel IsNot Nothing Then
            ' Same rule again for PanleModel, so all three models end up in the list at most once
            ' each.
            If Not View3D1.TransparentModelList.Contains(Me.PanleModel) Then
                View3D1.TransparentModelList.Add(Me.PanleModel)
            End If
        End If

        '获取手动程序号
        PLC.SetManualNum(Me, Me.Dis.ProgramNum)
        '清空显示Panel
        Me.InterfaceInit = New InterfaceInit()
        ' The panels are rebuilt on every load, so each one starts from its constructor state
        ' rather than keeping values from an earlier load.
        Me.InterfaceSetMoveSelect = New InterfaceSetMoveSelect()
        Me.InterfaceMove = New InterfaceMove()
        Me.InterfaceStart = New InterfaceStart()
        Me.InterfaceEnd = New InterfaceEnd()
        Me.InterfaceLine = New InterfaceLine()
        Me.InterfaceLines = New InterfaceLines()
        Me.InterfaceGroupLine = New InterfaceGroupLine()
        Me.InterfaceDot = New InterfaceDot()
        Me.InterfaceDelay = New InterfaceDelay()
        Me.InterfaceActuate = New InterfaceActuate()
        Me.InterfaceOut = New InterfaceOut()
        Me.InterfaceIn = New InterfaceIn()
        Me.InterfaceAxisWait = New InterfaceAxisWait()
        Me.InterfaceArc_Pass = New InterfaceArc_Pass()
        Me.InterfaceArc_Cen = New InterfaceArc_Cen()
        Me.InterfaceCurve = New InterfaceCurve()
        Me.InterfaceAxisRun = New InterfaceAxisRun()
        Me.InterfaceAxisStop = New InterfaceAxisStop()
        Me.InterfaceVision = New InterfaceVision()
        Me.InterfaceCalculate = New InterfaceCalculate()
        Me.InterfaceAoi = New InterfaceAoi
        Me.InterfaceAltimetry = New InterfaceAltimetry()
        Me.InterfaceAction = New InterfaceAction()
        Me.InterfaceArray = New InterfaceArray()
        Me.InterfaceArrayEnd = New InterfaceArrayEnd()
        Me.InterfaceGoto = New InterfaceGoto()
        Me.InterfacePause = New InterfacePause()
        Me.InterfaceCounter = New InterfaceCounter()
        Me.InterfaceJudge = New InterfaceJudge()
        Me.InterfaceSub = New InterfaceSub()
        Me.InterfaceSubEnd = New InterfaceSubEnd()
        Me.InterfaceCallSub = New InterfaceCallSub()
        Me.InterfaceProEnd = New InterfaceProEnd()
        ' Clearing Panel3 before adding means it holds exactly the panel instances just created,
        ' one per step type, and none left from a previous load.
        Panel3.Controls.Clear()
        '将匹配的Panel重新加入 控件容器
        Panel3.Controls.Add(Me.InterfaceInit)
        Panel3.Controls.Add(Me.InterfaceSetMoveSelect)
        Panel3.Controls.Add(Me.InterfaceMove)
        Panel3.Controls.Add(Me.InterfaceStart)
        Panel3.Controls.Add(Me.InterfaceEnd)
        Panel3.Controls.Add(Me.InterfaceLine)
        Panel3.Controls.Add(Me.InterfaceLines)
        Panel3.Controls.Add(Me.InterfaceGroupLine)
        Panel3.Controls.Add(Me.InterfaceDot)
        Panel3.Controls.Add(Me.InterfaceDelay)
        Panel3.Controls.Add(Me.InterfaceActuate)
        Panel3.Controls.Add(Me.InterfaceOut)
        Panel3.Controls.Add(Me.InterfaceIn)
        Panel3.Controls.Add(Me.InterfaceAxisWait)
        Panel3.Controls.Add(Me.InterfaceArc_Pass)
        Panel3.Controls.Add(Me.InterfaceArc_Cen)
        Panel3.Controls.Add(Me.InterfaceCurve)
        Panel3.Controls.Add(Me.InterfaceAxisRun)
        Panel3.Controls.Add(Me.InterfaceAxisStop)
        Panel3.Controls.Add(Me.InterfaceVision)
        Panel3.Controls.Add(Me.InterfaceCalculate)
        Panel3.Controls.Add(Me.InterfaceAoi)
        Panel3.Controls.Add(Me.InterfaceAltimetry)
        Panel3.Controls.Add(Me.InterfaceAction)
        Panel3.Controls.Add(Me.InterfaceArray)
        Panel3.Controls.Add(Me.InterfaceArrayEnd)
        Panel3.Controls.Add(Me.InterfaceGoto)
        Panel3.Controls.Add(Me.InterfacePause)
        Panel3.Controls.Add(Me.InterfaceCounter)
        Panel3.Controls.Add(Me.InterfaceJudge)
        Panel3.Controls.Add(Me.InterfaceSub)
        Panel3.Controls.Add(Me.InterfaceSubEnd)
        Panel3.Controls.Add(Me.InterfaceCallSub)
        Panel3.Controls.Add(Me.InterfaceProEnd)

        '根据选择的程序类别确定 显示类别
        For i As Integer = 0 To EditStr.Count - 1
            ' EditStr lists the step types this program may use. Each match makes the type visible
            ' in both menus, the item and its ...1 twin. Types absent from EditStr keep the
            ' visibility set in the designer, because nothing here hides them, and a type listed
            ' twice just sets the same items twice.
            Select Case EditStr(i)
                Case Dispensing.DJ_Type.初始化
                    Me.初始化ToolStripMenuItem.Visible = True
                    Me.初始化ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.移动选择
                    Me.移动选择ToolStripMenuItem.Visible = True
                    Me.移动选择ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.移动
                    Me.移动ToolStripMenuItem.Visible = True
                    Me.移动ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.起始点
                    Me.起始点ToolStripMenuItem.Visible = True
                    Me.起始点ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.结束点
                    Me.结束点ToolStripMenuItem.Visible = True
                    Me.结束点ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.直线
                    Me.直线ToolStripMenuItem.Visible = True
                    Me.直线ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.多段线
                    Me.多段线ToolStripMenuItem.Visible = True
                    Me.多段线ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.组合直线
                    Me.组合直线ToolStripMenuItem.Visible = True
                    Me.组合直线ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.点涂
                    Me.点涂ToolStripMenuItem.Visible = True
                    Me.点涂ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.延时
                    Me.延时ToolStripMenuItem.Visible = True
                    Me.延时ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.驱动
                    Me.驱动ToolStripMenuItem.Visible = True
                    Me.驱动ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.输出
                    Me.输出ToolStripMenuItem.Visible = True
                    Me.输出ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.输入等待
                    Me.输入等待ToolStripMenuItem.Visible = True
                    Me.输入等待ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.轴状态等待
                    Me.轴状态等待ToolStripMenuItem.Visible = True
                    Me.轴状态等待ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.三点圆弧
                    Me.三点圆弧ToolStripMenuItem.Visible = True
                    Me.三点圆弧ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.圆心圆弧
                    Me.圆心圆弧ToolStripMenuItem.Visible = True
                    Me.圆心圆弧ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.曲线
                    Me.曲线ToolStripMenuItem.Visible = True
                    Me.曲线ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.轴运行
                    Me.轴运行ToolStripMenuItem.Visible = True
                    Me.轴运行ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.轴停止
                    Me.轴停止ToolStripMenuItem.Visible = True
                    Me.轴停止ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.定位拍照
                    Me.定位拍照ToolStripMenuItem.Visible = True
                    Me.定位拍照ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.定位计算
                    Me.定位计算ToolStripMenuItem.Visible = True
                    Me.定位计算ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.视觉检测
                    Me.视觉检测ToolStripMenuItem.Visible = True
                    Me.视觉检测ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.测高
                    Me.测高ToolStripMenuItem.Visible = True
                    Me.测高ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.动作
                    Me.动作ToolStripMenuItem.Visible = True
                    Me.动作ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.阵列
                    Me.阵列ToolStripMenuItem.Visible = True
                    Me.阵列ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.阵列结束
                    Me.阵列结束ToolStripMenuItem.Visible = True
                    Me.阵列结束ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.跳转
                    Me.跳转ToolStripMenuItem.Visible = True
                    Me.跳转ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.暂停
                    Me.暂停ToolStripMenuItem.Visible = True
                    Me.暂停ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.计数
                    Me.计数ToolStripMenuItem.Visible = True
                    Me.计数ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.判断
                    Me.判断ToolStripMenuItem.Visible = True
                    Me.判断ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.子程序
                    Me.子程序ToolStripMenuItem.Visible = True
                    Me.子程序ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.子程序结束
                    Me.子程序结束ToolStripMenuItem.Visible = True
                    Me.子程序结束ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.调用子程序
                    Me.调用子程序ToolStripMenuItem.Visible = True
                    Me.调用子程序ToolStripMenuItem1.Visible = True
                Case Dispensing.DJ_Type.程序结束
                    Me.程序结束ToolStripMenuItem.Visible = True
                    Me.程序结束ToolStripMenuItem1.Visible = True
            End Select

        Next
        ' Rotation of the 3D view is turned on only for XY and XY_Z tables; for any other mode
        ' CanRotate keeps its current value.
        Select Case Dis.Mode
            Case Dispensing.TableMode.XY, Dispensing.TableMode.XY_Z
                View3D1.CanRotate = True
        End Select

        ' LoadComp stays False while the lists are filled and the view is drawn, and is set True
        ' only after DrawImage returns.
        LoadComp = False
        ' With no camera, the image view and its switch are hidden and only ElementHost1 is shown;
        ' with a camera, the image window's mouse events are wired instead.
        If Dis.Camera Is Nothing Then
            Me.显示切换.Visible = False
            Me.ElementHost1.Visible = True
            Me.C_NdividualImage1.Visible = False
        Else
            ' The caption counts cameras from 1, so CameraNum 0 shows 1; the ToString then CInt
            ' round trip gives back the same integer.
            Me.C_NdividualImage1.TextStr = CInt((Dis.CameraNum + 1).ToString())
            ' These handlers are added each time Load runs, and nothing in this method removes
            ' them.
            AddHandler Me.C_NdividualImage1.hWindow_Final1.HDoubleclick, New clickDouble(AddressOf Me.ClickDoubleHandler)
            AddHandler Me.C_NdividualImage1.hWindow_Final1.hWindowControl.HMouseMove, New HMouseEventHandler(AddressOf Me.HMouseMoveHandler)
            AddHandler Me.C_NdividualImage1.hWindow_Final1.hWindowControl.HMouseDown, New HMouseEventHandler(AddressOf Me.HMouseDownHandler)
            AddHandler Me.C_NdividualImage1.hWindow_Final1.hWindowControl.HMouseUp, New HMouseEventHandler(AddressOf Me.HMouseUpHandler)
        End If
        粘贴ToolStripMenuItem1.Enabled = False
        粘贴.Enabled = False
        插入剪贴板ToolStripMenuItem1.Enabled = False
        插入剪贴板.Enabled = False
        恢复ToolStripMenuItem1.Enabled = False
        重做ToolStripMenuItem1.Enabled = False

        ' One entry per target program in CopyStr. For example, CopyStr holding "2" and "5" gives
        ' two entries, and the first is selected. With an empty CopyStr, both the button and the
        ' list are hidden.
        If CopyStr.Count > 0 Then
            复制到.Visible = True
            复制选项.Visible = True
            复制选项.Items.Clear()
            For i As Integer = 0 To CopyStr.Count - 1
                复制选项.Items.Add("复制到程序" & CopyStr(i) & "末尾")
            Next
            复制选项.SelectedIndex = 0
        Else
            复制到.Visible = False
            复制选项.Visible = False
        End If
        SelectComboBox.Items.Clear()
        ' English uses the StrE labels and every other language uses Str; both are read for
        ' indexes 0 to MoveOffset.Count - 1, so each must hold at least Count entries.
        If Language.SysLanguage = Language.LanguageEnum.英文 Then
            For i As Integer = 0 To Dis.MoveOffset.Count - 1
                SelectComboBox.Items.Add(Dis.MoveOffset.StrE(i))
            Next
        Else
            For i As Integer = 0 To Dis.MoveOffset.Count - 1
                SelectComboBox.Items.Add(Dis.MoveOffset.Str(i))
            Next
        End If
        ' Setting index 0 needs at least one item, so MoveOffset.Count of zero would make the
        ' ComboBox throw ArgumentOutOfRangeException here.
        SelectComboBox.SelectedIndex = 0
        SubNoComboBox.Items.Clear()
        ' Named subroutines come from SubStr when it has any. Otherwise SubNo names are generated,
        ' so SubNo 3 gives 子程序0, 子程序1 and 子程序2.
        If Dis.SubStr.Count > 0 Then
            For i As Integer = 0 To Dis.SubStr.Count - 1
                SubNoComboBox.Items.Add(Dis.SubStr(i))
            Next
        Else
            For i As Integer = 0 To Dis.SubNo - 1
                SubNoComboBox.Items.Add("子程序" + CType(i, String))
            Next
        End If
        ' EditNum must be a valid index into the list just built, or the ComboBox throws.
        SubNoComboBox.SelectedIndex = Dis.EditNum
        ' With rows present the selection is reset to the first row; with an empty table
        ' SelectionPosition keeps whatever value it already had.
        If DotTableDataGridView.Rows.Count > 0 Then
            SelectionPosition = 0
        End If
        If Dis IsNot Nothing Then
            ' Dis is told the table's row count so that it matches the grid as loaded.
            Dis.TableRowsCount = DotTableDataGridView.Rows.Count
        End If
        ' The 3D view is drawn while LoadComp is still False.
        DrawImage(View3D1)
        LoadComp = True

        DotTableDataGridView.Visible = True
        DotTableDataGridView.Focus()
        ' The row's second cell (index 1) is parsed by DJ_SetStr against Dis, and the resulting
        ' step is shown by AddPoint at that row; both guards keep the row index inside the table.
        If DotTableDataGridView.Rows.Count > 0 AndAlso Me.SelectionPosition >= 0 Then
            Dim aa = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(Me.SelectionPosition).Cells(1).Value, Dis)
            AddPoint(aa, Me.SelectionPosition)
        End If

        '生产中 载入完 程序 
        AddHandler PLC.Product1.LoadComplete, AddressOf OnLoadComplete
        '模组开始运行
        AddHandler Dis.DisStart, AddressOf OnDisStart
        '模组运行完成
        AddHandler Dis.RunComplete, AddressOf OnRunComplete
        '模组运行中
        AddHandler Dis.RunStart, AddressOf OnRunStart
        '模组停止
        AddHandler Dis.RunStop, AddressOf OnRunStop
        '指向的点位 发生了变化
        AddHandler Dis.MarkChange, AddressOf OnMarkChange


        ' Language changes are routed to FormLanguageChange below so the offset list can be
        ' relabelled.
        AddHandler Language.FormLanguageChange, AddressOf Me.FormLanguageChange
        ' The 3D view's ROI and mouse events are wired after the first DrawImage call.
        AddHandler View3D1.RoiChanged, AddressOf Me.View3D1_RoiChanged
        AddHandler View3D1.MouseDown, AddressOf Me.View3D1_MouseDown
        AddHandler View3D1.MouseUp, AddressOf Me.View3D1_MouseUp
        AddHandler View3D1.LostFocus, AddressOf Me.View3D1_LostFocus
        ' The timer is started last, after every list, panel and handler above is in place.
        Timer1.Start()
    End Sub


    ''' <summary>
    ''' 窗体语言发生变化
    ''' </summary>
    ''' <param name="OldLanguage"></param>
    ''' <param name="NewLanguage"></param>
    ''' <remarks></remarks>
    Private Sub FormLanguageChange(ByVal OldLanguage As Language.LanguageEnum, ByVal NewLanguage As Language.LanguageEnum)
        ' The current index is saved first because Clear empties the list and drops the selection.
        Dim a As Integer = SelectComboBox.SelectedIndex
        SelectComboBox.Items.Clear()
        ' The labels are picked from Language.SysLanguage, with StrE for English and Str
        ' otherwise, over the same MoveOffset.Count entries as on load.
        If Language.SysLanguage = Language.LanguageEnum.英文 Then
            For i As Integer = 0 To Dis.MoveOffset.Count - 1
                SelectComboBox.Items.Add(Dis.MoveOffset.StrE(i))
            Next
        Else
            For i As Integer = 0 To Dis.MoveOffset.Count - 1
                SelectComboBox.Items.Add(Dis.MoveOffset.Str(i))
            Next
        End If
        ' The saved index is restored as it was, so the same offset stays selected; it only stays
        ' valid because both label sets are filled over the same MoveOffset.Count.
        SelectComboBox.SelectedIndex = a
    End Sub

#End Region


End Class
End Namespace
