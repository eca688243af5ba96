' Menu handlers that add dispensing-program steps to the control. Each handler picks one
' instruction type and passes it to NewRow or InsertNewRow, and nothing happens while
' PLC.CurrentID is Nothing. The remaining helpers reset the 3D path preview, stop the background
' worker and flag a change. The nested NeedlePlacement class places the needle model in the 3D
' view from a point plus the move offset and its B/C angles. It also moves every point waiting in
' RunCurve into RunLines, so queued path points appear when the needle is next placed.
Imports System.Windows.Forms
Imports Garretor.App
Imports Garretor.App.WMX3
Imports Quintic
Imports Vision

Namespace GALVANO
Partial Public Class DisControl
    Inherits UserControl

    ''' <summary>
    ''' Program data the menus check: its Action and AOI collections gate two of the instruction
    ''' types, and NeedlePlacement.Apply reads MoveOffset and EndDot.MoveSelect from it to offset
    ''' the needle.
    ''' </summary>
    Public Dis As Dispensing
#Region "DLL状态与结果"

#End Region

    ''' <summary>
    ''' Path points waiting to be drawn. NeedlePlacement.Apply dequeues them in first-in, first-out
    ''' order into RunLines, so the drawn polyline keeps the order in which the points were queued.
    ''' </summary>
    Private ReadOnly RunCurve As New Queue(Of Windows.Media.Media3D.Point3D)
    ''' <summary>
    ''' Drawn path points in the 3D view. These only accumulate through Apply and are emptied by
    ''' DotTableDataGridView_CellValueChanged, which clears this visual and RunCurve together.
    ''' </summary>
    Private ReadOnly RunLines As New HelixToolkit.Wpf.PointsVisual3D


    ''' <summary>
    ''' First handler of the NewRow menu set. Every handler in this set returns without touching the
    ''' program when PLC.CurrentID equals Nothing, so rows can only be created once a current ID
    ''' exists.
    ''' </summary>
    Private Sub 初始化指令ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 初始化ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.初始化)
    End Sub
    Private Sub 移动选择ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 移动选择ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.移动选择)
    End Sub
    Private Sub 延时ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 延时ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.延时)
    End Sub
    Private Sub 动作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 动作ToolStripMenuItem.Click
        ' An action step is offered only when Dis.Action holds at least one entry, so the row
        ' never starts out with no action to choose from.
        If PLC.CurrentID = Nothing OrElse Dis.Action.Count = 0 Then Exit Sub
        NewRow(Dispensing.DJ_Type.动作)
    End Sub
    Private Sub 阵列ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 阵列ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.阵列)
    End Sub
    Private Sub 阵列结束ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 阵列结束ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.阵列结束)
    End Sub
    Private Sub 跳转ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 跳转ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.跳转)
    End Sub
    Private Sub 暂停ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 暂停ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.暂停)
    End Sub
    Private Sub 计数ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 计数ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.计数)
    End Sub
    Private Sub 判断ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 判断ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.判断)
    End Sub
    Private Sub 子程序ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 子程序ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.子程序)
    End Sub
    Private Sub 子程序结束ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 子程序结束ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.子程序结束)
    End Sub
    Private Sub 调用子程序ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 调用子程序ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.调用子程序)
    End Sub
    Private Sub 程序结束ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 程序结束ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.程序结束)
    End Sub
    ''' <summary>
    ''' The motion and path types below follow the same guard as the rest: one instruction type per
    ''' handler, passed unchanged to NewRow.
    ''' </summary>
    Private Sub 移动ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 移动ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.移动)
    End Sub
    Private Sub 起始点ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 起始点ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.起始点)
    End Sub
    Private Sub 结束点ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 结束点ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.结束点)
    End Sub
    Private Sub 直线ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 直线ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.直线)

    End Sub
    Private Sub 多段线ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 多段线ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.多段线)

    End Sub
    Private Sub 三点圆弧ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 三点圆弧ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.三点圆弧)

    End Sub
    Private Sub 圆心圆弧ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 圆心圆弧ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.圆心圆弧)

    End Sub
    Private Sub 曲线ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 曲线ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.曲线)

    End Sub
    Private Sub 点涂ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 点涂ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.点涂)

    End Sub
    Private Sub 组合直线ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 组合直线ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.组合直线)

    End Sub
    Private Sub 驱动ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 驱动ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.驱动)

    End Sub
    Private Sub 输出ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 输出ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.输出)

    End Sub
    Private Sub 定位拍照ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 定位拍照ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.定位拍照)

    End Sub
    Private Sub 定位计算ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 定位计算ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.定位计算)

    End Sub
    Private Sub 视觉检测ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 视觉检测ToolStripMenuItem.Click
        ' A vision-inspection step requires at least one entry in Dis.AOI, using the same count
        ' check as the action step above.
        If PLC.CurrentID = Nothing OrElse Dis.AOI.Count = 0 Then Exit Sub
        NewRow(Dispensing.DJ_Type.视觉检测)

    End Sub
    Private Sub 测高ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 测高ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.测高)

    End Sub
    Private Sub 输入等待ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 输入等待ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.输入等待)

    End Sub
    Private Sub 轴状态等待ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 轴状态等待ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.轴状态等待)

    End Sub
    Private Sub 轴运行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 轴运行ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.轴运行)

    End Sub
    Private Sub 轴停止ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 轴停止ToolStripMenuItem.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        NewRow(Dispensing.DJ_Type.轴停止)

    End Sub
    ''' <summary>
    ''' Second menu set, which mirrors the first item for item but calls InsertNewRow instead of
    ''' NewRow. The PLC.CurrentID guard is identical, so a change to one set's guards normally
    ''' belongs in the other set as well.
    ''' </summary>
    Private Sub 初始化指令ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 初始化ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.初始化)
    End Sub
    Private Sub 移动选择ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 移动选择ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.移动选择)
    End Sub
    Private Sub 延时ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 延时ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.延时)
    End Sub
    Private Sub 动作ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 动作ToolStripMenuItem1.Click
        ' Same Dis.Action guard as the NewRow action handler, so both menus refuse an action step
        ' under the same condition.
        If PLC.CurrentID = Nothing OrElse Dis.Action.Count = 0 Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.动作)
    End Sub
    Private Sub 阵列ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 阵列ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.阵列)
    End Sub
    Private Sub 阵列结束ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 阵列结束ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.阵列结束)
    End Sub
    Private Sub 跳转ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 跳转ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.跳转)
    End Sub
    Private Sub 暂停ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 暂停ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.暂停)
    End Sub
    Private Sub 计数ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 计数ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.计数)
    End Sub
    Private Sub 判断ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 判断ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.判断)
    End Sub
    Private Sub 子程序ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 子程序ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.子程序)
    End Sub
    Private Sub 子程序结束ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 子程序结束ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.子程序结束)
    End Sub
    Private Sub 调用子程序ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 调用子程序ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.调用子程序)
    End Sub
    Private Sub 程序结束ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 程序结束ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.程序结束)
    End Sub
    ''' <summary>
    ''' Motion and path types for the InsertNewRow menu. Each handler maps to the same DJ_Type value
    ''' as its NewRow counterpart.
    ''' </summary>
    Private Sub 移动ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 移动ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.移动)
    End Sub
    Private Sub 起始点ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 起始点ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.起始点)
    End Sub
    Private Sub 结束点ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 结束点ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.结束点)
    End Sub
    Private Sub 直线ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 直线ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.直线)
    End Sub
    Private Sub 多段线ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 多段线ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.多段线)
    End Sub
    Private Sub 三点圆弧ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 三点圆弧ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.三点圆弧)
    End Sub
    Private Sub 圆心圆弧ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 圆心圆弧ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.圆心圆弧)
    End Sub
    Private Sub 曲线ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 曲线ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.曲线)
    End Sub
    Private Sub 点涂ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 点涂ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.点涂)
    End Sub
    Private Sub 组合直线ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 组合直线ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.组合直线)
    End Sub
    Private Sub 驱动ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 驱动ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.驱动)
    End Sub
    Private Sub 输出ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 输出ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.输出)
    End Sub
    Private Sub 定位拍照ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 定位拍照ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.定位拍照)
    End Sub
    Private Sub 定位计算ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 定位计算ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.定位计算)
    End Sub
    Private Sub 视觉检测ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 视觉检测ToolStripMenuItem1.Click
        ' Same Dis.AOI guard as the NewRow vision handler.
        If PLC.CurrentID = Nothing OrElse Dis.AOI.Count = 0 Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.视觉检测)
    End Sub
    Private Sub 测高ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 测高ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.测高)
    End Sub
    Private Sub 输入等待ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 输入等待ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.输入等待)
    End Sub
    Private Sub 轴状态等待ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 轴状态等待ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.轴状态等待)
    End Sub
    Private Sub 轴运行ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 轴运行ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.轴运行)
    End Sub
    Private Sub 轴停止ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 轴停止ToolStripMenuItem1.Click
        If PLC.CurrentID = Nothing Then Exit Sub
        InsertNewRow(Dispensing.DJ_Type.轴停止)
    End Sub

    ''' <summary>
    ''' Resets the path preview and then redraws from the current selection. RunLines and the
    ''' RunCurve queue are both emptied first, so a later Apply cannot add points left over from
    ''' before the edit. The overlay registered under that key is cleared as well, and AddPoint is
    ''' then called with the current SelectionPosition.
    ''' </summary>
    Private Sub DotTableDataGridView_CellValueChanged()
        RunLines.Points.Clear()
        RunCurve.Clear()
        View3D1.Overlays("二标卡威科技西方七月").Clear()
        AddPoint(Nothing, SelectionPosition)
    End Sub

    ''' <summary>
    ''' Stops the DoWork worker only while it is still alive, so calling this when nothing is
    ''' running does nothing.
    ''' </summary>
    Private Sub Dis2_FormClosing()
        If DoWork.IsAlive Then DoWork.Stop()
    End Sub

    ''' <summary>
    ''' Forwards an edit of the picture value to MarkChangeEx.
    ''' </summary>
    Private Sub PictureEdit2_EditValueChanged()
        MarkChangeEx()
    End Sub
    ''' <summary>
    ''' The 3D view that Apply adds the needle model to. Apply also compares the model's transform
    ''' against this view's current one.
    ''' </summary>
    Friend WithEvents View3D1 As View3D



    Partial Friend NotInheritable Class NeedlePlacement
        ''' <summary>
        ''' Base point of the needle before the move offset is added.
        ''' </summary>
        Public Position As Windows.Media.Media3D.Point3D
        ''' <summary>
        ''' Source of the B and C angles that Apply uses to rotate the needle model.
        ''' </summary>
        Public DotPosition As Dispensing.DJ_Position
        ''' <summary>
        ''' Control whose Dis, NeedleModel, View3D1, RunCurve and RunLines Apply uses. Apply reads
        ''' it without a null check, so it must be set before Apply is called.
        ''' </summary>
        Public Owner As DisControl

        ''' <summary>
        ''' Builds one combined transform for the needle model. The reference point is Position plus
        ''' the MoveOffset entry selected by Dis.EndDot.MoveSelect; X comes from MoveOffset's
        ''' default member, and Y and Z come from its Y and Z members. For example, Position (10,
        ''' 20, 5) with offsets (1, 2, 3) gives a reference of (11, 22, 8). The model is moved
        ''' there, rotated by -B about the X axis, then by C + TransformPoint.C_ShowCorrection about
        ''' the Z axis, with both rotations centred on the reference.
        ''' </summary>
        Friend Sub Apply()
            If Owner.NeedleModel IsNot Nothing Then
                Dim _ReferencePosition As New Windows.Media.Media3D.Point3D(Position.X + Owner.Dis.MoveOffset(Owner.Dis.EndDot.MoveSelect), Position.Y + Owner.Dis.MoveOffset.Y(Owner.Dis.EndDot.MoveSelect), Position.Z + Owner.Dis.MoveOffset.Z(Owner.Dis.EndDot.MoveSelect))
                ' Pure translation for now. Its matrix is overwritten with the whole composite
                ' further down.
                Dim _MatrixTransform As New Windows.Media.Media3D.MatrixTransform3D(New Windows.Media.Media3D.Matrix3D() With {.OffsetX = _ReferencePosition.X, .OffsetY = _ReferencePosition.Y, .OffsetZ = _ReferencePosition.Z})
                ' Rotation about the X axis by the negated B angle, centred on the reference point
                ' so the needle turns in place rather than around the origin. For example, B = 90
                ' rotates by -90 degrees.
                Dim _RotateTransformB As New Windows.Media.Media3D.RotateTransform3D(New Windows.Media.Media3D.AxisAngleRotation3D(New Windows.Media.Media3D.Vector3D(1, 0, 0), -DotPosition.B), _ReferencePosition)
                Dim _RotateTransformC As New Windows.Media.Media3D.RotateTransform3D(New Windows.Media.Media3D.AxisAngleRotation3D(New Windows.Media.Media3D.Vector3D(0, 0, 1), DotPosition.C + TransformPoint.C_ShowCorrection), _ReferencePosition)
                ' Transform3DGroup applies its children in the order they were added: translate,
                ' then rotate about X, then rotate about Z.
                Dim _MoveGroup As New Windows.Media.Media3D.Transform3DGroup
                _MoveGroup.Children.Add(_MatrixTransform)
                _MoveGroup.Children.Add(_RotateTransformB)
                _MoveGroup.Children.Add(_RotateTransformC)
                ' The group's Value is computed while _MatrixTransform still holds only the
                ' translation, and the resulting composite then becomes that transform's matrix.
                ' After this step _MatrixTransform alone carries the whole placement, and the
                ' group is no longer needed.
                _MatrixTransform.Matrix = _MoveGroup.Value
                ' Adds the model to the viewport the first time only, because adding the same
                ' visual twice would not be valid.
                If Not Owner.View3D1.Viewport3D.Children.Contains(Owner.NeedleModel) Then Owner.View3D1.Viewport3D.Children.Add(Owner.NeedleModel)
                ' Assigns a new transform only when the composite matrix differs from the current
                ' one. Repeated calls at the same placement then leave the model's Transform
                ' object untouched.
                If _MatrixTransform.Value <> Owner.NeedleModel.Transform.Value Then Owner.NeedleModel.Transform = _MatrixTransform
            End If
            ' Runs even when NeedleModel is Nothing, so queued points are still drawn. The loop
            ' bound is taken from Count once, so exactly the points queued at the start are moved
            ' across, oldest first.
            For i As Integer = 0 To Owner.RunCurve.Count - 1
                Owner.RunLines.Points.Add(Owner.RunCurve.Dequeue)
            Next
        End Sub
        ''' <summary>
        ''' Copy constructor that takes Position and DotPosition from source. Owner is not copied,
        ''' so the new instance needs Owner assigned before Apply. A Nothing source leaves every
        ''' field at its default.
        ''' </summary>
        Public Sub New(ByVal source As NeedlePlacement)
            If source Is Nothing Then Return
            Position = source.Position
            DotPosition = source.DotPosition
        End Sub
    End Class
End Class
End Namespace
