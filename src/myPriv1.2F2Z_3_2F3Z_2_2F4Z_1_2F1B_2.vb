' Four private subs cross-match rows of paired myGlobalData position tables and hand the
' qualifying value pairs to fMass53. Each sub runs the same scan twice. The first pass reads the
' Igrok tables, filters with f2.fAdvantage_loss or related checks, and records at level 2. The
' second pass reads the Protivnik tables, filters with f2.fAdvantage_prize_4Z or fAdvantage_prize,
' and records at level 1. An inner row whose column 0 equals a value of the outer row removes that
' value, and the values left over form the pairs.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	
	''' <summary>
	''' For each vPozicIgrok31 row it takes the values in columns 0-3 and a hole value in column 4.
	''' It matches every vPozicIgrok24 row whose column 0 equals one of those four values. It then
	''' records the pairs among the three other values under C_2F5. The Protivnik31/Protivnik24 pass
	''' repeats this at level 1.
	''' </summary>
	Private Sub f2F2Z_3()
		' Holds the column-0 key of the matched inner row and goes to every fMass53 call as the
		' last argument.
		Dim lngPrizActiv As Integer
		Dim ii, jj As Integer
		Dim ord, oth, hole, oth1, oth2, act_oth, pr1, pr2, pr_act_oth As Integer
		Dim IsHole, IncludedPr1, IncludedPr2 As Integer
		Dim Otvet1, Otvet2, QuestNum, Int1, Int2 As Integer
		' Only the first vNumPozicIgrok31 rows are read, whatever the array size; a count of 0
		' skips the Igrok pass entirely.
		For ii = 0 To myGlobalData.vNumPozicIgrok31 - 1
			ord = myGlobalData.vPozicIgrok31(ii, 0)
			oth = myGlobalData.vPozicIgrok31(ii, 1)
			oth1 = myGlobalData.vPozicIgrok31(ii, 2)
			oth2 = myGlobalData.vPozicIgrok31(ii, 3)
			hole = myGlobalData.vPozicIgrok31(ii, 4)
			' With the unconditional Exit Do after the jj scan, this loop body runs exactly once
			' and adds no repetition.
			Do While True
				For jj = 0 To myGlobalData.vNumPozicIgrok24 - 1
					act_oth = myGlobalData.vPozicIgrok24(jj, 0)
					' IsHole becomes 1 when act_oth equals any of the four row values; duplicates
					' among them still give 1.
					Select Case act_oth
						Case ord, oth, oth1, oth2
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						' The matched key is saved before the columns are read, because fMass53
						' needs it after the selection below.
						lngPrizActiv = act_oth
						pr1 = myGlobalData.vPozicIgrok24(jj, 1)
						pr_act_oth = myGlobalData.vPozicIgrok24(jj, 4)
						pr2 = myGlobalData.vPozicIgrok24(jj, 5)
						Int1 = myGlobalData.vPozicIgrok24(jj, 2)
						Int2 = myGlobalData.vPozicIgrok24(jj, 3)
						QuestNum = myGlobalData.vPozicIgrok24(jj, 0)
						' Columns 2 and 3 must both differ from hole, and columns 1, 4 and 5 must
						' all fail fAdvantage_loss. VB And does not short-circuit, so every call
						' runs even when an earlier test is already False.
						If (hole <> Int1 And hole <> Int2) And Not myGlobalData.f2.fAdvantage_loss(pr1) And Not myGlobalData.f2.fAdvantage_loss(pr_act_oth) And Not myGlobalData.f2.fAdvantage_loss(pr2) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							' Because IsHole guaranteed a match, exactly one of the four blocks
							' fires, and the first matching slot wins. Example: ord=5, oth=7,
							' oth1=9, oth2=11 and act_oth=9 give Otvet1=5, Otvet2=7 and
							' IncludedPr2=11. If ord and oth were equal to act_oth, the ord block
							' would win and Otvet1 would equal the key itself.
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									' IncludedPr2 holds the third remaining value here, not a 0/1
									' flag.
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth2 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 1 Then
								' All three remaining values must fail fAdvantage_loss; then each
								' unordered pair is recorded once, so 5, 7 and 11 give (5,7),
								' (5,11) and (7,11).
								If Not myGlobalData.f2.fAdvantage_loss(Otvet1) And Not myGlobalData.f2.fAdvantage_loss(Otvet2) And Not myGlobalData.f2.fAdvantage_loss(IncludedPr2) Then
									' Level 2 marks the Igrok pass; the Protivnik pass below uses
									' level 1 with the same C_2F5 tag.
									Call fMass53(Otvet1, Otvet2, C_2F5, 2, lngPrizActiv)
									Call fMass53(Otvet1, IncludedPr2, C_2F5, 2, lngPrizActiv)
									Call fMass53(Otvet2, IncludedPr2, C_2F5, 2, lngPrizActiv)
								End If
							End If
						End If
					End If
				Next jj
				Exit Do
			Loop 
		Next ii
		
		' Same scan over Protivnik31 and Protivnik24, with fAdvantage_prize_4Z in place of
		' fAdvantage_loss and level 1 in fMass53.
		For ii = 0 To myGlobalData.vNumPozicProtivnik31 - 1
			ord = myGlobalData.vPozicProtivnik31(ii, 0)
			oth = myGlobalData.vPozicProtivnik31(ii, 1)
			oth1 = myGlobalData.vPozicProtivnik31(ii, 2)
			oth2 = myGlobalData.vPozicProtivnik31(ii, 3)
			hole = myGlobalData.vPozicProtivnik31(ii, 4)
			Do While True
				For jj = 0 To myGlobalData.vNumPozicProtivnik24 - 1
					act_oth = myGlobalData.vPozicProtivnik24(jj, 0)
					Select Case act_oth
						Case ord, oth, oth1, oth2
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						lngPrizActiv = act_oth
						pr1 = myGlobalData.vPozicProtivnik24(jj, 1)
						pr_act_oth = myGlobalData.vPozicProtivnik24(jj, 4)
						pr2 = myGlobalData.vPozicProtivnik24(jj, 5)
						Int1 = myGlobalData.vPozicProtivnik24(jj, 2)
						Int2 = myGlobalData.vPozicProtivnik24(jj, 3)
						QuestNum = myGlobalData.vPozicProtivnik24(jj, 0)
						' Uses the same column layout as the Igrok pass: columns 2 and 3 against
						' hole, and columns 1, 4 and 5 through the filter.
						If (hole <> Int1 And hole <> Int2) And Not myGlobalData.f2.fAdvantage_prize_4Z(pr1) And Not myGlobalData.f2.fAdvantage_prize_4Z(pr_act_oth) And Not myGlobalData.f2.fAdvantage_prize_4Z(pr2) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth2 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 1 Then
								If Not myGlobalData.f2.fAdvantage_prize_4Z(Otvet1) And Not myGlobalData.f2.fAdvantage_prize_4Z(Otvet2) And Not myGlobalData.f2.fAdvantage_prize_4Z(IncludedPr2) Then
									Call fMass53(Otvet1, Otvet2, C_2F5, 1, lngPrizActiv)
									Call fMass53(Otvet1, IncludedPr2, C_2F5, 1, lngPrizActiv)
									Call fMass53(Otvet2, IncludedPr2, C_2F5, 1, lngPrizActiv)
								End If
							End If
						End If
					End If
				Next jj
				Exit Do
			Loop 
		Next ii
	End Sub
	
	''' <summary>
	''' For each vPozicIgrok27 row it matches vPozicIgrok15 rows whose column 0 equals ord, oth or
	''' oth1. The two remaining values are each paired with the inner row's columns 1 and 2 under
	''' C_2F4. The Protivnik27/Protivnik15 pass repeats this at level 1 with different filters.
	''' </summary>
	Private Sub f2F3Z_2()
		Dim lngPrizActiv As Integer
		Dim ii, jj As Integer
		Dim ord, oth, hole, oth1, oth2, act_oth, pr1, pr2, pr3, pr4 As Integer
		Dim IsHole, IncludedPr1 As Integer
		Dim Otvet1, Otvet2, QuestNum, Int1 As Integer
		For ii = 0 To myGlobalData.vNumPozicIgrok27 - 1
			ord = myGlobalData.vPozicIgrok27(ii, 0)
			oth = myGlobalData.vPozicIgrok27(ii, 1)
			oth1 = myGlobalData.vPozicIgrok27(ii, 2)
			oth2 = myGlobalData.vPozicIgrok27(ii, 3)
			hole = myGlobalData.vPozicIgrok27(ii, 4)
			Do While True
				For jj = 0 To myGlobalData.vNumPozicIgrok15 - 1
					act_oth = myGlobalData.vPozicIgrok15(jj, 0)
					Select Case act_oth
						' Only three keys are used here; oth2 is not a key and instead joins hole
						' in the column-3 test below.
						Case ord, oth, oth1
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						lngPrizActiv = act_oth
						QuestNum = myGlobalData.vPozicIgrok15(jj, 0)
						pr1 = myGlobalData.vPozicIgrok15(jj, 1)
						pr2 = myGlobalData.vPozicIgrok15(jj, 2)
						pr3 = myGlobalData.vPozicIgrok15(jj, 6)
						pr4 = myGlobalData.vPozicIgrok15(jj, 7)
						Int1 = myGlobalData.vPozicIgrok15(jj, 3)
						' oth2 and hole must both differ from column 3. fNotToLoseAdvantage with
						' -1, -1, 1 must be True for columns 1, 2, 6 and 7, and all four calls run
						' because And does not short-circuit.
						If (oth2 <> Int1 And hole <> Int1) And _
							 myGlobalData.f2.fNotToLoseAdvantage(pr1, -1, -1, 1) And _
							 myGlobalData.f2.fNotToLoseAdvantage(pr2, -1, -1, 1) And _
							 myGlobalData.f2.fNotToLoseAdvantage(pr3, -1, -1, 1) And _
							 myGlobalData.f2.fNotToLoseAdvantage(pr4, -1, -1, 1) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							' The first matching key wins and drops out; for ord=3, oth=4, oth1=6
							' and act_oth=4 this gives Otvet1=3 and Otvet2=6.
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 1 Then
								' Both remaining values must fail fAdvantage_loss, and fCheck_2F6
								' must be False for Otvet1, Otvet2, pr1 and pr2, each checked
								' against the key lngPrizActiv. pr3 and pr4 take part only in the
								' earlier filter.
								If Not myGlobalData.f2.fAdvantage_loss(Otvet1) And Not myGlobalData.f2.fAdvantage_loss(Otvet2) And Not myGlobalData.f2.fCheck_2F6(Otvet1, lngPrizActiv) And Not myGlobalData.f2.fCheck_2F6(Otvet2, lngPrizActiv) And Not myGlobalData.f2.fCheck_2F6(pr1, lngPrizActiv) And Not myGlobalData.f2.fCheck_2F6(pr2, lngPrizActiv) Then
									' The two remaining values are crossed with pr1 and pr2; Otvet
									' 3 and 6 with pr 20 and 21 give (3,20), (3,21), (6,20) and
									' (6,21).
									Call fMass53(Otvet1, pr1, C_2F4, 2, lngPrizActiv)
									Call fMass53(Otvet1, pr2, C_2F4, 2, lngPrizActiv)
									Call fMass53(Otvet2, pr1, C_2F4, 2, lngPrizActiv)
									Call fMass53(Otvet2, pr2, C_2F4, 2, lngPrizActiv)
								End If
							End If
						End If
					End If
				Next jj
				Exit Do
			Loop 
		Next ii
		
		For ii = 0 To myGlobalData.vNumPozicProtivnik27 - 1
			ord = myGlobalData.vPozicProtivnik27(ii, 0)
			oth = myGlobalData.vPozicProtivnik27(ii, 1)
			oth1 = myGlobalData.vPozicProtivnik27(ii, 2)
			oth2 = myGlobalData.vPozicProtivnik27(ii, 3)
			hole = myGlobalData.vPozicProtivnik27(ii, 4)
			Do While True
				For jj = 0 To myGlobalData.vNumPozicProtivnik15 - 1
					act_oth = myGlobalData.vPozicProtivnik15(jj, 0)
					Select Case act_oth
						Case ord, oth, oth1
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						lngPrizActiv = act_oth
						QuestNum = myGlobalData.vPozicProtivnik15(jj, 0)
						pr1 = myGlobalData.vPozicProtivnik15(jj, 1)
						pr2 = myGlobalData.vPozicProtivnik15(jj, 2)
						pr3 = myGlobalData.vPozicProtivnik15(jj, 6)
						pr4 = myGlobalData.vPozicProtivnik15(jj, 7)
						Int1 = myGlobalData.vPozicProtivnik15(jj, 3)
						' This pass negates fAdvantage_prize with the same -1, -1, 1 arguments
						' instead of calling fNotToLoseAdvantage.
						If (oth2 <> Int1 And hole <> Int1) And _
							 Not myGlobalData.f2.fAdvantage_prize(pr1, -1, -1, 1) And _
							 Not myGlobalData.f2.fAdvantage_prize(pr2, -1, -1, 1) And _
							 Not myGlobalData.f2.fAdvantage_prize(pr3, -1, -1, 1) And _
							 Not myGlobalData.f2.fAdvantage_prize(pr4, -1, -1, 1) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 1 Then
								' Only fAdvantage_prize_4Z on the two remaining values is checked
								' here; this pass has no fCheck_2F6 step.
								If Not myGlobalData.f2.fAdvantage_prize_4Z(Otvet1) And Not myGlobalData.f2.fAdvantage_prize_4Z(Otvet2) Then
									' The same four cross pairs as the Igrok pass are recorded, at
									' level 1.
									Call fMass53(Otvet1, pr1, C_2F4, 1, lngPrizActiv)
									Call fMass53(Otvet1, pr2, C_2F4, 1, lngPrizActiv)
									Call fMass53(Otvet2, pr1, C_2F4, 1, lngPrizActiv)
									Call fMass53(Otvet2, pr2, C_2F4, 1, lngPrizActiv)
								End If
							End If
						End If
					End If
				Next jj
				Exit Do
			Loop 
		Next ii
	End Sub
	
	''' <summary>
	''' Each vPozicIgrok13 row supplies ord plus three values from columns 3, 4 and 5, which are
	''' matched against column 0 of vPozicIgrok20. For each match, the three remaining values are
	''' recorded pairwise under C_2F3. The Protivnik13/Protivnik20 pass repeats this at level 1.
	''' </summary>
	Private Sub f2F4Z_1()
		Dim lngPrizActiv As Integer
		Dim ii, jj As Integer
		Dim ord, oth, oth1, oth2, act_oth, pr1, pr2, pr_act_oth As Integer
		Dim IsHole, IncludedPr1, IncludedPr2 As Integer
		Dim Otvet1, Otvet2 As Integer
		For ii = 0 To myGlobalData.vNumPozicIgrok13 - 1
			ord = myGlobalData.vPozicIgrok13(ii, 0)
			oth = myGlobalData.vPozicIgrok13(ii, 3)
			oth1 = myGlobalData.vPozicIgrok13(ii, 4)
			oth2 = myGlobalData.vPozicIgrok13(ii, 5)
			pr1 = myGlobalData.vPozicIgrok13(ii, 8)
			pr2 = myGlobalData.vPozicIgrok13(ii, 9)
			' Columns 8 and 9 are checked once per outer row, before the inner scan; if either
			' passes fAdvantage_loss, no vPozicIgrok20 row is read for this ii.
			If Not myGlobalData.f2.fAdvantage_loss(pr1) And Not myGlobalData.f2.fAdvantage_loss(pr2) Then
				For jj = 0 To myGlobalData.vNumPozicIgrok20 - 1
					act_oth = myGlobalData.vPozicIgrok20(jj, 0)
					Select Case act_oth
						Case ord, oth, oth1, oth2
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						lngPrizActiv = act_oth
						' Beyond the key, only column 1 of the inner row is used, and this sub has
						' no hole test.
						pr_act_oth = myGlobalData.vPozicIgrok20(jj, 1)
						If (Not myGlobalData.f2.fAdvantage_loss(pr_act_oth)) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							' Uses the same first-match selection as f2F2Z_3: IsHole guarantees
							' that exactly one block fires.
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth2 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 1 Then
								If Not myGlobalData.f2.fAdvantage_loss(Otvet1) And Not myGlobalData.f2.fAdvantage_loss(Otvet2) And Not myGlobalData.f2.fAdvantage_loss(IncludedPr2) Then
									' Three calls give the three unordered pairs of the remaining
									' values, tagged C_2F3 at level 2.
									Call fMass53(Otvet1, Otvet2, C_2F3, 2, lngPrizActiv)
									Call fMass53(Otvet1, IncludedPr2, C_2F3, 2, lngPrizActiv)
									Call fMass53(Otvet2, IncludedPr2, C_2F3, 2, lngPrizActiv)
								End If
							End If
						End If
					End If
				Next jj
			End If
		Next ii
		
		For ii = 0 To myGlobalData.vNumPozicProtivnik13 - 1
			ord = myGlobalData.vPozicProtivnik13(ii, 0)
			oth = myGlobalData.vPozicProtivnik13(ii, 3)
			oth1 = myGlobalData.vPozicProtivnik13(ii, 4)
			oth2 = myGlobalData.vPozicProtivnik13(ii, 5)
			pr1 = myGlobalData.vPozicProtivnik13(ii, 8)
			pr2 = myGlobalData.vPozicProtivnik13(ii, 9)
			' The Protivnik pass applies fAdvantage_prize_4Z to the same columns 8 and 9 before
			' any inner row is read.
			If Not myGlobalData.f2.fAdvantage_prize_4Z(pr1) And Not myGlobalData.f2.fAdvantage_prize_4Z(pr2) Then
				For jj = 0 To myGlobalData.vNumPozicProtivnik20 - 1
					act_oth = myGlobalData.vPozicProtivnik20(jj, 0)
					Select Case act_oth
						Case ord, oth, oth1, oth2
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						lngPrizActiv = act_oth
						pr_act_oth = myGlobalData.vPozicProtivnik20(jj, 1)
						If (Not myGlobalData.f2.fAdvantage_prize_4Z(pr_act_oth)) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth2 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 1 Then
								If Not myGlobalData.f2.fAdvantage_prize_4Z(Otvet1) And Not myGlobalData.f2.fAdvantage_prize_4Z(Otvet2) And Not myGlobalData.f2.fAdvantage_prize_4Z(IncludedPr2) Then
									' The same three pairs are recorded at level 1.
									Call fMass53(Otvet1, Otvet2, C_2F3, 1, lngPrizActiv)
									Call fMass53(Otvet1, IncludedPr2, C_2F3, 1, lngPrizActiv)
									Call fMass53(Otvet2, IncludedPr2, C_2F3, 1, lngPrizActiv)
								End If
							End If
						End If
					End If
				Next jj
			End If
		Next ii
	End Sub
	
	''' <summary>
	''' Extends the f2F4Z_1 match by one step. After the three remaining values are found, a
	''' vPozicIgrok15 row keyed by one of them removes that value as well. The inner row's columns 1
	''' and 2 are then each paired with the two values left, under C_2F2. The Protivnik tables
	''' repeat the work at level 1.
	''' </summary>
	Private Sub f2F1B_2()
		' ActOther12 comes from column 10 of the outer row and ActOther14 from column 8 of the
		' vPozicIgrok15 row; when Igrok is "+", either one being 1 admits a row.
		Dim lngPrizActiv, ActOther1, ActOther11, ActOther12, ActOther13, ActOther14, ActQuest1 As Integer
		Dim vOther1 As Integer
		Dim vOther2 As Integer
		Dim ii, jj As Integer
		Dim ord, oth, oth1, oth2, act_oth, pr1, pr2, pr_act_oth As Integer
		Dim IsHole, IncludedQ1, IncludedPr1, IncludedPr2 As Integer
		Dim Otvet1, Otvet2, Int1, Int2, Int3 As Integer
		
		For ii = 0 To myGlobalData.vNumPozicIgrok13 - 1
			ord = myGlobalData.vPozicIgrok13(ii, 0)
			oth = myGlobalData.vPozicIgrok13(ii, 3)
			oth1 = myGlobalData.vPozicIgrok13(ii, 4)
			oth2 = myGlobalData.vPozicIgrok13(ii, 5)
			pr1 = myGlobalData.vPozicIgrok13(ii, 8)
			pr2 = myGlobalData.vPozicIgrok13(ii, 9)
			' Column 10 is read once per outer row and held for the admission test in the
			' innermost loop.
			ActOther12 = myGlobalData.vPozicIgrok13(ii, 10)
			
			' Rows whose column 8 or 9 passes fAdvantage_loss are dropped before any inner scan.
			If Not myGlobalData.f2.fAdvantage_loss(pr1) And Not myGlobalData.f2.fAdvantage_loss(pr2) Then
				For jj = 0 To myGlobalData.vNumPozicIgrok20 - 1
					act_oth = myGlobalData.vPozicIgrok20(jj, 0)
					Select Case act_oth
						Case ord, oth, oth1, oth2
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						lngPrizActiv = act_oth
						pr_act_oth = myGlobalData.vPozicIgrok20(jj, 1)
						' pr_act_oth is kept past this test, because the innermost loop requires
						' it to differ from both ActQuest1 and Int1.
						If Not myGlobalData.f2.fAdvantage_loss(pr_act_oth) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth2 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth1
									IncludedPr1 = 1
								End If
							End If
							' IncludedPr1 is always 1 here because IsHole guaranteed a match; the
							' block below is a third-level scan.
							If IncludedPr1 = 1 Then
								' ActOther11 is the row index into vPozicIgrok15, running over
								' vNumPozicIgrok15 rows.
								For ActOther11 = 0 To myGlobalData.vNumPozicIgrok15 - 1
									' act_oth is reused for the inner key and overwrites the outer
									' one. The outer key survives only in lngPrizActiv, which
									' fMass53 receives, and the next jj reloads act_oth before
									' comparing it again.
									act_oth = myGlobalData.vPozicIgrok15(ActOther11, 0)
									Select Case act_oth
										Case Otvet1, Otvet2, IncludedPr2
											IsHole = 1
										Case Else
											IsHole = 0
									End Select
									If IsHole <> 0 Then
										ActOther1 = myGlobalData.vPozicIgrok15(ActOther11, 0)
										ActQuest1 = myGlobalData.vPozicIgrok15(ActOther11, 1)
										Int1 = myGlobalData.vPozicIgrok15(ActOther11, 2)
										Int2 = myGlobalData.vPozicIgrok15(ActOther11, 6)
										Int3 = myGlobalData.vPozicIgrok15(ActOther11, 7)
										ActOther13 = myGlobalData.vPozicIgrok15(ActOther11, 3)
										ActOther14 = myGlobalData.vPozicIgrok15(ActOther11, 8)
										' A row passes when columns 1, 2, 6 and 7 all fail
										' fAdvantage_loss and one more condition holds. Either
										' Igrok is "0", or Igrok is "+" and outer column 10 or
										' inner column 8 equals 1. Any other Igrok value rejects
										' every row.
										If Not myGlobalData.f2.fAdvantage_loss(ActQuest1) And Not myGlobalData.f2.fAdvantage_loss(Int1) And Not myGlobalData.f2.fAdvantage_loss(Int2) And Not myGlobalData.f2.fAdvantage_loss(Int3) And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (ActOther12 = 1 Or ActOther14 = 1))) Then
											'Проверка на вопросы, включающие номинал
											IncludedQ1 = 0
											' As with the outer match, the first of Otvet1,
											' Otvet2, IncludedPr2 equal to act_oth wins, and the
											' other two become vOther1 and vOther2.
											If IncludedQ1 = 0 Then
												If act_oth = Otvet1 Then
													vOther1 = Otvet2
													vOther2 = IncludedPr2
													IncludedQ1 = 1
												End If
											End If
											If IncludedQ1 = 0 Then
												If act_oth = Otvet2 Then
													vOther1 = Otvet1
													vOther2 = IncludedPr2
													IncludedQ1 = 1
												End If
											End If
											If IncludedQ1 = 0 Then
												If act_oth = IncludedPr2 Then
													vOther1 = Otvet1
													vOther2 = Otvet2
													IncludedQ1 = 1
												End If
											End If
											If IncludedQ1 = 1 Then
												' pr_act_oth, column 1 of the vPozicIgrok20 row,
												' must differ from both ActQuest1 and Int1, so
												' neither first element of the pairs below equals
												' it.
												If Not myGlobalData.f2.fAdvantage_loss(vOther1) And Not myGlobalData.f2.fAdvantage_loss(vOther2) And pr_act_oth <> ActQuest1 And pr_act_oth <> Int1 Then
													' Example: remaining positions 10, 20 and 40, with a
													' vPozicIgrok15 row starting with 20, give
													' vOther1=10 and vOther2=40. This records
													' (ActQuest1,10), (Int1,10), (ActQuest1,40) and
													' (Int1,40) at level 2.
													Call fMass53(ActQuest1, vOther1, C_2F2, 2, lngPrizActiv)
													Call fMass53(Int1, vOther1, C_2F2, 2, lngPrizActiv)
													Call fMass53(ActQuest1, vOther2, C_2F2, 2, lngPrizActiv)
													Call fMass53(Int1, vOther2, C_2F2, 2, lngPrizActiv)
												End If
											End If
										End If
									End If
								Next ActOther11
							End If
						End If
					End If
				Next jj
			End If
		Next ii
		
		' The Protivnik pass runs the same three levels over Protivnik13, Protivnik20 and
		' Protivnik15, with fAdvantage_prize_4Z as the filter, Protivnik in place of Igrok, and
		' level 1.
		For ii = 0 To myGlobalData.vNumPozicProtivnik13 - 1
			ord = myGlobalData.vPozicProtivnik13(ii, 0)
			oth = myGlobalData.vPozicProtivnik13(ii, 3)
			oth1 = myGlobalData.vPozicProtivnik13(ii, 4)
			oth2 = myGlobalData.vPozicProtivnik13(ii, 5)
			pr1 = myGlobalData.vPozicProtivnik13(ii, 8)
			pr2 = myGlobalData.vPozicProtivnik13(ii, 9)
			ActOther12 = myGlobalData.vPozicProtivnik13(ii, 10)
			
			If Not myGlobalData.f2.fAdvantage_prize_4Z(pr1) And Not myGlobalData.f2.fAdvantage_prize_4Z(pr2) Then
				For jj = 0 To myGlobalData.vNumPozicProtivnik20 - 1
					act_oth = myGlobalData.vPozicProtivnik20(jj, 0)
					Select Case act_oth
						Case ord, oth, oth1, oth2
							IsHole = 1
						Case Else
							IsHole = 0
					End Select
					If IsHole <> 0 Then
						lngPrizActiv = act_oth
						pr_act_oth = myGlobalData.vPozicProtivnik20(jj, 1)
						If Not myGlobalData.f2.fAdvantage_prize_4Z(pr_act_oth) Then
							'Проверка на вопросы, включающие номинал
							IncludedPr1 = 0
							If IncludedPr1 = 0 Then
								If act_oth = ord Then
									Otvet1 = oth
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth Then
									Otvet1 = ord
									Otvet2 = oth1
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth1 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth2
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 0 Then
								If act_oth = oth2 Then
									Otvet1 = ord
									Otvet2 = oth
									IncludedPr2 = oth1
									IncludedPr1 = 1
								End If
							End If
							If IncludedPr1 = 1 Then
								' Here too act_oth is overwritten by the inner key, while
								' lngPrizActiv keeps the Protivnik20 key for fMass53.
								For ActOther11 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
									act_oth = myGlobalData.vPozicProtivnik15(ActOther11, 0)
									Select Case act_oth
										Case Otvet1, Otvet2, IncludedPr2
											IsHole = 1
										Case Else
											IsHole = 0
									End Select
									If IsHole <> 0 Then
										ActOther1 = myGlobalData.vPozicProtivnik15(ActOther11, 0)
										ActQuest1 = myGlobalData.vPozicProtivnik15(ActOther11, 1)
										Int1 = myGlobalData.vPozicProtivnik15(ActOther11, 2)
										Int2 = myGlobalData.vPozicProtivnik15(ActOther11, 6)
										Int3 = myGlobalData.vPozicProtivnik15(ActOther11, 7)
										ActOther13 = myGlobalData.vPozicProtivnik15(ActOther11, 3)
										ActOther14 = myGlobalData.vPozicProtivnik15(ActOther11, 8)
										' Uses the same admission rule as the Igrok pass, read
										' from myGlobalData.Protivnik with ActOther12 and
										' ActOther14.
										If Not myGlobalData.f2.fAdvantage_prize_4Z(ActQuest1) And Not myGlobalData.f2.fAdvantage_prize_4Z(Int1) And Not myGlobalData.f2.fAdvantage_prize_4Z(Int2) And Not myGlobalData.f2.fAdvantage_prize_4Z(Int3) And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (ActOther12 = 1 Or ActOther14 = 1))) Then
											'Проверка на вопросы, включающие номинал
											IncludedQ1 = 0
											If IncludedQ1 = 0 Then
												If act_oth = Otvet1 Then
													vOther1 = Otvet2
													vOther2 = IncludedPr2
													IncludedQ1 = 1
												End If
											End If
											If IncludedQ1 = 0 Then
												If act_oth = Otvet2 Then
													vOther1 = Otvet1
													vOther2 = IncludedPr2
													IncludedQ1 = 1
												End If
											End If
											If IncludedQ1 = 0 Then
												If act_oth = IncludedPr2 Then
													vOther1 = Otvet1
													vOther2 = Otvet2
													IncludedQ1 = 1
												End If
											End If
											If IncludedQ1 = 1 Then
												' Records the same four pairs as the Igrok pass, at
												' level 1, after the same pr_act_oth test.
												If Not myGlobalData.f2.fAdvantage_prize_4Z(vOther1) And Not myGlobalData.f2.fAdvantage_prize_4Z(vOther2) And pr_act_oth <> ActQuest1 And pr_act_oth <> Int1 Then
													Call fMass53(ActQuest1, vOther1, C_2F2, 1, lngPrizActiv)
													Call fMass53(Int1, vOther1, C_2F2, 1, lngPrizActiv)
													Call fMass53(ActQuest1, vOther2, C_2F2, 1, lngPrizActiv)
													Call fMass53(Int1, vOther2, C_2F2, 1, lngPrizActiv)
												End If
											End If
										End If
									End If
								Next ActOther11
							End If
						End If
					End If
				Next jj
			End If
		Next ii
	End Sub
End Class
