' Keeps the per-feature count selectors and the allowed coordinate ranges on this form in step
' with the values held in Panle. Four handlers follow one pattern: when their numeric input
' changes, they read a count from Panle, rebuild a combo box listing 1 to that count, and enable
' or disable that feature's inputs. The last handler reacts to the two size inputs and sets MinNum
' and MaxNum on each X and Y input. It uses Panle.Width and Panle.Length and the flags
' LRCenPos_EN, UDCenPos_EN and UDNegative_EN. All handlers read Panle rather than the changed
' control's text.
Namespace GALVANO
Partial Public Class BKForm
    Inherits PLCForm

    ''' <summary>
    ''' Runs when PlcNumInput8 changes and rebuilds MyComboBox1 from Panle.IC_Count. It also
    ''' switches the four inputs PlcNumInput9 to PlcNumInput12 on or off with it.
    ''' </summary>
    Private Sub PlcNumInput8_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput8.TextChanged
        ' The list is cleared first so that a smaller new count drops the old, higher entries.
        Me.MyComboBox1.Items.Clear()
        If Panle.IC_Count > 0 Then
            Me.MyComboBox1.EEnabled = True
            ' The items are the integers 1 through the count, so IC_Count = 3 gives 1, 2 and 3,
            ' and the next line selects the first of them.
            For index = 1 To Panle.IC_Count
                Me.MyComboBox1.Items.Add(index)
            Next
            Me.MyComboBox1.SelectedIndex = 0
        Else
            ' With a count of zero or less, the list stays empty and no selection is set, since
            ' there is no item to select.
            Me.MyComboBox1.EEnabled = False
        End If

        ' The inputs follow the same count test as the combo box, so they are only editable when
        ' at least one item exists.
        If Panle.IC_Count > 0 Then
            Me.PlcNumInput9.EEnabled = True
            Me.PlcNumInput10.EEnabled = True
            Me.PlcNumInput11.EEnabled = True
            Me.PlcNumInput12.EEnabled = True
        Else
            Me.PlcNumInput9.EEnabled = False
            Me.PlcNumInput10.EEnabled = False
            Me.PlcNumInput11.EEnabled = False
            Me.PlcNumInput12.EEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs when PlcNumInput17 changes and does the same for Panle.FPC_Count with MyComboBox2. The
    ''' enable switch here covers four numeric inputs plus PlcComboBox6.
    ''' </summary>
    Private Sub PlcNumInput15_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput17.TextChanged
        Me.MyComboBox2.Items.Clear()
        If Panle.FPC_Count > 0 Then
            Me.MyComboBox2.EEnabled = True
            For index = 1 To Panle.FPC_Count
                Me.MyComboBox2.Items.Add(index)
            Next
            Me.MyComboBox2.SelectedIndex = 0
        Else
            Me.MyComboBox2.EEnabled = False
        End If

        If Panle.FPC_Count > 0 Then
            Me.PlcNumInput13.EEnabled = True
            Me.PlcNumInput14.EEnabled = True
            Me.PlcNumInput15.EEnabled = True
            Me.PlcNumInput16.EEnabled = True
            Me.PlcComboBox6.EEnabled = True
        Else
            Me.PlcNumInput13.EEnabled = False
            Me.PlcNumInput14.EEnabled = False
            Me.PlcNumInput15.EEnabled = False
            Me.PlcNumInput16.EEnabled = False
            Me.PlcComboBox6.EEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs when PlcNumInput160 changes and does the same for Panle.AG_Count with MyComboBox3. Only
    ''' PlcNumInput18 and PlcNumInput19 are switched.
    ''' </summary>
    Private Sub PlcNumInput16_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput160.TextChanged
        Me.MyComboBox3.Items.Clear()
        If Panle.AG_Count > 0 Then
            Me.MyComboBox3.EEnabled = True
            For index = 1 To Panle.AG_Count
                Me.MyComboBox3.Items.Add(index)
            Next
            Me.MyComboBox3.SelectedIndex = 0
        Else
            Me.MyComboBox3.EEnabled = False
        End If

        If Panle.AG_Count > 0 Then
            Me.PlcNumInput18.EEnabled = True
            Me.PlcNumInput19.EEnabled = True
        Else
            Me.PlcNumInput18.EEnabled = False
            Me.PlcNumInput19.EEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs when PlcNumInput21 changes and does the same for Panle.Mark_Count with MyComboBox4,
    ''' switching Mark_X and Mark_Y.
    ''' </summary>
    Private Sub PlcNumInput21_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput21.TextChanged
        Me.MyComboBox4.Items.Clear()
        If Panle.Mark_Count > 0 Then
            Me.MyComboBox4.EEnabled = True
            For index = 1 To Panle.Mark_Count
                Me.MyComboBox4.Items.Add(index)
            Next
            Me.MyComboBox4.SelectedIndex = 0
        Else
            Me.MyComboBox4.EEnabled = False
        End If

        If Panle.Mark_Count > 0 Then
            Me.Mark_X.EEnabled = True
            Me.Mark_Y.EEnabled = True
        Else
            Me.Mark_X.EEnabled = False
            Me.Mark_Y.EEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs when either PlcNumInput1 or PlcNumInput2 changes. The X inputs (9, 18, 13, Mark_X) are
    ''' bounded by Panle.Width, and the Y inputs (10, 19, 14, Mark_Y) by Panle.Length.
    ''' </summary>
    Private Sub PlcNumInput1_TextChanged(sender As Object, e As EventArgs) Handles PlcNumInput2.TextChanged, PlcNumInput1.TextChanged
        Me.PlcNumInput14.MaxNum = Panle.Width
        ' Select Case True runs the first case whose expression is True. The four cases cover each
        ' combination of LRCenPos_EN and UDCenPos_EN.
        Select Case True
            ' With both axes centred, each range is symmetric about zero. For example, Width 200
            ' and Length 100 give X from -100 to 100 and Y from -50 to 50.
            Case Me.LRCenPos_EN And Me.UDCenPos_EN
                Me.PlcNumInput9.MaxNum = Panle.Width / 2
                Me.PlcNumInput9.MinNum = -Panle.Width / 2
                Me.PlcNumInput18.MaxNum = Panle.Width / 2
                Me.PlcNumInput18.MinNum = -Panle.Width / 2
                Me.PlcNumInput13.MaxNum = Panle.Width / 2
                Me.PlcNumInput13.MinNum = -Panle.Width / 2
                Me.Mark_X.MaxNum = Panle.Width / 2
                Me.Mark_X.MinNum = -Panle.Width / 2
                Me.PlcNumInput10.MaxNum = Panle.Length / 2
                Me.PlcNumInput10.MinNum = -Panle.Length / 2
                Me.PlcNumInput19.MaxNum = Panle.Length / 2
                Me.PlcNumInput19.MinNum = -Panle.Length / 2
                Me.PlcNumInput14.MaxNum = Panle.Length / 2
                Me.PlcNumInput14.MinNum = -Panle.Length / 2
                Me.Mark_Y.MaxNum = Panle.Length / 2
                Me.Mark_Y.MinNum = -Panle.Length / 2
            ' With only the Y axis centred, X runs from 0 to the full width while Y stays
            ' symmetric.
            Case ((Not Me.LRCenPos_EN) And Me.UDCenPos_EN)
                Me.PlcNumInput9.MaxNum = Panle.Width
                Me.PlcNumInput9.MinNum = 0
                Me.PlcNumInput18.MaxNum = Panle.Width
                Me.PlcNumInput18.MinNum = 0
                Me.PlcNumInput13.MaxNum = Panle.Width
                Me.PlcNumInput13.MinNum = 0
                Me.Mark_X.MaxNum = Panle.Width
                Me.Mark_X.MinNum = 0
                Me.PlcNumInput10.MaxNum = Panle.Length / 2
                Me.PlcNumInput10.MinNum = -Panle.Length / 2
                Me.PlcNumInput19.MaxNum = Panle.Length / 2
                Me.PlcNumInput19.MinNum = -Panle.Length / 2
                Me.PlcNumInput14.MaxNum = Panle.Length / 2
                Me.PlcNumInput14.MinNum = -Panle.Length / 2
                Me.Mark_Y.MaxNum = Panle.Length / 2
                Me.Mark_Y.MinNum = -Panle.Length / 2
            ' With only the X axis centred, X is symmetric and Y spans the full length on one side
            ' of zero.
            Case (Me.LRCenPos_EN And (Not Me.UDCenPos_EN))
                Me.PlcNumInput9.MaxNum = Panle.Width / 2
                Me.PlcNumInput9.MinNum = -Panle.Width / 2
                Me.PlcNumInput18.MaxNum = Panle.Width / 2
                Me.PlcNumInput18.MinNum = -Panle.Width / 2
                Me.PlcNumInput13.MaxNum = Panle.Width / 2
                Me.PlcNumInput13.MinNum = -Panle.Width / 2
                Me.Mark_X.MaxNum = Panle.Width / 2
                Me.Mark_X.MinNum = -Panle.Width / 2
                ' UDNegative_EN puts the Y range below zero, so Length 100 gives -100 to 0, while
                ' the Else branch gives 0 to 100.
                If Me.UDNegative_EN Then
                    Me.PlcNumInput10.MaxNum = 0
                    Me.PlcNumInput10.MinNum = -Panle.Length
                    Me.PlcNumInput19.MaxNum = 0
                    Me.PlcNumInput19.MinNum = -Panle.Length
                    Me.PlcNumInput14.MaxNum = 0
                    Me.PlcNumInput14.MinNum = -Panle.Length
                    Me.Mark_Y.MaxNum = 0
                    Me.Mark_Y.MinNum = -Panle.Length
                Else
                    Me.PlcNumInput10.MaxNum = Panle.Length
                    Me.PlcNumInput10.MinNum = 0
                    Me.PlcNumInput19.MaxNum = Panle.Length
                    Me.PlcNumInput19.MinNum = 0
                    Me.PlcNumInput14.MaxNum = Panle.Length
                    Me.PlcNumInput14.MinNum = 0
                    Me.Mark_Y.MaxNum = Panle.Length
                    Me.Mark_Y.MinNum = 0
                End If

            ' With neither axis centred, X runs from 0 to Width. Y again takes the full length, on
            ' the side chosen by UDNegative_EN.
            Case ((Not Me.LRCenPos_EN) And (Not Me.UDCenPos_EN))
                Me.PlcNumInput9.MaxNum = Panle.Width
                Me.PlcNumInput9.MinNum = 0
                Me.PlcNumInput18.MaxNum = Panle.Width
                Me.PlcNumInput18.MinNum = 0
                Me.PlcNumInput13.MaxNum = Panle.Width
                Me.PlcNumInput13.MinNum = 0
                Me.Mark_X.MaxNum = Panle.Width
                Me.Mark_X.MinNum = 0
                If Me.UDNegative_EN Then
                    Me.PlcNumInput10.MaxNum = 0
                    Me.PlcNumInput10.MinNum = -Panle.Length
                    Me.PlcNumInput19.MaxNum = 0
                    Me.PlcNumInput19.MinNum = -Panle.Length
                    Me.PlcNumInput14.MaxNum = 0
                    Me.PlcNumInput14.MinNum = -Panle.Length
                    Me.Mark_Y.MaxNum = 0
                    Me.Mark_Y.MinNum = -Panle.Length
                Else
                    Me.PlcNumInput10.MaxNum = Panle.Length
                    Me.PlcNumInput10.MinNum = 0
                    Me.PlcNumInput19.MaxNum = Panle.Length
                    Me.PlcNumInput19.MinNum = 0
                    Me.PlcNumInput14.MaxNum = Panle.Length
                    Me.PlcNumInput14.MinNum = 0
                    Me.Mark_Y.MaxNum = Panle.Length
                    Me.Mark_Y.MinNum = 0
                End If
        End Select
    End Sub
End Class
End Namespace
