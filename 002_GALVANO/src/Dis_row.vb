' Plain data record inheriting Entity that holds a product name, path and sub-path numbers, a
' number and a command string, with no logic.
Imports Garretor.Entities
Imports Garretor.QuintinVision.Core
Imports Garretor.Repository
Imports Garretor.VisionCore

Namespace GALVANO
Public Class Dis_row
    Inherits Entity
    Public Property ProductName As String
    Public Property PathNum As Integer
    Public Property SubPathNum As Integer
    Public Property Num As Integer
    Public Property Command As String

End Class

End Namespace
