' Lets the user load a DXF drawing, filter its entities by colour, preview them over a scaled
' panel layout and turn them into dispensing instruction strings. Opening a file fills
' EntitiesAreas and the per-area lists StartSelected and OrderSelected. ComboBox1 picks the area
' shown, ComboBox2 picks its start entity and ComboBox3 picks its direction, and each change
' redraws through DrawImage. The import button walks every area in the chosen order and appends
' one start, actuate, segment and end block per area to Result, then closes with OK. Offsets and
' colour boxes are kept in an INI section keyed by DisControl.Dis.iDMC, and Lod keeps the handlers
' quiet while the form loads or a file is read.
Imports CSharp_DotNet
Imports Vision
Imports System.IO
Imports Garretor.DXFParser
Imports GALVANO.BaseStructure
Imports GALVANO.Dispensing
Imports netDxf


Namespace GALVANO
Public Class CADForm1
    ''' <summary>
    ''' Filled by the import button with one string per instruction. It is cleared there only after
    ''' the user confirms, so it holds the last export. It is public so the opener can read it after
    ''' the form closes with DialogResult.OK.
    ''' </summary>
    Public Result As New List(Of String)
    ''' <summary>
    ''' Must be assigned before the form is shown, because Load, DrawImage and the import button all
    ''' read DisControl.Dis, and the preview also reads DisControl.jz.
    ''' </summary>
    Friend DisControl As DisControl
    ''' <summary>
    ''' Guard for the event handlers. It stays False until Load finishes and is False again while a
    ''' file is opened, so handlers fired by setting controls from code neither write the INI file,
    ''' redraw nor reverse entities.
    ''' </summary>
    Private Lod As Boolean
    ''' <summary>
    ''' Set once in Load so that the longer panel side spans 1000 image pixels. Panel and DXF
    ''' coordinates are multiplied by it only for the preview; the exported strings never use it.
    ''' </summary>
    Private te As Double 'panel尺寸比ImageViewer1中的Image.Width
    ''' <summary>
    ''' One entry per area returned by the DXF parser. The colour filter removes entities from it in
    ''' place, and ComboBox3 reverses entity order and point order inside it in place.
    ''' </summary>
    Private EntitiesAreas As New List(Of DXFWork.DXFEntityArea)
    ''' <summary>
    ''' Start entity index per area, parallel to EntitiesAreas and to the items of ComboBox1. Each
    ''' entry is 0 after a file opens and is updated from ComboBox2; the preview and the export both
    ''' read it.
    ''' </summary>
    Private ReadOnly StartSelected As New List(Of Integer)
    ''' <summary>
    ''' Direction chosen in ComboBox3 for each area, parallel to EntitiesAreas. The handler compares
    ''' it with the combo's index to decide whether that area must be reversed.
    ''' </summary>
    Private ReadOnly OrderSelected As New List(Of Integer)

    ''' <summary>
    ''' Values match the DXF colour index numbers they name and are compared with an entity's
    ''' color.Index. ByLayer colour is tested separately through IsByLayer, not through this enum.
    ''' </summary>
    Public Enum DxfColor As Short
        Red = 1
        Yellow = 2
        Green = 3
        Cyan = 4
        Blue = 5
        Magenta = 6
        [Default] = 7
        DarkGray = 8
        LightGray = 9
    End Enum

    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' Runs only outside the designer. Each setting is read from the INI section made of gc.DXF默认
    ''' and DisControl.Dis.iDMC. If reading or converting fails, the default is shown and written
    ''' back, so the next load finds a valid value. Red defaults to checked and every other colour
    ''' box to clear.
    ''' </summary>
    Private Sub CADForm1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If DesignMode() = False Then
            Try
                ' CDbl throws on text that is not numeric, such as the empty default passed to
                ' GetINI, which sends control to the Catch that stores 0.
                Offset_X.Value = CDbl(GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Offset_X, "", AppDataPath & taz))
            Catch ex As Exception
                Offset_X.Value = 0
                ' Writing the default back means a missing or broken entry is repaired the first
                ' time the form opens.
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Offset_X, Offset_X.Value, AppDataPath & taz)
            End Try
            Try
                Offset_Y.Value = CDbl(GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Offset_Y, "", AppDataPath & taz))
            Catch ex As Exception
                Offset_Y.Value = 0
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Offset_Y, Offset_Y.Value, AppDataPath & taz)
            End Try
            Try
                ' The string from GetINI is converted to Boolean implicitly. Text that is not a
                ' Boolean form throws, and the Catch below applies and saves the default.
                Red.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Red, "", AppDataPath & taz)
            Catch ex As Exception
                ' Red is the only colour checked by default, so a fresh setup keeps only red
                ' entities when a file is opened.
                Red.Checked = True
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Red, Red.Checked.ToString, AppDataPath & taz)
            End Try
            Try
                Yellow.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Yellow, "", AppDataPath & taz)
            Catch ex As Exception
                Yellow.Checked = False
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Yellow, Yellow.Checked.ToString, AppDataPath & taz)
            End Try
            Try
                Green.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Green, "", AppDataPath & taz)
            Catch ex As Exception
                Green.Checked = False
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Green, Green.Checked.ToString, AppDataPath & taz)
            End Try
            Try
                Cyan.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Cyan, "", AppDataPath & taz)
            Catch ex As Exception
                Cyan.Checked = False
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Cyan, Cyan.Checked.ToString, AppDataPath & taz)
            End Try
            Try
                Blue.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Blue, "", AppDataPath & taz)
            Catch ex As Exception
                Blue.Checked = False
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Blue, Blue.Checked.ToString, AppDataPath & taz)
            End Try
            Try
                Magenta.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Magenta, "", AppDataPath & taz)
            Catch ex As Exception
                Magenta.Checked = False
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Magenta, Magenta.Checked.ToString, AppDataPath & taz)
            End Try
            Try
                White.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.White, "", AppDataPath & taz)
            Catch ex As Exception
                White.Checked = False
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.White, White.Checked.ToString, AppDataPath & taz)
            End Try
            Try
                Other.Checked = GetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Other, "", AppDataPath & taz)
            Catch ex As Exception
                Other.Checked = False
                SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Other, Other.Checked.ToString, AppDataPath & taz)
            End Try

            ' te makes the longer panel side span 1000 pixels. Example: Width 250 and Length 100
            ' give te = 1000 / 250 = 4, so the image becomes 1000 by 400.
            If (Panle.Width > Panle.Length) Then
                te = 1000 / Panle.Width
            Else
                te = 1000 / Panle.Length
            End If


            ' The image is sized before the first DrawImage, because the background and the right
            ' and bottom bands are placed from Image.Width and Image.Height.
            ImageViewer1.Image.SetSize(Panle.Width * te, Panle.Length * te)
            DrawImage(ImageViewer1)
            导入指令Button.Enabled = False
            ' Lod is set last, so nothing above writes back or redraws early, including
            ' CheckedChanged events raised while the boxes are restored.
            Lod = True
        End If
    End Sub

    ''' <summary>
    ''' Redraws the whole preview into the viewer's default overlay: black panel, blue border bands,
    ''' white IC blocks, orange FPC blocks, then the entities of the area picked in ComboBox1 in the
    ''' order set by ComboBox2. Entity coordinates add DisControl.jz and the offsets, negate DXF Y
    ''' so that it grows downward, and are multiplied by te. Any exception is shown in a message box
    ''' and not raised, so callers carry on after a failed draw.
    ''' </summary>
    Private Sub DrawImage(viewer As ImageViewer)
        Dim rect As RectangleContour
        Dim myTextOptions As New Vision.Overlay.OverlayTextOptions
        Try
            With myTextOptions
                .FontSize = 9
                .BackgroundColor = Rgb32Value.TransparentColor
            End With
            With viewer
                myTextOptions.FontName = "Arial"
                ' Clearing first makes every call a full redraw, so any handler can call it after
                ' a change without leaving earlier shapes behind.
                .Image.Overlays.Default.Clear()

                ' The black fill covers the whole image and is the backdrop that every later shape
                ' is drawn over.
                rect = New RectangleContour(0, 0, viewer.Image.Width, viewer.Image.Height)
                .Image.Overlays.Default.AddRectangle(rect, Rgb32Value.BlackColor, DrawingMode.Fill)


                ' Four blue bands use ITO_U, ITO_D, ITO_L and ITO_R in panel units times te.
                ' Example with te = 4 and ITO_D = 5: a band 20 pixels high that starts 20 pixels
                ' above the bottom edge.
                rect = New RectangleContour(0, 0, viewer.Image.Width, Panle.ITO_U * te)
                .Image.Overlays.Default.AddRectangle(rect, Rgb32Value.BlueColor, DrawingMode.Fill)

                rect = New RectangleContour(0, viewer.Image.Height - Panle.ITO_D * te, viewer.Image.Width, Panle.ITO_D * te)
                .Image.Overlays.Default.AddRectangle(rect, Rgb32Value.BlueColor, DrawingMode.Fill)

                rect = New RectangleContour(0, 0, Panle.ITO_L * te, viewer.Image.Height)
                .Image.Overlays.Default.AddRectangle(rect, Rgb32Value.BlueColor, DrawingMode.Fill)

                ' The right band starts ITO_R * te pixels left of the image's right edge, the same
                ' way the bottom band is placed from the bottom.
                rect = New RectangleContour(viewer.Image.Width - Panle.ITO_R * te, 0, Panle.ITO_R * te, viewer.Image.Height)
                .Image.Overlays.Default.AddRectangle(rect, Rgb32Value.BlueColor, DrawingMode.Fill)

                If Panle.IC_Count > 0 Then
                    For j As Integer = 0 To Panle.IC_Count - 1
                        ' IC rectangles are shifted by both parts of DisControl.jz, the same shift
                        ' the entities get, so they line up with the drawing.
                        rect = New RectangleContour((Panle.IC_X(j) + DisControl.jz.X) * te, (Panle.IC_Y(j) + DisControl.jz.Y) * te, Panle.IC_Width(j) * te, Panle.IC_Length(j) * te)
                        .Image.Overlays.Default.AddRectangle(rect, Rgb32Value.WhiteColor, DrawingMode.Fill)
                    Next
                End If

                If Panle.FPC_Count > 0 Then
                    For j As Integer = 0 To Panle.FPC_Count - 1
                        ' The top edge is FPC_Y minus FPC_Length, so FPC_Y marks the block's
                        ' bottom edge. Only X is shifted by DisControl.jz.
                        rect = New RectangleContour((Panle.FPC_X(j) + DisControl.jz.X) * te, (Panle.FPC_Y(j) - Panle.FPC_Length(j)) * te, Panle.FPC_Width(j) * te, Panle.FPC_Length(j) * te)
                        .Image.Overlays.Default.AddRectangle(rect, Rgb32Value.OrangeColor, DrawingMode.Fill)
                    Next
                End If

                ' Both conditions stop drawing when there are no areas or the chosen area is
                ' empty. When areas exist, ComboBox1.SelectedIndex must name one of them.
                If EntitiesAreas.Count > 0 AndAlso EntitiesAreas(ComboBox1.SelectedIndex).Entities.Count > 0 Then
                    Dim iIndex As Integer
                    For i As Integer = 0 To EntitiesAreas(ComboBox1.SelectedIndex).Entities.Count - 1
                        ' Closed areas wrap around. With 5 entities and start 3, i = 0 to 4 gives
                        ' iIndex 3, 4, 0, 1, 2, so every entity is drawn and each keeps its own
                        ' number as its label.
                        If EntitiesAreas(ComboBox1.SelectedIndex).IsClose Then
                            iIndex = i + ComboBox2.SelectedIndex
                            If iIndex >= EntitiesAreas(ComboBox1.SelectedIndex).Entities.Count Then iIndex -= EntitiesAreas(ComboBox1.SelectedIndex).Entities.Count
                        Else
                            ' Open areas don't wrap. With start 2 the loop variable jumps from 0
                            ' to 2, so entities 0 and 1 are not drawn and 2, 3 and 4 are.
                            If i < ComboBox2.SelectedIndex Then i = ComboBox2.SelectedIndex
                            iIndex = i
                        End If
                        ' Each entity type builds its own contour. The colour choice, the label
                        ' and the highlight are repeated in every case, so a change to one of them
                        ' must be made in all five.
                        Select Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).type
                            Case DXFWork.Type.LINE
                                Dim line As New LineContour
                                Dim LineColor As Rgb32Value
                                ' Select Case True takes the first Case that is true. Indexes 1 to
                                ' 6 map to their own colour, a ByLayer entity becomes white and
                                ' anything else becomes gray.
                                Select Case True
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Red
                                        LineColor = New Rgb32Value(Drawing.Color.Red)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Green
                                        LineColor = New Rgb32Value(Drawing.Color.Green)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Blue
                                        LineColor = New Rgb32Value(Drawing.Color.Blue)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Cyan
                                        LineColor = New Rgb32Value(Drawing.Color.Cyan)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Magenta
                                        LineColor = New Rgb32Value(Drawing.Color.Magenta)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Yellow
                                        LineColor = New Rgb32Value(Drawing.Color.Yellow)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer
                                        LineColor = New Rgb32Value(Drawing.Color.White)
                                    Case Else
                                        LineColor = New Rgb32Value(Drawing.Color.Gray)
                                End Select

                                ' Example with te = 4, jz = (0, 0) and offsets (5, 50): point (10,
                                ' 20) maps to X = (10 + 5) * 4 = 60 and Y = (-20 + 50) * 4 = 120.
                                line.Start.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(0).X + DisControl.jz.X + Offset_X.Value) * te
                                line.Start.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(0).Y + DisControl.jz.Y + Offset_Y.Value) * te
                                line.End.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(1).X + DisControl.jz.X + Offset_X.Value) * te
                                line.End.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(1).Y + DisControl.jz.Y + Offset_Y.Value) * te

                                ' The index label sits 7 pixels below the entity's start point, in
                                ' the same colour as the entity.
                                Dim pt As New PointContour With {.X = line.Start.X, .Y = line.Start.Y + 7}
                                Dim strid As String = iIndex.ToString
                                ' The start entity chosen in ComboBox2 stands out. It is drawn red
                                ' when it is ByLayer and otherwise in the complement of its usual
                                ' colour.
                                If iIndex = ComboBox2.SelectedIndex Then
                                    If EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer Then
                                        .Image.Overlays.Default.AddLine(line, Rgb32Value.RedColor)
                                        .Image.Overlays.Default.AddText(strid, pt, Rgb32Value.RedColor, myTextOptions)
                                    Else
                                        .Image.Overlays.Default.AddLine(line, LineColor.ComplementaryColor)
                                        .Image.Overlays.Default.AddText(strid, pt, LineColor.ComplementaryColor, myTextOptions)
                                    End If
                                Else
                                    .Image.Overlays.Default.AddLine(line, LineColor)
                                    .Image.Overlays.Default.AddText(strid, pt, LineColor, myTextOptions)
                                End If
                            ' Circles use the same colour rules and highlight as lines.
                            Case DXFWork.Type.CIRCLE
                                Dim oval As New OvalContour
                                Dim LineColor As Rgb32Value
                                Select Case True
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Red
                                        LineColor = New Rgb32Value(Drawing.Color.Red)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Green
                                        LineColor = New Rgb32Value(Drawing.Color.Green)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Blue
                                        LineColor = New Rgb32Value(Drawing.Color.Blue)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Cyan
                                        LineColor = New Rgb32Value(Drawing.Color.Cyan)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Magenta
                                        LineColor = New Rgb32Value(Drawing.Color.Magenta)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Yellow
                                        LineColor = New Rgb32Value(Drawing.Color.Yellow)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer
                                        LineColor = New Rgb32Value(Drawing.Color.White)
                                    Case Else
                                        LineColor = New Rgb32Value(Drawing.Color.Gray)
                                End Select

                                ' The oval is centred on the circle centre, with width and height
                                ' of twice the radius times te. Example: radius 3 with te = 4
                                ' gives a 24-pixel oval.
                                oval.Center.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).center.X + DisControl.jz.X + Offset_X.Value) * te
                                oval.Center.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).center.Y + DisControl.jz.Y + Offset_Y.Value) * te
                                oval.Width = EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).radius * 2 * te
                                oval.Height = EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).radius * 2 * te

                                Dim pt As New PointContour
                                ' The label is placed at points(0), not at the centre, so it marks
                                ' where the circle's path begins.
                                pt.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(0).X + DisControl.jz.X + Offset_X.Value) * te
                                pt.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(0).Y + DisControl.jz.Y + Offset_Y.Value) * te + 7

                                Dim strid As String = iIndex.ToString
                                If iIndex = ComboBox2.SelectedIndex Then
                                    If EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer Then
                                        .Image.Overlays.Default.AddOval(oval, Rgb32Value.RedColor)
                                        .Image.Overlays.Default.AddText(strid, pt, Rgb32Value.RedColor, myTextOptions)
                                    Else
                                        .Image.Overlays.Default.AddOval(oval, LineColor.ComplementaryColor)
                                        .Image.Overlays.Default.AddText(strid, pt, LineColor.ComplementaryColor, myTextOptions)
                                    End If
                                Else
                                    .Image.Overlays.Default.AddOval(oval, LineColor)
                                    .Image.Overlays.Default.AddText(strid, pt, LineColor, myTextOptions)
                                End If
                            Case DXFWork.Type.ARC
                                ' A ThreePoint arc takes its start, pass and end points from
                                ' points(0), points(1) and points(2).
                                Dim line As New Arc1Contour With {.Type = Arc1Contour.ArcType.ThreePoint}
                                Dim LineColor As Rgb32Value
                                Select Case True
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Red
                                        LineColor = New Rgb32Value(Drawing.Color.Red)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Green
                                        LineColor = New Rgb32Value(Drawing.Color.Green)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Blue
                                        LineColor = New Rgb32Value(Drawing.Color.Blue)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Cyan
                                        LineColor = New Rgb32Value(Drawing.Color.Cyan)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Magenta
                                        LineColor = New Rgb32Value(Drawing.Color.Magenta)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Yellow
                                        LineColor = New Rgb32Value(Drawing.Color.Yellow)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer
                                        LineColor = New Rgb32Value(Drawing.Color.White)
                                    Case Else
                                        LineColor = New Rgb32Value(Drawing.Color.Gray)
                                End Select

                                ' An arc with fewer than three points is neither drawn nor
                                ' labelled.
                                If EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points.Count >= 3 Then
                                    line.StartPoint.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(0).X + DisControl.jz.X + Offset_X.Value) * te
                                    line.StartPoint.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(0).Y + DisControl.jz.Y + Offset_Y.Value) * te
                                    line.MidPoint.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(1).X + DisControl.jz.X + Offset_X.Value) * te
                                    line.MidPoint.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(1).Y + DisControl.jz.Y + Offset_Y.Value) * te
                                    line.EndPoint.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(2).X + DisControl.jz.X + Offset_X.Value) * te
                                    line.EndPoint.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(2).Y + DisControl.jz.Y + Offset_Y.Value) * te

                                    Dim pt As New PointContour With {.X = line.StartPoint.X, .Y = line.StartPoint.Y + 7}
                                    Dim strid As String = iIndex.ToString
                                    If iIndex = ComboBox2.SelectedIndex Then
                                        If EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer Then
                                            .Image.Overlays.Default.AddArc(line, Rgb32Value.RedColor)
                                            .Image.Overlays.Default.AddText(strid, pt, Rgb32Value.RedColor, myTextOptions)
                                        Else
                                            .Image.Overlays.Default.AddArc(line, LineColor.ComplementaryColor)
                                            .Image.Overlays.Default.AddText(strid, pt, LineColor.ComplementaryColor, myTextOptions)
                                        End If
                                    Else
                                        .Image.Overlays.Default.AddArc(line, LineColor)
                                        .Image.Overlays.Default.AddText(strid, pt, LineColor, myTextOptions)
                                    End If
                                End If
                            ' Spline points are thinned before drawing, so very dense splines
                            ' become fewer curve points.
                            Case DXFWork.Type.SPLINE
                                Dim line As New CurveContour
                                Dim LineColor As Rgb32Value
                                Select Case True
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Red
                                        LineColor = New Rgb32Value(Drawing.Color.Red)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Green
                                        LineColor = New Rgb32Value(Drawing.Color.Green)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Blue
                                        LineColor = New Rgb32Value(Drawing.Color.Blue)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Cyan
                                        LineColor = New Rgb32Value(Drawing.Color.Cyan)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Magenta
                                        LineColor = New Rgb32Value(Drawing.Color.Magenta)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Yellow
                                        LineColor = New Rgb32Value(Drawing.Color.Yellow)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer
                                        LineColor = New Rgb32Value(Drawing.Color.White)
                                    Case Else
                                        LineColor = New Rgb32Value(Drawing.Color.Gray)
                                End Select
                                ' Point holds the last point added to the curve. A later point is
                                ' added only when GetDistance from it is at least half of
                                ' CombDistance.
                                Dim Point As New PointContour
                                With line
                                    For i1 As Integer = 0 To EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points.Count - 1
                                        Dim Point1 As New PointContour
                                        Point1.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(i1).X + DisControl.jz.X + Offset_X.Value) * te
                                        Point1.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(i1).Y + DisControl.jz.Y + Offset_Y.Value) * te
                                        If i1 = 0 Then
                                            .Points.Add(Point1)
                                            Point.X = Point1.X
                                            Point.Y = Point1.Y
                                        ElseIf GetDistance(Point1, Point) >= CombDistance.Value / 2 Then
                                            .Points.Add(Point1)
                                            Point.X = Point1.X
                                            Point.Y = Point1.Y
                                        End If
                                    Next
                                End With

                                ' The label uses the first curve point, which is added whenever
                                ' the entity has at least one point.
                                Dim pt As New PointContour With {.X = line.Points(0).X, .Y = line.Points(0).Y + 7}
                                Dim strid As String = iIndex.ToString
                                If iIndex = ComboBox2.SelectedIndex Then
                                    If EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer Then
                                        .Image.Overlays.Default.AddCurve(line, Rgb32Value.RedColor)
                                        .Image.Overlays.Default.AddText(strid, pt, Rgb32Value.RedColor, myTextOptions)
                                    Else
                                        .Image.Overlays.Default.AddCurve(line, LineColor.ComplementaryColor)
                                        .Image.Overlays.Default.AddText(strid, pt, LineColor.ComplementaryColor, myTextOptions)
                                    End If
                                Else
                                    .Image.Overlays.Default.AddCurve(line, LineColor)
                                    .Image.Overlays.Default.AddText(strid, pt, LineColor, myTextOptions)
                                End If
                            ' Lightweight polylines use the same colour rules and highlight as the
                            ' other types.
                            Case DXFWork.Type.LWPOLYLINE
                                Dim polyline As New PolylineContour
                                Dim LineColor As Rgb32Value
                                Select Case True
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Red
                                        LineColor = New Rgb32Value(Drawing.Color.Red)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Green
                                        LineColor = New Rgb32Value(Drawing.Color.Green)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Blue
                                        LineColor = New Rgb32Value(Drawing.Color.Blue)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Cyan
                                        LineColor = New Rgb32Value(Drawing.Color.Cyan)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Magenta
                                        LineColor = New Rgb32Value(Drawing.Color.Magenta)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.Index = DxfColor.Yellow
                                        LineColor = New Rgb32Value(Drawing.Color.Yellow)
                                    Case EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer
                                        LineColor = New Rgb32Value(Drawing.Color.White)
                                    Case Else
                                        LineColor = New Rgb32Value(Drawing.Color.Gray)
                                End Select
                                ' Unlike spline points, every polyline vertex is kept, with no
                                ' distance test.
                                For i1 As Integer = 0 To EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points.Count - 1
                                    Dim Point1 As New PointContour
                                    Point1.X = (EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(i1).X + DisControl.jz.X + Offset_X.Value) * te
                                    Point1.Y = (-EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).points(i1).Y + DisControl.jz.Y + Offset_Y.Value) * te
                                    polyline.Points.Add(Point1)
                                Next
                                Dim pt As New PointContour With {.X = polyline.Points(0).X, .Y = polyline.Points(0).Y + 7}

                                Dim strid As String = iIndex.ToString
                                If iIndex = ComboBox2.SelectedIndex Then
                                    If EntitiesAreas(ComboBox1.SelectedIndex).Entities(iIndex).color.IsByLayer Then
                                        .Image.Overlays.Default.AddPolyline(polyline, Rgb32Value.RedColor)
                                        .Image.Overlays.Default.AddText(strid, pt, Rgb32Value.RedColor, myTextOptions)
                                    Else
                                        .Image.Overlays.Default.AddPolyline(polyline, LineColor.ComplementaryColor)
                                        .Image.Overlays.Default.AddText(strid, pt, LineColor.ComplementaryColor, myTextOptions)
                                    End If
                                Else
                                    .Image.Overlays.Default.AddPolyline(polyline, LineColor)
                                    .Image.Overlays.Default.AddText(strid, pt, LineColor, myTextOptions)
                                End If
                        End Select

                    Next

                End If
            End With

        Catch ex As Exception
            ' Errors during drawing end in this message box, so a bad entity stops the rest of the
            ' redraw but not the form.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The offset is saved before the redraw. While Load restores it, Lod is False, so the value
    ''' just read is not written straight back.
    ''' </summary>
    Private Sub Offset_X_ValueChanged(sender As Object, e As EventArgs) Handles Offset_X.ValueChanged
        If Lod = False Then Exit Sub
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Offset_X, Offset_X.Value, AppDataPath & taz)
        DrawImage(ImageViewer1)
    End Sub

    ''' <summary>
    ''' Same rule as Offset_X: save, then redraw with the new Y shift.
    ''' </summary>
    Private Sub Offset_Y_ValueChanged(sender As Object, e As EventArgs) Handles Offset_Y.ValueChanged
        If Lod = False Then Exit Sub
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Offset_Y, Offset_Y.Value, AppDataPath & taz)
        DrawImage(ImageViewer1)
    End Sub

    ''' <summary>
    ''' Colour boxes only filter entities when a file is opened. Changing one here redraws the
    ''' current entities as they were filtered and saves the box for the next open.
    ''' </summary>
    Private Sub Red_CheckedChanged(sender As Object, e As EventArgs) Handles Red.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Red, Red.Checked.ToString, AppDataPath & taz)
    End Sub

    Private Sub Yellow_CheckedChanged(sender As Object, e As EventArgs) Handles Yellow.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Yellow, Yellow.Checked.ToString, AppDataPath & taz)
    End Sub

    Private Sub Green_CheckedChanged(sender As Object, e As EventArgs) Handles Green.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Green, Green.Checked.ToString, AppDataPath & taz)
    End Sub

    Private Sub Cyan_CheckedChanged(sender As Object, e As EventArgs) Handles Cyan.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Cyan, Cyan.Checked.ToString, AppDataPath & taz)
    End Sub

    Private Sub Blue_CheckedChanged(sender As Object, e As EventArgs) Handles Blue.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Blue, Blue.Checked.ToString, AppDataPath & taz)
    End Sub

    Private Sub Magenta_CheckedChanged(sender As Object, e As EventArgs) Handles Magenta.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Magenta, Magenta.Checked.ToString, AppDataPath & taz)
    End Sub

    Private Sub White_CheckedChanged(sender As Object, e As EventArgs) Handles White.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        ' Despite its name, this box keeps ByLayer entities in the filter run when a file is
        ' opened.
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.White, White.Checked.ToString, AppDataPath & taz)

    End Sub

    ''' <summary>
    ''' This box covers colour indexes outside 1 to 6 that are not ByLayer, as applied by the filter
    ''' when a file is opened.
    ''' </summary>
    Private Sub Other_CheckedChanged(sender As Object, e As EventArgs) Handles Other.CheckedChanged
        If Lod = False Then Exit Sub
        DrawImage(ImageViewer1)
        SetINI(gc.DXF默认 & DisControl.Dis.iDMC, gc.Other, Other.Checked.ToString, AppDataPath & taz)
    End Sub

    ''' <summary>
    ''' Opens a DXF file and rebuilds every piece of per-area state. Lod is cleared first so that
    ''' resetting ComboBox3 and filling ComboBox1 and ComboBox2 neither reverse entities nor redraw
    ''' from half-built lists. Finally sets Lod back and disposes the dialog, even when parsing
    ''' fails.
    ''' </summary>
    Private Sub 打开文件Button_Click(sender As Object, e As EventArgs) Handles 打开文件Button.Click
        Dim OFD As New OpenFileDialog
        With OFD
            .InitialDirectory = AppDataPath & Directory(4)
            .Filter = "DXF文件(*.dxf)|*.dxf"
            .FilterIndex = 1
            .RestoreDirectory = True
            If .ShowDialog() = DialogResult.OK Then
                Try
                    Lod = False
                    ' ComboBox3 is reset while Lod is False, so its handler returns before reading
                    ' OrderSelected, which is about to be cleared.
                    ComboBox3.SelectedIndex = 0

                    StartSelected.Clear()
                    OrderSelected.Clear()
                    EntitiesAreas.Clear()

                    ' GetDxfEntities fills EntitiesAreas from the chosen file and is also given
                    ' CombDistance.
                    Garretor.DXFParser.DXFWork.GetDxfEntities(.FileName, EntitiesAreas, CombDistance.Value, 0.05, Garretor.DXFParser.DXFWork.StartingPositin.RightLow)

                    StartSelected.Clear()
                    ComboBox1.Items.Clear()
                    If EntitiesAreas.Count > 0 Then
                        For i As Integer = 0 To EntitiesAreas.Count - 1
                            ' j runs backward so that RemoveAt only shifts entities that have
                            ' already been checked.
                            For j As Integer = EntitiesAreas(i).Entities.Count - 1 To 0 Step -1
                                Dim Test As Boolean = True
                                ' Test is True, so a branch matches when its colour matches and
                                ' that colour's box is checked, and the entity is kept. Only an
                                ' entity that no branch claims reaches RemoveAt. The Other branch
                                ' matches only colours without their own box, so a colour whose
                                ' own box is clear is removed even with Other checked.
                                If Test = (EntitiesAreas(i).Entities(j).color.Index = DxfColor.Red AndAlso Red.Checked) Then
                                ElseIf Test = (EntitiesAreas(i).Entities(j).color.Index = DxfColor.Yellow AndAlso Yellow.Checked) Then
                                ElseIf Test = (EntitiesAreas(i).Entities(j).color.Index = DxfColor.Green AndAlso Green.Checked) Then
                                ElseIf Test = (EntitiesAreas(i).Entities(j).color.Index = DxfColor.Cyan AndAlso Cyan.Checked) Then
                                ElseIf Test = (EntitiesAreas(i).Entities(j).color.Index = DxfColor.Blue AndAlso Blue.Checked) Then
                                ElseIf Test = (EntitiesAreas(i).Entities(j).color.Index = DxfColor.Magenta AndAlso Magenta.Checked) Then
                                ElseIf Test = (EntitiesAreas(i).Entities(j).color.IsByLayer AndAlso White.Checked) Then
                                ElseIf Test = ((EntitiesAreas(i).Entities(j).color.Index < DxfColor.Red OrElse EntitiesAreas(i).Entities(j).color.Index > DxfColor.Magenta) AndAlso Not EntitiesAreas(i).Entities(j).color.IsByLayer AndAlso Other.Checked) Then
                                Else
                                    ' Continue For moves on to the next lower j. Indexes below the
                                    ' removed entity are unchanged, so none is skipped.
                                    EntitiesAreas(i).Entities.RemoveAt(j)
                                    Continue For
                                End If

                            Next
                            ' Every area keeps its ComboBox1 entry and a zero start and order,
                            ' even if the filter emptied it. This keeps the three lists the same
                            ' length with matching indexes.
                            ComboBox1.Items.Add(i)
                            StartSelected.Add(0)
                            OrderSelected.Add(0)

                        Next
                        ' Setting index 0 runs ComboBox1_SelectedIndexChanged, which reads
                        ' StartSelected and OrderSelected, so both lists are filled before this
                        ' line.
                        ComboBox1.SelectedIndex = 0
                    Else
                        ComboBox1.SelectedIndex = -1
                    End If
                    导入指令Button.Enabled = EntitiesAreas.Count > 0
                    ' Lod is still False here, but DrawImage does not check it, so the new file is
                    ' drawn straight away.
                    DrawImage(ImageViewer1)
                    ' The count shown is the number of areas in EntitiesAreas, not the number of
                    ' entities.
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            线段.Text = "Line Nums:" & EntitiesAreas.Count
                            Me.Text = "DXF-" & .FileName
                        Case Else
                            线段.Text = "线段数:" & EntitiesAreas.Count
                            Me.Text = "DXF-" & .FileName
                    End Select
                Catch ex As Exception
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            MessageBox.Show("Failed to load DXF file:" & ex.Message, gc.Radio_EN)
                        Case Else
                            MessageBox.Show("导入DXF文件失败:" & ex.Message, gc.Radio_CH)
                    End Select
                Finally
                    ' Lod is restored even after a failed parse, so the controls respond again.
                    Lod = True
                    ' The dialog is disposed only after its FileName has been used.
                    .Dispose()
                End Try

            End If
        End With
    End Sub

    ''' <summary>
    ''' Turns every area into instruction strings in Result. For each area it emits a DJ_Start at
    ''' the first visited entity's first point with Speed 100 and Delay 50 and a DJ_Actuate with
    ''' Value 1, then one move per entity, then a DJ_End, and the form closes with OK. Coordinates
    ''' are DXF X plus Offset_X and negated DXF Y plus Offset_Y, without te or DisControl.jz.
    ''' Example: point (10, 20) with offsets (5, 50) becomes (15, 30).
    ''' </summary>
    Private Sub 导入指令Button_Click(sender As Object, e As EventArgs) Handles 导入指令Button.Click
        Dim cz1 As New List(Of XYPosition)
        Dim cz As New XYZPosition
        Dim fst As New XYZPosition
        Dim g As New ABCPosition
        Dim DT_01 As New DJ_Start
        Dim DT_02 As New DJ_End
        Dim DT_06 As New DJ_Actuate
        Dim DT_03 As New DJ_Line
        Dim DT_07 As New DJ_Lines
        Dim DT_05 As New DJ_Curve
        Dim DT_04 As New DJ_Arc_Pass
        Dim DT_08 As New DJ_Arc_Cen
        Try
            Select Case SysLanguage
                Case Language.LanguageEnum.英文
                    If EntitiesAreas.Count = 0 Then MsgBox("Non-DXF output is in the Line table file, if you open, please open Line table file, if you do not open, please open the table file, load failure!", , Me.Text) : Exit Sub
                    ' Cancel keeps the form open. No closes it with DialogResult.Cancel and leaves
                    ' Result as it was. Yes goes on to rebuild Result.
                    Dim msgResult As MsgBoxResult = MsgBox("Whether to re-output the DXF path to the Line table file(Original data will be deleted)", MsgBoxStyle.YesNoCancel, Me.Text)
                    If msgResult = MsgBoxResult.Cancel Then Exit Sub
                    If msgResult = MsgBoxResult.No Then DialogResult = DialogResult.Cancel : Me.Close() : Exit Sub
                Case Else
                    If EntitiesAreas.Count = 0 Then MsgBox("没有转换为DXF的数据在导出到线段表文件中，如果您打开的是，请打开线段表文件，如果您打开的不是，请打开表格文件，否则加载失败！", , Me.Text) : Exit Sub

                    Dim msgResult As MsgBoxResult = MsgBox("是否重新输出DXF路径到线段表文件中(原始数据重要会被删除)", MsgBoxStyle.YesNoCancel, Me.Text)
                    If msgResult = MsgBoxResult.Cancel Then Exit Sub
                    If msgResult = MsgBoxResult.No Then DialogResult = DialogResult.Cancel : Me.Close() : Exit Sub
            End Select

            If EntitiesAreas.Count = 0 Then
                Select Case SysLanguage
                    Case Language.LanguageEnum.英文
                        MsgBox("Non-DXF output is in the Line table file, if you open, please open Line table file, if you do not open, please open the table file, load failure!", , Me.Text)
                    Case Else
                        MsgBox("没有转换为DXF的数据在导出到线段表文件中，如果您打开的是，请打开线段表文件，如果您打开的不是，请打开表格文件，否则加载失败！", , Me.Text)
                End Select
                Exit Sub
            End If

            ' Result is cleared only after the user confirms, so Cancel and No keep the earlier
            ' strings.
            Result.Clear()
            For i As Integer = 0 To EntitiesAreas.Count - 1
                Dim iIndex As Integer
                For j As Integer = 0 To EntitiesAreas(i).Entities.Count - 1
                    ' Same ordering rule as the preview: closed areas wrap from the start index,
                    ' open areas skip entities before it. Each area i uses its own
                    ' StartSelected value.
                    If EntitiesAreas(i).IsClose Then
                        iIndex = j + StartSelected(i)
                        If iIndex >= EntitiesAreas(i).Entities.Count Then iIndex -= EntitiesAreas(i).Entities.Count
                    Else
                        If j < StartSelected(i) Then j = StartSelected(i)
                        iIndex = j
                    End If
                    Select Case EntitiesAreas(i).Entities(iIndex).type
                        Case DXFWork.Type.LINE
                            ' AndAlso binds tighter than OrElse. The start block is emitted at j =
                            ' 0 for a closed area and at j = StartSelected(i) for an open one,
                            ' which is the first entity visited in both cases.
                            If j = 0 AndAlso EntitiesAreas(i).IsClose OrElse j = StartSelected(i) AndAlso Not EntitiesAreas(i).IsClose Then
                                DT_01.Init()
                                DT_01.X = EntitiesAreas(i).Entities(iIndex).points(0).X + Offset_X.Value
                                DT_01.Y = -EntitiesAreas(i).Entities(iIndex).points(0).Y + Offset_Y.Value
                                ' Start moves use Speed 100 and Delay 50, while line, arc, spline
                                ' and polyline moves use 50 and circle moves use 100.
                                DT_01.Speed = 100
                                DT_01.Delay = 50
                                Result.Add(DT_01.ToStr(DisControl.Dis))

                                DT_06.Init()
                                DT_06.Value = 1
                                Result.Add(DT_06.ToStr(DisControl.Dis))
                            End If
                            ' A line moves to points(1). Its points(0) is where the previous move
                            ' or the start block left off.
                            DT_03.X = EntitiesAreas(i).Entities(iIndex).points(1).X + Offset_X.Value
                            DT_03.Y = -EntitiesAreas(i).Entities(iIndex).points(1).Y + Offset_Y.Value
                            DT_03.Speed = 50
                            ' The last loop index gets EndVel 0 and every earlier move gets 100.
                            ' For open and closed areas alike j ends at Count - 1, so only the
                            ' area's final move gets 0.
                            If j = EntitiesAreas(i).Entities.Count - 1 Then
                                DT_03.EndVel = 0
                            Else
                                DT_03.EndVel = 100
                            End If
                            Result.Add(DT_03.ToStr(DisControl.Dis))
                        Case DXFWork.Type.CIRCLE
                            If j = 0 AndAlso EntitiesAreas(i).IsClose OrElse j = StartSelected(i) AndAlso Not EntitiesAreas(i).IsClose Then
                                DT_01.X = EntitiesAreas(i).Entities(iIndex).points(0).X + Offset_X.Value
                                DT_01.Y = -EntitiesAreas(i).Entities(iIndex).points(0).Y + Offset_Y.Value
                                DT_01.Speed = 100
                                DT_01.Delay = 50
                                Result.Add(DT_01.ToStr(DisControl.Dis))

                                DT_06.Init()
                                DT_06.Value = 1
                                Result.Add(DT_06.ToStr(DisControl.Dis))
                            End If
                            ' A circle is sent as DJ_Arc_Cen, with X and Y set to points(0) and
                            ' the centre taken from center, shifted the same way.
                            DT_08.Init()
                            DT_08.X = EntitiesAreas(i).Entities(iIndex).points(0).X + Offset_X.Value
                            DT_08.Y = -EntitiesAreas(i).Entities(iIndex).points(0).Y + Offset_Y.Value

                            DT_08.Cen_X = EntitiesAreas(i).Entities(iIndex).center.X + Offset_X.Value
                            DT_08.Cen_Y = -EntitiesAreas(i).Entities(iIndex).center.Y + Offset_Y.Value
                            DT_08.Speed = 100
                            If j = EntitiesAreas(i).Entities.Count - 1 Then
                                DT_08.EndVel = 0
                            Else
                                DT_08.EndVel = 100
                            End If
                            Result.Add(DT_08.ToStr(DisControl.Dis))
                        Case DXFWork.Type.ARC
                            If j = 0 AndAlso EntitiesAreas(i).IsClose OrElse j = StartSelected(i) AndAlso Not EntitiesAreas(i).IsClose Then
                                DT_01.Init()
                                DT_01.X = EntitiesAreas(i).Entities(iIndex).points(0).X + Offset_X.Value
                                DT_01.Y = -EntitiesAreas(i).Entities(iIndex).points(0).Y + Offset_Y.Value
                                DT_01.Speed = 100
                                DT_01.Delay = 50
                                Result.Add(DT_01.ToStr(DisControl.Dis))

                                DT_06.Init()
                                DT_06.Value = 1
                                Result.Add(DT_06.ToStr(DisControl.Dis))
                            End If
                            ' The arc's pass point comes from points(1) and its end point from
                            ' points(2), matching the three points drawn in the preview.
                            DT_04.Init()
                            DT_04.Pass_X = EntitiesAreas(i).Entities(iIndex).points(1).X + Offset_X.Value
                            DT_04.Pass_Y = -EntitiesAreas(i).Entities(iIndex).points(1).Y + Offset_Y.Value
                            DT_04.X = EntitiesAreas(i).Entities(iIndex).points(2).X + Offset_X.Value
                            DT_04.Y = -EntitiesAreas(i).Entities(iIndex).points(2).Y + Offset_Y.Value
                            DT_04.Speed = 50

                            If j = EntitiesAreas(i).Entities.Count - 1 Then
                                DT_04.EndVel = 0
                            Else
                                DT_04.EndVel = 100
                            End If
                            Result.Add(DT_04.ToStr(DisControl.Dis))
                        Case DXFWork.Type.SPLINE
                            If j = 0 AndAlso EntitiesAreas(i).IsClose OrElse j = StartSelected(i) AndAlso Not EntitiesAreas(i).IsClose Then
                                DT_01.Init()
                                ' fst is set only when the spline is the area's first visited
                                ' entity. Otherwise it still holds the last point it was given,
                                ' which the distance test below starts from.
                                fst.X = EntitiesAreas(i).Entities(iIndex).points(0).X + Offset_X.Value
                                fst.Y = -EntitiesAreas(i).Entities(iIndex).points(0).Y + Offset_Y.Value
                                DT_01.X = fst.X
                                DT_01.Y = fst.Y
                                DT_01.Speed = 100
                                DT_01.Delay = 50
                                Result.Add(DT_01.ToStr(DisControl.Dis))

                                DT_06.Init()
                                DT_06.Value = 1
                                Result.Add(DT_06.ToStr(DisControl.Dis))
                            End If
                            DT_05.Init()

                            ' Points from index 1 on are kept when GetDistance from fst is at
                            ' least half of CombDistance. Here the distance is in DXF units, not
                            ' the preview's pixels, so the preview and the export can keep
                            ' different points when te is not 1.
                            For j1 As Integer = 1 To EntitiesAreas(i).Entities(iIndex).points.Count - 1
                                cz.X = EntitiesAreas(i).Entities(iIndex).points(j1).X + Offset_X.Value
                                cz.Y = -EntitiesAreas(i).Entities(iIndex).points(j1).Y + Offset_Y.Value
                                If GetDistance(cz, fst) >= (CombDistance.Value / 2) Then
                                    DT_05.Position.Add(cz)
                                    ' g is a default ABCPosition added once per kept point, so
                                    ' Attitude stays as long as Position.
                                    DT_05.Attitude.Add(g)
                                    fst.X = cz.X
                                    fst.Y = cz.Y
                                End If
                            Next

                            ' Speed and EndVel follow the same rule as the other move types.
                            DT_05.Speed = 50
                            If j = EntitiesAreas(i).Entities.Count - 1 Then
                                DT_05.EndVel = 0
                            Else
                                DT_05.EndVel = 100
                            End If
                            Result.Add(DT_05.ToStr(DisControl.Dis))
                        Case DXFWork.Type.LWPOLYLINE
                            If j = 0 AndAlso EntitiesAreas(i).IsClose OrElse j = StartSelected(i) AndAlso Not EntitiesAreas(i).IsClose Then
                                DT_01.Init()
                                DT_01.X = EntitiesAreas(i).Entities(iIndex).points(0).X + Offset_X.Value
                                DT_01.Y = -EntitiesAreas(i).Entities(iIndex).points(0).Y + Offset_Y.Value
                                DT_01.Speed = 100
                                DT_01.Delay = 50
                                Result.Add(DT_01.ToStr(DisControl.Dis))

                                DT_06.Init()
                                DT_06.Value = 1
                                Result.Add(DT_06.ToStr(DisControl.Dis))
                            End If
                            DT_07.Init()
                            ' Polyline vertices from index 1 on are all added. Vertex 0 is where
                            ' the previous move or the start block ended.
                            For j1 As Integer = 1 To EntitiesAreas(i).Entities(iIndex).points.Count - 1
                                cz.X = EntitiesAreas(i).Entities(iIndex).points(j1).X + Offset_X.Value
                                cz.Y = -EntitiesAreas(i).Entities(iIndex).points(j1).Y + Offset_Y.Value

                                DT_07.Position.Add(cz)
                                DT_07.Attitude.Add(g)
                            Next

                            DT_07.Speed = 50
                            If j = EntitiesAreas(i).Entities.Count - 1 Then
                                DT_07.EndVel = 0
                            Else
                                DT_07.EndVel = 100
                            End If
                            Result.Add(DT_07.ToStr(DisControl.Dis))
                    End Select

                Next
                ' Each area closes with its own DJ_End, so Result holds one start-to-end block per
                ' area, in EntitiesAreas order.
                DT_02.Init()
                Result.Add(DT_02.ToStr(DisControl.Dis))
            Next

            ' DialogResult OK tells the opener that Result holds the new strings.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Select Case SysLanguage
                Case Language.LanguageEnum.英文
                    MessageBox.Show("Import instruction failed:" & ex.Message, gc.Radio_EN)
                Case Else
                    MessageBox.Show("导入指令失败:" & ex.Message, gc.Radio_CH)
            End Select
        End Try
    End Sub


    ''' <summary>
    ''' Shows the chosen area: refills ComboBox2 with one index per entity, then restores that
    ''' area's start and direction. When Lod is True, setting ComboBox2 and ComboBox3 runs their
    ''' handlers. Because the values equal the stored ones, those handlers only store the same start
    ''' and redraw, without reversing anything.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If SysLanguage = Language.LanguageEnum.英文 Then
            GroupBox2.Text = "CAD line segment list" & ComboBox1.SelectedIndex
        Else
            GroupBox2.Text = "CAD线段列表" & ComboBox1.SelectedIndex
        End If

        ComboBox2.Items.Clear()
        For i As Integer = 0 To EntitiesAreas(ComboBox1.SelectedIndex).Entities.Count - 1
            ComboBox2.Items.Add(i)
        Next
        ' An area emptied by the colour filter gets no items, so its start index is not restored.
        If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = StartSelected(ComboBox1.SelectedIndex)
        ' OrderSelected is set after ComboBox2, so ComboBox3's handler sees the stored direction
        ' and does not reverse.
        ComboBox3.SelectedIndex = OrderSelected(ComboBox1.SelectedIndex)

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Lod = False Then Exit Sub
        ' The start index is stored per area, so switching areas in ComboBox1 keeps each area's
        ' choice for both the preview and the export.
        StartSelected(ComboBox1.SelectedIndex) = ComboBox2.SelectedIndex
        DrawImage(ImageViewer1)
    End Sub

    ''' <summary>
    ''' Reverses the current area when ComboBox3 differs from the stored direction. Example: stored
    ''' 0, picking 1 reverses and stores 1, picking 1 again does nothing, and picking 0 reverses it
    ''' back. StartSelected is left unchanged, so the same index now names the entity at that
    ''' position in the reversed list.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        If Lod = False Then Exit Sub
        If EntitiesAreas.Count > 0 Then
            If Not OrderSelected(ComboBox1.SelectedIndex) = ComboBox3.SelectedIndex Then
                ' The entity list and each entity's point list are reversed together, so each
                ' segment still ends where the next one begins.
                EntitiesAreas(ComboBox1.SelectedIndex).Entities.Reverse()
                For i As Integer = 0 To EntitiesAreas(ComboBox1.SelectedIndex).Entities.Count - 1
                    EntitiesAreas(ComboBox1.SelectedIndex).Entities(i).points.Reverse()
                Next
                OrderSelected(ComboBox1.SelectedIndex) = ComboBox3.SelectedIndex
            End If
        End If
        ' The redraw happens whether or not a reversal took place.
        DrawImage(ImageViewer1)
    End Sub

    Private Sub 放大_Click(sender As Object, e As EventArgs) Handles 放大.Click
        ' Zoom steps multiply, so zooming in and then out doesn't return exactly: 1 × 1.1 × 0.9 =
        ' 0.99.
        ImageViewer1.Zoom *= 1.1
    End Sub

    Private Sub 缩小_Click(sender As Object, e As EventArgs) Handles 缩小.Click
        ImageViewer1.Zoom *= 0.9
    End Sub

    Private Sub 自适应_Click(sender As Object, e As EventArgs) Handles 自适应.Click
        ImageViewer1.ZoomToFit = True
    End Sub

    Private Sub 原画_Click(sender As Object, e As EventArgs) Handles 原画.Click
        ' Resetting to exactly 1 makes the ImageZoomed handler check 原画.
        ImageViewer1.Zoom = 1
    End Sub


    ''' <summary>
    ''' Keeps the buttons' check marks in step with the zoom: 原画 is checked only when the zoom is
    ''' exactly 1, and 自适应 only when the zoom equals ZoomToFitZoom.
    ''' </summary>
    Private Sub ImageViewer1_ZoomChange(ByVal sender As Vision.ImageViewer, ByVal zoom As Double) Handles ImageViewer1.ImageZoomed
        原画.Checked = ImageViewer1.Zoom = 1
        自适应.Checked = ImageViewer1.Zoom = ImageViewer1.ZoomToFitZoom
    End Sub


End Class
End Namespace
