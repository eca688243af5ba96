Namespace GALVANO
Partial Public Class Product
    ''' <summary>
    ''' The separator of stored texts (the rename log puts it between the name change and the ID
    ''' change). No product may be named just this; inside a new name it becomes My_ProductChanged_Str.
    ''' </summary>
    Public Shared My_DefaultChanged_Str As String = ","
    Public Shared My_ProductChanged_Str As String = "，"
    ''' <summary>
    ''' Header of the log grid's user column when it shows the user's card ID (UserCardIDShow).
    ''' </summary>
    Public Shared ReadOnly Property CStr_User As String
        Get
            Return If(SysLanguage = LanguageEnum.英文, "User ID", "用户卡号")
        End Get
    End Property
    Public Shared ReadOnly Property CStr_UserName As String
        Get
            Return If(SysLanguage = LanguageEnum.英文, "User", "用户")
        End Get
    End Property
    ''' <summary>
    ''' Ends the user's name in a login name of the form "role_name" &amp; CStr_User_.
    ''' </summary>
    Public Shared ReadOnly Property CStr_User_ As String
        Get
            Return If(SysLanguage = LanguageEnum.英文, "_User", "_用户")
        End Get
    End Property
End Class
End Namespace
