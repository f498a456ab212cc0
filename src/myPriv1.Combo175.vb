' Two private search routines share one pattern: walk a chain of position tables kept on
' myGlobalData, linking rows by shared cell values, with each link gated by predicates on
' myGlobalData.f2. fCombo175 chains tables 20, 13, 24, 15 and 24 again, for the Igrok side (n = 2)
' or the Protivnik side (n = 1). fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_34Z
' chains Protivnik tables 20, 30, 13, 20, 15 and 20. On the first chain whose final check passes,
' each routine stores a cell in myGlobalData.vPozicIgrok, sets the class field vFlag3 to 1 and
' returns at once. When nothing matches, neither routine writes anything, so callers must reset
' vFlag3 themselves.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class myPriv1

	''' <summary>
	''' Only n = 2 and n = 1 do anything; any other value returns without touching vPozicIgrok or
	''' vFlag3. The two branches have the same shape but read different tables and call different f2
	''' predicates.
	''' </summary>
	Private Sub fCombo175(ByVal n As Integer)
		' s is reused as a scratch key at every nesting level, and each loop reloads it before it
		' is compared, so each selection always sees the current row's key.
		Dim r, X, uu, tua, Mgr As Integer, s, Y, vv, ubi, s1, Y1, vv1, ubi1, Mstr, Mgr2 As Integer
		Dim b, c, d, e, k31, k33, k34 As Integer, c8, c12, c20 As Integer, c7, c11 As Integer, c15 As Integer, c16 As Integer
		Dim k9, k10, k13, k14, k15, k17, Mstr2, Mgr21, Mstr55, Mgr54, posk11, posk12, posk13 As Integer
		Dim y15, ubii, Mgr3, Mstr3 As Integer
		Dim i3, i4, i6, i15, i26, i35 As Integer

		If n = 2 Then
			' The outer loop reloads r and X on every row, so the later reuse of r as a table-15
			' value does not leak into the next row's fPosRoundPos check.
			For i4 = 0 To myGlobalData.vNumPozicIgrok20 - 1
				r = myGlobalData.vPozicIgrok20(i4, 0)
				X = myGlobalData.vPozicIgrok20(i4, 1)
				uu = myGlobalData.vPozicIgrok20(i4, 3)
				tua = myGlobalData.vPozicIgrok20(i4, 4)
				Mgr = myGlobalData.vPozicIgrok20(i4, 5)
				' Column 0 and column 1 of a table-20 row form the starting pair; the pair is used
				' only when fPosRoundPos accepts it and fAdvantage_loss_2 rejects column 0.
				If myGlobalData.f2.fPosRoundPos(r, X) And Not myGlobalData.f2.fAdvantage_loss_2(r) Then
					For i3 = 0 To myGlobalData.vNumPozicIgrok13 - 1
						s = myGlobalData.vPozicIgrok13(i3, 0)
						Y = myGlobalData.vPozicIgrok13(i3, 3)
						vv = myGlobalData.vPozicIgrok13(i3, 4)
						ubi = myGlobalData.vPozicIgrok13(i3, 5)
						' Columns 0, 3, 4 and 5 of a table-13 row form a group of four cells, and
						' the row qualifies only when X is one of them.
						If X = s Or X = Y Or X = vv Or X = ubi Then
							s1 = myGlobalData.vPozicIgrok13(i3, 0)
							Y1 = myGlobalData.vPozicIgrok13(i3, 3)
							vv1 = myGlobalData.vPozicIgrok13(i3, 4)
							ubi1 = myGlobalData.vPozicIgrok13(i3, 5)
							Mstr = myGlobalData.vPozicIgrok13(i3, 8)
							Mgr2 = myGlobalData.vPozicIgrok13(i3, 9)
							' Columns 8 and 9 of the group row must both fail fAdvantage_loss
							' before the group is used.
							If Not myGlobalData.f2.fAdvantage_loss(Mstr) And Not myGlobalData.f2.fAdvantage_loss(Mgr2) Then
								' The four blocks below copy the three group cells other than X
								' into c8, c12 and c20, keeping row order. The first match wins,
								' so if X repeats in the row the earliest column counts. For
								' example, with s = 10, Y = 14, vv = 19, ubi = 23 and X = 19, the
								' result is c8 = 10, c12 = 14, c20 = 23.
								b = 0
								If b = 0 Then
									If X = s Then
										c8 = Y
										c12 = vv
										c20 = ubi
										b = 1
									End If
								End If
								If b = 0 Then
									If X = Y Then
										c8 = s
										c12 = vv
										c20 = ubi
										b = 1
									End If
								End If
								If b = 0 Then
									If X = vv Then
										c8 = s
										c12 = Y
										c20 = ubi
										b = 1
									End If
								End If
								If b = 0 Then
									If X = ubi Then
										c8 = s
										c12 = Y
										c20 = vv
										b = 1
									End If
								End If
								If b = 1 Then
									If 1 = 1 Then
										For i26 = 0 To myGlobalData.vNumPozicIgrok24 - 1
											s = myGlobalData.vPozicIgrok24(i26, 0)
											' A table-24 row is followed only when its column 0
											' equals one of the three remaining group cells.
											Select Case s
												Case c8, c12, c20
													c = 1
												Case Else
													c = 0
											End Select
											If c = 1 Then
												k9 = myGlobalData.vPozicIgrok24(i26, 1)
												k13 = myGlobalData.vPozicIgrok24(i26, 4)
												k14 = myGlobalData.vPozicIgrok24(i26, 5)
												' Mstr2 and Mgr21 are saved so the second table-24
												' scan can skip a row with the same pair. posk12 is
												' the candidate cell that is written out on success.
												Mstr2 = myGlobalData.vPozicIgrok24(i26, 2)
												Mgr21 = myGlobalData.vPozicIgrok24(i26, 3)
												posk12 = myGlobalData.vPozicIgrok24(i26, 0)
												' Columns 1, 4 and 5 of the matched table-24 row
												' must all fail fAdvantage_loss.
												If Not myGlobalData.f2.fAdvantage_loss(k9) And Not myGlobalData.f2.fAdvantage_loss(k13) And Not myGlobalData.f2.fAdvantage_loss(k14) Then
													' This narrows the triple to the two cells other
													' than the matched one. With c8 = 10, c12 = 14, c20
													' = 23 and s = 14, it gives c7 = 10 and c11 = 23.
													d = 0
													If d = 0 Then
														If s = c8 Then
															c7 = c12
															c11 = c20
															d = 1
														End If
													End If
													If d = 0 Then
														If s = c12 Then
															c7 = c8
															c11 = c20
															d = 1
														End If
													End If
													If d = 0 Then
														If s = c20 Then
															c7 = c8
															c11 = c12
															d = 1
														End If
													End If
													If d = 1 Then
														If 1 = 1 Then
															For i15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
																' A table-15 row is followed when its column 0 is
																' either of those two remaining cells.
																s = myGlobalData.vPozicIgrok15(i15, 0)
																Select Case s
																	Case c7, c11
																		e = 1
																	Case Else
																		e = 0
																End Select
																If e = 1 Then
																	y15 = myGlobalData.vPozicIgrok15(i15, 0)
																	' This overwrites r, which held the table-20 start
																	' cell. From here on r and ubii are the table-15
																	' pair that the second table-24 scan looks for.
																	r = myGlobalData.vPozicIgrok15(i15, 1)
																	ubii = myGlobalData.vPozicIgrok15(i15, 2)
																	Mgr3 = myGlobalData.vPozicIgrok15(i15, 6)
																	Mstr3 = myGlobalData.vPozicIgrok15(i15, 7)
																	posk11 = myGlobalData.vPozicIgrok15(i15, 3)
																	' Columns 6 and 7 of the table-15 row must both fail
																	' fAdvantage_loss_2. They are also kept as Mgr3 and
																	' Mstr3 for the k10 comparison below.
																	If Not myGlobalData.f2.fAdvantage_loss_2(Mgr3) And Not myGlobalData.f2.fAdvantage_loss_2(Mstr3) Then
																		' c15 becomes the last cell of the triple, the one
																		' matched by neither table 24 nor table 15. For
																		' example, c7 = 10, c11 = 23 and s = 10 give c15 =
																		' 23.
																		k33 = 0
																		If k33 = 0 Then
																			If s = c7 Then
																				c15 = c11
																				k33 = 1
																			End If
																		End If
																		If k33 = 0 Then
																			If s = c11 Then
																				c15 = c7
																				k33 = 1
																			End If
																		End If
																		If k33 = 1 Then
																			If Not myGlobalData.f2.fAdvantage_loss(c15) Then
																				' The second pass over table 24 looks for rows whose
																				' column 0 is r or ubii from the table-15 row.
																				For i35 = 0 To myGlobalData.vNumPozicIgrok24 - 1
																					s = myGlobalData.vPozicIgrok24(i35, 0)
																					Select Case s
																						Case r, ubii
																							k34 = 1
																						Case Else
																							k34 = 0
																					End Select
																					If k34 = 1 Then
																						k10 = myGlobalData.vPozicIgrok24(i35, 1)
																						k15 = myGlobalData.vPozicIgrok24(i35, 4)
																						k17 = myGlobalData.vPozicIgrok24(i35, 5)
																						Mstr55 = myGlobalData.vPozicIgrok24(i35, 2)
																						Mgr54 = myGlobalData.vPozicIgrok24(i35, 3)
																						posk13 = myGlobalData.vPozicIgrok24(i35, 0)
																						' And binds tighter than Or, so a row is skipped
																						' when its columns 2 and 3 equal Mstr2 and Mgr21 in
																						' either order. For example, (5, 8) is skipped after
																						' (5, 8) or (8, 5), but (5, 9) is not.
																						If Mstr55 = Mstr2 And Mgr54 = Mgr21 Or Mstr55 = Mgr21 And Mgr54 = Mstr2 Then
																						Else
																							' Column 1 must differ from both table-15 values in
																							' columns 6 and 7, and columns 1, 4 and 5 must all
																							' fail fAdvantage_loss.
																							If Not Mgr3 = k10 And Not Mstr3 = k10 And Not myGlobalData.f2.fAdvantage_loss(k10) And Not myGlobalData.f2.fAdvantage_loss(k15) And Not myGlobalData.f2.fAdvantage_loss(k17) Then
																								' c16 is the table-15 cell not matched by this
																								' table-24 row. For example, r = 31, ubii = 27 and s
																								' = 27 give c16 = 31.
																								k31 = 0
																								If k31 = 0 Then
																									If s = r Then
																										c16 = ubii
																										k31 = 1
																									End If
																								End If
																								If k31 = 0 Then
																									If s = ubii Then
																										c16 = r
																										k31 = 1
																									End If
																								End If
																								If k31 = 1 Then
																									If Not myGlobalData.f2.fAdvantage_loss_2(c16) Then
																										' And binds before Or, so this means:
																										' fCourseIsResolved_2 holds, and either Igrok is "+"
																										' with fCheck_DangerousCagesAtDagger false, or Igrok
																										' is "0". And and Or do not short-circuit, so every
																										' call here runs even when Igrok is "0".
																										If myGlobalData.f2.fCourseIsResolved_2(posk12, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(posk12) Or myGlobalData.Igrok = "0") Then
																											' The chosen cell is posk12 from the first table-24
																											' row, not the cell found in the final scan. Exit
																											' Sub stops all loops at the first hit, so row order
																											' decides which candidate wins.
																											myGlobalData.vPozicIgrok = posk12
																											vFlag3 = 1
																											Exit Sub
																										End If
																									End If
																								End If
																							End If
																						End If
																					End If
																				Next i35
																			End If
																		End If
																	End If
																End If
															Next i15
														End If 'For
													End If
												End If
											End If
										Next i26
									End If 'For
								End If
							End If
						End If
					Next i3
				End If
			Next i4
		End If

		' This mirrors the n = 2 branch on the Protivnik tables, with fAdvantage_prize_4Z_2 and
		' fAdvantage_prize_4Z in the places where that branch uses fAdvantage_loss_2 and
		' fAdvantage_loss.
		If n = 1 Then
			For i6 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
				r = myGlobalData.vPozicProtivnik20(i6, 0)
				X = myGlobalData.vPozicProtivnik20(i6, 1)
				uu = myGlobalData.vPozicProtivnik20(i6, 3)
				tua = myGlobalData.vPozicProtivnik20(i6, 4)
				Mgr = myGlobalData.vPozicProtivnik20(i6, 5)
				' Here the start cell in column 0 must fail fAdvantage_prize_4Z_2 instead of
				' fAdvantage_loss_2.
				If myGlobalData.f2.fPosRoundPos(r, X) And Not myGlobalData.f2.fAdvantage_prize_4Z_2(r) Then
					For i3 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
						s = myGlobalData.vPozicProtivnik13(i3, 0)
						Y = myGlobalData.vPozicProtivnik13(i3, 3)
						vv = myGlobalData.vPozicProtivnik13(i3, 4)
						ubi = myGlobalData.vPozicProtivnik13(i3, 5)
						If X = s Or X = Y Or X = vv Or X = ubi Then
							s1 = myGlobalData.vPozicProtivnik13(i3, 0)
							Y1 = myGlobalData.vPozicProtivnik13(i3, 3)
							vv1 = myGlobalData.vPozicProtivnik13(i3, 4)
							ubi1 = myGlobalData.vPozicProtivnik13(i3, 5)
							Mstr = myGlobalData.vPozicProtivnik13(i3, 8)
							Mgr2 = myGlobalData.vPozicProtivnik13(i3, 9)
							If Not myGlobalData.f2.fAdvantage_prize_4Z(Mstr) And Not myGlobalData.f2.fAdvantage_prize_4Z(Mgr2) Then
								b = 0
								If b = 0 Then
									If X = s Then
										c8 = Y
										c12 = vv
										c20 = ubi
										b = 1
									End If
								End If
								If b = 0 Then
									If X = Y Then
										c8 = s
										c12 = vv
										c20 = ubi
										b = 1
									End If
								End If
								If b = 0 Then
									If X = vv Then
										c8 = s
										c12 = Y
										c20 = ubi
										b = 1
									End If
								End If
								If b = 0 Then
									If X = ubi Then
										c8 = s
										c12 = Y
										c20 = vv
										b = 1
									End If
								End If
								If b = 1 Then
									If 1 = 1 Then
										For i26 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
											s = myGlobalData.vPozicProtivnik24(i26, 0)
											Select Case s
												Case c8, c12, c20
													c = 1
												Case Else
													c = 0
											End Select
											If c = 1 Then
												k9 = myGlobalData.vPozicProtivnik24(i26, 1)
												k13 = myGlobalData.vPozicProtivnik24(i26, 4)
												k14 = myGlobalData.vPozicProtivnik24(i26, 5)
												Mstr2 = myGlobalData.vPozicProtivnik24(i26, 2)
												Mgr21 = myGlobalData.vPozicProtivnik24(i26, 3)
												posk12 = myGlobalData.vPozicProtivnik24(i26, 0)
												If Not myGlobalData.f2.fAdvantage_prize_4Z(k9) And Not myGlobalData.f2.fAdvantage_prize_4Z(k13) And Not myGlobalData.f2.fAdvantage_prize_4Z(k14) Then
													d = 0
													If d = 0 Then
														If s = c8 Then
															c7 = c12
															c11 = c20
															d = 1
														End If
													End If
													If d = 0 Then
														If s = c12 Then
															c7 = c8
															c11 = c20
															d = 1
														End If
													End If
													If d = 0 Then
														If s = c20 Then
															c7 = c8
															c11 = c12
															d = 1
														End If
													End If
													If d = 1 Then
														If 1 = 1 Then
															For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
																s = myGlobalData.vPozicProtivnik15(i15, 0)
																Select Case s
																	Case c7, c11
																		e = 1
																	Case Else
																		e = 0
																End Select
																If e = 1 Then
																	y15 = myGlobalData.vPozicProtivnik15(i15, 0)
																	r = myGlobalData.vPozicProtivnik15(i15, 1)
																	ubii = myGlobalData.vPozicProtivnik15(i15, 2)
																	Mgr3 = myGlobalData.vPozicProtivnik15(i15, 6)
																	Mstr3 = myGlobalData.vPozicProtivnik15(i15, 7)
																	posk11 = myGlobalData.vPozicProtivnik15(i15, 3)
																	' The table-15 values in columns 6 and 7 are checked
																	' with the _2 predicate here, as in the n = 2
																	' branch.
																	If Not myGlobalData.f2.fAdvantage_prize_4Z_2(Mgr3) And Not myGlobalData.f2.fAdvantage_prize_4Z_2(Mstr3) Then
																		k33 = 0
																		If k33 = 0 Then
																			If s = c7 Then
																				c15 = c11
																				k33 = 1
																			End If
																		End If
																		If k33 = 0 Then
																			If s = c11 Then
																				c15 = c7
																				k33 = 1
																			End If
																		End If
																		If k33 = 1 Then
																			If Not myGlobalData.f2.fAdvantage_prize_4Z(c15) Then
																				For i35 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
																					s = myGlobalData.vPozicProtivnik24(i35, 0)
																					Select Case s
																						Case r, ubii
																							k34 = 1
																						Case Else
																							k34 = 0
																					End Select
																					If k34 = 1 Then
																						k10 = myGlobalData.vPozicProtivnik24(i35, 1)
																						k15 = myGlobalData.vPozicProtivnik24(i35, 4)
																						k17 = myGlobalData.vPozicProtivnik24(i35, 5)
																						Mstr55 = myGlobalData.vPozicProtivnik24(i35, 2)
																						Mgr54 = myGlobalData.vPozicProtivnik24(i35, 3)
																						posk13 = myGlobalData.vPozicProtivnik24(i35, 0)
																						' This uses the same either-order pair skip as the n
																						' = 2 branch, with the pair from the first Protivnik
																						' table-24 row.
																						If Mstr55 = Mstr2 And Mgr54 = Mgr21 Or Mstr55 = Mgr21 And Mgr54 = Mstr2 Then
																						Else
																							If Not Mgr3 = k10 And Not Mstr3 = k10 And Not myGlobalData.f2.fAdvantage_prize_4Z(k10) And Not myGlobalData.f2.fAdvantage_prize_4Z(k15) And Not myGlobalData.f2.fAdvantage_prize_4Z(k17) Then
																								k31 = 0
																								If k31 = 0 Then
																									If s = r Then
																										c16 = ubii
																										k31 = 1
																									End If
																								End If
																								If k31 = 0 Then
																									If s = ubii Then
																										c16 = r
																										k31 = 1
																									End If
																								End If
																								If k31 = 1 Then
																									If Not myGlobalData.f2.fAdvantage_prize_4Z_2(c16) Then
																										' Unlike the n = 2 branch, the candidate must also
																										' pass fCourseIsResolved_2 with 2 as well as with n,
																										' which is 1 here.
																										If myGlobalData.f2.fCourseIsResolved_2(posk12, n) And myGlobalData.f2.fCourseIsResolved_2(posk12, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(posk12) Or myGlobalData.Igrok = "0") Then
																											' The result still goes into vPozicIgrok even though
																											' every table read in this branch is a Protivnik
																											' table.
																											myGlobalData.vPozicIgrok = posk12
																											vFlag3 = 1
																											Exit Sub
																										End If
																									End If
																								End If
																							End If
																						End If
																					End If
																				Next i35
																			End If
																		End If
																	End If
																End If
															Next i15
														End If 'For
													End If
												End If
											End If
										Next i26
									End If 'For
								End If
							End If
						End If
					Next i3
				End If
			Next i6
		End If
	End Sub
	''' <summary>
	''' This takes no argument and reads only Protivnik tables. Its links come from table 20 rather
	''' than table 24, and every f2 gate on the chain calls fAdvantage_prize_4Z without the _2 form.
	''' On success the start cell posp is written, not a later cell.
	''' </summary>
	Private Sub fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_34Z()

		Dim c8, c12, c20 As Integer, b, c, d As Integer, c7, c11 As Integer, c15 As Integer, c16 As Integer, q, r As Integer
		Dim posp, pos2p, ug, ug2, ugg, s, Y, vv, ubi, s1, Y1, vv1, ubi1, Mstr, Mgr2 As Integer
		Dim e, k9, k10, k12, k13, k14, k15, k16, k17, k18, k19, k31, k33, k34 As Integer
		Dim y15, ubii, Mgr3, Mstr3, posk11 As Integer
		Dim i, i0, i3, i15, i26, i35 As Integer


		' Each table-20 row gives the start pair: posp from column 0 and pos2p from column 1.
		For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
			posp = myGlobalData.vPozicProtivnik20(i, 0)
			pos2p = myGlobalData.vPozicProtivnik20(i, 1)

			ug = myGlobalData.vPozicProtivnik20(i, 3)
			ug2 = myGlobalData.vPozicProtivnik20(i, 4)
			ugg = myGlobalData.vPozicProtivnik20(i, 5)


			' The advantage check here is on pos2p, column 1, not on posp as in fCombo175.
			If myGlobalData.f2.fPosRoundPos(posp, pos2p) And Not myGlobalData.f2.fAdvantage_prize_4Z(pos2p) Then
				' A table-30 row acts only as a gate, matching when its column 0 equals posp. No
				' other value from it is used, so each extra matching row repeats the same
				' table-13 scan.
				For i0 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
					r = myGlobalData.vPozicProtivnik30(i0, 0)
					Select Case r
						Case posp
							q = 1
						Case Else
							q = 0
					End Select
					If q = 1 Then
						For i3 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
							s = myGlobalData.vPozicProtivnik13(i3, 0)
							Y = myGlobalData.vPozicProtivnik13(i3, 3)
							vv = myGlobalData.vPozicProtivnik13(i3, 4)
							ubi = myGlobalData.vPozicProtivnik13(i3, 5)
							' posp must be one of the four group cells in columns 0, 3, 4 and 5 of
							' the table-13 row.
							If posp = s Or posp = Y Or posp = vv Or posp = ubi Then
								s1 = myGlobalData.vPozicProtivnik13(i3, 0)
								Y1 = myGlobalData.vPozicProtivnik13(i3, 3)
								vv1 = myGlobalData.vPozicProtivnik13(i3, 4)
								ubi1 = myGlobalData.vPozicProtivnik13(i3, 5)
								Mstr = myGlobalData.vPozicProtivnik13(i3, 8)
								Mgr2 = myGlobalData.vPozicProtivnik13(i3, 9)
								If Not myGlobalData.f2.fAdvantage_prize_4Z(Mstr) And Not myGlobalData.f2.fAdvantage_prize_4Z(Mgr2) Then
									' As in fCombo175, the three group cells other than posp go
									' into c8, c12 and c20 in row order, and the first matching
									' column wins.
									b = 0
									If b = 0 Then
										If posp = s Then
											c8 = Y
											c12 = vv
											c20 = ubi
											b = 1
										End If
									End If
									If b = 0 Then
										If posp = Y Then
											c8 = s
											c12 = vv
											c20 = ubi
											b = 1
										End If
									End If
									If b = 0 Then
										If posp = vv Then
											c8 = s
											c12 = Y
											c20 = ubi
											b = 1
										End If
									End If
									If b = 0 Then
										If posp = ubi Then
											c8 = s
											c12 = Y
											c20 = vv
											b = 1
										End If
									End If
									If b = 1 Then
										If 1 = 1 Then
											' The link after the group comes from table 20 again,
											' not from table 24. Only rows starting at one of the
											' three remaining cells are considered.
											For i26 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
												s = myGlobalData.vPozicProtivnik20(i26, 0)
												Select Case s
													Case c8, c12, c20
														c = 1
													Case Else
														c = 0
												End Select
												If c = 1 Then
													k9 = myGlobalData.vPozicProtivnik20(i26, 0)
													k10 = myGlobalData.vPozicProtivnik20(i26, 1)
													k12 = myGlobalData.vPozicProtivnik20(i26, 3)
													k13 = myGlobalData.vPozicProtivnik20(i26, 4)
													k14 = myGlobalData.vPozicProtivnik20(i26, 5)

													' The starting pair itself, in either order, is
													' skipped so the chain cannot loop back to it. And
													' binds before Or in this test.
													If k9 = posp And k10 = pos2p Or k9 = pos2p And k10 = posp Then
													Else
														' The linked table-20 pair must pass fPosRoundPos,
														' and its column-1 cell must fail
														' fAdvantage_prize_4Z, the same test applied to the
														' start pair.
														If myGlobalData.f2.fPosRoundPos(k9, k10) And Not myGlobalData.f2.fAdvantage_prize_4Z(k10) Then
															d = 0
															If d = 0 Then
																If s = c8 Then
																	c7 = c12
																	c11 = c20
																	d = 1
																End If
															End If
															If d = 0 Then
																If s = c12 Then
																	c7 = c8
																	c11 = c20
																	d = 1
																End If
															End If
															If d = 0 Then
																If s = c20 Then
																	c7 = c8
																	c11 = c12
																	d = 1
																End If
															End If
															If d = 1 Then
																If 1 = 1 Then
																	' The table-15 step works as in fCombo175: it
																	' matches either of the two remaining group cells
																	' and then takes r and ubii from columns 1 and 2.
																	For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
																		s = myGlobalData.vPozicProtivnik15(i15, 0)
																		Select Case s
																			Case c7, c11
																				e = 1
																			Case Else
																				e = 0
																		End Select
																		If e = 1 Then
																			y15 = myGlobalData.vPozicProtivnik15(i15, 0)
																			r = myGlobalData.vPozicProtivnik15(i15, 1)
																			ubii = myGlobalData.vPozicProtivnik15(i15, 2)
																			Mgr3 = myGlobalData.vPozicProtivnik15(i15, 6)
																			Mstr3 = myGlobalData.vPozicProtivnik15(i15, 7)
																			posk11 = myGlobalData.vPozicProtivnik15(i15, 3)

																			' Here the values in columns 6 and 7 are checked
																			' with fAdvantage_prize_4Z, not with the _2 form.
																			If Not myGlobalData.f2.fAdvantage_prize_4Z(Mgr3) And Not myGlobalData.f2.fAdvantage_prize_4Z(Mstr3) Then
																				k33 = 0
																				If k33 = 0 Then
																					If s = c7 Then
																						c15 = c11
																						k33 = 1
																					End If
																				End If
																				If k33 = 0 Then
																					If s = c11 Then
																						c15 = c7
																						k33 = 1
																					End If
																				End If
																				If k33 = 1 Then
																					If Not myGlobalData.f2.fAdvantage_prize_4Z(c15) Then
																						' The final link is another table-20 row, starting
																						' at r or ubii.
																						For i35 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
																							s = myGlobalData.vPozicProtivnik20(i35, 0)
																							Select Case s
																								Case r, ubii
																									k34 = 1
																								Case Else
																									k34 = 0
																							End Select
																							If k34 = 1 Then
																								k16 = myGlobalData.vPozicProtivnik20(i35, 0)
																								k18 = myGlobalData.vPozicProtivnik20(i35, 1)
																								k19 = myGlobalData.vPozicProtivnik20(i35, 3)
																								k15 = myGlobalData.vPozicProtivnik20(i35, 4)
																								k17 = myGlobalData.vPozicProtivnik20(i35, 5)
																								' It skips a row equal to either earlier pair, the
																								' start pair or the first linked pair, in either
																								' order. For example, with posp = 12, pos2p = 16, k9
																								' = 19 and k10 = 15, both (16, 12) and (19, 15) are
																								' skipped.
																								If k16 = posp And k18 = pos2p Or k16 = pos2p And k18 = posp Or k16 = k9 And k18 = k10 Or k16 = k10 And k18 = k9 Then
																								Else
																									' The final pair must pass fPosRoundPos, and its
																									' second cell must fail fAdvantage_prize_4Z.
																									If myGlobalData.f2.fPosRoundPos(k16, k18) And Not myGlobalData.f2.fAdvantage_prize_4Z(k18) Then
																										k31 = 0
																										If k31 = 0 Then
																											' c16 is the table-15 cell that this final row does
																											' not start from, and it must also fail
																											' fAdvantage_prize_4Z.
																											If s = r Then
																												c16 = ubii
																												k31 = 1
																											End If
																										End If
																										If k31 = 0 Then
																											If s = ubii Then
																												c16 = r
																												k31 = 1
																											End If
																										End If
																										If k31 = 1 Then
																											If Not myGlobalData.f2.fAdvantage_prize_4Z(c16) Then
																												' Only posp is checked for being resolved, always
																												' with argument 2. Without the Exit Sub, later
																												' matches would overwrite the first one.
																												If myGlobalData.f2.fCourseIsResolved_2(posp, 2) Then
																													myGlobalData.vPozicIgrok = posp
																													vFlag3 = 1
																													Exit Sub
																												End If
																											End If
																										End If
																									End If
																								End If
																							End If
																						Next i35
																					End If
																				End If
																			End If
																		End If
																	Next i15
																End If 'For
															End If
														End If
													End If
												End If
											Next i26
										End If 'For
									End If
								End If
							End If
						Next i3
					End If
				Next i0
			End If
		Next i
	End Sub
End Class
