' Keeps the IOForm's numeric displays, PlcNumShow1 and the sixteen DT_Lamp entries, in step with
' the chosen data type, display mode and decimal places. It also pairs each address scroll bar
' with its NumericUpDown. The radio-button and decimal-place handlers write the same settings to
' all seventeen displays, and a change of decimal places re-runs the data-type handler so the
' value limits are rescaled. Address changes are stored in NumSave and trigger the matching
' refresh routine. A timer callback is marshalled onto the UI thread, where lx throttles it and
' polls through IOFormCheck0 under PLC.MainSl while the fourth tab is shown.
Imports System.Windows.Forms.ProgressBar
Imports Microsoft.Extensions.Logging


Namespace GALVANO
Partial Public Class IOForm
    Inherits GALVANO.PLCForm

    ''' <summary>
    ''' Runs for any data-type radio button and, through NumericUpDown4, for decimal-place changes.
    ''' Decimal places are applied first because every integer limit below is divided by 10 raised
    ''' to them.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT_ULng.CheckedChanged, DT_U.CheckedChanged, DT_S.CheckedChanged, DT_Lng.CheckedChanged, DT_L.CheckedChanged, DT_F.CheckedChanged, DT_DF.CheckedChanged, DT_D.CheckedChanged

        ' Decimal places are kept only in decimal mode (RadioButton2) or when NumericUpDown4 itself
        ' sets them. Other modes force 0 before the limits below are scaled.
        If RadioButton2.Checked = False AndAlso sender IsNot NumericUpDown4 Then
            NumericUpDown4.Value = 0
        End If
        PlcNumShow1.DecimalPlaces = NumericUpDown4.Value
        For i As Integer = 0 To 15
            Me.DT_Lamp(i).DecimalPlaces = NumericUpDown4.Value
        Next

        ' Select Case True takes the first checked button in this order; if none is checked, the
        ' types and limits stay as they were.
        Select Case True
            Case DT_U.Checked
                PlcNumShow1.DTType = DT_Type.U
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.U
                    ' With 2 decimal places the unsigned 16-bit range becomes 0 to 65535 / 100 =
                    ' 655.35.
                    Me.DT_Lamp(i).MaxNum = UShort.MaxValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                    Me.DT_Lamp(i).MinNum = (UShort.MinValue) / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_S.Checked
                PlcNumShow1.DTType = DT_Type.S
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.S
                    ' Signed limits scale on both sides, so 1 decimal place gives -3276.8 to
                    ' 3276.7.
                    Me.DT_Lamp(i).MaxNum = Short.MaxValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                    Me.DT_Lamp(i).MinNum = (Short.MinValue) / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_D.Checked
                PlcNumShow1.DTType = DT_Type.D
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.D
                    Me.DT_Lamp(i).MaxNum = UInteger.MaxValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                    Me.DT_Lamp(i).MinNum = (UInteger.MinValue) / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_L.Checked
                PlcNumShow1.DTType = DT_Type.L
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.L
                    Me.DT_Lamp(i).MaxNum = Integer.MaxValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                    Me.DT_Lamp(i).MinNum = Integer.MinValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_ULng.Checked
                PlcNumShow1.DTType = DT_Type.ULng
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.ULng
                    Me.DT_Lamp(i).MaxNum = ULong.MaxValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                    Me.DT_Lamp(i).MinNum = (ULong.MinValue) / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_Lng.Checked
                PlcNumShow1.DTType = DT_Type.Lng
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.Lng
                    Me.DT_Lamp(i).MaxNum = Long.MaxValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                    Me.DT_Lamp(i).MinNum = Long.MinValue / (10 ^ Me.DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_F.Checked
                PlcNumShow1.DTType = DT_Type.F
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.F
                    ' Floating types use the full Single or Double range whatever the decimal
                    ' places are.
                    Me.DT_Lamp(i).MaxNum = Single.MaxValue
                    Me.DT_Lamp(i).MinNum = Single.MinValue
                Next
            Case DT_DF.Checked
                PlcNumShow1.DTType = DT_Type.DF
                For i As Integer = 0 To 15
                    Me.DT_Lamp(i).DTType = DT_Type.DF
                    Me.DT_Lamp(i).MaxNum = Double.MaxValue
                    Me.DT_Lamp(i).MinNum = Double.MinValue
                Next


        End Select



    End Sub

    ''' <summary>
    ''' Display mode only changes how values are shown; limits and decimal places are left to the
    ''' data-type handler.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged

        Select Case True
            Case RadioButton1.Checked
                PlcNumShow1.ShowMode = ShowModeEnum.二进制
                For i As Integer = 0 To 15
                    DT_Lamp(i).ShowMode = ShowModeEnum.二进制
                Next
            Case RadioButton2.Checked
                PlcNumShow1.ShowMode = ShowModeEnum.十进制
                For i As Integer = 0 To 15
                    DT_Lamp(i).ShowMode = ShowModeEnum.十进制
                Next
            Case RadioButton3.Checked
                PlcNumShow1.ShowMode = ShowModeEnum.十六进制
                For i As Integer = 0 To 15
                    DT_Lamp(i).ShowMode = ShowModeEnum.十六进制
                Next
            Case RadioButton4.Checked
                PlcNumShow1.ShowMode = ShowModeEnum.字符
                For i As Integer = 0 To 15
                    DT_Lamp(i).ShowMode = ShowModeEnum.字符
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Setting Value raises ValueChanged, which stores the address and refreshes the view. The
    ''' scroll bar's range must stay within the NumericUpDown's Minimum and Maximum, because an
    ''' out-of-range Value throws.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        Me.NumericUpDown1.Value = VScrollBar1.Value

    End Sub

    Private Sub VScrollBar2_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
        Me.NumericUpDown2.Value = VScrollBar2.Value

    End Sub

    Private Sub VScrollBar3_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar3.Scroll
        Me.NumericUpDown3.Value = VScrollBar3.Value

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        ' Row 0 of NumSave holds this address for each combo-box selection. The scroll bar is
        ' written back so that typed values move it too.
        Me.NumSave(0, Me.ComboBox2.SelectedIndex) = NumericUpDown1.Value
        VScrollBar1.Value = NumericUpDown1.Value
        BitUpdata()
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged

        Me.NumSave(1, Me.ComboBox2.SelectedIndex) = NumericUpDown2.Value
        VScrollBar2.Value = NumericUpDown2.Value
        RegUpdata()
    End Sub

    Private Sub NumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown3.ValueChanged

        ' The timer/counter page uses row 2 and ComboBox3's selection instead.
        Me.NumSave(2, Me.ComboBox3.SelectedIndex) = NumericUpDown3.Value
        VScrollBar3.Value = NumericUpDown3.Value
        TC_Updata()
    End Sub

    Private Sub NumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown4.ValueChanged

        ' The decimal places change here, then MinNum and MaxNum are scaled again for the data
        ' type currently chosen.
        PlcNumShow1.DecimalPlaces = NumericUpDown4.Value
        For i As Integer = 0 To 15
            Me.DT_Lamp(i).DecimalPlaces = NumericUpDown4.Value
        Next
        ' Passing NumericUpDown4 as sender skips the reset to 0 in the data-type handler. A value
        ' chosen here therefore survives in non-decimal modes, and the limits are rescaled for it.
        RadioButton1_CheckedChanged(sender, e)


    End Sub

    ''' <summary>
    ''' Refreshes only the view on the visible tab. On the bit and register tabs, the other view is
    ''' refreshed too when both point at the same area and address, so both show current data.
    ''' </summary>
    Private Sub RemarksCheck(ByVal sender As System.Object)
        Select Case True
            Case Me.TabControl1.SelectedIndex = 0
                BitUpdata()
                If ComboBox1.SelectedIndex = ComboBox2.SelectedIndex AndAlso NumericUpDown1.Value = NumericUpDown2.Value Then
                    RegUpdata()
                End If
            Case Me.TabControl1.SelectedIndex = 1
                RegUpdata()
                If ComboBox1.SelectedIndex = ComboBox2.SelectedIndex AndAlso NumericUpDown1.Value = NumericUpDown2.Value Then
                    BitUpdata()
                End If
            Case Me.TabControl1.SelectedIndex = 2
                TC_Updata()
            Case Else

        End Select

    End Sub

  
    ''' <summary>
    ''' BeginInvoke queues lx on the form's UI thread without waiting, so the caller never blocks on
    ''' UI work.
    ''' </summary>
    Private Sub TimeComplete(ByVal RunTime As Integer, ByVal Realtime As Integer)
        If Me IsNot Nothing Then
            Me.BeginInvoke(New CallBack(AddressOf lx))
        End If

    End Sub


    ''' <summary>
    ''' Asks for confirmation, then clears IO_db with DelAll and copies every X and Y row that has
    ''' usable Remarks into it. The progress form MF shows the address being saved.
    ''' </summary>
    Private Sub MyButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim XTableAdapter As New IO_dbDataSetTableAdapters.XTableAdapter
        Dim YTableAdapter As New IO_dbDataSetTableAdapters.YTableAdapter
        Dim XDataTable1 As New IO_dbDataSet.XDataTable
        Dim YDataTable1 As New IO_dbDataSet.YDataTable
        Dim MF As New MessgForm
        Try
            Select Case SysLanguage
                Case LanguageEnum.英文
                    If MsgBox(PLC.AppDataPath & "Language\IO_db.mdb 将被覆盖,输入(0)", vbOKCancel) <> vbOK Then
                        Exit Sub
                    End If
                Case Else
                    If MsgBox("将把数据库内容导出到" & PLC.AppDataPath & "\Language\IO_db.mdb 中", vbOKCancel) <> vbOK Then
                        Exit Sub
                    End If
            End Select

            MF.Show()
            XTableAdapter.Fill(XDataTable1)
            YTableAdapter.Fill(YDataTable1)
            ' IO_db is emptied before any row is added, so an exception in the loops leaves it
            ' holding only the rows written so far. The error is shown, and the Finally block
            ' still releases the form, adapters and tables.
            IO_db.DelAll()
            If XDataTable1.Rows.Count > 0 Then
                For i As Integer = 0 To XDataTable1.Rows.Count - 1
                    Select Case SysLanguage
                        Case LanguageEnum.英文
                            ' The address comes from the row ID through No_To_Addr and is shown in
                            ' hexadecimal, so an address of 16 appears as 10.
                            MF.str = "Save PLC-X" & BaseStructure.CHData.No_To_Addr(CInt(XDataTable1.Rows(i)("ID"))).ToString("X") & " into db"
                        Case Else
                            MF.str = "保存 PLC-X" & BaseStructure.CHData.No_To_Addr(CInt(XDataTable1.Rows(i)("ID"))).ToString("X") & " 数据到db"
                    End Select


                    ' Rows whose Remarks is DBNull, empty or equal to the literal tested here are
                    ' skipped. The other three remark columns are passed as they are.
                    If XDataTable1.Rows(i).Item("Remarks") IsNot System.DBNull.Value AndAlso XDataTable1.Rows(i)("Remarks") <> "" AndAlso XDataTable1.Rows(i)("Remarks") <> "空" Then
                        IO_db.Add(BaseStructure.CHData.No_To_Addr(CInt(XDataTable1.Rows(i)("ID"))), Bit_Type.X.ToString, XDataTable1.Rows(i)("Remarks"), XDataTable1.Rows(i)("Remarks2"), XDataTable1.Rows(i)("Remarks3"), XDataTable1.Rows(i)("Remarks4"))
                    End If

                Next
            End If

            If YDataTable1.Rows.Count > 0 Then
                For i As Integer = 0 To YDataTable1.Rows.Count - 1
                    Select Case SysLanguage
                        Case LanguageEnum.英文
                            MF.str = "Save PLC-Y" & BaseStructure.CHData.No_To_Addr(CInt(YDataTable1.Rows(i)("ID"))).ToString("X") & " into db"
                        Case Else
                            MF.str = "保存 PLC-Y" & BaseStructure.CHData.No_To_Addr(CInt(YDataTable1.Rows(i)("ID"))).ToString("X") & " 数据到db"
                    End Select
                    If YDataTable1.Rows(i).Item("Remarks") IsNot System.DBNull.Value AndAlso YDataTable1.Rows(i)("Remarks") <> "" AndAlso YDataTable1.Rows(i)("Remarks") <> "空" Then
                        IO_db.Add(BaseStructure.CHData.No_To_Addr(CInt(YDataTable1.Rows(i)("ID"))), Bit_Type.Y.ToString, YDataTable1.Rows(i)("Remarks"), YDataTable1.Rows(i)("Remarks2"), YDataTable1.Rows(i)("Remarks3"), YDataTable1.Rows(i)("Remarks4"))
                    End If

                Next
            End If
            BitUpdata()
            MF?.Close()
            MF?.Dispose()
            Select Case SysLanguage
                Case LanguageEnum.英文
                    If MsgBox("导出成功,是否删除原文件?", vbOKOnly, "提示") <> vbOK Then
                        Exit Sub
                    End If
                Case Else
                    MsgBox("导出成功", vbOKOnly, "提示")
            End Select

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MF?.Close()
            MF?.Dispose()
            XTableAdapter.Dispose()
            XDataTable1.Dispose()
            YTableAdapter.Dispose()
            YDataTable1.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Each timer tick adds Interval to RuningNum, so the body runs only once the total reaches
    ''' 100. With an Interval of 25, that is every fourth tick.
    ''' </summary>
    Private Sub lx()
        Me.RuningNum = RuningNum + Interval
        If RuningNum < 100 Then
            Exit Sub
        End If

        ' The counter is reset before the visibility and tab checks, so skipped cycles do not pile
        ' up into immediate reruns.
        Me.RuningNum = 0
        If Runing = False OrElse Visible = False Then
            Exit Sub
        End If
        If Me.TabControl1.SelectedIndex <> 3 Then
            Exit Sub
        End If

        ' IOFormCheck0 runs under PLC.MainSl, so it cannot overlap other code that locks the same
        ' object.
        SyncLock PLC.MainSl

            Try
                IOFormCheck0(Me)

            Catch ex As Exception
                ' Errors are always logged, and only users at or above _User.厂商 also get a message
                ' box. The next cycle tries again.
                Logger.LogError(ex, "IOForm异常：")
                If User >= _User.厂商 Then
                    MsgBox(ex.ToString)
                End If

            End Try

        End SyncLock

    End Sub

End Class
End Namespace
