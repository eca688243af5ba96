' Binds one Dispensing.DJ_CallSub command to an editor panel. Init copies its three offsets, Num,
' Enable and three added offsets into seven numeric boxes and a combo box. Each control's change
' handler then writes its value back to that field and passes the command to
' DisControl.UpdateCommand with True. The shared Loading flag keeps handlers from writing back
' while Init fills the controls.
Imports System.Security.Cryptography
Imports Dispensing
Imports Garretor.Repository.QuintinVision
Imports QT.VisionWindow

Namespace GALVANO
Public Class InterfaceCallSub
    Friend Obj As Dispensing.DJ_CallSub
    ''' <summary>
    ''' Starts True so change events raised before Init, such as while the designer code sets
    ''' control values, return before touching Obj, which is still Nothing then.
    ''' </summary>
    Friend Loading As Boolean = True
    Dim DisControl As DisControl
    ''' <summary>
    ''' The control assignments below raise the change handlers, so Loading stays True until the end
    ''' to keep them from being treated as edits.
    ''' </summary>
    Friend Sub Init(Obj As Dispensing.DJ_CallSub, DisControl As DisControl)
        Me.DisControl = DisControl
        Me.Obj = Obj
        Loading = True

        ' Update starts False; the command goes to DisControl, with False, only if Update is True
        ' after the checks.
        Dim Update As Boolean
        MyNumericUpDown1.Value = NumChecked(MyNumericUpDown1, Obj.X_Offset, Update)
        MyNumericUpDown2.Value = NumChecked(MyNumericUpDown2, Obj.Y_Offset, Update)
        MyNumericUpDown3.Value = NumChecked(MyNumericUpDown3, Obj.Z_Offset, Update)
        MyNumericUpDown4.Value = NumChecked(MyNumericUpDown4, Obj.Num, Update)
        MyComboBox1.SelectedIndex = ComboChecked(MyComboBox1, Obj.Enable, Update)

        MyNumericUpDown5.Value = NumChecked(MyNumericUpDown5, Obj.X_AddOffset, Update)
        MyNumericUpDown6.Value = NumChecked(MyNumericUpDown6, Obj.Y_AddOffset, Update)
        MyNumericUpDown7.Value = NumChecked(MyNumericUpDown7, Obj.Z_AddOffset, Update)


        If Update Then
            DisControl.UpdateCommand(Obj, False)
        End If
        Loading = False
    End Sub


    ''' <summary>
    ''' The panel starts hidden and docked to the top before the designer builds its controls.
    ''' </summary>
    Sub New()
        Me.Visible = False
        Me.Dock = DockStyle.Top
        InitializeComponent()
    End Sub

    Private Sub MyNumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown1.ValueChanged
        ' Each handler follows this pattern: ignored while loading, otherwise the field is stored
        ' on Obj and DisControl is told with True.
        If Not Loading Then
            Obj.X_Offset = MyNumericUpDown1.Value
            DisControl.UpdateCommand(Obj, True)
        End If

    End Sub

    Private Sub MyNumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown2.ValueChanged
        If Not Loading Then
            Obj.Y_Offset = MyNumericUpDown2.Value
            DisControl.UpdateCommand(Obj, True)
        End If

    End Sub

    Private Sub MyNumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown3.ValueChanged
        If Not Loading Then
            Obj.Z_Offset = MyNumericUpDown3.Value
            DisControl.UpdateCommand(Obj, True)
        End If

    End Sub

    Private Sub MyNumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown4.ValueChanged
        If Not Loading Then
            Obj.Num = MyNumericUpDown4.Value
            DisControl.UpdateCommand(Obj, True)
        End If

    End Sub

    Private Sub MyNumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown5.ValueChanged
        If Not Loading Then
            Obj.X_AddOffset = MyNumericUpDown5.Value
            DisControl.UpdateCommand(Obj, True)
        End If

    End Sub

    Private Sub MyNumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown6.ValueChanged
        If Not Loading Then
            Obj.Y_AddOffset = MyNumericUpDown6.Value
            DisControl.UpdateCommand(Obj, True)
        End If

    End Sub

    Private Sub MyNumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles MyNumericUpDown7.ValueChanged
        If Not Loading Then
            Obj.Z_AddOffset = MyNumericUpDown7.Value
            DisControl.UpdateCommand(Obj, True)
        End If

    End Sub

    Private Sub MyComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyComboBox1.SelectedIndexChanged

        ' Index changes raised while Language.Changing is set are not written to Enable.
        If Not Language.Changing Then
            If Not Loading Then
                ' Enable takes the raw list position, so item order in the combo box fixes the
                ' stored value.
                Obj.Enable = MyComboBox1.SelectedIndex
                DisControl.UpdateCommand(Obj, True)

            End If
        End If

    End Sub
End Class
End Namespace
