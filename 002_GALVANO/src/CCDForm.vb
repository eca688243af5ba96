' Lets an operator pick a point on a camera image relative to a fixed origin, and optionally jog
' two axes while watching a live image. On load, the viewer is sized to the image's aspect ratio,
' dashed crosshairs mark the origin at (org_x, org_y), and a single point ROI is placed there. The
' point's offset from the origin is kept in step with the X, Y and C numeric controls in both
' directions and copied into Pos. Pressing a jog button starts a Timer1 capture loop, and Timer2
' ends that loop a delay after the button is released.
Imports Vision
Namespace GALVANO
Public Class CCDForm
    ''' <summary>
    ''' Offset of the selected point from the origin in pixels, plus C. It is zeroed on load and
    ''' rewritten from the numeric controls on every value change and every capture tick.
    ''' </summary>
    Public Pos As BaseStructure.XYCPosition
    Public Axis_Pos As BaseStructure.XYPosition
    ''' <summary>
    ''' Pixel coordinates of the origin in the image. The numeric controls hold offsets from here,
    ''' so ROI x = X.Value + org_x.
    ''' </summary>
    Public org_x As Integer
    Public org_y As Integer
    Public A As Integer
    ''' <summary>
    ''' Window title applied on load.
    ''' </summary>
    Public Str As String
    ''' <summary>
    ''' Index into PLC.Cam.cloneobject.visionOperates, used both for the pixel scale of the needle
    ''' outline and for live capture.
    ''' </summary>
    Public CameraNum As Integer = 0
    ''' <summary>
    ''' Axis numbers for the jog button pairs; a negative value hides that pair.
    ''' </summary>
    Public AxisX As Integer = -1
    Public AxisY As Integer = -1
    Public AxisX_Pos As Double = 0
    Public AxisY_Pos As Double = 0
    ''' <summary>
    ''' When True, the F button jogs negative and the R button jogs positive; when False, the
    ''' buttons keep their designer settings.
    ''' </summary>
    Public AxisX_Negate As Boolean = False
    Public AxisY_Negate As Boolean = False
    ''' <summary>
    ''' Needle outline size before scaling; zero or less draws no outline.
    ''' </summary>
    Friend NeedleSize As Double = 0
    ''' <summary>
    ''' Keeps the capture loop in Timer1_Tick running; Timer2 clears it.
    ''' </summary>
    Dim ImageUpdata As Boolean
    Private Sub CCDForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Paired with CCDFormCheck1, which is called during load.
        CCDFormCheck0(Me)
    End Sub
    ''' <summary>
    ''' Shows a new bitmap in the viewer; returns False and leaves the display unchanged when given
    ''' Nothing.
    ''' </summary>
    Function SetImage(image As Bitmap) As Boolean
        If image IsNot Nothing Then
            AxCWIMAQViewer1.Image.SetImage(image)
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub CCDForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim roi_1 As New Vision.PointContour
        If Not Me.DesignMode Then
            Try
                ' Square or landscape images keep the viewer width and scale its height to the
                ' image ratio; for example, a 640-wide viewer and a 1280x960 image give 640x480.
                ' Portrait images fix the viewer at 480 wide. The form height then changes by the
                ' difference between the new viewer height and 480.
                If AxCWIMAQViewer1.Image.Height <= AxCWIMAQViewer1.Image.Width Then
                    AxCWIMAQViewer1.Size = New Size(AxCWIMAQViewer1.Width, (AxCWIMAQViewer1.Width * AxCWIMAQViewer1.Image.Height) / AxCWIMAQViewer1.Image.Width)
                    Me.Size = New Size(Me.Width, Me.Height + (AxCWIMAQViewer1.Size.Height - 480))

                Else
                    AxCWIMAQViewer1.Size = New Size(480, (480 * AxCWIMAQViewer1.Image.Height) / AxCWIMAQViewer1.Image.Width)
                    Me.Size = New Size(496, Me.Height + (AxCWIMAQViewer1.Size.Height - 480))
                End If
                CCDFormCheck1(Me)
                '设置轴
                If AxisX >= 0 Then
                    X_F.Visible = True
                    X_R.Visible = True
                    ' Both buttons of a pair read and write the same axis; negation only changes
                    ' their jog direction and labels.
                    X_F.RAddr = AxisX
                    X_F.WAddr = AxisX
                    X_R.RAddr = AxisX
                    X_R.WAddr = AxisX
                    If AxisX_Negate Then
                        X_F.OffShowText = "-"
                        X_F.OnShowText = "-"
                        X_F.RType = Module1.Bit_Type.Axis_JOG_N
                        X_F.WType = Module1.Bit_Type.Axis_JOG_N
                        X_R.OffShowText = "+"
                        X_R.OnShowText = "+"
                        X_R.RType = Module1.Bit_Type.Axis_JOG_P
                        X_R.WType = Module1.Bit_Type.Axis_JOG_P
                    End If
                Else
                    X_F.Visible = False
                    X_R.Visible = False
                End If

                If AxisY >= 0 Then
                    Y_F.Visible = True
                    Y_R.Visible = True
                    Y_F.RAddr = AxisY
                    Y_F.WAddr = AxisY
                    Y_R.RAddr = AxisY
                    Y_R.WAddr = AxisY
                    If AxisY_Negate Then
                        Y_F.OffShowText = "-"
                        Y_F.OnShowText = "-"
                        Y_F.RType = Module1.Bit_Type.Axis_JOG_N
                        Y_F.WType = Module1.Bit_Type.Axis_JOG_N
                        Y_R.OffShowText = "+"
                        Y_R.OnShowText = "+"
                        Y_R.RType = Module1.Bit_Type.Axis_JOG_P
                        Y_R.WType = Module1.Bit_Type.Axis_JOG_P
                    End If
                Else
                    Y_F.Visible = False
                    Y_R.Visible = False
                End If
                '设置高速运动
                JOG_Fast.Visible = AxisX >= 0 OrElse AxisY >= 0
                ' The label reflects Wmx_Axis.JOG_Fast_Flag as it stands when the form opens: ≥
                ' means fast jogging is on and > means it is off. English shows JOG, and any other
                ' language shows the Chinese text.
                If JOG_Fast.Visible Then
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If Wmx_Axis.JOG_Fast_Flag Then
                                JOG_Fast.Text = "JOG≥       "
                            Else
                                JOG_Fast.Text = "JOG>       "
                            End If
                        Case Else
                            If Wmx_Axis.JOG_Fast_Flag Then
                                JOG_Fast.Text = "高速运动≥       "
                            Else
                                JOG_Fast.Text = "高速运动>       "
                            End If
                    End Select
                End If

                Me.Text = Str
                AxCWIMAQViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.roi
                选择.Checked = True
                掌形.Checked = False
                ' These limits keep ROI x = X.Value + org_x within 0..width-1; for example, a
                ' width of 640 with org_x 320 gives X a range of -320 to 319. Y follows the same
                ' rule with height.
                X.Maximum = AxCWIMAQViewer1.Image.Width - org_x - 1
                X.Minimum = -org_x
                Y.Maximum = AxCWIMAQViewer1.Image.Height - org_y - 1
                Y.Minimum = -org_y
                '绘制原点
                roi_1.X = org_x
                roi_1.Y = org_y
                roi_1.C = 0
                roi_1.symbol = Vision.PointContour.PointSymbolType.dot
                ' Pos starts at the origin whatever it held before, and the controls are zeroed to
                ' match.
                Pos.X = 0
                Pos.Y = 0
                Pos.C = 0
                X.Value = 0
                Y.Value = 0

                ' Dashed yellow horizontal and vertical lines across the full image mark the
                ' origin.
                AxCWIMAQViewer1.Image.Overlays.Default.Clear()
                AxCWIMAQViewer1.Image.Overlays.Default.AddLine(New Vision.LineContour(New Vision.PointContour(0, roi_1.Y, Vision.PointContour.PointSymbolType.dash), New Vision.PointContour(AxCWIMAQViewer1.Image.Width, roi_1.Y, Vision.PointContour.PointSymbolType.dash)), Vision.Rgb32Value.YellowColor)
                AxCWIMAQViewer1.Image.Overlays.Default.AddLine(New Vision.LineContour(New Vision.PointContour(roi_1.X, 0, Vision.PointContour.PointSymbolType.dash), New Vision.PointContour(roi_1.X, AxCWIMAQViewer1.Image.Height, Vision.PointContour.PointSymbolType.dash)), Vision.Rgb32Value.YellowColor)
                AxCWIMAQViewer1.Image.Overlays.Item("Needle").Clear()
                If NeedleSize > 0 Then
                    ' The outline side in pixels is NeedleSize * 1000 divided by the camera scale;
                    ' for example, NeedleSize 0.5 with scale 10 gives 50 pixels.
                    AxCWIMAQViewer1.Image.Overlays.Item("Needle").AddRectangle(New Vision.RectangleContour(New Vision.PointContour(roi_1.X, roi_1.Y, Vision.PointContour.PointSymbolType.dash), NeedleSize * 1000 / PLC.Cam.cloneobject.visionOperates(CameraNum).GetScale(), NeedleSize * 1000 / PLC.Cam.cloneobject.visionOperates(CameraNum).GetScale()), Vision.Rgb32Value.YellowColor)
                End If

                ' This point is the only ROI, and later handlers read item 0 as the selected
                ' point.
                AxCWIMAQViewer1.Roi.Clear()
                AxCWIMAQViewer1.Roi.Add(roi_1)

                Dim screenHeight As Integer = Screen.PrimaryScreen.WorkingArea.Height
                Dim screenWidth As Integer = Screen.PrimaryScreen.WorkingArea.Width
                ' Centres the form on the primary screen's working area, then shifts it 20 pixels
                ' up and to the left.
                Me.Location = New Point(screenWidth \ 2 - Me.Width \ 2 - 20, screenHeight \ 2 - Me.Height \ 2 - 20)

            Catch ex As Exception
                ' Any failure during setup is shown in full, and the form closes.
                MsgBox(ex.ToString())
                Me.Close()
            End Try
        End If
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult closes a form shown modally, and Pos then holds the chosen offset.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
    End Sub
    ''' <summary>
    ''' Set when the ROI point is dragged and cleared on mouse-up, so the numeric controls are
    ''' synced once per drag rather than on every move event.
    ''' </summary>
    Dim RoiMove As Boolean
    Private Sub AxCWIMAQViewer1_ImageMouseUp(sender As Object, e As MouseEventArgs) Handles AxCWIMAQViewer1.ImageMouseUp
        If RoiMove Then
            ' RoiChanged runs before the flag clears, so the X and Y changes it causes do not
            ' write back into the ROI through X_ValueChanged.
            RoiChanged()
            RoiMove = False
        End If

    End Sub

    Private Sub AxCWIMAQViewer1_RoiChanged(sender As Object, e As Contour.ContoursChangedAction) Handles AxCWIMAQViewer1.RoiChanged
        If AxCWIMAQViewer1.Roi.Count > 0 Then
            Select Case e
                Case Contour.ContoursChangedAction.Move
                    RoiMove = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Pushes the numeric values into the ROI point (X 10 with org_x 320 places it at x 330) and
    ''' redraws the needle outline; this is skipped while a drag is being synced. Pos is updated in
    ''' every case, even when there is no ROI.
    ''' </summary>
    Private Sub X_ValueChanged(sender As Object, e As EventArgs) Handles X.ValueChanged, Y.ValueChanged, C.ValueChanged
        If AxCWIMAQViewer1.Roi.Item.Count > 0 Then
            If Not RoiMove AndAlso TypeOf AxCWIMAQViewer1.Roi.Item.Item(0).Shape Is Vision.PointContour Then
                Dim roiPoint As Vision.PointContour = AxCWIMAQViewer1.Roi.Item.Item(0).Shape
                ' Comparing first leaves the point untouched when the values already agree.
                If roiPoint.X - org_x <> X.Value Then
                    roiPoint.X = X.Value + org_x
                End If
                If roiPoint.Y - org_y <> Y.Value Then
                    roiPoint.Y = Y.Value + org_y
                End If
                If roiPoint.C <> C.Value Then
                    roiPoint.C = C.Value
                End If
                AxCWIMAQViewer1.Image.Overlays.Item("Needle").Clear()
                If NeedleSize > 0 Then
                    AxCWIMAQViewer1.Image.Overlays.Item("Needle").AddRectangle(New Vision.RectangleContour(New Vision.PointContour(roiPoint.X, roiPoint.Y, Vision.PointContour.PointSymbolType.dash), NeedleSize * 1000 / PLC.Cam.cloneobject.visionOperates(CameraNum).GetScale(), NeedleSize * 1000 / PLC.Cam.cloneobject.visionOperates(CameraNum).GetScale()), Vision.Rgb32Value.YellowColor)
                End If
                AxCWIMAQViewer1.OnRefreshImage()
            End If
        End If
        Pos.X = X.Value
        Pos.Y = Y.Value
        Pos.C = C.Value
    End Sub
    ''' <summary>
    ''' Reads the dragged point back into the controls as offsets, clamped to their limits: with
    ''' width 640 and org_x 320, a point at x 700 gives t = 380, so X becomes 319. C is not read
    ''' from the point.
    ''' </summary>
    Private Sub RoiChanged()
        If AxCWIMAQViewer1.Roi.Item.Count > 0 Then
            If TypeOf AxCWIMAQViewer1.Roi.Item.Item(0).Shape Is Vision.PointContour Then
                Dim roiPoint As Vision.PointContour = AxCWIMAQViewer1.Roi.Item.Item(0).Shape
                Dim t As Single = roiPoint.X - org_x
                If t > X.Maximum Then
                    X.Value = X.Maximum
                ElseIf t < X.Minimum Then
                    X.Value = X.Minimum
                Else
                    ' Assigning only on a real change avoids a redundant ValueChanged event.
                    If X.Value <> roiPoint.X - org_x Then
                        X.Value = roiPoint.X - org_x
                    End If
                End If
                t = roiPoint.Y - org_y
                If t > Y.Maximum Then
                    Y.Value = Y.Maximum
                ElseIf t < Y.Minimum Then
                    Y.Value = Y.Minimum
                Else
                    If Y.Value <> roiPoint.Y - org_y Then
                        Y.Value = roiPoint.Y - org_y
                    End If
                End If
                ' The outline follows the point's own position, not the clamped control values.
                AxCWIMAQViewer1.Image.Overlays.Item("Needle").Clear()
                If NeedleSize > 0 Then
                    AxCWIMAQViewer1.Image.Overlays.Item("Needle").AddRectangle(New Vision.RectangleContour(New Vision.PointContour(roiPoint.X, roiPoint.Y, Vision.PointContour.PointSymbolType.dash), NeedleSize * 1000 / PLC.Cam.cloneobject.visionOperates(CameraNum).GetScale(), NeedleSize * 1000 / PLC.Cam.cloneobject.visionOperates(CameraNum).GetScale()), Vision.Rgb32Value.YellowColor)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the menu checks in step with the zoom state, however the zoom changed.
    ''' </summary>
    Private Sub AxCWIMAQViewer1_ImageZoomed(sender As Object, zoom As Double) Handles AxCWIMAQViewer1.ImageZoomed
        自适应.Checked = AxCWIMAQViewer1.ZoomToFit
        If AxCWIMAQViewer1.Zoom = 1 Then
            原画.Checked = True
        Else
            原画.Checked = False
        End If
    End Sub

    Private Sub 放大_Click(sender As Object, e As EventArgs) Handles 放大.Click
        ' Each click changes the zoom by 10 percent of its current value.
        AxCWIMAQViewer1.Zoom *= 1.1
    End Sub

    Private Sub 缩小_Click(sender As Object, e As EventArgs) Handles 缩小.Click
        AxCWIMAQViewer1.Zoom *= 0.9
    End Sub

    Private Sub 自适应_Click(sender As Object, e As EventArgs) Handles 自适应.Click
        AxCWIMAQViewer1.ZoomToFit = True
    End Sub

    Private Sub 原画_Click(sender As Object, e As EventArgs) Handles 原画.Click
        AxCWIMAQViewer1.Zoom = 1
    End Sub

    Private Sub 选择_Click(sender As Object, e As EventArgs) Handles 选择.Click
        AxCWIMAQViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.roi
        选择.Checked = True
        掌形.Checked = False
    End Sub

    Private Sub 掌形_Click(sender As Object, e As EventArgs) Handles 掌形.Click
        AxCWIMAQViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pan
        选择.Checked = False
        掌形.Checked = True
    End Sub

    ''' <summary>
    ''' The right button switches to panning and the middle button back to ROI selection, matching
    ''' the menu items.
    ''' </summary>
    Private Sub AxCWIMAQViewer1_ImageMouseDown(sender As Object, e As MouseEventArgs) Handles AxCWIMAQViewer1.ImageMouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                AxCWIMAQViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pan
                掌形.Checked = True
                选择.Checked = False
            Case Windows.Forms.MouseButtons.Middle
                AxCWIMAQViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.roi
                选择.Checked = True
                掌形.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' Pressing any jog button cancels a pending stop and starts live capture.
    ''' </summary>
    Private Sub X_F_MouseDown(sender As Object, e As EventArgs) Handles X_F.MouseDown, X_R.MouseDown, Y_F.MouseDown, Y_R.MouseDown
        Timer2.Stop()
        ImageUpdata = True
        Timer1.Start()
    End Sub

    Private Sub X_F_MouseUp(sender As Object, e As EventArgs) Handles X_F.MouseUp, X_R.MouseUp, Y_F.MouseUp, Y_R.MouseUp
        ' Images keep updating after release until Timer2 fires.
        Timer2.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is stopped during capture and restarted only while ImageUpdata is set, so
        ' ticks never overlap a slow capture, and the loop ends on the first tick after Timer2
        ' clears the flag.
        Timer1.Stop()
        Dim capturedImage As Bitmap = Nothing
        PLC.Cam.cloneobject.visionOperates(CameraNum).CaptureImage(capturedImage)
        AxCWIMAQViewer1.Image.SetImage(capturedImage)
        Pos.X = X.Value
        Pos.Y = Y.Value
        Pos.C = C.Value
        If ImageUpdata Then Timer1.Start()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        ' Ends the capture loop: Timer1 finishes its current tick and does not restart.
        ImageUpdata = False
    End Sub

    Private Sub JOG_Fast_Click(sender As Object, e As EventArgs) Handles JOG_Fast.Click
        ' The flag is shared through Wmx_Axis, so the change applies beyond this form; the label
        ' is rebuilt with the same rules as on load.
        Wmx_Axis.JOG_Fast_Flag = Not Wmx_Axis.JOG_Fast_Flag
        Select Case Language.SysLanguage
            Case Language.LanguageEnum.英文
                If Wmx_Axis.JOG_Fast_Flag Then
                    JOG_Fast.Text = "JOG≥       "
                Else
                    JOG_Fast.Text = "JOG>       "
                End If
            Case Else
                If Wmx_Axis.JOG_Fast_Flag Then
                    JOG_Fast.Text = "高速运动≥       "
                Else
                    JOG_Fast.Text = "高速运动>       "
                End If
        End Select

    End Sub

End Class
End Namespace
