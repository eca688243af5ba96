' Edits one Dispensing.DJ_Action through a docked panel of numeric boxes. One box picks an index
' into DisControl.Dis.Action, and ten more hold Data0 through Data9. Init binds the action and
' DisControl, sets the box ranges, copies the action's values into the boxes, and labels the ten
' data boxes from the chosen Work_Class. The shared Loading flag stays True from construction
' until Init finishes, so value changes raised while the boxes are being filled are ignored. After
' that, each user edit writes one field back to the action and calls DisControl.UpdateCommand with
' True. Init itself calls UpdateCommand with False, and only when its value checks reported a
' change.
Namespace GALVANO
Public Class InterfaceAction

    ''' <summary>
    ''' The action being edited. Every ValueChanged handler writes straight into it, so edits land
    ''' on the object Init was given.
    ''' </summary>
    Friend Obj As Dispensing.DJ_Action
    ''' <summary>
    ''' Guards the handlers: while it is True, ValueChanged events only move the boxes and neither
    ''' touch Obj nor call UpdateCommand. It is set in the constructor and again at the start of
    ''' Init, and cleared only at the end of Init.
    ''' </summary>
    Friend Loading As Boolean
    ''' <summary>
    ''' Owner of the action list. Dis.Action supplies both the index range for MyNumericUpDown1 and
    ''' the Work_Class whose names label the data boxes.
    ''' </summary>
    Dim DisControl As DisControl

    Public Sub New()
        ' Raised before InitializeComponent so that any ValueChanged fired while the designer code
        ' sets up the boxes is skipped; Obj and DisControl are still Nothing until Init runs.
        Loading = True
        ' Starts hidden and sized to fill its container.
        Me.Visible = False
        Me.Dock = DockStyle.Fill
        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Binds the control to an action and its owner and loads every box from the action. It must
    ''' run before user edits can reach Obj, because only its last step clears Loading.
    ''' </summary>
    Friend Sub Init(ByVal Obj As Dispensing.DJ_Action, ByVal DisControl As GALVANO.DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        ' Reset to True because Init can run again on the same control for another action. Setting
        ' the box values below then does not write anything back.
        Loading = True
        ' The index box runs up to the last valid position in Dis.Action; with 5 actions the
        ' maximum is 4.
        MyNumericUpDown1.Maximum = DisControl.Dis.Action.Count - 1
        ' The ten data boxes accept the full Integer range, so any value they hold fits an
        ' Integer.
        MyNumericUpDown3.Maximum = Integer.MaxValue
        MyNumericUpDown3.Minimum = Integer.MinValue
        MyNumericUpDown4.Maximum = Integer.MaxValue
        MyNumericUpDown4.Minimum = Integer.MinValue
        MyNumericUpDown5.Maximum = Integer.MaxValue
        MyNumericUpDown5.Minimum = Integer.MinValue
        MyNumericUpDown6.Maximum = Integer.MaxValue
        MyNumericUpDown6.Minimum = Integer.MinValue
        MyNumericUpDown7.Maximum = Integer.MaxValue
        MyNumericUpDown7.Minimum = Integer.MinValue
        MyNumericUpDown8.Maximum = Integer.MaxValue
        MyNumericUpDown8.Minimum = Integer.MinValue
        MyNumericUpDown9.Maximum = Integer.MaxValue
        MyNumericUpDown9.Minimum = Integer.MinValue
        MyNumericUpDown10.Maximum = Integer.MaxValue
        MyNumericUpDown10.Minimum = Integer.MinValue
        MyNumericUpDown11.Maximum = Integer.MaxValue
        MyNumericUpDown11.Minimum = Integer.MinValue
        MyNumericUpDown12.Maximum = Integer.MaxValue
        MyNumericUpDown12.Minimum = Integer.MinValue

        ' DataChanged starts False and is handed to all eleven NumChecked calls. After loading, it
        ' decides whether the command is refreshed.
        Dim DataChanged As Boolean
        ' Each box value comes from NumChecked, given the box and the stored field, rather than
        ' from a direct assignment.
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Me.Obj.Num, DataChanged)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Me.Obj.Data0, DataChanged)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Me.Obj.Data1, DataChanged)
        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Me.Obj.Data2, DataChanged)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Me.Obj.Data3, DataChanged)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Me.Obj.Data4, DataChanged)
        MyNumericUpDown8.Value = NumChecked(MyNumericUpDown8, Me.Obj.Data5, DataChanged)
        MyNumericUpDown9.Value = NumChecked(MyNumericUpDown9, Me.Obj.Data6, DataChanged)
        MyNumericUpDown10.Value = NumChecked(MyNumericUpDown10, Me.Obj.Data7, DataChanged)
        MyNumericUpDown11.Value = NumChecked(MyNumericUpDown11, Me.Obj.Data8, DataChanged)
        MyNumericUpDown12.Value = NumChecked(MyNumericUpDown12, Me.Obj.Data9, DataChanged)
        ' A negative Num means no action is chosen, so the labels fall back to generic captions;
        ' otherwise the selected Work_Class supplies them.
        If Obj.Num >= 0 Then
            Me.ChangeStr(DisControl.Dis.Action(Obj.Num))
        Else
            Me.ChangeStr(Nothing)
        End If
        ' The command is refreshed only when loading reported a change. It is called with False as
        ' the second flag, unlike the True that user edits pass.
        If DataChanged Then
            DisControl.UpdateCommand(Me.Obj, False)
        End If
        ' From here on, user edits reach Obj.
        Loading = False
    End Sub
#Region "切换语言"

    ''' <summary>
    ''' Sets the captions of Label3 through Label12, one per data box, from the Work_Class name list
    ''' for the current language. A list shorter than ten leaves the rest with 数据 plus the index.
    ''' With three English names, Label3 to Label5 get DataEN(0) to DataEN(2), and Label6 to Label12
    ''' read 数据3 to 数据9. Entries past index 9 are ignored. Nothing gives all ten labels 数据0 through
    ''' 数据9.
    ''' </summary>
    Private Sub ChangeStr(ByVal Work As Work_Class)
        If Work IsNot Nothing Then
            ' Only the English setting picks DataEN; Case Else sends every other language to
            ' DataCN.
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    Dim nn As Integer
                    For nn = 0 To 9
                        Select Case nn
                            Case 0
                                ' The Count check keeps the index inside the list, so a missing
                                ' name is replaced rather than raising an error. Every case below
                                ' repeats this pattern with the next label.
                                If nn < Work.DataEN.Count Then
                                    Label3.Text = Work.DataEN(nn)
                                Else
                                    Label3.Text = "数据" & nn
                                End If
                            Case 1
                                If nn < Work.DataEN.Count Then
                                    Label4.Text = Work.DataEN(nn)
                                Else
                                    Label4.Text = "数据" & nn
                                End If
                            Case 2
                                If nn < Work.DataEN.Count Then
                                    Label5.Text = Work.DataEN(nn)
                                Else
                                    Label5.Text = "数据" & nn
                                End If
                            Case 3
                                If nn < Work.DataEN.Count Then
                                    Label6.Text = Work.DataEN(nn)
                                Else
                                    Label6.Text = "数据" & nn
                                End If
                            Case 4
                                If nn < Work.DataEN.Count Then
                                    Label7.Text = Work.DataEN(nn)
                                Else
                                    Label7.Text = "数据" & nn
                                End If
                            Case 5
                                If nn < Work.DataEN.Count Then
                                    Label8.Text = Work.DataEN(nn)
                                Else
                                    Label8.Text = "数据" & nn
                                End If
                            Case 6
                                If nn < Work.DataEN.Count Then
                                    Label9.Text = Work.DataEN(nn)
                                Else
                                    Label9.Text = "数据" & nn
                                End If
                            Case 7
                                If nn < Work.DataEN.Count Then
                                    Label10.Text = Work.DataEN(nn)
                                Else
                                    Label10.Text = "数据" & nn
                                End If
                            Case 8
                                If nn < Work.DataEN.Count Then
                                    Label11.Text = Work.DataEN(nn)
                                Else
                                    Label11.Text = "数据" & nn
                                End If
                            Case 9
                                If nn < Work.DataEN.Count Then
                                    Label12.Text = Work.DataEN(nn)
                                Else
                                    Label12.Text = "数据" & nn
                                End If
                        End Select
                    Next
                ' Same mapping as the English branch, read from DataCN with the same fallback
                ' captions.
                Case Else
                    Dim nn As Integer
                    For nn = 0 To 9
                        Select Case nn
                            Case 0
                                If nn < Work.DataCN.Count Then
                                    Label3.Text = Work.DataCN(nn)
                                Else
                                    Label3.Text = "数据" & nn
                                End If
                            Case 1
                                If nn < Work.DataCN.Count Then
                                    Label4.Text = Work.DataCN(nn)
                                Else
                                    Label4.Text = "数据" & nn
                                End If
                            Case 2
                                If nn < Work.DataCN.Count Then
                                    Label5.Text = Work.DataCN(nn)
                                Else
                                    Label5.Text = "数据" & nn
                                End If
                            Case 3
                                If nn < Work.DataCN.Count Then
                                    Label6.Text = Work.DataCN(nn)
                                Else
                                    Label6.Text = "数据" & nn
                                End If
                            Case 4
                                If nn < Work.DataCN.Count Then
                                    Label7.Text = Work.DataCN(nn)
                                Else
                                    Label7.Text = "数据" & nn
                                End If
                            Case 5
                                If nn < Work.DataCN.Count Then
                                    Label8.Text = Work.DataCN(nn)
                                Else
                                    Label8.Text = "数据" & nn
                                End If
                            Case 6
                                If nn < Work.DataCN.Count Then
                                    Label9.Text = Work.DataCN(nn)
                                Else
                                    Label9.Text = "数据" & nn
                                End If
                            Case 7
                                If nn < Work.DataCN.Count Then
                                    Label10.Text = Work.DataCN(nn)
                                Else
                                    Label10.Text = "数据" & nn
                                End If
                            Case 8
                                If nn < Work.DataCN.Count Then
                                    Label11.Text = Work.DataCN(nn)
                                Else
                                    Label11.Text = "数据" & nn
                                End If
                            Case 9
                                If nn < Work.DataCN.Count Then
                                    Label12.Text = Work.DataCN(nn)
                                Else
                                    Label12.Text = "数据" & nn
                                End If
                        End Select
                    Next
            End Select

        Else
            ' Without a Work_Class, every label gets the generic caption, the same text the
            ' branches above use for missing names.
            Dim nn As Integer
            For nn = 0 To 9
                Select Case nn
                    Case 0
                        Label3.Text = "数据" & nn
                    Case 1
                        Label4.Text = "数据" & nn
                    Case 2
                        Label5.Text = "数据" & nn
                    Case 3
                        Label6.Text = "数据" & nn
                    Case 4
                        Label7.Text = "数据" & nn
                    Case 5
                        Label8.Text = "数据" & nn
                    Case 6
                        Label9.Text = "数据" & nn
                    Case 7
                        Label10.Text = "数据" & nn
                    Case 8
                        Label11.Text = "数据" & nn
                    Case 9
                        Label12.Text = "数据" & nn
                End Select
            Next

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Index box handler. It stores the new index, relabels the data boxes for the newly picked
    ''' action, then pushes the command.
    ''' </summary>
    Private Sub MyNumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown1.ValueChanged
        If Not Loading Then
            Obj.Num = MyNumericUpDown1.Value
            ' Same negative-index rule as Init.
            If Obj.Num >= 0 Then
                Me.ChangeStr(DisControl.Dis.Action(Obj.Num))
            Else
                Me.ChangeStr(Nothing)
            End If
            ' True marks this as a user edit, in contrast to the False that Init passes.
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    ''' <summary>
    ''' Each data handler maps one box to one field, box 3 to Data0 through box 12 to Data9, so the
    ''' box number is the field index plus three.
    ''' </summary>
    Private Sub MyNumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Not Loading Then
            Obj.Data0 = MyNumericUpDown3.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    ''' <summary>
    ''' Box 4 writes Data1 and refreshes the command, skipped while Loading is True.
    ''' </summary>
    Private Sub MyNumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Not Loading Then
            Obj.Data1 = MyNumericUpDown4.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    Private Sub MyNumericUpDown5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Not Loading Then
            Obj.Data2 = MyNumericUpDown5.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    ''' <summary>
    ''' Box 6 to Data3; same guard and refresh as the others.
    ''' </summary>
    Private Sub MyNumericUpDown6_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Not Loading Then
            Obj.Data3 = MyNumericUpDown6.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    Private Sub MyNumericUpDown7_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Not Loading Then
            Obj.Data4 = MyNumericUpDown7.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    Private Sub MyNumericUpDown8_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown8.ValueChanged
        If Not Loading Then
            Obj.Data5 = MyNumericUpDown8.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    ''' <summary>
    ''' Box 9 to Data6, following the same offset of three.
    ''' </summary>
    Private Sub MyNumericUpDown9_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown9.ValueChanged
        If Not Loading Then
            Obj.Data6 = MyNumericUpDown9.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub


    ''' <summary>
    ''' Boxes 10 to 12 follow the same pattern for Data7 to Data9.
    ''' </summary>
    Private Sub MyNumericUpDown10_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown10.ValueChanged
        If Not Loading Then
            Obj.Data7 = MyNumericUpDown10.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    Private Sub MyNumericUpDown11_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown11.ValueChanged
        If Not Loading Then
            Obj.Data8 = MyNumericUpDown11.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub
    ''' <summary>
    ''' Last of the pairs. Like the others, it writes nothing while Loading is True, so Init's own
    ''' value assignments never come back through here.
    ''' </summary>
    Private Sub MyNumericUpDown12_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyNumericUpDown12.ValueChanged
        If Not Loading Then
            Obj.Data9 = MyNumericUpDown12.Value
            DisControl.UpdateCommand(Me.Obj, True)
        End If
    End Sub

End Class
End Namespace
