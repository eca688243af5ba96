Imports Garretor.Entities
Imports Garretor.Repositories
Imports Garretor.Repository

Namespace Garretor.Repository
''' <summary>A product (recipe): name, ID text, times and the DT/HR register snapshots.</summary>
Public Class Product_row : Inherits Entity
    Public Property ProductID As String
    Public Property ProductName As String
    Public Property LoadTime As Date
    Public Property SaveTime As Date
    Public Property Current As Boolean
    Public Property DT As Byte()
    Public Property HR As Byte()

    Public Function Clone() As Product_row
        Return CType(MemberwiseClone(), Product_row)
    End Function
End Class
End Namespace

Namespace GALVANO
''' <summary>Products (recipes) for the Product screen.</summary>
Public Class Product_db : Inherits Base_db(Of Product_row)
    Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
    End Sub

    Public Function Find(ID As Long) As List(Of Product_row)
        Return List(Function(x) x.Id = ID)
    End Function

    Public Function Find(ProductName As String) As List(Of Product_row)
        Return List(Function(x) x.ProductName = ProductName)
    End Function

    ''' <summary>By ID text.</summary>
    Public Function FindID(ProductID As String) As List(Of Product_row)
        Return List(Function(x) x.ProductID = ProductID)
    End Function

    ''' <summary>Products whose name or ID text holds Str.</summary>
    Public Function FindStr(Str As String) As List(Of Product_row)
        Return List(Function(x) (x.ProductName IsNot Nothing AndAlso x.ProductName.Contains(Str)) OrElse (x.ProductID IsNot Nothing AndAlso x.ProductID.Contains(Str)))
    End Function

    ''' <summary>All products in Id (creation) order.</summary>
    Public Function Find_ID_OrderBy() As List(Of Product_row)
        Return List()
    End Function

    ''' <summary>Stores a new product and gives it its Id.</summary>
    Public Sub Add(Row As Product_row)
        _repository.InsertAsync(Row).Wait()
    End Sub

    Public Sub Updata(Row As Product_row)
        _repository.UpdateAsync(Row).Wait()
    End Sub

    Public Sub Del(Row As Product_row)
        Dim Id = Row.Id
        _repository.DeleteAsync(Of Product_row)(Function(x) x.Id = Id).Wait()
    End Sub
End Class
End Namespace
