Imports Garretor.Entities

Namespace GALVANO
''' <summary>One production record of a product (ProductName holds the product key).</summary>
Public Class ProductLog_row : Inherits Entity
    Public Property ProductName As String
    Public Property Log As String
    Public Property User As String
End Class
End Namespace
