Imports Garretor.Entities
Imports Garretor.Repositories

Namespace GALVANO
''' <summary>
''' Dispensing program lines (Dis_row). ProductName holds the product key (its Id as text),
''' PathNum the head (iDMC), SubPathNum the sub-program, Num the line order. Dispensing calls it as
''' the type, so the members are Shared, on the last opened store.
''' </summary>
Public Class Dis_db : Inherits Base_db(Of Dis_row)
    Private Shared Db As Dis_db

    Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
        Db = Me
    End Sub

    ''' <summary>All lines of a product, by head, sub-program and line.</summary>
    Public Shared Function Find(ProductName As String) As List(Of Dis_row)
        Return Db.List(Function(x) x.ProductName = ProductName).OrderBy(Function(x) x.PathNum).ThenBy(Function(x) x.SubPathNum).ThenBy(Function(x) x.Num).ToList
    End Function

    ''' <summary>The lines of one sub-program of one head, in line order.</summary>
    Public Shared Function Find(ProductName As String, PathNum As Integer, SubPathNum As Integer) As List(Of Dis_row)
        Return Db.List(Function(x) x.ProductName = ProductName AndAlso x.PathNum = PathNum AndAlso x.SubPathNum = SubPathNum).OrderBy(Function(x) x.Num).ToList
    End Function

    Public Shared Sub Del(ProductName As String)
        Db._repository.DeleteAsync(Of Dis_row)(Function(x) x.ProductName = ProductName).Wait()
    End Sub

    Public Shared Sub Del(ProductName As String, PathNum As Integer, SubPathNum As Integer)
        Db._repository.DeleteAsync(Of Dis_row)(Function(x) x.ProductName = ProductName AndAlso x.PathNum = PathNum AndAlso x.SubPathNum = SubPathNum).Wait()
    End Sub

    ''' <summary>Stores the rows as new lines (each gets a new Id).</summary>
    Public Shared Sub AddRange(Rows As List(Of Dis_row))
        For Each Row In Rows
            Row.Id = 0
        Next
        Db._repository.InsertManyAsync(Rows).Wait()
    End Sub
End Class
End Namespace
