' Searches myPriv1's position tables for a cell to play, for the side picked by n. When n is 2 it
' reads the Igrok tables and tests cells with f2.fAdvantage_loss; when n is 1 it reads the
' Protivnik tables and tests them with f2.fAdvantage_prize_4Z. Each routine joins several tables
' on shared cells (29, 20 and 41; 13, 20 and 24; 33, 24 and 27) and filters candidates through f2
' geometry and count checks. On the first hit it writes the cell to vPozicIgrok, sets vFlag3 to 1
' and returns at once, whichever side was searched. When nothing matches, vPozicIgrok and vFlag3
' are left unchanged.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	''' <summary>
	''' Finds a table-29 cell that also starts a table-20 row and a table-41 row, where the 20 row's
	''' second cell equals the 41 row's third or fourth cell. The 41 row's other cell becomes W0.
	''' The cell is chosen when W0 returns False from the side's f2 test. Any n other than 1 or 2
	''' does nothing.
	''' </summary>
	Private Sub fMass29_Mass41_Dagger(ByVal n As Integer)
		Dim a, i, j, k As Integer
		Dim Pozic, Pozic2, p1, p2, p3, p4, p5, p6, W0 As Integer
		
		If n = 2 Then
			' The Igrok pass runs only when Igrok holds "+"; otherwise n = 2 does nothing.
			If Igrok = "+" Then
				For i = 0 To vNumPozicIgrok29 - 1
					Pozic = vPozicIgrok29(i, 0)
					For j = 0 To vNumPozicIgrok20 - 1
						Pozic2 = vPozicIgrok20(j, 0)
						Select Case Pozic2
							' Only table-20 rows whose first cell is the current table-29 cell go
							' on, so p1 equals Pozic.
							Case Pozic
								p1 = vPozicIgrok20(j, 0)
								p2 = vPozicIgrok20(j, 1)
								If True Then
									For k = 0 To vNumPozicIgrok41 - 1
										Pozic2 = vPozicIgrok41(k, 0)
										Select Case Pozic2
											Case Pozic
												p3 = vPozicIgrok41(k, 0)
												p4 = vPozicIgrok41(k, 1)
												p5 = vPozicIgrok41(k, 2)
												p6 = vPozicIgrok41(k, 3)
												' The 20 row and the 41 row must share a cell: p2
												' against the 41 row's columns 2 or 3. Example: p2 =
												' 57 and p6 = 57 passes.
												If p2 = p5 Or p2 = p6 Then
													a = 0
													' a marks that W0 has been picked. Because p3 was
													' also matched against Pozic, p1 equals p3 here, so
													' W0 takes p4, the 41 row's second cell.
													If a = 0 Then
														If p1 = p3 Then W0 = p4 : a = 1
													End If
													If a = 0 Then
														If p1 = p4 Then W0 = p3 : a = 1
													End If
													If a = 1 Then
														' The shared cell is taken only when
														' f2.fAdvantage_loss returns False for W0. The
														' routine exits at once, so the first cell in table
														' order that passes wins.
														If f2.fAdvantage_loss(W0) = False Then
															vPozicIgrok = Pozic
															vFlag3 = 1
															Exit Sub
														End If
													End If
												End If
										End Select
									Next
								End If
						End Select
					Next
				Next
			End If
		End If
		
		If n = 1 Then
			' Same search over the Protivnik tables, gated on Protivnik holding "+". Here W0 is
			' tested with f2.fAdvantage_prize_4Z instead.
			If Protivnik = "+" Then
				For i = 0 To vNumPozicProtivnik29 - 1
					Pozic = vPozicProtivnik29(i, 0)
					For j = 0 To vNumPozicProtivnik20 - 1
						Pozic2 = vPozicProtivnik20(j, 0)
						Select Case Pozic2
							Case Pozic
								p1 = vPozicProtivnik20(j, 0)
								p2 = vPozicProtivnik20(j, 1)
								If True Then
									For k = 0 To vNumPozicProtivnik41 - 1
										Pozic2 = vPozicProtivnik41(k, 0)
										Select Case Pozic2
											Case Pozic
												p3 = vPozicProtivnik41(k, 0)
												p4 = vPozicProtivnik41(k, 1)
												p5 = vPozicProtivnik41(k, 2)
												p6 = vPozicProtivnik41(k, 3)
												If p2 = p5 Or p2 = p6 Then
													a = 0
													If a = 0 Then
														If p1 = p3 Then W0 = p4 : a = 1
													End If
													If a = 0 Then
														If p1 = p4 Then W0 = p3 : a = 1
													End If
													If a = 1 Then
														If f2.fAdvantage_prize_4Z(W0) = False Then
															' The Protivnik pass still reports its cell through
															' vPozicIgrok, the same field the Igrok pass writes.
															vPozicIgrok = Pozic
															vFlag3 = 1
															Exit Sub
														End If
													End If
												End If
										End Select
									Next
								End If
						End Select
					Next
				Next
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Looks for a cell U9 where rows of tables 13, 20 and 24 overlap. The 20 row must start on one
	''' of four cells of the 13 row, and a 24 row must start on one of the remaining three. The 24
	''' row's second or third column must equal one of the 20 row's columns 3 to 5. U9 is chosen
	''' only if the '.' count within radius 3 of it reaches vMinCount.
	''' </summary>
	Private Sub fDagger1B_4Z_3_Plus_4Z_Advantage_prize(ByVal n As Integer)
		Dim b, c As Integer
		Dim kol, vMinCount As Integer
		Dim m, i, j, m2, m3, neP1, neP2, neP3, neP4, neP5, neP6, neP7, neP9 As Integer
		Dim p1, p2, p3, p4, p5, p6, p7, neU9, U9 As Integer
		Dim Pozic As Integer
		Dim W0, W1 As Integer
		Dim f As Integer
		
		Dim vOpasn As Integer
		' Minimum '.' count near U9 for it to be chosen; raising it makes this move rarer.
		vMinCount = 37
		
		If n = 2 Then
			' Unlike the other two routines, neither pass here checks Igrok or Protivnik for "+".
			For j = 0 To vNumPozicIgrok13 - 1
				p1 = vPozicIgrok13(j, 0)
				neU9 = vPozicIgrok13(j, 3)
				neP5 = vPozicIgrok13(j, 4)
				neP6 = vPozicIgrok13(j, 5)
				neP7 = vPozicIgrok13(j, 8)
				neP9 = vPozicIgrok13(j, 9)
				
				' Columns 8 and 9 of the 13 row must both return False from f2.fAdvantage_loss
				' before any 20 row is examined for it.
				If f2.fAdvantage_loss(neP7) = False And f2.fAdvantage_loss(neP9) = False Then
					For i = 0 To vNumPozicIgrok20 - 1
						Pozic = vPozicIgrok20(i, 0)
						Select Case Pozic
							' The four candidate cells are columns 0, 3, 4 and 5 of the 13 row; a
							' 20 row qualifies if it starts on any of them.
							Case p1, neU9, neP5, neP6
								U9 = vPozicIgrok20(i, 0)
								neP2 = vPozicIgrok20(i, 1)
								p5 = vPozicIgrok20(i, 3)
								p6 = vPozicIgrok20(i, 4)
								p7 = vPozicIgrok20(i, 5)
								' f2.fPosRoundPos must hold for U9 with neP2, and for U9 with at
								' least one of p5, p6 or p7. neP2 must also return False from
								' f2.fAdvantage_loss.
								If f2.fPosRoundPos(U9, neP2) = True And (f2.fPosRoundPos(U9, p5) = True Or f2.fPosRoundPos(U9, p6) = True Or f2.fPosRoundPos(U9, p7) = True) And f2.fAdvantage_loss(neP2) = False Then
									' f picks kol, m2 and m3 as the three candidate cells other
									' than the one the 20 row starts on. The tests run in the
									' order p1, neU9, neP5, neP6, so the first match wins if cells
									' repeat. Example: Pozic = neP5 gives kol = p1, m2 = neU9, m3
									' = neP6.
									f = 0
									If f = 0 Then
										If Pozic = p1 Then kol = neU9 : m2 = neP5 : m3 = neP6 : f = 1
									End If
									If f = 0 Then
										If Pozic = neU9 Then kol = p1 : m2 = neP5 : m3 = neP6 : f = 1
									End If
									If f = 0 Then
										If Pozic = neP5 Then kol = p1 : m2 = neU9 : m3 = neP6 : f = 1
									End If
									If f = 0 Then
										If Pozic = neP6 Then kol = p1 : m2 = neU9 : m3 = neP5 : f = 1
									End If
									
									If f = 1 Then
										For m = 0 To vNumPozicIgrok24 - 1
											' Pozic is reused here for the 24 row's first cell.
											' The outer Select has already been decided, and the
											' outer loop reloads Pozic on its next pass.
											Pozic = vPozicIgrok24(m, 0)
											Select Case Pozic
												Case kol, m2, m3
													
													neP1 = vPozicIgrok24(m, 1)
													neP3 = vPozicIgrok24(m, 4)
													neP4 = vPozicIgrok24(m, 5)
													p2 = vPozicIgrok24(m, 2)
													p3 = vPozicIgrok24(m, 3)
													p4 = vPozicIgrok24(m, 0)
													
													' The 24 row needs f2.fPosRoundPos to hold for p2
													' with p3, and for its first cell p4 with p2 or p3.
													' Columns 1, 4 and 5 must all return False from
													' f2.fAdvantage_loss.
													If f2.fPosRoundPos(p2, p3) = True And (f2.fPosRoundPos(p4, p2) = True Or f2.fPosRoundPos(p4, p3) = True) And f2.fAdvantage_loss(neP1) = False And f2.fAdvantage_loss(neP3) = False And f2.fAdvantage_loss(neP4) = False Then
														
														' W0 and W1 become the two of kol, m2 and m3 that
														' the 24 row does not start on. Because the Case
														' already matched one of them, one of these tests
														' sets b. Example: Pozic = m2 gives W0 = kol, W1 =
														' m3.
														b = 0
														If b = 0 Then
															If Pozic = kol Then W0 = m2 : W1 = m3 : b = 1
														End If
														If b = 0 Then
															If Pozic = m2 Then W0 = kol : W1 = m3 : b = 1
														End If
														If b = 0 Then
															If Pozic = m3 Then W0 = kol : W1 = m2 : b = 1
														End If
														
														' c requires the 24 row's p2 or p3 to coincide with
														' one of the 20 row's p5, p6 or p7, tying the two
														' rows together.
														c = 0
														If c = 0 Then
															If p2 = p5 Or p2 = p6 Or p2 = p7 Or p3 = p5 Or p3 = p6 Or p3 = p7 Then c = 1
														End If
														
														If (b = 1) And (c = 1) Then
															
															If f2.fAdvantage_loss(W0) = False And f2.fAdvantage_loss(W1) = False Then
																
																' Counts '.' symbols within radius 3 of U9 through
																' f2.fCountSymbolsInRadius; only a count of at least
																' 37 lets U9 be chosen.
																vOpasn = f2.fCountSymbolsInRadius(U9, 3, ".")
																If vOpasn >= vMinCount Then
																	vPozicIgrok = U9
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
													End If
											End Select
										Next
									End If
								End If
						End Select
					Next
				End If
			Next
		End If
		
		If n = 1 Then
			For j = 0 To vNumPozicProtivnik13 - 1
				p1 = vPozicProtivnik13(j, 0)
				neU9 = vPozicProtivnik13(j, 3)
				neP5 = vPozicProtivnik13(j, 4)
				neP6 = vPozicProtivnik13(j, 5)
				neP7 = vPozicProtivnik13(j, 8)
				neP9 = vPozicProtivnik13(j, 9)
				
				' Protivnik mirror of the pass above, with the same column layout and joins. Every
				' cell check uses f2.fAdvantage_prize_4Z, and the result is still written to
				' vPozicIgrok.
				If f2.fAdvantage_prize_4Z(neP7) = False And f2.fAdvantage_prize_4Z(neP9) = False Then
					For i = 0 To vNumPozicProtivnik20 - 1
						Pozic = vPozicProtivnik20(i, 0)
						Select Case Pozic
							Case p1, neU9, neP5, neP6
								U9 = vPozicProtivnik20(i, 0)
								neP2 = vPozicProtivnik20(i, 1)
								p5 = vPozicProtivnik20(i, 3)
								p6 = vPozicProtivnik20(i, 4)
								p7 = vPozicProtivnik20(i, 5)
								If f2.fPosRoundPos(U9, neP2) = True And (f2.fPosRoundPos(U9, p5) = True Or f2.fPosRoundPos(U9, p6) = True Or f2.fPosRoundPos(U9, p7) = True) And f2.fAdvantage_prize_4Z(neP2) = False Then
									f = 0
									If f = 0 Then
										If Pozic = p1 Then kol = neU9 : m2 = neP5 : m3 = neP6 : f = 1
									End If
									If f = 0 Then
										If Pozic = neU9 Then kol = p1 : m2 = neP5 : m3 = neP6 : f = 1
									End If
									If f = 0 Then
										If Pozic = neP5 Then kol = p1 : m2 = neU9 : m3 = neP6 : f = 1
									End If
									If f = 0 Then
										If Pozic = neP6 Then kol = p1 : m2 = neU9 : m3 = neP5 : f = 1
									End If
									
									If f = 1 Then
										For m = 0 To vNumPozicProtivnik24 - 1
											Pozic = vPozicProtivnik24(m, 0)
											Select Case Pozic
												Case kol, m2, m3
													
													neP1 = vPozicProtivnik24(m, 1)
													neP3 = vPozicProtivnik24(m, 4)
													neP4 = vPozicProtivnik24(m, 5)
													p2 = vPozicProtivnik24(m, 2)
													p3 = vPozicProtivnik24(m, 3)
													p4 = vPozicProtivnik24(m, 0)
													
													If f2.fPosRoundPos(p2, p3) = True And (f2.fPosRoundPos(p4, p2) = True Or f2.fPosRoundPos(p4, p3) = True) And f2.fAdvantage_prize_4Z(neP1) = False And f2.fAdvantage_prize_4Z(neP3) = False And f2.fAdvantage_prize_4Z(neP4) = False Then
														
														b = 0
														If b = 0 Then
															If Pozic = kol Then W0 = m2 : W1 = m3 : b = 1
														End If
														If b = 0 Then
															If Pozic = m2 Then W0 = kol : W1 = m3 : b = 1
														End If
														If b = 0 Then
															If Pozic = m3 Then W0 = kol : W1 = m2 : b = 1
														End If
														
														c = 0
														If c = 0 Then
															If p2 = p5 Or p2 = p6 Or p2 = p7 Or p3 = p5 Or p3 = p6 Or p3 = p7 Then c = 1
														End If
														
														If (b = 1) And (c = 1) Then
															
															If f2.fAdvantage_prize_4Z(W0) = False And f2.fAdvantage_prize_4Z(W1) = False Then
																
																vOpasn = f2.fCountSymbolsInRadius(U9, 3, ".")
																If vOpasn >= vMinCount Then
																	vPozicIgrok = U9
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
													End If
											End Select
										Next
									End If
								End If
						End Select
					Next
				End If
			Next
		End If
		
	End Sub
	
	
	''' <summary>
	''' Joins each table-33 cell to the table-24 rows that start on it. It then scans table-27 rows
	''' whose columns 3 or 4 hit the 24 row's columns 2 or 3; that hit cell is W0. Three table-27
	''' cells are then tried in turn against W0. The first one that passes the '.' count, the cell
	''' checks and f2.fCourseIsResolved_2 is chosen.
	''' </summary>
	Private Sub fDagger33_3_Plus_3_And_3Z_Plus_3Z_Advantage_prize(ByVal n As Integer)
		Dim a, b, c, d, e, f, g, h, i, j, k, W0, W1, m1, m2, m3, p1, p2, p3, p4 As Integer
		Dim vOpasn As Integer
		Dim vMinCount As Integer
		' Threshold for the '.' count within radius 4 of a candidate, compared with 37 at radius 3
		' in the routine above.
		vMinCount = 40
		
		If n = 2 Then
			If Igrok = "+" Then
				For g = 0 To vNumPozicIgrok33 - 1
					' Table 33 is one-dimensional: each entry is a single cell.
					d = vPozicIgrok33(g)
					If True Then
						For e = 0 To vNumPozicIgrok24 - 1
							h = vPozicIgrok24(e, 0)
							Select Case h
								Case d
									f = vPozicIgrok24(e, 1)
									i = vPozicIgrok24(e, 4)
									j = vPozicIgrok24(e, 5)
									m2 = vPozicIgrok24(e, 2)
									m3 = vPozicIgrok24(e, 3)
									m1 = vPozicIgrok24(e, 0)
									
									' Columns 1, 4 and 5 of the 24 row must return False from
									' f2.fAdvantage_loss before table 27 is scanned.
									If f2.fAdvantage_loss(f) = False And f2.fAdvantage_loss(i) = False And f2.fAdvantage_loss(j) = False Then
										If True Then
											For k = 0 To vNumPozicIgrok27 - 1
												b = vPozicIgrok27(k, 3)
												c = vPozicIgrok27(k, 4)
												' a marks W0 as found. The tests run b = m2, b = m3,
												' c = m2, c = m3, so a repeated cell resolves to the
												' earliest. Example: b = m3 and c = m2 gives W0 = b.
												a = 0
												If a = 0 Then
													If b = m2 Then W0 = b : a = 1
												End If
												If a = 0 Then
													If b = m3 Then W0 = b : a = 1
												End If
												If a = 0 Then
													If c = m2 Then W0 = c : a = 1
												End If
												If a = 0 Then
													If c = m3 Then W0 = c : a = 1
												End If
												If a = 1 Then
													p1 = vPozicIgrok27(k, 0)
													W1 = vPozicIgrok27(k, 1)
													p2 = vPozicIgrok27(k, 2)
													p3 = vPozicIgrok27(k, 3)
													p4 = vPozicIgrok27(k, 4)
													' A 27 row whose columns 3 and 4 are exactly m2 and
													' m3, in either order, falls into the empty Then
													' branch and is skipped. Only rows sharing one cell
													' with the 24 row go on.
													If (p3 = m2 And p4 = m3) Or (p3 = m3 And p4 = m2) Then
													Else
														' First candidate is p1. f2.fPosRoundPos(W0, p1)
														' must hold, and at least 40 '.' must lie within
														' radius 4. W1 and p2 must return False from
														' f2.fAdvantage_loss, and f2.fCourseIsResolved_2
														' must return True for side n.
														If f2.fPosRoundPos(W0, p1) Then
															vOpasn = f2.fCountSymbolsInRadius(p1, 4, ".")
															If vOpasn >= vMinCount Then
																If f2.fAdvantage_loss(W1) = False And f2.fAdvantage_loss(p2) = False And f2.fCourseIsResolved_2(p1, n) Then
																	vPozicIgrok = p1
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
														' Second candidate is W1, column 1 of the 27 row,
														' tried only if p1 was not chosen; the two other
														' cells checked are p1 and p2.
														If f2.fPosRoundPos(W0, W1) Then
															vOpasn = f2.fCountSymbolsInRadius(W1, 4, ".")
															If vOpasn >= vMinCount Then
																If f2.fAdvantage_loss(p1) = False And f2.fAdvantage_loss(p2) = False And f2.fCourseIsResolved_2(W1, n) Then
																	vPozicIgrok = W1
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
														' Last candidate is p2, column 2. A 27 row where
														' none of the three passes moves on to the next row.
														If f2.fPosRoundPos(W0, p2) Then
															vOpasn = f2.fCountSymbolsInRadius(p2, 4, ".")
															If vOpasn >= vMinCount Then
																If f2.fAdvantage_loss(p1) = False And f2.fAdvantage_loss(W1) = False And f2.fCourseIsResolved_2(p2, n) Then
																	vPozicIgrok = p2
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
													End If
												End If
											Next
										End If
									End If
							End Select
						Next
					End If
				Next
			End If
		End If
		
		If n = 1 Then
			' Protivnik mirror, gated on Protivnik holding "+", with f2.fAdvantage_prize_4Z for
			' the cell checks. f2.fCourseIsResolved_2 receives n = 1, and the chosen cell still
			' goes to vPozicIgrok.
			If Protivnik = "+" Then
				For g = 0 To vNumPozicProtivnik33 - 1
					d = vPozicProtivnik33(g)
					If True Then
						For e = 0 To vNumPozicProtivnik24 - 1
							h = vPozicProtivnik24(e, 0)
							Select Case h
								Case d
									f = vPozicProtivnik24(e, 1)
									i = vPozicProtivnik24(e, 4)
									j = vPozicProtivnik24(e, 5)
									m2 = vPozicProtivnik24(e, 2)
									m3 = vPozicProtivnik24(e, 3)
									m1 = vPozicProtivnik24(e, 0)
									
									If f2.fAdvantage_prize_4Z(f) = False And f2.fAdvantage_prize_4Z(i) = False And f2.fAdvantage_prize_4Z(j) = False Then
										If True Then
											For k = 0 To vNumPozicProtivnik27 - 1
												b = vPozicProtivnik27(k, 3)
												c = vPozicProtivnik27(k, 4)
												a = 0
												If a = 0 Then
													If b = m2 Then W0 = b : a = 1
												End If
												If a = 0 Then
													If b = m3 Then W0 = b : a = 1
												End If
												If a = 0 Then
													If c = m2 Then W0 = c : a = 1
												End If
												If a = 0 Then
													If c = m3 Then W0 = c : a = 1
												End If
												If a = 1 Then
													p1 = vPozicProtivnik27(k, 0)
													W1 = vPozicProtivnik27(k, 1)
													p2 = vPozicProtivnik27(k, 2)
													p3 = vPozicProtivnik27(k, 3)
													p4 = vPozicProtivnik27(k, 4)
													If (p3 = m2 And p4 = m3) Or (p3 = m3 And p4 = m2) Then
													Else
														If f2.fPosRoundPos(W0, p1) Then
															vOpasn = f2.fCountSymbolsInRadius(p1, 4, ".")
															If vOpasn >= vMinCount Then
																If f2.fAdvantage_prize_4Z(W1) = False And f2.fAdvantage_prize_4Z(p2) = False And f2.fCourseIsResolved_2(p1, n) Then
																	vPozicIgrok = p1
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
														If f2.fPosRoundPos(W0, W1) Then
															vOpasn = f2.fCountSymbolsInRadius(W1, 4, ".")
															If vOpasn >= vMinCount Then
																If f2.fAdvantage_prize_4Z(p1) = False And f2.fAdvantage_prize_4Z(p2) = False And f2.fCourseIsResolved_2(W1, n) Then
																	vPozicIgrok = W1
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
														If f2.fPosRoundPos(W0, p2) Then
															vOpasn = f2.fCountSymbolsInRadius(p2, 4, ".")
															If vOpasn >= vMinCount Then
																If f2.fAdvantage_prize_4Z(p1) = False And f2.fAdvantage_prize_4Z(W1) = False And f2.fCourseIsResolved_2(p2, n) Then
																	vPozicIgrok = p2
																	vFlag3 = 1
																	Exit Sub
																End If
															End If
														End If
													End If
												End If
											Next
										End If
									End If
							End Select
						Next
					End If
				Next
			End If
		End If
	End Sub
End Class
