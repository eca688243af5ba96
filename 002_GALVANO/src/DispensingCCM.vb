' Holds the step list and calibration state for a five-axis (X, Y, Z, C, A) dispensing head, and
' starts its background motion task. Steps are stored as text rows in an XML table chosen by
' CurrentID. ReadXml parses each row through DJ_SetStr into a typed step object in Obj, and
' DJ_GetStr turns a step back into text. Run reloads the list when flagged, copies the unit's base
' offset and launches ContinueMove on a fresh task, and Busy reports on that task and on MyBusy.
' DisBC scales speed, delay and angle factors by a measured gap, while the geometry helpers rotate
' and tilt points and fit corner arcs.
Imports System.ComponentModel
Imports kintaidotnetxl
Imports Module1
Imports PLC
Imports System.Math
Imports System.IO
Imports Garretor.Distributed.ID.SnowFlake
Imports System.Threading.Tasks
Imports Wmx3Lib
Imports Picture

Namespace GALVANO
Partial Public Class DispensingCCM
    Inherits DispensingXYZCA
    ''' <summary>
    ''' Shared Max/Min limit pairs for wait height, speed, tilt and X/Y/Z, so a change made through
    ''' one instance is seen by every instance.
    ''' </summary>
    Public Shared WaitPosZMax As Double = 30
    Public Shared WaitPosZMin As Double = 0

    Public Shared VelMax As Double = 500
    Public Shared VelMin As Double = 0.01
    Public Shared TiltAngleMax As Double = 60
    Public Shared TiltAngleMin As Double = 0
    Public Shared XMax As Double = 20
    Public Shared XMin As Double = -20
    Public Shared YMax As Double = 20
    Public Shared YMin As Double = -20
    Public Shared ZMax As Double = 0
    Public Shared ZMin As Double = -30

    ''' <summary>
    ''' Holds three entries, indices 0 to 2. ValveOffset reads index Mode - 1, so only modes 1 to 3
    ''' map to an entry. The matching _Extra entry is added on top.
    ''' </summary>
    Public ValveOffsetXYZ(2) As XYZPosition_Plc
    Public ValveOffsetXYZ_Extra(2) As XYZPosition_Plc

    ''' <summary>
    ''' Sums the base and extra offsets per axis, e.g. base X 1.5 plus extra X -0.2 gives 1.3. A
    ''' mode of zero or less skips the sums and returns the new XYZPosition untouched.
    ''' </summary>
    Default Public ReadOnly Property ValveOffset(Mode As ValveMode) As XYZPosition
        Get
            Dim XYZ As New XYZPosition
            If Mode > 0 Then
                XYZ.X = ValveOffsetXYZ(Mode - 1).X + ValveOffsetXYZ_Extra(Mode - 1).X
                XYZ.Y = ValveOffsetXYZ(Mode - 1).Y + ValveOffsetXYZ_Extra(Mode - 1).Y
                XYZ.Z = ValveOffsetXYZ(Mode - 1).Z + ValveOffsetXYZ_Extra(Mode - 1).Z
            End If
            Return XYZ
        End Get
    End Property

    ''' <summary>
    ''' A multiplicative factor that is neutral at 1. The setter is private, so only code in this
    ''' class, such as DisBC, changes it.
    ''' </summary>
    Private MyValveAngleOffset As Double = 1
    Public Property ValveAngleOffset As Double
        Get
            Return MyValveAngleOffset
        End Get
        Private Set(value As Double)
            If MyValveAngleOffset <> value Then
                MyValveAngleOffset = value
            End If
        End Set
    End Property

    Private MyValveDelayOffset As Double = 1
    Public Property ValveDelayOffset As Double
        Get
            Return MyValveDelayOffset
        End Get
        Private Set(value As Double)
            If MyValveDelayOffset <> value Then
                MyValveDelayOffset = value
            End If
        End Set
    End Property

    Private MyMoveDelayOffset As Double = 1
    Public Property MoveDelayOffset As Double
        Get
            Return MyMoveDelayOffset
        End Get
        Private Set(value As Double)
            If MyMoveDelayOffset <> value Then
                MyMoveDelayOffset = value
            End If
        End Set
    End Property

    Private MyVelOffset As Double = 1
    Public Property VelOffset As Double
        Get
            Return MyVelOffset
        End Get
        Private Set(value As Double)
            If MyVelOffset <> value Then
                MyVelOffset = value
            End If
        End Set
    End Property

    Private MyBusy As Boolean

    ''' <summary>
    ''' False when no task exists. Otherwise True while the task runs or while MyBusy is still set,
    ''' so a finished task keeps reporting Busy until MyBusy is cleared.
    ''' </summary>
    Public Property Busy As Boolean
        Get
            Return If(th Is Nothing, False, th.Status = TaskStatus.Running OrElse MyBusy)
        End Get
        Set(value As Boolean)
            ' Through this setter, MyBusy can only be cleared while the task is still running. A
            ' False written after the task ends is ignored, and so is any True.
            If Not th Is Nothing AndAlso value = False AndAlso th.Status = TaskStatus.Running Then
                MyBusy = False
            End If
        End Set
    End Property
    Public Valve As New List(Of Wmx_Y)
    Public Unit As PlatformUnitCCM

    Public ValveSelect As ValveMode = ValveMode.Camera
    Public Obj As New List(Of Object)
    ''' <summary>
    ''' Shared calibration values that DisBC reads through .Value. They are not created here, so
    ''' they must be assigned before DisBC runs.
    ''' </summary>
    Public Shared ThicknessBase As DoubleClass
    Public Shared AngleBase As DoubleClass
    Public Shared MaxAngle As DoubleClass
    Public Shared MinAngle As DoubleClass
    Public Shared MaxSteelSheetTHK As DoubleClass
    Public Shared MinSteelSheetTHK As DoubleClass
    Public Shared SteelSheetTHK As DoubleClass
    Public Shared NeedleOffset As XYPosition_Plc
    Public Shared SuspendedHeight As DoubleClass
    Public Shared DiameterInt As DoubleClass
    Public Shared WallTHK As DoubleClass

    Public Shared ValveAngleOffsetRatio As DoubleClass
    Public Shared ValveDelayOffsetRatio As DoubleClass
    Public Shared MoveDelayOffsetRatio As DoubleClass
    Public Shared VelOffsetRatio As DoubleClass

    Public Shared ValveAngleOffsetMax As DoubleClass
    Public Shared ValveDelayOffsetMax As DoubleClass
    Public Shared MoveDelayOffsetMax As DoubleClass
    Public Shared VelOffsetMax As DoubleClass

    Public Shared ValveAngleOffsetMin As DoubleClass
    Public Shared ValveDelayOffsetMin As DoubleClass
    Public Shared MoveDelayOffsetMin As DoubleClass
    Public Shared VelOffsetMin As DoubleClass

    ''' <summary>
    ''' Per-instance enables. When one is off, DisBC resets its factor to exactly 1.
    ''' </summary>
    Public ValveAngleOffsetEN As BoolClass
    Public ValveDelayOffsetEN As BoolClass
    Public MoveDelayOffsetEN As BoolClass
    Public VelOffsetEN As BoolClass

    Public ProgramNum As Integer = 0


    Public Go_Pos As New XYZCAPosition

    Public Go As Boolean

    Public CameraNum As Integer

    ''' <summary>
    ''' ReadLock serialises ReadXml across all instances. UpDate is the shared reload request, and
    ''' ReadXml clears it only after a load completes.
    ''' </summary>
    Friend Shared ReadOnly ReadLock As New Object
    Friend Shared UpDate As Boolean
    Friend Shared ReadOnly RestoreData As New List(Of System.Windows.Forms.TreeNode)
    Friend Shared ReadOnly RedoData As New List(Of System.Windows.Forms.TreeNode)

    Private EndDot As DisPos
    Private Init As DJ_Init
    Private Valve_EN As Boolean
    Private BaseDis As New XYZPosition
    ''' <summary>
    ''' Starts as an unstarted task, so Busy reads False before the first Run. Run replaces it with
    ''' a new task each time, because a Task can be started only once.
    ''' </summary>
    Private th As New Task(AddressOf ContinueMove)
    ''' <summary>
    ''' Ten flags, indices 0 to 9. Run sets element 0 each time it starts.
    ''' </summary>
    Private ReadOnly S(9) As Boolean

    ''' <summary>
    ''' Rebuilt on every access from CurrentID, so each ID reads and writes its own XML file.
    ''' </summary>
    Public Shared ReadOnly Property FilePath As String
        Get
            Return AppDataPath & "CCMConfig\Disble" & CurrentID & ".xml"
        End Get
    End Property

    ''' <summary>
    ''' Passes the five axes and the controller index to the base constructor, together with a fixed
    ''' 10000.
    ''' </summary>
    Public Sub New(ByVal AxisX As Wmx_Axis, ByVal AxisY As Wmx_Axis, ByVal AxisZ As Wmx_Axis, ByVal AxisC As Wmx_Axis, ByVal AxisA As Wmx_Axis, ByVal iDMC As Integer)
        MyBase.New(AxisX, AxisY, AxisZ, AxisC, AxisA, iDMC, 10000)
    End Sub

    ''' <summary>
    ''' Dispatches on the runtime type of the step object to that type's own ToStr. Nothing, or any
    ''' type not listed, yields an empty string.
    ''' </summary>
    Shared Function DJ_GetStr(Obj As Object, ByRef Dis As DispensingCCM) As String

        Select Case True
            Case TypeOf Obj Is DJ_Init
                Dim DJ As DJ_Init = DirectCast(Obj, DJ_Init)
                Return DJ.ToStr(Dis)
            Case TypeOf Obj Is DJ_Start
                Dim DJ As DJ_Start = DirectCast(Obj, DJ_Start)
                Return DJ.ToStr(Dis)
            Case TypeOf Obj Is DJ_End
                Dim DJ As DJ_End = DirectCast(Obj, DJ_End)
                Return DJ.ToStr(Dis)
            Case TypeOf Obj Is DJ_Pass
                Dim DJ As DJ_Pass = DirectCast(Obj, DJ_Pass)
                Return DJ.ToStr(Dis)
            Case TypeOf Obj Is DJ_Corner
                Dim DJ As DJ_Corner = DirectCast(Obj, DJ_Corner)
                Return DJ.ToStr(Dis)
            Case TypeOf Obj Is DJ_Delay
                Dim DJ As DJ_Delay = DirectCast(Obj, DJ_Delay)
                Return DJ.ToStr(Dis)
            Case TypeOf Obj Is DJ_Valve
                Dim DJ As DJ_Valve = DirectCast(Obj, DJ_Valve)
                Return DJ.ToStr(Dis)
        End Select

        Return String.Empty

    End Function

    ''' <summary>
    ''' Reverse of DJ_GetStr. The first line-feed-separated line names the step type, and the whole
    ''' text, not just the remaining lines, goes to that type's ToObj with Dis. An unknown tag, or a
    ''' ToObj returning False, gives Nothing.
    ''' </summary>
    Shared Function DJ_SetStr(Str As String, ByRef Dis As DispensingCCM) As Object

        Dim SplitStr As String() = Split(Str, vbLf)

        If SplitStr.Length = 0 Then
            Return Nothing
        End If

        Select Case SplitStr(0)
            Case "DJ_Init"
                Dim DJ As New DJ_Init
                If DJ.ToObj(Str, Dis) Then
                    Return DJ
                Else
                    Return Nothing
                End If
            Case "DJ_Start"

                Dim DJ As New DJ_Start
                If DJ.ToObj(Str, Dis) Then
                    Return DJ
                Else
                    Return Nothing
                End If
            Case "DJ_End"
                Dim DJ As New DJ_End
                If DJ.ToObj(Str, Dis) Then
                    Return DJ
                Else
                    Return Nothing
                End If
            Case "DJ_Pass"
                Dim DJ As New DJ_Pass
                If DJ.ToObj(Str, Dis) Then
                    Return DJ
                Else
                    Return Nothing
                End If
            Case "DJ_Corner"
                Dim DJ As New DJ_Corner
                If DJ.ToObj(Str, Dis) Then
                    Return DJ
                Else
                    Return Nothing
                End If
            Case "DJ_Delay"
                Dim DJ As New DJ_Delay
                If DJ.ToObj(Str, Dis) Then
                    Return DJ
                Else
                    Return Nothing
                End If
            Case "DJ_Valve"
                Dim DJ As New DJ_Valve
                If DJ.ToObj(Str, Dis) Then
                    Return DJ
                Else
                    Return Nothing
                End If
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Each enabled factor moves away from 1 in proportion to Unit.Gap(Side, Num) minus
    ''' ThicknessBase. Num must be 0 to 8; outside that range, or when a factor is disabled, the
    ''' factor is reset to 1, and the range check also keeps CByte in range. Example: ratio 0.1, gap
    ''' 1.2 and base 1.0 give a difference of 0.2, so VelOffset becomes 0.98 and MoveDelayOffset
    ''' 1.02 before clamping.
    ''' </summary>
    Private Sub DisBC(Side As PlatformUnitCCM.SideType, Num As Short)
        If VelOffsetEN.Value AndAlso Num >= 0 AndAlso Num < 9 Then
            ' Speed falls when the gap exceeds the base and rises when it is smaller. The result
            ' is then clamped into the range VelOffsetMin to VelOffsetMax.
            VelOffset = 1 - VelOffsetRatio.Value * (Unit.Gap(Side, CByte(Num)) - ThicknessBase.Value)
            Select Case VelOffset
                Case Is > VelOffsetMax.Value
                    VelOffset = VelOffsetMax.Value
                Case Is < VelOffsetMin.Value
                    VelOffset = VelOffsetMin.Value
            End Select
        Else
            VelOffset = 1
        End If

        If ValveDelayOffsetEN.Value AndAlso Num >= 0 AndAlso Num < 9 Then
            ' No Max/Min bound is applied to this factor, unlike the other three.
            ValveDelayOffset = 1 + ValveDelayOffsetRatio.Value * (Unit.Gap(Side, CByte(Num)) - ThicknessBase.Value)
        Else
            ValveDelayOffset = 1
        End If

        If MoveDelayOffsetEN.Value AndAlso Num >= 0 AndAlso Num < 9 Then
            MoveDelayOffset = 1 + MoveDelayOffsetRatio.Value * (Unit.Gap(Side, CByte(Num)) - ThicknessBase.Value)
            Select Case MoveDelayOffset
                Case Is > MoveDelayOffsetMax.Value
                    MoveDelayOffset = MoveDelayOffsetMax.Value
                Case Is < MoveDelayOffsetMin.Value
                    MoveDelayOffset = MoveDelayOffsetMin.Value
            End Select
        Else
            MoveDelayOffset = 1
        End If

        If ValveAngleOffsetEN.Value AndAlso Num >= 0 AndAlso Num < 9 Then
            ' Uses the same sign as speed, so a larger gap lowers the angle factor. It is then
            ' clamped like VelOffset.
            ValveAngleOffset = 1 - ValveAngleOffsetRatio.Value * (Unit.Gap(Side, CByte(Num)) - ThicknessBase.Value)
            Select Case ValveAngleOffset
                Case Is > ValveAngleOffsetMax.Value
                    ValveAngleOffset = ValveAngleOffsetMax.Value
                Case Is < ValveAngleOffsetMin.Value
                    ValveAngleOffset = ValveAngleOffsetMin.Value
            End Select
        Else
            ValveAngleOffset = 1
        End If
    End Sub

    ''' <summary>
    ''' Converts a C/A pose in two planar steps through Module2.OperationPos, each taking a point, a
    ''' centre and an angle in radians. First (X, Y) turns about the origin by -C degrees; then the
    ''' pair (-rotated Y, Z) turns about (-CAstand.Y, CAstand.Z) by -A degrees. The rotated X
    ''' becomes Result.X, the tilt output supplies Y and Z, and C and A are copied unchanged. Result
    ''' is written only when both steps succeed; any failure or exception returns 定位失败.
    ''' </summary>
    Public Shared Function OperationPos_XYZCA(Pos As XYZCAPosition, CAstand As YZPosition_Plc, ByRef Result As XYZCAPosition) As ResultType
        Dim RotatePos(1) As XYPosition
        Dim TiltPos(1) As XYPosition
        Dim RotateResult As New XYPosition
        Dim TiltResult As New XYPosition
        Try
            RotatePos(0).X = Pos.X
            RotatePos(0).Y = Pos.Y
            RotatePos(1).X = 0
            RotatePos(1).Y = 0
            ' Degrees to radians with the sign flipped, e.g. C = 90 gives -π/2.
            Dim RotateRes As ResultType = Module2.OperationPos(RotatePos(0), RotatePos(1), -Pos.C / 180 * PI, RotateResult)
            If RotateRes = ResultType.成功 Then
                TiltPos(0).X = -RotateResult.Y
                TiltPos(0).Y = Pos.Z
                TiltPos(1).X = -CAstand.Y
                TiltPos(1).Y = CAstand.Z
                Dim TiltRes As ResultType = Module2.OperationPos(TiltPos(0), TiltPos(1), -Pos.A / 180 * PI, TiltResult)
                If TiltRes = ResultType.成功 Then
                    Result.X = RotateResult.X
                    Result.Y = TiltResult.X
                    Result.Z = TiltResult.Y
                    Result.C = Pos.C
                    Result.A = Pos.A
                    Return ResultType.成功
                End If
            End If
            Return ResultType.定位失败
        Catch ex As Exception
            Return ResultType.定位失败
        End Try
    End Function

    ''' <summary>
    ''' Uses the law of cosines for the angle at POS2 between the legs toward POS1 and POS3, then
    ''' converts it to degrees by 180/π. A zero-length leg is rejected, since it would divide by
    ''' zero. Example: POS1 (1,0,0), POS2 at the origin and POS3 (0,1,0) give legs of 1 and 1 and a
    ''' third side of √2, so the cosine is 0 and the angle 90°.
    ''' </summary>
    Private Function GetPosAngel(POS1 As XYZCAPosition, POS2 As XYZCAPosition, POS3 As XYZCAPosition, ByRef Angel As Double) As Boolean
        Dim Length12 As Double = GetPosLength(POS1, POS2)
        Dim Length23 As Double = GetPosLength(POS2, POS3)
        Dim Length13 As Double = GetPosLength(POS1, POS3)
        If Length12 = 0 Or Length23 = 0 Then
            Return False
        End If
        Angel = Acos((Length12 ^ 2 + Length23 ^ 2 - Length13 ^ 2) / (2 * Length12 * Length23)) * 57.29577951308232
        Return True
    End Function

    ''' <summary>
    ''' Straight-line distance over X, Y and Z only; C and A are ignored.
    ''' </summary>
    Private Function GetPosLength(POS1 As XYZCAPosition, POS2 As XYZCAPosition) As Double
        Return Sqrt((POS2.X - POS1.X) ^ 2 + (POS2.Y - POS1.Y) ^ 2 + (POS2.Z - POS1.Z) ^ 2)
    End Function

    ''' <summary>
    ''' Finds a point on the arc from GetCenPos for an in-arc angle Angel in degrees. It offsets the
    ''' chord midpoint toward the first tangent point by Length·cos(θ/2)·tan(θ/2 − Angel), then
    ''' steps Length from the centre toward that point. A and C are interpolated from POS2 to POS3
    ''' by Angel/θ. Example: corner at the origin with legs along +X and +Y, radius 1 and Angel 45°
    ''' give an offset of 0, so POS4 is about (0.293, 0.293) with A and C halfway.
    ''' </summary>
    Private Function GetPos_C(POS1 As XYZCAPosition, POS2 As XYZCAPosition, POS3 As XYZCAPosition, Length As Double, Angel As Double, ByRef POS4 As XYZCAPosition) As Boolean
        Dim CenPos(2) As XYZCAPosition
        Dim PosAngel As Double
        If Not GetPosAngel(POS1, POS2, POS3, PosAngel) Then
            Return False
        ElseIf PosAngel = 0 Then
            Return False
        ElseIf Not GetCenPos(POS1, POS2, POS3, Length, CenPos) Then
            Return False
        End If
        Dim MoveLength As Double = Length * Cos(PosAngel / 2 / 57.29577951308232) * Tan(PosAngel / 57.29577951308232 / 2 - Angel / 57.29577951308232)
        Dim MidPos As New XYZCAPosition
        MidPos.X = (CenPos(1).X + CenPos(2).X) / 2
        MidPos.Y = (CenPos(1).Y + CenPos(2).Y) / 2
        MidPos.Z = (CenPos(1).Z + CenPos(2).Z) / 2
        MidPos.C = (CenPos(1).C + CenPos(2).C) / 2
        MidPos.A = (CenPos(1).A + CenPos(2).A) / 2
        Dim TempPos As XYZCAPosition = GetPos(CenPos(1), MidPos, MoveLength)
        POS4 = GetPos(TempPos, CenPos(0), Length)
        POS4.A = POS2.A + (POS3.A - POS2.A) * Angel / PosAngel
        POS4.C = POS2.C + (POS3.C - POS2.C) * Angel / PosAngel
        Return True
    End Function

    ''' <summary>
    ''' Fits an arc of radius Length into the corner at POS2. POS4(1) and POS4(2) are the tangent
    ''' points, Length/tan(θ/2) from POS2 along each leg. POS4(0) is the centre, Length/sin(θ/2)
    ''' from POS2 toward the midpoint of the tangent points. The array needs at least three
    ''' elements. Example: θ = 90° and radius 1 put the tangent points 1 from the corner and the
    ''' centre about 1.414 away.
    ''' </summary>
    Private Function GetCenPos(POS1 As XYZCAPosition, POS2 As XYZCAPosition, POS3 As XYZCAPosition, Length As Double, ByRef POS4 As XYZCAPosition()) As Boolean
        Dim PosAngel As Double
        If Not GetPosAngel(POS1, POS2, POS3, PosAngel) Then
            Return False
        ElseIf PosAngel = 0 Then
            Return False
        End If
        Dim MoveLength As Double = Length / Tan(PosAngel / 57.29577951308232 / 2)
        POS4(1) = GetPos(POS1, POS2, MoveLength)
        POS4(2) = GetPos(POS3, POS2, MoveLength)
        Dim MidPos As New XYZCAPosition
        MidPos.X = (POS4(1).X + POS4(2).X) / 2
        MidPos.Y = (POS4(1).Y + POS4(2).Y) / 2
        MidPos.Z = (POS4(1).Z + POS4(2).Z) / 2
        MidPos.C = (POS4(1).C + POS4(2).C) / 2
        MidPos.A = (POS4(1).A + POS4(2).A) / 2
        MoveLength = Length / Sin(PosAngel / 57.29577951308232 / 2)
        POS4(0) = GetPos(MidPos, POS2, MoveLength)
        Return True
    End Function

    ''' <summary>
    ''' Returns the point Length away from POS2 in the direction of POS1, built from an elevation
    ''' angle and an azimuth. C and A are taken from POS2. If the XYZ positions coincide, POS2 is
    ''' returned unchanged whatever Length is. Example: POS1 (3,4,0), POS2 at the origin and Length
    ''' 10 give (6,8,0).
    ''' </summary>
    Private Function GetPos(POS1 As XYZCAPosition, POS2 As XYZCAPosition, Length As Double) As XYZCAPosition
        Dim Result As New XYZCAPosition
        If POS1.X = POS2.X And POS1.Y = POS2.Y And POS1.Z = POS2.Z Then
            Return POS2
        End If
        Dim AngleZ As Double
        ' A purely vertical direction uses π/2 or 3π/2, whose cosine is 0, so only Z moves.
        If Sqrt((POS1.X - POS2.X) ^ 2 + (POS1.Y - POS2.Y) ^ 2) = 0 Then
            If POS1.Z - POS2.Z >= 0 Then
                AngleZ = PI / 2
            Else
                AngleZ = PI * 3 / 2
            End If
        Else
            AngleZ = Atan((POS1.Z - POS2.Z) / Sqrt((POS1.X - POS2.X) ^ 2 + (POS1.Y - POS2.Y) ^ 2))
        End If
        Dim AngleXY As Double
        ' The azimuth is resolved by quadrant. A dx of 0 picks ±90° by the sign of dy, and a
        ' negative dx adds π to Atan so the direction points into the left half-plane.
        If POS1.X - POS2.X = 0 Then
            If POS1.Y - POS2.Y >= 0 Then
                AngleXY = PI / 2
            Else
                AngleXY = PI * 3 / 2
            End If
        ElseIf POS1.X - POS2.X > 0 Then
            AngleXY = Atan((POS1.Y - POS2.Y) / (POS1.X - POS2.X))
        Else
            AngleXY = Atan((POS1.Y - POS2.Y) / (POS1.X - POS2.X)) + PI
        End If
        Dim LengthXY As Double = Length * Cos(AngleZ)
        Result.X = POS2.X + LengthXY * Cos(AngleXY)
        Result.Y = POS2.Y + LengthXY * Sin(AngleXY)
        Result.Z = POS2.Z + Length * Sin(AngleZ)
        Result.C = POS2.C
        Result.A = POS2.A
        Return Result
    End Function

    ''' <summary>
    ''' Reloads only when Update is True or the shared UpDate flag is set; otherwise Obj is left as
    ''' it is. A missing file is created by writing the empty table, which leaves the list empty.
    ''' Every row is added even if it fails to parse, as Nothing, so Obj indexes stay aligned with
    ''' the table rows. Errors are shown in a message box, and the table is disposed in every case.
    ''' </summary>
    Public Sub ReadXml(Optional Update As Boolean = False)
        Dim Table As New DisTable
        Try
            SyncLock ReadLock
                If Update Or DispensingCCM.UpDate Then
                    Obj.Clear()
                    If File.Exists(FilePath) Then
                        Table.ReadXml(FilePath)
                    Else
                        Table.WriteXml(FilePath)
                    End If
                    For i As Integer = 0 To Table.Rows.Count - 1
                        Obj.Add(DJ_SetStr(CStr(Table.Rows(i)("")), Me))
                    Next
                    ' UpDate is shared, so the first instance that reloads clears the request for
                    ' all instances.
                    DispensingCCM.UpDate = False
                End If
            End SyncLock
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Table.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Starts a run only when not Busy, and returns False otherwise. It reloads the list if flagged
    ''' and copies ValveEN and the unit's base offset for the task. Then it starts a new task
    ''' running ContinueMove, setting MyBusy first so that Busy is already True when Run returns.
    ''' </summary>
    Public Function Run(ValveEN As Boolean) As Boolean
        If Not Busy Then
            ReadXml(False)
            Valve_EN = ValveEN
            BaseDis.X = Unit.BaseDis.X
            BaseDis.Y = Unit.BaseDis.Y
            BaseDis.Z = Unit.BaseDis.Z
            If th.Status <> TaskStatus.Running Then
                MyBusy = True
                th = New Task(AddressOf ContinueMove)
                th.Start()
            End If
            S(0) = True
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace
