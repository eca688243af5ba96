' Holds per-unit calibration for a four-sided dispensing platform and turns a nominal dispense
' position into a corrected machine position. The PR indexer stores reference points for each side
' (E, N, W, S) and each direction (Left, Right, Normal). Gap stores ten thickness slots per side.
' The public offset arrays are indexed 0 to 3 in the same side order. GetPos reads all of these on
' each call: it copies the non-positional fields, then adds the offsets, reference shifts, a tilt
' term from TiltCorrect and a needle shift from GapEx for the requested side and mode. GapEx takes
' its limits from DispensingCCM settings. GetPos caches nothing, so calibration written at any
' time affects the next call.
Imports System.Runtime.InteropServices
Imports System.Linq.Expressions

Imports WMX3ApiCLR

Imports Garretor.App.WMX3.PLC
Namespace GALVANO
''' <summary>
''' One instance per platform unit, identified by the number given to the constructor. The two
''' private tables are created by their declarations. The public offset fields are read by GetPos
''' but assigned elsewhere, so they must be populated before positions are requested.
''' </summary>
Public Class PlatformUnitCCM
    ''' <summary>
    ''' Declaration order gives SideE=0, SideN=1, SideW=2, SideS=3. These values index the first
    ''' dimension of MyPR and MyGap directly, and the range checks use SideE To SideS. Reordering or
    ''' inserting members would shift every stored calibration.
    ''' </summary>
    Public Enum SideType
        SideE
        SideN
        SideW
        SideS
    End Enum

    ''' <summary>
    ''' Left=0, Right=1, Normal=2 index the second dimension of MyPR. The range check Left To Normal
    ''' relies on this order.
    ''' </summary>
    Public Enum SideDirType
        Left
        Right
        Normal
    End Enum

    ''' <summary>
    ''' GetPos gives special handling only to _2D and Dis. NotBc, and any other value, goes to the
    ''' Case Else branches, which skip the offset tables but still apply reference shifts and gap
    ''' compensation.
    ''' </summary>
    Public Enum GetPosType
        _2D
        Dis
        NotBc
    End Enum

    ''' <summary>
    ''' A 4 by 3 table of reference points, one per side and direction. The array reference is
    ''' ReadOnly, but its elements are changed in place by the PR setter.
    ''' </summary>
    Private ReadOnly MyPR(3, 2) As BaseStructure.XYZPosition
    ''' <summary>
    ''' Default indexer, so callers can write unit(side, dir). Both accessors throw
    ''' ArgumentException for an enum value outside the declared range, for example a side cast from
    ''' the integer 4. Each accessor carries its own copy of the same checks.
    ''' </summary>
    Default Public Property PR(Side As SideType, Dir As SideDirType) As BaseStructure.XYZPosition
        Get
            ' The empty in-range Case only lets valid values fall through. Every other value
            ' reaches Case Else and throws before the array is touched.
            Select Case Side
                Case SideType.SideE To SideType.SideS
                Case Else : Throw New ArgumentException(LanguageManage.GetLanguage(94720))
            End Select
            Select Case Dir
                Case SideDirType.Left To SideDirType.Normal
                Case Else : Throw New ArgumentException(LanguageManage.GetLanguage(94692))
            End Select

            ' Enum values convert straight to array indices here, which is why the range checks
            ' above must stay in step with the array bounds.
            Return MyPR(Side, Dir)
        End Get
        Set(value As BaseStructure.XYZPosition)
            Select Case Side
                Case SideType.SideE To SideType.SideS
                Case Else : Throw New ArgumentException(LanguageManage.GetLanguage(94720))
            End Select
            Select Case Dir
                Case SideDirType.Left To SideDirType.Normal
                Case Else : Throw New ArgumentException(LanguageManage.GetLanguage(94692))
            End Select

            ' Copies X, Y and Z one component at a time into the existing element rather than
            ' replacing it, writing a component only when it differs. After the set, all three
            ' components equal value's components.
            If MyPR(Side, Dir).X <> value.X Then
                MyPR(Side, Dir).X = value.X
            End If
            If MyPR(Side, Dir).Y <> value.Y Then
                MyPR(Side, Dir).Y = value.Y
            End If
            If MyPR(Side, Dir).Z <> value.Z Then
                MyPR(Side, Dir).Z = value.Z
            End If
        End Set
    End Property
    ''' <summary>
    ''' Four sides by ten slots (0 to 9) of gap thickness. GetPos reads one slot per call, chosen by
    ''' the position's GapPosNum; the corner cases read fixed slots 9 and 0.
    ''' </summary>
    Private ReadOnly MyGap(3, 9) As Double
    ''' <summary>
    ''' Unlike PR, an out-of-range slot number is not an error. The getter returns 0 and the setter
    ''' ignores the write. An invalid side still throws.
    ''' </summary>
    Property Gap(Side As SideType, Num As Byte) As Double
        Get
            Select Case Side
                Case SideType.SideE To SideType.SideS
                Case Else : Throw New ArgumentException(LanguageManage.GetLanguage(94720))
            End Select
            ' Num is a Byte, so only values above 9 fall out of range. For those the getter
            ' returns 0.0, which makes GapEx skip its compensation and return an unassigned point.
            Select Case Num
                Case 0UI To 9UI
                Case Else : Return (0R)
            End Select
            Return MyGap(Side, Num)
        End Get

        Set(value As Double)
            Select Case Side
                Case SideType.SideE To SideType.SideS
                Case Else : Throw New ArgumentException(LanguageManage.GetLanguage(94720))
            End Select
            Select Case Num
                Case 0UI To 9UI
                ' A write to slot 10 or higher returns without storing anything and without
                ' signalling the caller.
                Case Else : Exit Property
            End Select
            ' The compare-before-write leaves the stored value unchanged when it is already equal;
            ' the final stored value is the same either way.
            If MyGap(Side, Num) <> value Then
                MyGap(Side, Num) = value
            End If
        End Set
    End Property
    Private ReadOnly MyNum As UShort
    ReadOnly Property Num As UShort
        Get
            Return MyNum
        End Get
    End Property
    Public Base3D As XYZPosition_Plc
    Public Base2D As XYZPosition_Plc
    Public BaseDis As XYZPosition_Plc
    Public CAstand As YZPosition_Plc

    Public AngleOffset3D As DoubleClass
    Public AngleOffset2D As DoubleClass
    Public AngleOffsetDis As DoubleClass
    Public AngleOffset As DoubleClass
    Public NeedleOffsetY(3) As DoubleClass


    Public OffsetDisXYZ(3) As XYZPosition_Plc
    Public OffsetDisXYZ_L(3) As XYZPosition_Plc
    Public OffsetDisXYZ_R(3) As XYZPosition_Plc
    Public Offset2D_XYZ_L(3) As XYZPosition_Plc
    Public Offset2D_XYZ_R(3) As XYZPosition_Plc

    ''' <summary>
    ''' Fits a line through the X/Y coordinates of two reference points and rotates it by angle
    ''' degrees. It evaluates that line at X and returns the offset, which GetPos adds to Z.
    ''' Example: laser (0,0), laser1 (100,0.1), X=50, angle=0 gives theta=atan(0.001). DistY is then
    ''' 0+50*tan(theta)=0.05.
    ''' </summary>
    Private Shared Function TiltCorrect(laser As BaseStructure.XYZPosition, laser1 As BaseStructure.XYZPosition, X As Double, angle As Double) As Double
        ' Two points with equal X would make the slope a division by zero, so no correction is
        ' applied.
        If laser1.X - laser.X = 0.0 Then Return (0.0)
        ' The angle argument is in degrees. Dividing by 180/pi converts it to radians before
        ' adding it to the line's own slope angle.
        Dim theta = Math.Atan((laser1.Y - laser.Y) / (laser1.X - laser.X)) + angle / (180.0 / Math.PI)
        Dim DistY = laser.Y + (X - laser.X) * Math.Tan(theta)
        ' Any correction larger than 2.0 in magnitude is treated as invalid and replaced by zero
        ' rather than limited to 2.0. A result of 2.5 becomes 0, while 1.9 passes through
        ' unchanged.
        If Math.Abs(DistY) > 2.0 Then
            DistY = (0.0)
        End If
        Return DistY
    End Function
    ''' <summary>
    ''' Computes the needle shift for a gap of thickness GapTHK at tool tilt TiltAngle. Point.Y
    ''' comes from half the excess of the gap over the sheet thickness. Point.X comes from half the
    ''' inner diameter divided by the gap-to-base thickness ratio. Both clamp the gap to limits that
    ''' depend on the clamped tilt angle. GetPos calls it with Pos0.Pos.A as the tilt, and
    ''' separately for the .X and .Y parts.
    ''' </summary>
    Private Function GapEx(GapTHK As Double, TiltAngle As Double) As BaseStructure.XYPosition
        Dim Point As New BaseStructure.XYPosition
        Dim MinNeedleGapTHK, MaxNeedleGapTHK As Double
        ' A gap of zero or less skips every calculation. The point is returned as constructed,
        ' with neither coordinate assigned, so callers subtract or add that default.
        If GapTHK > 0 Then
            ' Limits the tilt to MinAngle..MaxAngle before scaling, so the minimum gap is
            ' ThicknessBase*angle/AngleBase. For example, with ThicknessBase 0.1 and AngleBase 30,
            ' angle 15 gives 0.05. An angle above MaxAngle uses MaxAngle instead. The in-range
            ' Case is tested first, so an angle exactly at a limit takes the proportional branch,
            ' which gives the same number.
            Select Case TiltAngle
                Case DispensingCCM.MinAngle.Value To DispensingCCM.MaxAngle.Value
                    MinNeedleGapTHK = DispensingCCM.ThicknessBase.Value * TiltAngle / (DispensingCCM.AngleBase.Value)
                Case Is > DispensingCCM.MaxAngle.Value
                    MinNeedleGapTHK = DispensingCCM.ThicknessBase.Value * DispensingCCM.MaxAngle.Value / (DispensingCCM.AngleBase.Value)
                Case Is < DispensingCCM.MinAngle.Value
                    MinNeedleGapTHK = DispensingCCM.ThicknessBase.Value * DispensingCCM.MinAngle.Value / (DispensingCCM.AngleBase.Value)
            End Select
            ' The upper limit for the Y calculation is the absolute MaxSteelSheetTHK. It is not
            ' scaled by angle here, unlike the second pass below.
            MaxNeedleGapTHK = DispensingCCM.MaxSteelSheetTHK.Value
            ' Clamps GapTHK into [MinNeedleGapTHK, MaxNeedleGapTHK] and uses half of the clamped
            ' gap minus SteelSheetTHK as the Y shift. Example: gap 0.3, limits 0.05..0.5, sheet
            ' 0.2, NeedleOffset.Y 0 gives Y=(0.3-0.2)/2=0.05.
            Select Case GapTHK
                Case MinNeedleGapTHK To MaxNeedleGapTHK
                    Point.Y = DispensingCCM.NeedleOffset.Y + (GapTHK - DispensingCCM.SteelSheetTHK.Value) / 2
                Case Is > MaxNeedleGapTHK
                    Point.Y = DispensingCCM.NeedleOffset.Y + (MaxNeedleGapTHK - DispensingCCM.SteelSheetTHK.Value) / 2
                Case Is < MinNeedleGapTHK
                    Point.Y = DispensingCCM.NeedleOffset.Y + (MinNeedleGapTHK - DispensingCCM.SteelSheetTHK.Value) / 2
            End Select
            ' The two limits are recomputed for the X calculation. This time both the minimum and
            ' maximum sheet thicknesses are scaled by the clamped angle over AngleBase, so the
            ' variables now hold different bounds than in the Y pass.
            Select Case TiltAngle
                Case DispensingCCM.MinAngle.Value To DispensingCCM.MaxAngle.Value
                    MaxNeedleGapTHK = DispensingCCM.MaxSteelSheetTHK.Value * TiltAngle / (DispensingCCM.AngleBase.Value)
                    MinNeedleGapTHK = DispensingCCM.MinSteelSheetTHK.Value * TiltAngle / (DispensingCCM.AngleBase.Value)
                Case Is > DispensingCCM.MaxAngle.Value
                    MaxNeedleGapTHK = DispensingCCM.MaxSteelSheetTHK.Value * DispensingCCM.MaxAngle.Value / (DispensingCCM.AngleBase.Value)
                    MinNeedleGapTHK = DispensingCCM.MinSteelSheetTHK.Value * DispensingCCM.MaxAngle.Value / (DispensingCCM.AngleBase.Value)
                Case Is < DispensingCCM.MinAngle.Value
                    MaxNeedleGapTHK = DispensingCCM.MaxSteelSheetTHK.Value * DispensingCCM.MinAngle.Value / (DispensingCCM.AngleBase.Value)
                    MinNeedleGapTHK = DispensingCCM.MinSteelSheetTHK.Value * DispensingCCM.MinAngle.Value / (DispensingCCM.AngleBase.Value)
            End Select
            ' X grows as the clamped gap shrinks: (DiameterInt/2)/(gap/ThicknessBase). Example:
            ' DiameterInt 0.4, ThicknessBase 0.1, gap 0.2 gives 0.2/2=0.1 added to NeedleOffset.X.
            ' The clamping keeps the divisor at least the scaled minimum, which is zero only if
            ' that minimum is zero.
            Select Case GapTHK
                Case MinNeedleGapTHK To MaxNeedleGapTHK
                    Point.X = DispensingCCM.NeedleOffset.X + (((DispensingCCM.DiameterInt.Value / 2)) / (GapTHK / DispensingCCM.ThicknessBase.Value))
                Case Is > MaxNeedleGapTHK
                    Point.X = DispensingCCM.NeedleOffset.X + (((DispensingCCM.DiameterInt.Value / 2)) / (MaxNeedleGapTHK / DispensingCCM.ThicknessBase.Value))
                Case Is < MinNeedleGapTHK
                    Point.X = DispensingCCM.NeedleOffset.X + (((DispensingCCM.DiameterInt.Value / 2)) / (MinNeedleGapTHK / DispensingCCM.ThicknessBase.Value))
            End Select
        End If
        Return Point

    End Function

    ''' <summary>
    ''' Returns a new DisPos and leaves the input untouched. A and C pass through unchanged, and X,
    ''' Y and Z are rebuilt for the side in Pos.Side. The optional A parameter is used only by the
    ''' two corner cases, as a blend factor; it is separate from Pos.Pos.A, which drives GapEx and
    ''' the corner sine terms.
    ''' </summary>
    ReadOnly Property GetPos(Pos As DispensingCCM.DisPos, GetMode As GetPosType, Optional A As Double = 0.0) As DispensingCCM.DisPos
        Get
            ' A, C, the gap and velocity indices, velocity and side are copied first. GapEx later
            ' reads Pos0.Pos.A, so that copy must happen before any gap compensation.
            Dim Pos0 As New DispensingCCM.DisPos
            Pos0.Pos.A = Pos.Pos.A
            Pos0.Pos.C = Pos.Pos.C
            Pos0.GapPosNum = Pos.GapPosNum
            Pos0.GapVelNum = Pos.GapVelNum
            Pos0.Vel = Pos.Vel
            Pos0.Side = Pos.Side
            ' Each edge side has four variants (plain, Normal, L, R), and each variant has three
            ' modes. _2D adds 2D-vision offsets, Dis adds dispensing offsets and the needle Y
            ' offset, and Case Else starts from the raw position. For the Dis and Else modes, the
            ' gap-compensated sides add GapEx terms whose signs and axes depend on the side.
            ' Offset array index follows the side: E=0, N=1, W=2, S=3.
            Select Case Pos.Side
                Case DispensingCCM.DisSideType.SideE
                    Select Case GetMode
                        Case GetPosType._2D
                            ' For the plain side the 2D offset is the average of the left and
                            ' right calibrations on every axis. With L.X 0.2 and R.X 0.4, X gains
                            ' 0.3.
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(0).X + Offset2D_XYZ_R(0).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(0).Y + Offset2D_XYZ_R(0).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(0).Z + Offset2D_XYZ_R(0).Z) / 2
                            ' On the east side, X is shifted by the Z of the north-left reference
                            ' point and Y by the negated mean of the two east reference Z values.
                            ' These shifts come before the tilt term so that TiltCorrect sees the
                            ' shifted X.
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z
                            Pos0.Pos.Y += -(PR(SideType.SideE, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).Z) / 2
                            ' The east tilt is evaluated at the already-shifted X and added to Z.
                            ' Moving this line above the X update would change the result.
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            ' Dis mode adds the east dispensing offset and subtracts
                            ' NeedleOffsetY(0) from Y. The L/R variants also add a C-dependent
                            ' term; the plain side does not.
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(0).X
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(0).Y - NeedleOffsetY(0).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(0).Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z
                            ' GapEx's Y part is subtracted from Y and its X part from Z, using gap
                            ' slot GapPosNum of the east side and the current A as tilt.
                            Pos0.Pos.Y += -(PR(SideType.SideE, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                        ' Without offsets the raw X, Y and Z are used. The reference shifts, tilt
                        ' and gap compensation are the same as in Dis mode.
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z
                            Pos0.Pos.Y += -(PR(SideType.SideE, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select
                ' The Normal variant adds the east Normal reference X to X and its Y to Z. It is
                ' otherwise the same as plain SideE in each mode.
                Case DispensingCCM.DisSideType.SideE_Normal
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(0).X + Offset2D_XYZ_R(0).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(0).Y + Offset2D_XYZ_R(0).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(0).Z + Offset2D_XYZ_R(0).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Normal).X
                            Pos0.Pos.Y += -(PR(SideType.SideE, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).Z) / 2
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) + PR(SideType.SideE, SideDirType.Normal).Y
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(0).X
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(0).Y - NeedleOffsetY(0).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(0).Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Normal).X
                            Pos0.Pos.Y += -(PR(SideType.SideE, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) + PR(SideType.SideE, SideDirType.Normal).Y - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Normal).X
                            Pos0.Pos.Y += -(PR(SideType.SideE, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) + PR(SideType.SideE, SideDirType.Normal).Y - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select

                ' The L variant uses only the left 2D X offset along the edge and only the left
                ' reference Z for Y, instead of the averages. Its tilt term still uses both east
                ' reference points.
                Case DispensingCCM.DisSideType.SideE_L
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + Offset2D_XYZ_L(0).X
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(0).Y + Offset2D_XYZ_R(0).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(0).Z + Offset2D_XYZ_R(0).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            ' The left correction scales with C: (C - 0) * OffsetDisXYZ_L / 1000.
                            ' For C=10 and OffsetDisXYZ_L(0).X=0.5, X gains 10*0.5/1000=0.005. The
                            ' north, west and south variants subtract 90, 180 and 270 from C
                            ' instead of 0.
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(0).X + (Pos.Pos.C - 0) * OffsetDisXYZ_L(0).X / 1000.0
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(0).Y + (Pos.Pos.C - 0) * OffsetDisXYZ_L(0).Y / 1000.0 - NeedleOffsetY(0).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(0).Z + (Pos.Pos.C - 0) * OffsetDisXYZ_L(0).Z / 1000.0
                            ' In the L/R variants the GapEx X part moves X along the edge,
                            ' together with the left reference X, rather than lowering Z. Z then
                            ' receives only the tilt term.
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Left).X - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Left).X - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                    End Select

                ' The mirror of SideE_L, using the right 2D X offset, the right east reference for
                ' X and Y, and OffsetDisXYZ_R. The tilt still uses both east points.
                Case DispensingCCM.DisSideType.SideE_R
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + Offset2D_XYZ_R(0).X
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(0).Y + Offset2D_XYZ_R(0).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(0).Z + Offset2D_XYZ_R(0).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(0).X + (Pos.Pos.C - 0) * OffsetDisXYZ_R(0).X / 1000.0
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(0).Y + (Pos.Pos.C - 0) * OffsetDisXYZ_R(0).Y / 1000.0 - NeedleOffsetY(0).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(0).Z + (Pos.Pos.C - 0) * OffsetDisXYZ_R(0).Z / 1000.0
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).X - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideE, SideDirType.Right).X - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z - GapEx(Gap(SideType.SideE, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                    End Select

                ' On the north side the roles of the axes swap. X takes the mean of the two north
                ' reference Z values, Y takes the east-right reference Z, and the tilt is
                ' evaluated along Y rather than X.
                Case DispensingCCM.DisSideType.SideN
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(1).X + Offset2D_XYZ_R(1).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(1).Y + Offset2D_XYZ_R(1).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(1).Z + Offset2D_XYZ_R(1).Z) / 2
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).Z) / 2
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            ' For north, NeedleOffsetY(1) is added to X, not Y, and GapEx's Y part
                            ' is added to X.
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(1).X + NeedleOffsetY(1).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(1).Y
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(1).Z
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select

                ' The north Normal reference shifts Y by its X and Z by its Y. In the _2D mode
                ' only the Z shift is applied.
                Case DispensingCCM.DisSideType.SideN_Normal
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(1).X + Offset2D_XYZ_R(1).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(1).Y + Offset2D_XYZ_R(1).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(1).Z + Offset2D_XYZ_R(1).Z) / 2
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).Z) / 2
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) + PR(SideType.SideN, SideDirType.Normal).Y
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(1).X + NeedleOffsetY(1).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(1).Y
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(1).Z
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z + PR(SideType.SideN, SideDirType.Normal).X
                            ' Y2 is computed after Y has been shifted by the Normal X, so the tilt
                            ' is taken at the final Y before the gap term is subtracted from Z.
                            Dim Y2 As Double = TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) + PR(SideType.SideN, SideDirType.Normal).Y
                            Pos0.Pos.Z += Y2 - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z + PR(SideType.SideN, SideDirType.Normal).X
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) + PR(SideType.SideN, SideDirType.Normal).Y - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select

                ' The north-left variant measures C from 90. Example: C=100 and
                ' OffsetDisXYZ_L(1).Y=0.3 add 10*0.3/1000=0.003 to Y.
                Case DispensingCCM.DisSideType.SideN_L
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(1).X + Offset2D_XYZ_R(1).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + Offset2D_XYZ_L(1).Y
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(1).Z + Offset2D_XYZ_R(1).Z) / 2
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z)
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(1).X + (Pos.Pos.C - 90.0) * OffsetDisXYZ_L(1).X / 1000.0 + NeedleOffsetY(1).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(1).Y + (Pos.Pos.C - 90.0) * OffsetDisXYZ_L(1).Y / 1000.0
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(1).Z + (Pos.Pos.C - 90.0) * OffsetDisXYZ_L(1).Z / 1000.0
                            ' X takes only the north-left reference Z plus GapEx Y. Y subtracts
                            ' GapEx X along the edge, so Z again gets only the tilt.
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z) + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z + PR(SideType.SideN, SideDirType.Left).X - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += (PR(SideType.SideN, SideDirType.Left).Z) + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z + PR(SideType.SideN, SideDirType.Left).X - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                    End Select

                ' The north-right variant takes its Y shift from the west-left reference Z rather
                ' than the east-right one used by the other north variants.
                Case DispensingCCM.DisSideType.SideN_R
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(1).X + Offset2D_XYZ_R(1).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + Offset2D_XYZ_R(1).Y
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(1).Z + Offset2D_XYZ_R(1).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z)
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(1).X + (Pos.Pos.C - 90.0) * OffsetDisXYZ_R(1).X / 1000.0 + NeedleOffsetY(1).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(1).Y + (Pos.Pos.C - 90.0) * OffsetDisXYZ_R(1).Y / 1000.0
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(1).Z + (Pos.Pos.C - 90.0) * OffsetDisXYZ_R(1).Z / 1000.0
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).X - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X)
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z + GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideN, SideDirType.Right).X - GapEx(Gap(SideType.SideN, Pos.GapPosNum), Pos0.Pos.A).X)
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                    End Select

                ' On the west side X takes the north-right reference Z and Y the mean of the two
                ' west reference Z values, both positive. The tilt is evaluated at X using the
                ' west points.
                Case DispensingCCM.DisSideType.SideW
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(2).X + Offset2D_XYZ_R(2).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(2).Y + Offset2D_XYZ_R(2).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(2).Z + Offset2D_XYZ_R(2).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).Z) / 2
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(2).X
                            ' For west, NeedleOffsetY(2) is added to Y, and GapEx's Y part is
                            ' added to Y rather than subtracted as on the east side.
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(2).Y + NeedleOffsetY(2).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(2).Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select

                ' The west Normal X is subtracted from X, where the east variant adds it. The
                ' Normal Y is added to Z as on the other sides.
                Case DispensingCCM.DisSideType.SideW_Normal
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(2).X + Offset2D_XYZ_R(2).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(2).Y + Offset2D_XYZ_R(2).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(2).Z + Offset2D_XYZ_R(2).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).Z) / 2
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) + PR(SideType.SideW, SideDirType.Normal).Y
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(2).X
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(2).Y + NeedleOffsetY(2).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(2).Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z - PR(SideType.SideW, SideDirType.Normal).X
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            ' Y2 holds the tilt at the Normal-shifted X plus the Normal Y. GapEx X
                            ' is then subtracted to give the final Z offset.
                            Dim Y2 As Double = TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) + PR(SideType.SideW, SideDirType.Normal).Y
                            Pos0.Pos.Z += Y2 - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z - PR(SideType.SideW, SideDirType.Normal).X
                            Pos0.Pos.Y += (PR(SideType.SideW, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).Z) / 2 + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) + PR(SideType.SideW, SideDirType.Normal).Y - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select

                ' The west-left variant measures C from 180. Example: C=170 and
                ' OffsetDisXYZ_L(2).X=1 give (170-180)*1/1000=-0.01 on X.
                Case DispensingCCM.DisSideType.SideW_L
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + Offset2D_XYZ_L(2).X
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(2).Y + Offset2D_XYZ_R(2).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(2).Z + Offset2D_XYZ_R(2).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Left).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(2).X + (Pos.Pos.C - 180.0) * OffsetDisXYZ_L(2).X / 1000.0
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(2).Y + (Pos.Pos.C - 180.0) * OffsetDisXYZ_L(2).Y / 1000.0 + NeedleOffsetY(2).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(2).Z + (Pos.Pos.C - 180.0) * OffsetDisXYZ_L(2).Z / 1000.0
                            ' The west-left reference X and the subtracted GapEx X act along X. Y
                            ' receives the west-left Z plus GapEx Y.
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z + PR(SideType.SideW, SideDirType.Left).X - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Left).Z + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z + PR(SideType.SideW, SideDirType.Left).X - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Left).Z + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                    End Select

                ' The west-right variant takes its X shift from the south-left reference Z, not
                ' the north-right Z used by the other west variants.
                Case DispensingCCM.DisSideType.SideW_R
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + Offset2D_XYZ_R(2).X
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(2).Y + Offset2D_XYZ_R(2).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(2).Z + Offset2D_XYZ_R(2).Z) / 2
                            Pos0.Pos.X += PR(SideType.SideS, SideDirType.Left).Z
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Right).Z
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(2).X + (Pos.Pos.C - 180.0) * OffsetDisXYZ_R(2).X / 1000.0
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(2).Y + (Pos.Pos.C - 180.0) * OffsetDisXYZ_R(2).Y / 1000.0 + NeedleOffsetY(2).Value
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(2).Z + (Pos.Pos.C - 180.0) * OffsetDisXYZ_R(2).Z / 1000.0
                            Pos0.Pos.X += PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).X - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Right).Z + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideW, SideDirType.Right).X - GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Right).Z + GapEx(Gap(SideType.SideW, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Z += TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)
                    End Select

                ' On the south side the reference mean and the tilt term are both negated. Y takes
                ' the negated east-left reference Z, and the tilt is evaluated along Y.
                Case DispensingCCM.DisSideType.SideS
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(3).X + Offset2D_XYZ_R(3).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(3).Y + Offset2D_XYZ_R(3).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(3).Z + Offset2D_XYZ_R(3).Z) / 2
                            Pos0.Pos.X += -(PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideS, SideDirType.Right).Z) / 2
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            ' For south, NeedleOffsetY(3) is subtracted from X and GapEx's Y part
                            ' is also subtracted from X.
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(3).X - NeedleOffsetY(3).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(3).Y
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(3).Z
                            Pos0.Pos.X += -(PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideS, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += -(PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideS, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select

                ' The south Normal X is subtracted from Y, and its Y is added to Z after the
                ' negated tilt.
                Case DispensingCCM.DisSideType.SideS_Normal
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(3).X + Offset2D_XYZ_R(3).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + (Offset2D_XYZ_L(3).Y + Offset2D_XYZ_R(3).Y) / 2
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(3).Z + Offset2D_XYZ_R(3).Z) / 2
                            Pos0.Pos.X += -(PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideS, SideDirType.Right).Z) / 2
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) + PR(SideType.SideS, SideDirType.Normal).Y
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(3).X - NeedleOffsetY(3).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(3).Y
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(3).Z
                            Pos0.Pos.X += -(PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideS, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z - PR(SideType.SideS, SideDirType.Normal).X
                            ' Computed after the Normal shift on Y. South negates the tilt term only;
                            ' the Normal Y offset is added as in the other modes.
                            Dim Y2 As Double = -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) + PR(SideType.SideS, SideDirType.Normal).Y
                            Pos0.Pos.Z += Y2 - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += -(PR(SideType.SideS, SideDirType.Left).Z + PR(SideType.SideS, SideDirType.Right).Z) / 2 - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Left).Z - PR(SideType.SideS, SideDirType.Normal).X
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) + PR(SideType.SideS, SideDirType.Normal).Y - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                    End Select

                ' The south-left variant measures C from 270. Example: C=280 and
                ' OffsetDisXYZ_L(3).Z=0.2 add 10*0.2/1000=0.002 to Z.
                Case DispensingCCM.DisSideType.SideS_L
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(3).X + Offset2D_XYZ_R(3).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + Offset2D_XYZ_L(3).Y
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(3).Z + Offset2D_XYZ_R(3).Z) / 2
                            Pos0.Pos.X += -PR(SideType.SideS, SideDirType.Left).Z
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Right).Z
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(3).X + (Pos.Pos.C - 270.0) * OffsetDisXYZ_L(3).X / 1000.0 - NeedleOffsetY(3).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(3).Y + (Pos.Pos.C - 270.0) * OffsetDisXYZ_L(3).Y / 1000.0
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(3).Z + (Pos.Pos.C - 270.0) * OffsetDisXYZ_L(3).Z / 1000.0
                            ' X takes only the negated south-left reference Z minus GapEx Y. Y
                            ' takes the west-right Z minus the south-left X and GapEx X.
                            Pos0.Pos.X += -PR(SideType.SideS, SideDirType.Left).Z - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Right).Z - PR(SideType.SideS, SideDirType.Left).X - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += -PR(SideType.SideS, SideDirType.Left).Z - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Right).Z - PR(SideType.SideS, SideDirType.Left).X - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                    End Select

                ' The south-right variant shifts Y by the positive east-left reference Z, while
                ' the other south variants negate it.
                Case DispensingCCM.DisSideType.SideS_R
                    Select Case GetMode
                        Case GetPosType._2D
                            Pos0.Pos.X = Pos.Pos.X + (Offset2D_XYZ_L(3).X + Offset2D_XYZ_R(3).X) / 2
                            Pos0.Pos.Y = Pos.Pos.Y + Offset2D_XYZ_R(3).Y
                            Pos0.Pos.Z = Pos.Pos.Z + (Offset2D_XYZ_L(3).Z + Offset2D_XYZ_R(3).Z) / 2
                            Pos0.Pos.X += -PR(SideType.SideS, SideDirType.Right).Z
                            Pos0.Pos.Y += PR(SideType.SideE, SideDirType.Left).Z
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case GetPosType.Dis
                            Pos0.Pos.X = Pos.Pos.X + OffsetDisXYZ(3).X + (Pos.Pos.C - 270.0) * OffsetDisXYZ_R(3).X / 1000.0 - NeedleOffsetY(3).Value
                            Pos0.Pos.Y = Pos.Pos.Y + OffsetDisXYZ(3).Y + (Pos.Pos.C - 270.0) * OffsetDisXYZ_R(3).Y / 1000.0
                            Pos0.Pos.Z = Pos.Pos.Z + OffsetDisXYZ(3).Z + (Pos.Pos.C - 270.0) * OffsetDisXYZ_R(3).Z / 1000.0
                            Pos0.Pos.X += -PR(SideType.SideS, SideDirType.Right).Z - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += PR(SideType.SideE, SideDirType.Left).Z - PR(SideType.SideS, SideDirType.Right).X - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                        Case Else
                            Pos0.Pos.X = Pos.Pos.X
                            Pos0.Pos.Y = Pos.Pos.Y
                            Pos0.Pos.Z = Pos.Pos.Z
                            Pos0.Pos.X += -PR(SideType.SideS, SideDirType.Right).Z - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).Y
                            Pos0.Pos.Y += PR(SideType.SideE, SideDirType.Left).Z - PR(SideType.SideS, SideDirType.Right).X - GapEx(Gap(SideType.SideS, Pos.GapPosNum), Pos0.Pos.A).X
                            Pos0.Pos.Z += -TiltCorrect(PR(SideType.SideS, SideDirType.Left), PR(SideType.SideS, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)
                    End Select

                ' The corner cases ignore GetMode and the offset tables. They shift X and Y by
                ' reference Z values plus fixed gap slots scaled by the sine of A in degrees, and
                ' blend the tilt of the two adjoining sides.
                Case DispensingCCM.DisSideType.SideEN_Corner
                    Pos0.Pos.X = Pos.Pos.X
                    Pos0.Pos.Y = Pos.Pos.Y
                    Pos0.Pos.Z = Pos.Pos.Z

                    ' The east-north corner uses north slot 9 for X and east slot 0 for Y. For
                    ' A=30 degrees, sin is 0.5, so a slot value of 0.2 gives 0.1.
                    Pos0.Pos.X += PR(SideType.SideN, SideDirType.Left).Z + Gap(SideType.SideN, 9) * Math.Sin(Pos.Pos.A / (180.0 / Math.PI))
                    Pos0.Pos.Y += -PR(SideType.SideE, SideDirType.Right).Z - Gap(SideType.SideE, 0) * Math.Sin(Pos.Pos.A / (180.0 / Math.PI))
                    ' The tilt runs from the east value to the north value as the A parameter goes
                    ' from 0 to 1: tiltE + (tiltN - tiltE) * A. With tiltE 0.02, tiltN 0.06 and
                    ' A=0.5, Z gains 0.04. The default A of 0 gives the pure east tilt.
                    Pos0.Pos.Z += TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) + (TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) - TiltCorrect(PR(SideType.SideE, SideDirType.Left), PR(SideType.SideE, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value)) * A
                ' The west-north corner uses north slot 0 for X and west slot 9 for Y, both added.
                ' Its tilt starts at the north value and moves toward the west value as A
                ' increases.
                Case DispensingCCM.DisSideType.SideWN_Corner
                    Pos0.Pos.X = Pos.Pos.X
                    Pos0.Pos.Y = Pos.Pos.Y
                    Pos0.Pos.Z = Pos.Pos.Z
                    Pos0.Pos.X += PR(SideType.SideN, SideDirType.Right).Z + Gap(SideType.SideN, 0) * Math.Sin(Pos.Pos.A / (180.0 / Math.PI))
                    Pos0.Pos.Y += PR(SideType.SideW, SideDirType.Left).Z + Gap(SideType.SideW, 9) * Math.Sin(Pos.Pos.A / (180.0 / Math.PI))
                    Pos0.Pos.Z += TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value) + (TiltCorrect(PR(SideType.SideW, SideDirType.Left), PR(SideType.SideW, SideDirType.Right), Pos0.Pos.X, AngleOffset3D.Value) - TiltCorrect(PR(SideType.SideN, SideDirType.Left), PR(SideType.SideN, SideDirType.Right), Pos0.Pos.Y, AngleOffset3D.Value)) * A
            End Select
            ' A Pos.Side value matched by no Case returns Pos0 with only the copied fields set; X,
            ' Y and Z are left as the new DisPos holds them.
            Return Pos0
        End Get

    End Property
    ''' <summary>
    ''' Stores the unit number, which is readable through Num and cannot be changed afterwards. The
    ''' reference and gap tables start at their declared defaults and need to be filled through PR
    ''' and Gap.
    ''' </summary>
    Public Sub New(Num As UShort)
        MyNum = Num

    End Sub

End Class
End Namespace
