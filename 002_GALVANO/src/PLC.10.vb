' Declares the delegate signatures used for PLC events such as closing, status changes, user login
' changes, errors, config updates and logging, plus the equipment-status and run-state
' enumerations. Position_Plc.SetValue turns an element offset into a register address from its
' base Addr and data type, then hands the write to the shared PLC.SetValue along with Type, DTType
' and DecimalPlaces.
Imports System.Runtime.InteropServices.WindowsRuntime
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.VisualBasic.Logging


Namespace GALVANO
Partial Public Class PLC

    Public Delegate Sub ClosingEventHandler()

    Public Delegate Sub EQPCurrentStatusChangeEventHandler(Status As EQPStatus)
    Public Enum EQPStatus As UShort
        NONE = 0    '无设备状态
        IDLE = 1    '就绪状态,待机状态，表示当前资源空闲，正在等待加工订单
        RUN = 2     '正常加工状态
        DOWN = 3    '设备宕机，失效,1.机台异常2.机台失控3.防呆4.人员干预
        PM = 4      '设备保养状态
        [STOP] = 5    '当半导体加工流程结束，该设备等待退片，该状态只维持短暂时间
        WAIT = 6    '设备结束加工，等待人员处理，该状态一般会本持续较长时间
        SHUTDOWN = 7 '人员手动关机，该状态一般会维持较长时间
        SETUP = 8   '正常生产时，不需要写入数据到DB直到完成生产报告，只在Type2写状态下的时候需要写入DB
        READY = 9   '子状态
        WARN = 10   '子状态
        PAUSE = 11  '子状态
        JC = 12
        MC = 13
        SC = 14
        QC = 15
    End Enum

    Public Enum RunStateType As Byte
        Run_Up_Wait = 0
        Run_Down_Wait = 1
        Run_Wait = 2
        Not_Home = 3
        Manual = 4
        Homeing = 5
        Run = 6
    End Enum

    Public Delegate Sub UserChageInEventHandler(User As _User, Mode As UserChageMode, LoginName As String)
    Public Delegate Sub UserChageOutEventHandler(User As _User, Mode As UserChageMode, LoginName As String)

    Public Delegate Sub MainWorkErroringEventHandler(ErrStr As String)
    Public Delegate Sub MsconfigUpdataEventHandler(Msg As String)

    Public Delegate Sub LogRecordEventHandler(Log As String)

    Public Delegate Sub Work()

    Partial Public MustInherit Class Position_Plc
        ''' <summary>
        ''' Offset counts elements, not registers; for Type 0 to 7 it is scaled by how many
        ''' registers one value of DTType occupies, so with Addr 100, DTType D and Offset 3 the
        ''' write goes to register 106.
        ''' </summary>
        Friend Sub SetValue(Offset As UShort, value As Double)

            ' Reg is an Integer so the sum cannot overflow during the addition; CUShort later
            ' throws OverflowException when the result exceeds 65535.
            Dim Reg As Integer = Addr
            Select Case Type
                Case 0 To 7
                    Select Case DTType
                        Case DT_Type.U
                            Reg += Offset
                        Case DT_Type.S
                            Reg += Offset
                        Case DT_Type.D
                            Reg += Offset * 2
                        Case DT_Type.L
                            Reg += Offset * 2
                        Case DT_Type.ULng
                            Reg += Offset * 4
                        Case DT_Type.Lng
                            Reg += Offset * 4
                        Case DT_Type.F
                            Reg += Offset * 2
                        Case DT_Type.DF
                            Reg += Offset * 4
                        ' Any DTType without a known width is rejected instead of writing to a
                        ' guessed address.
                        Case Else
                            Throw New Exception("Län" + "ge von" + " Pa" + "ram" + "eter komm" + "t me" + " nicht ")
                    End Select
                ' Other types step one address per offset regardless of DTType.
                Case Else
                    Reg += Offset
            End Select
            PLC.SetValue(Type, DTType, CUShort(Reg), DecimalPlaces, value)

        End Sub

    End Class

End Class
End Namespace
