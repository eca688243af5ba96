' Stand-in for the annular step Dispensing.DJ_Annular, which only the old editor panels (InterfaceAnnular,
' DJ_Edit_Form) name: no file of this checkout defines it and no step table, parser or menu of the program
' knows it, so it carries no data.
Namespace GALVANO
Partial Public Class Dispensing
    Public Class DJ_Annular
    End Class
End Class
End Namespace
