Imports System.ComponentModel.Design

Namespace GALVANO
Partial Class IOForm
    Inherits GALVANO.PLCForm

    Friend WithEvents Vel14 As Label
    Friend WithEvents Vel13 As Label
    Friend WithEvents Vel12 As Label
    Friend WithEvents Vel11 As Label
    Friend WithEvents Vel10 As Label
    Friend WithEvents Vel09 As Label
    Friend WithEvents Vel08 As Label
    Friend WithEvents Vel07 As Label
    Friend WithEvents Vel06 As Label
    Friend WithEvents Vel05 As Label
    Friend WithEvents Vel04 As Label
    Friend WithEvents Vel03 As Label
    Friend WithEvents Vel02 As Label
    Friend WithEvents Vel01 As Label
    Friend WithEvents Vel00 As Label
    Friend WithEvents Pos00 As Label
    Friend WithEvents Pos01 As Label
    Friend WithEvents Pos02 As Label
    Friend WithEvents Pos03 As Label
    Friend WithEvents Pos04 As Label
    Friend WithEvents Pos05 As Label
    Friend WithEvents Pos06 As Label
    Friend WithEvents Pos07 As Label
    Friend WithEvents Pos08 As Label
    Friend WithEvents Pos09 As Label
    Friend WithEvents Pos10 As Label
    Friend WithEvents Pos11 As Label
    Friend WithEvents Pos12 As Label
    Friend WithEvents Pos13 As Label
    Friend WithEvents Pos14 As Label
    Friend WithEvents Pos15 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents TypeLabel As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Note00 As Label
    Friend WithEvents Note01 As Label
    Friend WithEvents Note02 As Label
    Friend WithEvents Note03 As Label
    Friend WithEvents Note04 As Label
    Friend WithEvents Note05 As Label
    Friend WithEvents Note06 As Label
    Friend WithEvents Note07 As Label
    Friend WithEvents Note08 As Label
    Friend WithEvents Note09 As Label
    Friend WithEvents Note10 As Label
    Friend WithEvents Note11 As Label
    Friend WithEvents Note12 As Label
End Class
End Namespace
