' Four searches over position tables, each looking for one cell to play. f3_Advantage_prize_26
' walks the vPozicIgrok tables, and the three fProtection_4_Combo routines walk the
' vPozicProtivnik tables. Each routine nests loops that join one table to the next by matching
' column 0 of a row against cells read from the row before, and it rejects candidates with f2
' predicates at every level. The first full match writes the chosen cell to vPozicIgrok, sets
' vFlag3 to 1 and leaves the routine at once. When nothing matches, neither field is written, so a
' caller still sees their earlier values.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1

	'****************************************************************************************************************************************

	Private Sub f3_Advantage_prize_26()
		Dim a, c1, l, o, r, u As Integer
		Dim h, k, n, q, t, w As Integer
		Dim i1, j1, z1, a1 As Integer
		Dim m1, b1 As Integer
		Dim d2, e2, r2, g2, h2 As Integer
		Dim j2, n1, q1, u1, y1 As Integer
		Dim e1, f, g As Integer
		Dim Kol_obhvato As Integer

		' Each row of vPozicIgrok24 supplies a candidate cell in column 0 and three cells in
		' columns 1, 4 and 5 that must pass fNotToLoseAdvantage. Columns 2 and 3 hold values that
		' later rows must differ from, and column 6 must be zero for player "+".
		For i1 = 0 To vNumPozicIgrok24 - 1
			h = vPozicIgrok24(i1, 1)
			k = vPozicIgrok24(i1, 4)
			n = vPozicIgrok24(i1, 5)
			q = vPozicIgrok24(i1, 2)
			t = vPozicIgrok24(i1, 3)

			w = vPozicIgrok24(i1, 0)
			a1 = vPozicIgrok24(i1, 6)

			' And binds tighter than Or, so the player test reads (Igrok = "0") Or ((Igrok = "+")
			' And no dangerous cage And a1 = 0). For player "0", the fCheck_DangerousCagesAtDagger
			' and column 6 conditions therefore do not apply. VB's And and Or do not
			' short-circuit, so every f2 function in this line is still called.
			If (f2.fCourseIsResolved(w, 2)) And ((myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (Not f2.fCheck_DangerousCagesAtDagger(w)) And (a1 = 0)) And (f2.fNotToLoseAdvantage(h, q, -1, 1) = True) And (f2.fNotToLoseAdvantage(k, q, -1, 1) = True) And (f2.fNotToLoseAdvantage(n, q, -1, 1) = True) Then

				' Only rows of vPozicIgrok31 whose column 0 is the candidate w are used. The whole
				' table is scanned, so each matching row is tried in turn.
				For j1 = 0 To vNumPozicIgrok31 - 1

					a = vPozicIgrok31(j1, 0)
					If a = w Then
						c1 = vPozicIgrok31(j1, 0)
						l = vPozicIgrok31(j1, 1)
						o = vPozicIgrok31(j1, 2)
						r = vPozicIgrok31(j1, 3)
						u = vPozicIgrok31(j1, 4)

						' Column 4 of the table-31 row must differ from both the column 2 and the
						' column 3 values of the table-24 row.
						If (u <> q) And (u <> t) Then

							For z1 = 0 To vNumPozicIgrok15 - 1

								a = vPozicIgrok15(z1, 0)

								' m1 selects the table-15 rows whose column 0 is any of the three
								' cells l, o or r from the table-31 row.
								If (a = l) Or (a = o) Or (a = r) Then m1 = 1 Else m1 = 0
								If m1 = 1 Then
									d2 = vPozicIgrok15(z1, 0)
									e2 = vPozicIgrok15(z1, 1)
									r2 = vPozicIgrok15(z1, 2)
									g2 = vPozicIgrok15(z1, 6)
									h2 = vPozicIgrok15(z1, 7)

									b1 = vPozicIgrok15(z1, 3)

									' b1 holds column 3 here. It is reloaded on every z1 pass
									' before this test, so its later reuse as a flag inside the
									' inner loop does not affect this comparison.
									If (u <> b1) And (f2.fAdvantage_loss(g2) = False) And (f2.fAdvantage_loss(h2) = False) Then

										' Kol_obhvato turns the three tests into a first-match
										' choice: f and g become the two of l, o, r that a did not
										' match. For example, l = 5, o = 9, r = 14 and a = 9 give
										' f = 5 and g = 14. If two of l, o, r were equal, the
										' earlier test would win.
										Kol_obhvato = 0

										If Kol_obhvato = 0 Then
											If a = l Then
												f = o
												g = r
												Kol_obhvato = 1
											End If
										End If

										If Kol_obhvato = 0 Then
											If a = o Then
												f = l
												g = r
												Kol_obhvato = 1
											End If
										End If

										If Kol_obhvato = 0 Then
											If a = r Then
												f = l
												g = o
												Kol_obhvato = 1
											End If
										End If

										If Kol_obhvato = 1 Then
											If (f2.fAdvantage_loss(f) = False) And (f2.fAdvantage_loss(g) = False) Then
												'Сылараю стратегию 1
												'ДОБИВКА'
												For a1 = 0 To vNumPozicIgrok27 - 1
													' The loop reuses a1 and overwrites the column 6
													' value read earlier; that value was already used in
													' the test at the top, and it is reloaded for the
													' next i1 row. a is also overwritten here, but the
													' tests that depended on it ran before this loop,
													' and the next z1 pass reloads it.
													a = vPozicIgrok27(a1, 0)
													If (a = e2) Or (a = r2) Then b1 = 1 Else b1 = 0
													If b1 = 1 Then
														j2 = vPozicIgrok27(a1, 0)
														n1 = vPozicIgrok27(a1, 1)
														q1 = vPozicIgrok27(a1, 2)

														'Последняя почиенная (в етусяее время при сборки цикла) координата строки из 2-х фишек в ( vNumPozicIgrok27).

														u1 = vPozicIgrok27(a1, 3)

														'Первая почиенная (в етусяее время при сборки цикла) координата строки из 2-х фишек в ( vNumPozicIgrok27).

														y1 = vPozicIgrok27(a1, 4)

														'Не строка на  перекресток.
														If (u1 <> q) And (u1 <> t) And (y1 <> q) And (y1 <> t) Then

															' The same first-match pattern is applied to two
															' cells: e1 becomes whichever of e2 and r2 the row's
															' column 0 did not match.
															Kol_obhvato = 0

															If Kol_obhvato = 0 Then
																If a = e2 Then e1 = r2 : Kol_obhvato = 1
															End If

															If Kol_obhvato = 0 Then
																If a = r2 Then e1 = e2 : Kol_obhvato = 1
															End If

															If Kol_obhvato = 1 Then
																If (f2.fAdvantage_loss(e1) = False) And (f2.fAdvantage_loss(n1) = False) And (f2.fAdvantage_loss(q1) = False) Then

																	' This is the final gate. w is taken as the move
																	' only when fCountSymbolsInRadius finds no
																	' myGlobalData.Protivnik symbol within radius 1 of
																	' it.
																	If f2.fCountSymbolsInRadius(w, 1, myGlobalData.Protivnik) = 0 Then
																		vPozicIgrok = w
																		vFlag3 = 1
																		Exit Sub
																	End If

																End If
															End If

														End If
													End If

												Next a1

											End If
										End If

									End If
								End If

							Next z1

						End If
					End If

				Next j1

			End If

		Next i1

	End Sub
	'===================================================================================================================================================

	'++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Private Sub fProtection_4_Combo85()
		Dim k1, l1, m1, N As Integer

		Dim a, b, c As Integer
		Dim d, e, f As Integer
		Dim g, h, i, j As Integer
		Dim k, l, m, N1 As Integer
		Dim o, P As Integer
		Dim S As Integer
		' The whole search runs only when myGlobalData.Igrok is "+"; for any other player, the
		' routine writes nothing.
		If (myGlobalData.Igrok = "+") Then
			' An outer row of vPozicProtivnik24 is kept only if none of its cells in columns 1, 4
			' and 5 pass fAdvantage_prize_4Z.
			For a = 0 To vNumPozicProtivnik24 - 1
				d = vPozicProtivnik24(a, 1)
				g = vPozicProtivnik24(a, 4)
				j = vPozicProtivnik24(a, 5)

				m = vPozicProtivnik24(a, 2)
				P = vPozicProtivnik24(a, 3)
				S = vPozicProtivnik24(a, 0)

				If (Not (f2.fAdvantage_prize_4Z(d))) And (Not (f2.fAdvantage_prize_4Z(g))) And (Not (f2.fAdvantage_prize_4Z(j))) Then
					' The same table is scanned again for rows that share column 0 with row a. Row
					' a itself is among them, but its columns 2 and 3 equal m and P, so the
					' inequality test below rejects it. Only a second, distinct row for the same
					' cell can pass.
					For k = 0 To vNumPozicProtivnik24 - 1

						b = vPozicProtivnik24(k, 0)
						If b = S Then
							e = vPozicProtivnik24(k, 1)
							h = vPozicProtivnik24(k, 4)
							k1 = vPozicProtivnik24(k, 5)

							l1 = vPozicProtivnik24(k, 2)
							m1 = vPozicProtivnik24(k, 3)
							N = vPozicProtivnik24(k, 0)

							If (l1 <> m) And (l1 <> P) And (m1 <> m) And (m1 <> P) And (Not (f2.fAdvantage_prize_4Z(e))) And (Not (f2.fAdvantage_prize_4Z(h))) And (Not (f2.fAdvantage_prize_4Z(k1))) Then
								' The outcome depends only on h, which is fixed before this loop.
								' The scan of vPozicProtivnik20 therefore acts as a test that e
								' appears in its column 0, and the first such row decides.
								For l = 0 To vNumPozicProtivnik20 - 1

									b = vPozicProtivnik20(l, 0)

									If b = e Then
										c = vPozicProtivnik20(l, 0)
										f = vPozicProtivnik20(l, 1)
										i = vPozicProtivnik20(l, 3)
										N1 = vPozicProtivnik20(l, 4)
										o = vPozicProtivnik20(l, 5)
										' If h fails fAdvantage_prize_4Z_2, the move is cell e
										' from the second table-24 row rather than the shared
										' column 0 cell.
										If Not (f2.fAdvantage_prize_4Z_2(h)) Then
											'Сылариую стратегию 4.1
											vPozicIgrok = e
											vFlag3 = 1
											Exit Sub

										End If

									End If
								Next l
							End If

						End If
					Next k
				End If
			Next a
		End If


	End Sub
	'++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Private Sub fProtection_4_Combo84()
		Dim k1, l1, m1, n1, o1, u1 As Integer

		Dim a, b, c, d, e As Integer
		Dim g, h, i, j, k As Integer
		Dim l, m, n, o, p, q As Integer
		Dim R, S1, T1 As Integer
		Dim d4, m4, p4, c4, f4, j4 As Integer
		Dim i5, o5, t5, y5, z5 As Integer
		Dim vsp3, ab2, pr_summa As Integer
		' This routine has no player check and runs for either side. Each vPozicProtivnik20 row
		' offers a cell a in column 0 and a cell d in column 1. The chain starts only when
		' fPosRoundPos(a, d) holds and d fails fAdvantage_prize_4Z.
		For k1 = 0 To vNumPozicProtivnik20 - 1
			a = vPozicProtivnik20(k1, 0)
			d = vPozicProtivnik20(k1, 1)
			g = vPozicProtivnik20(k1, 3)
			j = vPozicProtivnik20(k1, 4)
			m = vPozicProtivnik20(k1, 5)

			If (f2.fPosRoundPos(a, d)) And (Not (f2.fAdvantage_prize_4Z(d))) Then
				' Table 30 is consulted only for rows whose column 0 is a. Each such row reruns
				' the same inner search, which reads nothing else from it.
				For l1 = 0 To vNumPozicProtivnik30 - 1

					b = vPozicProtivnik30(l1, 0)
					If b = a Then
						For m1 = 0 To vNumPozicProtivnik15 - 1

							b = vPozicProtivnik15(m1, 0)
							If b = a Then
								e = vPozicProtivnik15(m1, 0)
								h = vPozicProtivnik15(m1, 1)
								k = vPozicProtivnik15(m1, 2)

								n = vPozicProtivnik15(m1, 6)
								q = vPozicProtivnik15(m1, 7)
								p = vPozicProtivnik15(m1, 3)

								' p, column 3 of this table-15 row, must reappear as column 3 of
								' the second table-15 row found below.
								If (Not (f2.fAdvantage_prize_4Z(q))) And (Not (f2.fAdvantage_prize_4Z(p))) Then
									If (True) Then
										If (True) Then
											' The second pass over vPozicProtivnik15 looks for
											' rows that start at h or k, the column 1 and column 2
											' cells of the first row.
											For n1 = 0 To vNumPozicProtivnik15 - 1

												b = vPozicProtivnik15(n1, 0)

												If (b = h) Or (b = k) Then
													vsp3 = 1
												Else
													vsp3 = 0
												End If
												If vsp3 = 1 Then
													l = vPozicProtivnik15(n1, 0)
													o = vPozicProtivnik15(n1, 1)
													c = vPozicProtivnik15(n1, 2)
													R = vPozicProtivnik15(n1, 6)
													S1 = vPozicProtivnik15(n1, 7)
													T1 = vPozicProtivnik15(n1, 3)
													If (p = T1) And (Not (f2.fAdvantage_prize_4Z(R))) And (Not (f2.fAdvantage_prize_4Z(S1))) Then

														' pr_summa picks i as the other of h and k. For
														' example, h = 7, k = 20 and a row starting at 20
														' give i = 7.
														pr_summa = 0
														If pr_summa = 0 Then
															If b = h Then
																i = k
																pr_summa = 1
															End If
														End If
														If pr_summa = 0 Then
															If b = k Then
																i = h
																pr_summa = 1
															End If
														End If
														If pr_summa = 1 Then
															If Not (f2.fAdvantage_prize_4Z(i)) Then
																' Rows of vPozicProtivnik24 that start at o or c are
																' tried. Their columns 2 and 3 must both differ from
																' T1, and their cells in columns 1, 4 and 5 must
																' fail fAdvantage_prize_4Z_2.
																For o1 = 0 To vNumPozicProtivnik24 - 1

																	b = vPozicProtivnik24(o1, 0)
																	If (b = o) Or (b = c) Then
																		ab2 = 1
																	Else
																		ab2 = 0
																	End If
																	If ab2 = 1 Then
																		d4 = vPozicProtivnik24(o1, 1)
																		m4 = vPozicProtivnik24(o1, 4)
																		p4 = vPozicProtivnik24(o1, 5)
																		c4 = vPozicProtivnik24(o1, 2)
																		f4 = vPozicProtivnik24(o1, 3)
																		j4 = vPozicProtivnik24(o1, 0)

																		If (T1 <> c4) And (T1 <> f4) And (Not (f2.fAdvantage_prize_4Z_2(d4))) And (Not (f2.fAdvantage_prize_4Z_2(m4))) And (Not (f2.fAdvantage_prize_4Z_2(p4))) Then


																			' pr_summa is reused here; the earlier pick of i is
																			' already complete, so resetting it does not change
																			' that result. g is overwritten with the other of o
																			' and c.
																			pr_summa = 0
																			If pr_summa = 0 Then
																				If b = o Then
																					g = c
																					pr_summa = 1
																				End If
																			End If
																			If pr_summa = 0 Then
																				If b = c Then
																					g = o
																					pr_summa = 1
																				End If
																			End If
																			If pr_summa = 1 Then
																				If Not (f2.fAdvantage_prize_4Z(g)) Then
																					' Rows of vPozicProtivnik20 whose column 0 is d4
																					' supply three cells t5, y5 and z5. The six-way test
																					' accepts when (c4, f4) equals one of the
																					' neighbouring pairs (t5, y5), (y5, z5) or (z5, t5),
																					' in either order. For example, t5 = 10, y5 = 11, z5
																					' = 12 with c4 = 12 and f4 = 10 matches through c4 =
																					' z5 and f4 = t5. o5 must also fail
																					' fAdvantage_prize_4Z_2.
																					For u1 = 0 To vNumPozicProtivnik20 - 1

																						b = vPozicProtivnik20(u1, 0)
																						If b = d4 Then
																							i5 = vPozicProtivnik20(u1, 0)
																							o5 = vPozicProtivnik20(u1, 1)
																							t5 = vPozicProtivnik20(u1, 3)
																							y5 = vPozicProtivnik20(u1, 4)
																							z5 = vPozicProtivnik20(u1, 5)
																							'И соперник может построить треугольник первый вариант
																							If (((c4 = t5) And (f4 = y5)) Or ((c4 = y5) And (f4 = z5)) Or ((c4 = z5) And (f4 = t5)) Or ((f4 = t5) And (c4 = y5)) Or ((f4 = y5) And (c4 = z5)) Or ((f4 = z5) And (c4 = t5))) And (Not (f2.fAdvantage_prize_4Z_2(o5))) Then
																								'Сылариую стратегию 4.1
																								vPozicIgrok = a
																								' The move is a, the column 0 cell of the outer
																								' table-20 row, not any cell found deeper in the
																								' chain.
																								vFlag3 = 1
																								Exit Sub
																							End If
																						End If
																					Next u1
																				End If
																			End If
																		End If
																	End If

																Next o1
															End If
														End If
													End If
												End If
											Next n1
										End If
									End If
								End If
							End If
						Next m1
					End If

				Next l1
			End If
		Next k1
	End Sub
	'++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Private Sub fProtection_4_Combo83()
		Dim N, O1 As Integer

		Dim a, b, c, d, e As Integer
		Dim f, g, h, j, k As Integer
		Dim l, m, o, p, q, r As Integer
		Dim s, t, u, v, w As Integer
		Dim x, y, z, A1, C1 As Integer
		Dim k2, l2, e2, i2 As Integer
		Dim y1, z1, c2, pr_summa As Integer
		Dim N3, R3, S3, T3, U3 As Integer
		' This search runs only for player "+". The outer table-20 row must satisfy
		' fPosRoundPos(d, g) with g failing fAdvantage_prize_4Z, and d must also appear in column
		' 0 of vPozicProtivnik30.
		If (myGlobalData.Igrok = "+") Then
			For a = 0 To vNumPozicProtivnik20 - 1
				d = vPozicProtivnik20(a, 0)
				g = vPozicProtivnik20(a, 1)
				j = vPozicProtivnik20(a, 3)
				m = vPozicProtivnik20(a, 4)
				p = vPozicProtivnik20(a, 5)
				If (f2.fPosRoundPos(d, g)) And (Not (f2.fAdvantage_prize_4Z(g))) Then
					For b = 0 To vNumPozicProtivnik30 - 1

						e = vPozicProtivnik30(b, 0)
						If e = d Then
							For c = 0 To vNumPozicProtivnik13 - 1

								e = vPozicProtivnik13(c, 0)

								' A vPozicProtivnik13 row qualifies when d sits in any of its
								' columns 0, 3, 4 or 5 and its column 8 and column 9 values fail
								' fAdvantage_prize_4Z.
								If (d = e) Or (d = vPozicProtivnik13(c, 3)) Or (d = vPozicProtivnik13(c, 4)) Or (d = vPozicProtivnik13(c, 5)) Then

									h = vPozicProtivnik13(c, 0)
									q = vPozicProtivnik13(c, 3)
									r = vPozicProtivnik13(c, 4)
									z = vPozicProtivnik13(c, 5)

									' x is reused later for a different cell. This column 8 value
									' is needed only for the check just below, and it is reloaded
									' for each row c.
									x = vPozicProtivnik13(c, 8)

									C1 = vPozicProtivnik13(c, 9)

									If (Not (f2.fAdvantage_prize_4Z(x))) And (Not (f2.fAdvantage_prize_4Z(C1))) Then

										' The s chain sets t, u and v to the three cells of that
										' group other than d's first position. For example,
										' columns 0, 3, 4 and 5 holding 2, 6, 9 and 13, with d =
										' 9, give t = 2, u = 6 and v = 13.
										s = 0
										If s = 0 Then
											If d = e Then
												t = vPozicProtivnik13(c, 3)
												u = vPozicProtivnik13(c, 4)
												v = vPozicProtivnik13(c, 5)
												s = 1
											End If
										End If
										If s = 0 Then
											If d = vPozicProtivnik13(c, 3) Then
												t = e
												u = vPozicProtivnik13(c, 4)
												v = vPozicProtivnik13(c, 5)
												s = 1
											End If
										End If
										If s = 0 Then
											If d = vPozicProtivnik13(c, 4) Then
												t = e
												u = vPozicProtivnik13(c, 3)
												v = vPozicProtivnik13(c, 5)
												s = 1
											End If
										End If
										If s = 0 Then
											If d = vPozicProtivnik13(c, 5) Then
												t = e
												u = vPozicProtivnik13(c, 3)
												v = vPozicProtivnik13(c, 4)
												s = 1
											End If
										End If
										If s = 1 Then
											If (True) Then
												' A table-15 row that starts at t, u or v is kept
												' when its column 6 and column 7 values fail
												' fAdvantage_prize_4Z. f keeps that row's column 0
												' cell for the table-27 lookup at the end.
												For k = 0 To vNumPozicProtivnik15 - 1

													e = vPozicProtivnik15(k, 0)
													If (e = t) Or (e = u) Then
														y1 = 1
													ElseIf (e = v) Then
														y1 = 1
													Else
														y1 = 0
													End If
													If y1 = 1 Then
														f = vPozicProtivnik15(k, 0)
														k2 = vPozicProtivnik15(k, 1)
														l2 = vPozicProtivnik15(k, 2)

														y = vPozicProtivnik15(k, 6)
														z1 = vPozicProtivnik15(k, 7)
														A1 = vPozicProtivnik15(k, 3)

														If (Not (f2.fAdvantage_prize_4Z(y))) And (Not (f2.fAdvantage_prize_4Z(z1))) Then

															' w and x become the two of t, u, v that e did not
															' match, and both must fail fAdvantage_prize_4Z.
															pr_summa = 0
															If pr_summa = 0 Then
																If e = t Then
																	w = u
																	x = v
																	pr_summa = 1
																End If
															End If
															If pr_summa = 0 Then
																If e = u Then
																	w = t
																	x = v
																	pr_summa = 1
																End If
															End If
															If pr_summa = 0 Then
																If e = v Then
																	w = t
																	x = u
																	pr_summa = 1
																End If
															End If
															If pr_summa = 1 Then
																If (Not (f2.fAdvantage_prize_4Z(w))) And (Not (f2.fAdvantage_prize_4Z(x))) Then
																	' Rows of vPozicProtivnik24 that start at k2 or l2
																	' are tried. They overwrite g, m and P, which is the
																	' same variable as p because VB names ignore case.
																	' Those variables held outer table-20 values that
																	' are not read again after the first test.
																	For N = 0 To vNumPozicProtivnik24 - 1

																		e = vPozicProtivnik24(N, 0)
																		If (e = k2) Or (e = l2) Then
																			c2 = 1
																		Else
																			c2 = 0
																		End If
																		If c2 = 1 Then
																			g = vPozicProtivnik24(N, 1)
																			m = vPozicProtivnik24(N, 4)
																			P = vPozicProtivnik24(N, 5)
																			e2 = vPozicProtivnik24(N, 2)
																			i2 = vPozicProtivnik24(N, 3)
																			l = vPozicProtivnik24(N, 0)

																			' A1, column 3 of the table-15 row, must differ from
																			' the table-24 row's columns 2 and 3. o then becomes
																			' the other of k2 and l2.
																			If (A1 <> e2) And (A1 <> i2) And (Not (f2.fAdvantage_prize_4Z_2(g))) And (Not (f2.fAdvantage_prize_4Z_2(m))) And (Not (f2.fAdvantage_prize_4Z_2(P))) Then

																				pr_summa = 0
																				If pr_summa = 0 Then
																					If e = k2 Then
																						o = l2
																						pr_summa = 1
																					End If
																				End If
																				If pr_summa = 0 Then
																					If e = l2 Then
																						o = k2
																						pr_summa = 1
																					End If
																				End If
																				If pr_summa = 1 Then
																					If Not (f2.fAdvantage_prize_4Z(o)) Then
																						' Finally, a vPozicProtivnik27 row that starts at f
																						' must have columns 3 and 4 different from e2 and
																						' i2, and columns 1 and 2 that fail
																						' fAdvantage_prize_4Z. The first such row makes d
																						' the move.
																						For O1 = 0 To vNumPozicProtivnik27 - 1

																							e = vPozicProtivnik27(O1, 0)
																							If e = f Then
																								N3 = vPozicProtivnik27(O1, 0)
																								R3 = vPozicProtivnik27(O1, 1)
																								S3 = vPozicProtivnik27(O1, 2)
																								T3 = vPozicProtivnik27(O1, 3)
																								U3 = vPozicProtivnik27(O1, 4)
																								If (T3 <> e2) And (T3 <> i2) And (U3 <> e2) And (U3 <> i2) And (Not (f2.fAdvantage_prize_4Z(R3))) And (Not (f2.fAdvantage_prize_4Z(S3))) Then
																									'Сылариую стратегию 4.2
																									vPozicIgrok = d
																									vFlag3 = 1
																									Exit Sub
																								End If
																							End If
																						Next O1
																					End If
																				End If
																			End If
																		End If
																	Next N
																End If
															End If
														End If
													End If
												Next k
											End If
										End If
									End If
								End If
							Next c
						End If
					Next b
				End If
			Next a
		End If
	End Sub

End Class
