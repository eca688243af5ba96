' Event handlers and display properties for a WinForms user control that hosts a WPF 3D view
' (View3D1, inside ElementHost1) next to an image control and a point table grid. Menu and toolbar
' clicks either flip the ShowObject and ShowRunCurve properties, whose setters update the button
' state, tooltip and 3D scene, or call editing commands on the table when a current entry exists.
' Mouse-up and focus-loss on the 3D view both end a pending ROI drag through the shared RoiMove
' flag. Zoom commands animate the WPF camera through HelixToolkit's CameraHelper.
Imports Dispensing.DJ_Type
Imports Dispensing.TableMode
Imports HelixToolkit.Wpf
Imports System.ComponentModel
Imports System.Resources
Imports System.Windows.Media.Media3D
Imports Vision.Overlay3D

Namespace GALVANO
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    Private WithEvents DoWork As New PLC_Timer("", 1)
    ''' <summary>
    ''' PointSize is written to a shared Overlay3D setting, so the last control constructed decides
    ''' the point size for every overlay that reads it.
    ''' </summary>
    Public Sub New(Optional PointSize As Double = 0.3)
        InitializeComponent()
        ' Sets the shared DataInti default to 不初始化 before any data work happens in this control.
        DefaultValue.DataInti = Dispensing.DataInit_Type.不初始化
        Vision.Overlay3D.PointSize = PointSize
    End Sub
    ''' <summary>
    ''' Runs each time the context menu opens, so the resources and item visibility are refreshed to
    ''' match the current language and EditStr contents.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Opened
        ' The resource manager is keyed on the runtime type, so the menu text comes from this
        ' control's own resource set.
        Dim resource As ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(Me.GetType())
        Language.ApplyResouce(Me.ContextMenuStrip1, resource)
        ' Each DJ_Type in EditStr shows its two matching menu items, one from each set of items.
        ' This loop only ever sets Visible to True, so items for types missing from EditStr keep
        ' their earlier visibility. A type listed twice has no further effect.
        For ii As Integer = 0 To EditStr.Count - 1
            Select Case EditStr(ii)
                Case DJ_Type.初始化
                    初始化ToolStripMenuItem.Visible = True : 初始化ToolStripMenuItem1.Visible = True
                Case DJ_Type.移动选择
                    移动选择ToolStripMenuItem.Visible = True : 移动选择ToolStripMenuItem1.Visible = True
                Case DJ_Type.移动
                    移动ToolStripMenuItem.Visible = True : 移动ToolStripMenuItem1.Visible = True
                Case DJ_Type.起始点
                    起始点ToolStripMenuItem.Visible = True : 起始点ToolStripMenuItem1.Visible = True
                Case DJ_Type.结束点
                    结束点ToolStripMenuItem.Visible = True : 结束点ToolStripMenuItem1.Visible = True
                Case DJ_Type.直线
                    直线ToolStripMenuItem.Visible = True : 直线ToolStripMenuItem1.Visible = True
                Case DJ_Type.多段线
                    多段线ToolStripMenuItem.Visible = True : 多段线ToolStripMenuItem1.Visible = True
                Case DJ_Type.组合直线
                    组合直线ToolStripMenuItem.Visible = True : 组合直线ToolStripMenuItem1.Visible = True
                Case DJ_Type.点涂
                    点涂ToolStripMenuItem.Visible = True : 点涂ToolStripMenuItem1.Visible = True
                Case DJ_Type.延时
                    延时ToolStripMenuItem.Visible = True : 延时ToolStripMenuItem1.Visible = True
                Case DJ_Type.驱动
                    驱动ToolStripMenuItem.Visible = True : 驱动ToolStripMenuItem1.Visible = True
                Case DJ_Type.输出
                    输出ToolStripMenuItem.Visible = True : 输出ToolStripMenuItem1.Visible = True
                Case DJ_Type.输入等待
                    输入等待ToolStripMenuItem.Visible = True : 输入等待ToolStripMenuItem1.Visible = True
                Case DJ_Type.轴状态等待
                    轴状态等待ToolStripMenuItem.Visible = True : 轴状态等待ToolStripMenuItem1.Visible = True
                Case DJ_Type.三点圆弧
                    三点圆弧ToolStripMenuItem.Visible = True : 三点圆弧ToolStripMenuItem1.Visible = True
                Case DJ_Type.圆心圆弧
                    圆心圆弧ToolStripMenuItem.Visible = True : 圆心圆弧ToolStripMenuItem1.Visible = True
                Case DJ_Type.曲线
                    曲线ToolStripMenuItem.Visible = True : 曲线ToolStripMenuItem1.Visible = True
                Case DJ_Type.轴运行
                    轴运行ToolStripMenuItem.Visible = True : 轴运行ToolStripMenuItem1.Visible = True
                Case DJ_Type.轴停止
                    轴停止ToolStripMenuItem.Visible = True : 轴停止ToolStripMenuItem1.Visible = True
                Case DJ_Type.定位拍照
                    定位拍照ToolStripMenuItem.Visible = True : 定位拍照ToolStripMenuItem1.Visible = True
                Case DJ_Type.定位计算
                    定位计算ToolStripMenuItem.Visible = True : 定位计算ToolStripMenuItem1.Visible = True
                Case DJ_Type.视觉检测
                    视觉检测ToolStripMenuItem.Visible = True : 视觉检测ToolStripMenuItem1.Visible = True
                Case DJ_Type.测高
                    测高ToolStripMenuItem.Visible = True : 测高ToolStripMenuItem1.Visible = True
                Case DJ_Type.动作
                    动作ToolStripMenuItem.Visible = True : 动作ToolStripMenuItem1.Visible = True
                Case DJ_Type.阵列
                    阵列ToolStripMenuItem.Visible = True : 阵列ToolStripMenuItem1.Visible = True
                Case DJ_Type.阵列结束
                    阵列结束ToolStripMenuItem.Visible = True : 阵列结束ToolStripMenuItem1.Visible = True
                Case DJ_Type.跳转
                    跳转ToolStripMenuItem.Visible = True : 跳转ToolStripMenuItem1.Visible = True
                Case DJ_Type.暂停
                    暂停ToolStripMenuItem.Visible = True : 暂停ToolStripMenuItem1.Visible = True
                Case DJ_Type.计数
                    计数ToolStripMenuItem.Visible = True : 计数ToolStripMenuItem1.Visible = True
                Case DJ_Type.判断
                    判断ToolStripMenuItem.Visible = True : 判断ToolStripMenuItem1.Visible = True
                Case DJ_Type.子程序
                    子程序ToolStripMenuItem.Visible = True : 子程序ToolStripMenuItem1.Visible = True
                Case DJ_Type.子程序结束
                    子程序结束ToolStripMenuItem.Visible = True : 子程序结束ToolStripMenuItem1.Visible = True
                Case DJ_Type.调用子程序
                    调用子程序ToolStripMenuItem.Visible = True : 调用子程序ToolStripMenuItem1.Visible = True
                Case DJ_Type.程序结束
                    程序结束ToolStripMenuItem.Visible = True : 程序结束ToolStripMenuItem1.Visible = True
            End Select
        Next
    End Sub
    ''' <summary>
    ''' The ShowObject setter does the real work: it updates the check state and tooltip, then
    ''' redraws.
    ''' </summary>
    Private Sub 显示对象_Click(sender As Object, e As EventArgs) Handles 显示对象.Click
        ShowObject = Not (ShowObject)
    End Sub
    ''' <summary>
    ''' Flips ShowRunCurve; turning it off also clears the recorded track, as the setter shows.
    ''' </summary>
    Private Sub 清除运行轨迹_Click(sender As Object, e As EventArgs) Handles 显示运行轨迹.Click
        ShowRunCurve = Not (ShowRunCurve)
    End Sub
    Private Sub 显示切换_Click(sender As Object, e As EventArgs) Handles 显示切换.Click
        ' Swaps which of the two views is shown. If the image control is visible, the 3D host
        ' takes its place; otherwise the image control returns. The two are never shown at the
        ' same time.
        Dim visible As Boolean = True
        If visible = C_NdividualImage1.Visible Then
            ElementHost1.Visible = True
            C_NdividualImage1.Visible = False
        Else
            ElementHost1.Visible = False
            C_NdividualImage1.Visible = True
        End If
    End Sub
    Private Sub OpenCamSet_Click(sender As Object, e As EventArgs) Handles OpenCamSet.Click
        ' Looks up an already open form by this name string. If one is found, the existing
        ' PLC.CameraForm is focused instead of a second instance being created.
        If Application.OpenForms("0x8BFBFF40BC401D6AL") Is Nothing Then
            PLC.CameraForm = New CameraForm
            PLC.CameraForm.Show()
        Else
            PLC.CameraForm.Focus()
        End If
    End Sub
    Private Sub View3D1_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Dim tt As Dispensing.TableMode = Dis.Mode
    End Sub
    Private Sub View3D1_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' RoiMove marks an ROI drag in progress. RoiChanged is called once and the flag is then
        ' cleared, so a later event does not repeat the update.
        If RoiMove Then
            RoiChanged()
            RoiMove = False
        End If
    End Sub
    Private Sub View3D1_LostFocus(sender As Object, e As Windows.RoutedEventArgs)
        ' Handles a drag that ends because focus leaves the view instead of by a mouse release, so
        ' the ROI change is still applied.
        If RoiMove Then
            RoiChanged()
            RoiMove = False
        End If
    End Sub
    Private Sub 放大_Click(sender As Object, e As EventArgs) Handles 放大.Click
        ' Passes the camera's position and look direction to LineExtend1 with a step of 10 to get
        ' a new position. The look and up directions stay the same, so only the position changes.
        ' The move is animated over 200 ms.
        HelixToolkit.Wpf.CameraHelper.AnimateTo(Me.View3D1.Viewport3D.Camera, LineExtend1(Me.View3D1.Viewport3D.Camera.Position, Me.View3D1.Viewport3D.Camera.LookDirection, 10), Me.View3D1.Viewport3D.Camera.LookDirection, Me.View3D1.Viewport3D.Camera.UpDirection, 200)
    End Sub
    Private Sub 缩小_Click(sender As Object, e As EventArgs) Handles 缩小.Click
        ' Same as zooming in, but with a step of -10, so the position moves the other way along
        ' the look direction.
        HelixToolkit.Wpf.CameraHelper.AnimateTo(Me.View3D1.Viewport3D.Camera, LineExtend1(Me.View3D1.Viewport3D.Camera.Position, Me.View3D1.Viewport3D.Camera.LookDirection, -10), Me.View3D1.Viewport3D.Camera.LookDirection, Me.View3D1.Viewport3D.Camera.UpDirection, 200)
    End Sub
    Private Sub 自适应_Click(sender As Object, e As EventArgs) Handles 自适应.Click
        ' Fits the view to all of the scene's content, animated over 400 ms.
        Me.View3D1.Viewport3D.ZoomExtents(400)
    End Sub
    Private Sub 重做ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 重做.Click
        ' Redo and Restore act on the grid only while Manual reports true for the current program
        ' number.
        If Manual(Dis.ProgramNum) Then Redo(DotTableDataGridView)
    End Sub
    Private Sub 恢复ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 恢复.Click
        If Manual(Dis.ProgramNum) Then Restore(DotTableDataGridView)
    End Sub
    Private Sub 插入剪贴板行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入剪贴板.Click
        ''剪贴板粘贴
        If CurrentID <> 0 Then Insert()
    End Sub
    Private Sub 删除ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除.Click
        ' Delete, delete-all and insert all need a current entry; a CurrentID of 0 means there is
        ' none.
        If CurrentID <> 0 Then Del()
    End Sub
    Private Sub 全部删除_Click(sender As Object, e As EventArgs) Handles 全部删除.Click
        If CurrentID <> 0 Then AllDel()
    End Sub
    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移.Click
        ' CurrentID is converted implicitly to Boolean here, so any nonzero value counts as true,
        ' the same as the <> 0 checks above.
        If CurrentID Then
            MoveUp()
            ' After MoveUp, the row above SelectionPosition is selected. For example, position 3
            ' selects row 2, while position 0 selects nothing. The grid scrolls up one row if it
            ' is not already at the top.
            If SelectionPosition > 0 Then
                Me.DotTableDataGridView.Rows(SelectionPosition - 1).Selected = True
                If Me.DotTableDataGridView.FirstDisplayedScrollingRowIndex > 0 Then Me.DotTableDataGridView.FirstDisplayedScrollingRowIndex -= 1
            End If
        End If
    End Sub
    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移.Click
        If CurrentID Then
            MoveDown()
            ' Selects the row below only if there is one. With 5 rows, position 3 selects row 4,
            ' and position 4 does nothing. The scroll offset moves down one row while it is less
            ' than the last row index.
            If SelectionPosition < Me.DotTableDataGridView.Rows.Count - 1 Then
                Me.DotTableDataGridView.Rows(SelectionPosition + 1).Selected = True
                If Me.DotTableDataGridView.FirstDisplayedScrollingRowIndex < Me.DotTableDataGridView.Rows.Count - 1 Then Me.DotTableDataGridView.FirstDisplayedScrollingRowIndex += 1
            End If
        End If
    End Sub
    Private Sub 复制ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 复制.Click
        ' Copy also needs a nonzero CurrentID.
        If CurrentID Then Copy()
    End Sub
    Public ReadOnly Property IsShowDirArrow As Boolean
        Get
            ' Returns True only for PanleMode and ProductMode; every other table mode returns
            ' False.
            Select Case Dis.Mode
                Case Dispensing.TableMode.PanleMode, Dispensing.TableMode.ProductMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Starts as True, so objects are shown until the user turns them off.
    ''' </summary>
    Dim MyShowObject As Boolean = True
    Public Property ShowObject As Boolean
        Get
            Return MyShowObject
        End Get
        Set(value As Boolean)
            ' Returning early when the value is unchanged skips the tooltip update and the redraw.
            If MyShowObject = value Then Exit Property
            MyShowObject = value
            显示对象.Checked = ShowObject
            ' The tooltip shows the current state, in English when that is the system language and
            ' in Chinese otherwise.
            If 显示对象.Checked Then
                Select Case Language.SysLanguage
                    Case Language.LanguageEnum.英文
                        显示对象.ToolTipText = "Show Obj"
                    Case Else
                        显示对象.ToolTipText = "显示对象"
                End Select
            Else
                Select Case Language.SysLanguage
                    Case Language.LanguageEnum.英文
                        显示对象.ToolTipText = "Hide Obj"
                    Case Else
                        显示对象.ToolTipText = "隐藏对象"
                End Select
            End If
            ' Redraws the 3D view so the new visibility takes effect right away.
            DrawImage(View3D1)
        End Set
    End Property
    Public Property ShowRunCurve As Boolean
        Get
            Return MyShowRunCurve
        End Get
        Set(value As Boolean)
            ' Returning early when the value is unchanged avoids clearing the track or touching
            ' the viewport for no reason.
            If MyShowRunCurve = value Then Exit Property
            MyShowRunCurve = value
            显示运行轨迹.Checked = ShowRunCurve
            If ShowRunCurve Then
                ' The Contains check stops the needle model from being added to the viewport
                ' twice. Nothing is added while NeedleModel is still Nothing.
                If NeedleModel IsNot Nothing AndAlso Not View3D1.Viewport3D.Children.Contains(NeedleModel) Then
                    View3D1.Viewport3D.Children.Add(NeedleModel)
                End If
                Select Case Language.SysLanguage
                    Case Language.LanguageEnum.英文
                        显示运行轨迹.ToolTipText = "ShowTrack"
                    Case Else
                        显示运行轨迹.ToolTipText = "显示运行轨迹"
                End Select
            Else
                ' Turning the track off resets _Busy and empties both RunCurve and the RunLines
                ' points, so turning it on again starts from an empty track.
                _Busy = False
                RunCurve.Clear() : RunLines.Points.Clear()
                ' Removes the needle model only if it is present, so hiding twice or hiding before
                ' it was added does nothing.
                If NeedleModel IsNot Nothing AndAlso View3D1.Viewport3D.Children.Contains(NeedleModel) Then
                    View3D1.Viewport3D.Children.Remove(NeedleModel)
                End If
                Select Case Language.SysLanguage
                    Case Language.LanguageEnum.英文
                        显示运行轨迹.ToolTipText = "HidTrack"
                    Case Else
                        显示运行轨迹.ToolTipText = "隐藏运行轨迹"
                End Select
            End If

        End Set
    End Property

End Class
End Namespace
