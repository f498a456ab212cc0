' Chooses a value for myGlobalData.vPozicIgrok by scanning the numbered row tables kept in
' myGlobalData and filtering candidates through the predicates on myGlobalData.f2. Each table is
' read from row 0 up to its vNum count minus one, and each method stops at the first row that
' passes every test, so row order decides the result. Whenever a value is written, vFlag3 is also
' set to 1; when nothing qualifies, neither is touched. For the methods taking n, n = 2 uses the
' Igrok tables and n = 1 the Protivnik tables, and any other n does nothing.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	
	''' <summary>
	''' Looks for a row of table 53 whose column 0 (pC1) and column 1 (pC2) both have a follow-up in
	''' tables 20, 47 or 26. The whole scan runs twice: the second pass also accepts a table 26
	''' match for pC2. The n = 1 branch mirrors the n = 2 branch but uses fAdvantage_prize_4Z
	''' instead of fNotToLoseAdvantage and allows fewer column-2 codes in table 26.
	''' </summary>
	Private Sub f2F_4_F2_or_4_4_or_F2_F2_or_F_4_or_F_F2(ByVal n As Integer)
		Dim pC1 As Integer
		Dim pC2 As Integer
		Dim pC25 As Integer
		Dim pC3 As Integer
		Dim pC4 As Integer
		Dim pC5 As Integer
		Dim pC6 As Integer
		Dim pC7 As Integer
		Dim pC8 As Integer
		Dim pC9 As Integer
		Dim Pos_21 As Integer
		Dim Pos_41 As Integer
		Dim myVar1 As Integer
		Dim MyVar2 As Integer
		Dim MyVar3 As Integer
		Dim i_11 As Integer
		Dim j_11 As Integer
		Dim k_11 As Integer
		Dim k_13 As Integer
		Dim k_15 As Integer
		Dim i_13 As Integer
		Dim i_14 As Integer
		Dim i_15 As Integer
		Dim i_16 As Integer
		Dim K_14 As Integer
		Dim Cnt1 As Integer
		Dim Flag_2 As Integer
		' Cnt1 counts the passes: 0 is the first pass and 1 is the second, which turns on the
		' table 26 stage.
		If (n = 2) Then
			Cnt1 = 0
			While (1 = 1)
				For Flag_2 = 0 To (myGlobalData.vNumPozicIgrok53 - 1)
					pC1 = myGlobalData.vPozicIgrok53(Flag_2, 0)
					pC2 = myGlobalData.vPozicIgrok53(Flag_2, 1)
					pC25 = myGlobalData.vPozicIgrok53(Flag_2, 2)
					pC3 = myGlobalData.vPozicIgrok53(Flag_2, 3)
					' All result slots and stage flags are reset for each table 53 row. pC5, pC6
					' and pC8 are not reset, so they keep whatever the last match left in them.
					myVar1 = -1
					MyVar2 = -1
					MyVar3 = -1
					i_13 = 0
					i_14 = 0
					i_15 = 0
					i_16 = 0
					' i_13 is always 0 here, so this block always runs. Stage one tries table 20
					' first, and i_15 records that the table 20 route succeeded.
					If (i_13 = 0) Then
						For i_11 = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
							pC4 = myGlobalData.vPozicIgrok20(i_11, 0)
							Pos_41 = pC4
							If (Pos_41 = pC1) Then
								pC5 = myGlobalData.vPozicIgrok20(i_11, 1)
								' The follow-up value in column 1 must differ from pC3 and must
								' pass fNotToLoseAdvantage with the fixed -1, -1, 1 arguments.
								If (pC5 <> pC3) And (myGlobalData.f2.fNotToLoseAdvantage(pC5, -1, -1, 1)) Then
									myVar1 = pC1
									i_13 = 1
									i_15 = 1
									Exit For
								End If
							End If
						Next 
					End If
					' This is the fallback for pC1 through table 47. It stores column 3 in pC6 and
					' column 5 in pC8, which the pC2 checks below compare against.
					If (i_13 = 0) Then
						For j_11 = 0 To (myGlobalData.vNumPozicIgrok47 - 1)
							pC4 = myGlobalData.vPozicIgrok47(j_11, 0)
							Pos_41 = pC4
							If (Pos_41 = pC1) Then
								If (1 = 1) Then
									pC6 = myGlobalData.vPozicIgrok47(j_11, 3)
									pC8 = myGlobalData.vPozicIgrok47(j_11, 5)
									' The column-3 value must differ from pC3 and must fail
									' fPosRoundPos against pC3.
									If (pC6 <> pC3) And (Not myGlobalData.f2.fPosRoundPos(pC3, pC6)) Then
										myVar1 = pC1
										i_13 = 1
										Exit For
									End If
								End If
							End If
						Next 
					End If
					' Stage two is reached only when pC1 qualified, which means myVar1 already
					' holds pC1.
					If (i_13 = 1) Then
						If (i_14 = 0) Then
							For k_11 = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
								pC4 = myGlobalData.vPozicIgrok20(k_11, 0)
								Pos_41 = pC4
								If (Pos_41 = pC2) Then
									pC7 = myGlobalData.vPozicIgrok20(k_11, 1)
									' The same table 20 test as for pC1, plus a rule that its
									' follow-up must differ from pC6. i_16 records that this route
									' succeeded.
									If (pC7 <> pC3) And (myGlobalData.f2.fNotToLoseAdvantage(pC7, -1, -1, 1)) And (pC6 <> pC7) Then
										MyVar2 = pC2
										i_14 = 1
										i_16 = 1
										Exit For
									End If
								End If
							Next 
						End If
						' The table 47 route for pC2. An empty Then branch means the row is
						' skipped, and only the final ElseIf accepts it.
						If (i_14 = 0) Then
							For k_13 = 0 To (myGlobalData.vNumPozicIgrok47 - 1)
								pC4 = myGlobalData.vPozicIgrok47(k_13, 0)
								Pos_41 = pC4
								If (Pos_41 = pC2) Then
									If (1 = 1) Then
										K_14 = myGlobalData.vPozicIgrok47(k_13, 3)
										pC9 = myGlobalData.vPozicIgrok47(k_13, 5)
										' A row is rejected when its column 5 equals pC8 and its
										' column 3 passes fPosRoundPos against pC6.
										If (pC9 = pC8) And (myGlobalData.f2.fPosRoundPos(K_14, pC6)) Then
										ElseIf (K_14 <> pC3) And (Not myGlobalData.f2.fPosRoundPos(pC3, K_14)) Then
											' A row is rejected when its column 3 equals pC6 and
											' fPosRoundPos(pC2, pC1) holds. Otherwise it is
											' accepted only if column 3 differs from pC5.
											If (K_14 = pC6) And (myGlobalData.f2.fPosRoundPos(pC2, pC1)) Then
											ElseIf (K_14 <> pC5) Then
												MyVar2 = pC2
												i_14 = 1
												Exit For
											End If
										End If
									End If
								End If
							Next 
						End If
						' On the second pass only, table 26 rows whose column 2 is 2, 4 or 13 can
						' qualify pC2. This route sets MyVar3, not MyVar2, so MyVar2 stays -1 for
						' the selection below.
						If (Cnt1 = 1) Then
							If (i_14 = 0) Then
								For k_15 = 0 To (myGlobalData.vNumPozicIgrok26 - 1)
									Select Case (myGlobalData.vPozicIgrok26(k_15, 2))
										Case 2, 4, 13
											pC4 = myGlobalData.vPozicIgrok26(k_15, 0)
											Pos_41 = pC4
											If (Pos_41 = pC2) Then
												Pos_21 = myGlobalData.vPozicIgrok26(k_15, 1)
												If (Not myGlobalData.f2.fPosRoundPos(pC3, Pos_21)) And (Pos_21 <> pC3) Then
													MyVar3 = pC2
													i_14 = 1
													Exit For
												End If
											End If
									End Select
								Next 
							End If
						End If
						' Selection order: a table 20 route for pC1 wins at once, then a table 20
						' route for pC2. Otherwise both came through tables 47 or 26, and the
						' danger checks decide. If pC1 equals pC2, the row is dropped.
						If (i_14 = 1) Then
							If (i_15 = 1) Then
								myGlobalData.vPozicIgrok = myVar1
								vFlag3 = 1
								Exit Sub
							ElseIf (i_16 = 1) Then
								myGlobalData.vPozicIgrok = MyVar2
								vFlag3 = 1
								Exit Sub
							ElseIf (myVar1 = MyVar2) Then
							Else
								' And is evaluated before Or, so this reads as Igrok = "0" Or
								' (Igrok = "+" And neither value flagged). If this fails, the row
								' is dropped through NextExit.
								If (myVar1 <> -1) And (MyVar2 <> -1) Then
									If (myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(myVar1)) And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(MyVar2)) Then
									Else
										GoTo NextExit
									End If
								End If
								' pC1 is preferred. For example, if pC2 qualified only through
								' table 26, MyVar2 is -1, so only pC1 can be taken here.
								If (myVar1 <> -1) Then
									If (myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(myVar1)) Then
										myGlobalData.vPozicIgrok = myVar1
										vFlag3 = 1
										Exit Sub
									End If
								End If
								If (MyVar2 <> -1) Then
									If (myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(MyVar2)) Then
										myGlobalData.vPozicIgrok = MyVar2
										vFlag3 = 1
										Exit Sub
									End If
								End If
							End If
