' Searches precomputed tables in myGlobalData for a chain of linked entries whose cards all pass
' f2 checks. On the first complete chain it stores that chain's start value in
' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. fCombo101 walks tables 24, 15, 12, 13
' and 20 in that nested order: n = 2 reads the vPozicIgrok* set against fNotToLoseAdvantage and
' fAdvantage_loss, and n = 1 reads the vPozicProtivnik* set against fAdvantage_prize and
' fAdvantage_prize_4Z. fProtection_4_4Z_Plus_2_14Z_24Z runs a shorter chain over vPozicProtivnik
' tables 20, 30, 15 and 20 again. Both subs only read the tables, so the tables and their vNum
' counts must be filled first, and neither sub writes vPozicIgrok or vFlag3 when no chain
' completes.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	''' <summary>
	''' n picks the table set: 2 for the vPozicIgrok* tables and 1 for the vPozicProtivnik* tables;
	''' any other value skips both If blocks and the sub does nothing. The nested loops stop at the
	''' first full chain, so the row order in each table decides which start value wins.
	''' </summary>
	Private Sub fCombo101(ByVal n As Integer)
		'Защита на пятерные промежуточные комбинации на игрока
		Dim vRefer_Ch, vRefer_Ch2 As Integer
		'Выигрыш две пятерки 2 карты и не допустить проигрыша 2 пятерок/поз11
		
		Dim vValue_Ch2 As Integer
		Dim vI11 As Integer
		' Each vI variable holds one column read from a table row and keeps its value across
		' iterations; every value used in a test is rewritten under its own flag earlier in the
		' same chain, so a stale value from an earlier row is never compared.
		Dim vI13, vI15, vI17, vI18, vI19, vI20, vI21 As Integer
		Dim vI22, vI23, vI24, vI25, vI26, vI27, vI28, vI29, vI30, vI31 As Integer
		Dim vI32, vI33, vI34, vI35, vI36, vI37, vI38, vI39, vI40 As Integer
		Dim vI42, vI43, vI44, vI45, vI46, vI47, vI48, vI49, vI50 As Integer
		Dim vI52, vI53, vI54, vI55, vI56, vI57, vI58 As Integer
		Dim vI61, vI62, vI63, vI64, vI65 As Integer
		Dim vI121, vI122 As Integer
		Dim vI129, vI130 As Integer
		Dim vFlag, vFlag2, vFlag4 As Integer
		Dim vPositionDouble1, vPositionDouble2 As Integer
		Dim vCardDouble2 As Integer
		Dim vPositionDouble1V1, vPositionDouble1V2, vPositionDouble1V3, vPositionDouble1V4, vPositionDouble1V5, vPositionDouble1V6 As Integer
		
		If n = 2 Then
			vI11 = 0
			' vI11 is always 0, so each row of table 24 is tried from the first. A count of zero
			' or less skips the loop body entirely. Column 0 is the chain's start value and
			' becomes the answer; column 1 with column 2 feeds the gate, and columns 4 and 5 are
			' checked cards.
			For vI13 = vI11 To myGlobalData.vNumPozicIgrok24 - 1
				vPositionDouble1 = myGlobalData.vPozicIgrok24(vI13, 1)
				vPositionDouble2 = myGlobalData.vPozicIgrok24(vI13, 4)
				vCardDouble2 = myGlobalData.vPozicIgrok24(vI13, 5)
				vRefer_Ch = myGlobalData.vPozicIgrok24(vI13, 2)
				vRefer_Ch2 = myGlobalData.vPozicIgrok24(vI13, 3)
				vPositionDouble1V1 = myGlobalData.vPozicIgrok24(vI13, 0)
				' The gate requires fNotToLoseAdvantage to be True for column 1, with column 2 as
				' its second argument and fixed -1 and 1. It also requires fAdvantage_loss to be
				' False for columns 4 and 5. VB's And does not short-circuit, so all three calls
				' run for every row.
				If myGlobalData.f2.fNotToLoseAdvantage(vPositionDouble1, vRefer_Ch, -1, 1) And (Not myGlobalData.f2.fAdvantage_loss(vPositionDouble2)) And (Not myGlobalData.f2.fAdvantage_loss(vCardDouble2)) Then
					'проверка карт на столе если они участвуют в пятерной комбинации и не проигрывают
					For vI15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
						vPositionDouble1V2 = myGlobalData.vPozicIgrok15(vI15, 0)
						' Only table-15 rows whose column 0 equals the table-24 start value become
						' the first five; if several rows match, each is tried in turn.
						If vPositionDouble1V2 = vPositionDouble1V1 Then
							vI17 = myGlobalData.vPozicIgrok15(vI15, 0)
							vI18 = myGlobalData.vPozicIgrok15(vI15, 1)
							vI19 = myGlobalData.vPozicIgrok15(vI15, 2)
							' Columns 6 and 7 of the first five must fail fAdvantage_loss. Columns
							' 1 and 2 (vI18, vI19) are the two links searched next, and column 3
							' is kept so the second five can be told apart from this one.
							vI20 = myGlobalData.vPozicIgrok15(vI15, 6)
							vI21 = myGlobalData.vPozicIgrok15(vI15, 7)
							vI121 = myGlobalData.vPozicIgrok15(vI15, 3)
							If Not myGlobalData.f2.fAdvantage_loss(vI20) And Not myGlobalData.f2.fAdvantage_loss(vI21) Then
								'первая пятерка обязательное изветние по 2 картам
								vValue_Ch2 = 1
								' vValue_Ch2 is set to 1 and tested at once, so this block always
								' runs; it is then cleared and reused as the per-row match flag in
								' each loop below.
								If vValue_Ch2 = 1 Then
									vValue_Ch2 = 0
									For vI23 = 0 To myGlobalData.vNumPozicIgrok15 - 1
										vPositionDouble1V3 = myGlobalData.vPozicIgrok15(vI23, 0)
										' A second table-15 row qualifies when its column 0 equals
										' either link of the first five. If the first five's own
										' column 0 equals one of its links, it can match itself
										' here, but the column 3 test below rejects it because
										' vI122 then equals vI121.
										If vPositionDouble1V3 = vI18 Or vPositionDouble1V3 = vI19 Then
											vValue_Ch2 = 1
										Else
											vValue_Ch2 = 0
										End If
										If vValue_Ch2 = 1 Then
											vI24 = myGlobalData.vPozicIgrok15(vI23, 0)
											vI25 = myGlobalData.vPozicIgrok15(vI23, 1)
											vI26 = myGlobalData.vPozicIgrok15(vI23, 2)
											vI27 = myGlobalData.vPozicIgrok15(vI23, 6)
											vI28 = myGlobalData.vPozicIgrok15(vI23, 7)
											vI122 = myGlobalData.vPozicIgrok15(vI23, 3)
											' The two fives must differ in column 3; rows with
											' equal values are skipped.
											If vI121 <> vI122 Then
												'выбор карты вторая пятерка 3 карты чтобы не было проигрыша обеих пятерок
												vFlag = 0
												' vI22 becomes the link of the first five that the
												' second five did not take. With vI18 = 4, vI19 = 8
												' and this row's column 0 = 8, vI22 = 4. If vI18
												' equals vI19, the first test wins and vI22 is that
												' same value. One test always matches, because the
												' row was selected for equalling vI18 or vI19.
												If vFlag = 0 Then
													If vPositionDouble1V3 = vI18 Then
														vI22 = vI19
														vFlag = 1
													End If
												End If
												If vFlag = 0 Then
													If vPositionDouble1V3 = vI19 Then
														vI22 = vI18
														vFlag = 1
													End If
												End If
												If vFlag = 1 Then
													'если не проигрываем третьей карты
													If Not myGlobalData.f2.fAdvantage_loss(vI22) Then
														For vI29 = 0 To myGlobalData.vNumPozicIgrok12 - 1
															vPositionDouble1V5 = myGlobalData.vPozicIgrok12(vI29, 0)
															' Table-12 rows are matched on column 0 against the
															' second five's links, columns 1 and 2 (vI25, vI26).
															If vPositionDouble1V5 = vI25 Or vPositionDouble1V5 = vI26 Then
																vValue_Ch2 = 1
															Else
																vValue_Ch2 = 0
															End If
															If vValue_Ch2 = 1 Then
																vI30 = myGlobalData.vPozicIgrok12(vI29, 0)
																vI31 = myGlobalData.vPozicIgrok12(vI29, 1)
																vI32 = myGlobalData.vPozicIgrok12(vI29, 2)
																' Columns 1 to 3 of this table-12 row are saved for
																' the later test against the start value; columns 4
																' and 5 are the cards checked next.
																vI33 = myGlobalData.vPozicIgrok12(vI29, 3)
																vI34 = myGlobalData.vPozicIgrok12(vI29, 4)
																vI35 = myGlobalData.vPozicIgrok12(vI29, 5)
																If Not myGlobalData.f2.fAdvantage_loss(vI34) And Not myGlobalData.f2.fAdvantage_loss(vI35) Then
																	' Same leftover rule as for vI22: vI36 is the second
																	' five's link not used by this table-12 row, and it
																	' too must fail fAdvantage_loss.
																	vI129 = 0
																	If vI129 = 0 Then
																		If vPositionDouble1V5 = vI25 Then
																			vI36 = vI26
																			vI129 = 1
																		End If
																	End If
																	If vI129 = 0 Then
																		If vPositionDouble1V5 = vI26 Then
																			vI36 = vI25
																			vI129 = 1
																		End If
																	End If
																	If vI129 = 1 Then
																		If Not myGlobalData.f2.fAdvantage_loss(vI36) Then
																			vValue_Ch2 = 1
																			If vValue_Ch2 = 1 Then
																				For vI37 = 0 To myGlobalData.vNumPozicIgrok13 - 1
																					vPositionDouble1V4 = myGlobalData.vPozicIgrok13(vI37, 0)
																					vI46 = myGlobalData.vPozicIgrok13(vI37, 3)
																					vI47 = myGlobalData.vPozicIgrok13(vI37, 4)
																					vI48 = myGlobalData.vPozicIgrok13(vI37, 5)
																					' A table-13 row qualifies when the second five's
																					' column 0 (vI24) appears in any of its columns 0,
																					' 3, 4 or 5; columns 8 and 9 of that row must then
																					' fail fAdvantage_loss.
																					If vI24 = vPositionDouble1V4 Or vI24 = vI46 Then
																						vValue_Ch2 = 1
																					ElseIf vI24 = vI47 Then
																						vValue_Ch2 = 1
																					ElseIf vI24 = vI48 Then
																						vValue_Ch2 = 1
																					Else
																						vValue_Ch2 = 0
																					End If
																					If vValue_Ch2 = 1 Then
																						vI52 = myGlobalData.vPozicIgrok13(vI37, 0)
																						vI53 = myGlobalData.vPozicIgrok13(vI37, 3)
																						vI54 = myGlobalData.vPozicIgrok13(vI37, 4)
																						vI55 = myGlobalData.vPozicIgrok13(vI37, 5)
																						vI56 = myGlobalData.vPozicIgrok13(vI37, 8)
																						vI57 = myGlobalData.vPozicIgrok13(vI37, 9)
																						If Not myGlobalData.f2.fAdvantage_loss(vI56) And Not myGlobalData.f2.fAdvantage_loss(vI57) Then
																							' vI38, vI39 and vI40 become the three of columns 0,
																							' 3, 4 and 5 that are not vI24, kept in column
																							' order. Tests run in column order, so only the
																							' first place vI24 appears is removed. Example:
																							' columns 10, 20, 30, 40 with vI24 = 30 give 10, 20,
																							' 40.
																							vI130 = 0
																							If vI130 = 0 Then
																								If vI24 = vPositionDouble1V4 Then
																									vI38 = vI46
																									vI39 = vI47
																									vI40 = vI48
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 0 Then
																								If vI24 = vI46 Then
																									vI38 = vPositionDouble1V4
																									vI39 = vI47
																									vI40 = vI48
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 0 Then
																								If vI24 = vI47 Then
																									vI38 = vPositionDouble1V4
																									vI39 = vI46
																									vI40 = vI48
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 0 Then
																								If vI24 = vI48 Then
																									vI38 = vPositionDouble1V4
																									vI39 = vI46
																									vI40 = vI47
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 1 Then
																								vValue_Ch2 = 1
																								If vValue_Ch2 = 1 Then
																									For vI58 = 0 To myGlobalData.vNumPozicIgrok20 - 1
																										vPositionDouble1V6 = myGlobalData.vPozicIgrok20(vI58, 0)
																										' A table-20 row qualifies when its column 0 equals
																										' any of vI38, vI39 or vI40; its column 1 must fail
																										' fAdvantage_loss.
																										If vPositionDouble1V6 = vI38 Or vPositionDouble1V6 = vI39 Then
																											vValue_Ch2 = 1
																										ElseIf vPositionDouble1V6 = vI40 Then
																											vValue_Ch2 = 1
																										Else
																											vValue_Ch2 = 0
																										End If
																										If vValue_Ch2 = 1 Then
																											vI61 = myGlobalData.vPozicIgrok20(vI58, 0)
																											vI62 = myGlobalData.vPozicIgrok20(vI58, 1)
																											vI63 = myGlobalData.vPozicIgrok20(vI58, 2)
																											vI64 = myGlobalData.vPozicIgrok20(vI58, 3)
																											vI65 = myGlobalData.vPozicIgrok20(vI58, 4)
																											If Not myGlobalData.f2.fAdvantage_loss(vI62) Then
																												' vFlag is reused here. vI42 and vI43 are the two of
																												' vI38..vI40 left after removing this row's column
																												' 0. The flag is always set, because the row was
																												' chosen for matching one of the three.
																												vFlag = 0
																												If vFlag = 0 Then
																													If vPositionDouble1V6 = vI38 Then
																														vI42 = vI39
																														vI43 = vI40
																														vFlag = 1
																													End If
																												End If
																												If vFlag = 0 Then
																													If vPositionDouble1V6 = vI39 Then
																														vI42 = vI38
																														vI43 = vI40
																														vFlag = 1
																													End If
																												End If
																												If vFlag = 0 Then
																													If vPositionDouble1V6 = vI40 Then
																														vI42 = vI38
																														vI43 = vI39
																														vFlag = 1
																													End If
																												End If
																												' vFlag2 checks that the table-24 start value is one
																												' of columns 1, 2 or 3 of the saved table-12 row,
																												' and keeps the other two in vI44 and vI45. If the
																												' start value is in none of them, vFlag2 stays 0 and
																												' this table-20 row is passed over.
																												vFlag2 = 0
																												If vFlag2 = 0 Then
																													If vPositionDouble1V1 = vI31 Then
																														vI44 = vI32
																														vI45 = vI33
																														vFlag2 = 1
																													End If
																												End If
																												If vFlag2 = 0 Then
																													If vPositionDouble1V1 = vI32 Then
																														vI44 = vI31
																														vI45 = vI33
																														vFlag2 = 1
																													End If
																												End If
																												If vFlag2 = 0 Then
																													If vPositionDouble1V1 = vI33 Then
																														vI44 = vI31
																														vI45 = vI32
																														vFlag2 = 1
																													End If
																												End If
																												If vFlag = 1 And vFlag2 = 1 Then
																													' vFlag4 looks for a value shared by the pairs
																													' (vI42, vI43) and (vI44, vI45), trying vI42 before
																													' vI43 and vI44 before vI45. The two unshared values
																													' go to vI49 and vI50. Example: 7, 9 and 9, 12 give
																													' vI49 = 7 and vI50 = 12. With no shared value
																													' nothing is chosen and the search goes on.
																													vFlag4 = 0
																													If vFlag4 = 0 Then
																														If vI42 = vI44 Then
																															vI49 = vI43
																															vI50 = vI45
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 0 Then
																														If vI42 = vI45 Then
																															vI49 = vI43
																															vI50 = vI44
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 0 Then
																														If vI43 = vI44 Then
																															vI49 = vI42
																															vI50 = vI45
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 0 Then
																														If vI43 = vI45 Then
																															vI49 = vI42
																															vI50 = vI44
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 1 Then
																														' Both unshared values must fail fAdvantage_loss.
																														' Then table-24 column 0 becomes vPozicIgrok, vFlag3
																														' is raised, and Return leaves every loop at once,
																														' so later rows are never examined.
																														If Not myGlobalData.f2.fAdvantage_loss(vI49) And Not myGlobalData.f2.fAdvantage_loss(vI50) Then
																															myGlobalData.vPozicIgrok = vPositionDouble1V1
																															vFlag3 = 1
																															Return
																														End If
																													End If
																												End If
																											End If
																										End If
																									Next vI58
																								End If
																							End If
																						End If
																					End If
																				Next vI37
																			End If
																		End If
																	End If
																End If
															End If
														Next vI29
													End If
												End If
											End If
										End If
									Next vI23
								End If
							End If
						End If
					Next vI15
				End If
			Next vI13
		End If

		' Same chain as the n = 2 branch, but over the vPozicProtivnik* tables and counts. Each
		' card test here requires fAdvantage_prize_4Z to be False instead of fAdvantage_loss, and
		' the result is still written to vPozicIgrok.
		If n = 1 Then
			'защита на пятерные промежуточные комбинации у противника на столе
			vI11 = 0
			For vI13 = vI11 To myGlobalData.vNumPozicProtivnik24 - 1
				vPositionDouble1 = myGlobalData.vPozicProtivnik24(vI13, 1)
				vPositionDouble2 = myGlobalData.vPozicProtivnik24(vI13, 4)
				vCardDouble2 = myGlobalData.vPozicProtivnik24(vI13, 5)
				vRefer_Ch = myGlobalData.vPozicProtivnik24(vI13, 2)
				vRefer_Ch2 = myGlobalData.vPozicProtivnik24(vI13, 3)
				vPositionDouble1V1 = myGlobalData.vPozicProtivnik24(vI13, 0)
				' The gate differs in shape: fAdvantage_prize must be False for column 1 with
				' column 2, where the n = 2 branch required fNotToLoseAdvantage to be True.
				' Columns 4 and 5 must fail fAdvantage_prize_4Z.
				If Not myGlobalData.f2.fAdvantage_prize(vPositionDouble1, vRefer_Ch, -1, 1) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPositionDouble2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vCardDouble2) Then
					'проверка карт на столе если они участвуют в пятерной комбинации и не проигрывают
					For vI15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
						vPositionDouble1V2 = myGlobalData.vPozicProtivnik15(vI15, 0)
						If vPositionDouble1V2 = vPositionDouble1V1 Then
							vI17 = myGlobalData.vPozicProtivnik15(vI15, 0)
							vI18 = myGlobalData.vPozicProtivnik15(vI15, 1)
							vI19 = myGlobalData.vPozicProtivnik15(vI15, 2)
							vI20 = myGlobalData.vPozicProtivnik15(vI15, 6)
							vI21 = myGlobalData.vPozicProtivnik15(vI15, 7)
							vI121 = myGlobalData.vPozicProtivnik15(vI15, 3)
							If Not myGlobalData.f2.fAdvantage_prize_4Z(vI20) And Not myGlobalData.f2.fAdvantage_prize_4Z(vI21) Then
								'первая пятерка обязательное изветние по 2 картам
								vValue_Ch2 = 1
								If vValue_Ch2 = 1 Then
									vValue_Ch2 = 0
									For vI23 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
										vPositionDouble1V3 = myGlobalData.vPozicProtivnik15(vI23, 0)
										If vPositionDouble1V3 = vI18 Or vPositionDouble1V3 = vI19 Then
											vValue_Ch2 = 1
										Else
											vValue_Ch2 = 0
										End If
										If vValue_Ch2 = 1 Then
											vI24 = myGlobalData.vPozicProtivnik15(vI23, 0)
											vI25 = myGlobalData.vPozicProtivnik15(vI23, 1)
											vI26 = myGlobalData.vPozicProtivnik15(vI23, 2)
											vI27 = myGlobalData.vPozicProtivnik15(vI23, 6)
											vI28 = myGlobalData.vPozicProtivnik15(vI23, 7)
											vI122 = myGlobalData.vPozicProtivnik15(vI23, 3)
											' The second five is again rejected when its column 3
											' equals the first five's, which also rules out a row
											' matching itself.
											If vI121 <> vI122 Then
												'выбор карты вторая пятерка 3 карты чтобы не было проигрыша обеих пятерок
												vFlag = 0
												If vFlag = 0 Then
													If vPositionDouble1V3 = vI18 Then
														vI22 = vI19
														vFlag = 1
													End If
												End If
												If vFlag = 0 Then
													If vPositionDouble1V3 = vI19 Then
														vI22 = vI18
														vFlag = 1
													End If
												End If
												If vFlag = 1 Then
													'если не проигрываем третьей карты
													If Not myGlobalData.f2.fAdvantage_prize_4Z(vI22) Then
														For vI29 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
															vPositionDouble1V5 = myGlobalData.vPozicProtivnik12(vI29, 0)
															If vPositionDouble1V5 = vI25 Or vPositionDouble1V5 = vI26 Then
																vValue_Ch2 = 1
															Else
																vValue_Ch2 = 0
															End If
															If vValue_Ch2 = 1 Then
																vI30 = myGlobalData.vPozicProtivnik12(vI29, 0)
																vI31 = myGlobalData.vPozicProtivnik12(vI29, 1)
																vI32 = myGlobalData.vPozicProtivnik12(vI29, 2)
																vI33 = myGlobalData.vPozicProtivnik12(vI29, 3)
																vI34 = myGlobalData.vPozicProtivnik12(vI29, 4)
																vI35 = myGlobalData.vPozicProtivnik12(vI29, 5)
																If Not myGlobalData.f2.fAdvantage_prize_4Z(vI34) And Not myGlobalData.f2.fAdvantage_prize_4Z(vI35) Then
																	vI129 = 0
																	If vI129 = 0 Then
																		If vPositionDouble1V5 = vI25 Then
																			vI36 = vI26
																			vI129 = 1
																		End If
																	End If
																	If vI129 = 0 Then
																		If vPositionDouble1V5 = vI26 Then
																			vI36 = vI25
																			vI129 = 1
																		End If
																	End If
																	If vI129 = 1 Then
																		If Not myGlobalData.f2.fAdvantage_prize_4Z(vI36) Then
																			vValue_Ch2 = 1
																			If vValue_Ch2 = 1 Then
																				For vI37 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
																					vPositionDouble1V4 = myGlobalData.vPozicProtivnik13(vI37, 0)
																					vI46 = myGlobalData.vPozicProtivnik13(vI37, 3)
																					vI47 = myGlobalData.vPozicProtivnik13(vI37, 4)
																					vI48 = myGlobalData.vPozicProtivnik13(vI37, 5)
																					If vI24 = vPositionDouble1V4 Or vI24 = vI46 Then
																						vValue_Ch2 = 1
																					ElseIf vI24 = vI47 Then
																						vValue_Ch2 = 1
																					ElseIf vI24 = vI48 Then
																						vValue_Ch2 = 1
																					Else
																						vValue_Ch2 = 0
																					End If
																					If vValue_Ch2 = 1 Then
																						vI52 = myGlobalData.vPozicProtivnik13(vI37, 0)
																						vI53 = myGlobalData.vPozicProtivnik13(vI37, 3)
																						vI54 = myGlobalData.vPozicProtivnik13(vI37, 4)
																						vI55 = myGlobalData.vPozicProtivnik13(vI37, 5)
																						vI56 = myGlobalData.vPozicProtivnik13(vI37, 8)
																						vI57 = myGlobalData.vPozicProtivnik13(vI37, 9)
																						' Columns 8 and 9 of the vPozicProtivnik13 row must
																						' fail fAdvantage_prize_4Z before its remaining
																						' three values are split out.
																						If Not myGlobalData.f2.fAdvantage_prize_4Z(vI56) And Not myGlobalData.f2.fAdvantage_prize_4Z(vI57) Then
																							vI130 = 0
																							If vI130 = 0 Then
																								If vI24 = vPositionDouble1V4 Then
																									vI38 = vI46
																									vI39 = vI47
																									vI40 = vI48
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 0 Then
																								If vI24 = vI46 Then
																									vI38 = vPositionDouble1V4
																									vI39 = vI47
																									vI40 = vI48
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 0 Then
																								If vI24 = vI47 Then
																									vI38 = vPositionDouble1V4
																									vI39 = vI46
																									vI40 = vI48
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 0 Then
																								If vI24 = vI48 Then
																									vI38 = vPositionDouble1V4
																									vI39 = vI46
																									vI40 = vI47
																									vI130 = 1
																								End If
																							End If
																							If vI130 = 1 Then
																								vValue_Ch2 = 1
																								If vValue_Ch2 = 1 Then
																									For vI58 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
																										vPositionDouble1V6 = myGlobalData.vPozicProtivnik20(vI58, 0)
																										If vPositionDouble1V6 = vI38 Or vPositionDouble1V6 = vI39 Then
																											vValue_Ch2 = 1
																										ElseIf vPositionDouble1V6 = vI40 Then
																											vValue_Ch2 = 1
																										Else
																											vValue_Ch2 = 0
																										End If
																										If vValue_Ch2 = 1 Then
																											vI61 = myGlobalData.vPozicProtivnik20(vI58, 0)
																											vI62 = myGlobalData.vPozicProtivnik20(vI58, 1)
																											vI63 = myGlobalData.vPozicProtivnik20(vI58, 2)
																											vI64 = myGlobalData.vPozicProtivnik20(vI58, 3)
																											vI65 = myGlobalData.vPozicProtivnik20(vI58, 4)
																											If Not myGlobalData.f2.fAdvantage_prize_4Z(vI62) Then
																												vFlag = 0
																												If vFlag = 0 Then
																													If vPositionDouble1V6 = vI38 Then
																														vI42 = vI39
																														vI43 = vI40
																														vFlag = 1
																													End If
																												End If
																												If vFlag = 0 Then
																													If vPositionDouble1V6 = vI39 Then
																														vI42 = vI38
																														vI43 = vI40
																														vFlag = 1
																													End If
																												End If
																												If vFlag = 0 Then
																													If vPositionDouble1V6 = vI40 Then
																														vI42 = vI38
																														vI43 = vI39
																														vFlag = 1
																													End If
																												End If
																												' The start value from vPozicProtivnik24 column 0
																												' must be among columns 1 to 3 of the saved
																												' vPozicProtivnik12 row, or this table-20 row adds
																												' nothing.
																												vFlag2 = 0
																												If vFlag2 = 0 Then
																													If vPositionDouble1V1 = vI31 Then
																														vI44 = vI32
																														vI45 = vI33
																														vFlag2 = 1
																													End If
																												End If
																												If vFlag2 = 0 Then
																													If vPositionDouble1V1 = vI32 Then
																														vI44 = vI31
																														vI45 = vI33
																														vFlag2 = 1
																													End If
																												End If
																												If vFlag2 = 0 Then
																													If vPositionDouble1V1 = vI33 Then
																														vI44 = vI31
																														vI45 = vI32
																														vFlag2 = 1
																													End If
																												End If
																												If vFlag = 1 And vFlag2 = 1 Then
																													vFlag4 = 0
																													If vFlag4 = 0 Then
																														If vI42 = vI44 Then
																															vI49 = vI43
																															vI50 = vI45
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 0 Then
																														If vI42 = vI45 Then
																															vI49 = vI43
																															vI50 = vI44
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 0 Then
																														If vI43 = vI44 Then
																															vI49 = vI42
																															vI50 = vI45
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 0 Then
																														If vI43 = vI45 Then
																															vI49 = vI42
																															vI50 = vI44
																															vFlag4 = 1
																														End If
																													End If
																													If vFlag4 = 1 Then
																														If Not myGlobalData.f2.fAdvantage_prize_4Z(vI49) And Not myGlobalData.f2.fAdvantage_prize_4Z(vI50) Then
																															' A chain found in the vPozicProtivnik* tables still
																															' writes vPozicIgrok, using the vPozicProtivnik24
																															' start value.
																															myGlobalData.vPozicIgrok = vPositionDouble1V1
																															vFlag3 = 1
																															Return
																														End If
																													End If
																												End If
																											End If
																										End If
																									Next vI58
																								End If
																							End If
																						End If
																					End If
																				Next vI37
																			End If
																		End If
																	End If
																End If
															End If
														Next vI29
													End If
												End If
											End If
										End If
									Next vI23
								End If
							End If
						End If
					Next vI15
				End If
			Next vI13
		End If

	End Sub

	''' <summary>
	''' Looks for a vPozicProtivnik20 row whose columns 0 and 1 pass fPosRoundPos and whose column 0
	''' fails fAdvantage_prize_4Z, then confirms column 0 in vPozicProtivnik30. It then links
	''' through vPozicProtivnik15 back into vPozicProtivnik20, and on the first full chain writes
	''' column 0 to vPozicIgrok, sets vFlag3 and returns.
	''' </summary>
	Private Sub fProtection_4_4Z_Plus_2_14Z_24Z()
		'РЕКОМЕНДАЦИЯ 610
		Dim vPositionDouble1, vPositionDouble2 As Integer
		Dim vFlagAdvantageToThree_1x1, vFlagAdvantageToThree_1x2 As Integer
		Dim vI11, vI12, vI13, vI14, vI15, vI16, vI17, vI18, vI19, vI20 As Integer
		Dim vI21, vI22, vI23, vI24, vI25, vI26, vI27, vI28 As Integer
		Dim vI41 As Integer
		Dim vPositionDouble1V1, vPositionDouble1V2, vPositionDouble1V3 As Integer
		For vI13 = 0 To myGlobalData.vNumPozicProtivnik20 - 1 'проверка пункты 4
			vPositionDouble1 = myGlobalData.vPozicProtivnik20(vI13, 0)
			vPositionDouble2 = myGlobalData.vPozicProtivnik20(vI13, 1)
			vI17 = myGlobalData.vPozicProtivnik20(vI13, 3)
			vI19 = myGlobalData.vPozicProtivnik20(vI13, 4)
			vI21 = myGlobalData.vPozicProtivnik20(vI13, 5)
			' vPositionDouble1 is the candidate answer. The fPosRoundPos pairing and the prize
			' check must both hold before any other table is searched, and And evaluates both
			' calls.
			If myGlobalData.f2.fPosRoundPos(vPositionDouble1, vPositionDouble2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPositionDouble1) Then '4z
				For vI15 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
					vPositionDouble1V1 = myGlobalData.vPozicProtivnik30(vI15, 0)
					' vPozicProtivnik30 acts only as a membership test on column 0. If the value
					' appears in several rows, the inner search repeats once per row with the same
					' outcome, since nothing inside depends on the table-30 row.
					If vPositionDouble1V1 = vPositionDouble1 Then 'пункты 1
						For vI16 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
							vPositionDouble1V2 = myGlobalData.vPozicProtivnik15(vI16, 0)
							' The vPozicProtivnik15 row keyed by column 1 of the outer row
							' supplies two links (columns 1 and 2) and two cards (columns 6 and 7)
							' that must fail fAdvantage_prize_4Z.
							If vPositionDouble1V2 = vPositionDouble2 Then
								vI18 = myGlobalData.vPozicProtivnik15(vI16, 0)
								vI20 = myGlobalData.vPozicProtivnik15(vI16, 1)
								vI22 = myGlobalData.vPozicProtivnik15(vI16, 2)
								vI23 = myGlobalData.vPozicProtivnik15(vI16, 6)
								vI24 = myGlobalData.vPozicProtivnik15(vI16, 7)
								vI41 = myGlobalData.vPozicProtivnik15(vI16, 3)
								If Not myGlobalData.f2.fAdvantage_prize_4Z(vI23) And Not myGlobalData.f2.fAdvantage_prize_4Z(vI24) Then
									' The flag is set and tested at once, so the loop always runs;
									' the variable is then reused as the per-row match flag.
									vFlagAdvantageToThree_1x1 = 1
									If (vFlagAdvantageToThree_1x1 = 1) Then
										vFlagAdvantageToThree_1x1 = 0
										For vI14 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
											vPositionDouble1V3 = myGlobalData.vPozicProtivnik20(vI14, 0)
											' This second pass over vPozicProtivnik20 accepts a
											' row whose column 0 is one of the two links, provided
											' its column 1 fails fAdvantage_prize_4Z.
											If vPositionDouble1V3 = vI20 Or vPositionDouble1V3 = vI22 Then
												vFlagAdvantageToThree_1x1 = 1
											Else
												vFlagAdvantageToThree_1x1 = 0
											End If
											If (vFlagAdvantageToThree_1x1 = 1) Then
												vI11 = myGlobalData.vPozicProtivnik20(vI14, 0)
												vI12 = myGlobalData.vPozicProtivnik20(vI14, 1)
												vI25 = myGlobalData.vPozicProtivnik20(vI14, 3)
												vI26 = myGlobalData.vPozicProtivnik20(vI14, 4)
												vI27 = myGlobalData.vPozicProtivnik20(vI14, 5)
												If Not myGlobalData.f2.fAdvantage_prize_4Z(vI12) Then
													' vI28 is the link not matched by this row. Links 5
													' and 11 with column 0 = 11 leave vI28 = 5, and when
													' both links are equal the first test wins. The
													' leftover must fail fAdvantage_prize_4Z for the
													' chain to succeed.
													vFlagAdvantageToThree_1x2 = 0
													If vFlagAdvantageToThree_1x2 = 0 Then
														If vPositionDouble1V3 = vI20 Then
															vI28 = vI22
															vFlagAdvantageToThree_1x2 = 1
														End If
													End If
													If vFlagAdvantageToThree_1x2 = 0 Then
														If vPositionDouble1V3 = vI22 Then
															vI28 = vI20
															vFlagAdvantageToThree_1x2 = 1
														End If
													End If
													If (vFlagAdvantageToThree_1x2 = 1) Then
														If Not myGlobalData.f2.fAdvantage_prize_4Z(vI28) Then
															' The answer is the outer row's column 0, not the
															' matched link, and Return ends all four loops at
															' the first success.
															myGlobalData.vPozicIgrok = vPositionDouble1
															vFlag3 = 1
															Return
														End If
													End If
												End If
											End If
										Next vI14
									End If
								End If
							End If
						Next vI16
					End If
				Next vI15
			End If
		Next vI13
	End Sub
End Class
