Imports System.Data.SqlClient
Imports MotionAPI
Imports Garretor.APP
Imports Garretor.Vision
Imports Garretor.Motion.TrajectoryPlanning
Imports System.Collections.Generic
Imports Garretor.Motion.Helpers

Namespace GALVANO
Partial Public Class DisControl
    Inherits UserControl

    ''' <summary>
    ''' This validates the command table in DotTableDataGridView row by row and returns True when
    ''' every row passes. At the first broken rule it stops, puts the message in Str, shows it in a
    ''' message box when ALM is True, and returns False. Str is not written on success.
    ''' </summary>
    Private Function Conti_Checked(ByVal ALM As Boolean, ByRef Str As String) As Boolean
        ' lp holds the end point of the last start or path command in the current dispensing
        ' block, so a three-point arc can be checked from where the path actually is. Weld_ON is
        ' True between a DJ_Start and the next DJ_End.
        Dim lp As New BaseStructure.XYPosition, RL As New BaseStructure.XYPosition, EP As New BaseStructure.XYPosition, Weld_ON As Boolean
        ' These hold the current row cast to its command type. Each case assigns its variable
        ' before reading it, so a value left from an earlier row is never used for the row being
        ' checked.
        Dim DJ_Start1 As Dispensing.DJ_Start, DJ_Line1 As Dispensing.DJ_Line, DJ_Lines1 As Dispensing.DJ_Lines,
            DJ_GroupLine1 As Dispensing.DJ_GroupLine
        ' A_arc is passed to GetCenter together with the three arc points. Only GetCenter's
        ' Boolean result is used by the checks below.
        Dim DJ_Arc_Pass1 As Dispensing.DJ_Arc_Pass, DJ_Arc_Cen1 As Dispensing.DJ_Arc_Cen,
            DJ_Curve1 As Dispensing.DJ_Curve, A_arc As BaseStructure.ArcPass
        ' Old_Num and Old_End_Num pair array start and end rows by Num, and Old_DJSub and
        ' Old_DJSubEnd do the same for subroutine blocks.
        Dim Old_Num As New List(Of Dispensing.DJ_Array)
        Dim Old_End_Num As New List(Of Dispensing.DJ_ArrayEnd)
        ' Old_DJSub and Old_DJSubEnd are filled only in the DJ_Init case and, unlike Old_Num, are
        ' not cleared there. They still start empty, because they are created on each call and the
        ' DJ_Init passes run only for row 0.
        Dim Old_DJSub As New List(Of Dispensing.DJ_Sub)
        Dim Old_DJSubEnd As New List(Of Dispensing.DJ_SubEnd)
        ' Every Throw below, and any exception raised by parsing, GetCenter or a cast, ends in the
        ' Catch at the bottom. The function therefore reports failure through its return value and
        ' Str instead of throwing to the caller.
        Try
            ' The language setting only picks the message text here. An empty table is rejected
            ' the same way in either language.
            If Language.SysLanguage = Language.LanguageEnum.英文 Then
                ' An empty table is rejected before parsing, so obj below always has at least one
                ' element and obj(0) can be read.
                If DotTableDataGridView.Rows.Count = 0 Then
                    ' This is thrown inside the Try, so the Catch turns it into Str and a False
                    ' return like any other broken rule.
                    Throw New ArgumentException("Please First Set Dispense Content")
                End If
            Else
                If DotTableDataGridView.Rows.Count = 0 Then
                    Throw New ArgumentException("请先设置点胶内容")
                End If
            End If

            ' There is one parsed command per grid row, index for index, so c1 below is also the
            ' zero-based grid row. Messages report that zero-based index, so the first row shows
            ' as Line0.
            Dim obj(DotTableDataGridView.Rows.Count - 1) As Object
            ' Each row fills one slot, in order. A row whose text does not become a known command
            ' object fails either through an exception raised here, or in Case Else when the value
            ' returned matches no command type.
            For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
                ' The command text is read from the second column. Any exception thrown while
                ' parsing lands in the Catch below and is reported the same way as a broken rule.
                obj(i) = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(i).Cells(1).Value, Dis)
            Next

            ' The two branches below hold parallel checks with messages in each language. A check
            ' changed in one has a twin in the other branch.
            If Language.SysLanguage = Language.LanguageEnum.英文 Then
                ' The rows are walked once, top to bottom, and Weld_ON and lp carry from row to
                ' row. A rule about an open block therefore depends on every DJ_Start and DJ_End
                ' above the row, so moving rows changes which rules apply.
                For c1 = 0 To obj.Length - 1
                    ' Row 0 must be the initialisation command. Every later case is reached only
                    ' at c1 >= 1, so the obj(c1 - 1) lookups in the array and sub cases never go
                    ' below index 0.
                    If c1 = 0 And Not TypeOf obj(c1) Is Dispensing.DJ_Init Then
                        ' Row 0 is tested before the Select, so a table that starts with any other
                        ' command fails here even if that row would pass its own case.
                        Throw New ArgumentException($"Line{c1} Is not the Initialization Command")
                    End If

                    ' Cases are tested top to bottom and the first true one runs. A row whose
                    ' parsed value matches none of the types, including Nothing, falls to Case
                    ' Else and is rejected.
                    Select Case True
                        ' Only row 0 can reach the passes below, because a DJ_Init on any later
                        ' row throws at the next test.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Init
                            ' A second DJ_Init anywhere after row 0 is rejected.
                            If c1 > 0 Then
                                Throw New ArgumentException($"Line{c1} Is not the Initialization Command")
                            End If
                            ' The whole-table passes for arrays and subroutines run here, once,
                            ' while row 0 is handled. Their errors are therefore reported before
                            ' any per-row check of later rows.
                            Old_Num.Clear()
                            ' Clearing both lists before the passes gives the counts and duplicate
                            ' tests a clean start for the whole table.
                            Old_End_Num.Clear()
                            ' End markers are gathered first so that each DJ_Array found in the
                            ' next pass can look up the row of its matching end by Num.
                            For i = 1 To obj.Length - 1
                                ' Row 0 is the DJ_Init, so the scan starts at 1. Every DJ_ArrayEnd
                                ' in the table is collected before any DJ_Array is examined.
                                If TypeOf obj(i) Is Dispensing.DJ_ArrayEnd Then
                                    Dim DJ_ArrayEnd2 As Dispensing.DJ_ArrayEnd = DirectCast(obj(i), Dispensing.DJ_ArrayEnd)
                                    For k = 0 To Old_End_Num.Count - 1
                                        ' Two DJ_ArrayEnd rows with the same Num are rejected.
                                        If Old_End_Num(k).Num = DJ_ArrayEnd2.Num Then
                                            ' Only Num is compared, so a repeated end is caught at
                                            ' its second occurrence. For example, Num 1 on rows 4
                                            ' and 9 throws with row 9.
                                            Throw New ArgumentException($"Line{i} The Elements In Array AreNot Coincident")
                                        End If
                                    Next
                                    ' PosNum records the row index of this end marker, and the
                                    ' pairing below copies it into the start's EndPosNum.
                                    DJ_ArrayEnd2.PosNum = i
                                    ' PosNum is set before the Add, so the entry in Old_End_Num
                                    ' carries the row index that the pairing loop below copies
                                    ' into EndPosNum. For example, an end with Num 2 on row 15 is
                                    ' stored with PosNum 15.
                                    Old_End_Num.Add(DJ_ArrayEnd2)
                                End If
                            Next
                            ' Starts are matched in table order, and pairing is by Num only. This
                            ' pass never compares rows, so a start's end may lie above or below
                            ' it.
                            For i As Long = 1 To obj.Length - 1
                                If TypeOf obj(i) Is Dispensing.DJ_Array Then
                                    Dim DJ_Array2 As Dispensing.DJ_Array = DirectCast(obj(i), Dispensing.DJ_Array)
                                    For k = 0 To Old_Num.Count - 1
                                        ' Two DJ_Array rows with the same Num are rejected.
                                        If Old_Num(k).Num = DJ_Array2.Num Then
                                            ' For example, starts with Num 2 on rows 3 and 11
                                            ' throw at row 11, before any end lookup is made for
                                            ' that start.
                                            Throw New ArgumentException($"Line{i} The Elements In Array Are Not Coincident")
                                        End If
                                    Next
                                    ' With N end markers at most N array starts are allowed. For
                                    ' example, with 2 ends the third DJ_Array found throws here,
                                    ' before its end is looked up.
                                    If Old_Num.Count >= Old_End_Num.Count Then
                                        ' Row i is that of the surplus start, the first one found
                                        ' beyond the number of end markers.
                                        Throw New ArgumentException($"Line{i} Redundant Array Points")
                                    End If
                                    If Old_End_Num.Count > 0 Then
                                        ' The search throws only after the last end marker has
                                        ' been compared without a match, so a start whose Num has
                                        ' no end is rejected.
                                        For k = 0 To Old_End_Num.Count - 1
                                            If Old_End_Num(k).Num = DJ_Array2.Num Then
                                                ' For example, take ends with Num 1 on row 8 and Num
                                                ' 2 on row 15, and a DJ_Array with Num 2 on row 10.
                                                ' The first comparison fails at k = 0, which is not
                                                ' the last index, so nothing is thrown. The second
                                                ' matches, and the start gets EndPosNum 15.
                                                DJ_Array2.EndPosNum = Old_End_Num(k).PosNum
                                                Exit For
                                            Else
                                                If k = Old_End_Num.Count - 1 Then
                                                    ' k reaches Count - 1 here only when no earlier end
                                                    ' matched, because a match leaves the loop through
                                                    ' Exit For.
                                                    Throw New ArgumentException($"Line{i} Array No End Point")
                                                End If
                                            End If
                                        Next
                                    Else
                                        Throw New ArgumentException($"Line{i} Array No End Point")
                                    End If
                                    ' PosNum and EndPosNum together give the row span that the
                                    ' overlap tests below compare, for example 10 and 15 in the
                                    ' pairing example above.
                                    DJ_Array2.PosNum = i
                                    ' Each count is lowered by one on the parsed object once its
                                    ' pairing is accepted, so a count of 3 reads as 2 from here
                                    ' on.
                                    DJ_Array2.X_Count -= 1
                                    DJ_Array2.Y_Count -= 1
                                    DJ_Array2.Z_Count -= 1
                                    ' Only accepted starts are added, so Old_Num.Count equals the
                                    ' number of pairs found so far. That count feeds the surplus
                                    ' test for the next DJ_Array.
                                    Old_Num.Add(DJ_Array2)
                                End If
                            Next
                            ' This is reached only when every start found its end, so a mismatch
                            ' here means more end markers than starts, for example 3 ends and 2
                            ' starts.
                            If Old_Num.Count <> Old_End_Num.Count Then
                                ' For example, ends with Num 1, 2 and 3 and starts with Num 1 and
                                ' 2 pass the loop above, then fail here with 2 against 3.
                                Throw New ArgumentException("The Elements In Array Are Not Coincident")
                            End If

                            ' Each pair of arrays is compared twice, once with the other array
                            ' listed before i1 and once after. Both the If and the ElseIf test are
                            ' therefore applied to every pair in both orders.
                            If Old_Num.Count > 1 Then
                                For i1 = 0 To Old_Num.Count - 1
                                    If i1 > 0 Then
                                        ' Old_Num is filled in row order, so every array listed
                                        ' before i1 starts on an earlier row, and for these pairs
                                        ' it is the ElseIf that decides.
                                        For i2 = 0 To i1 - 1
                                            ' The If rejects an array that starts before the other
                                            ' and ends strictly between the other's start and end
                                            ' rows. For example, rows 2–8 against rows 5–10 throws.
                                            ' Rows 2–12 against 5–10 (nested) passes, and so does
                                            ' 2–4 against 5–10
                                            ' (disjoint). The ElseIf applies when this array
                                            ' starts after the other one.
                                            If (Old_Num(i1).PosNum < Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum < Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum)) Then
                                                ' The message gives the rows of the array at i1,
                                                ' which is the one that starts first when this If
                                                ' fires.
                                                Throw New ArgumentException($"Line{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum} Array Overlap")
                                            ElseIf (Old_Num(i1).PosNum > Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum)) Then
                                                Throw New ArgumentException($"Line{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum} Array Overlap")
                                            End If
                                        Next
                                    End If

                                    If i1 < Old_Num.Count - 1 Then
                                        ' The arrays listed after i1 start on later rows, so the
                                        ' If decides for them. The first partial overlap found in
                                        ' Old_Num order is the one reported.
                                        For i2 = i1 + 1 To Old_Num.Count - 1
                                            ' These are the same two tests as above, applied
                                            ' against the arrays listed after i1.
                                            If (Old_Num(i1).PosNum < Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum < Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum)) Then
                                                Throw New ArgumentException($"Line{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum} Array Overlap")
                                            ElseIf (Old_Num(i1).PosNum > Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum)) Then
                                                Throw New ArgumentException($"Line{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum} Array Overlap")
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            ' These are cleared only after every array pairing and overlap check
                            ' has passed.
                            DJ_Array.Clear()
                            DJ_ArrayEnd.Clear()

                            ' endc keeps the row of the last DJ_ProEnd found, since each later one
                            ' overwrites it. With no DJ_ProEnd it stays 0, and the "i <= endc"
                            ' test below can then never fire because i starts at 1.
                            Dim endc As Integer
                            ' Every DJ_SubEnd in the table is collected before any DJ_Sub is
                            ' checked, so the surplus test below compares against the total number
                            ' of ends, not only those seen so far.
                            For i = 1 To obj.Count - 1
                                If (TypeOf obj(i) Is Dispensing.DJ_SubEnd) Then
                                    Dim DJ_SubEnd1 As Dispensing.DJ_SubEnd = DirectCast(obj(i), Dispensing.DJ_SubEnd)
                                    ' Only the row index is recorded here. The next pass matches
                                    ' ends to starts by order, through Rs, and not by Num.
                                    DJ_SubEnd1.PosNum = i
                                    Old_DJSubEnd.Add(DJ_SubEnd1)
                                ElseIf (TypeOf obj(i) Is Dispensing.DJ_ProEnd) Then
                                    endc = i
                                End If
                            Next

                            ' Rs is True while a subroutine block is open. A block must start
                            ' after the last DJ_ProEnd and cannot hold another DJ_Sub. It needs a
                            ' DJ_SubEnd before the next DJ_Sub.
                            Dim Rs As Boolean
                            ' Starts and ends are checked in one top-to-bottom walk, so the first
                            ' rule broken in row order is the one reported.
                            For i = 1 To obj.Count - 1
                                If (TypeOf obj(i) Is Dispensing.DJ_Sub) Then
                                    Dim DJ_Sub1 As Dispensing.DJ_Sub = DirectCast(obj(i), Dispensing.DJ_Sub)
                                    ' A subroutine start on or before the last DJ_ProEnd row is
                                    ' rejected.
                                    If i <= endc Then
                                        ' For example, with DJ_ProEnd on rows 12 and 20, endc is
                                        ' 20, so a DJ_Sub on row 15 throws and one on row 21
                                        ' passes.
                                        Throw New ArgumentException($"Line{i} Sub Before PEnd")
                                    End If
                                    If Rs = True Then
                                        ' Rs was set by an earlier DJ_Sub that no DJ_SubEnd has
                                        ' closed yet.
                                        Throw New ArgumentException($"Line{i} Exist Sub In Sub")
                                    End If
                                    Rs = True
                                    ' Old_DJSub holds every start accepted so far. For example,
                                    ' DJ_Sub rows with Num 1 on rows 20 and 30, each closed in
                                    ' between, throw at row 30.
                                    For j = 0 To Old_DJSub.Count - 1
                                        If Old_DJSub(j).Num = DJ_Sub1.Num Then
                                            Throw New ArgumentException($"Line{i} Sub Overlap")
                                        End If
                                    Next
                                    ' As with arrays, there may be no more subroutine starts than
                                    ' DJ_SubEnd rows.
                                    If Old_DJSub.Count >= Old_DJSubEnd.Count Then
                                        ' For example, with 2 DJ_SubEnd rows in the table, the
                                        ' third DJ_Sub finds Old_DJSub.Count at 2 and throws.
                                        Throw New ArgumentException($"Line{i} Redundant Sub Points")
                                    End If
                                    DJ_Sub1.PosNum = i
                                    ' The stored start keeps its row in PosNum, and the duplicate
                                    ' test at later starts compares its Num.
                                    Old_DJSub.Add(DJ_Sub1)
                                ElseIf (TypeOf obj(i) Is Dispensing.DJ_SubEnd) Then
                                    Dim DJ_SubEnd1 As Dispensing.DJ_SubEnd = DirectCast(obj(i), Dispensing.DJ_SubEnd)
                                    ' An end closes whichever block is open, whatever its Num.
                                    If Rs = True Then
                                        Rs = False
                                    Else
                                        ' A DJ_SubEnd with no open block is rejected.
                                        Throw New ArgumentException($"Line{i} Exist Not Sub In END_Sub")
                                    End If
                                End If
                            Next
                            ' A block still open after the last row means its DJ_SubEnd is
                            ' missing.
                            If Rs = True Then
                                Throw New ArgumentException($"Exist Not Sub In END_Sub")
                            End If

                        ' The following commands are accepted only outside a dispensing block,
                        ' between a DJ_End and the next DJ_Start.
                        Case TypeOf obj(c1) Is Dispensing.DJ_SetMoveSelect
                            ' This test reads Weld_ON as the rows above left it. A
                            ' DJ_SetMoveSelect after a DJ_End passes, and one between a DJ_Start
                            ' and its DJ_End throws.
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Execute In The Array")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Move
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In The Array")
                            End If
                        ' A DJ_Start while a block is already open is rejected. It opens the block
                        ' and sets lp to the start point.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Start
                            ' The message reports the row of the second DJ_Start, not the row of
                            ' the one left open.
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Weld Never Closed")
                            End If
                            ' Weld_ON is set only here and cleared only by DJ_End, so every path
                            ' command between the two passes its block test.
                            Weld_ON = True
                            DJ_Start1 = DirectCast(obj(c1), Dispensing.DJ_Start)
                            lp.X = DJ_Start1.X
                            lp.Y = DJ_Start1.Y
                        ' DJ_End is accepted whether or not a block is open.
                        Case TypeOf obj(c1) Is Dispensing.DJ_End
                            ' lp is left as it was, and the next DJ_Start overwrites it before any
                            ' arc can read it.
                            Weld_ON = False
                        ' Path commands need an open block.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Line
                            If Not Weld_ON Then
                                ' The block test comes first, so a path command outside a block
                                ' reports this error even when it is also the last row.
                                Throw New ArgumentException($"Line{c1} Not In Array")
                            End If
                            ' c1 + 2 > obj.Length holds only for the last row, so a path command
                            ' can never be the final row. With 5 rows, c1 = 4 gives 6 > 5 and
                            ' throws, while c1 = 3 gives 5 > 5 and passes.
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"Line{c1} Exist Command After This Command")
                            End If
                            ' lp becomes this line's end point, which is the start of any arc that
                            ' follows in the same block.
                            DJ_Line1 = DirectCast(obj(c1), Dispensing.DJ_Line)
                            lp.X = DJ_Line1.X
                            lp.Y = DJ_Line1.Y
                        Case TypeOf obj(c1) Is Dispensing.DJ_Lines
                            If Not Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Not In Array")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"Line{c1} Exist Command After This Command")
                            End If
                            DJ_Lines1 = DirectCast(obj(c1), Dispensing.DJ_Lines)
                            ' An empty point list leaves lp at the previous end point.
                            If DJ_Lines1.Position.Count > 0 Then
                                ' The last listed point is taken as the end of the run of lines,
                                ' and earlier points do not affect lp.
                                lp.X = DJ_Lines1.Position(DJ_Lines1.Position.Count - 1).X
                                lp.Y = DJ_Lines1.Position(DJ_Lines1.Position.Count - 1).Y
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_GroupLine
                            If Not Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Not In Array")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"Line{c1} Exist Command After This Command")
                            End If
                            DJ_GroupLine1 = DirectCast(obj(c1), Dispensing.DJ_GroupLine)
                            ' The end point kept for a following arc includes the extensions, so
                            ' END_X 10 with Extend_F 2 gives lp.X 12.
                            lp.X = DJ_GroupLine1.END_X + DJ_GroupLine1.Extend_F
                            lp.Y = DJ_GroupLine1.END_Y + DJ_GroupLine1.Extend_R
                        ' A dot is accepted only outside a block, the reverse of the path
                        ' commands.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Dot
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Not Exec In The Array")
                            End If
                        ' Delay, actuate, output, input and axis-wait rows carry no placement rule
                        ' and are accepted inside or outside a block.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Delay

                        ' These cases must stay listed even though they are empty, because a type
                        ' missing from the Select falls to Case Else and its row is rejected.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Actuate

                        Case TypeOf obj(c1) Is Dispensing.DJ_Out

                        Case TypeOf obj(c1) Is Dispensing.DJ_In

                        Case TypeOf obj(c1) Is Dispensing.DJ_AxisWait

                        Case TypeOf obj(c1) Is Dispensing.DJ_Arc_Pass
                            If Not Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Not In Array")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"Line{c1} Exist Command After This Command")
                            End If
                            ' The arc runs from lp through the pass point to X, Y. Weld_ON being
                            ' True means a DJ_Start in this block has already set lp, so lp is
                            ' never a point carried over from an earlier block.
                            DJ_Arc_Pass1 = DirectCast(obj(c1), Dispensing.DJ_Arc_Pass)
                            ' EP takes the pass point and RL the end point, so GetCenter receives
                            ' start, pass and end in that order.
                            EP.X = DJ_Arc_Pass1.Pass_X
                            EP.Y = DJ_Arc_Pass1.Pass_Y
                            RL.X = DJ_Arc_Pass1.X
                            RL.Y = DJ_Arc_Pass1.Y
                            ' GetCenter fails when the three points lie on one line, since no
                            ' circle passes through them. On success the arc's end becomes the new
                            ' lp.
                            If Not GetCenter(lp, EP, RL, A_arc) Then
                                ' For example, a block starting at (0, 0) followed by a pass arc
                                ' through (1, 1) to (2, 2) gives three points on one line and is
                                ' rejected here.
                                Throw New ArgumentException($"Line{c1} Arc Three Points Collinear")
                            End If
                            ' lp moves to the arc's end only after the arc is accepted.
                            lp.X = DJ_Arc_Pass1.X
                            lp.Y = DJ_Arc_Pass1.Y
                        ' A centre arc gets the block test and the last-row test, but no geometric
                        ' test. Only its end point X, Y is carried forward in lp.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Arc_Cen
                            If Not Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Not In Array")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"Line{c1} Exist Command After This Command")
                            End If
                            DJ_Arc_Cen1 = DirectCast(obj(c1), Dispensing.DJ_Arc_Cen)
                            lp.X = DJ_Arc_Cen1.X
                            lp.Y = DJ_Arc_Cen1.Y
                        Case TypeOf obj(c1) Is Dispensing.DJ_Curve
                            If Not Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Not In Array")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"Line{c1} Exist Command After This Command")
                            End If
                            DJ_Curve1 = DirectCast(obj(c1), Dispensing.DJ_Curve)
                            ' As with DJ_Lines, an empty point list leaves lp unchanged.
                            If DJ_Curve1.Position.Count > 0 Then
                                lp.X = DJ_Curve1.Position(DJ_Curve1.Position.Count - 1).X
                                lp.Y = DJ_Curve1.Position(DJ_Curve1.Position.Count - 1).Y
                            End If
                        ' Extra-axis commands need at least one entry in Dis.AxisExt and may
                        ' appear inside or outside a block.
                        Case TypeOf obj(c1) Is Dispensing.DJ_AxisRun
                            ' Only the entry count of Dis.AxisExt is read, from the same Dis that
                            ' was passed to DJ_SetStr. The test does not depend on the block
                            ' state.
                            If Dis.AxisExt.Count = 0 Then
                                Throw New ArgumentException($"Line{c1} Axis Ext Is None")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_AxisStop
                            If Dis.AxisExt.Count = 0 Then
                                Throw New ArgumentException($"Line{c1} Axis Ext Is None")
                            End If
                        ' Each of the five commands from here to DJ_Action has the same single
                        ' rule: it throws when Weld_ON is True.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Vision
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Calculate
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_AOI
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Altimetry
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Action
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If
                        ' Array, sub and call rows must sit outside a block and next to point
                        ' rows. The row before may not be a start or path command, and the row
                        ' after may not be a path command.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Array
                            ' The block test runs before the neighbour tests, so an array start
                            ' inside a block always reports this message.
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If

                            ' c1 is at least 1 here, so obj(c1 - 1) exists. A Nothing row before
                            ' it matches no TypeOf test and passes.
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If

                            ' A DJ_Array on the last row has no following point, and it is
                            ' rejected before obj(c1 + 1) is read.
                            If c1 = obj.Length - 1 Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            ' A path command here would also fail its own block test when its row
                            ' is reached. This row is checked first, though, so the array message
                            ' is the one reported.
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            ' An array end directly after its start leaves the array with no
                            ' points.
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_ArrayEnd Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_ArrayEnd
                            ' Only the block test and the neighbour tests run here. The pairing
                            ' with its DJ_Array was already settled while row 0 was handled.
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If

                            ' As for DJ_Array, c1 is at least 1, so the row before always exists.
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"Line{c1} Array Lack of Point")
                            End If
                            ' This is the reverse of the check above: a DJ_ArrayEnd directly after
                            ' a DJ_Array.
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Array Then
                                Throw New ArgumentException($"Line{c1} Can not be Adjacent Array")
                            End If

                            ' DJ_ArrayEnd may be the last row; the next-row checks run only when
                            ' there is one.
                            If c1 < obj.Length - 1 Then
                                ' For example, a DJ_ArrayEnd on row 9 followed by a DJ_Line on row
                                ' 10 throws here at row 9, before row 10's own block test runs.
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                    Throw New ArgumentException($"Line{c1} If End Array is not the last point, the type of the next point must be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                    Throw New ArgumentException($"Line{c1} If End Array is not the last point, the type of the next point must be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                    Throw New ArgumentException($"Line{c1} If End Array is not the last point, the type of the next point must be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                    Throw New ArgumentException($"Line{c1} If End Array is not the last point, the type of the next point must be Pos or Arc")
                                End If
                            End If
                        ' A DJ_Sub must be followed by another row, so it cannot be the last row.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Sub
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If

                            ' The neighbour tests match those for an array start, with their own
                            ' messages. Nesting, counts and the position against DJ_ProEnd were
                            ' already settled while row 0 was handled.
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If

                            ' This is tested before obj(c1 + 1) is read, so a DJ_Sub on the last
                            ' row throws here instead of reading past the end of obj.
                            If c1 = obj.Length - 1 Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the last point the type of the next point must be be Pos or Arc")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the last point the type of the next point must be be Pos or Arc")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the last point the type of the next point must be be Pos or Arc")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the last point the type of the next point must be be Pos or Arc")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the last point the type of the next point must be be Pos or Arc")
                            End If
                            ' A subroutine start directly before an array end is also rejected.
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_ArrayEnd Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the last point the type of the next point must be be Pos or Arc")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_SubEnd

                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If

                            ' Unlike DJ_ArrayEnd, no test here rejects a DJ_Sub on the row
                            ' directly before, so a start followed at once by its end passes these
                            ' neighbour tests.
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"Line{c1} If Start Sub is not the first point, the type of the befor point must be Pos or Arc")
                            End If

                            ' obj.Count on an array equals its Length. DJ_SubEnd may be the last
                            ' row.
                            If c1 < obj.Count - 1 Then
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                    Throw New ArgumentException($"Line{c1} If End Sub is not the last point the type of the next point must be be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                    Throw New ArgumentException($"Line{c1} If End Sub is not the last point the type of the next point must be be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                    Throw New ArgumentException($"Line{c1} If End Sub is not the last point the type of the next point must be be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                    Throw New ArgumentException($"Line{c1} If End Sub is not the last point the type of the next point must be be Pos or Arc")
                                End If
                                ' An array end directly after a subroutine end is rejected, just
                                ' as it is after a subroutine start.
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_ArrayEnd Then
                                    Throw New ArgumentException($"Line{c1} If End Sub is not the last point the type of the next point must be be Pos or Arc")
                                End If
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_CallSub
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If
                            ' A call may sit anywhere outside a block. Its position relative to
                            ' DJ_ProEnd and to the subroutine blocks is not tested here.
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"Line{c1} If Callsub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"Line{c1} If Callsub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"Line{c1} If Callsub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"Line{c1} If Callsub is not the first point, the type of the befor point must be Pos or Arc")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"Line{c1} If Callsub is not the first point, the type of the befor point must be Pos or Arc")
                            End If

                            ' DJ_CallSub may be the last row; the next-row checks run only when
                            ' there is one.
                            If c1 < obj.Count - 1 Then
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                    Throw New ArgumentException($"Line{c1} If Callsub is not the last point, the type of the next point must be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                    Throw New ArgumentException($"Line{c1} If Callsub is not the last point, the type of the next point must be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                    Throw New ArgumentException($"Line{c1} If Callsub is not the last point, the type of the next point must be Pos or Arc")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                    Throw New ArgumentException($"Line{c1} If Callsub is not the last point, the type of the next point must be Pos or Arc")
                                End If
                                ' A call directly followed by a DJ_SubEnd is rejected.
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_SubEnd Then
                                    Throw New ArgumentException($"Line{c1} If Callsub is not the last point, the type of the next point must be Pos or Arc")
                                End If
                            End If
                        ' DJ_ProEnd itself must sit outside a block.
                        Case TypeOf obj(c1) Is Dispensing.DJ_ProEnd
                            ' Several DJ_ProEnd rows are accepted, and the subroutine pass uses
                            ' only the last one.
                            If Weld_ON Then
                                Throw New ArgumentException($"Line{c1} Dose Not Exec In Array")
                            End If
                        Case Else
                            ' A new command type needs a Case in both language branches, otherwise
                            ' its rows end here.
                            Throw New ArgumentException($"Line{c1} Exist Illegal Command")
                    End Select
                Next
                ' A block still open after the last row is reported against the last row index.
                If Weld_ON Then
                    ' Rows.Count - 1 equals obj.Length - 1, the index of the last row.
                    Throw New ArgumentException($"Line{DotTableDataGridView.Rows.Count - 1} Last Point Must Be Weld End Point")
                End If
            Else
                ' This branch holds the same row checks as the one above, with messages in
                ' Chinese.
                For c1 = 0 To obj.Length - 1
                    ' This is the same first-row rule as in the English branch, and only the
                    ' message text differs.
                    If c1 = 0 And Not TypeOf obj(c1) Is Dispensing.DJ_Init Then
                        Throw New ArgumentException($"第{c1}行不是初始化命令")
                    End If

                    Select Case True
                        Case TypeOf obj(c1) Is Dispensing.DJ_Init
                            If c1 > 0 Then
                                Throw New ArgumentException($"第{c1}行不是初始化命令")
                            End If
                            ' The array and subroutine passes below repeat the English branch line
                            ' for line, so a change to one pass belongs in both.
                            Old_Num.Clear()
                            Old_End_Num.Clear()
                            For i = 1 To obj.Length - 1
                                If TypeOf obj(i) Is Dispensing.DJ_ArrayEnd Then
                                    Dim DJ_ArrayEnd2 As Dispensing.DJ_ArrayEnd = DirectCast(obj(i), Dispensing.DJ_ArrayEnd)
                                    For k = 0 To Old_End_Num.Count - 1
                                        If Old_End_Num(k).Num = DJ_ArrayEnd2.Num Then
                                            Throw New ArgumentException($"第{i}行阵列点的点序号有不重复的序号")
                                        End If
                                    Next
                                    DJ_ArrayEnd2.PosNum = i
                                    Old_End_Num.Add(DJ_ArrayEnd2)
                                End If
                            Next
                            ' For example, take ends with Num 3 on row 6 and Num 4 on row 12, and
                            ' starts with Num 4 on row 2 and Num 3 on row 8. The first start gets
                            ' span 2–12 and the second gets 8–6, because pairing ignores which row
                            ' comes first.
                            For i As Long = 1 To obj.Length - 1
                                If TypeOf obj(i) Is Dispensing.DJ_Array Then
                                    Dim DJ_Array2 As Dispensing.DJ_Array = DirectCast(obj(i), Dispensing.DJ_Array)
                                    For k = 0 To Old_Num.Count - 1
                                        If Old_Num(k).Num = DJ_Array2.Num Then
                                            Throw New ArgumentException($"第{i}行阵列的点序号有不重复的序号")
                                        End If
                                    Next
                                    ' As in the English branch, a surplus start throws before its
                                    ' end is looked up.
                                    If Old_Num.Count >= Old_End_Num.Count Then
                                        Throw New ArgumentException($"第{i}行阵列点设置数量超出实际数量")
                                    End If
                                    If Old_End_Num.Count > 0 Then
                                        For k = 0 To Old_End_Num.Count - 1
                                            If Old_End_Num(k).Num = DJ_Array2.Num Then
                                                DJ_Array2.EndPosNum = Old_End_Num(k).PosNum
                                                Exit For
                                            Else
                                                If k = Old_End_Num.Count - 1 Then
                                                    Throw New ArgumentException($"第{i}行阵列点未设置结束点")
                                                End If
                                            End If
                                        Next
                                    Else
                                        Throw New ArgumentException($"第{i}行阵列点未设置结束点")
                                    End If
                                    DJ_Array2.PosNum = i
                                    DJ_Array2.X_Count -= 1
                                    DJ_Array2.Y_Count -= 1
                                    DJ_Array2.Z_Count -= 1
                                    Old_Num.Add(DJ_Array2)
                                End If
                            Next
                            If Old_Num.Count <> Old_End_Num.Count Then
                                Throw New ArgumentException("阵列点的点序号有不重复的序号")
                            End If

                            ' The overlap tests use the same expressions as in the English branch,
                            ' and only the message differs.
                            If Old_Num.Count > 1 Then
                                For i1 = 0 To Old_Num.Count - 1
                                    If i1 > 0 Then
                                        For i2 = 0 To i1 - 1
                                            If (Old_Num(i1).PosNum < Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum < Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum)) Then
                                                Throw New ArgumentException($"第{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum}行阵列重叠")
                                            ElseIf (Old_Num(i1).PosNum > Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum)) Then
                                                Throw New ArgumentException($"第{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum}行阵列重叠")
                                            End If
                                        Next
                                    End If

                                    If i1 < Old_Num.Count - 1 Then
                                        For i2 = i1 + 1 To Old_Num.Count - 1
                                            If (Old_Num(i1).PosNum < Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum < Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum)) Then
                                                Throw New ArgumentException($"第{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum}行阵列重叠")
                                            ElseIf (Old_Num(i1).PosNum > Old_Num(i2).PosNum) AndAlso Not ((Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum > Old_Num(i2).EndPosNum) Or (Old_Num(i1).EndPosNum > Old_Num(i2).PosNum AndAlso Old_Num(i1).EndPosNum < Old_Num(i2).EndPosNum)) Then
                                                Throw New ArgumentException($"第{Old_Num(i1).PosNum} - {Old_Num(i1).EndPosNum}行阵列重叠")
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            DJ_Array.Clear()
                            DJ_ArrayEnd.Clear()

                            ' endc keeps the row of the last DJ_ProEnd, or 0 when there is none.
                            ' In that case no DJ_Sub row is refused for its position, because i
                            ' starts at 1.
                            Dim endc As Integer
                            For i = 1 To obj.Count - 1
                                If (TypeOf obj(i) Is Dispensing.DJ_SubEnd) Then
                                    Dim DJ_SubEnd1 As Dispensing.DJ_SubEnd = DirectCast(obj(i), Dispensing.DJ_SubEnd)
                                    DJ_SubEnd1.PosNum = i
                                    Old_DJSubEnd.Add(DJ_SubEnd1)
                                ElseIf (TypeOf obj(i) Is Dispensing.DJ_ProEnd) Then
                                    endc = i
                                End If
                            Next

                            ' Rs is True between a DJ_Sub and its DJ_SubEnd; a second DJ_Sub
                            ' inside that span is rejected as nesting.
                            Dim Rs As Boolean
                            For i = 1 To obj.Count - 1
                                If (TypeOf obj(i) Is Dispensing.DJ_Sub) Then
                                    Dim DJ_Sub1 As Dispensing.DJ_Sub = DirectCast(obj(i), Dispensing.DJ_Sub)
                                    If i <= endc Then
                                        ' The tests run in the same order as in the English
                                        ' branch: position against DJ_ProEnd, then nesting, then
                                        ' duplicate Num, then the surplus count.
                                        Throw New ArgumentException($"第{i}行是子程序在结束点之前")
                                    End If
                                    If Rs = True Then
                                        Throw New ArgumentException($"第{i}行是子程序在子程序中")
                                    End If
                                    Rs = True
                                    ' Two DJ_Sub rows with the same Num are rejected.
                                    For j = 0 To Old_DJSub.Count - 1
                                        If Old_DJSub(j).Num = DJ_Sub1.Num Then
                                            Throw New ArgumentException($"第{i}行子程序的点序号有不重复的序号")
                                        End If
                                    Next
                                    ' There may be no more DJ_Sub starts than DJ_SubEnd rows
                                    ' gathered in the pass above; with 1 end, a second DJ_Sub
                                    ' throws here.
                                    If Old_DJSub.Count >= Old_DJSubEnd.Count Then
                                        Throw New ArgumentException($"第{i}行子程序点设置数量超出实际数量")
                                    End If
                                    DJ_Sub1.PosNum = i
                                    Old_DJSub.Add(DJ_Sub1)
                                ElseIf (TypeOf obj(i) Is Dispensing.DJ_SubEnd) Then
                                    Dim DJ_SubEnd1 As Dispensing.DJ_SubEnd = DirectCast(obj(i), Dispensing.DJ_SubEnd)
                                    If Rs = True Then
                                        Rs = False
                                    Else
                                        ' This is reached when a DJ_SubEnd comes with no DJ_Sub
                                        ' open. For example, a DJ_Sub on row 5 followed by
                                        ' DJ_SubEnd rows 8 and 9 throws at row 9.
                                        Throw New ArgumentException($"第{i}行子程序未关闭")
                                    End If
                                End If
                            Next
                            ' A block still open after the last row means its DJ_SubEnd is
                            ' missing.
                            If Rs = True Then
                                Throw New ArgumentException($"子程序未关闭")
                            End If

                        Case TypeOf obj(c1) Is Dispensing.DJ_SetMoveSelect
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内，不能执行")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Move
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内，不能执行")
                            End If
                        ' As in the English branch, a second DJ_Start before a DJ_End throws, and
                        ' an accepted one resets lp to its own X, Y.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Start
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行出胶未关闭")
                            End If
                            Weld_ON = True
                            DJ_Start1 = DirectCast(obj(c1), Dispensing.DJ_Start)
                            lp.X = DJ_Start1.X
                            lp.Y = DJ_Start1.Y
                        Case TypeOf obj(c1) Is Dispensing.DJ_End
                            Weld_ON = False
                        Case TypeOf obj(c1) Is Dispensing.DJ_Line
                            If Not Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If
                            ' For example, in a 4-row table a DJ_Line on row 3 gives 5 > 4 and
                            ' throws.
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"第{c1}行之后不能存在命令")
                            End If
                            DJ_Line1 = DirectCast(obj(c1), Dispensing.DJ_Line)
                            lp.X = DJ_Line1.X
                            lp.Y = DJ_Line1.Y
                        Case TypeOf obj(c1) Is Dispensing.DJ_Lines
                            If Not Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"第{c1}行之后不能存在命令")
                            End If
                            DJ_Lines1 = DirectCast(obj(c1), Dispensing.DJ_Lines)
                            If DJ_Lines1.Position.Count > 0 Then
                                lp.X = DJ_Lines1.Position(DJ_Lines1.Position.Count - 1).X
                                lp.Y = DJ_Lines1.Position(DJ_Lines1.Position.Count - 1).Y
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_GroupLine
                            If Not Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"第{c1}行之后不能存在命令")
                            End If
                            DJ_GroupLine1 = DirectCast(obj(c1), Dispensing.DJ_GroupLine)
                            ' For example, END_Y 5 with Extend_R 1 gives lp.Y 6, which is the
                            ' start point for a following pass arc.
                            lp.X = DJ_GroupLine1.END_X + DJ_GroupLine1.Extend_F
                            lp.Y = DJ_GroupLine1.END_Y + DJ_GroupLine1.Extend_R
                        Case TypeOf obj(c1) Is Dispensing.DJ_Dot
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列中命令，不能执行")
                            End If
                        ' These empty cases accept their rows inside or outside a block, as in the
                        ' English branch.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Delay

                        Case TypeOf obj(c1) Is Dispensing.DJ_Actuate

                        Case TypeOf obj(c1) Is Dispensing.DJ_Out

                        Case TypeOf obj(c1) Is Dispensing.DJ_In

                        Case TypeOf obj(c1) Is Dispensing.DJ_AxisWait

                        Case TypeOf obj(c1) Is Dispensing.DJ_Arc_Pass
                            If Not Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"第{c1}行之后不能存在命令")
                            End If
                            DJ_Arc_Pass1 = DirectCast(obj(c1), Dispensing.DJ_Arc_Pass)
                            EP.X = DJ_Arc_Pass1.Pass_X
                            EP.Y = DJ_Arc_Pass1.Pass_Y
                            RL.X = DJ_Arc_Pass1.X
                            RL.Y = DJ_Arc_Pass1.Y
                            ' GetCenter receives start lp, pass point EP and end RL, as in the
                            ' English branch, and lp moves to the end only if the call succeeds.
                            If Not GetCenter(lp, EP, RL, A_arc) Then
                                Throw New ArgumentException($"第{c1}行圆弧三点共线")
                            End If
                            lp.X = DJ_Arc_Pass1.X
                            lp.Y = DJ_Arc_Pass1.Y
                        Case TypeOf obj(c1) Is Dispensing.DJ_Arc_Cen
                            If Not Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"第{c1}行之后不能存在命令")
                            End If

                            DJ_Arc_Cen1 = DirectCast(obj(c1), Dispensing.DJ_Arc_Cen)
                            lp.X = DJ_Arc_Cen1.X
                            lp.Y = DJ_Arc_Cen1.Y
                        Case TypeOf obj(c1) Is Dispensing.DJ_Curve
                            If Not Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If
                            If c1 + 2 > obj.Length Then
                                Throw New ArgumentException($"第{c1}行之后不能存在命令")
                            End If

                            DJ_Curve1 = DirectCast(obj(c1), Dispensing.DJ_Curve)
                            If DJ_Curve1.Position.Count > 0 Then
                                lp.X = DJ_Curve1.Position(DJ_Curve1.Position.Count - 1).X
                                lp.Y = DJ_Curve1.Position(DJ_Curve1.Position.Count - 1).Y
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_AxisRun
                            If Dis.AxisExt.Count = 0 Then
                                Throw New ArgumentException($"第{c1}行附加轴不存在")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_AxisStop
                            If Dis.AxisExt.Count = 0 Then
                                Throw New ArgumentException($"第{c1}行附加轴不存在")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Vision
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列中命令，不能执行")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Calculate
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列中命令，不能执行")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_AOI
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列中命令，不能执行")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Altimetry
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列中命令，不能执行")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Action
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列中命令，不能执行")
                            End If
                        ' The neighbour tests match the English branch, but here each following
                        ' type has its own message, where the English branch shares one.
                        Case TypeOf obj(c1) Is Dispensing.DJ_Array
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If

                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"第{c1}行阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"第{c1}行阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"第{c1}行阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"第{c1}行阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"第{c1}行阵列前需紧跟一个点")
                            End If

                            If c1 = obj.Length - 1 Then
                                Throw New ArgumentException($"第{c1}行阵列后需紧跟一个点")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是POS")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是GPOS")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是Arc_Cen")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是Arc_Pass")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_ArrayEnd Then
                                Throw New ArgumentException($"第{c1}行阵列点之后不能是EndArray点")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_ArrayEnd
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If

                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"第{c1}行结束阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"第{c1}行结束阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"第{c1}行结束阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"第{c1}行结束阵列前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"第{c1}行结束阵列前需紧跟一个点")
                            End If
                            ' As in the English branch, an array end directly after an array start
                            ' is rejected.
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Array Then
                                Throw New ArgumentException($"第{c1}行结束阵列前不能是阵列点")
                            End If

                            If c1 < obj.Length - 1 Then
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                    Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是POS")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                    Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是GPOS")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                    Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是Arc_Cen")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                    Throw New ArgumentException($"第{c1}行阵列后紧跟的不能是Arc_Pass")
                                End If
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_Sub
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If

                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"第{c1}行起始子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"第{c1}行起始子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"第{c1}行起始子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"第{c1}行起始子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"第{c1}行起始子程序前需紧跟一个点")
                            End If

                            If c1 = obj.Length - 1 Then
                                Throw New ArgumentException($"第{c1}行起始子程序后需紧跟一个点")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"第{c1}行起始子程序后紧跟的不能是POS")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"第{c1}行起始子程序后紧跟的不能是GPOS")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"第{c1}行起始子程序后紧跟的不能是Arc_Cen")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"第{c1}行起始子程序后紧跟的不能是Arc_Pass")
                            End If
                            If TypeOf obj(c1 + 1) Is Dispensing.DJ_ArrayEnd Then
                                Throw New ArgumentException($"第{c1}行起始子程序后不能是EndArray点")
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_SubEnd

                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If

                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"第{c1}行结束子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"第{c1}行结束子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"第{c1}行结束子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"第{c1}行结束子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"第{c1}行结束子程序前需紧跟一个点")
                            End If

                            If c1 < obj.Count - 1 Then
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                    Throw New ArgumentException($"第{c1}行结束子程序后紧跟的不能是POS")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                    Throw New ArgumentException($"第{c1}行结束子程序后紧跟的不能是GPOS")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                    Throw New ArgumentException($"第{c1}行结束子程序后紧跟的不能是Arc_Cen")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                    Throw New ArgumentException($"第{c1}行结束子程序后紧跟的不能是Arc_Pass")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_ArrayEnd Then
                                    Throw New ArgumentException($"第{c1}行阵列点之后不能是EndArray点")
                                End If
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_CallSub
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列内")
                            End If

                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Start Then
                                Throw New ArgumentException($"第{c1}行调用子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Line Then
                                Throw New ArgumentException($"第{c1}行调用子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_GroupLine Then
                                Throw New ArgumentException($"第{c1}行调用子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Cen Then
                                Throw New ArgumentException($"第{c1}行调用子程序前需紧跟一个点")
                            End If
                            If TypeOf obj(c1 - 1) Is Dispensing.DJ_Arc_Pass Then
                                Throw New ArgumentException($"第{c1}行调用子程序前需紧跟一个点")
                            End If

                            ' As in the English branch, a call on the last row skips the next-row
                            ' tests.
                            If c1 < obj.Count - 1 Then
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Line Then
                                    Throw New ArgumentException($"第{c1}行调用子程序后紧跟的不能是POS")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_GroupLine Then
                                    Throw New ArgumentException($"第{c1}行调用子程序后紧跟的不能是GPOS")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Cen Then
                                    Throw New ArgumentException($"第{c1}行调用子程序后紧跟的不能是Arc_Cen")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_Arc_Pass Then
                                    Throw New ArgumentException($"第{c1}行调用子程序后紧跟的不能是Arc_Pass")
                                End If
                                If TypeOf obj(c1 + 1) Is Dispensing.DJ_SubEnd Then
                                    Throw New ArgumentException($"第{c1}行调用子程序后紧跟的不能是EndSub")
                                End If
                            End If
                        Case TypeOf obj(c1) Is Dispensing.DJ_ProEnd
                            If Weld_ON Then
                                Throw New ArgumentException($"第{c1}行不在阵列中命令，不能执行")
                            End If
                        Case Else
                            Throw New ArgumentException($"第{c1}行是不存在的命令")
                    End Select
                Next
                ' A block still open after the last row is reported against the last row index.
                If Weld_ON Then
                    Throw New ArgumentException($"第{DotTableDataGridView.Rows.Count - 1}行后未结束出胶命令")
                End If
            End If


            ' This is reached only when every row passed.
            Conti_Checked = True
        Catch ex As Exception
            ' Every failure, whether a broken rule or a parsing exception, leaves its message in
            ' Str for the caller.
            Str = ex.Message
            ' ALM controls only the message box; False is returned either way.
            If ALM Then
                ' The dialog is modal, so the return value is set only after the user closes it.
                MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            ' Parsed objects may already carry PosNum, EndPosNum and lowered counts when a later
            ' check fails. Those changes are not undone here.
            Conti_Checked = False
        End Try
    End Function
End Class
End Namespace
