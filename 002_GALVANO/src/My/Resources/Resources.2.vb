Namespace My.Resources
    Partial Friend Module Resources
        ''' <summary>The Chinese logo of About (About.Designer reads it; the generated file lacks it).</summary>
        Friend ReadOnly Property 景泰() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("景泰", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
