' Exposes one shared string constant for other code to read.
Namespace GALVANO.Dog
    Public Class VendorCode
        ''' <summary>
        ''' Consts are inlined into referencing assemblies, so rebuild them after changing this.
        ''' </summary>
        Public Const strVendorCode As String = "YOUR_DONGLE_VENDOR_CODE"
    End Class
End Namespace
