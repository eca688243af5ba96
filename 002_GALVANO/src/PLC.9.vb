' Clamps numbers to a range, converts plane points to polar angles and rotates them about the
' origin, and gives named-axis views over runs of consecutive PLC addresses. Most of the geometry
' helpers and Control first test the shared PLCRun flag, and while it is False they return zero, a
' default point or nothing. Each axis class keeps only the start address and data layout set at
' construction. A read turns the axis index into an address offset in Position_Plc.GetValue and
' passes the result to PLC.GetValue. Writes go through SetValue with the same axis index.
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ComboBox
Imports AdvancedMotion
Imports Garretor.App.WMX3
Imports Garretor.Motion.Axis.Control
Imports Garretor.Motion.Axis.Control.AdvancedMotionControl
Imports Garretor.Motion.Axis.Control.Driver
Imports GALVANO.PLC
Imports QT.VisionWindow
Imports QT.Work
Imports QT.Work.Visual
Imports Wmx3

Namespace GALVANO
    Partial Public Class PLC
        ''' <summary>
        ''' The lower bound is tested first, so if min is greater than max the result is always min.
        ''' For example, Limit(5, 10, 3) returns 10.
        ''' </summary>
        Public Shared Function Limit(ByVal input As UInteger, ByVal min As UInteger, ByVal max As UInteger) As UInteger
            If input < min Then
                Return min
            ElseIf input > max Then
                Return max
            Else
                Return input
            End If
        End Function
        ''' <summary>
        ''' This works the same way as the UInteger overload. For example, Limit(-5, 0, 100) returns
        ''' 0, and Limit(250, 0, 100) returns 100.
        ''' </summary>
        Public Shared Function Limit(ByVal input As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
            If input < min Then
                Return min
            ElseIf input > max Then
                Return max
            Else
                Return input
            End If
        End Function
        ''' <summary>
        ''' Both comparisons are false for a NaN input, so NaN passes through unchanged instead of
        ''' being clamped.
        ''' </summary>
        Public Shared Function Limit(ByVal input As Single, ByVal min As Single, ByVal max As Single) As Single
            If input < min Then
                Return min
            ElseIf input > max Then
                Return max
            Else
                Return input
            End If
        End Function
        ''' <summary>
        ''' The order is the same as in the other overloads. A NaN input is returned as it is,
        ''' because neither comparison holds for it.
        ''' </summary>
        Public Shared Function Limit(ByVal input As Double, ByVal min As Double, ByVal max As Double) As Double
            If input < min Then
                Return min
            ElseIf input > max Then
                Return max
            Else
                Return input
            End If
        End Function
        ''' <summary>
        ''' Works out a set condition and a reset condition from the manual switch and the enable,
        ''' and hands them with out to KEEP. out is passed ByRef, so the caller's variable is the
        ''' state KEEP works on.
        ''' </summary>
        Public Shared Sub Control(ByVal man_sw As Boolean, ByVal EN As Boolean, ByRef out As Boolean)
            ' While PLCRun is False, out is left exactly as the caller passed it.
            If PLCRun = False Then Exit Sub


            ' When man_sw and EN are both True, only one of the two conditions holds: the first
            ' while out is False and the second while out is True. If either input is False, both
            ' conditions are False.
            KEEP(man_sw And EN And Not out, man_sw And EN And out, out)
        End Sub
#Region "坐标系转换"

        ''' <summary>
        ''' Gives the polar angle of P in radians, in the range 0 to just under 2π, measured
        ''' counterclockwise from +X. L must be the distance of P from the origin. A value smaller
        ''' than |P.Y| makes Math.Asin return NaN in the quadrant cases.
        ''' </summary>
        Public Shared Function Angle(ByVal P As BaseStructure.XYPosition, ByVal L As Double) As Double
            If PLCRun = False Then Return 0
            ' The nine sign tests below cover every pair of ordinary numbers and never overlap, so
            ' exactly one of them sets Arc.
            Dim Arc As Arc_Mode
            If P.X > 0 And P.Y > 0 Then Arc = Arc_Mode.象限1
            If P.X < 0 And P.Y > 0 Then Arc = Arc_Mode.象限2
            If P.X < 0 And P.Y < 0 Then Arc = Arc_Mode.象限3
            If P.X > 0 And P.Y < 0 Then Arc = Arc_Mode.象限4
            If P.X > 0 And P.Y = 0 Then Arc = Arc_Mode.X正轴
            If P.X < 0 And P.Y = 0 Then Arc = Arc_Mode.X负轴
            If P.X = 0 And P.Y > 0 Then Arc = Arc_Mode.Y正轴
            If P.X = 0 And P.Y < 0 Then Arc = Arc_Mode.Y负轴
            If P.X = 0 And P.Y = 0 Then Arc = Arc_Mode.圆心
            Select Case Arc
                Case Arc_Mode.象限1
                    ' For example, P = (1, 1) with L = √2 gives Asin(0.7071) = π/4.
                    Return Math.Asin(P.Y / L)
                Case Arc_Mode.象限2
                    ' Asin only returns values from -π/2 to π/2, so it is mirrored about π/2. For
                    ' example, P = (-1, 1) gives π - π/4 = 3π/4.
                    Return (Math.PI - Math.Asin(P.Y / L))
                Case Arc_Mode.象限3
                    ' Here Asin is negative, so its magnitude is added to π. For example, P = (-1,
                    ' -1) gives 5π/4.
                    Return (Math.PI + Math.Abs(Math.Asin(P.Y / L)))
                Case Arc_Mode.象限4
                    ' For example, P = (1, -1) gives 2π - π/4 = 7π/4, which keeps the result
                    ' positive.
                    Return (Math.PI * 2 - Math.Abs(Math.Asin(P.Y / L)))
                ' The origin has no direction, so it is given 0, the same angle as the +X axis,
                ' and no division by L takes place.
                Case Arc_Mode.X正轴, Arc_Mode.圆心
                    Return 0
                Case Arc_Mode.X负轴
                    Return Math.PI
                Case Arc_Mode.Y正轴
                    Return Math.PI * 0.5
                Case Arc_Mode.Y负轴
                    Return Math.PI * 1.5
            End Select
        End Function
        ''' <summary>
        ''' This is the integer-point version of the same sign classification and formulas. P.Y / L
        ''' is a floating-point division, so integer coordinates lose no precision before Asin.
        ''' </summary>
        Public Shared Function Angle(ByVal P As System.Drawing.Point, ByVal L As Double) As Double
            If PLCRun = False Then Return 0
            Dim Arc As Arc_Mode
            If P.X > 0 And P.Y > 0 Then Arc = Arc_Mode.象限1
            If P.X < 0 And P.Y > 0 Then Arc = Arc_Mode.象限2
            If P.X < 0 And P.Y < 0 Then Arc = Arc_Mode.象限3
            If P.X > 0 And P.Y < 0 Then Arc = Arc_Mode.象限4
            If P.X > 0 And P.Y = 0 Then Arc = Arc_Mode.X正轴
            If P.X < 0 And P.Y = 0 Then Arc = Arc_Mode.X负轴
            If P.X = 0 And P.Y > 0 Then Arc = Arc_Mode.Y正轴
            If P.X = 0 And P.Y < 0 Then Arc = Arc_Mode.Y负轴
            If P.X = 0 And P.Y = 0 Then Arc = Arc_Mode.圆心
            Select Case Arc
                Case Arc_Mode.象限1
                    Return Math.Asin(P.Y / L)
                Case Arc_Mode.象限2
                    Return Math.PI - Math.Asin(P.Y / L)
                Case Arc_Mode.象限3
                    Return Math.PI + Math.Abs(Math.Asin(P.Y / L))
                Case Arc_Mode.象限4
                    Return Math.PI * 2 - Math.Abs(Math.Asin(P.Y / L))
                Case Arc_Mode.X正轴, Arc_Mode.圆心
                    Return 0
                Case Arc_Mode.X负轴
                    Return Math.PI
                Case Arc_Mode.Y正轴
                    Return Math.PI * 0.5
                Case Arc_Mode.Y负轴
                    Return Math.PI * 1.5
            End Select
        End Function
        ''' <summary>
        ''' The Single coordinates are widened to Double in the division, so the result matches the
        ''' Double overload for the same values.
        ''' </summary>
        Public Shared Function Angle(ByVal P As System.Drawing.PointF, ByVal L As Double) As Double
            If PLCRun = False Then Return 0
            Dim Arc As Arc_Mode
            If P.X > 0 And P.Y > 0 Then Arc = Arc_Mode.象限1
            If P.X < 0 And P.Y > 0 Then Arc = Arc_Mode.象限2
            If P.X < 0 And P.Y < 0 Then Arc = Arc_Mode.象限3
            If P.X > 0 And P.Y < 0 Then Arc = Arc_Mode.象限4
            If P.X > 0 And P.Y = 0 Then Arc = Arc_Mode.X正轴
            If P.X < 0 And P.Y = 0 Then Arc = Arc_Mode.X负轴
            If P.X = 0 And P.Y > 0 Then Arc = Arc_Mode.Y正轴
            If P.X = 0 And P.Y < 0 Then Arc = Arc_Mode.Y负轴
            If P.X = 0 And P.Y = 0 Then Arc = Arc_Mode.圆心
            Select Case Arc
                Case Arc_Mode.象限1
                    Return Math.Asin(P.Y / L)
                Case Arc_Mode.象限2
                    Return Math.PI - Math.Asin(P.Y / L)
                Case Arc_Mode.象限3
                    Return Math.PI + Math.Abs(Math.Asin(P.Y / L))
                Case Arc_Mode.象限4
                    Return Math.PI * 2 - Math.Abs(Math.Asin(P.Y / L))
                Case Arc_Mode.X正轴, Arc_Mode.圆心
                    Return 0
                Case Arc_Mode.X负轴
                    Return Math.PI
                Case Arc_Mode.Y正轴
                    Return Math.PI * 0.5
                Case Arc_Mode.Y负轴
                    Return Math.PI * 1.5
            End Select
        End Function
        ''' <summary>
        ''' Rotates P1 about the origin by Deg, keeping its distance from the origin. Deg is added
        ''' to a radian angle and passed to Cos and Sin, so it acts as radians. For example, (1, 0)
        ''' with Deg = π/2 gives about (6e-17, 1).
        ''' </summary>
        Public Shared Function GetPos(ByVal P1 As BaseStructure.XYPosition, ByVal Deg As Double) As BaseStructure.XYPosition
            Dim ReValue As New BaseStructure.XYPosition
            Dim Temp As New BaseStructure.XYPosition
            ' While PLCRun is False this returns the origin, whatever P1 and Deg are.
            If PLCRun = False Then Return ReValue
            ' L is the distance from the origin, and Angle needs it to turn Y into a sine.
            Dim L As Double = Math.Sqrt(Math.Pow(P1.X, 2) + Math.Pow(P1.Y, 2))
            ' A point at the origin stays at the origin however it is rotated, so it skips the
            ' angle calculation.
            If L > 0 Then
                Dim D As Double = PLC.Angle(P1, L) + Deg
                Temp.X = L * Math.Cos(D)
                Temp.Y = L * Math.Sin(D)
            Else
                Temp.X = 0
                Temp.Y = 0
            End If
            ReValue.X = Temp.X
            ReValue.Y = Temp.Y
            Return ReValue
        End Function
        ''' <summary>
        ''' This is the integer-point rotation. Its results are rounded back to whole pixels, so it
        ''' loses precision when chained repeatedly.
        ''' </summary>
        Public Shared Function GetPos(ByVal P1 As System.Drawing.Point, ByVal Deg As Double) As System.Drawing.Point
            Dim ReValue As New System.Drawing.Point
            Dim Temp As New System.Drawing.Point
            If PLCRun = False Then Return ReValue
            Dim L As Double = Math.Sqrt(Math.Pow(P1.X, 2) + Math.Pow(P1.Y, 2))
            If L > 0 Then
                Dim D As Double = PLC.Angle(P1, L) + Deg
                ' CInt rounds to the nearest integer, with ties going to the even number. For
                ' example, (10, 0) rotated by π/2 gives about (6e-16, 10), which rounds to (0,
                ' 10).
                Temp.X = CInt(L * Math.Cos(D))
                Temp.Y = CInt(L * Math.Sin(D))
            Else
                Temp.X = 0
                Temp.Y = 0
            End If
            ReValue.X = Temp.X
            ReValue.Y = Temp.Y
            Return ReValue
        End Function
        ''' <summary>
        ''' This is the single-precision rotation. The angle and the trigonometry run in Double, and
        ''' only the final coordinates are narrowed.
        ''' </summary>
        Public Shared Function GetPos(ByVal P1 As System.Drawing.PointF, ByVal Deg As Double) As System.Drawing.PointF
            Dim ReValue As New System.Drawing.PointF
            Dim Temp As New System.Drawing.PointF
            If PLCRun = False Then Return ReValue
            Dim L As Double = Math.Sqrt(Math.Pow(P1.X, 2) + Math.Pow(P1.Y, 2))
            If L > 0 Then
                Dim D As Double = PLC.Angle(P1, L) + Deg
                ' CSng narrows the Double result, so tiny residues such as 6e-17 stay as small
                ' nonzero values instead of becoming 0.
                Temp.X = CSng(L * Math.Cos(D))
                Temp.Y = CSng(L * Math.Sin(D))
            Else
                Temp.X = 0
                Temp.Y = 0
            End If
            ReValue.X = Temp.X
            ReValue.Y = Temp.Y
            Return ReValue
        End Function

#End Region

        ''' <summary>
        ''' A two-axis view in which X is axis index 0 and Y is axis index 1. The real address
        ''' offsets depend on the data layout given to the base class.
        ''' </summary>
        Public Class XYPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property X As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property Y As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            ''' <summary>
            ''' Each assignment goes through the property setter, so Init makes one SetValue write
            ''' per axis, in X then Y order.
            ''' </summary>
            Public Sub Init()
                X = 0
                Y = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {X, Y}
            End Function
        End Class

        ''' <summary>
        ''' A two-axis view in which X is index 0 and Z is index 1, so Z sits right after X in the
        ''' address layout.
        ''' </summary>
        Public Class XZPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property X As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property Z As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            Public Sub Init()
                X = 0
                Z = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {X, Z}
            End Function
        End Class

        ''' <summary>
        ''' A two-axis view in which Y is index 0 and Z is index 1. ToArray returns them in that
        ''' same order.
        ''' </summary>
        Public Class YZPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property Y As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property Z As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            Public Sub Init()
                Y = 0
                Z = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {Y, Z}
            End Function
        End Class

        ''' <summary>
        ''' A three-axis view with X, Y and Z at indexes 0, 1 and 2. Init writes each of the three
        ''' in that order.
        ''' </summary>
        Public Class XYZPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property X As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property Y As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            Public Property Z As Double
                Get
                    Return GetValue(2)
                End Get
                Set(ByVal value As Double)
                    SetValue(2, value)
                End Set
            End Property
            Public Sub Init()
                X = 0
                Y = 0
                Z = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {X, Y, Z}
            End Function
        End Class

        ''' <summary>
        ''' C comes first here, at index 0, followed by X and then Z. ToArray keeps that index
        ''' order, so element 0 is C.
        ''' </summary>
        Public Class CXZPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property C As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property X As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            Public Property Z As Double
                Get
                    Return GetValue(2)
                End Get
                Set(ByVal value As Double)
                    SetValue(2, value)
                End Set
            End Property
            Public Sub Init()
                C = 0
                X = 0
                Z = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {C, X, Z}
            End Function
        End Class

        ''' <summary>
        ''' A four-axis view with X, Y, Z and C at indexes 0 to 3. Each property read makes a
        ''' separate PLC.GetValue call, so ToArray reads four times.
        ''' </summary>
        Public Class XYZCPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property X As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property Y As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            Public Property Z As Double
                Get
                    Return GetValue(2)
                End Get
                Set(ByVal value As Double)
                    SetValue(2, value)
                End Set
            End Property
            Public Property C As Double
                Get
                    Return GetValue(3)
                End Get
                Set(ByVal value As Double)
                    SetValue(3, value)
                End Set
            End Property
            Public Sub Init()
                X = 0
                Y = 0
                Z = 0
                C = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {X, Y, Z, C}
            End Function
        End Class

        ''' <summary>
        ''' C is at index 2 here, directly after X and Y, not at index 3 as in the four-axis class.
        ''' </summary>
        Public Class XYCPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property X As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property Y As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            Public Property C As Double
                Get
                    Return GetValue(2)
                End Get
                Set(ByVal value As Double)
                    SetValue(2, value)
                End Set
            End Property
            Public Sub Init()
                X = 0
                Y = 0
                C = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {X, Y, C}
            End Function
        End Class

        ''' <summary>
        ''' A five-axis view with X, Y, Z, C and A at indexes 0 to 4. ToArray follows that order,
        ''' and ToArray5 reorders the same values.
        ''' </summary>
        Public Class XYZCAPosition_Plc
            Inherits Position_Plc
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, Optional ByVal DecimalPlaces As UShort = 0)
                MyBase.New([Type], DTType, Addr, DecimalPlaces)
            End Sub
            Public Property X As Double
                Get
                    Return GetValue(0)
                End Get
                Set(ByVal value As Double)
                    SetValue(0, value)
                End Set
            End Property
            Public Property Y As Double
                Get
                    Return GetValue(1)
                End Get
                Set(ByVal value As Double)
                    SetValue(1, value)
                End Set
            End Property
            Public Property Z As Double
                Get
                    Return GetValue(2)
                End Get
                Set(ByVal value As Double)
                    SetValue(2, value)
                End Set
            End Property
            Public Property C As Double
                Get
                    Return GetValue(3)
                End Get
                Set(ByVal value As Double)
                    SetValue(3, value)
                End Set
            End Property
            Public Property A As Double
                Get
                    Return GetValue(4)
                End Get
                Set(ByVal value As Double)
                    SetValue(4, value)
                End Set
            End Property
            Public Sub Init()
                X = 0
                Y = 0
                Z = 0
                C = 0
                A = 0
            End Sub
            Public Function ToArray() As Double()
                Return New Double() {X, Y, Z, C, A}
            End Function
            ''' <summary>
            ''' Returns the five values in the order C, A, X, Y, Z, not in the index order used by
            ''' ToArray.
            ''' </summary>
            Public Function ToArray5() As Double()
                ' X, Y and Z are read while the array is built and go into slots 2 to 4. Slots 0
                ' and 1 start at zero and are filled next.
                Dim Values As Double() = New Double() {0, 0, X, Y, Z}
                ' C and A then replace the two leading zeros, so each axis is read exactly once.
                Values(0) = C
                Values(1) = A
                Return Values
            End Function
        End Class

        Partial Public MustInherit Class Position_Plc
            ''' <summary>
            ''' These four fields are fixed once the object is constructed, so one instance always
            ''' reads from the same address block with the same layout.
            ''' </summary>
            Public ReadOnly [Type] As Data_Type
            Public ReadOnly DTType As DT_Type
            Public ReadOnly Addr As UShort
            Public ReadOnly DecimalPlaces As UShort
            Public Sub New(ByVal [Type] As Data_Type, ByVal DTType As DT_Type, ByVal Addr As UShort, ByVal DecimalPlaces As UShort)
                Me.Type = [Type]
                Me.DTType = DTType
                Me.Addr = Addr
                Me.DecimalPlaces = DecimalPlaces
            End Sub
            ''' <summary>
            ''' With no arguments, the object defaults to Data_Type.DT with DT_Type.S at address 0
            ''' and no decimal places.
            ''' </summary>
            Public Sub New()
                [Type] = Data_Type.DT
                DTType = DT_Type.S
                Addr = 0
                DecimalPlaces = 0
            End Sub
            ''' <summary>
            ''' Turns an axis index into an absolute address and reads it through PLC.GetValue,
            ''' passing along this object's type, layout and decimal places.
            ''' </summary>
            Friend Function GetValue(ByVal Offset As UShort) As Double
                Dim Address As Integer = Addr
                Select Case [Type]
                    ' For Type values whose numeric value lies between 0 and 7, the stride between
                    ' axes follows the width of the element. U and S step by 1, D, L and F by 2,
                    ' and ULng, Lng and DF by 4.
                    Case 0 To 7
                        Select Case DTType
                            Case DT_Type.U
                                Address += Offset
                            Case DT_Type.S
                                Address += Offset
                            Case DT_Type.D
                                ' For example, with Addr = 100 and DTType D, Offset 2 gives
                                ' address 104.
                                Address += Offset * 2
                            Case DT_Type.L
                                Address += Offset * 2
                            Case DT_Type.ULng
                                Address += Offset * 4
                            Case DT_Type.Lng
                                Address += Offset * 4
                            Case DT_Type.F
                                Address += Offset * 2
                            Case DT_Type.DF
                                Address += Offset * 4
                            ' Any other DTType under these Type values throws, so the read fails
                            ' instead of guessing a stride.
                            Case Else
                                Throw New Exception("")
                        End Select
                    ' Every other Type steps by one address per axis, whatever DTType is.
                    Case Else
                        Address += Offset
                End Select
                ' Address is kept as an Integer so the addition cannot overflow. CUShort then
                ' throws an OverflowException if the final address goes past 65535.
                Return PLC.GetValue([Type], DTType, CUShort(Address), DecimalPlaces)
            End Function
        End Class

    End Class


End Namespace
