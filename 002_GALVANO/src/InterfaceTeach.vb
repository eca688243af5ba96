<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("App.Tests")>

Namespace GALVANO
''' <summary>
''' Teaching for the step panels: reads the current axis position in program coordinates, the way
''' InterfaceDot's teach button does, and puts it into a panel's position fields.
''' </summary>
Friend Module InterfaceTeach

    ''' <summary>
    ''' Reads the current position in program coordinates. XY keeps Z; XYZ and the C modes subtract
    ''' OriginPos; XYZCA/XYZCAB use Axis_to_Coord. False (values untouched) when an axis used is not
    ''' homed, the position is outside the table limits, or the mode has no teach.
    ''' </summary>
    Friend Function ReadTeachPosition(Dis As Dispensing, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Boolean
        If Dis Is Nothing Then Return False
        Dim PX As Double, PY As Double, PZ As Double = Z, Homed As Boolean
        Select Case Dis.Mode
            Case Dispensing.TableMode.XY
                PX = Dis.AxisX.Position - Dis.OriginPos.X
                PY = Dis.AxisY.Position - Dis.OriginPos.Y
                Homed = Dis.AxisX.Home_OK AndAlso Dis.AxisY.Home_OK
            Case Dispensing.TableMode.XYZ, Dispensing.TableMode.XYZC_Needle, Dispensing.TableMode.XYZC_Platform
                PX = Dis.AxisX.Position - Dis.OriginPos.X
                PY = Dis.AxisY.Position - Dis.OriginPos.Y
                PZ = Dis.AxisZ.Position - Dis.OriginPos.Z
                Homed = Dis.AxisX.Home_OK AndAlso Dis.AxisY.Home_OK AndAlso Dis.AxisZ.Home_OK
            Case Dispensing.TableMode.XYZCA, Dispensing.TableMode.XYZCAB
                Dim Loc = Dis.Axis_to_Coord
                PX = Loc.Position.X : PY = Loc.Position.Y : PZ = Loc.Position.Z
                Homed = Dis.AxisX.Home_OK AndAlso Dis.AxisY.Home_OK AndAlso Dis.AxisZ.Home_OK AndAlso Dis.AxisA.Home_OK AndAlso Dis.AxisC.Home_OK
            Case Else
                Return False
        End Select
        If Not Homed OrElse PX < Dis.X_Min OrElse PX > Dis.X_Max OrElse PY < Dis.Y_Min OrElse PY > Dis.Y_Max OrElse PZ < Dis.Z_Min OrElse PZ > Dis.Z_Max Then
            TeachFailed()
            Return False
        End If
        X = PX : Y = PY : Z = PZ
        Return True
    End Function

    ''' <summary>
    ''' Asks for confirmation, then puts the current position into the fields (nZ may be Nothing).
    ''' Setting the values raises their ValueChanged, so the panel writes them into its step.
    ''' </summary>
    Friend Function TeachPosition(Dis As Dispensing, nX As NumericUpDown, nY As NumericUpDown, nZ As NumericUpDown) As Boolean
        Dim Ask As String = If(Language.SysLanguage = Language.LanguageEnum.英文, "Take the current position?", "是否读取当前位置？")
        If MsgBox(Ask, MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Return False
        Dim X As Double = nX.Value, Y As Double = nY.Value, Z As Double = If(nZ Is Nothing, 0, nZ.Value)
        If Not ReadTeachPosition(Dis, X, Y, Z) Then Return False
        If X < nX.Minimum OrElse X > nX.Maximum OrElse Y < nY.Minimum OrElse Y > nY.Maximum OrElse (nZ IsNot Nothing AndAlso (Z < nZ.Minimum OrElse Z > nZ.Maximum)) Then
            TeachFailed()
            Return False
        End If
        nX.Value = CDec(X)
        nY.Value = CDec(Y)
        If nZ IsNot Nothing Then nZ.Value = CDec(Z)
        Return True
    End Function

    Private Sub TeachFailed()
        If Language.SysLanguage = Language.LanguageEnum.英文 Then
            MsgBox("Axis not homed or position out of range.", MsgBoxStyle.OkOnly)
        Else
            MsgBox("轴未回原点或位置超出范围。", MsgBoxStyle.OkOnly)
        End If
    End Sub
    ''' <summary>
    ''' Whether the table mode has the axis: Z all but XY; C the C and five-axis modes; A the five-axis
    ''' modes; B only XYZCAB.
    ''' </summary>
    Friend Function AxisShown(Dis As Dispensing, Axis As String) As Boolean
        Select Case Axis
            Case "Z" : Return Dis.Mode <> Dispensing.TableMode.XY
            Case "C" : Return Dis.Mode = Dispensing.TableMode.XYZC_Needle OrElse Dis.Mode = Dispensing.TableMode.XYZC_Platform OrElse Dis.Mode = Dispensing.TableMode.XYZCA OrElse Dis.Mode = Dispensing.TableMode.XYZCAB
            Case "A" : Return Dis.Mode = Dispensing.TableMode.XYZCA OrElse Dis.Mode = Dispensing.TableMode.XYZCAB
            Case "B" : Return Dis.Mode = Dispensing.TableMode.XYZCAB
        End Select
        Return True
    End Function

    ''' <summary>
    ''' The points of a many-point step (DJ_Lines, DJ_Curve) in its grid, one row each (X, Y, Z and the
    ''' attitude A, B, C), with the picked one (SelectNum, from 1; 0 = none) selected.
    ''' </summary>
    Friend Sub ShowPoints(Grid As DataGridView, Position As List(Of XYZPosition), Attitude As List(Of ABCPosition), ByRef SelectNum As Integer)
        Grid.Rows.Clear()
        For j As Integer = 0 To Position.Count - 1
            Dim g As ABCPosition = If(j < Attitude.Count, Attitude(j), New ABCPosition)
            Grid.Rows.Add(Format(Position(j).X, 3), Format(Position(j).Y, 3), Format(Position(j).Z, 3), Format(g.A, 3), Format(g.B, 3), Format(g.C, 3))
        Next
        If SelectNum > Position.Count Then SelectNum = Position.Count
        If SelectNum > 0 Then Grid.Rows(SelectNum - 1).Selected = True Else Grid.ClearSelection()
    End Sub

    ''' <summary>Puts a typed cell value into that coordinate of the point; False for text that is no number.</summary>
    Friend Function SetPointCell(Position As List(Of XYZPosition), Attitude As List(Of ABCPosition), Row As Integer, Column As Integer, Text As String) As Boolean
        Dim v As Double
        If Not Double.TryParse(Text, v) Then Return False
        While Attitude.Count < Position.Count
            Attitude.Add(New ABCPosition)
        End While
        Dim p As XYZPosition = Position(Row)
        Dim g As ABCPosition = Attitude(Row)
        Select Case Column
            Case 0 : p.X = v
            Case 1 : p.Y = v
            Case 2 : p.Z = v
            Case 3 : g.A = v
            Case 4 : g.B = v
            Case 5 : g.C = v
        End Select
        Position(Row) = p
        Attitude(Row) = g
        Return True
    End Function

    ''' <summary>Adds a point after the picked one (a copy of it), or at the end, and picks it.</summary>
    Friend Sub InsertPoint(Position As List(Of XYZPosition), Attitude As List(Of ABCPosition), ByRef SelectNum As Integer)
        While Attitude.Count < Position.Count
            Attitude.Add(New ABCPosition)
        End While
        Dim At As Integer = If(SelectNum > 0, SelectNum, Position.Count)
        Dim p As New XYZPosition, g As New ABCPosition
        If At > 0 Then p = Position(At - 1) : g = Attitude(At - 1)
        Position.Insert(At, p)
        Attitude.Insert(At, g)
        SelectNum = At + 1
    End Sub

    ''' <summary>Removes the picked point; False when none is picked.</summary>
    Friend Function RemovePoint(Position As List(Of XYZPosition), Attitude As List(Of ABCPosition), ByRef SelectNum As Integer) As Boolean
        If SelectNum < 1 OrElse SelectNum > Position.Count Then Return False
        Position.RemoveAt(SelectNum - 1)
        If SelectNum - 1 < Attitude.Count Then Attitude.RemoveAt(SelectNum - 1)
        SelectNum = Math.Min(SelectNum, Position.Count)
        Return True
    End Function

    ''' <summary>Puts the current axis position into the picked point; False when none is picked or teaching fails.</summary>
    Friend Function TeachPoint(Dis As Dispensing, Position As List(Of XYZPosition), SelectNum As Integer) As Boolean
        If SelectNum < 1 OrElse SelectNum > Position.Count Then Return False
        Dim p As XYZPosition = Position(SelectNum - 1)
        Dim X As Double = p.X, Y As Double = p.Y, Z As Double = p.Z
        If Not ReadTeachPosition(Dis, X, Y, Z) Then Return False
        p.X = X : p.Y = Y : p.Z = Z
        Position(SelectNum - 1) = p
        Return True
    End Function

    ''' <summary>Applies a control's own resources (text, size) to it, as its designer code does for "$this".</summary>
    Friend Sub ApplyResources(Ctrl As Control)
        Dim Resources As New System.ComponentModel.ComponentResourceManager(Ctrl.GetType())
        Resources.ApplyResources(Ctrl, "$this")
    End Sub
End Module
End Namespace
