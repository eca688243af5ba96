Namespace GALVANO
Partial Public Class IOForm
    Inherits PLCForm

    'Windows フォーム デザイナで必要です。

    'Define Tag Index----------------------------------------------
    'Bit(MC->Pc)
    Private BitLamp(15) As PLCLamp1 'Bit Lamp
    ''' <summary>
    ''' Upper bound 15 gives sixteen slots, indexes 0 to 15.
    ''' </summary>
    Private TC_(15) As PLCLamp1     'Bit TC Lamp
    Private TCS_Lamp(15) As PLCNumInput    '32Bit TC Start
    Private TCE_Lamp(15) As PLCNumInput    '32Bit TC End

    Private DT_(15) As Label           '16-Bit
    Private DT_Lamp(15) As PLCNumInput

    'Remarks Lable
    Private Bit_Remarks(15) As Label
    Private TC_Remarks(15) As Label
    Private DT_Remarks(15) As Label

    ''' <summary>
    ''' Bounds 2 and 7 give a 3 by 8 table.
    ''' </summary>
    Private NumSave(2, 7) As Integer
    Private RuningNum As Integer = 100

    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally still runs the base Dispose if components.Dispose throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
