Imports Garretor.Entities
Imports Garretor.Repositories

Namespace GALVANO
''' <summary>Remark (R_) and explanation (E_) texts of one address, Chinese and English.</summary>
Public Class Io_row : Inherits Entity
    Public Property Addr As Double
    ''' <summary>Area tag: X, Y, R, HR, S, L, DT, LW, T or CT.</summary>
    Public Property Type As String
    Public Property R_CN As String
    Public Property E_CN As String
    Public Property R_EN As String
    Public Property E_EN As String
End Class

''' <summary>IO remarks. Callers name it both through PLC.IO_db and as the type, so it is Shared.</summary>
Public Class Io_db : Inherits Base_db(Of Io_row)
    Public Shared Shadows _repository As LiteRepository

    Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
        _repository = MyBase._repository
    End Sub

    Public Shared Sub Add(Addr As Double, Type As String, R_CN As String, E_CN As String, R_EN As String, E_EN As String)
        _repository.InsertAsync(New Io_row With {.Addr = Addr, .Type = Type, .R_CN = R_CN, .E_CN = E_CN, .R_EN = R_EN, .E_EN = E_EN}).Wait()
    End Sub

    ''' <summary>The area tag of a data type, as the callers store it.</summary>
    Public Shared Function Tag(Type As Data_Type) As String
        Select Case Type
            Case Data_Type.WX : Return "X"
            Case Data_Type.WY : Return "Y"
            Case Data_Type.WR : Return "R"
            Case Data_Type.WHR : Return "HR"
            Case Data_Type.WS : Return "S"
            Case Data_Type.WL : Return "L"
            Case Data_Type.DT : Return "DT"
            Case Data_Type.LW : Return "LW"
            Case Data_Type.T_SV, Data_Type.T_SV1, Data_Type.T_EV : Return "T"
            Case Data_Type.C_SV, Data_Type.C_EV : Return "CT"
            Case Else : Return Type.ToString
        End Select
    End Function

    Private Shared Function Row(Type As Data_Type, Addr As Double) As Io_row
        Dim T = Tag(Type)
        Return _repository.GetListAsync(Of Io_row)(Function(x) x.Addr = Addr AndAlso x.Type = T, 0, 1, False).Result.Item1.FirstOrDefault
    End Function

    ''' <summary>The remark in the current language, "" when none.</summary>
    Public Shared Function Remarks(Type As Data_Type, Addr As Double) As String
        Dim R = Row(Type, Addr)
        If R Is Nothing Then Return ""
        Return If(If(Language.SysLanguage = Language.LanguageEnum.英文, R.R_EN, R.R_CN), "")
    End Function

    Public Shared Function Explain(Type As Data_Type, Addr As Double) As String
        Dim R = Row(Type, Addr)
        If R Is Nothing Then Return ""
        Return If(If(Language.SysLanguage = Language.LanguageEnum.英文, R.E_EN, R.E_CN), "")
    End Function

    Public Shared Sub DelAll()
        _repository.DeleteAsync(Of Io_row)(Function(x) True).Wait()
    End Sub
End Class
End Namespace
