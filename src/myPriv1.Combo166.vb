' Searches stored position tables for a key that meets a long chain of linked conditions. On the
' first hit it stores that key in myGlobalData.vPozicIgrok and sets vFlag3 to 1. With n = 2 it
' reads the vPozicIgrok24/27/31/12/15 tables and rejects values for which f2.fAdvantage_loss is
' true; with n = 1 it reads the vPozicProtivnik tables of the same numbers and uses
' f2.fAdvantage_prize_4Z instead, and any other n does nothing. Each nested loop is a join: a row
' is used only when its column 0 equals a key picked from an outer row, and each level adds
' distinctness checks or a step that finds one value shared by two rows and passes on the values
' left over. Only the innermost test writes state and then leaves with Exit Sub, so the scan order
' of the tables decides which key wins, and when nothing matches neither field is touched.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	''' <summary>
	''' n selects the tables and the test function: 2 uses the vPozicIgrok tables with
	''' fAdvantage_loss, and 1 uses the vPozicProtivnik tables with fAdvantage_prize_4Z. Nothing is
	''' returned; the only outputs are myGlobalData.vPozicIgrok and vFlag3, written together just
	''' before the method exits.
	''' </summary>
	Private Sub fCombo166(ByVal n As Integer)
		
		' Each letter variable holds one column value or loop index for the whole call, so deeper
		' levels can read values stored by outer levels. i is reused at every level for column 0
		' of the row just read, and the Select Case statements right after each read depend on it
		' still holding that row's key. On every path, each variable is assigned before it is
		' read, so a value left over from an earlier candidate never reaches a test.
		Dim a, b, c, d, e, f, g, h, i, j, k, l, m, o, p, q, r, s, t, u, v, w, _
        x, y, z, aa, ab, ac, ad, ae, af, ag, ah, ai, aj, ak, al, am, an, ao, _
        ap, aq, ar, [as], at, au, av, aw, ax, ay, az, ba, bb, bc, bd, be, bf, _
        bg, bh, bi, bj, bk, bl, bm, bn, bo, bp, bq, br, bs, bt, bu, bv, bw, _
        bx, by, bz, ca, cb, cc, cd, ce, cf, cg, ch, ci, cj, ck, cl, cm, cn, _
        co, cp, cq, cr, cs, ct, cu, cv, cw, cx, cy, cz, da, db, dc, dd As Integer
		Dim de, df As Boolean
		
		' Branch for n = 2. The n = 1 branch below repeats the same search on the other tables,
		' and any other n falls through to End Sub with no change.
		If n = 2 Then
			
				
				' Outer loop over each row of table 24. Its column 0, bn, is the candidate key
				' that every inner join is tied to and the value stored on success. When
				' vNumPozicIgrok24 is 0 the body never runs. The work grows with the product of
				' the matching rows at every level below.
				For bu = 0 To myGlobalData.vNumPozicIgrok24 - 1
					
					' Columns are read out of order. Columns 1, 4 and 5 go into h, y and ak, which
					' are only tested for loss. Columns 2 and 3 go into av and be, the pair that
					' later distinctness checks compare against.
					h = myGlobalData.vPozicIgrok24(bu, 1)
					y = myGlobalData.vPozicIgrok24(bu, 4)
					ak = myGlobalData.vPozicIgrok24(bu, 5)
					av = myGlobalData.vPozicIgrok24(bu, 2)
					be = myGlobalData.vPozicIgrok24(bu, 3)
					bn = myGlobalData.vPozicIgrok24(bu, 0)
					
					' All three values must pass. VB And does not short-circuit, so
					' fAdvantage_loss runs for each of them even when the first one already fails.
					If Not myGlobalData.f2.fAdvantage_loss(h) And Not myGlobalData.f2.fAdvantage_loss(y) And Not myGlobalData.f2.fAdvantage_loss(ak) Then
						
						' Join on table 27: only rows whose column 0 equals bn are used, and each
						' matching row starts its own deeper search.
						For bv = 0 To myGlobalData.vNumPozicIgrok27 - 1
							
							i = myGlobalData.vPozicIgrok27(bv, 0)
							Select Case i
								Case bn
									
									' o repeats the key. aa and am are the two keys used later to
									' join table 27 again, and ax, bg form a second pair that must
									' differ from av, be.
									o = myGlobalData.vPozicIgrok27(bv, 0)
									aa = myGlobalData.vPozicIgrok27(bv, 1)
									am = myGlobalData.vPozicIgrok27(bv, 2)
									ax = myGlobalData.vPozicIgrok27(bv, 3)
									bg = myGlobalData.vPozicIgrok27(bv, 4)
									
									' The pair (ax, bg) is compared with (av, be) as an unordered
									' pair. With av = 4 and be = 9, a row with ax = 9 and bg = 4
									' is skipped, just like ax = 4 and bg = 9. Any other row falls
									' into the ElseIf branch, which holds the rest of the search.
									If (ax = av And bg = be) Or (ax = be And bg = av) Then
									ElseIf True Then
										
										' First join on table 31 by bn. The chosen row's ae, ap
										' and ay are the three values matched later against the
										' table 12 row keyed by u.
										For by = 0 To myGlobalData.vNumPozicIgrok31 - 1
											
											i = myGlobalData.vPozicIgrok31(by, 0)
											Select Case i
												Case bn
													
													s = myGlobalData.vPozicIgrok31(by, 0)
													ae = myGlobalData.vPozicIgrok31(by, 1)
													ap = myGlobalData.vPozicIgrok31(by, 2)
													ay = myGlobalData.vPozicIgrok31(by, 3)
													bh = myGlobalData.vPozicIgrok31(by, 4)
													
													' bh must be new: it may equal none of the four
													' values in the two pairs found so far.
													If bh <> av And bh <> be And bh <> ax And bh <> bg Then
														
														' Second scan of the same table 31 rows by bn,
														' picking a row whose af, aq and az are matched
														' later against al and aw. bi must also differ from
														' bh, so no row whose column 4 equals bh can serve
														' here, including the first row itself. Two distinct
														' rows are therefore tried in both orders.
														For bw = 0 To myGlobalData.vNumPozicIgrok31 - 1
															
															i = myGlobalData.vPozicIgrok31(bw, 0)
															Select Case i
																Case bn
																	
																	t = myGlobalData.vPozicIgrok31(bw, 0)
																	af = myGlobalData.vPozicIgrok31(bw, 1)
																	aq = myGlobalData.vPozicIgrok31(bw, 2)
																	az = myGlobalData.vPozicIgrok31(bw, 3)
																	bi = myGlobalData.vPozicIgrok31(bw, 4)
																	
																	' bi joins the set of values that must all differ:
																	' the four pair values and bh.
																	If bi <> av And bi <> be And bi <> ax And bi <> bg And bi <> bh Then
																		
																		' Join back on table 27, this time by either aa or
																		' am from the first table 27 row. Case aa, am
																		' accepts a row whose column 0 equals either key,
																		' and u keeps whichever key it was.
																		For bs = 0 To myGlobalData.vNumPozicIgrok27 - 1
																			
																			i = myGlobalData.vPozicIgrok27(bs, 0)
																			Select Case i
																				Case aa, am
																					
																					u = myGlobalData.vPozicIgrok27(bs, 0)
																					ag = myGlobalData.vPozicIgrok27(bs, 1)
																					ar = myGlobalData.vPozicIgrok27(bs, 2)
																					ba = myGlobalData.vPozicIgrok27(bs, 3)
																					bj = myGlobalData.vPozicIgrok27(bs, 4)
																					
																					' The pair (ba, bj) must not repeat (av, be) or (ax,
																					' bg) in either order, and neither of its values may
																					' equal bh. A row that repeats a pair drops into the
																					' empty Then branch and is skipped.
																					If (ba = av And bj = be) Or (ba = be And bj = av) Or (ba = ax And bj = bg) Or (ba = bg And bj = ax) Or (ba = ax And bj = bg) Or (ba = bg And bj = ax) Then
																					ElseIf ba <> bh And bj <> bh Then
																						
																						' j becomes the key of the two that this row did not
																						' match. With aa = 12, am = 17 and i = 17, the first
																						' Select misses and the second sets j = 12. The
																						' enclosing Select only lets i through when it
																						' equals aa or am, so a always ends at 1; if aa and
																						' am are equal, the first case wins.
																						a = 0
																						If a = 0 Then
																							Select Case i
																								Case aa
																									j = am
																									a = 1
																							End Select
																						End If
																						
																						If a = 0 Then
																							Select Case i
																								Case am
																									j = aa
																									a = 1
																							End Select
																						End If
																						
																						If a = 1 Then
																							
																							' Join on table 12 by u. ah, as and bb are three
																							' values for the later match with the first table 31
																							' row, and bk and bo (columns 4 and 5) must both
																							' pass the loss test.
																							For bt = 0 To myGlobalData.vNumPozicIgrok12 - 1
																								
																								i = myGlobalData.vPozicIgrok12(bt, 0)
																								Select Case i
																									Case u
																										
																										v = myGlobalData.vPozicIgrok12(bt, 0)
																										ah = myGlobalData.vPozicIgrok12(bt, 1)
																										[as] = myGlobalData.vPozicIgrok12(bt, 2)
																										bb = myGlobalData.vPozicIgrok12(bt, 3)
																										bk = myGlobalData.vPozicIgrok12(bt, 4)
																										bo = myGlobalData.vPozicIgrok12(bt, 5)
																										
																										If Not myGlobalData.f2.fAdvantage_loss(bk) And Not myGlobalData.f2.fAdvantage_loss(bo) Then
																											
																											' Join on table 15 by ag or ar, the two keys carried
																											' by the second table 27 row. w is the matched key
																											' and is used next to join table 12 again.
																											For bx = 0 To myGlobalData.vNumPozicIgrok15 - 1
																												
																												i = myGlobalData.vPozicIgrok15(bx, 0)
																												Select Case i
																													Case ag, ar
																														
																														w = myGlobalData.vPozicIgrok15(bx, 0)
																														ai = myGlobalData.vPozicIgrok15(bx, 1)
																														at = myGlobalData.vPozicIgrok15(bx, 2)
																														' Columns 6 and 7 are read into bc and bl, and
																														' column 3 into bp; columns 4 and 5 of table 15 are
																														' not read.
																														bc = myGlobalData.vPozicIgrok15(bx, 6)
																														bl = myGlobalData.vPozicIgrok15(bx, 7)
																														bp = myGlobalData.vPozicIgrok15(bx, 3)
																														
																														' bp must differ from av, be, bh, bi, ba and bj, and
																														' bc and bl must pass the loss test. ax and bg are
																														' not part of this comparison.
																														If bp <> av And bp <> be And bp <> bh And bp <> bi And bp <> ba And bp <> bj And Not myGlobalData.f2.fAdvantage_loss(bc) And Not myGlobalData.f2.fAdvantage_loss(bl) Then
																															
																															' k becomes the other of ag and ar. With ag = 20, ar
																															' = 31 and i = 31 (column 0 of this table 15 row), k
																															' = 20. k itself must then pass the loss test before
																															' table 12 is joined by w.
																															b = 0
																															If b = 0 Then
																																Select Case i
																																	Case ag
																																		k = ar
																																		b = 1
																																End Select
																															End If
																															
																															If b = 0 Then
																																Select Case i
																																	Case ar
																																		k = ag
																																		b = 1
																																End Select
																															End If
																															
																															If b = 1 Then
																																
																																If Not myGlobalData.f2.fAdvantage_loss(k) Then
																																	
																																	' Join on table 12 by w. aj, au and bd are three
																																	' values matched later against p and ab, and bm and
																																	' bq must pass the loss test.
																																	For br = 0 To myGlobalData.vNumPozicIgrok12 - 1
																																		
																																		i = myGlobalData.vPozicIgrok12(br, 0)
																																		Select Case i
																																			Case w
																																				
																																				x = myGlobalData.vPozicIgrok12(br, 0)
																																				aj = myGlobalData.vPozicIgrok12(br, 1)
																																				au = myGlobalData.vPozicIgrok12(br, 2)
																																				bd = myGlobalData.vPozicIgrok12(br, 3)
																																				bm = myGlobalData.vPozicIgrok12(br, 4)
																																				bq = myGlobalData.vPozicIgrok12(br, 5)
																																				
																																				If Not myGlobalData.f2.fAdvantage_loss(bm) And Not myGlobalData.f2.fAdvantage_loss(bq) Then
																																					
																																					' Finds the first value shared by {ah, as, bb} and
																																					' {ae, ap, ay}, trying ah, then as, then bb, each
																																					' against ae, ap and ay in that order. The shared
																																					' value goes to bf, the other two of ae, ap, ay go
																																					' to l and z, and the other two of ah, as, bb go to
																																					' al and aw. Example: ah = 5, as = 9, bb = 12
																																					' against ae = 7, ap = 9, ay = 3 first match at as =
																																					' ap, giving bf = 9, l = 7, z = 3, al = 5 and aw =
																																					' 12. With no shared value, c stays 0 and the
																																					' candidate is dropped.
																																					c = 0
																																					If c = 0 Then
																																						Select Case ah
																																							Case ae
																																								l = ap
																																								z = ay
																																								al = [as]
																																								aw = bb
																																								bf = ae
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case ah
																																							Case ap
																																								l = ae
																																								z = ay
																																								al = [as]
																																								aw = bb
																																								bf = ap
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case ah
																																							Case ay
																																								l = ae
																																								z = ap
																																								al = [as]
																																								aw = bb
																																								bf = ay
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case [as]
																																							Case ae
																																								l = ap
																																								z = ay
																																								al = ah
																																								aw = bb
																																								bf = ae
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case [as]
																																							Case ap
																																								l = ae
																																								z = ay
																																								al = ah
																																								aw = bb
																																								bf = ap
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case [as]
																																							Case ay
																																								l = ae
																																								z = ap
																																								al = ah
																																								aw = bb
																																								bf = ay
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case bb
																																							Case ae
																																								l = ap
																																								z = ay
																																								al = ah
																																								aw = [as]
																																								bf = ae
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case bb
																																							Case ap
																																								l = ae
																																								z = ay
																																								al = ah
																																								aw = [as]
																																								bf = ap
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case bb
																																							Case ay
																																								l = ae
																																								z = ap
																																								al = ah
																																								aw = [as]
																																								bf = ay
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 1 Then
																																						
																																						' Reached only after the match above; the block
																																						' inside runs whenever c = 1.
																																						If True Then
																																							
																																							' bf must appear in the table 15 row as ai or at,
																																							' and m takes the other value. Continuing the
																																							' example, ai = 9 and at = 14 give m = 14. If
																																							' neither equals bf, d stays 0 and this row is
																																							' dropped; otherwise m must pass the loss test.
																																							d = 0
																																							If d = 0 Then
																																								Select Case ai
																																									Case bf
																																										m = at
																																										d = 1
																																								End Select
																																							End If
																																							
																																							If d = 0 Then
																																								Select Case at
																																									Case bf
																																										m = ai
																																										d = 1
																																								End Select
																																							End If
																																							
																																							If d = 1 Then
																																								
																																								If Not myGlobalData.f2.fAdvantage_loss(m) Then
																																									
																																									' Matches al, then aw, against af, aq and az of the
																																									' second table 31 row. On the first hit, p and ab
																																									' get the two unmatched values of that row, and an
																																									' gets whichever of al and aw did not match.
																																									' Continuing the example, al = 5 and aw = 12 with af
																																									' = 12, aq = 6, az = 8: al finds nothing and aw
																																									' equals af, so p = 6, ab = 8 and an = 5. an must
																																									' then pass the loss test.
																																									e = 0
																																									If e = 0 Then
																																										Select Case al
																																											Case af
																																												p = aq
																																												ab = az
																																												an = aw
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case al
																																											Case aq
																																												p = af
																																												ab = az
																																												an = aw
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case al
																																											Case az
																																												p = af
																																												ab = aq
																																												an = aw
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case aw
																																											Case af
																																												p = aq
																																												ab = az
																																												an = al
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case aw
																																											Case aq
																																												p = af
																																												ab = az
																																												an = al
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case aw
																																											Case az
																																												p = af
																																												ab = aq
																																												an = al
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 1 Then
																																										
																																										If Not myGlobalData.f2.fAdvantage_loss(an) Then
																																											
																																											' Looks for p or ab among aj, au and bd of the table
																																											' 12 row joined by w, trying aj, then au, then bd. q
																																											' gets the unmatched one of p and ab, and ac and ao
																																											' get the two unmatched row values. Continuing the
																																											' example, aj = 3, au = 8, bd = 11 against p = 6, ab
																																											' = 8: au equals ab, so q = 6, ac = 3 and ao = 11.
																																											f = 0
																																											If f = 0 Then
																																												Select Case aj
																																													Case p
																																														q = ab
																																														ac = au
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case aj
																																													Case ab
																																														q = p
																																														ac = au
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case au
																																													Case p
																																														q = ab
																																														ac = aj
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case au
																																													Case ab
																																														q = p
																																														ac = aj
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case bd
																																													Case p
																																														q = ab
																																														ac = aj
																																														ao = au
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case bd
																																													Case ab
																																														q = p
																																														ac = aj
																																														ao = au
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 1 Then
																																												
																																												If Not myGlobalData.f2.fAdvantage_loss(q) Then
																																													
																																													' Closes the chain: l or z must equal ac or ao,
																																													' tried as l-ac, l-ao, z-ac, z-ao. r gets the other
																																													' of l and z, and ad gets the other of ac and ao.
																																													' Continuing the example, l = 7, z = 3, ac = 3, ao =
																																													' 11: only z-ac matches, giving r = 7 and ad = 11.
																																													g = 0
																																													If g = 0 Then
																																														Select Case l
																																															Case ac
																																																r = z
																																																ad = ao
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 0 Then
																																														Select Case l
																																															Case ao
																																																r = z
																																																ad = ac
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 0 Then
																																														Select Case z
																																															Case ac
																																																r = l
																																																ad = ao
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 0 Then
																																														Select Case z
																																															Case ao
																																																r = l
																																																ad = ac
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 1 Then
																																														
																																														' The last two leftovers, r and ad, must both pass
																																														' the loss test before the key itself is checked.
																																														If Not myGlobalData.f2.fAdvantage_loss(r) And Not myGlobalData.f2.fAdvantage_loss(ad) Then
																																															
																																															' Accepts bn only when fCourseIsResolved_2(bn, n) is
																																															' true and either Igrok is "+" with
																																															' fCheck_DangerousCagesAtDagger(bn) false, or Igrok
																																															' is "0". Any other Igrok value rejects every
																																															' candidate. And and Or do not short-circuit, so
																																															' fCheck_DangerousCagesAtDagger is called even when
																																															' Igrok is "0".
																																															If myGlobalData.f2.fCourseIsResolved_2(bn, n) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(bn)) Or myGlobalData.Igrok = "0") Then
																																																
																																																' These two writes are the only state this method
																																																' changes.
																																																myGlobalData.vPozicIgrok = bn
																																																vFlag3 = 1
																																																' Leaves every nested loop at once. The first
																																																' candidate in scan order is kept (outer table 24
																																																' row first, then each inner table in row order),
																																																' and no later rows are examined.
																																																Exit Sub
																																																
																																															End If
																																															
																																														End If
																																														
																																													End If
																																													
																																												End If
																																												
																																											End If
																																											
																																										End If
																																										
																																									End If
																																									
																																								End If
																																								
																																							End If
																																							
																																						End If
																																						
																																					End If
																																					
																																				End If
																																				
																																		End Select
																																		
																																	Next br
																																	
																																End If
																																
																															End If
																															
																														End If
																														
																												End Select
																												
																											Next bx
																											
																										End If
																										
																								End Select
																								
																							Next bt
																							
																						End If
																						
																					End If
																					
																			End Select
																			
																		Next bs
																		
																	End If
																	
															End Select
															
														Next bw
														
													End If
													
											End Select
											
										Next by
										
									End If
									
							End Select
							
						Next bv
						
					End If
					
				Next bu
				
			
		ElseIf n = 1 Then
			
				
				' Branch for n = 1: the same join chain over the vPozicProtivnik tables of the
				' same numbers, with fAdvantage_prize_4Z in place of fAdvantage_loss in every
				' filter. An empty table 24 means no iteration and no change.
				For bu = 0 To myGlobalData.vNumPozicProtivnik24 - 1
					
					' Column layout matches the other branch. bn from column 0 is the key, av and
					' be from columns 2 and 3 are the first pair, and h, y and ak from columns 1,
					' 4 and 5 are only filtered.
					h = myGlobalData.vPozicProtivnik24(bu, 1)
					y = myGlobalData.vPozicProtivnik24(bu, 4)
					ak = myGlobalData.vPozicProtivnik24(bu, 5)
					av = myGlobalData.vPozicProtivnik24(bu, 2)
					be = myGlobalData.vPozicProtivnik24(bu, 3)
					bn = myGlobalData.vPozicProtivnik24(bu, 0)
					
					' A row passes only when fAdvantage_prize_4Z is false for all three filtered
					' values; every call is made regardless of earlier results.
					If Not myGlobalData.f2.fAdvantage_prize_4Z(h) And Not myGlobalData.f2.fAdvantage_prize_4Z(y) And Not myGlobalData.f2.fAdvantage_prize_4Z(ak) Then
						
						For bv = 0 To myGlobalData.vNumPozicProtivnik27 - 1
							
							i = myGlobalData.vPozicProtivnik27(bv, 0)
							Select Case i
								Case bn
									
									' This table 27 row, keyed by bn, supplies the second pair ax,
									' bg and the two keys aa, am for the later join.
									o = myGlobalData.vPozicProtivnik27(bv, 0)
									aa = myGlobalData.vPozicProtivnik27(bv, 1)
									am = myGlobalData.vPozicProtivnik27(bv, 2)
									ax = myGlobalData.vPozicProtivnik27(bv, 3)
									bg = myGlobalData.vPozicProtivnik27(bv, 4)
									
									' Equal pairs in either order, such as ax = 2, bg = 6 against
									' av = 6, be = 2, land in the empty Then branch and are
									' skipped.
									If (ax = av And bg = be) Or (ax = be And bg = av) Then
									ElseIf True Then
										
										' First table 31 row by bn; its column 4 value bh must be
										' distinct from the four pair values.
										For by = 0 To myGlobalData.vNumPozicProtivnik31 - 1
											
											i = myGlobalData.vPozicProtivnik31(by, 0)
											Select Case i
												Case bn
													
													s = myGlobalData.vPozicProtivnik31(by, 0)
													ae = myGlobalData.vPozicProtivnik31(by, 1)
													ap = myGlobalData.vPozicProtivnik31(by, 2)
													ay = myGlobalData.vPozicProtivnik31(by, 3)
													bh = myGlobalData.vPozicProtivnik31(by, 4)
													
													If bh <> av And bh <> be And bh <> ax And bh <> bg Then
														
														' Second table 31 row by bn. bi must also differ
														' from bh, so the two chosen rows have different
														' column 4 values.
														For bw = 0 To myGlobalData.vNumPozicProtivnik31 - 1
															
															i = myGlobalData.vPozicProtivnik31(bw, 0)
															Select Case i
																Case bn
																	
																	t = myGlobalData.vPozicProtivnik31(bw, 0)
																	af = myGlobalData.vPozicProtivnik31(bw, 1)
																	aq = myGlobalData.vPozicProtivnik31(bw, 2)
																	az = myGlobalData.vPozicProtivnik31(bw, 3)
																	bi = myGlobalData.vPozicProtivnik31(bw, 4)
																	
																	If bi <> av And bi <> be And bi <> ax And bi <> bg And bi <> bh Then
																		
																		' Rows of table 27 keyed by aa or am. As in the
																		' other branch, i keeps this row's key for the
																		' Select statements that follow.
																		For bs = 0 To myGlobalData.vNumPozicProtivnik27 - 1
																			
																			i = myGlobalData.vPozicProtivnik27(bs, 0)
																			Select Case i
																				Case aa, am
																					
																					u = myGlobalData.vPozicProtivnik27(bs, 0)
																					ag = myGlobalData.vPozicProtivnik27(bs, 1)
																					ar = myGlobalData.vPozicProtivnik27(bs, 2)
																					ba = myGlobalData.vPozicProtivnik27(bs, 3)
																					bj = myGlobalData.vPozicProtivnik27(bs, 4)
																					
																					' Rejects a third pair that repeats either earlier
																					' pair in either order; otherwise ba and bj must
																					' both differ from bh.
																					If (ba = av And bj = be) Or (ba = be And bj = av) Or (ba = ax And bj = bg) Or (ba = bg And bj = ax) Or (ba = ax And bj = bg) Or (ba = bg And bj = ax) Then
																					ElseIf ba <> bh And bj <> bh Then
																						
																						' Puts the partner key into j the same way as the
																						' other branch. a is always 1 afterwards, because i
																						' already matched aa or am.
																						a = 0
																						If a = 0 Then
																							Select Case i
																								Case aa
																									j = am
																									a = 1
																							End Select
																						End If
																						
																						If a = 0 Then
																							Select Case i
																								Case am
																									j = aa
																									a = 1
																							End Select
																						End If
																						
																						If a = 1 Then
																							
																							' The table 12 row keyed by u supplies ah, as and
																							' bb, plus the filtered columns 4 and 5.
																							For bt = 0 To myGlobalData.vNumPozicProtivnik12 - 1
																								
																								i = myGlobalData.vPozicProtivnik12(bt, 0)
																								Select Case i
																									Case u
																										
																										v = myGlobalData.vPozicProtivnik12(bt, 0)
																										ah = myGlobalData.vPozicProtivnik12(bt, 1)
																										[as] = myGlobalData.vPozicProtivnik12(bt, 2)
																										bb = myGlobalData.vPozicProtivnik12(bt, 3)
																										bk = myGlobalData.vPozicProtivnik12(bt, 4)
																										bo = myGlobalData.vPozicProtivnik12(bt, 5)
																										
																										If Not myGlobalData.f2.fAdvantage_prize_4Z(bk) And Not myGlobalData.f2.fAdvantage_prize_4Z(bo) Then
																											
																											For bx = 0 To myGlobalData.vNumPozicProtivnik15 - 1
																												
																												i = myGlobalData.vPozicProtivnik15(bx, 0)
																												Select Case i
																													Case ag, ar
																														
																														w = myGlobalData.vPozicProtivnik15(bx, 0)
																														ai = myGlobalData.vPozicProtivnik15(bx, 1)
																														at = myGlobalData.vPozicProtivnik15(bx, 2)
																														bc = myGlobalData.vPozicProtivnik15(bx, 6)
																														bl = myGlobalData.vPozicProtivnik15(bx, 7)
																														bp = myGlobalData.vPozicProtivnik15(bx, 3)
																														
																														' bp (column 3) must be new against six earlier
																														' values, and bc and bl (columns 6 and 7) must pass
																														' the filter.
																														If bp <> av And bp <> be And bp <> bh And bp <> bi And bp <> ba And bp <> bj And Not myGlobalData.f2.fAdvantage_prize_4Z(bc) And Not myGlobalData.f2.fAdvantage_prize_4Z(bl) Then
																															
																															' k is whichever of ag and ar this table 15 row did
																															' not match, and it must pass the filter too.
																															b = 0
																															If b = 0 Then
																																Select Case i
																																	Case ag
																																		k = ar
																																		b = 1
																																End Select
																															End If
																															
																															If b = 0 Then
																																Select Case i
																																	Case ar
																																		k = ag
																																		b = 1
																																End Select
																															End If
																															
																															If b = 1 Then
																																
																																If Not myGlobalData.f2.fAdvantage_prize_4Z(k) Then
																																	
																																	' The table 12 row keyed by w supplies aj, au and
																																	' bd, plus the filtered columns 4 and 5.
																																	For br = 0 To myGlobalData.vNumPozicProtivnik12 - 1
																																		
																																		i = myGlobalData.vPozicProtivnik12(br, 0)
																																		Select Case i
																																			Case w
																																				
																																				x = myGlobalData.vPozicProtivnik12(br, 0)
																																				aj = myGlobalData.vPozicProtivnik12(br, 1)
																																				au = myGlobalData.vPozicProtivnik12(br, 2)
																																				bd = myGlobalData.vPozicProtivnik12(br, 3)
																																				bm = myGlobalData.vPozicProtivnik12(br, 4)
																																				bq = myGlobalData.vPozicProtivnik12(br, 5)
																																				
																																				If Not myGlobalData.f2.fAdvantage_prize_4Z(bm) And Not myGlobalData.f2.fAdvantage_prize_4Z(bq) Then
																																					
																																					' Example for the nine-case match: ah = 4, as = 6,
																																					' bb = 10 against ae = 10, ap = 2, ay = 8. Neither
																																					' ah nor as matches, and bb equals ae, so bf = 10, l
																																					' = 2, z = 8, al = 4 and aw = 6. When two values are
																																					' shared, the earlier test in this fixed order
																																					' decides which one becomes bf.
																																					c = 0
																																					If c = 0 Then
																																						Select Case ah
																																							Case ae
																																								l = ap
																																								z = ay
																																								al = [as]
																																								aw = bb
																																								bf = ae
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case ah
																																							Case ap
																																								l = ae
																																								z = ay
																																								al = [as]
																																								aw = bb
																																								bf = ap
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case ah
																																							Case ay
																																								l = ae
																																								z = ap
																																								al = [as]
																																								aw = bb
																																								bf = ay
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case [as]
																																							Case ae
																																								l = ap
																																								z = ay
																																								al = ah
																																								aw = bb
																																								bf = ae
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case [as]
																																							Case ap
																																								l = ae
																																								z = ay
																																								al = ah
																																								aw = bb
																																								bf = ap
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case [as]
																																							Case ay
																																								l = ae
																																								z = ap
																																								al = ah
																																								aw = bb
																																								bf = ay
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case bb
																																							Case ae
																																								l = ap
																																								z = ay
																																								al = ah
																																								aw = [as]
																																								bf = ae
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case bb
																																							Case ap
																																								l = ae
																																								z = ay
																																								al = ah
																																								aw = [as]
																																								bf = ap
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 0 Then
																																						Select Case bb
																																							Case ay
																																								l = ae
																																								z = ap
																																								al = ah
																																								aw = [as]
																																								bf = ay
																																								c = 1
																																						End Select
																																					End If
																																					
																																					If c = 1 Then
																																						
																																						If True Then
																																							
																																							' With bf = 10, a table 15 row with ai = 1 and at =
																																							' 10 fails the first test and passes the second, so
																																							' m = 1. ai is tried first, so if both equal bf, m =
																																							' at.
																																							d = 0
																																							If d = 0 Then
																																								Select Case ai
																																									Case bf
																																										m = at
																																										d = 1
																																								End Select
																																							End If
																																							
																																							If d = 0 Then
																																								Select Case at
																																									Case bf
																																										m = ai
																																										d = 1
																																								End Select
																																							End If
																																							
																																							If d = 1 Then
																																								
																																								If Not myGlobalData.f2.fAdvantage_prize_4Z(m) Then
																																									
																																									' With al = 4, aw = 6 and af = 3, aq = 4, az = 9,
																																									' the al-aq test matches first, giving p = 3, ab = 9
																																									' and an = 6.
																																									e = 0
																																									If e = 0 Then
																																										Select Case al
																																											Case af
																																												p = aq
																																												ab = az
																																												an = aw
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case al
																																											Case aq
																																												p = af
																																												ab = az
																																												an = aw
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case al
																																											Case az
																																												p = af
																																												ab = aq
																																												an = aw
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case aw
																																											Case af
																																												p = aq
																																												ab = az
																																												an = al
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case aw
																																											Case aq
																																												p = af
																																												ab = az
																																												an = al
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 0 Then
																																										Select Case aw
																																											Case az
																																												p = af
																																												ab = aq
																																												an = al
																																												e = 1
																																										End Select
																																									End If
																																									
																																									If e = 1 Then
																																										
																																										If Not myGlobalData.f2.fAdvantage_prize_4Z(an) Then
																																											
																																											' With p = 3, ab = 9 and aj = 9, au = 5, bd = 8, the
																																											' aj-ab test matches, giving q = 3, ac = 5 and ao =
																																											' 8.
																																											f = 0
																																											If f = 0 Then
																																												Select Case aj
																																													Case p
																																														q = ab
																																														ac = au
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case aj
																																													Case ab
																																														q = p
																																														ac = au
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case au
																																													Case p
																																														q = ab
																																														ac = aj
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case au
																																													Case ab
																																														q = p
																																														ac = aj
																																														ao = bd
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case bd
																																													Case p
																																														q = ab
																																														ac = aj
																																														ao = au
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 0 Then
																																												Select Case bd
																																													Case ab
																																														q = p
																																														ac = aj
																																														ao = au
																																														f = 1
																																												End Select
																																											End If
																																											
																																											If f = 1 Then
																																												
																																												If Not myGlobalData.f2.fAdvantage_prize_4Z(q) Then
																																													
																																													' With l = 2, z = 8, ac = 5 and ao = 8, only z-ao
																																													' matches, giving r = 2 and ad = 5. Had bd been 7,
																																													' no test would match, g would stay 0 and this table
																																													' 12 row would be dropped.
																																													g = 0
																																													If g = 0 Then
																																														Select Case l
																																															Case ac
																																																r = z
																																																ad = ao
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 0 Then
																																														Select Case l
																																															Case ao
																																																r = z
																																																ad = ac
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 0 Then
																																														Select Case z
																																															Case ac
																																																r = l
																																																ad = ao
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 0 Then
																																														Select Case z
																																															Case ao
																																																r = l
																																																ad = ac
																																																g = 1
																																														End Select
																																													End If
																																													
																																													If g = 1 Then
																																														
																																														' r and ad pass through the same filter as every
																																														' earlier leftover.
																																														If Not myGlobalData.f2.fAdvantage_prize_4Z(r) And Not myGlobalData.f2.fAdvantage_prize_4Z(ad) Then
																																															
																																															' Unlike the n = 2 branch, bn must satisfy
																																															' fCourseIsResolved_2 both for n (here 1) and for 2.
																																															' The Igrok conditions are the same, and all calls
																																															' run because the operators do not short-circuit.
																																															If myGlobalData.f2.fCourseIsResolved_2(bn, n) And myGlobalData.f2.fCourseIsResolved_2(bn, 2) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(bn)) Or myGlobalData.Igrok = "0") Then
																																																
																																																' The result goes to vPozicIgrok here as well, not
																																																' to a vPozicProtivnik field, so the same field is
																																																' written whichever n was passed.
																																																myGlobalData.vPozicIgrok = bn
																																																vFlag3 = 1
																																																' The first hit in scan order wins. If no candidate
																																																' survives in either branch, vPozicIgrok and vFlag3
																																																' keep whatever values they had.
																																																Exit Sub
																																																
																																															End If
																																															
																																														End If
																																														
																																													End If
																																													
																																												End If
																																												
																																											End If
																																											
																																										End If
																																										
																																									End If
																																									
																																								End If
																																								
																																							End If
																																							
																																						End If
																																						
																																					End If
																																					
																																				End If
																																				
																																		End Select
																																		
																																	Next br
																																	
																																End If
																																
																															End If
																															
																														End If
																														
																												End Select
																												
																											Next bx
																											
																										End If
																										
																								End Select
																								
																							Next bt
																							
																						End If
																						
																					End If
																					
																			End Select
																			
																		Next bs
																		
																	End If
																	
															End Select
															
														Next bw
														
													End If
													
											End Select
											
										Next by
										
									End If
									
							End Select
							
						Next bv
						
					End If
					
				Next bu
				
			
		End If
		
	End Sub
End Class
