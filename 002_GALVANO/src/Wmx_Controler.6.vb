' Runs multi-axis dot moves as small step sequencers that are called once per scan. They advance
' by polling axis arrival rather than by blocking. In every overload a Run request claims the
' shared PLC.DotBusy interlock and sets step 0, step 0 sends the Z axes to the AxisZ_WaitPos
' point, step 1 sends the remaining axes to the RunNum point, and step 2 runs only when Drop asks
' for it and sends Z to RunNum. The three step flags live in row PLC.SNum of PLC.Dot_S, and each
' call advances SNum by one, so callers must make the calls in the same order every scan for each
' call to keep its own row. A start requires DotBusy to be False, so only one sequence among these
' calls runs at a time.
Imports Garretor.ZalbetoVision
Imports Garretor.Motion.TrajectoryPlanning
Imports System.Runtime.CompilerServices

Namespace GALVANO
	Partial Public NotInheritable Class Wmx_Controler
		Inherits Wmx_ControlerBase

		''' <summary>
		''' Dual-Z variant: both Z axes go to the wait point first, then X1 and Y, optionally as a
		''' pair, plus X2 go to RunNum, and AxisZ_Num picks which Z drops. DotMove is issued again
		''' on every call while a step is active, and a step changes only when DotFlag reports
		''' arrival for every axis in it.
		''' </summary>
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run(ByVal AxisX1 As Wmx_Axis,
					  ByVal AxisX2 As Wmx_Axis,
					  ByVal AxisY As Wmx_Axis,
					  ByVal AxisZ1 As Wmx_Axis,
					  ByVal AxisZ2 As Wmx_Axis,
					  ByVal AxisZ_Num As UShort,
					  ByVal AxisZ_WaitPos As UShort,
					  ByVal Drop As Boolean,
					  ByVal RunNum As UShort,
					  ByVal EN As Boolean,
					  ByVal Run As Boolean,
					  Optional ByVal VectorEN As Boolean = True)
			' When PLCRun is False the method returns before SNum is advanced, so no row is
			' touched and no moves are issued.
			If PLC.PLCRun = False Then Exit Sub

			If EN = False Then
				' Disabling drops this row back to idle. DotBusy is released only if this row
				' actually held an active step, so disabling an idle row cannot free the interlock
				' held by another row.
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If

			' A start needs Run, an idle row and a free interlock. Run is level-sensitive: if it
			' is still True on the first call after a sequence finishes, a new sequence starts at
			' once.
			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			' Steps are tested in order within one call, so a step that completes hands over to
			' the next one in the same call. If both Z axes already report the wait point, step
			' 1's moves are also issued in this call.
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					DotMove(AxisZ1, AxisZ_WaitPos)
					DotMove(AxisZ2, AxisZ_WaitPos)
					' Both Z axes must report the wait point before any planar move is issued.
					If AxisZ1.DotFlag(AxisZ_WaitPos) AndAlso
						AxisZ2.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					' With VectorEN, X1 and Y go together through the two-axis DotMove while X2 is
					' moved on its own. Without it, all three are commanded as separate
					' single-axis moves.
					If VectorEN = True Then
						DotMove(AxisX1, AxisY, RunNum)
						DotMove(AxisX2, RunNum)
					Else
						DotMove(AxisX1, RunNum)
						DotMove(AxisX2, RunNum)
						DotMove(AxisY, RunNum)
					End If
					' The arrival check is the same for both branches, so VectorEN changes only
					' how the moves are issued, not when step 1 ends.
					If AxisX1.DotFlag(RunNum) AndAlso AxisX2.DotFlag(RunNum) AndAlso AxisY.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 1) = False
						' Without Drop the sequence ends here and DotBusy is released. With Drop
						' it goes on to step 2 with step 1 already cleared.
						If Drop = True Then
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					' AxisZ_Num 0 drops only Z1 and 1 drops only Z2. Any other value, for example
					' 2, drops both and waits for both to arrive at RunNum.
					Select Case AxisZ_Num
						Case 0
							DotMove(AxisZ1, RunNum)
							If AxisZ1.DotFlag(RunNum) Then
								PLC.Dot_S(PLC.SNum, 0) = False
								PLC.Dot_S(PLC.SNum, 1) = False
								PLC.Dot_S(PLC.SNum, 2) = False
								PLC.DotBusy = False
							End If
						Case 1
							DotMove(AxisZ2, RunNum)
							If AxisZ2.DotFlag(RunNum) Then
								PLC.Dot_S(PLC.SNum, 0) = False
								PLC.Dot_S(PLC.SNum, 1) = False
								PLC.Dot_S(PLC.SNum, 2) = False
								PLC.DotBusy = False
							End If
						Case Else
							DotMove(AxisZ1, RunNum)
							DotMove(AxisZ2, RunNum)
							If AxisZ1.DotFlag(RunNum) AndAlso
								AxisZ2.DotFlag(RunNum) Then
								PLC.Dot_S(PLC.SNum, 0) = False
								PLC.Dot_S(PLC.SNum, 1) = False
								PLC.Dot_S(PLC.SNum, 2) = False
								PLC.DotBusy = False
							End If
					End Select
				Else
				End If
			End If
			' Advancing SNum on every call, enabled or not, gives the next call in the scan its
			' own row. Nothing in these methods resets SNum.
			PLC.SNum += 1
		End Sub

		''' <summary>
		''' Single-Z variant of the dual-X sequence: one Z axis goes to the wait point, X1, X2 and Y
		''' go to RunNum, and the same Z drops to RunNum when Drop is set.
		''' </summary>
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run1(ByVal AxisX1 As Wmx_Axis,
					   ByVal AxisX2 As Wmx_Axis,
					   ByVal AxisY As Wmx_Axis,
					   ByVal AxisZ As Wmx_Axis,
					   ByVal AxisZ_WaitPos As UShort,
					   ByVal Drop As Boolean,
					   ByVal RunNum As UShort,
					   ByVal EN As Boolean,
					   ByVal Run As Boolean,
					   Optional ByVal VectorEN As Boolean = True)
			If PLC.PLCRun = False Then Exit Sub

			If EN = False Then
				' Same release rule as the other overloads: the interlock is freed only when this
				' row was mid-sequence.
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If

			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					' Only one Z axis gates step 0 here, so step 1 may start as soon as AxisZ
					' alone reports the wait point.
					DotMove(AxisZ, AxisZ_WaitPos)
					If AxisZ.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else

				End If
			End If
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					' VectorEN decides whether X1 and Y are commanded together through the
					' two-axis DotMove or separately. X2 is always commanded on its own.
					If VectorEN = True Then
						DotMove(AxisX1, AxisY, RunNum)
						DotMove(AxisX2, RunNum)
					Else
						DotMove(AxisX1, RunNum)
						DotMove(AxisX2, RunNum)
						DotMove(AxisY, RunNum)
					End If
					If AxisX1.DotFlag(RunNum) AndAlso
					   AxisX2.DotFlag(RunNum) AndAlso
					   AxisY.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 1) = False
						If Drop = True Then
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			' Step 2 reuses the RunNum point for Z, so the drop target comes from the same point
			' number as the planar target.
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					DotMove(AxisZ, RunNum)
					If AxisZ.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = False
						PLC.Dot_S(PLC.SNum, 2) = False
						PLC.DotBusy = False
					End If
				Else
				End If
			End If

			' The row advance runs even when EN is False, so a disabled call still uses up its row
			' and later calls keep their numbering.
			PLC.SNum += 1
		End Sub

		''' <summary>
		''' X/Y/Z/C variant: Z goes to the wait point, then X and Y with the C axis go to RunNum,
		''' then an optional Z drop follows.
		''' </summary>
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis,
				  ByVal AxisY As Wmx_Axis,
				  ByVal AxisZ As Wmx_Axis,
				  ByVal AxisC As Wmx_Axis,
				  ByVal AxisZ_WaitPos As UShort,
				  ByVal Drop As Boolean,
				  ByVal RunNum As UShort,
				  ByVal EN As Boolean,
				  ByVal Run As Boolean,
				  Optional ByVal VectorEN As Boolean = True)
			If PLC.PLCRun = False Then Exit Sub

			If EN = False Then
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If

			' Starting sets DotBusy and step 0 in the same call, so any later call in this scan
			' sees the interlock taken and cannot start its own sequence.
			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					DotMove(AxisZ, AxisZ_WaitPos)
					If AxisZ.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else
				End If
			End If
			' The C axis is commanded to RunNum in the same step as X and Y, and it must also
			' arrive before step 1 ends.
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					If VectorEN = True Then
						DotMove(AxisX, AxisY, RunNum)
						DotMove(AxisC, RunNum)
					Else
						DotMove(AxisX, RunNum)
						DotMove(AxisY, RunNum)
						DotMove(AxisC, RunNum)
					End If
					If AxisX.DotFlag(RunNum) AndAlso
					   AxisY.DotFlag(RunNum) AndAlso
					   AxisC.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 1) = False
						If Drop = True Then
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			' Dropping Z to RunNum is the last step. Its arrival clears every flag of the row and
			' frees DotBusy.
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					DotMove(AxisZ, RunNum)
					If AxisZ.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = False
						PLC.Dot_S(PLC.SNum, 2) = False
						PLC.DotBusy = False
					End If
				Else
				End If
			End If

			' The row advance happens once, after all steps, so every step block above addresses
			' the same row.
			PLC.SNum += 1
		End Sub

		'Dot功能
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run(ByVal Axis1X As Wmx_Axis,
					  ByVal Axis1Y As Wmx_Axis,
					  ByVal Axis1Z As Wmx_Axis,
					  ByVal Axis2Y As Wmx_Axis,
					  ByVal AxisC As Wmx_Axis,
					  ByVal AxisZ_WaitPos As UShort,
					  ByVal Drop As Boolean,
					  ByVal RunNum As UShort,
					  ByVal EN As Boolean,
					  ByVal Run As Boolean,
					  Optional ByVal VectorEN As Boolean = True)
			' Two-Y variant: Axis1Z is the only Z raised and dropped, while Axis1X, Axis1Y, Axis2Y
			' and C all move to RunNum in step 1.
			If PLC.PLCRun = False Then Exit Sub
			If EN = False Then
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If
			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					DotMove(Axis1Z, AxisZ_WaitPos)
					If Axis1Z.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					' With VectorEN, only Axis1X and Axis1Y are paired in the two-axis DotMove.
					' Axis2Y and C are always separate single-axis moves.
					If VectorEN = True Then
						DotMove(Axis1X, Axis1Y, RunNum)
						DotMove(Axis2Y, RunNum)
						DotMove(AxisC, RunNum)
					Else
						DotMove(Axis1X, RunNum)
						DotMove(Axis1Y, RunNum)
						DotMove(Axis2Y, RunNum)
						DotMove(AxisC, RunNum)
					End If
					' Step 1 ends only after all four axes report RunNum. An axis that does not
					' arrive keeps the row in step 1 and DotBusy held until EN goes False.
					If Axis1X.DotFlag(RunNum) AndAlso
					   Axis1Y.DotFlag(RunNum) AndAlso
					   Axis2Y.DotFlag(RunNum) AndAlso
					   AxisC.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 1) = False
						If Drop = True Then
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			' Only Axis1Z drops to RunNum, since no second Z axis is passed to this overload.
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					DotMove(Axis1Z, RunNum)
					If Axis1Z.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = False
						PLC.Dot_S(PLC.SNum, 2) = False
						PLC.DotBusy = False
					End If
				Else
				End If
			End If

			PLC.SNum += 1
		End Sub

		''' <summary>
		''' Dot_Run1 with two X and two Z axes: both Z axes rise together, then Axis1X and Axis1Y
		''' (optionally paired), Axis2X and C go to RunNum. With Drop, both Z axes descend together.
		''' </summary>
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run1(ByVal Axis1X As Wmx_Axis,
							   ByVal Axis1Y As Wmx_Axis,
							   ByVal Axis1Z As Wmx_Axis,
							   ByVal Axis2X As Wmx_Axis,
							   ByVal Axis2Z As Wmx_Axis,
							   ByVal AxisC As Wmx_Axis,
							   ByVal AxisZ_WaitPos As UShort,
							   ByVal Drop As Boolean,
							   ByVal RunNum As UShort,
							   ByVal EN As Boolean,
							   ByVal Run As Boolean,
							   Optional ByVal VectorEN As Boolean = True)
			If PLC.PLCRun = False Then Exit Sub
			If EN = False Then
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If
			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					' Both Z axes share the single wait point number AxisZ_WaitPos and must both
					' arrive before step 1.
					DotMove(Axis1Z, AxisZ_WaitPos)
					DotMove(Axis2Z, AxisZ_WaitPos)
					If Axis1Z.DotFlag(AxisZ_WaitPos) AndAlso
					   Axis2Z.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					If VectorEN = True Then
						' Only the Axis1X/Axis1Y pair goes through the two-axis DotMove. Axis2X
						' and C follow as single-axis moves in the same call.
						DotMove(Axis1X, Axis1Y, RunNum)
						DotMove(Axis2X, RunNum)
						DotMove(AxisC, RunNum)
					Else
						DotMove(Axis1X, RunNum)
						DotMove(Axis1Y, RunNum)
						DotMove(Axis2X, RunNum)
						DotMove(AxisC, RunNum)
					End If
					If Axis1X.DotFlag(RunNum) AndAlso
					   Axis1Y.DotFlag(RunNum) AndAlso
					   Axis2X.DotFlag(RunNum) AndAlso
					   AxisC.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 1) = False
						If Drop = True Then
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			' This overload has no Z selector: Drop always lowers both Z axes and waits for both
			' to arrive.
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					DotMove(Axis1Z, RunNum)
					DotMove(Axis2Z, RunNum)
					If Axis1Z.DotFlag(RunNum) AndAlso Axis2Z.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = False
						PLC.Dot_S(PLC.SNum, 2) = False
						PLC.DotBusy = False
					End If
				Else
				End If
			End If

			PLC.SNum += 1
		End Sub

		''' <summary>
		''' Two-gantry variant where each side has its own X, Y and Z. With VectorEN, each side's X
		''' and Y form their own two-axis DotMove, so the two pairs are commanded as two separate
		''' moves.
		''' </summary>
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run(ByVal Axis1X As Wmx_Axis,
					  ByVal Axis1Y As Wmx_Axis,
					  ByVal Axis1Z As Wmx_Axis,
					  ByVal Axis2X As Wmx_Axis,
					  ByVal Axis2Y As Wmx_Axis,
					  ByVal Axis2Z As Wmx_Axis,
					  ByVal AxisZ_WaitPos As UShort,
					  ByVal Drop As Boolean,
					  ByVal RunNum As UShort,
					  ByVal EN As Boolean,
					  ByVal Run As Boolean,
					  Optional ByVal VectorEN As Boolean = True)
			If PLC.PLCRun = False Then Exit Sub
			If EN = False Then
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If

			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					' Both Z axes must reach the wait point before either X/Y pair is moved.
					DotMove(Axis1Z, AxisZ_WaitPos)
					DotMove(Axis2Z, AxisZ_WaitPos)
					If Axis1Z.DotFlag(AxisZ_WaitPos) AndAlso
					   Axis2Z.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					If VectorEN = True Then
						' The Axis1 pair is commanded before the Axis2 pair, but step 1 waits for
						' all four axes, so the order of issue does not change when the step ends.
						DotMove(Axis1X, Axis1Y, RunNum)
						DotMove(Axis2X, Axis2Y, RunNum)
					Else
						DotMove(Axis1X, RunNum)
						DotMove(Axis1Y, RunNum)
						DotMove(Axis2X, RunNum)
						DotMove(Axis2Y, RunNum)
					End If
					If Axis1X.DotFlag(RunNum) AndAlso
					   Axis1Y.DotFlag(RunNum) AndAlso
					   Axis2X.DotFlag(RunNum) AndAlso
					   Axis2Y.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 1) = False
						If Drop = True Then
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			' Drop lowers both Z axes together, and the row is cleared only when both report
			' RunNum.
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					DotMove(Axis1Z, RunNum)
					DotMove(Axis2Z, RunNum)
					If Axis1Z.DotFlag(RunNum) AndAlso
					   Axis2Z.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = False
						PLC.Dot_S(PLC.SNum, 2) = False
						PLC.DotBusy = False
					End If
				Else
				End If
			End If

			PLC.SNum += 1
		End Sub

		'Dot功能
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis,
				  ByVal AxisY As Wmx_Axis,
				  ByVal Axis1X As Wmx_Axis,
				  ByVal Axis2X As Wmx_Axis,
				  ByVal RunNum As UShort,
				  ByVal EN As Boolean,
				  ByVal Run As Boolean,
				  Optional ByVal VectorEN As Boolean = True)
			' X/Y with two extra X axes and no Z: the whole sequence is one step, so there is no
			' wait-point move and no drop, and only step 0 of the row is ever set here.
			If PLC.PLCRun = False Then Exit Sub
			If EN = False Then
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If

			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					' VectorEN pairs AxisX with AxisY. Axis1X and Axis2X are always commanded one
					' by one.
					If VectorEN = True Then
						DotMove(AxisX, AxisY, RunNum)
						DotMove(Axis1X, RunNum)
						DotMove(Axis2X, RunNum)
					Else
						DotMove(AxisX, RunNum)
						DotMove(AxisY, RunNum)
						DotMove(Axis1X, RunNum)
						DotMove(Axis2X, RunNum)
					End If
					' When all four axes report RunNum, the row is cleared and DotBusy is released
					' in this same call, so a Run held True restarts the move on the next call.
					If AxisX.DotFlag(RunNum) AndAlso
					   AxisY.DotFlag(RunNum) AndAlso
					   Axis1X.DotFlag(RunNum) AndAlso
					   Axis2X.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = False
						PLC.Dot_S(PLC.SNum, 2) = False
						PLC.DotBusy = False
					End If
				Else
				End If
			End If
			' The row advance follows the single step, keeping this overload's row numbering in
			' line with the others.
			PLC.SNum += 1
		End Sub


		''' <summary>
		''' Single X with two Y, two Z and two C axes. Here Drop is an Integer that also selects
		''' which Z to lower. Both Z axes go to the wait point, then X, Y1, Y2, C1 and C2 move to
		''' RunNum.
		''' </summary>
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis,
								  ByVal AxisY1 As Wmx_Axis,
								  ByVal AxisY2 As Wmx_Axis,
								  ByVal AxisZ1 As Wmx_Axis,
								  ByVal AxisZ2 As Wmx_Axis,
								  ByVal AxisC1 As Wmx_Axis,
								  ByVal AxisC2 As Wmx_Axis,
								  ByVal AxisZ_WaitPos As UShort,
								  ByVal Drop As Integer,
								  ByVal RunNum As UShort,
								  ByVal EN As Boolean,
								  ByVal Run As Boolean,
								  Optional ByVal VectorEN As Boolean = True)
			If PLC.PLCRun = False Then Exit Sub

			If EN = False Then
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If

			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					' Both Z axes are sent to the same wait point, and step 1 waits for both.
					DotMove(AxisZ1, AxisZ_WaitPos)
					DotMove(AxisZ2, AxisZ_WaitPos)
					If AxisZ1.DotFlag(AxisZ_WaitPos) AndAlso
						AxisZ2.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					If VectorEN = True Then
						' With VectorEN, X, Y1 and Y2 go together through the three-axis DotMove.
						' C1 and C2 are always separate.
						DotMove(AxisX, AxisY1, AxisY2, RunNum)
						DotMove(AxisC1, RunNum)
						DotMove(AxisC2, RunNum)
					Else
						DotMove(AxisX, RunNum)
						DotMove(AxisY1, RunNum)
						DotMove(AxisY2, RunNum)
						DotMove(AxisC1, RunNum)
						DotMove(AxisC2, RunNum)
					End If
					If AxisX.DotFlag(RunNum) AndAlso AxisY1.DotFlag(RunNum) AndAlso AxisY2.DotFlag(RunNum) AndAlso AxisC1.DotFlag(RunNum) AndAlso AxisC2.DotFlag(RunNum) Then
						' Any positive Drop enters step 2, while zero or a negative value ends the
						' sequence here. For example, Drop = 2 passes this test and later selects
						' Z2 alone.
						If Drop > 0 Then
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					' Drop 1 lowers Z1, 2 lowers Z2, and 3 lowers both and waits for both to
					' report RunNum before the row is cleared.
					Select Case Drop
						Case 1
							DotMove(AxisZ1, RunNum)
							If AxisZ1.DotFlag(RunNum) Then
								PLC.Dot_S(PLC.SNum, 0) = False
								PLC.Dot_S(PLC.SNum, 1) = False
								PLC.Dot_S(PLC.SNum, 2) = False
								PLC.DotBusy = False
							End If
						Case 2
							DotMove(AxisZ2, RunNum)
							If AxisZ2.DotFlag(RunNum) Then
								PLC.Dot_S(PLC.SNum, 0) = False
								PLC.Dot_S(PLC.SNum, 1) = False
								PLC.Dot_S(PLC.SNum, 2) = False
								PLC.DotBusy = False
							End If
						Case 3
							DotMove(AxisZ1, RunNum)
							DotMove(AxisZ2, RunNum)
							If AxisZ1.DotFlag(RunNum) AndAlso AxisZ2.DotFlag(RunNum) Then
								PLC.Dot_S(PLC.SNum, 0) = False
								PLC.Dot_S(PLC.SNum, 1) = False
								PLC.Dot_S(PLC.SNum, 2) = False
								PLC.DotBusy = False
							End If
						Case Else

					End Select
				Else
				End If
			End If
			' The row advance runs whether or not a drop is in progress, so step 2 resumes in the
			' same row on the next scan.
			PLC.SNum += 1
		End Sub

		''' <summary>
		''' X/Y/Z/C/A variant without a VectorEN parameter: X and Y are always commanded through the
		''' two-axis DotMove, and C and A move in the same step.
		''' </summary>
		<MethodImpl(MethodImplOptions.NoInlining)>
		Public Shared Sub Dot_Run(ByVal AxisX As Wmx_Axis,
					ByVal AxisY As Wmx_Axis,
					ByVal AxisZ As Wmx_Axis,
					ByVal AxisC As Wmx_Axis,
					ByVal AxisA As Wmx_Axis,
					ByVal AxisZ_WaitPos As UShort,
					ByVal Drop As Boolean,
					ByVal RunNum As UShort,
					ByVal EN As Boolean,
					ByVal Run As Boolean)

			If PLC.PLCRun = False Then Exit Sub
			If EN = False Then
				If PLC.Dot_S(PLC.SNum, 0) = True OrElse PLC.Dot_S(PLC.SNum, 1) = True OrElse PLC.Dot_S(PLC.SNum, 2) = True Then PLC.DotBusy = False
				PLC.Dot_S(PLC.SNum, 0) = False
				PLC.Dot_S(PLC.SNum, 1) = False
				PLC.Dot_S(PLC.SNum, 2) = False
			Else
			End If
			If Run = True AndAlso PLC.Dot_S(PLC.SNum, 0) = False AndAlso PLC.Dot_S(PLC.SNum, 1) = False AndAlso PLC.Dot_S(PLC.SNum, 2) = False AndAlso PLC.DotBusy = False Then
				If EN = True Then
					PLC.DotBusy = True
					PLC.Dot_S(PLC.SNum, 0) = True
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 0) = True Then
				If EN = True Then
					' A single Z gates step 0, so step 1 can follow in the same call if AxisZ
					' already reports the wait point.
					DotMove(AxisZ, AxisZ_WaitPos)
					If AxisZ.DotFlag(AxisZ_WaitPos) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = True
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 1) = True Then
				If EN = True Then
					DotMove(AxisX, AxisY, RunNum)
					DotMove(AxisC, RunNum)
					DotMove(AxisA, RunNum)
					' All four of X, Y, C and A must report RunNum before step 1 ends.
					If AxisX.DotFlag(RunNum) AndAlso
						AxisY.DotFlag(RunNum) AndAlso
						AxisC.DotFlag(RunNum) AndAlso
						AxisA.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 1) = False
						' Drop chooses between lowering Z to RunNum and finishing at once with
						' DotBusy released.
						If Drop = True Then
							PLC.Dot_S(PLC.SNum, 2) = True
						Else
							PLC.Dot_S(PLC.SNum, 0) = False
							PLC.Dot_S(PLC.SNum, 1) = False
							PLC.Dot_S(PLC.SNum, 2) = False
							PLC.DotBusy = False
						End If
					End If
				Else
				End If
			End If
			If PLC.Dot_S(PLC.SNum, 2) = True Then
				If EN = True Then
					DotMove(AxisZ, RunNum)
					If AxisZ.DotFlag(RunNum) Then
						PLC.Dot_S(PLC.SNum, 0) = False
						PLC.Dot_S(PLC.SNum, 1) = False
						PLC.Dot_S(PLC.SNum, 2) = False
						PLC.DotBusy = False
					End If
				Else
				End If
			End If
			' The number of rows a scan uses equals the number of these calls made while PLCRun is
			' True.
			PLC.SNum += 1
		End Sub

	End Class
End Namespace
