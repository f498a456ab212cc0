' Two private search routines of myPriv1 walk the tables held in myGlobalData (vPozicProtivnik20,
' 30, 13, 31, 15, 27 and 12, called table 20, table 30 and so on below). Each routine links one
' table row to the next by requiring a later row's column 0 to equal a value left over from the
' earlier row. A value counts as flagged when myGlobalData.f2.fAdvantage_prize_4Z returns True for
' it, and most links require certain values to be unflagged. The search is depth first, one For
' loop per link, and the first complete chain whose start value i1 also passes
' f2.fCourseIsResolved_2(i1, 2) wins: i1 goes into myGlobalData.vPozicIgrok, vFlag3 becomes 1 and
' the routine returns at once. If no chain is found, neither value is written, and each vNumPozic
' count must already match its filled table because it sets the last row index read.
Option Explicit On

Partial Public Class myPriv1

	''' <summary>
	''' Searches for a chain that starts from a table 20 row and then passes through tables 30, 13,
	''' 31, 20 again, 15, 27 and 15 again, each keyed on a value left over from the previous match.
	''' </summary>
	Private Sub fProtection_14Z_14_11B_Plus_11B_12Z_Plus_11B_24Z_12_13Z_Plus_12_13Z_22_Plus_12Z_22_Plus_12Z_12()
		'Enforcement when lord 14Z 14 11B + 11B 12Z + 11B 24Z 12 10Z + 10Z 22 + 10Z 22 + 10Z 12
		Dim i As Integer

		' Each table 20 row offers a start value i1 from column 0, and rows are tried in order, so
		' an earlier row that completes a chain wins; with vNumPozicProtivnik20 = 0 nothing runs
		' and nothing changes.
		For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1

			Dim i1 As Integer
			Dim i2 As Integer
			Dim i3 As Integer
			Dim i4 As Integer
			Dim i5 As Integer

			' Only columns 0 and 1 of this row take part below; i1 is the value that may end up in
			' vPozicIgrok.
			i1 = myGlobalData.vPozicProtivnik20(i, 0)
			i2 = myGlobalData.vPozicProtivnik20(i, 1)
			i3 = myGlobalData.vPozicProtivnik20(i, 3)
			i4 = myGlobalData.vPozicProtivnik20(i, 4)
			i5 = myGlobalData.vPozicProtivnik20(i, 5)

			' The start row must pass fPosRoundPos(i1, i2), and its column 1 value must be
			' unflagged; VB And does not short-circuit, so both calls run even when the first is
			' False.
			If ((myGlobalData.f2.fPosRoundPos(i1, i2) = True) And (myGlobalData.f2.fAdvantage_prize_4Z(i2) = False)) Then

				Dim ii As Integer
				' Table 30 only gates on i1: rows with another column 0 fall into the empty first
				' case, and every row that does equal i1 reruns the whole inner search with the
				' same inputs.
				For ii = 0 To myGlobalData.vNumPozicProtivnik30 - 1

					Dim i6 As Integer

					i6 = myGlobalData.vPozicProtivnik30(ii, 0)

					Select Case i6
						Case Is <> i1
							'ne delaem
						Case Else

							Dim iii As Integer
							For iii = 0 To myGlobalData.vNumPozicProtivnik13 - 1

								Dim i7 As Integer

								i7 = myGlobalData.vPozicProtivnik13(iii, 0)

								' The table 13 row is kept only if i1 is in column 0, 3, 4 or 5;
								' Continue For moves to the next table 13 row, because Select Case
								' is not a loop.
								Select Case i1
									Case i7, myGlobalData.vPozicProtivnik13(iii, 3), myGlobalData.vPozicProtivnik13(iii, 4), myGlobalData.vPozicProtivnik13(iii, 5)
										'tak huinai
									Case Else
										Continue For
								End Select

								Dim i8 As Integer
								Dim i9 As Integer
								Dim i11 As Integer
								Dim i12 As Integer
								Dim i13 As Integer
								Dim i14 As Integer

								i8 = myGlobalData.vPozicProtivnik13(iii, 0)
								i9 = myGlobalData.vPozicProtivnik13(iii, 3)
								i11 = myGlobalData.vPozicProtivnik13(iii, 4)
								i12 = myGlobalData.vPozicProtivnik13(iii, 5)
								i13 = myGlobalData.vPozicProtivnik13(iii, 8)
								i14 = myGlobalData.vPozicProtivnik13(iii, 9)

								' Columns 8 and 9 of the table 13 row must both be unflagged.
								If ((myGlobalData.f2.fAdvantage_prize_4Z(i13) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i14) = False)) Then

									Dim i15 As Integer
									Dim i16 As Integer
									Dim i17 As Integer
									' iIndx has the = 0 initializer because a local declared
									' without one in a loop body keeps the value from the previous
									' pass, which would block the tests below and reuse old
									' values. The tests find which column equals i1 and put the
									' other three, in column order, into i15, i16 and i17. For
									' example, columns 0, 3, 4, 5 = 7, 8, 9, 10 with i1 = 9 give
									' i15 = 7, i16 = 8, i17 = 10.
									Dim iIndx As Integer = 0

									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i1 = i7) Then
											i15 = i9
											i16 = i11
											i17 = i12

											iIndx = 1
										End If

									End If
									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i1 = i9) Then
											i15 = i7
											i16 = i11
											i17 = i12

											iIndx = 1
										End If

									End If
									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i1 = i11) Then
											i15 = i7
											i16 = i9
											i17 = i12

											iIndx = 1
										End If

									End If
									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i1 = i12) Then
											i15 = i7
											i16 = i9
											i17 = i11

											iIndx = 1
										End If

									End If
									' The filter above already required i1 to be in one of these
									' four columns, so iIndx is 1 whenever this point is reached;
									' if a value repeats in the row, the first matching column
									' decides which three are kept.
									Select Case iIndx

										Case 1

											If ((True)) Then

												Dim iii1 As Integer
												' Next link: a table 31 row keyed on one of i15, i16
												' or i17. Its columns 1 to 3 (i20, i21, i22) are
												' matched much later against the second table 15
												' row, and its column 4 (i23) is a value that later
												' rows must avoid.
												For iii1 = 0 To myGlobalData.vNumPozicProtivnik31 - 1

													Dim i18 As Integer

													i18 = myGlobalData.vPozicProtivnik31(iii1, 0)

													Select Case i18
														Case i15, i16, i17
															'tak huinai
														Case Else
															Continue For
													End Select

													Dim i19 As Integer
													Dim i20 As Integer
													Dim i21 As Integer
													Dim i22 As Integer
													Dim i23 As Integer

													i19 = myGlobalData.vPozicProtivnik31(iii1, 0)
													i20 = myGlobalData.vPozicProtivnik31(iii1, 1)
													i21 = myGlobalData.vPozicProtivnik31(iii1, 2)
													i22 = myGlobalData.vPozicProtivnik31(iii1, 3)
													i23 = myGlobalData.vPozicProtivnik31(iii1, 4)

													If (True) Then

														Dim i24 As Integer
														Dim i25 As Integer
														' The leftover value equal to i18 is dropped and the
														' other two go to i24 and i25; the column filter
														' above guarantees that iIndx1 becomes 1.
														Dim iIndx1 As Integer = 0

														If (iIndx1 = 0) Then

															'Based on this part of the strategy was called
															If (i18 = i15) Then
																i24 = i16
																i25 = i17

																iIndx1 = 1
															End If

														End If
														If (iIndx1 = 0) Then

															'Based on this part of the strategy was called
															If (i18 = i16) Then
																i24 = i15
																i25 = i17

																iIndx1 = 1
															End If

														End If
														If (iIndx1 = 0) Then

															'Based on this part of the strategy was called
															If (i18 = i17) Then
																i24 = i15
																i25 = i16

																iIndx1 = 1
															End If

														End If
														Select Case iIndx1

															Case 1

																If ((True)) Then

																	Dim iii2 As Integer
																	' Table 20 is scanned again, now for a row keyed on
																	' i24 or i25, and that row must pass the same
																	' fPosRoundPos and column 1 test as the start row.
																	For iii2 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

																		Dim i27 As Integer

																		i27 = myGlobalData.vPozicProtivnik20(iii2, 0)

																		Select Case i27
																			Case i24, i25
																				'tak huinai
																			Case Else
																				Continue For
																		End Select

																		Dim i28 As Integer
																		Dim i29 As Integer
																		Dim i31 As Integer
																		Dim i32 As Integer
																		Dim i33 As Integer

																		i28 = myGlobalData.vPozicProtivnik20(iii2, 0)
																		i29 = myGlobalData.vPozicProtivnik20(iii2, 1)
																		i31 = myGlobalData.vPozicProtivnik20(iii2, 3)
																		i32 = myGlobalData.vPozicProtivnik20(iii2, 4)
																		i33 = myGlobalData.vPozicProtivnik20(iii2, 5)

																		If ((myGlobalData.f2.fPosRoundPos(i28, i29) = True) And (myGlobalData.f2.fAdvantage_prize_4Z(i29) = False)) Then

																			Dim i34 As Integer
																			' The filter allowed only i24 or i25, so iIndx2
																			' reaches 1; from here on the chain continues from
																			' i28.
																			Dim iIndx2 As Integer = 0

																			If (iIndx2 = 0) Then

																				'Based on this part of the strategy was called
																				If (i27 = i24) Then
																					i34 = i25

																					iIndx2 = 1
																				End If

																			End If
																			If (iIndx2 = 0) Then

																				'Based on this part of the strategy was called
																				If (i27 = i25) Then
																					i34 = i24

																					iIndx2 = 1
																				End If

																			End If
																			Select Case iIndx2

																				Case 1

																					If ((True)) Then

																						Dim iii3 As Integer
																						' Table 15 row keyed on i28: its columns 1 and 2
																						' (i37, i38) key the second table 15 pass, columns 6
																						' and 7 (i39, i40) are compared with i56 near the
																						' end, and column 3 (i41) is checked against i23.
																						For iii3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

																							Dim i35 As Integer

																							i35 = myGlobalData.vPozicProtivnik15(iii3, 0)

																							Select Case i35
																								Case i28
																									'tak huinai
																								Case Else
																									Continue For
																							End Select

																							Dim i36 As Integer
																							Dim i37 As Integer
																							Dim i38 As Integer
																							Dim i39 As Integer
																							Dim i40 As Integer

																							i36 = myGlobalData.vPozicProtivnik15(iii3, 0)
																							i37 = myGlobalData.vPozicProtivnik15(iii3, 1)
																							i38 = myGlobalData.vPozicProtivnik15(iii3, 2)
																							i39 = myGlobalData.vPozicProtivnik15(iii3, 6)
																							i40 = myGlobalData.vPozicProtivnik15(iii3, 7)
																							Dim i41 As Integer

																							i41 = myGlobalData.vPozicProtivnik15(iii3, 3)

																							'Denial
																							If (i41 <> i23) Then

																								Dim iii4 As Integer
																								' A table 27 row also keyed on i28 is needed; its
																								' columns 1 and 2 (i44, i45) are matched against the
																								' second table 15 row, and neither its column 3 nor
																								' its column 4 may equal i23.
																								For iii4 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

																									Dim i42 As Integer

																									i42 = myGlobalData.vPozicProtivnik27(iii4, 0)

																									Select Case i42
																										Case i28
																											'tak huinai
																										Case Else
																											Continue For
																									End Select

																									Dim i43 As Integer
																									Dim i44 As Integer
																									Dim i45 As Integer
																									Dim i46 As Integer
																									Dim i47 As Integer

																									i43 = myGlobalData.vPozicProtivnik27(iii4, 0)
																									i44 = myGlobalData.vPozicProtivnik27(iii4, 1)
																									i45 = myGlobalData.vPozicProtivnik27(iii4, 2)
																									i46 = myGlobalData.vPozicProtivnik27(iii4, 3)
																									i47 = myGlobalData.vPozicProtivnik27(iii4, 4)

																									'Denial
																									If ((i46 <> i23) And (i47 <> i23)) Then

																										Dim ii1 As Integer
																										' Second pass over table 15 for a row keyed on i37
																										' or i38. Its column 3 value i54 must differ from
																										' each of i23, i41, i46 and i47, and its columns 6
																										' and 7 must be unflagged. For example, i23 = 5, i41
																										' = 6, i46 = 7, i47 = 8 reject every row whose
																										' column 3 lies in 5 to 8.
																										For ii1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

																											Dim i48 As Integer

																											i48 = myGlobalData.vPozicProtivnik15(ii1, 0)

																											Select Case i48
																												Case i37, i38
																													'tak huinai
																												Case Else
																													Continue For
																											End Select

																											Dim i49 As Integer
																											Dim i50 As Integer
																											Dim i51 As Integer
																											Dim i52 As Integer
																											Dim i53 As Integer

																											i49 = myGlobalData.vPozicProtivnik15(ii1, 0)
																											i50 = myGlobalData.vPozicProtivnik15(ii1, 1)
																											i51 = myGlobalData.vPozicProtivnik15(ii1, 2)
																											i52 = myGlobalData.vPozicProtivnik15(ii1, 6)
																											i53 = myGlobalData.vPozicProtivnik15(ii1, 7)
																											Dim i54 As Integer

																											i54 = myGlobalData.vPozicProtivnik15(ii1, 3)

																											If ((i54 <> i23) And (i54 <> i41) And (i54 <> i46) And (i54 <> i47) And (myGlobalData.f2.fAdvantage_prize_4Z(i52) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i53) = False)) Then

																												Dim i55 As Integer
																												' i55 becomes whichever of i37 and i38 was not
																												' matched by i48; when both hold the same value, i55
																												' equals that value.
																												Dim iIndx3 As Integer = 0

																												If (iIndx3 = 0) Then

																													'Based on this part of the strategy was called
																													If (i48 = i37) Then
																														i55 = i38

																														iIndx3 = 1
																													End If

																												End If
																												If (iIndx3 = 0) Then

																													'Based on this part of the strategy was called
																													If (i48 = i38) Then
																														i55 = i37

																														iIndx3 = 1
																													End If

																												End If
																												Select Case iIndx3

																													Case 1

																														If ((True)) Then

																															Dim i56 As Integer
																															' Unlike the earlier selectors, this one can stay 0.
																															' The row goes on only if its column 0 (i49) equals
																															' i44 or i45 from table 27, and i56 is then the
																															' other one; with no match the row is skipped.
																															Dim iIndx4 As Integer = 0

																															If (iIndx4 = 0) Then

																																'Based on this part of the strategy was called
																																If (i44 = i49) Then
																																	i56 = i45

																																	iIndx4 = 1
																																End If

																															End If
																															If (iIndx4 = 0) Then

																																'Based on this part of the strategy was called
																																If (i45 = i49) Then
																																	i56 = i44

																																	iIndx4 = 1
																																End If

																															End If
																															Select Case iIndx4

																																Case 1

																																	' i56 must also be unflagged before the table 31
																																	' values are compared.
																																	If ((myGlobalData.f2.fAdvantage_prize_4Z(i56) = False)) Then

																																		Dim i57 As Integer
																																		Dim i58 As Integer
																																		Dim i59 As Integer
																																		' Six ordered tests look for a value shared between
																																		' i50 or i51 and one of i20, i21, i22. The first hit
																																		' puts the two unmatched table 31 values into i57
																																		' and i58, and the unmatched one of i50 and i51 into
																																		' i59. For example, i50 = 4, i51 = 9 with i20 = 3,
																																		' i21 = 9, i22 = 6 miss the first three tests and
																																		' hit i51 = i21, giving i57 = 3, i58 = 6, i59 = 4.
																																		Dim iIndx5 As Integer = 0

																																		If (iIndx5 = 0) Then

																																			'Based on this part of the strategy was called
																																			If (i50 = i20) Then
																																				i57 = i21
																																				i58 = i22
																																				i59 = i51

																																				iIndx5 = 1
																																			End If

																																		End If
																																		If (iIndx5 = 0) Then

																																			'Based on this part of the strategy was called
																																			If (i50 = i21) Then
																																				i57 = i20
																																				i58 = i22
																																				i59 = i51

																																				iIndx5 = 1
																																			End If

																																		End If
																																		If (iIndx5 = 0) Then

																																			'Based on this part of the strategy was called
																																			If (i50 = i22) Then
																																				i57 = i20
																																				i58 = i21
																																				i59 = i51

																																				iIndx5 = 1
																																			End If

																																		End If
																																		If (iIndx5 = 0) Then

																																			'Based on this part of the strategy was called
																																			If (i51 = i20) Then
																																				i57 = i21
																																				i58 = i22
																																				i59 = i50

																																				iIndx5 = 1
																																			End If

																																		End If
																																		If (iIndx5 = 0) Then

																																			'Based on this part of the strategy was called
																																			If (i51 = i21) Then
																																				i57 = i20
																																				i58 = i22
																																				i59 = i50

																																				iIndx5 = 1
																																			End If

																																		End If
																																		If (iIndx5 = 0) Then

																																			'Based on this part of the strategy was called
																																			If (i51 = i22) Then
																																				i57 = i20
																																				i58 = i21
																																				i59 = i50

																																				iIndx5 = 1
																																			End If

																																		End If
																																		' With no shared value iIndx5 stays 0 and this table
																																		' 15 row is dropped.
																																		Select Case iIndx5

																																			Case 1

																																				If ((myGlobalData.f2.fAdvantage_prize_4Z(i59) = False)) Then

																																					Dim i61 As Integer
																																					' i55 must equal i57 or i58, one of the two table 31
																																					' values left over above; i61 is the other one and
																																					' must be unflagged.
																																					Dim iIndx6 As Integer = 0

																																					If (iIndx6 = 0) Then

																																						'Based on this part of the strategy was called
																																						If (i55 = i57) Then
																																							i61 = i58

																																							iIndx6 = 1
																																						End If

																																					End If
																																					If (iIndx6 = 0) Then

																																						'Based on this part of the strategy was called
																																						If (i55 = i58) Then
																																							i61 = i57

																																							iIndx6 = 1
																																						End If

																																					End If
																																					Select Case iIndx6

																																						Case 1

																																							If ((myGlobalData.f2.fAdvantage_prize_4Z(i61) = False)) Then

																																								Dim i62 As Integer
																																								Dim iIndx7 As Integer = 0

																																								' Closing link: i56 must equal column 6 or 7 of the
																																								' first table 15 row, and the other of those two
																																								' columns (i62) must be unflagged.
																																								If (iIndx7 = 0) Then

																																									'Based on this part of the strategy was called
																																									If (i39 = i56) Then
																																										i62 = i40

																																										iIndx7 = 1
																																									End If

																																								End If
																																								If (iIndx7 = 0) Then

																																									'Based on this part of the strategy was called
																																									If (i40 = i56) Then
																																										i62 = i39

																																										iIndx7 = 1
																																									End If

																																								End If
																																								Select Case iIndx7

																																									Case 1

																																										If ((myGlobalData.f2.fAdvantage_prize_4Z(i62) = False)) Then

																																											' Only now is the start value itself tested with
																																											' fCourseIsResolved_2(i1, 2); a False result does
																																											' not end the search, so the loops go on looking for
																																											' another chain, possibly with the same i1.
																																											If (myGlobalData.f2.fCourseIsResolved_2(i1, 2) = True) Then

																																												' A success stores i1, and vFlag3 = 1 reports it;
																																												' Exit Sub leaves every nested loop at once, so no
																																												' later row is tried and no other state changes.
																																												myGlobalData.vPozicIgrok = i1

																																												vFlag3 = 1
																																												Exit Sub

																																											End If

																																										End If

																																								End Select

																																							End If

																																					End Select

																																				End If

																																		End Select

																																	End If

																															End Select

																														End If

																												End Select

																											End If

																										Next 'ii1

																									End If

																								Next 'iii4

																							End If

																						Next 'iii3

																					End If

																			End Select

																		End If

																	Next 'iii2

																End If

														End Select

													End If

												Next 'iii1

											End If

									End Select

								End If

							Next 'iii

					End Select

				Next 'ii

			End If

		Next 'i

	End Sub'4 July 2006
	''' <summary>
	''' Searches for a chain that starts from a table 20 row and then passes through tables 30, 13,
	''' 27, 15, 15 again, 20 again and 12, ending with the same fCourseIsResolved_2 test and result
	''' as the routine above.
	''' </summary>
	Private Sub fProtection_14Z_14_Plus_14Z_11B_11_Plus_11B_13Z_12_Plus_12_22_Plus_22_24Z_11_Plus_13Z_22()
		'Enforcement when lord 14Z 24 + 24Z 11B 11 + 11B 13Z 12 + 12 22 + 22 24Z 11 + 10Z 22
		Dim i As Integer

		For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1

			Dim i1 As Integer
			Dim i2 As Integer
			Dim i3 As Integer
			Dim i4 As Integer
			Dim i5 As Integer

			i1 = myGlobalData.vPozicProtivnik20(i, 0)
			i2 = myGlobalData.vPozicProtivnik20(i, 1)
			i3 = myGlobalData.vPozicProtivnik20(i, 3)
			i4 = myGlobalData.vPozicProtivnik20(i, 4)
			i5 = myGlobalData.vPozicProtivnik20(i, 5)

			' VB gives And higher precedence than Or, so this reads as three pairs joined by Or:
			' the start row passes when fPosRoundPos(i1, x) is True for at least two of i3, i4 and
			' i5. For example, True for i3 and i5 but False for i4 passes through the middle pair.
			' Here column 1 (i2) is not tested; it only serves as the key for table 13.
			If ((myGlobalData.f2.fPosRoundPos(i1, i3) = True) And (myGlobalData.f2.fPosRoundPos(i1, i4) = True) Or (myGlobalData.f2.fPosRoundPos(i1, i3) = True) And (myGlobalData.f2.fPosRoundPos(i1, i5) = True) Or (myGlobalData.f2.fPosRoundPos(i1, i4) = True) And (myGlobalData.f2.fPosRoundPos(i1, i5) = True)) Then

				Dim ii As Integer
				' As in the routine above, table 30 only gates on rows whose column 0 equals i1.
				For ii = 0 To myGlobalData.vNumPozicProtivnik30 - 1

					Dim i6 As Integer

					i6 = myGlobalData.vPozicProtivnik30(ii, 0)

					Select Case i6
						Case Is <> i1
							'ne delaem
						Case Else

							Dim iii As Integer
							For iii = 0 To myGlobalData.vNumPozicProtivnik13 - 1

								Dim i7 As Integer

								i7 = myGlobalData.vPozicProtivnik13(iii, 0)

								' Here table 13 is keyed on i2, not i1, so the row must hold i2 in
								' column 0, 3, 4 or 5.
								Select Case i2
									Case i7, myGlobalData.vPozicProtivnik13(iii, 3), myGlobalData.vPozicProtivnik13(iii, 4), myGlobalData.vPozicProtivnik13(iii, 5)
										'tak huinai
									Case Else
										Continue For
								End Select

								Dim i8 As Integer
								Dim i9 As Integer
								Dim i10 As Integer
								Dim i11 As Integer
								Dim i12 As Integer
								Dim i13 As Integer

								i8 = myGlobalData.vPozicProtivnik13(iii, 0)
								i9 = myGlobalData.vPozicProtivnik13(iii, 3)
								i10 = myGlobalData.vPozicProtivnik13(iii, 4)
								i11 = myGlobalData.vPozicProtivnik13(iii, 5)
								i12 = myGlobalData.vPozicProtivnik13(iii, 8)
								i13 = myGlobalData.vPozicProtivnik13(iii, 9)

								If ((myGlobalData.f2.fAdvantage_prize_4Z(i12) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i13) = False)) Then

									Dim i14 As Integer
									Dim i15 As Integer
									Dim i16 As Integer
									' Same selector as above, for i2: the other three of columns
									' 0, 3, 4, 5 go to i14, i15 and i16 in column order, and the
									' filter ensures that iIndx reaches 1.
									Dim iIndx As Integer = 0

									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i2 = i7) Then
											i14 = i9
											i15 = i10
											i16 = i11

											iIndx = 1
										End If

									End If
									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i2 = i9) Then
											i14 = i7
											i15 = i10
											i16 = i11

											iIndx = 1
										End If

									End If
									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i2 = i10) Then
											i14 = i7
											i15 = i9
											i16 = i11

											iIndx = 1
										End If

									End If
									If (iIndx = 0) Then

										'Based on this part of the strategy was called
										If (i2 = i11) Then
											i14 = i7
											i15 = i9
											i16 = i10

											iIndx = 1
										End If

									End If
									Select Case iIndx

										Case 1

											If ((True)) Then

												Dim iii1 As Integer
												' Table 27 row keyed on one of i14, i15, i16. Its
												' columns 1 and 2 (i22, i23) are matched at the very
												' end, and the two leftovers i26 and i27 chosen
												' below must be unflagged.
												For iii1 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

													Dim i20 As Integer

													i20 = myGlobalData.vPozicProtivnik27(iii1, 0)

													Select Case i20
														Case i14, i15, i16
															'tak huinai
														Case Else
															Continue For
													End Select

													Dim i21 As Integer
													Dim i22 As Integer
													Dim i23 As Integer
													Dim i24 As Integer
													Dim i25 As Integer

													i21 = myGlobalData.vPozicProtivnik27(iii1, 0)
													i22 = myGlobalData.vPozicProtivnik27(iii1, 1)
													i23 = myGlobalData.vPozicProtivnik27(iii1, 2)
													i24 = myGlobalData.vPozicProtivnik27(iii1, 3)
													i25 = myGlobalData.vPozicProtivnik27(iii1, 4)

													If ((True)) Then

														Dim i26 As Integer
														Dim i27 As Integer
														Dim iIndx1 As Integer = 0

														If (iIndx1 = 0) Then

															'Based on this part of the strategy was called
															If (i20 = i14) Then
																i26 = i15
																i27 = i16

																iIndx1 = 1
															End If

														End If
														If (iIndx1 = 0) Then

															'Based on this part of the strategy was called
															If (i20 = i15) Then
																i26 = i14
																i27 = i16

																iIndx1 = 1
															End If

														End If
														If (iIndx1 = 0) Then

															'Based on this part of the strategy was called
															If (i20 = i16) Then
																i26 = i14
																i27 = i15

																iIndx1 = 1
															End If

														End If
														Select Case iIndx1

															Case 1

																If ((myGlobalData.f2.fAdvantage_prize_4Z(i26) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i27) = False)) Then

																	Dim iii2 As Integer
																	' Table 15 row keyed on i21, the table 27 key; its
																	' columns 6 and 7 must be unflagged, and its column
																	' 3 value (i34) must differ from that of the next
																	' table 15 row.
																	For iii2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

																		Dim i28 As Integer

																		i28 = myGlobalData.vPozicProtivnik15(iii2, 0)

																		Select Case i28
																			Case i21
																				'tak huinai
																			Case Else
																				Continue For
																		End Select

																		Dim i29 As Integer
																		Dim i30 As Integer
																		Dim i31 As Integer
																		Dim i32 As Integer
																		Dim i33 As Integer

																		i29 = myGlobalData.vPozicProtivnik15(iii2, 0)
																		i30 = myGlobalData.vPozicProtivnik15(iii2, 1)
																		i31 = myGlobalData.vPozicProtivnik15(iii2, 2)
																		i32 = myGlobalData.vPozicProtivnik15(iii2, 6)
																		i33 = myGlobalData.vPozicProtivnik15(iii2, 7)
																		Dim i34 As Integer

																		i34 = myGlobalData.vPozicProtivnik15(iii2, 3)

																		If (myGlobalData.f2.fAdvantage_prize_4Z(i32) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i33) = False) Then

																			Dim iii3 As Integer
																			' Nested pass over table 15 for a row keyed on i30
																			' or i31. It can be the outer row itself only if
																			' that row's column 0 equals its own column 1 or 2,
																			' and then i41 equals i34 and the row is rejected.
																			For iii3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

																				Dim i35 As Integer

																				i35 = myGlobalData.vPozicProtivnik15(iii3, 0)

																				Select Case i35
																					Case i30, i31
																						'tak huinai
																					Case Else
																						Continue For
																				End Select

																				Dim i36 As Integer
																				Dim i37 As Integer
																				Dim i38 As Integer
																				Dim i39 As Integer
																				Dim i40 As Integer

																				i36 = myGlobalData.vPozicProtivnik15(iii3, 0)
																				i37 = myGlobalData.vPozicProtivnik15(iii3, 1)
																				i38 = myGlobalData.vPozicProtivnik15(iii3, 2)
																				i39 = myGlobalData.vPozicProtivnik15(iii3, 6)
																				i40 = myGlobalData.vPozicProtivnik15(iii3, 7)
																				Dim i41 As Integer

																				i41 = myGlobalData.vPozicProtivnik15(iii3, 3)

																				If (i41 <> i34) And (myGlobalData.f2.fAdvantage_prize_4Z(i39) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i40) = False) Then

																					Dim i42 As Integer
																					' i42 is the unmatched one of i30 and i31 and must
																					' be unflagged; the filter guarantees that iIndx2 is
																					' 1.
																					Dim iIndx2 As Integer = 0

																					If (iIndx2 = 0) Then

																						'Based on this part of the strategy was called
																						If (i35 = i30) Then
																							i42 = i31

																							iIndx2 = 1
																						End If

																					End If
																					If (iIndx2 = 0) Then

																						'Based on this part of the strategy was called
																						If (i35 = i31) Then
																							i42 = i30

																							iIndx2 = 1
																						End If

																					End If
																					Select Case iIndx2

																						Case 1

																							If ((myGlobalData.f2.fAdvantage_prize_4Z(i42) = False)) Then

																								Dim iii4 As Integer
																								' Table 20 is scanned again for a row keyed on i37
																								' or i38; it must pass fPosRoundPos with its column
																								' 1 unflagged, and i49 is the unmatched one of i37
																								' and i38.
																								For iii4 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

																									Dim i43 As Integer

																									i43 = myGlobalData.vPozicProtivnik20(iii4, 0)

																									Select Case i43
																										Case i37, i38
																											'tak huinai
																										Case Else
																											Continue For
																									End Select

																									Dim i44 As Integer
																									Dim i45 As Integer
																									Dim i46 As Integer
																									Dim i47 As Integer
																									Dim i48 As Integer

																									i44 = myGlobalData.vPozicProtivnik20(iii4, 0)
																									i45 = myGlobalData.vPozicProtivnik20(iii4, 1)
																									i46 = myGlobalData.vPozicProtivnik20(iii4, 3)
																									i47 = myGlobalData.vPozicProtivnik20(iii4, 4)
																									i48 = myGlobalData.vPozicProtivnik20(iii4, 5)

																									If ((myGlobalData.f2.fPosRoundPos(i44, i45) = True) And (myGlobalData.f2.fAdvantage_prize_4Z(i45) = False)) Then

																										Dim i49 As Integer
																										Dim iIndx3 As Integer = 0

																										If (iIndx3 = 0) Then

																											'Based on this part of the strategy was called
																											If (i43 = i37) Then
																												i49 = i38

																												iIndx3 = 1
																											End If

																										End If
																										If (iIndx3 = 0) Then

																											'Based on this part of the strategy was called
																											If (i43 = i38) Then
																												i49 = i37

																												iIndx3 = 1
																											End If

																										End If
																										Select Case iIndx3

																											Case 1

																												If ((True)) Then

																													Dim iii5 As Integer
																													' Table 12 row keyed on i44; all five of its columns
																													' 1 to 5 must be unflagged, and And still evaluates
																													' every call after a False.
																													For iii5 = 0 To myGlobalData.vNumPozicProtivnik12 - 1

																														Dim i50 As Integer

																														i50 = myGlobalData.vPozicProtivnik12(iii5, 0)

																														Select Case i50
																															Case i44
																																'tak huinai
																															Case Else
																																Continue For
																														End Select

																														Dim i51 As Integer
																														Dim i52 As Integer
																														Dim i53 As Integer
																														Dim i54 As Integer
																														Dim i55 As Integer
																														Dim i56 As Integer

																														i51 = myGlobalData.vPozicProtivnik12(iii5, 0)
																														i52 = myGlobalData.vPozicProtivnik12(iii5, 1)
																														i53 = myGlobalData.vPozicProtivnik12(iii5, 2)
																														i54 = myGlobalData.vPozicProtivnik12(iii5, 3)
																														i55 = myGlobalData.vPozicProtivnik12(iii5, 4)
																														i56 = myGlobalData.vPozicProtivnik12(iii5, 5)

																														If ((myGlobalData.f2.fAdvantage_prize_4Z(i54) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i53) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i52) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i55) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(i56) = False)) Then

																															Dim i57 As Integer
																															' Final link: i49 must equal i22 or i23 from the
																															' table 27 row, or else iIndx4 stays 0 and this
																															' table 12 row is skipped; the other of the two
																															' (i57) must be unflagged.
																															Dim iIndx4 As Integer = 0

																															If (iIndx4 = 0) Then

																																'Based on this part of the strategy was called
																																If (i49 = i22) Then
																																	i57 = i23

																																	iIndx4 = 1
																																End If

																															End If
																															If (iIndx4 = 0) Then

																																'Based on this part of the strategy was called
																																If (i49 = i23) Then
																																	i57 = i22

																																	iIndx4 = 1
																																End If

																															End If
																															Select Case iIndx4

																																Case 1

																																	If ((myGlobalData.f2.fAdvantage_prize_4Z(i57) = False)) Then

																																		' Same ending as the first routine: False lets the
																																		' loops continue, while True stores i1, sets vFlag3
																																		' and Exit Sub stops every loop.
																																		If (myGlobalData.f2.fCourseIsResolved_2(i1, 2) = True) Then

																																			myGlobalData.vPozicIgrok = i1

																																			vFlag3 = 1
																																			Exit Sub

																																		End If

																																	End If

																															End Select

																														End If

																													Next 'iii5

																												End If

																										End Select

																									End If

																								Next 'iii4

																							End If

																					End Select

																				End If

																			Next 'iii3

																		End If

																	Next 'iii2

																End If

														End Select

													End If

												Next 'iii1

											End If

									End Select

								End If

							Next 'iii

					End Select

				Next 'ii

			End If

		Next 'i

	End Sub'3 July 2006

End Class
