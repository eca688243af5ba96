' Holds a set of check-point positions as seven parallel arrays of equal length Count (offsets X,
' Y, Z and machine coordinates Xp, Yp, Zp, Cp), plus one body position XYC and a calculation mode.
' Each constructor sizes every array to Count, zeroes XYC and sets the mode. Init clears all
' values back to that default state. Copy pushes this object's values into another object, and
' Read pulls them in from one.
Namespace GALVANO
Public Class CCDPosition
    '14工作表中点检测点位置（PLC中）
    Public X() As Double    '偏移值
    Public Y() As Double    '偏移值
    Public Z() As Double    '偏移值
    Public Xp() As Double   '机械坐标
    Public Yp() As Double
    Public Zp() As Double
    Public Cp() As Double
    Public XYC As BaseStructure.XYCPosition '本体坐标
    Public Mode As Dispensing.CalculateMode

    ''' <summary>
    ''' Count is fixed once construction ends, and every array spans indices 0 to Count-1. For
    ''' example, the parameterless constructor's Count of 3 gives indices 0, 1 and 2.
    ''' </summary>
    Public ReadOnly Count As Integer
    Public Sub New()
        Count = 3
        ReDim X(0 To Count - 1)
        ReDim Y(0 To Count - 1)
        ReDim Z(0 To Count - 1)
        ReDim Xp(0 To Count - 1)
        ReDim Yp(0 To Count - 1)
        ReDim Zp(0 To Count - 1)
        ReDim Cp(0 To Count - 1)
        XYC.X = 0
        XYC.Y = 0
        XYC.C = 0
        Me.Mode = Dispensing.CalculateMode.不定位
    End Sub
    Public Sub New(ByVal Count As Integer)
        Me.Count = Count
        ReDim X(0 To Count - 1)
        ReDim Y(0 To Count - 1)
        ReDim Z(0 To Count - 1)
        ReDim Xp(0 To Count - 1)
        ReDim Yp(0 To Count - 1)
        ReDim Zp(0 To Count - 1)
        ReDim Cp(0 To Count - 1)
        XYC.X = 0
        XYC.Y = 0
        XYC.C = 0
        Me.Mode = Dispensing.CalculateMode.不定位
    End Sub
    Public Sub New(ByVal Count As Integer, ByVal Mode As Dispensing.CalculateMode)
        Me.Count = Count
        ReDim X(0 To Count - 1)
        ReDim Y(0 To Count - 1)
        ReDim Z(0 To Count - 1)
        ReDim Xp(0 To Count - 1)
        ReDim Yp(0 To Count - 1)
        ReDim Zp(0 To Count - 1)
        ReDim Cp(0 To Count - 1)
        XYC.X = 0
        XYC.Y = 0
        XYC.C = 0
        Me.Mode = Mode
    End Sub
    ''' <summary>
    ''' Zeroes the existing arrays in place rather than reallocating them, so their length stays
    ''' equal to Count.
    ''' </summary>
    Public Sub Init()
        For I = 0 To Count - 1
            X(I) = 0
            Y(I) = 0
            Z(I) = 0
            Xp(I) = 0
            Yp(I) = 0
            Zp(I) = 0
            Cp(I) = 0
        Next
        XYC.X = 0
        XYC.Y = 0
        XYC.C = 0
        Me.Mode = Dispensing.CalculateMode.不定位
    End Sub

    ''' <summary>
    ''' Writes element by element into Data's existing arrays, looping over this object's Count.
    ''' Data must therefore hold at least Count elements per array, or indexing fails partway
    ''' through the copy.
    ''' </summary>
    Public Sub Copy(ByRef Data As CCDPosition)
        For I = 0 To Count - 1
            Data.X(I) = X(I)
            Data.Y(I) = Y(I)
            Data.Z(I) = Z(I)
            Data.Xp(I) = Xp(I)
            Data.Yp(I) = Yp(I)
            Data.Zp(I) = Zp(I)
            Data.Cp(I) = Cp(I)
        Next
        Data.XYC.X = XYC.X
        Data.XYC.Y = XYC.Y
        Data.XYC.C = XYC.C
        Data.Mode = Mode
    End Sub
    ''' <summary>
    ''' Reads Data's values into this object, looping over this object's Count, so Data's arrays
    ''' need at least that many elements.
    ''' </summary>
    Public Sub Read(ByVal Data As CCDPosition)
        For I = 0 To Count - 1
            X(I) = Data.X(I)
            Y(I) = Data.Y(I)
            Z(I) = Data.Z(I)
            Xp(I) = Data.Xp(I)
            Yp(I) = Data.Yp(I)
            Zp(I) = Data.Zp(I)
            Cp(I) = Data.Cp(I)
        Next
        Me.XYC.X = Data.XYC.X
        Me.XYC.Y = Data.XYC.Y
        Me.XYC.C = Data.XYC.C
        Me.Mode = Data.Mode
    End Sub
End Class
End Namespace