' This label is the jump target that abandons the current table 53 row and continues with the next
' one.
NextExit:
						End If
					End If
				Next 
				' After the first full pass, the scan repeats once with the table 26 stage
				' enabled. After the second pass, the loop ends.
				If (Cnt1 = 0) Then
					Cnt1 = Cnt1 + 1
				Else
					Exit While
				End If
			End While
		End If
		' The same algorithm over the Protivnik tables. The result is still written to
		' vPozicIgrok.
		If (n = 1) Then
			Cnt1 = 0
			While (1 = 1)
				For k_11 = 0 To (myGlobalData.vNumPozicProtivnik53 - 1)
					pC1 = myGlobalData.vPozicProtivnik53(k_11, 0)
					pC2 = myGlobalData.vPozicProtivnik53(k_11, 1)
					pC25 = myGlobalData.vPozicProtivnik53(k_11, 2)
					pC3 = myGlobalData.vPozicProtivnik53(k_11, 3)
					myVar1 = -1
					MyVar2 = -1
					MyVar3 = -1
					i_13 = 0
					i_14 = 0
					i_15 = 0
					i_16 = 0
					If (i_13 = 0) Then
						For j_11 = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
							pC4 = myGlobalData.vPozicProtivnik20(j_11, 0)
							Pos_41 = pC4
							If (Pos_41 = pC1) Then
								pC5 = myGlobalData.vPozicProtivnik20(j_11, 1)
								' In this branch a follow-up qualifies when fAdvantage_prize_4Z is
								' False.
								If (pC5 <> pC3) And (Not myGlobalData.f2.fAdvantage_prize_4Z(pC5)) Then
									myVar1 = pC1
									i_13 = 1
									i_15 = 1
									Exit For
								End If
							End If
						Next 
					End If
					If (i_13 = 0) Then
						For j_11 = 0 To (myGlobalData.vNumPozicProtivnik47 - 1)
							pC4 = myGlobalData.vPozicProtivnik47(j_11, 0)
							Pos_41 = pC4
							If (Pos_41 = pC1) Then
								If (1 = 1) Then
									pC6 = myGlobalData.vPozicProtivnik47(j_11, 3)
									pC8 = myGlobalData.vPozicProtivnik47(j_11, 5)
									If (pC6 <> pC3) And (Not myGlobalData.f2.fPosRoundPos(pC3, pC6)) Then
										myVar1 = pC1
										i_13 = 1
										Exit For
									End If
								End If
							End If
						Next 
					End If
					If (i_13 = 1) Then
						If (i_14 = 0) Then
							For i_11 = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
								pC4 = myGlobalData.vPozicProtivnik20(i_11, 0)
								Pos_41 = pC4
								If (Pos_41 = pC2) Then
									pC7 = myGlobalData.vPozicProtivnik20(i_11, 1)
									If (pC7 <> pC3) And (Not myGlobalData.f2.fAdvantage_prize_4Z(pC7)) And (pC6 <> pC7) Then
										MyVar2 = pC2
										i_14 = 1
										i_16 = 1
										Exit For
									End If
								End If
							Next 
						End If
						If (i_14 = 0) Then
							For k_13 = 0 To (myGlobalData.vNumPozicProtivnik47 - 1)
								pC4 = myGlobalData.vPozicProtivnik47(k_13, 0)
								Pos_41 = pC4
								If (Pos_41 = pC2) Then
									If (1 = 1) Then
										K_14 = myGlobalData.vPozicProtivnik47(k_13, 3)
										pC9 = myGlobalData.vPozicProtivnik47(k_13, 5)
										If (pC9 = pC8) And (myGlobalData.f2.fPosRoundPos(K_14, pC6)) Then
										ElseIf (K_14 <> pC3) And (Not myGlobalData.f2.fPosRoundPos(pC3, K_14)) Then
											If (K_14 = pC6) And (myGlobalData.f2.fPosRoundPos(pC2, pC1)) Then
											ElseIf (K_14 <> pC5) Then
												MyVar2 = pC2
												i_14 = 1
												Exit For
											End If
										End If
									End If
								End If
							Next 
						End If
						If (Cnt1 = 1) Then
							If (i_14 = 0) Then
								For k_15 = 0 To (myGlobalData.vNumPozicProtivnik26 - 1)
									' Only column-2 codes 2 and 13 are accepted here. The n = 2
									' branch also accepts 4.
									Select Case (myGlobalData.vPozicProtivnik26(k_15, 2))
										Case 2, 13
											pC4 = myGlobalData.vPozicProtivnik26(k_15, 0)
											Pos_41 = pC4
											If (Pos_41 = pC2) Then
												Pos_21 = myGlobalData.vPozicProtivnik26(k_15, 1)
												If (Not myGlobalData.f2.fPosRoundPos(pC3, Pos_21)) And (Pos_21 <> pC3) Then
													MyVar3 = pC2
													i_14 = 1
													Exit For
												End If
											End If
									End Select
								Next 
							End If
						End If
						' Exit While leaves the loop, and nothing runs after it before End Sub, so
						' it behaves like Exit Sub.
						If (i_14 = 1) Then
							If (i_15 = 1) Then
								myGlobalData.vPozicIgrok = myVar1
								vFlag3 = 1
								Exit While
							ElseIf (i_16 = 1) Then
								myGlobalData.vPozicIgrok = MyVar2
								vFlag3 = 1
								Exit While
							ElseIf (myVar1 = MyVar2) Then
							Else
								If (myVar1 <> -1) And (MyVar2 <> -1) Then
									If (myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(myVar1)) And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(MyVar2)) Then
									Else
										GoTo NextExit2
									End If
								End If
								If (myVar1 <> -1) Then
									If (myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(myVar1)) Then
										myGlobalData.vPozicIgrok = myVar1
										vFlag3 = 1
										Exit While
									End If
								End If
								If (MyVar2 <> -1) Then
									If (myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(MyVar2)) Then
										myGlobalData.vPozicIgrok = MyVar2
										vFlag3 = 1
										Exit While
									End If
								End If
							End If
