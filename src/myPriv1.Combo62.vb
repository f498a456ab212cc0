' Searches for a chain of five linked table rows and, when one is found, stores the starting key
' in vPozicIgrok and sets vFlag3 to 1. With n = 2 it walks the Igrok tables (24, 15, 12) and
' screens cells with f2.fAdvantage_loss. With n = 1 it walks the Protivnik tables and screens
' cells with f2.fAdvantage_prize_4Z, but both branches write the same two fields. Each level
' narrows the next: a 24-row key selects a 15-row, whose columns 1 and 2 select a second 15-row,
' whose key selects a third 15-row, whose columns 1 and 2 select a 12-row that must reference the
' second row and lead back to the 24-row key. The first complete chain wins and the method returns
' at once; if none is found, both fields keep their prior values.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	''' <summary>
	''' n selects the side: 2 for the Igrok tables, 1 for the Protivnik tables; any other value
	''' leaves the method without touching any state.
	''' </summary>
	Private Sub fCombo62(ByVal n As Integer)
		' foundFirst, foundThird, foundLink and foundLast are 0/1 flags that make each group of
		' consecutive If blocks behave like an If/ElseIf chain, so the first matching case wins
		' and later ones are skipped.
		Dim foundFirst, foundThird, foundLink, foundLast, secondMark, row12Mark, pos24Col1, cellKey, firstOther, thirdOther, linkA, lastCell, firstKey, secondKey, thirdKey, row12Key, pos24Col4, secondMatch, linkB, firstCol1, secondCol1, thirdCol1, row12Col1, pos24Col5, secondOther, firstCol2, secondCol2, thirdCol2, row12Col2, pos24Col2, firstCol6, secondCol6, thirdCol6, row12Col3, pos24Col3, firstCol7, secondCol7, thirdCol7, row12Col4, pos24Key, firstCol3, secondCol3, thirdCol3, row12Col5, idx12, idx24, idxFirst, idxThird, idxSecond As Integer
		
		If n = 2 Then
			
			' Each 24-row supplies the chain's start (column 0) and the column 2 and 3 values that
			' every later 15-row's column 3 must avoid; columns 1, 4 and 5 are only screened.
			For idx24 = 0 To vNumPozicIgrok24 - 1
				
				pos24Col1 = vPozicIgrok24(idx24, 1)
				pos24Col4 = vPozicIgrok24(idx24, 4)
				pos24Col5 = vPozicIgrok24(idx24, 5)
				pos24Col2 = vPozicIgrok24(idx24, 2)
				pos24Col3 = vPozicIgrok24(idx24, 3)
				pos24Key = vPozicIgrok24(idx24, 0)
				
				' VB's And and Or do not short-circuit, so all three fAdvantage_loss calls run for
				' every row; a True from any one of them skips the row.
				If (Not (f2.fAdvantage_loss(pos24Col1) Or f2.fAdvantage_loss(pos24Col4) Or f2.fAdvantage_loss(pos24Col5))) Then
					
					' Column 0 of the 15 table is matched against the 24-row key, and every 15-row
					' with that key is tried in turn, not only the first.
					For idxFirst = 0 To vNumPozicIgrok15 - 1
						
						cellKey = vPozicIgrok15(idxFirst, 0)
						
						If pos24Key = cellKey Then
							firstKey = vPozicIgrok15(idxFirst, 0)
							firstCol1 = vPozicIgrok15(idxFirst, 1)
							firstCol2 = vPozicIgrok15(idxFirst, 2)
							firstCol6 = vPozicIgrok15(idxFirst, 6)
							firstCol7 = vPozicIgrok15(idxFirst, 7)
							firstCol3 = vPozicIgrok15(idxFirst, 3)
							
							' Column 3 of the first row must differ from columns 2 and 3 of the
							' 24-row. Unlike later levels, its columns 6 and 7 are tested with
							' fNotToLoseAdvantage(value, -1, -1, 1), and both calls must return
							' True.
							If (((Not pos24Col2 = firstCol3) And (Not pos24Col3 = firstCol3) And f2.fNotToLoseAdvantage(firstCol6, - 1, - 1, 1) And f2.fNotToLoseAdvantage(firstCol7, - 1, - 1, 1))) Then
								
								For idxSecond = 0 To vNumPozicIgrok15 - 1
									
									cellKey = vPozicIgrok15(idxSecond, 0)
									
									' The second row is any 15-row whose key equals column 1 or
									' column 2 of the first row; the matched key is kept in
									' secondMatch for the third-row search.
									If cellKey = firstCol1 Or cellKey = firstCol2 Then
										
										secondMatch = cellKey
										secondKey = vPozicIgrok15(idxSecond, 0)
										secondCol1 = vPozicIgrok15(idxSecond, 1)
										secondCol2 = vPozicIgrok15(idxSecond, 2)
										secondCol6 = vPozicIgrok15(idxSecond, 6)
										secondCol7 = vPozicIgrok15(idxSecond, 7)
										secondCol3 = vPozicIgrok15(idxSecond, 3)
										secondMark = vPozicIgrok15(idxSecond, 8)
										
										If (((Not pos24Col2 = secondCol3) And (Not pos24Col3 = secondCol3) And (Not firstCol3 = secondCol3) And (Not f2.fAdvantage_loss(secondCol6)) And (Not f2.fAdvantage_loss(secondCol7)))) Then
											
											' cellKey already equals firstCol1 or firstCol2, so
											' one of the two blocks always fires and firstOther
											' becomes the unmatched column. For example, firstCol1
											' = 7, firstCol2 = 9 and a second key of 9 give
											' firstOther = 7. If both columns equal the key, the
											' column 1 case wins and firstOther equals the key
											' itself.
											foundFirst = 0
											
											If foundFirst = 0 And cellKey = firstCol1 Then
												
												firstOther = firstCol2
												foundFirst = 1
												
											End If
											
											If foundFirst = 0 And cellKey = firstCol2 Then
												
												firstOther = firstCol1
												foundFirst = 1
												
											End If
											
											If foundFirst = 1 Then
												
												If Not f2.fAdvantage_loss(firstOther) Then
													
													' The third row is another 15-row with the same key
													' as the second row. The second row also matches
													' here, but its column 3 equals secondCol3, so the
													' distinctness test below rejects it.
													For idxThird = 0 To vNumPozicIgrok15 - 1
														
														cellKey = vPozicIgrok15(idxThird, 0)
														
														If cellKey = secondMatch Then
															
															thirdKey = vPozicIgrok15(idxThird, 0)
															thirdCol1 = vPozicIgrok15(idxThird, 1)
															thirdCol2 = vPozicIgrok15(idxThird, 2)
															thirdCol6 = vPozicIgrok15(idxThird, 6)
															thirdCol7 = vPozicIgrok15(idxThird, 7)
															thirdCol3 = vPozicIgrok15(idxThird, 3)
															
															' Column 3 of the third row must differ from four
															' values: columns 2 and 3 of the 24-row and column 3
															' of the first and second rows. Its columns 6 and 7
															' must also pass the fAdvantage_loss screen.
															If ((Not pos24Col2 = thirdCol3) And (Not pos24Col3 = thirdCol3) And (Not firstCol3 = thirdCol3) And (Not secondCol3 = thirdCol3) And (Not f2.fAdvantage_loss(thirdCol6)) And (Not f2.fAdvantage_loss(thirdCol7))) Then
																
																' The 12-row's key must equal column 1 or column 2
																' of the third row; its columns 4 and 5 are
																' screened, and its column 8 is a mark read together
																' with the second row's column 8.
																For idx12 = 0 To vNumPozicIgrok12 - 1
																	
																	cellKey = vPozicIgrok12(idx12, 0)
																	
																	If cellKey = thirdCol1 Or cellKey = thirdCol2 Then
																		
																		row12Key = vPozicIgrok12(idx12, 0)
																		row12Col1 = vPozicIgrok12(idx12, 1)
																		row12Col2 = vPozicIgrok12(idx12, 2)
																		row12Col3 = vPozicIgrok12(idx12, 3)
																		row12Col4 = vPozicIgrok12(idx12, 4)
																		row12Col5 = vPozicIgrok12(idx12, 5)
																		row12Mark = vPozicIgrok12(idx12, 8)
																		
																		' With Igrok = "0" no mark is needed. With Igrok =
																		' "+", either the second 15-row or this 12-row must
																		' have column 8 equal to 1. Any other Igrok value
																		' rejects every 12-row.
																		If ((Not f2.fAdvantage_loss(row12Col4)) And (Not f2.fAdvantage_loss(row12Col5)) And (Igrok = "0" Or (Igrok = "+" And (secondMark = 1 Or row12Mark = 1)))) Then
																			
																			foundThird = 0
																			
																			' As at the first level, the key match guarantees
																			' that foundThird ends as 1, with thirdOther set to
																			' the third row's unmatched column.
																			If foundThird = 0 And cellKey = thirdCol1 Then
																				
																				thirdOther = thirdCol2
																				foundThird = 1
																				
																			End If
																			
																			If foundThird = 0 And cellKey = thirdCol2 Then
																				
																				thirdOther = thirdCol1
																				foundThird = 1
																				
																			End If
																			
																			' The six checks below find which of the 12-row's
																			' columns 1 to 3 holds one of the second row's
																			' columns 1 or 2. They test column 1, then 2, then
																			' 3, and secondCol1 before secondCol2. linkA and
																			' linkB receive the two remaining 12-row columns,
																			' and secondOther receives the unmatched second-row
																			' column. Example: 12-row columns (4, 5, 6) with
																			' secondCol1 = 8 and secondCol2 = 5 fail both column
																			' 1 tests and then match column 2 against
																			' secondCol2, giving linkA = 4, linkB = 6 and
																			' secondOther = 8.
																			foundLink = 0
																			
																			If foundLink = 0 And row12Col1 = secondCol1 Then
																				
																				linkA = row12Col2
																				linkB = row12Col3
																				secondOther = secondCol2
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col1 = secondCol2 Then
																				
																				linkA = row12Col2
																				linkB = row12Col3
																				secondOther = secondCol1
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col2 = secondCol1 Then
																				
																				linkA = row12Col1
																				linkB = row12Col3
																				secondOther = secondCol2
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col2 = secondCol2 Then
																				
																				linkA = row12Col1
																				linkB = row12Col3
																				secondOther = secondCol1
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col3 = secondCol1 Then
																				
																				linkA = row12Col2
																				linkB = row12Col1
																				secondOther = secondCol2
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col3 = secondCol2 Then
																				
																				linkA = row12Col2
																				linkB = row12Col1
																				secondOther = secondCol1
																				foundLink = 1
																				
																			End If
																			
																			' If no 12-row column matches the second row,
																			' foundLink stays 0 and this 12-row is skipped
																			' without further calls.
																			If foundThird = 1 And foundLink = 1 Then
																				
																				If ((Not f2.fAdvantage_loss(thirdOther)) And (Not f2.fAdvantage_loss(secondOther))) Then
																					
																					' The chain closes only when one of the two
																					' remaining 12-row columns equals the 24-row key;
																					' the other one becomes lastCell. Continuing the
																					' example with pos24Key = 6: linkA = 4 does not
																					' match, linkB does, so lastCell = 4.
																					foundLast = 0
																					
																					If foundLast = 0 And linkA = pos24Key Then
																						
																						lastCell = linkB
																						foundLast = 1
																					End If
																					
																					If foundLast = 0 And linkB = pos24Key Then
																						
																						lastCell = linkA
																						foundLast = 1
																					End If
																					
																					If foundLast = 1 Then
																						
																						If Not f2.fAdvantage_loss(lastCell) Then
																							
																							' On success the 24-row key is the result, vFlag3 =
																							' 1 signals it, and Return leaves all loops, so no
																							' later candidate is examined. Nothing in this
																							' method sets vFlag3 to 0, so a value left by an
																							' earlier call survives a failed search.
																							vPozicIgrok = pos24Key
																							vFlag3 = 1
																							Return
																							
																						End If
																						
																					End If
																					
																				End If
																				
																			End If
																			
																		End If
																		
																	End If
																	
																Next idx12
																
															End If
															
														End If
														
													Next idxThird
													
												End If
												
											End If
											
										End If
										
									End If
									
								Next idxSecond
								
							End If
							
						End If
						
					Next idxFirst
					
				End If
				
			Next idx24
			
		End If
		
		' This branch mirrors the n = 2 search over the Protivnik tables. Column roles,
		' distinctness rules and link logic are the same; only the screening calls and the side
		' string differ.
		If n = 1 Then
			
			For idx24 = 0 To vNumPozicProtivnik24 - 1
				
				pos24Col1 = vPozicProtivnik24(idx24, 1)
				pos24Col4 = vPozicProtivnik24(idx24, 4)
				pos24Col5 = vPozicProtivnik24(idx24, 5)
				pos24Col2 = vPozicProtivnik24(idx24, 2)
				pos24Col3 = vPozicProtivnik24(idx24, 3)
				pos24Key = vPozicProtivnik24(idx24, 0)
				
				' Here f2.fAdvantage_prize_4Z screens the cells instead of fAdvantage_loss, again
				' rejecting a candidate when it returns True.
				If (Not (f2.fAdvantage_prize_4Z(pos24Col1) Or f2.fAdvantage_prize_4Z(pos24Col4) Or f2.fAdvantage_prize_4Z(pos24Col5))) Then
					
					For idxFirst = 0 To vNumPozicProtivnik15 - 1
						
						cellKey = vPozicProtivnik15(idxFirst, 0)
						
						If pos24Key = cellKey Then
							firstKey = vPozicProtivnik15(idxFirst, 0)
							firstCol1 = vPozicProtivnik15(idxFirst, 1)
							firstCol2 = vPozicProtivnik15(idxFirst, 2)
							firstCol6 = vPozicProtivnik15(idxFirst, 6)
							firstCol7 = vPozicProtivnik15(idxFirst, 7)
							firstCol3 = vPozicProtivnik15(idxFirst, 3)
							
							' The first row's columns 6 and 7 are rejected when
							' f2.fAdvantage_prize(value, -1, -1, 1) returns True. This is the
							' counterpart of the fNotToLoseAdvantage test in the n = 2 branch.
							If ((Not pos24Col2 = firstCol3) And (Not pos24Col3 = firstCol3) And (Not f2.fAdvantage_prize(firstCol6, - 1, - 1, 1)) And (Not f2.fAdvantage_prize(firstCol7, - 1, - 1, 1))) Then
								
								For idxSecond = 0 To vNumPozicProtivnik15 - 1
									
									cellKey = vPozicProtivnik15(idxSecond, 0)
									
									If cellKey = firstCol1 Or cellKey = firstCol2 Then
										
										secondMatch = cellKey
										secondKey = vPozicProtivnik15(idxSecond, 0)
										secondCol1 = vPozicProtivnik15(idxSecond, 1)
										secondCol2 = vPozicProtivnik15(idxSecond, 2)
										secondCol6 = vPozicProtivnik15(idxSecond, 6)
										secondCol7 = vPozicProtivnik15(idxSecond, 7)
										secondCol3 = vPozicProtivnik15(idxSecond, 3)
										secondMark = vPozicProtivnik15(idxSecond, 8)
										
										If (((Not pos24Col2 = secondCol3) And (Not pos24Col3 = secondCol3) And (Not firstCol3 = secondCol3) And (Not f2.fAdvantage_prize_4Z(secondCol6)) And (Not f2.fAdvantage_prize_4Z(secondCol7)))) Then
											
											foundFirst = 0
											
											If foundFirst = 0 And cellKey = firstCol1 Then
												
												firstOther = firstCol2
												foundFirst = 1
												
											End If
											
											If foundFirst = 0 And cellKey = firstCol2 Then
												
												firstOther = firstCol1
												foundFirst = 1
												
											End If
											
											If foundFirst = 1 Then
												
												If Not f2.fAdvantage_prize_4Z(firstOther) Then
													
													For idxThird = 0 To vNumPozicProtivnik15 - 1
														
														cellKey = vPozicProtivnik15(idxThird, 0)
														
														If cellKey = secondMatch Then
															
															thirdKey = vPozicProtivnik15(idxThird, 0)
															thirdCol1 = vPozicProtivnik15(idxThird, 1)
															thirdCol2 = vPozicProtivnik15(idxThird, 2)
															thirdCol6 = vPozicProtivnik15(idxThird, 6)
															thirdCol7 = vPozicProtivnik15(idxThird, 7)
															thirdCol3 = vPozicProtivnik15(idxThird, 3)
															
															If ((Not pos24Col2 = thirdCol3) And (Not pos24Col3 = thirdCol3) And (Not firstCol3 = thirdCol3) And (Not secondCol3 = thirdCol3) And (Not f2.fAdvantage_prize_4Z(thirdCol6)) And (Not f2.fAdvantage_prize_4Z(thirdCol7))) Then
																
																For idx12 = 0 To vNumPozicProtivnik12 - 1
																	
																	cellKey = vPozicProtivnik12(idx12, 0)
																	
																	If cellKey = thirdCol1 Or cellKey = thirdCol2 Then
																		
																		row12Key = vPozicProtivnik12(idx12, 0)
																		row12Col1 = vPozicProtivnik12(idx12, 1)
																		row12Col2 = vPozicProtivnik12(idx12, 2)
																		row12Col3 = vPozicProtivnik12(idx12, 3)
																		row12Col4 = vPozicProtivnik12(idx12, 4)
																		row12Col5 = vPozicProtivnik12(idx12, 5)
																		row12Mark = vPozicProtivnik12(idx12, 8)
																		
																		' The mark rule reads Protivnik instead of Igrok:
																		' "0" needs no mark, while "+" needs column 8 equal
																		' to 1 on the second 15-row or on this 12-row.
																		If ((Not f2.fAdvantage_prize_4Z(row12Col4)) And (Not f2.fAdvantage_prize_4Z(row12Col5)) And (Protivnik = "0" Or (Protivnik = "+" And (secondMark = 1 Or row12Mark = 1)))) Then
																			
																			foundThird = 0
																			
																			If foundThird = 0 And cellKey = thirdCol1 Then
																				
																				thirdOther = thirdCol2
																				foundThird = 1
																				
																			End If
																			
																			If foundThird = 0 And cellKey = thirdCol2 Then
																				
																				thirdOther = thirdCol1
																				foundThird = 1
																				
																			End If
																			
																			foundLink = 0
																			
																			If foundLink = 0 And row12Col1 = secondCol1 Then
																				
																				linkA = row12Col2
																				linkB = row12Col3
																				secondOther = secondCol2
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col1 = secondCol2 Then
																				
																				linkA = row12Col2
																				linkB = row12Col3
																				secondOther = secondCol1
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col2 = secondCol1 Then
																				
																				linkA = row12Col1
																				linkB = row12Col3
																				secondOther = secondCol2
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col2 = secondCol2 Then
																				
																				linkA = row12Col1
																				linkB = row12Col3
																				secondOther = secondCol1
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col3 = secondCol1 Then
																				
																				linkA = row12Col2
																				linkB = row12Col1
																				secondOther = secondCol2
																				foundLink = 1
																				
																			End If
																			
																			If foundLink = 0 And row12Col3 = secondCol2 Then
																				
																				linkA = row12Col2
																				linkB = row12Col1
																				secondOther = secondCol1
																				foundLink = 1
																				
																			End If
																			
																			If foundThird = 1 And foundLink = 1 Then
																				
																				If ((Not f2.fAdvantage_prize_4Z(thirdOther)) And (Not f2.fAdvantage_prize_4Z(secondOther))) Then
																					
																					foundLast = 0
																					
																					If foundLast = 0 And linkA = pos24Key Then
																						
																						lastCell = linkB
																						foundLast = 1
																					End If
																					
																					If foundLast = 0 And linkB = pos24Key Then
																						
																						lastCell = linkA
																						foundLast = 1
																					End If
																					
																					If foundLast = 1 Then
																						
																						If Not f2.fAdvantage_prize_4Z(lastCell) Then
																							
																							' The result goes to vPozicIgrok, the same field the
																							' n = 2 branch uses, so the stored key does not
																							' record which side's tables produced it; vFlag3 = 1
																							' still marks success.
																							vPozicIgrok = pos24Key
																							vFlag3 = 1
																							Return
																							
																						End If
																						
																					End If
																					
																				End If
																				
																			End If
																			
																		End If
																		
																	End If
																	
																Next idx12
																
															End If
															
														End If
														
													Next idxThird
													
												End If
												
											End If
											
										End If
										
									End If
									
								Next idxSecond
								
							End If
							
						End If
						
					Next idxFirst
					
				End If
				
			Next idx24
			
		End If
		
	End Sub
End Class
