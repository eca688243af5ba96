' Stand-ins for the hidden-string getters the program calls (ProtectedStrings.StringTable,
' StringProtection.StringTable.DecryptString, KX0HrYNeb, EncodedStrings, EncodedText,
' LanguageManage.GetLanguage): the texts are not decoded; each getter returns a placeholder made
' from its argument, the same each time ("S" & n).
Namespace Global.ProtectedStrings
    Public NotInheritable Class StringTable
        Public Shared Function GetString(n As Integer) As String
            Return "S" & n
        End Function
    End Class
End Namespace

Namespace Global.StringProtection
    Public NotInheritable Class StringTable
        Public Shared Function DecryptString(n As Integer) As String
            Return "S" & n
        End Function
    End Class
End Namespace

Namespace Global.vJiGl01UUJfXfNWas3
    Public NotInheritable Class DyyVDbaRvM1YfIq9il
        Public Shared Function KX0HrYNeb(n As Integer) As String
            Return "S" & n
        End Function
    End Class
End Namespace

Namespace Global
    Public NotInheritable Class EncodedStrings
        Public Shared Function Decode(n As Integer) As String
            Return "S" & n
        End Function
    End Class
    Public NotInheritable Class EncodedText
        Public Shared Function [Get](n As Integer) As String
            Return "S" & n
        End Function
    End Class
    Public NotInheritable Class LanguageManage
        Public Shared Function GetLanguage(n As Integer) As String
            Return "S" & n
        End Function
    End Class
End Namespace

Namespace Global.Garretor
    ''' <summary>Stand-in for the localized string resources of the maker's framework: each text is its key.</summary>
    Public NotInheritable Class App_Language_Resources
        Public Shared ReadOnly Property Form_Global_About_Form_Label1 As String
            Get
                Return "Form_Global_About_Form_Label1"
            End Get
        End Property
    End Class
End Namespace
