Imports System.Data.OleDb

Namespace GALVANO
''' <summary>
''' The X and Y remark tables of the old Access IO database (AppDataPath\Language\IO_db.mdb) that IOForm
''' exports into IO_db: columns ID (bit number), Remarks, Remarks2, Remarks3, Remarks4.
''' </summary>
Public Class IO_dbDataSet
    Public Class RemarksDataTable
        Inherits DataTable
        Public Sub New(Name As String)
            MyBase.New(Name)
            Columns.Add("ID", GetType(Integer))
            For Each C As String In {"Remarks", "Remarks2", "Remarks3", "Remarks4"}
                Columns.Add(C, GetType(String))
            Next
        End Sub
    End Class
    Public Class XDataTable
        Inherits RemarksDataTable
        Public Sub New()
            MyBase.New("X")
        End Sub
    End Class
    Public Class YDataTable
        Inherits RemarksDataTable
        Public Sub New()
            MyBase.New("Y")
        End Sub
    End Class
End Class
End Namespace

Namespace GALVANO.IO_dbDataSetTableAdapters
''' <summary>Fills a remark table from the old Access database (needs the Jet OLE DB provider).</summary>
Public Class RemarksTableAdapter
    Implements IDisposable
    Private ReadOnly Table As String
    Public Sub New(Table As String)
        Me.Table = Table
    End Sub
    Public Function Fill(DataTable As DataTable) As Integer
        Using Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.IO.Path.Combine(PLC.AppDataPath, "Language", "IO_db.mdb")),
              Adapter As New OleDbDataAdapter("SELECT ID, Remarks, Remarks2, Remarks3, Remarks4 FROM [" & Table & "]", Con)
            Return Adapter.Fill(DataTable)
        End Using
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
Public Class XTableAdapter
    Inherits RemarksTableAdapter
    Public Sub New()
        MyBase.New("X")
    End Sub
End Class
Public Class YTableAdapter
    Inherits RemarksTableAdapter
    Public Sub New()
        MyBase.New("Y")
    End Sub
End Class
End Namespace
