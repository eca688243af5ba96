Imports System.Net.Sockets
Imports System.Text
Imports System.Collections.Concurrent
Imports System.Linq
Namespace GALVANO
Partial Public Class PLC


#Region "软元件赋值"


    ''' <summary>
    ''' Builds the display text for one address in the area chosen by Type. ShowMode picks binary,
    ''' decimal, hex or characters. DtType picks which member of the word is read and how many words
    ''' the character view joins. DecimalPlaces is used by the decimal views and by the axis,
    ''' encoder and limit values. Addr must lie inside the chosen area, because no branch checks its
    ''' lower bound or an Addr beyond the last word.
    ''' </summary>
    Public Shared Function DataShowText(Type As Data_Type, ShowMode As ShowModeEnum, DtType As DT_Type, DecimalPlaces As Integer, Addr As Integer) As String

        ' This value is returned unchanged whenever no branch assigns. Examples are a Type,
        ' ShowMode or DtType that matches no case, the character view of timers and counters, and
        ' an axis or encoder read while the controller is disabled.
        Dim OrigStr As String = "N/a"

        ' The outer Select picks which storage area supplies the value, and every inner Select
        ' picks a single case, so at most one assignment to OrigStr runs per call. The word areas
        ' and the T and C areas depend on ShowMode, while the encoder, axis, Max and Min branches
        ' never look at ShowMode or DtType. A Type matched by no Case leaves OrigStr at N/a and
        ' goes straight to the quote pass at the end.
        Select Case Type
            '*****************************************
            Case Data_Type.WX
                ' Each word area (WX, WY, WR, WHR, WS, DT, WL and LW) repeats this same
                ' three-level Select: display mode, then data type, then end-of-area handling. A
                ' change to one area must be made in all eight, or the same address will show
                ' differently depending on its area.
                Select Case ShowMode
                    ' The binary view passes the chosen member of WX(Addr) straight to DEC_to_BIN,
                    ' with no division by 10 ^ DecimalPlaces, so DecimalPlaces has no effect on
                    ' this text. Any padding or grouping of the digits comes from DEC_to_BIN
                    ' alone; nothing here adds to it.
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            ' Every binary case reads the single entry WX(Addr) and no neighbour,
                            ' even for D, L, DF, ULng and Lng. The binary view therefore never
                            ' reads past the end of WX, unlike the character view below, which
                            ' reads Addr + 1 and beyond for the wider types.
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(WX(Addr).U)
                            ' The U and S cases read two different members of the same entry, so
                            ' switching DtType between them changes only which member DEC_to_BIN
                            ' receives, not which entry is read.
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(WX(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(WX(Addr).D)
                            ' Because the F case also reads L, DtType L and DtType F give the same
                            ' binary text for one entry. The two differ only in the decimal and
                            ' character views.
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(WX(Addr).L)
                            Case DT_Type.F
                                ' For F, the binary view is built from the L member of the same
                                ' address, not from the float that F returns. The digits are
                                ' therefore those of the integer value L reports. The same holds
                                ' for every area below.
                                OrigStr = DEC_to_BIN(WX(Addr).L)
                            Case DT_Type.DF
                                ' DF is shown in binary through the Lng member, in the same way
                                ' that F uses L.
                                OrigStr = DEC_to_BIN(WX(Addr).Lng)
                            ' DF and Lng pass the same member here, so they give identical binary
                            ' text for one entry. ULng reads a different member of that entry.
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(WX(Addr).ULng)
                            ' A DtType matched by none of these eight cases leaves the text at N/a
                            ' for the binary view, and the same holds in the decimal, hex and
                            ' character views below.
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(WX(Addr).Lng)
                        End Select
                    ' The decimal view is the only word-area view that applies DecimalPlaces to
                    ' the value itself. Each integer case computes raw / 10 ^ DecimalPlaces and
                    ' hands the quotient, together with DecimalPlaces, to Format. The result is
                    ' stored as it comes back.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                ' Integer members hold scaled values. The raw value is divided by
                                ' 10 ^ DecimalPlaces, so a raw 12345 with DecimalPlaces 2 becomes
                                ' 123.45, and DecimalPlaces 0 divides by 1. The ^ operator yields
                                ' a Double, so the quotient is a Double even for integer members.
                                ' The same DecimalPlaces is then passed to Format.
                                OrigStr = Format(WX(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                ' A negative value stays negative through the division. For
                                ' example, S holding -250 gives -25 with DecimalPlaces 1, and
                                ' gives -250 with DecimalPlaces 0, since 10 ^ 0 is 1.
                                OrigStr = Format(WX(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                ' D is divided the same way. A raw 70000 gives 700 with
                                ' DecimalPlaces 2 and gives 7 with DecimalPlaces 4.
                                OrigStr = Format(WX(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                ' L follows the same rule as D but reads the L member. A raw 999
                                ' with DecimalPlaces 2 gives 9.99, and a raw 1000 gives 10.
                                OrigStr = Format(WX(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                ' F and DF already hold real values, so they are not divided.
                                ' DecimalPlaces here only controls how Format shows them.
                                OrigStr = Format(WX(Addr).F, DecimalPlaces)
                            ' F and DF skip the division, so the same shown 1.5 needs different
                            ' stored values. It is 1.5 in F or DF, but 15 in an integer member
                            ' read with DecimalPlaces 1.
                            Case DT_Type.DF
                                OrigStr = Format(WX(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                ' ULng and Lng are divided the same way. Because the quotient is a
                                ' Double, values beyond about 15 to 17 significant digits are
                                ' shown with their lowest digits rounded.
                                OrigStr = Format(WX(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                ' Lng uses the same division as ULng. With DecimalPlaces 3, a raw
                                ' -1234567 becomes -1234.567 before Format.
                                OrigStr = Format(WX(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' The hex view shows the raw member with no scaling. So one entry whose U is
                    ' 12345 shows 123.45 in decimal with DecimalPlaces 2, but 3039 in hex. Hex
                    ' adds no prefix, so a value of 16 shows as 10, which reads like a decimal
                    ' number.
                    Case ShowModeEnum.十六进制

                        Select Case DtType
                            Case DT_Type.U
                                ' Hex writes no leading zeros, so a word holding 0x00FF shows as
                                ' FF and zero shows as 0. The text length varies with the value.
                                OrigStr = Hex(WX(Addr).U)
                            Case DT_Type.S
                                ' For a negative value, Hex returns two's-complement digits at the
                                ' width of the argument's own type. For example, -1 passed as a
                                ' Short shows FFFF, and as an Integer it shows FFFFFFFF. The width
                                ' of S, D, L or Lng therefore decides how many F digits appear.
                                OrigStr = Hex(WX(Addr).S)
                            Case DT_Type.D
                                ' D goes to Hex as stored, so the DecimalPlaces given for this
                                ' entry plays no part. A D of 4660 shows 1234, because 4660 = 1 ×
                                ' 4096 + 2 × 256 + 3 × 16 + 4.
                                OrigStr = Hex(WX(Addr).D)
                            Case DT_Type.L
                                ' L and F give the same hex for one entry, because both cases pass
                                ' L. Only the decimal view tells them apart.
                                OrigStr = Hex(WX(Addr).L)
                            Case DT_Type.F
                                ' Hex of F and DF likewise takes L and Lng. Hex applied to a
                                ' Single or Double would first round it to a whole number, which
                                ' would lose the fraction and hide the stored bits.
                                OrigStr = Hex(WX(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(WX(Addr).Lng)
                            Case DT_Type.ULng
                                ' ULng goes through the same Hex call as the other cases. Hex of
                                ' zero gives 0 rather than an empty string, so an existing entry
                                ' never produces blank hex text.
                                OrigStr = Hex(WX(Addr).ULng)
                            Case DT_Type.Lng
                                ' Lng and DF print the same hex for one entry, because both cases
                                ' pass Lng.
                                OrigStr = Hex(WX(Addr).Lng)
                        End Select
                    ' The character view ignores DecimalPlaces. How many entries it joins depends
                    ' only on DtType: one for U and S, two for D, L and F, and four for DF, ULng
                    ' and Lng, with fewer at the end of the area.
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                ' One word gives two characters, with Char(1) first. U and S share
                                ' this case because the signed view does not change which
                                ' characters the word holds.
                                OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                            Case DT_Type.S
                                ' S reads the same single entry as U, so it is available even at
                                ' the last index of WX, where the wider types shorten their join.
                                OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                            Case DT_Type.D
                                ' A 32-bit value spans Addr and Addr + 1. On the last word of the
                                ' area, Addr + 1 does not exist, so only that word's two
                                ' characters are shown and nothing past the end is read.
                                If Addr < WX.Length - 1 Then
                                    ' The higher word comes first, and within each word Char(1)
                                    ' comes before Char(0). For Addr 10 the text is word 11
                                    ' Char(1), Char(0), then word 10 Char(1), Char(0).
                                    OrigStr = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    ' With WX.Length 100, Addr 98 joins entries 99 and 98. Addr 99
                                    ' fails the test and lands here, so only entry 99 is shown,
                                    ' and the text gives no sign that it was shortened.
                                    OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            ' L and F use the same two-word join as D. The character view does not
                            ' depend on the member type, only on how many words the type spans.
                            Case DT_Type.L
                                ' The test is strictly less than Length - 1, so Length - 2 is the
                                ' highest Addr that still gets the two-entry join.
                                If Addr < WX.Length - 1 Then
                                    OrigStr = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < WX.Length - 1 Then
                                    ' F at Addr 10 gives the same text as D or L at Addr 10,
                                    ' because all three join entries 11 and 10 in the same order.
                                    OrigStr = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            ' DF, ULng and Lng share the same four-word join, including the
                            ' shortened forms at the end of the area.
                            Case DT_Type.DF
                                Select Case Addr
                                    ' The 64-bit types span four words, so near the end of the
                                    ' area only the words that exist are joined. Addr = Length - 1
                                    ' gives one word, Length - 2 gives two and Length - 3 gives
                                    ' three. Select Case takes the first matching case, so Case
                                    ' Else is reached only for the other addresses, and it reads
                                    ' Addr + 3. This holds only when Addr is at most Length - 4.
                                    Case WX.Length - 1
                                        ' With WX.Length 100, Addr 99 matches this first case and
                                        ' shows a single entry. Addr 98 matches the next case and
                                        ' joins 99 and 98.
                                        OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case WX.Length - 2
                                        OrigStr = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case WX.Length - 3
                                        ' For Addr 97 of 100, this joins 99, 98 and 97, still
                                        ' highest first. That is one entry short of the full read
                                        ' that Addr 96 gets in Case Else.
                                        OrigStr = WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case Else
                                        ' Four words are joined with the highest address first,
                                        ' and each word gives Char(1) before Char(0). For Addr 20
                                        ' the order is word 23, 22, 21, then 20, which gives eight
                                        ' characters.
                                        OrigStr = WX(Addr + 3).Char(1) & WX(Addr + 3).Char(0) & WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                End Select
                            ' ULng repeats the DF Select line for line, and the member type is
                            ' never consulted in the character view. Any change to the end-of-area
                            ' handling must therefore be copied into DF, ULng and Lng alike.
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case WX.Length - 1
                                        OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case WX.Length - 2
                                        OrigStr = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case WX.Length - 3
                                        OrigStr = WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case Else
                                        OrigStr = WX(Addr + 3).Char(1) & WX(Addr + 3).Char(0) & WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                End Select
                            ' Lng is the third copy of the same four-entry join. With WX.Length
                            ' 100, only Addr 0 to 96 read four entries.
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case WX.Length - 1
                                        OrigStr = WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case WX.Length - 2
                                        OrigStr = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case WX.Length - 3
                                        OrigStr = WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                    Case Else
                                        OrigStr = WX(Addr + 3).Char(1) & WX(Addr + 3).Char(0) & WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                End Select
                        End Select
                End Select
            '*****************************************
            Case Data_Type.WY
                ' This block has the same layout as the WX block. Its end-of-area checks use
                ' WY.Length, so they follow the size of this area.
                Select Case ShowMode
                    ' As with WX, neighbouring entries and DecimalPlaces play no part in the WY
                    ' binary view. Only WY(Addr) is read.
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(WY(Addr).U)
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(WY(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(WY(Addr).D)
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(WY(Addr).L)
                            Case DT_Type.F
                                OrigStr = DEC_to_BIN(WY(Addr).L)
                            Case DT_Type.DF
                                OrigStr = DEC_to_BIN(WY(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(WY(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(WY(Addr).Lng)
                        End Select
                    ' The decimal scaling here matches WX. A ULng raw of 123456789 with
                    ' DecimalPlaces 4 gives 12345.6789 as a Double before Format.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Format(WY(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                OrigStr = Format(WY(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                OrigStr = Format(WY(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                OrigStr = Format(WY(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                ' F is passed to Format without division, so DecimalPlaces never
                                ' changes the value of WY(Addr).F itself. It only travels on to
                                ' Format.
                                OrigStr = Format(WY(Addr).F, DecimalPlaces)
                            Case DT_Type.DF
                                OrigStr = Format(WY(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                OrigStr = Format(WY(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                OrigStr = Format(WY(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' Hex text has no fixed width. A U of 255 shows FF and a U of 4096 shows 1000,
                    ' so a column of these strings lines up only if the caller pads it.
                    Case ShowModeEnum.十六进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Hex(WY(Addr).U)
                            Case DT_Type.S
                                OrigStr = Hex(WY(Addr).S)
                            Case DT_Type.D
                                OrigStr = Hex(WY(Addr).D)
                            Case DT_Type.L
                                OrigStr = Hex(WY(Addr).L)
                            Case DT_Type.F
                                OrigStr = Hex(WY(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(WY(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = Hex(WY(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = Hex(WY(Addr).Lng)
                        End Select
                    ' The WY character view makes the same joins as WX, bounded by WY.Length
                    ' instead.
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                            Case DT_Type.S
                                OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                            Case DT_Type.D
                                ' With WY.Length 1, Addr 0 is not below 0, so the Else branch runs
                                ' and only WY(0) is read.
                                If Addr < WY.Length - 1 Then
                                    OrigStr = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            Case DT_Type.L
                                If Addr < WY.Length - 1 Then
                                    OrigStr = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < WY.Length - 1 Then
                                    OrigStr = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            ' In a short area the cases fall on different addresses. If WY.Length
                            ' is 3, Case WY.Length - 3 equals 0, so Addr 0 joins entries 2, 1 and
                            ' 0, and no valid Addr reaches Case Else.
                            Case DT_Type.DF
                                Select Case Addr
                                    Case WY.Length - 1
                                        OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case WY.Length - 2
                                        OrigStr = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case WY.Length - 3
                                        OrigStr = WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case Else
                                        OrigStr = WY(Addr + 3).Char(1) & WY(Addr + 3).Char(0) & WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                End Select
                            ' If WY.Length is 2, Case WY.Length - 3 is -1 and matches no valid
                            ' Addr. Addr 0 then joins two entries and Addr 1 shows one.
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case WY.Length - 1
                                        OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case WY.Length - 2
                                        OrigStr = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case WY.Length - 3
                                        OrigStr = WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case Else
                                        OrigStr = WY(Addr + 3).Char(1) & WY(Addr + 3).Char(0) & WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                End Select
                            ' WY.Length - 4 is the highest Addr that reaches Case Else here. It
                            ' reads four entries, up to WY.Length - 1.
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case WY.Length - 1
                                        OrigStr = WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case WY.Length - 2
                                        OrigStr = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case WY.Length - 3
                                        OrigStr = WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                    Case Else
                                        OrigStr = WY(Addr + 3).Char(1) & WY(Addr + 3).Char(0) & WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                End Select
                        End Select
                End Select
            '*****************************************
            Case Data_Type.WR
                ' This block has the same layout as the WX block. Its end-of-area checks use
                ' WR.Length.
                Select Case ShowMode
                    ' The WR binary cases make the same member choices as WX. DtType only selects
                    ' which member of WR(Addr) is read.
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(WR(Addr).U)
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(WR(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(WR(Addr).D)
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(WR(Addr).L)
                            Case DT_Type.F
                                OrigStr = DEC_to_BIN(WR(Addr).L)
                            Case DT_Type.DF
                                OrigStr = DEC_to_BIN(WR(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(WR(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(WR(Addr).Lng)
                        End Select
                    ' The WR decimal view follows the same rule. A U raw of 1 gives 0.001 with
                    ' DecimalPlaces 3, and gives the raw value 1 with DecimalPlaces 0.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Format(WR(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                OrigStr = Format(WR(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                OrigStr = Format(WR(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                OrigStr = Format(WR(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                OrigStr = Format(WR(Addr).F, DecimalPlaces)
                            Case DT_Type.DF
                                OrigStr = Format(WR(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                OrigStr = Format(WR(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                OrigStr = Format(WR(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' The WR hex view uses the raw member of WR(Addr), so a U of 0 shows 0 and a U
                    ' of 10 shows A.
                    Case ShowModeEnum.十六进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Hex(WR(Addr).U)
                            Case DT_Type.S
                                OrigStr = Hex(WR(Addr).S)
                            Case DT_Type.D
                                OrigStr = Hex(WR(Addr).D)
                            Case DT_Type.L
                                OrigStr = Hex(WR(Addr).L)
                            Case DT_Type.F
                                OrigStr = Hex(WR(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(WR(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = Hex(WR(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = Hex(WR(Addr).Lng)
                        End Select
                    ' Every WR character case reads WR(Addr) itself, so Addr must be a valid index
                    ' for every DtType, not only for the wide ones.
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                            Case DT_Type.S
                                OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                            Case DT_Type.D
                                ' With WR.Length 50, Addr 48 joins entries 49 and 48, and Addr 49
                                ' shows entry 49 alone.
                                If Addr < WR.Length - 1 Then
                                    OrigStr = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            Case DT_Type.L
                                If Addr < WR.Length - 1 Then
                                    OrigStr = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < WR.Length - 1 Then
                                    OrigStr = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            ' For DF with WR.Length 50, Addrs 49, 48 and 47 take the shortened
                            ' cases and join one, two and three entries. Addr 46 and below read
                            ' four.
                            Case DT_Type.DF
                                Select Case Addr
                                    Case WR.Length - 1
                                        OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case WR.Length - 2
                                        OrigStr = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case WR.Length - 3
                                        OrigStr = WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case Else
                                        OrigStr = WR(Addr + 3).Char(1) & WR(Addr + 3).Char(0) & WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                End Select
                            ' For ULng, WR.Length - 3 joins three entries: Addr + 2, Addr + 1 and
                            ' Addr, which end exactly at the last index.
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case WR.Length - 1
                                        OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case WR.Length - 2
                                        OrigStr = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case WR.Length - 3
                                        OrigStr = WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case Else
                                        OrigStr = WR(Addr + 3).Char(1) & WR(Addr + 3).Char(0) & WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                End Select
                            ' Lng uses the same four shapes as DF and ULng, so the text for one WR
                            ' address is the same for all three types.
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case WR.Length - 1
                                        OrigStr = WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case WR.Length - 2
                                        OrigStr = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case WR.Length - 3
                                        OrigStr = WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                    Case Else
                                        OrigStr = WR(Addr + 3).Char(1) & WR(Addr + 3).Char(0) & WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                End Select
                        End Select
                End Select
            '*****************************************
            Case Data_Type.WHR
                ' This block has the same layout as the WX block. Its end-of-area checks use
                ' WHR.Length.
                Select Case ShowMode
                    ' The WHR binary view reads only WHR(Addr) and passes the chosen member to
                    ' DEC_to_BIN unscaled.
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(WHR(Addr).U)
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(WHR(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(WHR(Addr).D)
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(WHR(Addr).L)
                            Case DT_Type.F
                                OrigStr = DEC_to_BIN(WHR(Addr).L)
                            Case DT_Type.DF
                                OrigStr = DEC_to_BIN(WHR(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(WHR(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(WHR(Addr).Lng)
                        End Select
                    ' Scaling works on the member's value, not its digits. WHR(Addr).L holding 999
                    ' with DecimalPlaces 2 gives 9.99, and holding 1000 gives 10.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Format(WHR(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                OrigStr = Format(WHR(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                OrigStr = Format(WHR(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                OrigStr = Format(WHR(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                OrigStr = Format(WHR(Addr).F, DecimalPlaces)
                            Case DT_Type.DF
                                OrigStr = Format(WHR(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                OrigStr = Format(WHR(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                OrigStr = Format(WHR(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' The WHR hex view shows each member as stored. Any scaling seen in the
                    ' decimal view is absent here.
                    Case ShowModeEnum.十六进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Hex(WHR(Addr).U)
                            Case DT_Type.S
                                OrigStr = Hex(WHR(Addr).S)
                            Case DT_Type.D
                                OrigStr = Hex(WHR(Addr).D)
                            Case DT_Type.L
                                OrigStr = Hex(WHR(Addr).L)
                            Case DT_Type.F
                                OrigStr = Hex(WHR(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(WHR(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = Hex(WHR(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = Hex(WHR(Addr).Lng)
                        End Select
                    ' For U and S the text comes from WHR(Addr) alone, so these two types work
                    ' unchanged at the last index.
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                            Case DT_Type.S
                                OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                            Case DT_Type.D
                                ' The strict test lets WHR.Length - 2 join two entries. At
                                ' WHR.Length - 1 the read stays inside the area.
                                If Addr < WHR.Length - 1 Then
                                    OrigStr = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            Case DT_Type.L
                                If Addr < WHR.Length - 1 Then
                                    OrigStr = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < WHR.Length - 1 Then
                                    OrigStr = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            ' The first matching Case wins. With WHR.Length 4, Addr 3 shows one
                            ' entry, 2 shows two, 1 shows three, and only Addr 0 reaches Case
                            ' Else.
                            Case DT_Type.DF
                                Select Case Addr
                                    Case WHR.Length - 1
                                        OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case WHR.Length - 2
                                        OrigStr = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case WHR.Length - 3
                                        OrigStr = WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case Else
                                        OrigStr = WHR(Addr + 3).Char(1) & WHR(Addr + 3).Char(0) & WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End Select
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case WHR.Length - 1
                                        OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case WHR.Length - 2
                                        OrigStr = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case WHR.Length - 3
                                        OrigStr = WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case Else
                                        OrigStr = WHR(Addr + 3).Char(1) & WHR(Addr + 3).Char(0) & WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End Select
                            ' Lng is handled the same way as DF and ULng. The joined text carries
                            ' no marker of how many entries went into it.
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case WHR.Length - 1
                                        OrigStr = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case WHR.Length - 2
                                        OrigStr = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case WHR.Length - 3
                                        OrigStr = WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                    Case Else
                                        OrigStr = WHR(Addr + 3).Char(1) & WHR(Addr + 3).Char(0) & WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End Select
                        End Select
                End Select
            '*****************************************
            Case Data_Type.WS
                ' This block has the same layout as the WX block. Its end-of-area checks use
                ' WS.Length.
                Select Case ShowMode
                    ' In WS, too, the binary text comes from one member of WS(Addr), with no
                    ' scaling.
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(WS(Addr).U)
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(WS(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(WS(Addr).D)
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(WS(Addr).L)
                            Case DT_Type.F
                                OrigStr = DEC_to_BIN(WS(Addr).L)
                            Case DT_Type.DF
                                OrigStr = DEC_to_BIN(WS(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(WS(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(WS(Addr).Lng)
                        End Select
                    ' For integer members, each step of DecimalPlaces changes the shown value
                    ' tenfold. A raw 500 gives 500, 50 and 5 for DecimalPlaces 0, 1 and 2.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Format(WS(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                OrigStr = Format(WS(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                OrigStr = Format(WS(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                OrigStr = Format(WS(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                OrigStr = Format(WS(Addr).F, DecimalPlaces)
                            Case DT_Type.DF
                                OrigStr = Format(WS(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                OrigStr = Format(WS(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                OrigStr = Format(WS(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' WS hex uses Hex on the raw member, so a value of 4660 shows as 1234, the
                    ' same digits a decimal 1234 would show.
                    Case ShowModeEnum.十六进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Hex(WS(Addr).U)
                            Case DT_Type.S
                                OrigStr = Hex(WS(Addr).S)
                            Case DT_Type.D
                                OrigStr = Hex(WS(Addr).D)
                            Case DT_Type.L
                                OrigStr = Hex(WS(Addr).L)
                            Case DT_Type.F
                                OrigStr = Hex(WS(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(WS(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = Hex(WS(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = Hex(WS(Addr).Lng)
                        End Select
                    ' The WS character view puts the highest index first, as in WX.
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                            Case DT_Type.S
                                OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                            Case DT_Type.D
                                ' With WS.Length 10, Addr 8 joins entries 9 and 8, and Addr 9
                                ' shows entry 9 alone.
                                If Addr < WS.Length - 1 Then
                                    OrigStr = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            Case DT_Type.L
                                If Addr < WS.Length - 1 Then
                                    OrigStr = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < WS.Length - 1 Then
                                    OrigStr = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            ' For DF with WS.Length 10, Addr 6 is the last full four-entry read
                            ' (9, 8, 7, 6). Addr 7 joins three entries.
                            Case DT_Type.DF
                                Select Case Addr
                                    Case WS.Length - 1
                                        OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case WS.Length - 2
                                        OrigStr = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case WS.Length - 3
                                        OrigStr = WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case Else
                                        OrigStr = WS(Addr + 3).Char(1) & WS(Addr + 3).Char(0) & WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                End Select
                            ' ULng in WS takes the same four shapes as DF. Only the number of
                            ' entries left before WS.Length decides which shape is used.
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case WS.Length - 1
                                        OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case WS.Length - 2
                                        OrigStr = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case WS.Length - 3
                                        OrigStr = WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case Else
                                        OrigStr = WS(Addr + 3).Char(1) & WS(Addr + 3).Char(0) & WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                End Select
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case WS.Length - 1
                                        OrigStr = WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case WS.Length - 2
                                        OrigStr = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case WS.Length - 3
                                        OrigStr = WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                    Case Else
                                        OrigStr = WS(Addr + 3).Char(1) & WS(Addr + 3).Char(0) & WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                End Select
                        End Select
                End Select
            '*****************************************
            Case Data_Type.DT
                ' This block has the same layout as the WX block. Its end-of-area checks use
                ' DT.Length.
                Select Case ShowMode
                    ' As in every word area, the DT binary view reads no neighbour of DT(Addr).
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(DT(Addr).U)
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(DT(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(DT(Addr).D)
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(DT(Addr).L)
                            Case DT_Type.F
                                OrigStr = DEC_to_BIN(DT(Addr).L)
                            Case DT_Type.DF
                                OrigStr = DEC_to_BIN(DT(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(DT(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(DT(Addr).Lng)
                        End Select
                    ' The ^ operator makes the divisor a Double, so Format receives a Double even
                    ' for integer members. An S raw of 7 with DecimalPlaces 1 gives 0.7.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Format(DT(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                OrigStr = Format(DT(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                OrigStr = Format(DT(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                OrigStr = Format(DT(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                OrigStr = Format(DT(Addr).F, DecimalPlaces)
                            Case DT_Type.DF
                                OrigStr = Format(DT(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                OrigStr = Format(DT(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                OrigStr = Format(DT(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' The DT hex view shows raw members. F shows the digits of L, and DF shows the
                    ' digits of Lng.
                    Case ShowModeEnum.十六进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Hex(DT(Addr).U)
                            Case DT_Type.S
                                OrigStr = Hex(DT(Addr).S)
                            Case DT_Type.D
                                OrigStr = Hex(DT(Addr).D)
                            Case DT_Type.L
                                OrigStr = Hex(DT(Addr).L)
                            Case DT_Type.F
                                OrigStr = Hex(DT(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(DT(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = Hex(DT(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = Hex(DT(Addr).Lng)
                        End Select
                    ' The DT character view needs only DT(Addr) for U and S. The wider types add
                    ' entries above Addr.
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                            Case DT_Type.S
                                OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                            Case DT_Type.D
                                ' With DT.Length 2, Addr 0 joins entries 1 and 0, and Addr 1 shows
                                ' entry 1 alone.
                                If Addr < DT.Length - 1 Then
                                    OrigStr = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            Case DT_Type.L
                                If Addr < DT.Length - 1 Then
                                    OrigStr = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < DT.Length - 1 Then
                                    OrigStr = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            ' With DT.Length 5, Addr 1 reaches Case Else and joins 4, 3, 2 and 1.
                            ' Addr 2 matches DT.Length - 3 and joins 4, 3 and 2.
                            Case DT_Type.DF
                                Select Case Addr
                                    Case DT.Length - 1
                                        OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case DT.Length - 2
                                        OrigStr = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case DT.Length - 3
                                        OrigStr = DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case Else
                                        OrigStr = DT(Addr + 3).Char(1) & DT(Addr + 3).Char(0) & DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                End Select
                            ' ULng in DT uses the same Case order as DF. Because the Case values
                            ' are compared against Addr from the top, the one-entry form is always
                            ' tested first.
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case DT.Length - 1
                                        OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case DT.Length - 2
                                        OrigStr = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case DT.Length - 3
                                        OrigStr = DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case Else
                                        OrigStr = DT(Addr + 3).Char(1) & DT(Addr + 3).Char(0) & DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                End Select
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case DT.Length - 1
                                        OrigStr = DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case DT.Length - 2
                                        OrigStr = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case DT.Length - 3
                                        OrigStr = DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                    Case Else
                                        OrigStr = DT(Addr + 3).Char(1) & DT(Addr + 3).Char(0) & DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                End Select
                        End Select
                End Select
            '*****************************************
            Case Data_Type.WL
                ' This block has the same layout as the WX block. Its end-of-area checks use
                ' WL.Length.
                Select Case ShowMode
                    ' The WL binary view passes the chosen member of WL(Addr) to DEC_to_BIN
                    ' unscaled, and reads no other entry.
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(WL(Addr).U)
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(WL(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(WL(Addr).D)
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(WL(Addr).L)
                            Case DT_Type.F
                                OrigStr = DEC_to_BIN(WL(Addr).L)
                            Case DT_Type.DF
                                OrigStr = DEC_to_BIN(WL(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(WL(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(WL(Addr).Lng)
                        End Select
                    ' The WL decimal view works the same way. A ULng raw of 25 with DecimalPlaces
                    ' 1 gives 2.5.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Format(WL(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                OrigStr = Format(WL(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                OrigStr = Format(WL(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                OrigStr = Format(WL(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                OrigStr = Format(WL(Addr).F, DecimalPlaces)
                            Case DT_Type.DF
                                OrigStr = Format(WL(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                OrigStr = Format(WL(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                OrigStr = Format(WL(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' WL hex has no fixed width and no prefix, so 1A and 1A0 differ by one
                    ' character and a factor of 16.
                    Case ShowModeEnum.十六进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Hex(WL(Addr).U)
                            Case DT_Type.S
                                OrigStr = Hex(WL(Addr).S)
                            Case DT_Type.D
                                OrigStr = Hex(WL(Addr).D)
                            Case DT_Type.L
                                OrigStr = Hex(WL(Addr).L)
                            Case DT_Type.F
                                OrigStr = Hex(WL(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(WL(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = Hex(WL(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = Hex(WL(Addr).Lng)
                        End Select
                    ' The WL character view is bounded by WL.Length, and each word contributes
                    ' Char(1) before Char(0).
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                            Case DT_Type.S
                                OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                            Case DT_Type.D
                                ' The WL two-entry join applies for Addr up to WL.Length - 2.
                                ' WL.Length - 1 falls back to one entry.
                                If Addr < WL.Length - 1 Then
                                    OrigStr = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            Case DT_Type.L
                                If Addr < WL.Length - 1 Then
                                    OrigStr = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < WL.Length - 1 Then
                                    OrigStr = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            ' For DF in WL, Addr WL.Length - 4 still reads four entries. WL.Length
                            ' - 3 is the first Addr that shortens.
                            Case DT_Type.DF
                                Select Case Addr
                                    Case WL.Length - 1
                                        OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case WL.Length - 2
                                        OrigStr = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case WL.Length - 3
                                        OrigStr = WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case Else
                                        OrigStr = WL(Addr + 3).Char(1) & WL(Addr + 3).Char(0) & WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                End Select
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case WL.Length - 1
                                        OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case WL.Length - 2
                                        OrigStr = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case WL.Length - 3
                                        OrigStr = WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case Else
                                        OrigStr = WL(Addr + 3).Char(1) & WL(Addr + 3).Char(0) & WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                End Select
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case WL.Length - 1
                                        OrigStr = WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case WL.Length - 2
                                        OrigStr = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case WL.Length - 3
                                        OrigStr = WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                    Case Else
                                        OrigStr = WL(Addr + 3).Char(1) & WL(Addr + 3).Char(0) & WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                End Select
                        End Select
                End Select
            '*****************************************
            Case Data_Type.LW
                ' This block has the same layout as the WX block. Its end-of-area checks use
                ' LW.Length.
                Select Case ShowMode
                    ' The LW binary view is the last word-area copy of the same member choices. F
                    ' reads L, and DF reads Lng.
                    Case ShowModeEnum.二进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = DEC_to_BIN(LW(Addr).U)
                            Case DT_Type.S
                                OrigStr = DEC_to_BIN(LW(Addr).S)
                            Case DT_Type.D
                                OrigStr = DEC_to_BIN(LW(Addr).D)
                            Case DT_Type.L
                                OrigStr = DEC_to_BIN(LW(Addr).L)
                            Case DT_Type.F
                                OrigStr = DEC_to_BIN(LW(Addr).L)
                            Case DT_Type.DF
                                OrigStr = DEC_to_BIN(LW(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = DEC_to_BIN(LW(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = DEC_to_BIN(LW(Addr).Lng)
                        End Select
                    ' The LW decimal view divides integer members. A D raw of 12 with
                    ' DecimalPlaces 2 gives 0.12.
                    Case ShowModeEnum.十进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Format(LW(Addr).U / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.S
                                OrigStr = Format(LW(Addr).S / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.D
                                OrigStr = Format(LW(Addr).D / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.L
                                OrigStr = Format(LW(Addr).L / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.F
                                OrigStr = Format(LW(Addr).F, DecimalPlaces)
                            Case DT_Type.DF
                                OrigStr = Format(LW(Addr).DF, DecimalPlaces)
                            Case DT_Type.ULng
                                OrigStr = Format(LW(Addr).ULng / (10 ^ DecimalPlaces), DecimalPlaces)
                            Case DT_Type.Lng
                                OrigStr = Format(LW(Addr).Lng / (10 ^ DecimalPlaces), DecimalPlaces)
                        End Select
                    ' LW hex shows raw members, so for the same entry the hex text stays the same
                    ' whatever DecimalPlaces is.
                    Case ShowModeEnum.十六进制
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = Hex(LW(Addr).U)
                            Case DT_Type.S
                                OrigStr = Hex(LW(Addr).S)
                            Case DT_Type.D
                                OrigStr = Hex(LW(Addr).D)
                            Case DT_Type.L
                                OrigStr = Hex(LW(Addr).L)
                            Case DT_Type.F
                                OrigStr = Hex(LW(Addr).L)
                            Case DT_Type.DF
                                OrigStr = Hex(LW(Addr).Lng)
                            Case DT_Type.ULng
                                OrigStr = Hex(LW(Addr).ULng)
                            Case DT_Type.Lng
                                OrigStr = Hex(LW(Addr).Lng)
                        End Select
                    ' The LW character view joins entries from the highest index down, as in all
                    ' the other word areas.
                    Case ShowModeEnum.字符
                        Select Case DtType
                            Case DT_Type.U
                                OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                            Case DT_Type.S
                                OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                            Case DT_Type.D
                                If Addr < LW.Length - 1 Then
                                    OrigStr = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            Case DT_Type.L
                                If Addr < LW.Length - 1 Then
                                    OrigStr = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            Case DT_Type.F
                                If Addr < LW.Length - 1 Then
                                    OrigStr = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            ' For DF with LW.Length 8, Addr 4 reads 7, 6, 5 and 4, and Addr 5
                            ' reads 7, 6 and 5.
                            Case DT_Type.DF
                                Select Case Addr
                                    Case LW.Length - 1
                                        OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case LW.Length - 2
                                        OrigStr = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case LW.Length - 3
                                        OrigStr = LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case Else
                                        OrigStr = LW(Addr + 3).Char(1) & LW(Addr + 3).Char(0) & LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                End Select
                            Case DT_Type.ULng
                                Select Case Addr
                                    Case LW.Length - 1
                                        OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case LW.Length - 2
                                        OrigStr = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case LW.Length - 3
                                        OrigStr = LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case Else
                                        OrigStr = LW(Addr + 3).Char(1) & LW(Addr + 3).Char(0) & LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                End Select
                            Case DT_Type.Lng
                                Select Case Addr
                                    Case LW.Length - 1
                                        OrigStr = LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case LW.Length - 2
                                        OrigStr = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case LW.Length - 3
                                        OrigStr = LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                    Case Else
                                        OrigStr = LW(Addr + 3).Char(1) & LW(Addr + 3).Char(0) & LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                End Select
                        End Select
                End Select

            '*****************************************
            Case Data_Type.T_SV
                ' In the T and C branches DtType is never consulted. Only the named member of
                ' T(Addr) or C(Addr) is read, whatever DtType says.
                Select Case ShowMode
                    ' Timers have no character view. This empty case leaves the text as "N/a".
                    Case ShowModeEnum.字符
                    Case ShowModeEnum.二进制
                        ' The binary view shows SV unscaled. An SV that reads 1.5 in decimal with
                        ' DecimalPlaces 3 reaches DEC_to_BIN as 1500.
                        OrigStr = DEC_to_BIN(T(Addr).SV)
                    Case ShowModeEnum.十进制
                        ' Timer values are scaled like the integer word types. An SV of 1500 with
                        ' DecimalPlaces 3 becomes 1.5 before Format.
                        OrigStr = Format(T(Addr).SV / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case ShowModeEnum.十六进制
                        ' Hex shows SV unscaled too, so an SV of 1500 gives 5DC, since 1500 = 5 ×
                        ' 256 + 13 × 16 + 12.
                        OrigStr = Hex(T(Addr).SV)
                End Select
            '*****************************************
            Case Data_Type.T_EV
                ' The timer's EV follows the same rules as SV: no character view, and the decimal
                ' view is divided by 10 ^ DecimalPlaces.
                Select Case ShowMode
                    ' The empty 字符 case assigns nothing. A ShowMode matched by no case would leave
                    ' N/a in the same way.
                    Case ShowModeEnum.字符
                    Case ShowModeEnum.二进制
                        OrigStr = DEC_to_BIN(T(Addr).EV)
                    Case ShowModeEnum.十进制
                        ' An EV of 42 with DecimalPlaces 0 gives 42, and with DecimalPlaces 2
                        ' gives 0.42.
                        OrigStr = Format(T(Addr).EV / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case ShowModeEnum.十六进制
                        OrigStr = Hex(T(Addr).EV)
                End Select
            '*****************************************
            Case Data_Type.C_SV
                ' Counter SV follows the timer rules. The character view stays "N/a", and a
                ' decimal SV of 250 with DecimalPlaces 1 becomes 25.
                Select Case ShowMode
                    Case ShowModeEnum.字符
                    Case ShowModeEnum.二进制
                        ' C_SV reads the SV member of C(Addr), and only the decimal view below
                        ' divides it by 10 ^ DecimalPlaces.
                        OrigStr = DEC_to_BIN(C(Addr).SV)
                    Case ShowModeEnum.十进制
                        OrigStr = Format(C(Addr).SV / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case ShowModeEnum.十六进制
                        OrigStr = Hex(C(Addr).SV)
                End Select
            '*****************************************
            Case Data_Type.C_EV
                ' Counter EV follows the same rules as counter SV.
                Select Case ShowMode
                    Case ShowModeEnum.字符
                    Case ShowModeEnum.二进制
                        OrigStr = DEC_to_BIN(C(Addr).EV)
                    Case ShowModeEnum.十进制
                        ' C_EV scales in the same way. An EV of 7 with DecimalPlaces 1 gives 0.7.
                        OrigStr = Format(C(Addr).EV / (10 ^ DecimalPlaces), DecimalPlaces)
                    Case ShowModeEnum.十六进制
                        OrigStr = Hex(C(Addr).EV)
                End Select
            '*****************************************
            Case Data_Type.EncoderPos
                ' The card is only read while Wmx_ControlerBase.Enable is True; otherwise the text
                ' stays "N/a". Encoder is indexed by Addr directly, without the Mod 100 that the
                ' axis entries apply.
                If Wmx_ControlerBase.Enable Then

                    ' EncoderPos is formatted without division by 10 ^ DecimalPlaces, unlike the
                    ' word areas. ShowMode and DtType are ignored, so a 十六进制 or 字符 request still
                    ' yields Format output.
                    OrigStr = Format(Wmx_ControlerBase.Card.Encoder(Addr).EncoderPos, DecimalPlaces)
                End If
            '*****************************************
            Case Data_Type.Axis_Position
                ' When the controller is not enabled, no axis is read and the text stays "N/a".
                If Wmx_ControlerBase.Enable Then

                    ' Only the last two decimal digits of Addr pick the axis, so Addr 305 and Addr
                    ' 5 both read axis 5. Values are not divided by 10 ^ DecimalPlaces.
                    OrigStr = Format(Wmx_ControlerBase.Card.Axis(Addr Mod 100).Position, DecimalPlaces)
                End If
            '*****************************************
            Case Data_Type.Axis_Encoder
                ' Enable is read on every call. The same Addr can therefore give N/a on one call
                ' and an encoder position on the next, depending on Enable at that moment.
                If Wmx_ControlerBase.Enable Then

                    ' The encoder position uses the same Addr Mod 100 axis selection as Position
                    ' above.
                    OrigStr = Format(Wmx_ControlerBase.Card.Axis(Addr Mod 100).EncoderPos, DecimalPlaces)
                End If
            '*****************************************
            Case Data_Type.Axis_Current_Speed
                ' Addr 100 and Addr 0 read the same axis, since 100 Mod 100 is 0. ShowMode and
                ' DtType are ignored here as in the other axis branches.
                If Wmx_ControlerBase.Enable Then

                    ' The current speed uses the same Addr Mod 100 axis selection. It is formatted
                    ' as read, without scaling.
                    OrigStr = Format(Wmx_ControlerBase.Card.Axis(Addr Mod 100).Current_Speed, DecimalPlaces)
                End If
            '*****************************************
            Case Data_Type.Max
                ' Max limits are read from SaveBase as consecutive 8-byte Doubles starting at byte
                ' 323164, so Addr 3 reads from 323164 + 3 × 8 = 323188. The Min table starts
                ' 847444 − 323164 = 524280 bytes later, which is 65535 × 8. A Max Addr of 65535 or
                ' more therefore reads from the Min table, so Addr must stay in 0 .. 65534 here.
                OrigStr = (Format(SaveBase.ReadDouble(ResourceService.SaveBase.Max_No + Addr * 8), DecimalPlaces))
            '*****************************************
            Case Data_Type.Min
                ' Min limits use the same 8-byte stride from byte 847444, so Addr 2 reads from
                ' 847444 + 16 = 847460. Like Max, the stored value is already a Double, so it is
                ' not divided by 10 ^ DecimalPlaces; DecimalPlaces only reaches Format.
                OrigStr = (Format(SaveBase.ReadDouble(ResourceService.SaveBase.Min_No + Addr * 8), DecimalPlaces))
            '*****************************************
        End Select

        ' This string is filled only when OrigStr contains a double quote. When it contains none,
        ' OrigStr is returned as it is.
        Dim StringText As String = ""

        'Replace double quotation mark
        If OrigStr.Contains("""") Then
            ' Each ASCII double quote (U+0022) becomes ChrW(8221), the right double quotation mark
            ' U+201D. All other characters are copied unchanged, so A"B becomes A”B.
            For i As Integer = 0 To OrigStr.Length - 1 Step 1
                ' Each character is taken as a one-character Substring and compared with a string
                ' holding one double quote. Contains has already found a quote, so OrigStr is at
                ' least one character long and the loop runs at least once. For the text 2"3 the
                ' loop sees 2, then the quote, then 3.
                If OrigStr.Substring(i, 1) = """" Then
                    ' ChrW takes the code point as an Integer and gives one character, so each
                    ' quote adds exactly one character to StringText.
                    StringText = StringText & ChrW(8221)
                Else
                    ' Characters other than U+0022 are appended as they are, including any
                    ' quote-like marks already present. For 2"3, this branch appends 2 and then 3
                    ' around the replaced quote.
                    StringText = StringText & OrigStr.Substring(i, 1)
                End If
            Next
            ' Each quote is swapped one for one, so the result has the same length as OrigStr.
            Return StringText
        End If

        ' This is reached when OrigStr holds no double quote, including the "N/a" default.
        Return OrigStr

    End Function

#End Region

End Class
End Namespace