NextExit2:
						End If
					End If
				Next 
				If (Cnt1 = 0) Then
					Cnt1 = Cnt1 + 1
				Else
					Exit While
				End If
			End While
		End If
	End Sub
	
	''' <summary>
	''' Chains four tables: a table 27 row, then a table 20 row matching its pC1, then a table 15
	''' row matching pC2 or pC3, then a table 24 row matching that row's column 1 or 2. It writes
	''' the matched table 24 key into vPozicIgrok. n = 2 tests values with Not fAdvantage_loss and n
	''' = 1 with Not fAdvantage_prize_4Z.
	''' </summary>
	Private Sub fCombo65(ByVal n As Integer)
		Dim Flag_1 As Integer
		Dim Flag_2 As Integer
		Dim Flag_3 As Integer
		Dim Flag_4 As Integer
		Dim pC1 As Integer
		Dim pC2 As Integer
		Dim pC3 As Integer
		Dim pC4 As Integer
		Dim pC5 As Integer
		Dim pC6 As Integer
		Dim pC7 As Integer
		Dim pC8 As Integer
		Dim pC9 As Integer
		Dim pC10 As Integer
		Dim pC11 As Integer
		Dim pC12 As Integer
		Dim pC13 As Integer
		Dim pC14 As Integer
		Dim pC15 As Integer
		Dim MyVar1 As Integer
		Dim MyVar2 As Integer
		Dim MyVar3 As Integer
		Dim i_11 As Integer
		Dim i_12 As Integer
		Dim i_13 As Integer
		Dim i_17 As Integer
		Dim Pos_41 As Integer
		If (n = 2) Then
			For Flag_1 = 0 To (myGlobalData.vNumPozicIgrok27 - 1)
				pC1 = myGlobalData.vPozicIgrok27(Flag_1, 0)
				pC2 = myGlobalData.vPozicIgrok27(Flag_1, 1)
				pC3 = myGlobalData.vPozicIgrok27(Flag_1, 2)
				pC4 = myGlobalData.vPozicIgrok27(Flag_1, 3)
				pC5 = myGlobalData.vPozicIgrok27(Flag_1, 4)
				' myGlobalData.vPos1_1 serves as a scratch value that every loop level overwrites.
				' Each inner test reads it right after its own assignment, so that order must
				' stay.
				For Flag_2 = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
					myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(Flag_2, 0)
					Pos_41 = myGlobalData.vPos1_1
					If (Pos_41 = pC1) Then
						pC6 = myGlobalData.vPozicIgrok20(Flag_2, 1)
						If (Not myGlobalData.f2.fAdvantage_loss(pC6)) Then
							For Flag_3 = 0 To (myGlobalData.vNumPozicIgrok15 - 1)
								myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(Flag_3, 0)
								Pos_41 = myGlobalData.vPos1_1
								' A table 15 row is keyed on either of the two values pC2 and pC3.
								' Its column 3 (MyVar3) must differ from pC4 and pC5, and its
								' columns 6 and 7 must pass the check.
								If (Pos_41 = pC2) Or (Pos_41 = pC3) Then
									pC7 = myGlobalData.vPozicIgrok15(Flag_3, 0)
									pC8 = myGlobalData.vPozicIgrok15(Flag_3, 1)
									pC9 = myGlobalData.vPozicIgrok15(Flag_3, 2)
									MyVar1 = myGlobalData.vPozicIgrok15(Flag_3, 6)
									MyVar2 = myGlobalData.vPozicIgrok15(Flag_3, 7)
									MyVar3 = myGlobalData.vPozicIgrok15(Flag_3, 3)
									If (MyVar3 <> pC4) And (MyVar3 <> pC5) And (Not myGlobalData.f2.fAdvantage_loss(MyVar1)) And (Not myGlobalData.f2.fAdvantage_loss(MyVar2)) Then
										i_11 = 0
										If (i_11 = 0) Then
											' This picks the partner of the matched key. For
											' example, with pC2 = 10 and pC3 = 12, a key of 12
											' gives i_12 = 10, and the partner must pass the check
											' too. If pC2 equals pC3, the first test wins.
											If (myGlobalData.vPos1_1 = pC2) Then
												i_12 = pC3
												i_11 = 1
											End If
										End If
										If (i_11 = 0) Then
											If (myGlobalData.vPos1_1 = pC3) Then
												i_12 = pC2
												i_11 = 1
											End If
										End If
										If (i_11 = 1) Then
											If (Not myGlobalData.f2.fAdvantage_loss(i_12)) Then
												' This must run after the partner was taken from
												' vPos1_1, because this loop overwrites that value.
												For Flag_4 = 0 To (myGlobalData.vNumPozicIgrok24 - 1)
													myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(Flag_4, 0)
													Pos_41 = myGlobalData.vPos1_1
													If (Pos_41 = pC8) Or (Pos_41 = pC9) Then
														pC10 = myGlobalData.vPozicIgrok24(Flag_4, 1)
														pC11 = myGlobalData.vPozicIgrok24(Flag_4, 4)
														pC12 = myGlobalData.vPozicIgrok24(Flag_4, 5)
														pC13 = myGlobalData.vPozicIgrok24(Flag_4, 2)
														pC14 = myGlobalData.vPozicIgrok24(Flag_4, 3)
														pC15 = myGlobalData.vPozicIgrok24(Flag_4, 0)
														' The table 24 row's columns 2 and 3 must differ
														' from MyVar3, and its columns 1, 4 and 5 must pass
														' the check. Its partner is found the same way as
														' above.
														If (MyVar3 <> pC13) And (MyVar3 <> pC14) And (Not myGlobalData.f2.fAdvantage_loss(pC10)) And (Not myGlobalData.f2.fAdvantage_loss(pC11)) And (Not myGlobalData.f2.fAdvantage_loss(pC12)) Then
															i_13 = 0
															If (i_13 = 0) Then
																If (myGlobalData.vPos1_1 = pC8) Then
																	i_17 = pC9
																	i_13 = 1
																End If
															End If
															If (i_13 = 0) Then
																If (myGlobalData.vPos1_1 = pC9) Then
																	i_17 = pC8
																	i_13 = 1
																End If
															End If
															If (i_13 = 1) Then
																If (Not myGlobalData.f2.fAdvantage_loss(i_17)) Then
																	' vPos1_1 here is the column 0 of the table 24 row,
																	' which is either pC8 or pC9.
																	myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
													End If
												Next 
											End If
										End If
									End If
								End If
							Next 
						End If
					End If
				Next 
			Next 
		End If
		If (n = 1) Then
			For Flag_1 = 0 To (myGlobalData.vNumPozicProtivnik27 - 1)
				pC1 = myGlobalData.vPozicProtivnik27(Flag_1, 0)
				pC2 = myGlobalData.vPozicProtivnik27(Flag_1, 1)
				pC3 = myGlobalData.vPozicProtivnik27(Flag_1, 2)
				pC4 = myGlobalData.vPozicProtivnik27(Flag_1, 3)
				pC5 = myGlobalData.vPozicProtivnik27(Flag_1, 4)
				For Flag_2 = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
					myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(Flag_2, 0)
					Pos_41 = myGlobalData.vPos1_1
					If (Pos_41 = pC1) Then
						pC6 = myGlobalData.vPozicProtivnik20(Flag_2, 1)
						If (Not myGlobalData.f2.fAdvantage_prize_4Z(pC6)) Then
							For Flag_3 = 0 To (myGlobalData.vNumPozicProtivnik15 - 1)
								myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(Flag_3, 0)
								Pos_41 = myGlobalData.vPos1_1
								If (Pos_41 = pC2) Or (Pos_41 = pC3) Then
									pC7 = myGlobalData.vPozicProtivnik15(Flag_3, 0)
									pC8 = myGlobalData.vPozicProtivnik15(Flag_3, 1)
									pC9 = myGlobalData.vPozicProtivnik15(Flag_3, 2)
									MyVar1 = myGlobalData.vPozicProtivnik15(Flag_3, 6)
									MyVar2 = myGlobalData.vPozicProtivnik15(Flag_3, 7)
									MyVar3 = myGlobalData.vPozicProtivnik15(Flag_3, 3)
									If (MyVar3 <> pC4) And (MyVar3 <> pC5) And (Not myGlobalData.f2.fAdvantage_prize_4Z(MyVar1)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(MyVar2)) Then
										i_11 = 0
										If (i_11 = 0) Then
											If (myGlobalData.vPos1_1 = pC2) Then
												i_12 = pC3
												i_11 = 1
											End If
										End If
										If (i_11 = 0) Then
											If (myGlobalData.vPos1_1 = pC3) Then
												i_12 = pC2
												i_11 = 1
											End If
										End If
										If (i_11 = 1) Then
											If (Not myGlobalData.f2.fAdvantage_prize_4Z(i_12)) Then
												For Flag_4 = 0 To (myGlobalData.vNumPozicProtivnik24 - 1)
													myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(Flag_4, 0)
													Pos_41 = myGlobalData.vPos1_1
													If (Pos_41 = pC8) Or (Pos_41 = pC9) Then
														pC10 = myGlobalData.vPozicProtivnik24(Flag_4, 1)
														pC11 = myGlobalData.vPozicProtivnik24(Flag_4, 4)
														pC12 = myGlobalData.vPozicProtivnik24(Flag_4, 5)
														pC13 = myGlobalData.vPozicProtivnik24(Flag_4, 2)
														pC14 = myGlobalData.vPozicProtivnik24(Flag_4, 3)
														pC15 = myGlobalData.vPozicProtivnik24(Flag_4, 0)
														If (MyVar3 <> pC13) And (MyVar3 <> pC14) And (Not myGlobalData.f2.fAdvantage_prize_4Z(pC10)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(pC11)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(pC12)) Then
															i_13 = 0
															If (i_13 = 0) Then
																If (myGlobalData.vPos1_1 = pC8) Then
																	i_17 = pC9
																	i_13 = 1
																End If
															End If
															If (i_13 = 0) Then
																If (myGlobalData.vPos1_1 = pC9) Then
																	i_17 = pC8
																	i_13 = 1
																End If
															End If
															If (i_13 = 1) Then
																If (Not myGlobalData.f2.fAdvantage_prize_4Z(i_17)) Then
																	myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
													End If
												Next 
											End If
										End If
									End If
								End If
							Next 
						End If
					End If
				Next 
			Next 
		End If
	End Sub
	
	
	''' <summary>
	''' Works only on the Protivnik tables. It takes the first table 37 row whose column 1 is 1 and
	''' whose value pC1 appears in columns 1 to 3 of some table 30 row, provided that row is not
	''' entirely flagged by fAdvantage_loss_2 and that pC1 is not reported by fPosRoundPos as near
	''' column 0 or near any entry of table 35.
	''' </summary>
	Private Sub fProtection_4_Mass37_Type1()
		Dim Flag_1 As Integer
		Dim Flag_2 As Integer
		Dim Flag_3 As Integer
		Dim Flag_4 As Integer
		Dim Flag_5 As Integer
		Dim Flag_6 As Integer
		Dim pC1 As Integer
		Dim pC2 As Integer
		Dim pC3 As Integer
		Dim pC4 As Integer
		Dim pC5 As Integer
		Dim pC6 As Integer
		Dim Pos_1 As Integer
		For Flag_1 = 0 To (myGlobalData.vNumPozicProtivnik37 - 1)
			pC1 = myGlobalData.vPozicProtivnik37(Flag_1, 0)
			pC2 = myGlobalData.vPozicProtivnik37(Flag_1, 1)
			' Rows with any other code in column 1 are ignored.
			Select Case pC2
				Case 1
					For Flag_2 = 0 To (myGlobalData.vNumPozicProtivnik30 - 1)
						pC3 = myGlobalData.vPozicProtivnik30(Flag_2, 0)
						pC4 = myGlobalData.vPozicProtivnik30(Flag_2, 1)
						pC5 = myGlobalData.vPozicProtivnik30(Flag_2, 2)
						pC6 = myGlobalData.vPozicProtivnik30(Flag_2, 3)
						' The match succeeds when pC1 equals any one of the three column values.
						' Column 0 (pC3) is not part of the match.
						Select Case pC1
							Case pC4, pC5, pC6
								Flag_3 = 1
							Case Else
								Flag_3 = 0
						End Select
						If (Flag_3 = 1) Then
							Flag_4 = 0
							' The row is skipped only when all four values are flagged. A single
							' unflagged value lets it through.
							If (myGlobalData.f2.fAdvantage_loss_2(pC3)) And (myGlobalData.f2.fAdvantage_loss_2(pC4)) And (myGlobalData.f2.fAdvantage_loss_2(pC5)) And (myGlobalData.f2.fAdvantage_loss_2(pC6)) Then
								Flag_4 = 1
							End If
							If (Flag_4 = 0) Then
								If (Not myGlobalData.f2.fPosRoundPos(pC3, pC1)) Then
									Flag_5 = 0
									' Table 35 is one-dimensional. One hit from fPosRoundPos
									' against pC1 rejects the candidate for this table 30 row, but
									' later table 30 rows are still tried.
									For Flag_6 = 0 To (myGlobalData.vNumPozicProtivnik35 - 1)
										Pos_1 = myGlobalData.vPozicProtivnik35(Flag_6)
										If (myGlobalData.f2.fPosRoundPos(Pos_1, pC1)) Then
											Flag_5 = 1
											Exit For
										End If
									Next 
									If (Flag_5 = 0) Then
										myGlobalData.vPozicIgrok = pC1
										vFlag3 = 1
										Exit Sub
									End If
								End If
							End If
						End If
					Next 
			End Select
		Next 
	End Sub
	
End Class
