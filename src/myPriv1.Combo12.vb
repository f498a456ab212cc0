' Searches one side's position tables for a chained combination of rows: a 24-table row, three
' 15-table rows and one 12-table row. On the first complete match it records a position and raises
' vFlag3. fCombo12 works as nested loops over global arrays in s0001.myGlobalData. Each level
' keeps only rows whose cells line up with the levels above and passes them through advantage
' tests on f2. The global fields vPos1_1, vPos2_1 and vPos3_1 carry row keys between levels, so
' any code sharing them sees them changed after a call.
Option Strict Off
Option Explicit On

Partial Public Class myPriv1
	
	''' <summary>
	''' n selects the side: 2 scans the Igrok tables and 1 scans the Protivnik tables. Any other
	''' value returns without touching any state. When nothing matches, vFlag3 and vPozicIgrok keep
	''' their earlier values.
	''' </summary>
	Private Sub fCombo12(ByVal n As Integer)
		' Suffixed and unsuffixed names hold cells from different rows, so they must not be
		' swapped. For example, i22_ comes from the outer 24-table row and i22 from the second
		' one.
		Dim nn, mm, ii, jj, ii_, jj_ As Integer
		Dim i17, i20_, j15_, j19_, i22_, j21 As Integer
		Dim i12, i16_, j16, j20, i21 As Integer
		Dim j11_, j12_, i19, i22, j15, j16_ As Integer
		Dim z1, zz1, y2 As Integer
		Dim i11, i16, j11, j12, j19, x1 As Integer
		Dim i11_, i20, j17, j18, j20_, x2 As Integer
		Dim k1, k2, k3, k4, k5 As Integer
		Dim b1, b2, c2, cc2, t2 As Integer
		Dim flag0, flag1, flag2, flag3 As Integer
		If n = 2 Then
			' Outer 24-table row. Column 0 is the key matched in the 15-table. Columns 2 and 3
			' form the pair (i22_, j21), and the second 24-table row must share one value with it.
			For nn = 0 To s0001.myGlobalData.vNumPozicIgrok24 - 1
				i17 = s0001.myGlobalData.vPozicIgrok24(nn, 0)
				i20_ = s0001.myGlobalData.vPozicIgrok24(nn, 1)
				j15_ = s0001.myGlobalData.vPozicIgrok24(nn, 4)
				j19_ = s0001.myGlobalData.vPozicIgrok24(nn, 5)
				i22_ = s0001.myGlobalData.vPozicIgrok24(nn, 2)
				j21 = s0001.myGlobalData.vPozicIgrok24(nn, 3)
				' VB And does not short-circuit, so all three fNotToLoseAdvantage calls run even
				' when the first one returns False.
				If (s0001.myGlobalData.f2.fNotToLoseAdvantage(i20_, i22_, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(j15_, i22_, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(j19_, i22_, -1, 2)) Then
					' Every 15-table row is scanned for each outer row, so run time grows with the
					' product of the table sizes across all the nested levels.
					For mm = 0 To s0001.myGlobalData.vNumPozicIgrok15 - 1
						s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicIgrok15(mm, 0)
						' Only the 15-row whose key equals the outer row's column 0 goes on.
						' vPos1_1 is rewritten just before this test, so inner loops that later
						' overwrite it do not disturb it.
						If s0001.myGlobalData.vPos1_1 = i17 Then
							i12 = s0001.myGlobalData.vPozicIgrok15(mm, 1)
							i16_ = s0001.myGlobalData.vPozicIgrok15(mm, 2)
							j16 = s0001.myGlobalData.vPozicIgrok15(mm, 6)
							j20 = s0001.myGlobalData.vPozicIgrok15(mm, 7)
							i21 = s0001.myGlobalData.vPozicIgrok15(mm, 3)
							' Column 3 (i21) must lie outside the outer pair. This also keeps the
							' second 24-table scan from re-selecting the outer row, because that
							' row would give zz1 = j21, which can then never equal i21.
							If (i21 <> i22_ And i21 <> j21) Then
								If (s0001.myGlobalData.f2.fNotToLoseAdvantage(j16, -1, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(j20, -1, -1, 2)) Then
									' vPos2_1 holds this 15-row key for the rest of the search. It
									' is both the value stored on success and the key the next
									' 15-row must differ from.
									s0001.myGlobalData.vPos2_1 = s0001.myGlobalData.vPos1_1
									For ii = 0 To s0001.myGlobalData.vNumPozicIgrok24 - 1
										j11_ = s0001.myGlobalData.vPozicIgrok24(ii, 0)
										j12_ = s0001.myGlobalData.vPozicIgrok24(ii, 1)
										i19 = s0001.myGlobalData.vPozicIgrok24(ii, 4)
										i22 = s0001.myGlobalData.vPozicIgrok24(ii, 5)
										j15 = s0001.myGlobalData.vPozicIgrok24(ii, 2)
										j16_ = s0001.myGlobalData.vPozicIgrok24(ii, 3)
										' flag0 records whether column 2 or column 3 of this row
										' equals a member of the outer pair. Column 2 is tried
										' first, and the second Select runs only if it missed. z1
										' gets the shared value, zz1 the row's other value, and y2
										' the pair member not shared. Example: pair (5, 9) and a
										' row with j15 = 9, j16_ = 3 give z1 = 9, zz1 = 3, y2 = 5.
										flag0 = 0
										If flag0 = 0 Then
											Select Case j15
												Case i22_, j21
													flag0 = 1
													z1 = j15
													zz1 = j16_
													' If i22_ and j21 are equal, both Ifs fire and y2
													' ends up with the same value either way.
													If (j15 = i22_) Then
														y2 = j21
													End If
													If (j15 = j21) Then
														y2 = i22_
													End If
											End Select
										End If
										If flag0 = 0 Then
											Select Case j16_
												Case i22_, j21
													flag0 = 1
													z1 = j16_
													zz1 = j15
													If (j16_ = i22_) Then
														y2 = j21
													End If
													If (j16_ = j21) Then
														y2 = i22_
													End If
											End Select
										End If
										' The row's unshared value must equal i21 from the first
										' 15-row, which links both 24-rows to it. zz1 and y2 can
										' still hold values from an earlier ii pass, but they are
										' read only when flag0 = 1 for this row.
										If (flag0 = 1 And zz1 = i21) Then
											' The same three-column test as the outer row, with
											' column 2 of this row (j15) as the second argument.
											If (s0001.myGlobalData.f2.fNotToLoseAdvantage(j12_, j15, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(i19, j15, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(i22, j15, -1, 2)) Then
												For jj = 0 To s0001.myGlobalData.vNumPozicIgrok15 - 1
													s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicIgrok15(jj, 0)
													' Second 15-row: its key must differ from vPos2_1
													' and equal this 24-row's column 0.
													If s0001.myGlobalData.vPos1_1 <> s0001.myGlobalData.vPos2_1 Then
														If s0001.myGlobalData.vPos1_1 = j11_ Then
															i11 = s0001.myGlobalData.vPozicIgrok15(jj, 1)
															i16 = s0001.myGlobalData.vPozicIgrok15(jj, 2)
															j11 = s0001.myGlobalData.vPozicIgrok15(jj, 6)
															j12 = s0001.myGlobalData.vPozicIgrok15(jj, 7)
															j19 = s0001.myGlobalData.vPozicIgrok15(jj, 3)
															x1 = s0001.myGlobalData.vPozicIgrok15(jj, 8)
															' Column 3 must avoid both values of the current
															' 24-row and be exactly y2, the outer pair member
															' this 24-row did not share.
															If (j19 <> j15 And j19 <> j16_) Then
																If j19 = y2 Then
																	' x1 (column 8) is kept for the side check at the
																	' next level.
																	If (Not s0001.myGlobalData.f2.fAdvantage_loss(i11) And Not s0001.myGlobalData.f2.fAdvantage_loss(i16) And Not s0001.myGlobalData.f2.fAdvantage_loss(j11) And Not s0001.myGlobalData.f2.fAdvantage_loss(j12)) Then
																		' vPos3_1 is the key of the second 15-row. It is
																		' excluded from the next scan and selects the
																		' 12-table row at the last level.
																		s0001.myGlobalData.vPos3_1 = s0001.myGlobalData.vPos1_1
																		' Third 15-row: any other row whose key equals
																		' column 1 or column 2 of the second 15-row.
																		For ii_ = 0 To s0001.myGlobalData.vNumPozicIgrok15 - 1
																			s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicIgrok15(ii_, 0)
																			If s0001.myGlobalData.vPos1_1 <> s0001.myGlobalData.vPos3_1 Then
																				Select Case s0001.myGlobalData.vPos1_1
																					Case i11, i16
																						i11_ = s0001.myGlobalData.vPozicIgrok15(ii_, 1)
																						i20 = s0001.myGlobalData.vPozicIgrok15(ii_, 2)
																						j17 = s0001.myGlobalData.vPozicIgrok15(ii_, 6)
																						j18 = s0001.myGlobalData.vPozicIgrok15(ii_, 7)
																						j20_ = s0001.myGlobalData.vPozicIgrok15(ii_, 3)
																						x2 = s0001.myGlobalData.vPozicIgrok15(ii_, 8)
																						' And binds tighter than Or, so this reads Igrok =
																						' "0" Or (Igrok = "+" And (x1 = 1 Or x2 = 1)). With
																						' "0" the column-8 values are ignored. With "+" at
																						' least one of the two 15-rows must carry 1 in
																						' column 8, and any other Igrok value fails. j20_
																						' must also equal zz1.
																						If (j20_ = zz1 And (s0001.myGlobalData.Igrok = "0" Or s0001.myGlobalData.Igrok = "+" And (x1 = 1 Or x2 = 1))) Then
																							If (Not s0001.myGlobalData.f2.fAdvantage_loss(i11_) And Not s0001.myGlobalData.f2.fAdvantage_loss(i20) And Not s0001.myGlobalData.f2.fAdvantage_loss(j17) And Not s0001.myGlobalData.f2.fAdvantage_loss(j18)) Then
																								' Last level: the 12-table row keyed by vPos3_1.
																								' Columns 1 to 3 form a triple, and columns 4 and 5
																								' are tested directly.
																								For jj_ = 0 To s0001.myGlobalData.vNumPozicIgrok12 - 1
																									s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicIgrok12(jj_, 0)
																									Select Case s0001.myGlobalData.vPos1_1
																										Case s0001.myGlobalData.vPos3_1
																											k1 = s0001.myGlobalData.vPozicIgrok12(jj_, 1)
																											k2 = s0001.myGlobalData.vPozicIgrok12(jj_, 2)
																											k3 = s0001.myGlobalData.vPozicIgrok12(jj_, 3)
																											k4 = s0001.myGlobalData.vPozicIgrok12(jj_, 4)
																											k5 = s0001.myGlobalData.vPozicIgrok12(jj_, 5)
																											' flag1 finds which of the first 15-row's columns 1
																											' and 2 lies in the triple, trying i12 first. c2 is
																											' that value and b2 the row's other value. Example:
																											' i12 = 4 is not in the triple but i16_ = 6 is, so
																											' c2 = 6 and b2 = 4.
																											flag1 = 0
																											If flag1 = 0 Then
																												Select Case i12
																													Case k1, k2, k3
																														flag1 = 1
																														c2 = i12
																														b2 = i16_
																												End Select
																											End If
																											If flag1 = 0 Then
																												Select Case i16_
																													Case k1, k2, k3
																														flag1 = 1
																														c2 = i16_
																														b2 = i12
																												End Select
																											End If
																											' flag2 then looks for a value of the third 15-row,
																											' other than c2, that is also in the triple, and
																											' keeps it in cc2. Without one, this 12-row fails.
																											If flag1 = 1 Then
																												flag2 = 0
																												If flag2 = 0 Then
																													If (i11_ <> c2) Then
																														Select Case i11_
																															Case k1, k2, k3
																																flag2 = 1
																																cc2 = i11_
																																t2 = i20
																														End Select
																													End If
																												End If
																												If flag2 = 0 Then
																													If (i20 <> c2) Then
																														Select Case i20
																															Case k1, k2, k3
																																flag2 = 1
																																cc2 = i20
																																t2 = i11_
																														End Select
																													End If
																												End If
																												If flag2 = 1 Then
																													' flag3 picks b1, the first of k1, k2, k3 that is
																													' neither c2 nor cc2. Example: k1 = c2 and k2 = 7,
																													' which differs from both, so b1 = 7 and k3 is not
																													' examined. If all three equal c2 or cc2, flag3
																													' stays 0 and the row fails.
																													flag3 = 0
																													If flag3 = 0 Then
																														Select Case k1
																															Case c2, cc2
																															Case Else
																																flag3 = 1
																																b1 = k1
																														End Select
																													End If
																													If flag3 = 0 Then
																														Select Case k2
																															Case c2, cc2
																															Case Else
																																flag3 = 1
																																b1 = k2
																														End Select
																													End If
																													If flag3 = 0 Then
																														Select Case k3
																															Case c2, cc2
																															Case Else
																																flag3 = 1
																																b1 = k3
																														End Select
																													End If
																													If flag3 = 1 Then
																														' Final test on the triple's leftover b1, the first
																														' 15-row's leftover b2, and columns 4 and 5.
																														If (s0001.myGlobalData.f2.fNotToLoseAdvantage(k4, -1, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(k5, -1, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(b2, -1, -1, 2) And s0001.myGlobalData.f2.fNotToLoseAdvantage(b1, -1, -1, 2)) Then
																															' Success exits at once with the first 15-row key,
																															' so the earliest match in table order wins and
																															' later candidates are never examined.
																															s0001.myGlobalData.vPozicIgrok = s0001.myGlobalData.vPos2_1
																															vFlag3 = 1 : Exit Sub
																														End If
																													End If
																												End If
																											End If
																									End Select
																								Next jj_
																							End If
																						End If
																				End Select
																			End If
																		Next ii_
																	End If
																End If
															End If
														End If
													End If
												Next jj
											End If
										End If
									Next ii
								End If
							End If
						End If
					Next mm
				End If
			Next nn
		End If
		' Same search over the Protivnik tables, with the same column layout and linking rules.
		' Only the advantage tests and the side field differ.
		If n = 1 Then
			For nn = 0 To s0001.myGlobalData.vNumPozicProtivnik24 - 1
				i17 = s0001.myGlobalData.vPozicProtivnik24(nn, 0)
				i20_ = s0001.myGlobalData.vPozicProtivnik24(nn, 1)
				j15_ = s0001.myGlobalData.vPozicProtivnik24(nn, 4)
				j19_ = s0001.myGlobalData.vPozicProtivnik24(nn, 5)
				i22_ = s0001.myGlobalData.vPozicProtivnik24(nn, 2)
				j21 = s0001.myGlobalData.vPozicProtivnik24(nn, 3)
				' Here a row passes when fAdvantage_prize is False for each column, where the n =
				' 2 branch needs fNotToLoseAdvantage to be True.
				If (Not s0001.myGlobalData.f2.fAdvantage_prize(i20_, i22_, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(j15_, i22_, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(j19_, i22_, -1, 2)) Then
					For mm = 0 To s0001.myGlobalData.vNumPozicProtivnik15 - 1
						s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicProtivnik15(mm, 0)
						If s0001.myGlobalData.vPos1_1 = i17 Then
							i12 = s0001.myGlobalData.vPozicProtivnik15(mm, 1)
							i16_ = s0001.myGlobalData.vPozicProtivnik15(mm, 2)
							j16 = s0001.myGlobalData.vPozicProtivnik15(mm, 6)
							j20 = s0001.myGlobalData.vPozicProtivnik15(mm, 7)
							i21 = s0001.myGlobalData.vPozicProtivnik15(mm, 3)
							If (i21 <> i22_ And i21 <> j21) Then
								If (Not s0001.myGlobalData.f2.fAdvantage_prize(j16, -1, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(j20, -1, -1, 2)) Then
									s0001.myGlobalData.vPos2_1 = s0001.myGlobalData.vPos1_1
									For ii = 0 To s0001.myGlobalData.vNumPozicProtivnik24 - 1
										j11_ = s0001.myGlobalData.vPozicProtivnik24(ii, 0)
										j12_ = s0001.myGlobalData.vPozicProtivnik24(ii, 1)
										i19 = s0001.myGlobalData.vPozicProtivnik24(ii, 4)
										i22 = s0001.myGlobalData.vPozicProtivnik24(ii, 5)
										j15 = s0001.myGlobalData.vPozicProtivnik24(ii, 2)
										j16_ = s0001.myGlobalData.vPozicProtivnik24(ii, 3)
										flag0 = 0
										If flag0 = 0 Then
											Select Case j15
												Case i22_, j21
													flag0 = 1
													z1 = j15
													zz1 = j16_
													If (j15 = i22_) Then
														y2 = j21
													End If
													If (j15 = j21) Then
														y2 = i22_
													End If
											End Select
										End If
										If flag0 = 0 Then
											Select Case j16_
												Case i22_, j21
													flag0 = 1
													z1 = j16_
													zz1 = j15
													If (j16_ = i22_) Then
														y2 = j21
													End If
													If (j16_ = j21) Then
														y2 = i22_
													End If
											End Select
										End If
										If (flag0 = 1 And zz1 = i21) Then
											If (Not s0001.myGlobalData.f2.fAdvantage_prize(j12_, j15, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(i19, j15, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(i22, j15, -1, 2)) Then
												For jj = 0 To s0001.myGlobalData.vNumPozicProtivnik15 - 1
													s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicProtivnik15(jj, 0)
													If s0001.myGlobalData.vPos1_1 <> s0001.myGlobalData.vPos2_1 Then
														If s0001.myGlobalData.vPos1_1 = j11_ Then
															i11 = s0001.myGlobalData.vPozicProtivnik15(jj, 1)
															i16 = s0001.myGlobalData.vPozicProtivnik15(jj, 2)
															j11 = s0001.myGlobalData.vPozicProtivnik15(jj, 6)
															j12 = s0001.myGlobalData.vPozicProtivnik15(jj, 7)
															j19 = s0001.myGlobalData.vPozicProtivnik15(jj, 3)
															x1 = s0001.myGlobalData.vPozicProtivnik15(jj, 8)
															If (j19 <> j15 And j19 <> j16_) Then
																If j19 = y2 Then
																	' The second and third 15-row screens use
																	' fAdvantage_prize_4Z, which takes only the cell
																	' value, in place of fAdvantage_loss.
																	If (Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(i11) And Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(i16) And Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(j11) And Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(j12)) Then
																		s0001.myGlobalData.vPos3_1 = s0001.myGlobalData.vPos1_1
																		For ii_ = 0 To s0001.myGlobalData.vNumPozicProtivnik15 - 1
																			s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicProtivnik15(ii_, 0)
																			If s0001.myGlobalData.vPos1_1 <> s0001.myGlobalData.vPos3_1 Then
																				Select Case s0001.myGlobalData.vPos1_1
																					Case i11, i16
																						i11_ = s0001.myGlobalData.vPozicProtivnik15(ii_, 1)
																						i20 = s0001.myGlobalData.vPozicProtivnik15(ii_, 2)
																						j17 = s0001.myGlobalData.vPozicProtivnik15(ii_, 6)
																						j18 = s0001.myGlobalData.vPozicProtivnik15(ii_, 7)
																						j20_ = s0001.myGlobalData.vPozicProtivnik15(ii_, 3)
																						x2 = s0001.myGlobalData.vPozicProtivnik15(ii_, 8)
																						' The precedence is the same as in the Igrok check.
																						' Protivnik "0" passes outright, and "+" needs x1 or
																						' x2 to equal 1.
																						If (j20_ = zz1 And (s0001.myGlobalData.Protivnik = "0" Or s0001.myGlobalData.Protivnik = "+" And (x1 = 1 Or x2 = 1))) Then
																							If (Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(i11_) And Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(i20) And Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(j17) And Not s0001.myGlobalData.f2.fAdvantage_prize_4Z(j18)) Then
																								For jj_ = 0 To s0001.myGlobalData.vNumPozicProtivnik12 - 1
																									s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPozicProtivnik12(jj_, 0)
																									' An equality If in place of the Select Case used in
																									' the n = 2 branch; the effect is the same.
																									If s0001.myGlobalData.vPos1_1 = s0001.myGlobalData.vPos3_1 Then
																										k1 = s0001.myGlobalData.vPozicProtivnik12(jj_, 1)
																										k2 = s0001.myGlobalData.vPozicProtivnik12(jj_, 2)
																										k3 = s0001.myGlobalData.vPozicProtivnik12(jj_, 3)
																										k4 = s0001.myGlobalData.vPozicProtivnik12(jj_, 4)
																										k5 = s0001.myGlobalData.vPozicProtivnik12(jj_, 5)
																										flag1 = 0
																										If flag1 = 0 Then
																											Select Case i12
																												Case k1, k2, k3
																													flag1 = 1
																													c2 = i12
																													b2 = i16_
																											End Select
																										End If
																										If flag1 = 0 Then
																											Select Case i16_
																												Case k1, k2, k3
																													flag1 = 1
																													c2 = i16_
																													b2 = i12
																											End Select
																										End If
																										If flag1 = 1 Then
																											flag2 = 0
																											If flag2 = 0 Then
																												If (i11_ <> c2) Then
																													Select Case i11_
																														Case k1, k2, k3
																															flag2 = 1
																															cc2 = i11_
																															t2 = i20
																													End Select
																												End If
																											End If
																											If flag2 = 0 Then
																												If (i20 <> c2) Then
																													Select Case i20
																														Case k1, k2, k3
																															flag2 = 1
																															cc2 = i20
																															t2 = i11_
																													End Select
																												End If
																											End If
																											If flag2 = 1 Then
																												flag3 = 0
																												If flag3 = 0 Then
																													Select Case k1
																														Case c2, cc2
																														Case Else
																															flag3 = 1
																															b1 = k1
																													End Select
																												End If
																												If flag3 = 0 Then
																													Select Case k2
																														Case c2, cc2
																														Case Else
																															flag3 = 1
																															b1 = k2
																													End Select
																												End If
																												If flag3 = 0 Then
																													Select Case k3
																														Case c2, cc2
																														Case Else
																															flag3 = 1
																															b1 = k3
																													End Select
																												End If
																												If flag3 = 1 Then
																													If (Not s0001.myGlobalData.f2.fAdvantage_prize(k4, -1, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(k5, -1, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(b2, -1, -1, 2) And Not s0001.myGlobalData.f2.fAdvantage_prize(b1, -1, -1, 2)) Then
																														' As in the n = 2 branch, the match is written to
																														' vPozicIgrok and vFlag3 is set before leaving.
																														s0001.myGlobalData.vPozicIgrok = s0001.myGlobalData.vPos2_1
																														vFlag3 = 1 : Exit Sub
																													End If
																												End If
																											End If
																										End If
																									End If
																								Next jj_
																							End If
																						End If
																				End Select
																			End If
																		Next ii_
																	End If
																End If
															End If
														End If
													End If
												Next jj
											End If
										End If
									Next ii
								End If
							End If
						End If
					Next mm
				End If
			Next nn
		End If
	End Sub
	
End Class
