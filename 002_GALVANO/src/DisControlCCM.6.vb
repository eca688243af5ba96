#If WMX3LIC3 = 1 Then
Imports Garretor.Core.Log
Imports Garretor.Motion
Imports Garretor.Motion.Core
Imports Garretor.Motion.TrajectoryPlanning
Imports Garretor.VisionCore.Windows

Namespace GALVANO


Partial Public Class DisControlCCM
    Inherits UserControl


#Region "Treeview"
#Region "MenuSave"

    ''' <summary>
    ''' The whole file is compiled only when WMX3LIC3 equals 1; otherwise this handler and its
    ''' Handles clause do not exist. Only level-2 nodes are edited here. Double-clicks on other
    ''' levels fall through to whatever else handles them.
    ''' </summary>
    Private Sub TreeView1_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        '双击展开
        If e.Node.Level = 2 Then
            ' InputControl is set for every level-2 double-click before the step type or field is
            ' known. This includes Side fields, which use ComboBoxKeyPad, and nodes that match no
            ' Case.
            NumKeyPad.InputControl = TreeView1
            ' Select Case True runs the first Case whose TypeOf test holds and skips the rest. A
            ' Tag of any other type, or Nothing, fails every TypeOf test, so the double-click
            ' changes nothing.
            Select Case True
                ' The step object is read from the Tag of the node just before the clicked one
                ' among its siblings, not from its parent. Whatever builds the tree must keep the
                ' step object on that preceding sibling. A first child has no preceding sibling,
                ' so PrevNode is Nothing and the double-click changes nothing.
                Case e.Node.PrevNode Is Nothing
                ' Select Case True tests the Case expressions from top to bottom and stops at the
                ' first one that is True. The PrevNode Is Nothing guard therefore has to stay
                ' above this line. If it were moved below, reading Tag on a missing node would
                ' throw. TypeOf also holds for subclasses, so Case order decides which branch wins
                ' if one step type derives from another.
                Case TypeOf e.Node.PrevNode.Tag Is DJ_Init
                    ' The TypeOf test just above guarantees that this CType succeeds. Declaring
                    ' param with the concrete type lets each GetVariableName lambda below refer to
                    ' DJ_Init members. Each outer Case has its own block scope, so every branch
                    ' can declare its own param with a different type.
                    Dim param As DJ_Init = CType(e.Node.PrevNode.Tag, DJ_Init)
                    '展开控制
                    Select Case e.Node.Name
                        ' The clicked node's Name must equal the string GetVariableName returns
                        ' for the property. If a property is renamed, that string changes, and
                        ' nodes named before the rename stop matching any Case. The double-click
                        ' then does nothing and shows no message.
                        Case GetVariableName(Function() param.WaitPosZ)
                            ' The same NumKeyPad object serves every Case in this handler. Each
                            ' Case therefore sets every keypad setting before showing it, instead
                            ' of relying on what the previous edit left behind.
                            With NumKeyPad
                                ' Float_Num sets the number of decimals on the keypad. It is read
                                ' again when the log line is built, so it must be set here, before
                                ' ShowDialog, for both uses to agree.
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                ' WaitPosZ on DJ_Init is bounded by WaitPosZMin and WaitPosZMax.
                                ' The field of the same name on DJ_End uses ZMin and ZMax instead,
                                ' so changing one pair of limits does not move the other.
                                .MAX = WaitPosZMax
                                ' MAX and MIN are reassigned on every open, so any change to
                                ' WaitPosZMin or WaitPosZMax is picked up at the next
                                ' double-click.
                                .MIN = WaitPosZMin
                                ' AddrMaxMin and DtType get the same two values in every Case of
                                ' this handler. Only Float_Num, MAX, MIN and SourceValue vary from
                                ' field to field, so those are the lines to change when a field's
                                ' limits change.
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                ' SourceValue is the current value the keypad starts from.
                                ' NumOutput holds the entered value only after OK is returned.
                                .SourceValue = param.WaitPosZ
                                ' The keypad is shown modally with the containing form as owner.
                                ' Everything below runs only on OK, so Cancel leaves the step
                                ' object, the node text, the log and the file untouched.
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' The log line is built before the assignment below, so
                                    ' param.WaitPosZ still holds the old value when it is read.
                                    ' Swapping the two lines would log the new value as both old
                                    ' and new. e.Node.Index is the position of the parameter node
                                    ' among its siblings, not the number of the step. For example,
                                    ' the third child logs index 2.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "中间高度：" & Format(param.WaitPosZ, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' NumKeyPad.NumOutput is the same object as .NumOutput inside
                                    ' this With block; the result is read once the dialog has
                                    ' closed with OK.
                                    param.WaitPosZ = NumKeyPad.NumOutput
                                    ' The step object already holds the new value at this point.
                                    ' SetNode decides whether the file is written. When it returns
                                    ' False, memory keeps the new value but SaveXml is skipped, so
                                    ' the file and the running program differ until some later
                                    ' save.
                                    If param.SetNode(Dis, e.Node) Then
                                        ' SaveXml runs once per accepted edit, so every change
                                        ' reaches the configuration file immediately rather than
                                        ' in a batch.
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' CameraVel and DisVel share the VelMin and VelMax limits, so changing
                        ' those limits moves both fields together. Vel and EndVel on the other
                        ' step types use the fixed 0.001 to 100 range instead.
                        Case GetVariableName(Function() param.CameraVel)
                            ' This block copies the WaitPosZ block, with only the property, the
                            ' limits and the log label changed. When a new field is added by
                            ' copying a block, update the Case expression, SourceValue, both
                            ' property reads in AddLog and the assignment. If any is missed, the
                            ' edit reads, logs or writes the wrong field.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                ' VelMax and VelMin are read when the keypad opens, not when the
                                ' tree is built. The limits in force are therefore whatever these
                                ' members hold at the moment of the double-click.
                                .MAX = VelMax
                                .MIN = VelMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                ' SourceValue is filled from the step object itself, not parsed
                                ' from the node text. The keypad therefore starts from the stored
                                ' value even if the node label shows it differently.
                                .SourceValue = param.CameraVel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' For the parameter node at index 1, the text after LoginName
                                    ' is ，修改1 followed by this field's label, then the formatted
                                    ' old value, 为, and the formatted new value. Index and label
                                    ' sit side by side with no separator.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "相机速度：" & Format(param.CameraVel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.CameraVel = NumKeyPad.NumOutput
                                    ' The node passed to SetNode is the clicked parameter node,
                                    ' not the step node that carries the Tag.
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' DisVel is bounded by the same VelMin and VelMax as CameraVel.
                        Case GetVariableName(Function() param.DisVel)
                            With NumKeyPad
                                ' DisVel is bounded by VelMin and VelMax, like CameraVel.
                                ' Float_Num 3 lets it be entered to three decimals.
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = VelMax
                                .MIN = VelMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.DisVel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' Old and new values go through Format with the same
                                    ' Float_Num. A stored value with more decimals than the keypad
                                    ' allows is therefore logged at three decimals here.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "点胶速度：" & Format(param.DisVel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.DisVel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' TiltAngle is edited as a whole number (Float_Num 0), within TiltAngleMin
                        ' and TiltAngleMax.
                        Case GetVariableName(Function() param.TiltAngle)
                            With NumKeyPad
                                ' With Float_Num 0, the keypad accepts whole numbers and the log
                                ' shows both old and new TiltAngle with no decimals. The same
                                ' setting drives both, so they cannot disagree.
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = TiltAngleMax
                                .MIN = TiltAngleMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                ' TiltAngle is read as the starting value just like the
                                ' three-decimal fields. Only Float_Num and the limits make this
                                ' Case different.
                                .SourceValue = param.TiltAngle
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "相机顿首角：" & Format(param.TiltAngle, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' The keypad output is assigned directly, so TiltAngle holds
                                    ' whatever whole number was entered between TiltAngleMin and
                                    ' TiltAngleMax.
                                    param.TiltAngle = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                    End Select
                ' DJ_Start handles X, Y, Z, C, Vel, EndVel, MoveDelay, ValveDelay, Valve,
                ' GapPosNum, GapVelNum and Side. Any other node name falls through with no change.
                Case TypeOf e.Node.PrevNode.Tag Is DJ_Start
                    ' This CType relies on the TypeOf test in the Case just above. param is a
                    ' DJ_Start only inside this branch.
                    Dim param As DJ_Start = CType(e.Node.PrevNode.Tag, DJ_Start)
                    '展开控制
                    Select Case e.Node.Name
                        ' X, Y and Z on DJ_Start, DJ_Pass, DJ_End and DJ_Corner all use the shared
                        ' XMin/XMax, YMin/YMax and ZMin/ZMax. One change to these limits therefore
                        ' affects all four step types.
                        Case GetVariableName(Function() param.X)
                            ' The X Case of every step type sets the same XMin and XMax, so an X
                            ' entered for a DJ_Start is held to the same range as one entered for
                            ' a DJ_Corner.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = XMax
                                .MIN = XMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.X
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' The log label here is the property name itself, X. Searching
                                    ' the log for a field name therefore works for these fields,
                                    ' unlike the DJ_Init fields, whose labels differ from their
                                    ' property names.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "X：" & Format(param.X, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.X = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Y follows the X pattern with YMin and YMax. Only the limit pair and the
                        ' property differ.
                        Case GetVariableName(Function() param.Y)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = YMax
                                .MIN = YMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Y
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Y：" & Format(param.Y, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Y = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Z uses ZMin and ZMax. The same pair also bounds WaitPosZ on DJ_End, so
                        ' narrowing the Z limits narrows both.
                        Case GetVariableName(Function() param.Z)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = ZMax
                                .MIN = ZMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Z
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Z：" & Format(param.Z, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Z = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' C accepts -360 to 360 with three decimals, up to one full turn either
                        ' way. A value such as 370 lies outside the keypad's limits.
                        Case GetVariableName(Function() param.C)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                ' The C limits are fixed numbers written into this Case, not
                                ' shared members. Changing the angle range means editing this pair
                                ' in each of the four step types that have a C Case.
                                .MAX = 360
                                .MIN = -360
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.C
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "C：" & Format(param.C, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' A C entry of -360, 0 or 360 is stored exactly as typed. No
                                    ' wrapping into a single turn is done here.
                                    param.C = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' The minimum of 0.001 keeps zero speed out. At three decimals, 0.001 is
                        ' one unit in the last digit, the smallest speed that can be entered.
                        Case GetVariableName(Function() param.Vel)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 100
                                ' A Vel of 0.0005 falls below this MIN. So does any value that
                                ' rounds to 0.000 at three decimals.
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Vel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Vel：" & Format(param.Vel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' Vel is written back before SetNode runs, so SetNode sees the
                                    ' new speed on the step object.
                                    param.Vel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' EndVel uses the same 0.001 to 100 range as Vel.
                        Case GetVariableName(Function() param.EndVel)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                ' EndVel shares the literal 100 and 0.001 with Vel but has its own
                                ' copy of them. Raising one ceiling does not raise the other.
                                .MAX = 100
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.EndVel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "EndVel：" & Format(param.EndVel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.EndVel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Delays accept 0 to 1000 with three decimals. Unlike speeds, zero is
                        ' allowed.
                        Case GetVariableName(Function() param.MoveDelay)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                ' The delay ceiling of 1000 is a literal repeated in every delay
                                ' Case: MoveDelay, ValveDelay, Up_Delay and Delay, on every step
                                ' type that has them.
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.MoveDelay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "MoveDelay：" & Format(param.MoveDelay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' MoveDelay is stored as entered, so a value of 0 is kept as
                                    ' zero rather than being raised to a minimum as the speeds
                                    ' are.
                                    param.MoveDelay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' ValveDelay uses the same 0 to 1000 range as MoveDelay.
                        Case GetVariableName(Function() param.ValveDelay)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                ' ValveDelay starts at the step's current value. An accepted edit
                                ' replaces it only after the log line has captured the old one.
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.ValveDelay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "ValveDelay：" & Format(param.ValveDelay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.ValveDelay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Valve is entered as 0 or 1, with no decimals.
                        Case GetVariableName(Function() param.Valve)
                            With NumKeyPad
                                ' With MIN 0, MAX 1 and Float_Num 0, the keypad is set up so that
                                ' only the entries 0 and 1 fit its limits.
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                ' SourceValue receives the Boolean Valve rather than a number. In
                                ' the log line below, the old value comes from Valve.ToString, so
                                ' it reads True or False instead of 0 or 1.
                                .SourceValue = param.Valve
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' The entry is converted with the same test as the next line,
                                    ' (.NumOutput <> 0), so the log and the stored value always
                                    ' agree. Entering 1 logs and stores True; entering 0 logs and
                                    ' stores False.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Valve：" & param.Valve.ToString & "为" & (.NumOutput <> 0).ToString, ProgramNum)
                                    ' Valve is edited as a number but stored as a Boolean. Any
                                    ' nonzero keypad output becomes True.
                                    param.Valve = (.NumOutput <> 0)
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' GapPosNum and GapVelNum are whole numbers from -1 to 9. The value -1 is
                        ' accepted alongside 0 to 9.
                        Case GetVariableName(Function() param.GapPosNum)
                            ' GapPosNum is whole-number only (Float_Num 0), so it and GapVelNum
                            ' are the only DJ_Start fields besides Valve with no decimals.
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapPosNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapPosNum：" & Format(param.GapPosNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' The keypad output is assigned straight to GapPosNum, so a -1
                                    ' entered here is stored as -1.
                                    param.GapPosNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' GapVelNum has the same -1 to 9 limits as GapPosNum, but the two are set
                        ' independently. Each keeps its own value.
                        Case GetVariableName(Function() param.GapVelNum)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapVelNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapVelNum：" & Format(param.GapVelNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' As with every numeric field, GapVelNum changes only on OK. A
                                    ' cancelled keypad leaves the step and the file as they were.
                                    param.GapVelNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Side is chosen from a list in ComboBoxKeyPad rather than typed on
                        ' NumKeyPad.
                        Case GetVariableName(Function() param.Side)
                            ' The same ComboBoxKeyPad is reused on every open, so its list is
                            ' cleared before refilling. Without this, each open would append
                            ' another 19 entries, and list positions would stop matching enum
                            ' values.
                            ComboBoxKeyPad.ComboBox1.Items.Clear()
                            ' Values 0 to 18 of DisSideType are listed in order, so list position
                            ' i always holds value i. A member above 18 would never be offered. A
                            ' number in this range with no named member shows as its digits,
                            ' because that is what Enum.ToString returns for undefined values.
                            For value = 0 To 18
                                ' The loop variable is an Integer, and CType turns it into the
                                ' matching DisSideType value. For example, 5 becomes the member
                                ' whose value is 5.
                                Dim temp = CType(value, DisSideType)
                                ' The list holds the enum names as strings, not the enum values.
                                ' That is why the selection is read back through SelectedIndex
                                ' below rather than SelectedItem.
                                ComboBoxKeyPad.ComboBox1.Items.Add(temp.ToString)
                            Next
                            ' The current side is preselected by its numeric value. This only
                            ' lines up because list position equals enum value, so param.Side must
                            ' lie in 0 to 18.
                            ComboBoxKeyPad.SelectedIndex = param.Side
                            ' This dialog is shown without an owner form, unlike NumKeyPad, which
                            ' is passed FindForm.
                            If ComboBoxKeyPad.ShowDialog() = DialogResult.OK Then
                                ' The selected list position is cast straight back to DisSideType.
                                ' This relies on the position-equals-value order built just above.
                                Dim temp = CType(ComboBoxKeyPad.SelectedIndex, DisSideType)
                                ' As with the numeric fields, the old side is logged before the
                                ' assignment. The enum names are logged, not the numbers.
                                AddLog(LoginName & "，修改" & e.Node.Index & "Side：" & param.Side.ToString & "为" & temp.ToString, ProgramNum)
                                ' Side is replaced only after the log line has read the old name,
                                ' the same order the numeric fields follow.
                                param.Side = temp
                                If param.SetNode(Dis, e.Node) Then
                                    SaveXml()
                                End If
                            End If
                    End Select
                ' DJ_Pass handles the same field names with the same limits as DJ_Start. To keep
                ' the two step types consistent, a limit changed in one branch must also be
                ' changed in the other.
                Case TypeOf e.Node.PrevNode.Tag Is DJ_Pass
                    ' From here the DJ_Pass Cases repeat the DJ_Start Cases one by one, with the
                    ' same limits, decimals and log labels.
                    Dim param As DJ_Pass = CType(e.Node.PrevNode.Tag, DJ_Pass)
                    '展开控制
                    Select Case e.Node.Name
                        ' The X Case again uses XMin and XMax, so a DJ_Pass point and a DJ_Start
                        ' point share one allowed X range.
                        Case GetVariableName(Function() param.X)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = XMax
                                .MIN = XMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.X
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "X：" & Format(param.X, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.X = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Y)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = YMax
                                .MIN = YMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Y
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Y：" & Format(param.Y, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Y = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Z)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = ZMax
                                .MIN = ZMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Z
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Z：" & Format(param.Z, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Z = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' C on DJ_Pass has the same fixed -360 to 360 limits as on DJ_Start. Both
                        ' literal pairs must be changed together to keep the step types
                        ' consistent.
                        Case GetVariableName(Function() param.C)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 360
                                .MIN = -360
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.C
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "C：" & Format(param.C, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.C = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Vel on DJ_Pass repeats the 0.001 floor. A zero speed cannot be set on
                        ' any of the path step types through this handler.
                        Case GetVariableName(Function() param.Vel)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 100
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Vel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Vel：" & Format(param.Vel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Vel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.EndVel)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 100
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.EndVel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "EndVel：" & Format(param.EndVel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.EndVel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.MoveDelay)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.MoveDelay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "MoveDelay：" & Format(param.MoveDelay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.MoveDelay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.ValveDelay)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.ValveDelay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "ValveDelay：" & Format(param.ValveDelay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.ValveDelay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Valve on DJ_Pass converts the same way as on DJ_Start: any nonzero entry
                        ' is stored as True.
                        Case GetVariableName(Function() param.Valve)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Valve
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Valve：" & param.Valve.ToString & "为" & (.NumOutput <> 0).ToString, ProgramNum)
                                    ' The comparison (.NumOutput <> 0) runs twice, once for the
                                    ' log and once here. Both read the same closed dialog's
                                    ' output, so they give the same result.
                                    param.Valve = (.NumOutput <> 0)
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.GapPosNum)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapPosNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapPosNum：" & Format(param.GapPosNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.GapPosNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.GapVelNum)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapVelNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapVelNum：" & Format(param.GapVelNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.GapVelNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' The upper bound 18 in the Side loop is written separately in all three
                        ' Side Cases (DJ_Start, DJ_Pass, DJ_End, DJ_Corner). A new DisSideType
                        ' member above 18 must be added to each loop before it can be chosen.
                        Case GetVariableName(Function() param.Side)
                            ComboBoxKeyPad.ComboBox1.Items.Clear()
                            For value = 0 To 18
                                Dim temp = CType(value, DisSideType)
                                ComboBoxKeyPad.ComboBox1.Items.Add(temp.ToString)
                            Next
                            ' Preselection uses the step's current Side, so the list opens on the
                            ' side already stored for this DJ_Pass step.
                            ComboBoxKeyPad.SelectedIndex = param.Side
                            If ComboBoxKeyPad.ShowDialog() = DialogResult.OK Then
                                Dim temp = CType(ComboBoxKeyPad.SelectedIndex, DisSideType)
                                AddLog(LoginName & "，修改" & e.Node.Index & "Side：" & param.Side.ToString & "为" & temp.ToString, ProgramNum)
                                param.Side = temp
                                If param.SetNode(Dis, e.Node) Then
                                    SaveXml()
                                End If
                            End If
                    End Select
                ' DJ_End has no EndVel or MoveDelay case, but adds WaitPosZ, Slow_Vel, Slow_L and
                ' Up_Delay. Node names for fields it does not list fall through unchanged.
                Case TypeOf e.Node.PrevNode.Tag Is DJ_End
                    ' DJ_End has no EndVel or MoveDelay Case. Double-clicking nodes with those
                    ' names under a DJ_End step falls through the inner Select and changes
                    ' nothing.
                    Dim param As DJ_End = CType(e.Node.PrevNode.Tag, DJ_End)
                    '展开控制
                    Select Case e.Node.Name
                        Case GetVariableName(Function() param.X)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = XMax
                                .MIN = XMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.X
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' The logged index is the parameter node's position under its
                                    ' parent, the same for every step type. It does not identify
                                    ' which DJ_End step was edited.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "X：" & Format(param.X, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.X = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Y)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = YMax
                                .MIN = YMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Y
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Y：" & Format(param.Y, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Y = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Z)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = ZMax
                                .MIN = ZMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Z
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Z：" & Format(param.Z, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Z = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.C)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 360
                                .MIN = -360
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.C
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "C：" & Format(param.C, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.C = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Vel on DJ_End keeps the 0.001 to 100 range, while Slow_Vel further down
                        ' on the same step allows up to 500.
                        Case GetVariableName(Function() param.Vel)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 100
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Vel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Vel：" & Format(param.Vel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Vel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.ValveDelay)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.ValveDelay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "ValveDelay：" & Format(param.ValveDelay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.ValveDelay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Valve)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Valve
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Valve：" & param.Valve.ToString & "为" & (.NumOutput <> 0).ToString, ProgramNum)
                                    param.Valve = (.NumOutput <> 0)
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.GapPosNum)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapPosNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapPosNum：" & Format(param.GapPosNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.GapPosNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.GapVelNum)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapVelNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapVelNum：" & Format(param.GapVelNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.GapVelNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Unlike WaitPosZ on DJ_Init, which uses WaitPosZMin and WaitPosZMax, this
                        ' WaitPosZ is bounded by the general Z limits.
                        Case GetVariableName(Function() param.WaitPosZ)
                            ' The log label for this WaitPosZ is the property name. The DJ_Init
                            ' WaitPosZ logs a different label, so the two edits read differently
                            ' in the log even though the property name is the same.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                ' ZMax and ZMin here are the same members that bound Z on every
                                ' path step, not WaitPosZMin and WaitPosZMax.
                                .MAX = ZMax
                                .MIN = ZMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.WaitPosZ
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "WaitPosZ：" & Format(param.WaitPosZ, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.WaitPosZ = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Slow_Vel accepts 0.001 to 500, a wider range than Vel's 100 on the same
                        ' step.
                        Case GetVariableName(Function() param.Slow_Vel)
                            ' Slow_Vel has its own literal ceiling of 500 and floor of 0.001,
                            ' independent of Vel and of VelMin and VelMax.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 500
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Slow_Vel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Slow_Vel：" & Format(param.Slow_Vel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' The keypad output is stored directly. No check ties Slow_Vel
                                    ' to Vel on the same step, so for example a Slow_Vel of 400
                                    ' with a Vel of 50 is accepted.
                                    param.Slow_Vel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Slow_L accepts 0 to 30 with three decimals, and zero is allowed.
                        Case GetVariableName(Function() param.Slow_L)
                            ' Slow_L accepts anything from 0 to 30 in steps of 0.001. The literal
                            ' limits appear only in this Case.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 30
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Slow_L
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Slow_L：" & Format(param.Slow_L, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Slow_L = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Up_Delay uses the same 0 to 1000 range as the other delays.
                        Case GetVariableName(Function() param.Up_Delay)
                            ' Up_Delay appears only on DJ_End. Its 0 to 1000 range is a separate
                            ' literal copy, so changing the other delays' ceiling leaves this one
                            ' as it is.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Up_Delay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Up_Delay：" & Format(param.Up_Delay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Up_Delay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' The DJ_End Side Case rebuilds the same 19-entry list as DJ_Start and
                        ' DJ_Pass, and relies on the same position-equals-value order.
                        Case GetVariableName(Function() param.Side)
                            ComboBoxKeyPad.ComboBox1.Items.Clear()
                            For value = 0 To 18
                                Dim temp = CType(value, DisSideType)
                                ComboBoxKeyPad.ComboBox1.Items.Add(temp.ToString)
                            Next
                            ' SelectedIndex is set after the list is rebuilt. Setting it before
                            ' Items.Clear would leave nothing to select.
                            ComboBoxKeyPad.SelectedIndex = param.Side
                            If ComboBoxKeyPad.ShowDialog() = DialogResult.OK Then
                                Dim temp = CType(ComboBoxKeyPad.SelectedIndex, DisSideType)
                                AddLog(LoginName & "，修改" & e.Node.Index & "Side：" & param.Side.ToString & "为" & temp.ToString, ProgramNum)
                                param.Side = temp
                                If param.SetNode(Dis, e.Node) Then
                                    SaveXml()
                                End If
                            End If
                    End Select
                ' DJ_Corner adds MaxVel, OnValvAngle, OffValvAngle and Radius to the fields shared
                ' with DJ_Start, but has no ValveDelay case.
                Case TypeOf e.Node.PrevNode.Tag Is DJ_Corner
                    ' DJ_Corner has no ValveDelay Case, so a ValveDelay node under a corner step
                    ' falls through without change.
                    Dim param As DJ_Corner = CType(e.Node.PrevNode.Tag, DJ_Corner)
                    '展开控制
                    Select Case e.Node.Name
                        Case GetVariableName(Function() param.X)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = XMax
                                .MIN = XMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.X
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "X：" & Format(param.X, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.X = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Y)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = YMax
                                .MIN = YMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Y
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Y：" & Format(param.Y, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Y = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Z)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = ZMax
                                .MIN = ZMin
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Z
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Z：" & Format(param.Z, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Z = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.C)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 360
                                .MIN = -360
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.C
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "C：" & Format(param.C, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.C = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Vel and EndVel on DJ_Corner use the same 0.001 to 100 literals as on the
                        ' other path steps.
                        Case GetVariableName(Function() param.Vel)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 100
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Vel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Vel：" & Format(param.Vel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Vel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.EndVel)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 100
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.EndVel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "EndVel：" & Format(param.EndVel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.EndVel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' MaxVel accepts 0.001 to 2000, twenty times the 100 ceiling on Vel and
                        ' EndVel.
                        Case GetVariableName(Function() param.MaxVel)
                            ' MaxVel is checked only against its own fixed 0.001 to 2000 range.
                            ' For example, a MaxVel of 10 with a Vel of 80 passes both keypads,
                            ' because neither Case reads the other field.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 2000
                                .MIN = 0.001
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.MaxVel
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "MaxVel：" & Format(param.MaxVel, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.MaxVel = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' MoveDelay on DJ_Corner repeats the 0 to 1000 range used on DJ_Start and
                        ' DJ_Pass.
                        Case GetVariableName(Function() param.MoveDelay)
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.MoveDelay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "MoveDelay：" & Format(param.MoveDelay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.MoveDelay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' OnValvAngle is a whole number from -1 to 90, and -1 is accepted below
                        ' zero.
                        Case GetVariableName(Function() param.OnValvAngle)
                            ' OnValvAngle is entered with no decimals, so 45 is accepted and 45.5
                            ' does not fit Float_Num 0.
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 90
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.OnValvAngle
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "OnValvAngle：" & Format(param.OnValvAngle, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.OnValvAngle = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' OffValvAngle uses the same whole-number -1 to 90 range as OnValvAngle.
                        Case GetVariableName(Function() param.OffValvAngle)
                            ' OffValvAngle has its own Case and is set independently of
                            ' OnValvAngle. No ordering between the two is enforced here, so On 80
                            ' with Off 10 is accepted.
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 90
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.OffValvAngle
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "OffValvAngle：" & Format(param.OffValvAngle, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.OffValvAngle = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Valve)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Valve
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' As on the other step types, the corner's Valve is logged as
                                    ' True or False for both old and new values.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Valve：" & param.Valve.ToString & "为" & (.NumOutput <> 0).ToString, ProgramNum)
                                    param.Valve = (.NumOutput <> 0)
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.GapPosNum)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapPosNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapPosNum：" & Format(param.GapPosNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.GapPosNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.GapVelNum)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 9
                                .MIN = -1
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.GapVelNum
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "GapVelNum：" & Format(param.GapVelNum, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.GapVelNum = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' Radius accepts 0 to 10 with three decimals, and zero is allowed.
                        Case GetVariableName(Function() param.Radius)
                            ' Radius shares no limits with any other field. Its 0 to 10 range is
                            ' written only in this Case.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 10
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Radius
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Radius：" & Format(param.Radius, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' A Radius of 0 is accepted and stored like any other value in
                                    ' range.
                                    param.Radius = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        Case GetVariableName(Function() param.Side)
                            ComboBoxKeyPad.ComboBox1.Items.Clear()
                            For value = 0 To 18
                                Dim temp = CType(value, DisSideType)
                                ComboBoxKeyPad.ComboBox1.Items.Add(temp.ToString)
                            Next
                            ' As in the other Side Cases, param.Side must lie in 0 to 18 for this
                            ' preselection to land on the right entry.
                            ComboBoxKeyPad.SelectedIndex = param.Side
                            If ComboBoxKeyPad.ShowDialog() = DialogResult.OK Then
                                Dim temp = CType(ComboBoxKeyPad.SelectedIndex, DisSideType)
                                AddLog(LoginName & "，修改" & e.Node.Index & "Side：" & param.Side.ToString & "为" & temp.ToString, ProgramNum)
                                param.Side = temp
                                If param.SetNode(Dis, e.Node) Then
                                    SaveXml()
                                End If
                            End If
                    End Select
                ' DJ_Delay has a single editable field, Delay; any other node name under it
                ' changes nothing.
                Case TypeOf e.Node.PrevNode.Tag Is DJ_Delay
                    ' DJ_Delay has one editable field, so its inner Select has a single Case.
                    Dim param As DJ_Delay = CType(e.Node.PrevNode.Tag, DJ_Delay)
                    '展开控制
                    Select Case e.Node.Name
                        ' Delay uses the same 0 to 1000 range with three decimals as the other
                        ' delay fields.
                        Case GetVariableName(Function() param.Delay)
                            ' Delay is entered with three decimals between 0 and 1000, matching
                            ' MoveDelay and ValveDelay on the path steps.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Delay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' The logged old value is read before the assignment on the
                                    ' next line, so a change from 10 to 25 logs 10 then 25.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Delay：" & Format(param.Delay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    param.Delay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                    End Select
                ' DJ_Valve is referenced through DispensingCCM. Only its Valve and ValveDelay
                ' nodes are editable here.
                Case TypeOf e.Node.PrevNode.Tag Is DispensingCCM.DJ_Valve
                    ' The type is qualified with DispensingCCM, so it is resolved through that
                    ' name rather than directly in this namespace like the other step types.
                    Dim param As DispensingCCM.DJ_Valve = CType(e.Node.PrevNode.Tag, DispensingCCM.DJ_Valve)
                    ' DJ_Valve's inner Select has no 展开控制 comment but works the same way: the
                    ' clicked node's Name is matched against GetVariableName for each property in
                    ' turn.
                    Select Case e.Node.Name
                        ' Valve on DJ_Valve uses the same 0 or 1 keypad setup and the same Boolean
                        ' conversion as Valve on the path steps.
                        Case GetVariableName(Function() param.Valve)
                            With NumKeyPad
                                .Float_Num = 0
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.Valve
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    ' The conversion matches the next line, so an entry of 1 logs
                                    ' and stores True, and 0 gives False.
                                    AddLog(LoginName & "，修改" & e.Node.Index & "Valve：" & param.Valve.ToString & "为" & (.NumOutput <> 0).ToString, ProgramNum)
                                    ' The Boolean is assigned before SetNode, so SetNode sees the
                                    ' new valve state on the DJ_Valve object.
                                    param.Valve = (.NumOutput <> 0)
                                    If param.SetNode(Dis, e.Node) Then
                                        SaveXml()
                                    End If
                                End If
                            End With
                        ' ValveDelay here uses the same 0 to 1000 range as on the path step types.
                        Case GetVariableName(Function() param.ValveDelay)
                            ' ValveDelay on DJ_Valve is edited like the path steps' ValveDelay but
                            ' is a separate Case with its own copy of the limits.
                            With NumKeyPad
                                .Float_Num = 3
                                '如果最小值大于最大值，则最大偏差就改变了
                                .MaxDifferent = 0
                                .MAX = 1000
                                .MIN = 0
                                .AddrMaxMin = -2
                                .DtType = DT_Type.DF
                                .SourceValue = param.ValveDelay
                                If .ShowDialog(FindForm) = DialogResult.OK Then
                                    AddLog(LoginName & "，修改" & e.Node.Index & "ValveDelay：" & Format(param.ValveDelay, NumKeyPad.Float_Num) & "为" & Format(.NumOutput, NumKeyPad.Float_Num), ProgramNum)
                                    ' The new delay is stored on the DJ_Valve object before
                                    ' SetNode and SaveXml run. A False result from SetNode leaves
                                    ' it changed in memory only.
                                    param.ValveDelay = NumKeyPad.NumOutput
                                    If param.SetNode(Dis, e.Node) Then
                                        ' This is the last SaveXml in the handler. Each accepted
                                        ' edit in any branch calls it once, so the file is
                                        ' rewritten on every confirmed change.
                                        SaveXml()
                                    End If
                                End If
                            End With
                    End Select
            End Select
        End If
    End Sub
#End Region
#End Region
End Class
End Namespace
#End If
