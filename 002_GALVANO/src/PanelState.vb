Namespace GALVANO
''' <summary>
''' State of a panel as Panle.Draw_MK colours it: 无 draws nothing, 有 a black body, the 检测完成
''' states royal blue, the 完成 states powder blue, NG red, OK orange. Center only places the
''' drawing (the recipe preview of Product): its body is not filled.
''' </summary>
Public Enum PanelState
    无
    有
    检测完成
    银胶检测完成
    正胶检测完成
    背胶检测完成
    银胶完成
    正胶完成
    背胶完成
    银胶固化完成
    正胶固化完成
    背胶固化完成
    NG
    OK
    Center
End Enum
End Namespace
