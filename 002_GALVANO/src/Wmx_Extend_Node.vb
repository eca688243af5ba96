' Builds the model of one EtherCAT extension slave from its slave info and a ModeType. Each
' constructor creates a pulse axis for every non-null axis entry, then builds IO, AD and DA module
' objects and adds each to this node's lists and to the shared Card lists. For XB6_EC0002,
' SM_ES100_V32 and SM_EC100_V415, SDO object &HF050 subindex 0 gives how many entries to scan.
' Subindices 1 onward are then read and each returned code is sorted into IO, DA or AD until code
' 0 or &H700. The second constructor does the same work and also mirrors the result into a Windows
' Forms tree; KeepY reads or writes output bit 0 only in XB6_EC0002 mode.
Namespace GALVANO
    Public Class Wmx_Extend_Node
        Inherits Wmx_Node

        ''' <summary>
        ''' Set once in a constructor; Mode exposes it, and KeepY and both constructors branch on
        ''' it.
        ''' </summary>
        Private ReadOnly MyMode As ModeType
        Public X As New List(Of Wmx_X)
        Public Y As New List(Of Wmx_Y)
        ''' <summary>
        ''' Each AD, DA and Axis object added to these lists is also added to the matching Card
        ''' list, so the same object is reachable from this node and from Card.
        ''' </summary>
        Public AD As New List(Of Wmx_AD)
        Public DA As New List(Of Wmx_DA)
        Public Encoder As New List(Of Wmx_Encoder)
        Public Axis As New List(Of Wmx_Axis)
        ''' <summary>
        ''' IO modules collect here first and are copied into Card.IO in one AddRange at the end of
        ''' a constructor, unlike AD, DA and Axis, which go into Card one at a time.
        ''' </summary>
        Public IO As New List(Of Wmx_IO)

        ReadOnly Property Mode As ModeType
            Get
                Return MyMode
            End Get
        End Property

        'Xb6-EC0002使用
        Property KeepY As Boolean
            Get
                ' Only XB6_EC0002 uses this bit; for other modes the getter returns Nothing, which
                ' a Boolean property yields as False.
                Select Case Mode
                    Case ModeType.XB6_EC0002
                        Dim ret As Byte
                        ' Reads bit 0 of the node's first output byte into ret; the returned
                        ' status goes to ErrProcess with the IO module and the get-bit error code.
                        Dim wErr As Integer = InOut.GetOutBit(NodeInfo.OutputAddr, 0, ret)
                        ErrProcess(ErrModule.IO, xErr_IOGetOutBit, wErr, False)
                        Return ret <> 0
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(value As Boolean)
                Select Case Mode
                    Case ModeType.XB6_EC0002
                        ' CInt(True) is -1 in VB, so Math.Abs turns it into 1 before CByte, and
                        ' False gives 0. In other modes the write is ignored.
                        Dim wErr As Integer = InOut.SetOutBit(NodeInfo.OutputAddr, 0, CByte(Math.Abs(CInt(value))))
                        ErrProcess(ErrModule.IO, xErr_IOSetOutBit, wErr, False)
                End Select
            End Set
        End Property

        ''' <summary>
        ''' NodeInfo and the mode are stored first, then axes are built, then the scan count and
        ''' offsets are chosen, and only then are modules read over SDO.
        ''' </summary>
        Sub New(ByVal NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo, ByVal Mode As ModeType)
            Dim InAddrOffset, OutAddrOffset As Integer
            Me.NodeInfo = NodeInfo
            MyMode = Mode
            MyNode_Mode = Node_Type.Extend

            ' Each non-null AxisInfo entry yields one pulse axis, created with 0 as its second
            ' argument.
            For i As Integer = 0 To NodeInfo.AxisInfo.Length - 1
                If Not IsNothing(NodeInfo.AxisInfo(i)) Then
                    Axis.Add(New Wmx_Axis(NodeInfo, 0, Wmx_Axis.ModeType.PulseAxis))
                    [Card].Axis.Add(Axis(Axis.Count - 1))
                End If
            Next

            ' Default scan length when the mode supplies no count: EM and EX_1100 modes read up to
            ' 32 subindices unless a terminator code comes first.
            Dim AD_Count As Integer = 32

            Select Case Mode
                ' These fixed-layout EM modes get one IO module described by the node mode itself,
                ' at offsets 0, and then still go through the SDO scan below.
                Case ModeType.EM_1100BL_16X16Y_NPN, ModeType.EM_1100C_32X_PN, ModeType.EM_1100EH_32X32Y_PNP, ModeType.EM_1100DH_32Y_PNP, ModeType.EM_1100BH_16X16Y_PNP, ModeType.EM_1100DL_32Y_NPN, ModeType.EM_1100EL_32X32Y_NPN
                    IO.Add(New Wmx_IO(NodeInfo, InAddrOffset, OutAddrOffset, Mode))
                Case ModeType.XB6_EC0002
                    ' Subindex 0 of object &HF050 holds the number of entries to scan; for
                    ' example, a value of 3 makes the loop read subindices 1, 2 and 3.
                    AD_Count = GetSdo(NodeInfo.Id, &HF050, 0)
                    ' For XB6, module data starts 2 past the node's input and output addresses;
                    ' other modes keep both offsets at 0. The offsets do not change inside the
                    ' loop, so every module built below receives this same pair.
                    InAddrOffset = 2
                    OutAddrOffset = 2
                Case ModeType.SM_ES100_V32
                    AD_Count = GetSdo(NodeInfo.Id, &HF050, 0)

                Case ModeType.SM_EC100_V415
                    AD_Count = GetSdo(NodeInfo.Id, &HF050, 0)
            End Select


            Select Case Mode
                Case ModeType.EM_1100BL_16X16Y_NPN, ModeType.EM_1100BH_16X16Y_PNP, ModeType.EM_1100C_32X_PN, ModeType.EM_1100DL_32Y_NPN, ModeType.EM_1100DH_32Y_PNP, ModeType.EX_1100, ModeType.EM_1100EL_32X32Y_NPN, ModeType.EM_1100EH_32X32Y_PNP, ModeType.XB6_EC0002, ModeType.SM_EC100_V415, ModeType.SM_ES100_V32

                    ' If AD_Count is 0 or negative, the body never runs. Each subindex j returns a
                    ' module code, and codes not listed in any Case are skipped without ending the
                    ' scan.
                    For j As Integer = 1 To AD_Count
                        Dim SdoMode As Integer = GetSdo(NodeInfo.Id, &HF050, j)
                        Select Case SdoMode
                            ' Codes in this list are digital IO modules, built with both offsets
                            ' and with the raw code as their mode.
                            Case &H1, &H2, &H3, &H4, &H5, &H6, &HA, &HD, &H11, &H12, &H13, &H15, &H1A, &H1E, &H21, &H25, &H2A, &H2E, &H31, &H35, &H37, &H3F, &H40, &H41, &H42, &H43, &H54, &H55, &H59, &H5D, &H612, &H620, &H621, &H622, &H623, &H624, &H625, &H626, &H627, &H628, &H629, &H630, &H631, &H632, &H633
                                IO.Add(New Wmx_IO(NodeInfo, InAddrOffset, OutAddrOffset, SdoMode))
                            Case &H14, &H16, &H20, &H23, &H45, &H51, &H76, &H77, &H78, &H79, &H80, &H81, &H82, &H83, &H682, &H683, &H690, &H691
                                ' Analog output module: only the output offset is passed.
                                DA.Add(New Wmx_DA(NodeInfo, OutAddrOffset, SdoMode))
                                [Card].DA.Add(DA(DA.Count - 1))
                            Case &H7, &H8, &H9, &H10, &H22, &H3A, &H3E, &H4A, &H4E, &H68, &H69, &H70, &H71, &H72, &H73, &H74, &H75, &H642, &H643, &H646, &H647, &H650, &H651
                                ' Analog input module: only the input offset is passed.
                                AD.Add(New Wmx_AD(NodeInfo, InAddrOffset, SdoMode))
                                [Card].AD.Add(AD(AD.Count - 1))
                            ' Code 0 or &H700 ends the scan even if AD_Count is larger, so later
                            ' subindices are never read.
                            Case &H0, &H700
                                Exit For
                        End Select
                    Next


            End Select
            ' Card.IO is extended only when at least one IO module was built.
            If IO.Count > 0 Then
                [Card].IO.AddRange(IO.ToArray)
            End If

        End Sub

        ''' <summary>
        ''' Same construction as the first constructor, plus display: a child node for this slave is
        ''' added to TreeNode, and every axis and module node goes beneath that child.
        ''' </summary>
        Sub New(ByVal NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo, ByVal Mode As ModeType, ByRef TreeNode As Windows.Forms.TreeNode)
            Dim InAddrOffset, OutAddrOffset As Integer
            ' Key is ModulePath plus the mode name; the text shows the node's input and output
            ' addresses, and image index 2 marks the slave node.
            TreeNode.Nodes.Add(ModulePath & Mode.ToString, Mode.ToString & "-Input:" & NodeInfo.InputAddr & "-Output:" & NodeInfo.OutputAddr, 2, 2)

            Me.NodeInfo = NodeInfo
            MyMode = Mode
            MyNode_Mode = Node_Type.Extend

            For i As Integer = 0 To NodeInfo.AxisInfo.Length - 1
                If Not IsNothing(NodeInfo.AxisInfo(i)) Then
                    Axis.Add(New Wmx_Axis(NodeInfo, 0, Wmx_Axis.ModeType.PulseAxis))
                    [Card].Axis.Add(Axis(Axis.Count - 1))

                    ' TreeNode.Nodes(Count - 1) stays the slave child added above, because every
                    ' later addition goes into that child's Nodes rather than into TreeNode.Nodes.
                    TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(ModulePath & " 軸：" & i & " devname" & Wmx_Axis.ModeType.PulseAxis.ToString)
                End If
            Next

            Dim AD_Count As Integer = 32

            Select Case Mode
                Case ModeType.EM_1100BL_16X16Y_NPN, ModeType.EM_1100BH_16X16Y_PNP
                    ' InAddrOffset and OutAddrOffset are still 0 here, so the displayed addresses
                    ' equal the node's own.
                    TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(Mode.ToString, Mode.ToString & "-Input:" & NodeInfo.InputAddr + InAddrOffset & "-Output:" & NodeInfo.OutputAddr + OutAddrOffset, 3, 3)
                    IO.Add(New Wmx_IO(NodeInfo, InAddrOffset, OutAddrOffset, Mode))
                Case ModeType.EM_1100C_32X_PN
                    TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(Mode.ToString, Mode.ToString & "-Input:" & NodeInfo.InputAddr + InAddrOffset & "-Output:" & NodeInfo.OutputAddr + OutAddrOffset, 3, 3)
                    IO.Add(New Wmx_IO(NodeInfo, InAddrOffset, OutAddrOffset, Mode))
                Case ModeType.EM_1100DL_32Y_NPN, ModeType.EM_1100DH_32Y_PNP
                    TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(Mode.ToString, Mode.ToString & "-Input:" & NodeInfo.InputAddr + InAddrOffset & "-Output:" & NodeInfo.OutputAddr + OutAddrOffset, 3, 3)
                    IO.Add(New Wmx_IO(NodeInfo, InAddrOffset, OutAddrOffset, Mode))
                Case ModeType.EM_1100EL_32X32Y_NPN, ModeType.EM_1100EH_32X32Y_PNP
                    TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(Mode.ToString, Mode.ToString & "-Input:" & NodeInfo.InputAddr + InAddrOffset & "-Output:" & NodeInfo.OutputAddr + OutAddrOffset, 3, 3)
                    IO.Add(New Wmx_IO(NodeInfo, InAddrOffset, OutAddrOffset, Mode))
                Case ModeType.XB6_EC0002
                    AD_Count = GetSdo(NodeInfo.Id, &HF050, 0)
                    InAddrOffset = 2
                    OutAddrOffset = 2
                Case ModeType.SM_ES100_V32
                    AD_Count = GetSdo(NodeInfo.Id, &HF050, 0)

                Case ModeType.SM_EC100_V415
                    AD_Count = GetSdo(NodeInfo.Id, &HF050, 0)
            End Select


            Select Case Mode
                Case ModeType.EM_1100BL_16X16Y_NPN, ModeType.EM_1100BH_16X16Y_PNP, ModeType.EM_1100C_32X_PN, ModeType.EM_1100DL_32Y_NPN, ModeType.EM_1100DH_32Y_PNP, ModeType.EX_1100, ModeType.EM_1100EL_32X32Y_NPN, ModeType.EM_1100EH_32X32Y_PNP, ModeType.XB6_EC0002, ModeType.SM_EC100_V415, ModeType.SM_ES100_V32

                    For j As Integer = 1 To AD_Count
                        Dim SdoMode As Integer = GetSdo(NodeInfo.Id, &HF050, j)
                        Select Case SdoMode

                            Case &H1, &H2, &H3, &H4, &H5, &H6, &HA, &HD, &H11, &H12, &H13, &H15, &H1A, &H1E, &H21, &H25, &H2A, &H2E, &H31, &H35, &H37, &H3F, &H40, &H41, &H42, &H43, &H54, &H55, &H59, &H5D, &H612, &H620, &H621, &H622, &H623, &H624, &H625, &H626, &H627, &H628, &H629, &H630, &H631, &H632, &H633
                                ' Converting the code to the module enum only supplies a display
                                ' name; if the enum has no member with that value, ToString yields
                                ' the number.
                                Dim IO_Mode As Wmx_IO.ModeType = SdoMode
                                TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(IO_Mode.ToString, IO_Mode.ToString & "-Input:" & NodeInfo.InputAddr + InAddrOffset & "-Output:" & NodeInfo.OutputAddr + OutAddrOffset, 3, 3)
                                IO.Add(New Wmx_IO(NodeInfo, InAddrOffset, OutAddrOffset, SdoMode))
                            Case &H14, &H16, &H20, &H23, &H45, &H51, &H76, &H77, &H78, &H79, &H80, &H81, &H82, &H83, &H682, &H683, &H690, &H691
                                Dim DA_Mode As Wmx_DA.ModeType = SdoMode
                                ' AD and DA entries use image index 4, while IO entries use 3.
                                TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(DA_Mode.ToString, DA_Mode.ToString & "-Input:" & NodeInfo.InputAddr + InAddrOffset & "-Output:" & NodeInfo.OutputAddr + OutAddrOffset, 4, 4)
                                DA.Add(New Wmx_DA(NodeInfo, OutAddrOffset, SdoMode))
                                [Card].DA.Add(DA(DA.Count - 1))
                            Case &H7, &H8, &H9, &H10, &H22, &H3A, &H3E, &H4A, &H4E, &H68, &H69, &H70, &H71, &H72, &H73, &H74, &H75, &H642, &H643, &H646, &H647, &H650, &H651
                                Dim AD_Mode As Wmx_AD.ModeType = SdoMode
                                TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add(AD_Mode.ToString, AD_Mode.ToString & "-Input:" & NodeInfo.InputAddr + InAddrOffset & "-Output:" & NodeInfo.OutputAddr + OutAddrOffset, 4, 4)
                                AD.Add(New Wmx_AD(NodeInfo, InAddrOffset, SdoMode))
                                [Card].AD.Add(AD(AD.Count - 1))
                            Case &H0, &H700
                                ' A REF leaf with image index 5 marks where the scan stopped.
                                TreeNode.Nodes(TreeNode.Nodes.Count - 1).Nodes.Add("REF", "REF", 5, 5)
                                Exit For
                        End Select
                    Next


            End Select

            If IO.Count > 0 Then
                [Card].IO.AddRange(IO.ToArray)
            End If
        End Sub

        ''' <summary>
        ''' Values are the slave mode codes passed to the constructors; the EM values are also
        ''' handed on to Wmx_IO as its mode.
        ''' </summary>
        Enum ModeType
            ''' <summary>
            ''' XB6-EC0002(EtherCAT IO)
            ''' </summary>
            XB6_EC0002 = &HB6

            ''' <summary>
            ''' ET-1100
            ''' </summary>
            EX_1100 = &H1

            ''' <summary>
            ''' EM-1100BL-16X16Y-NPN (mode number 23) For WMX Studio Only
            ''' </summary>
            EM_1100BL_16X16Y_NPN = &H2042

            ''' <summary>
            ''' EM-1100BH-16X16Y-PNP (mode number 23) For WMX Studio Only
            ''' </summary>
            EM_1100BH_16X16Y_PNP = &H2043

            ''' <summary>
            ''' EM-1100C-32X-PN (mode number 24) For WMX Studio Only
            ''' </summary>
            EM_1100C_32X_PN = &H2044

            ''' <summary>
            ''' EM-1100DL-32Y-NPN (mode number 25) For WMX Studio Only
            ''' </summary>
            EM_1100DL_32Y_NPN = &H2045

            ''' <summary>
            ''' EM-1100D-32Y-PNP (mode number 26) For WMX Studio Only
            ''' </summary>
            EM_1100DH_32Y_PNP = &H2046

            ''' <summary>
            ''' EM-1100EL-32X32Y-NPN (mode number 27) For WMX Studio Only
            ''' </summary>
            EM_1100EL_32X32Y_NPN = &H2047

            ''' <summary>
            ''' EM-1100EH-32X32Y-PNP (mode number 28) For WMX Studio Only
            ''' </summary>
            EM_1100EH_32X32Y_PNP = &H2048

            ''' <summary>
            ''' SM-ES100-V32 By StepMotor
            ''' </summary>
            SM_ES100_V32 = &H10000000

            ''' <summary>
            ''' SM-EC100-V41-5
            ''' </summary>
            SM_EC100_V415 = &HB0001

        End Enum
    End Class
End Namespace
