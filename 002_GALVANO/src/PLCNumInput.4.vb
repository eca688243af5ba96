' Saves a remark and an explanation for one PLC address into the stored IO rows through IO_db,
' picking the stored area letter from the control's Type. For each area the code queries rows with
' the same address and letter, then edits the first one found or inserts a new row when none
' exists. Language.SysLanguage decides which pair of text columns receives the strings, so the
' other language's text on an existing row is left as it was. Every database call is waited on
' synchronously, and any exception ends in a message box instead of reaching the caller.
Imports System.Linq
Imports Garretor.Repositories.PLC.Ctrl.模组.Garretor_Registers
Imports kintaidotnetxl
Imports PLC
Imports System.Data.SqlClient

Namespace GALVANO
Partial Public Class PLCNumInput
    Inherits Windows.Forms.TextBox

    ''' <summary>
    ''' Each Data_Type branch follows the same steps: query by address and letter, sort, then either
    ''' update list1(0) or call IO_db.Add. A Type that matches none of the cases falls through the
    ''' outer Select, so nothing is read or written. Remarks and Explain are stored as given, so an
    ''' empty string overwrites whatever text the chosen language held.
    ''' </summary>
    Friend Sub RemarksUpdate(Remarks As String, Explain As String)
        Try
            ' The Case lists map the control's Type to the stored letter: WX to X, WY to Y, WR to
            ' R, WHR to HR, WS to S, WL to L, DT to DT, LW to LW, the three T_ types to T and both
            ' C_ types to CT.
            Select Case Type
                Case Data_Type.WX
                    ' .Result blocks the calling thread until the query completes, and Item1 of
                    ' the returned tuple holds the matching rows. A failed query surfaces here as
                    ' an AggregateException, which the Catch at the end reports.
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = "X", 0, 50, False, Nothing).Result.Item1
                    ' Every row in list already has Addr equal to Addr, so sorting by Addr does
                    ' not change which row is picked; list1(0) is just the first match. If two
                    ' rows share this address and letter, only that first one is edited.
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    ' The 英文 case writes the R_EN and E_EN columns; any other SysLanguage value,
                    ' through Case Else, writes R_CN and E_CN.
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' Count is 0 when no row with this address and letter was found, which
                            ' sends the call to IO_db.Add instead of an update.
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                ' The call blocks until the write finishes, and an error from the
                                ' update reaches the Catch below.
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                ' For a new row the text goes into the last two text arguments and
                                ' the first two get empty strings, matching the _EN columns that
                                ' the update branch above fills; the Case Else branch swaps these
                                ' positions.
                                IO_db.Add(Addr, Bit_Type.X.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                ' Only the _CN pair was changed on list1(0), so its R_EN and E_EN
                                ' go back with the values the query read.
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.X.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                ' The WY branch matches the WX branch, with the letter Y in the query and
                ' Bit_Type.Y for Add.
                Case Data_Type.WY
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = "Y", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.Y.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.Y.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                Case Data_Type.WR
                    ' Every area is looked up by the letter that Add stores, as Io_db's readers do.
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = "R", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.R.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.R.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                ' Here the stored letter has two characters, HR, both in the query filter and from
                ' Bit_Type.HR.ToString.
                Case Data_Type.WHR
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = "HR", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.HR.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.HR.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                ' WS rows use the letter S; as with the branches above, the raw Addr goes
                ' unchanged into both the filter and Add.
                Case Data_Type.WS
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = "S", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.S.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.S.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                ' WL rows use the letter L with the raw Addr, the last branch that does not round
                ' the address.
                Case Data_Type.WL
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = "L", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.L.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(Addr, Bit_Type.L.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                Case Data_Type.DT
                    ' From here on the DT, LW, T_ and C_ branches pass Int(Addr) instead of Addr
                    ' to both the query and Add. If Addr carries a fraction, Int rounds it down,
                    ' so 12.7 becomes 12 and -3.5 becomes -4, and the lookup and the insert use
                    ' the same rounded value.
                    Dim addrInt = Int(Addr)
                    ' The lambda captures addrInt, so the filter compares p.Addr against the
                    ' rounded value, not the raw Addr.
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = addrInt AndAlso p.Type = "DT", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.DT.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.DT.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                ' LW uses the same rounded addrInt and stores rows under the letter LW.
                Case Data_Type.LW
                    Dim addrInt = Int(Addr)
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = addrInt AndAlso p.Type = "LW", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.LW.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.LW.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                ' T_SV, T_SV1 and T_EV all resolve to the letter T at the same rounded address, so
                ' they read and write one shared row; a remark saved from any of them replaces the
                ' text the other two show.
                Case Data_Type.T_SV, Data_Type.T_SV1, Data_Type.T_EV
                    Dim addrInt = Int(Addr)
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = addrInt AndAlso p.Type = "T", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.T.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.T.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
                ' Likewise C_SV and C_EV share one row per address.
                Case Data_Type.C_SV, Data_Type.C_EV
                    Dim addrInt = Int(Addr)
                    ' The row letter here is CT, not C, and Add receives Bit_Type.CT.ToString, so
                    ' the query and the insert agree.
                    Dim list = IO_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = addrInt AndAlso p.Type = "CT", 0, 50, False, Nothing).Result.Item1
                    Dim list1 = list.OrderBy(Function(p) p.Addr).ToList
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If list1.Count > 0 Then
                                list1(0).R_EN = Remarks
                                list1(0).E_EN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.CT.ToString, "", "", Remarks, Explain)
                            End If
                        Case Else
                            If list1.Count > 0 Then
                                list1(0).R_CN = Remarks
                                list1(0).E_CN = Explain
                                IO_db._repository.UpdateAsync(list1(0), Nothing).Wait()
                            Else
                                IO_db.Add(addrInt, Bit_Type.CT.ToString, Remarks, Explain, "", "")
                            End If
                    End Select
            End Select
        Catch ex As Exception
            ' ex.ToString shows the exception type, message and stack trace to the user; once the
            ' box is closed the method returns normally, so a caller cannot tell whether the save
            ' succeeded. For errors raised through .Result or .Wait the text is that of the
            ' AggregateException wrapping the database error.
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
