' Designer-side part of a PLCForm-derived form, whose constructor builds its controls and whose
' Dispose releases the component container before the base form cleans up.
Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NT60Form
    Inherits PLCForm

    Dim MyLoad As Boolean = False

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, base cleanup still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
