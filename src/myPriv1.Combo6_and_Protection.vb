' Searches shared position tables for one move and stores it in vPozicIgrok. Each Sub scans its
' tables row by row, using the vNum counts as row limits, and stops at the first pattern it
' accepts, so earlier rows win. On success it sets vPozicIgrok and sets vFlag3 to 1; if nothing is
' accepted, neither field is touched. vCountS and several vPos and loop variables are class
' fields, so these Subs overwrite them. The Combo6 routines look for two rows for different cells
' of one four-cell group that share a cell value; the other Subs need a vPozicProtivnik30 cell to
' show up again in the listed tables.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	
	'--------------------------------------------------------Combo6-------------------------------
	Private Sub fProtection_Combo6()
		' Each vPozicProtivnik13 row gives a group of four cells, columns 0, 3, 4 and 5. That row
		' is accepted only after three stages: a vPozicProtivnik30 link, two screened
		' vPozicProtivnik20 cells A and B, and two linked vPozicProtivnik15 rows. The move is
		' column 0 of the linked vPozicProtivnik30 row, not a cell of the group.
		Dim vPos0 As Integer
		Dim vPos1, vPos2, vPos3, vPos4, vPos5, vPos6, vPos7, vPos8, vPos8_1 As Integer
		Dim vPos9, vPos10, vPos11, vPos12, vPos13, vPos14, vPos15, vPos16, vPos17 As Integer
		Dim vPos18, vFlag1, vPos8_2 As Integer
		Dim vFlag2 As Integer
		Dim I, J, K As Integer
		
		vFlag1 = 0 'La mort ca passe ou ca... La mort ca passe pas ou ca
		'On cherche une minus 1 qui fait la meme minus 2 qu'une autre MINUS 1...
		For I = 0 To vNumPozicProtivnik13 - 1
			vPos3 = vPozicProtivnik13(I, 0)
			vPos9 = vPozicProtivnik13(I, 3)
			vPos11 = vPozicProtivnik13(I, 4)
			vPos13 = vPozicProtivnik13(I, 5)
			' The flag is reset for each group so a link found for the previous row cannot carry
			' over. Column 1 of each vPozicProtivnik30 row is tested before column 2, and the
			' first hit ends the scan.
			vFlag1 = 0
			For J = 0 To vNumPozicProtivnik30 - 1
				vPos8 = vPozicProtivnik30(J, 1)
				Select Case vPos8
					Case vPos3, vPos9, vPos11, vPos13
						vPos1 = vPozicProtivnik30(J, 0)
						vPos8_1 = vPozicProtivnik30(J, 1)
						vFlag1 = 1
						Exit For
				End Select
				vPos8 = vPozicProtivnik30(J, 2)
				Select Case vPos8
					Case vPos3, vPos9, vPos11, vPos13
						vPos1 = vPozicProtivnik30(J, 0)
						vPos8_1 = vPozicProtivnik30(J, 2)
						vFlag1 = 1
						Exit For
				End Select
			Next J
			'*****************
			If vFlag1 = 0 Then GoTo NextCikl
			'*****************
			vPos4 = -1
			vPos10 = -1
			' vCountS counts the accepted vPozicProtivnik20 rows and stops at 2.
			vCountS = 0
			vFlag2 = 0
			For J = 0 To vNumPozicProtivnik20 - 1
				vPos7 = vPozicProtivnik20(J, 0)
				' Once A is stored in vPos4, later rows that repeat A are skipped, so B is always
				' a different cell. Before A is found, the -1 sentinel skips only rows whose
				' column 0 is -1.
				If vPos7 <> vPos4 Then
					vPos12 = vPos7
					Select Case vPos12
						Case vPos3, vPos9, vPos11, vPos13
							vPos8_2 = vPozicProtivnik20(J, 1)
							If f2.fAdvantage_prize_4Z(vPos8_2) = False Then 'NOT 00W
								vCountS = vCountS + 1
								' vFlag2 requires A or B to be the cell linked from
								' vPozicProtivnik30. A link in a row after the second accepted row
								' is never seen, because the loop exits at B.
								If vPos7 = vPos8_1 Then vFlag2 = 1
								If vCountS = 1 Then vPos4 = vPos7 'A
								If vCountS = 2 Then
									vPos10 = vPos7 'B
									Exit For
								End If
							End If
					End Select
				End If
			Next J
			'*****************Ok!
			If (vCountS < 2) Or (vFlag2 = 0) Then GoTo NextCikl
			'*****************Ok!!
			For J = 0 To vNumPozicProtivnik15 - 1
				' vPos0 is set again for each row so that the inner loop excludes only the current
				' row's own cell.
				vPos0 = -1
				vPos7 = vPozicProtivnik15(J, 0)
				If (vPos7 = vPos4) Or (vPos7 = vPos10) Then
					vPos0 = vPos7
					vPos8_2 = vPozicProtivnik15(J, 1)
					vPos16 = vPozicProtivnik15(J, 2)
					vPos18 = vPozicProtivnik15(J, 6)
					vPos17 = vPozicProtivnik15(J, 7)
					' All four of columns 1, 2, 6 and 7 must return False. Because And is used
					' rather than AndAlso, every call runs even after one returns True.
					If (f2.fAdvantage_prize_4Z(vPos8_2) = False) And (f2.fAdvantage_prize_4Z(vPos16) = False) And (f2.fAdvantage_prize_4Z(vPos18) = False) And (f2.fAdvantage_prize_4Z(vPos17) = False) Then
						' The second row can belong to any other cell of the group, including the
						' other of A and B.
						For K = 0 To vNumPozicProtivnik15 - 1
							vPos7 = vPozicProtivnik15(K, 0)
							If vPos7 <> vPos0 Then
								vPos12 = vPos7
								Select Case vPos12
									Case vPos3, vPos9, vPos11, vPos13
										vPos14 = vPozicProtivnik15(K, 1)
										vPos15 = vPozicProtivnik15(K, 2)
										vPos2 = vPozicProtivnik15(K, 6)
										vPos5 = vPozicProtivnik15(K, 7)
										If (f2.fAdvantage_prize_4Z(vPos14) = False) And (f2.fAdvantage_prize_4Z(vPos15) = False) And (f2.fAdvantage_prize_4Z(vPos2) = False) And (f2.fAdvantage_prize_4Z(vPos5) = False) Then
											
											' Only columns 1 and 2 of the two rows are compared;
											' columns 6 and 7 are used only in the f2 screening.
											vFlag1 = 0
											If vFlag1 = 0 Then
												vPos6 = vPos8_2
												If (vPos6 = vPos14) Or (vPos6 = vPos15) Then vFlag1 = 1 'A
											End If
											If vFlag1 = 0 Then
												vPos6 = vPos16
												If (vPos6 = vPos14) Or (vPos6 = vPos15) Then vFlag1 = 1 'A
											End If
											' Traced example: group {5, 6, 7, 8};
											' vPozicProtivnik30 row (40, 9, 7) links on 7;
											' vPozicProtivnik20 gives A = 6 and B = 7, which sets
											' vFlag2; J row (6, 11, 12, …) and K row (8, 12, 13,
											' …) share 12, so vPozicIgrok becomes 40.
											If vFlag1 = 1 Then
												vPozicIgrok = vPos1
												vFlag3 = 1
												Return
											End If
										End If
								End Select
							End If
						Next K
					End If
				End If
			Next J
NextCikl: 
		Next I
	End Sub
	''' <summary>
	''' Runs the same group, A/B and shared-cell search without the vPozicProtivnik30 link or the
	''' vFlag2 condition. n = 2 uses the vPozicIgrok tables with f2.fAdvantage_loss, n = 1 uses the
	''' vPozicProtivnik tables with f2.fAdvantage_prize_4Z, and any other n does nothing.
	''' </summary>
	Private Sub fCombo6(ByVal n As Integer)
		Dim vFlag1, vPos0, vPos1, vPos2, vPos3, vPos4, vPos5, vPos6, vPos7, vPos8 As Integer
		Dim vPos9, vPos10, vPos11, vPos12, vPos13, vPos14, vPos15, vPos16, vPos17 As Integer
		Dim vPos18, vFlag2, vPos8_2 As Integer
		Dim I, J, K As Integer
		
		If n = 2 Then
			vFlag1 = 0 'La mort ca passe ou ca... La mort ca passe pas ou ca
			'On cherche une minus 1 qui fait la meme minus 2 qu'une autre MINUS 1...
			For I = 0 To vNumPozicIgrok13 - 1
				vPos1 = vPozicIgrok13(I, 0)
				vPos7 = vPozicIgrok13(I, 3)
				vPos9 = vPozicIgrok13(I, 4)
				vPos11 = vPozicIgrok13(I, 5)
				' vPos3 and vPos4 hold A and B, with -1 meaning not yet found.
				vPos3 = -1
				vPos4 = -1
				vCountS = 0
				For J = 0 To vNumPozicIgrok20 - 1
					vPos2 = vPozicIgrok20(J, 0)
					If vPos2 <> vPos3 Then
						vPos6 = vPos2
						Select Case vPos6
							Case vPos1, vPos7, vPos9, vPos11
								vPos5 = vPozicIgrok20(J, 1)
								If f2.fAdvantage_loss(vPos5) = False Then
									vCountS = vCountS + 1
									If vCountS = 1 Then vPos3 = vPos2 'A
									If vCountS = 2 Then
										vPos4 = vPos2 'B
										Exit For
									End If
								End If
						End Select
					End If
				Next J
				'*****************Ok!
				If vCountS < 2 Then GoTo NextCikl
				'*****************Ok!!
				For J = 0 To vNumPozicIgrok15 - 1
					' vPos8 holds the J row's cell, which is A or B. It is the move stored on
					' success, and the inner loop skips rows for that same cell.
					vPos8 = -1
					vPos2 = vPozicIgrok15(J, 0)
					If (vPos2 = vPos3) Or (vPos2 = vPos4) Then
						vPos8 = vPos2
						vPos5 = vPozicIgrok15(J, 1)
						vPos13 = vPozicIgrok15(J, 2)
						vPos15 = vPozicIgrok15(J, 6)
						vPos14 = vPozicIgrok15(J, 7)
						If (f2.fAdvantage_loss(vPos5) = False) And (f2.fAdvantage_loss(vPos13) = False) And (f2.fAdvantage_loss(vPos15) = False) And (f2.fAdvantage_loss(vPos14) = False) Then
							For K = 0 To vNumPozicIgrok15 - 1
								vPos2 = vPozicIgrok15(K, 0)
								If vPos2 <> vPos8 Then
									vPos6 = vPos2
									Select Case vPos6
										Case vPos1, vPos7, vPos9, vPos11
											vPos12 = vPozicIgrok15(K, 1)
											vPos17 = vPozicIgrok15(K, 2)
											vPos16 = vPozicIgrok15(K, 6)
											vPos18 = vPozicIgrok15(K, 7)
											If (f2.fAdvantage_loss(vPos12) = False) And (f2.fAdvantage_loss(vPos17) = False) And (f2.fAdvantage_loss(vPos16) = False) And (f2.fAdvantage_loss(vPos18) = False) Then
												
												vFlag1 = 0
												If vFlag1 = 0 Then
													' Example: J row (3, 20, 21, …) and K row (9, 21,
													' 30, …), with 9 in the group. 20 matches neither 21
													' nor 30, then 21 matches 21, so vPozicIgrok becomes
													' 3.
													vPos10 = vPos5
													If (vPos10 = vPos12) Or (vPos10 = vPos17) Then vFlag1 = 1
												End If
												If vFlag1 = 0 Then
													vPos10 = vPos13 'X
													If (vPos10 = vPos12) Or (vPos10 = vPos17) Then vFlag1 = 1
												End If
												If vFlag1 = 1 Then 'B то что нужно!!!
													vPozicIgrok = vPos8
													vFlag3 = 1
													Return
												End If
											End If
									End Select
								End If
							Next K
						End If
					End If
				Next J
NextCikl: 
			Next I
		End If
		
		' Only one branch can run per call, because n is tested against distinct values.
		If n = 1 Then
			vFlag1 = 0 'La mort ca passe ou ca... La mort ca passe pas ou ca
			'On cherche une minus 1 qui fait la meme minus 2 qu'une autre MINUS 1...
			For I = 0 To vNumPozicProtivnik13 - 1
				vPos1 = vPozicProtivnik13(I, 0)
				vPos7 = vPozicProtivnik13(I, 3)
				vPos9 = vPozicProtivnik13(I, 4)
				vPos11 = vPozicProtivnik13(I, 5)
				vPos3 = -1
				vPos4 = -1
				vCountS = 0
				' This branch matches the n = 2 branch line for line, except for the tables and
				' the f2 check.
				For J = 0 To vNumPozicProtivnik20 - 1
					vPos2 = vPozicProtivnik20(J, 0)
					If vPos2 <> vPos3 Then
						vPos6 = vPos2
						Select Case vPos6
							Case vPos1, vPos7, vPos9, vPos11
								vPos5 = vPozicProtivnik20(J, 1)
								If f2.fAdvantage_prize_4Z(vPos5) = False Then
									vCountS = vCountS + 1
									If vCountS = 1 Then vPos3 = vPos2 'A
									If vCountS = 2 Then
										vPos4 = vPos2 'B
										Exit For
									End If
								End If
						End Select
					End If
				Next J
				'*****************Ok!
				If vCountS < 2 Then GoTo NextCikl1
				'*****************Ok!!
				For J = 0 To vNumPozicProtivnik15 - 1
					vPos8 = -1
					vPos2 = vPozicProtivnik15(J, 0)
					If (vPos2 = vPos3) Or (vPos2 = vPos4) Then
						vPos8 = vPos2
						vPos5 = vPozicProtivnik15(J, 1)
						vPos13 = vPozicProtivnik15(J, 2)
						vPos15 = vPozicProtivnik15(J, 6)
						vPos14 = vPozicProtivnik15(J, 7)
						If (f2.fAdvantage_prize_4Z(vPos5) = False) And (f2.fAdvantage_prize_4Z(vPos13) = False) And (f2.fAdvantage_prize_4Z(vPos15) = False) And (f2.fAdvantage_prize_4Z(vPos14) = False) Then
							For K = 0 To vNumPozicProtivnik15 - 1
								vPos2 = vPozicProtivnik15(K, 0)
								If vPos2 <> vPos8 Then
									vPos6 = vPos2
									Select Case vPos6
										Case vPos1, vPos7, vPos9, vPos11
											vPos12 = vPozicProtivnik15(K, 1)
											vPos17 = vPozicProtivnik15(K, 2)
											vPos16 = vPozicProtivnik15(K, 6)
											vPos18 = vPozicProtivnik15(K, 7)
											If (f2.fAdvantage_prize_4Z(vPos12) = False) And (f2.fAdvantage_prize_4Z(vPos17) = False) And (f2.fAdvantage_prize_4Z(vPos16) = False) And (f2.fAdvantage_prize_4Z(vPos18) = False) Then
												
												vFlag1 = 0
												If vFlag1 = 0 Then
													vPos10 = vPos5
													If (vPos10 = vPos12) Or (vPos10 = vPos17) Then vFlag1 = 1
												End If
												If vFlag1 = 0 Then
													vPos10 = vPos13 'X
													If (vPos10 = vPos12) Or (vPos10 = vPos17) Then vFlag1 = 1
												End If
												If vFlag1 = 1 Then 'B то что нужно!!!
													vPozicIgrok = vPos8
													vFlag3 = 1
													Return
												End If
											End If
									End Select
								End If
							Next K
						End If
					End If
				Next J
NextCikl1: 
			Next I
		End If
	End Sub
	''' <summary>
	''' Runs only when Igrok is "+". Picks the first vPozicProtivnik30 column-0 cell that also
	''' appears in vPozicProtivnik3 and for which f2.fNotToLoseAdvantage(cell, -1, -1, 0) returns
	''' True.
	''' </summary>
	Private Sub fProtection_4_FineTuning()
		Dim vPos0 As Integer
		Dim I, J, K As Integer
		
		If Igrok = "+" Then
			' vvi, vvj, vPos1 and vPos1_1 are declared outside this Sub, so they keep their last
			' values after it returns.
			For vvi = 0 To vNumPozicProtivnik30 - 1
				vPos1 = vPozicProtivnik30(vvi, 0)
				For vvj = 0 To vNumPozicProtivnik3 - 1
					vPos1_1 = vPozicProtivnik3(vvj)
					If vPos1_1 = vPos1 Then 'Yes
						' The call runs once for each matching entry, so a cell listed twice in
						' vPozicProtivnik3 is tested twice with the same arguments.
						If f2.fNotToLoseAdvantage(vPos1, -1, -1, 0) Then 'no one combination
							vPozicIgrok = vPos1
							vFlag3 = 1
							Return
						End If
					End If
				Next vvj
			Next vvi
		End If
		
		
	End Sub
	''' <summary>
	''' Picks the first vPozicProtivnik30 cell that appears as column 0 of a vPozicProtivnik24 row
	''' whose column 1 is listed in vPozicProtivnik1.
	''' </summary>
	Private Sub fProtection_4_3_4Z()
		Dim vFlag1, vPos0, vPos2, vPos1_4Z As Integer
		Dim I, J, K As Integer
		
		For I = 0 To vNumPozicProtivnik30 - 1
			vPos1 = vPozicProtivnik30(I, 0)
			For J = 0 To vNumPozicProtivnik24 - 1
				vPos1_1 = vPozicProtivnik24(J, 0)
				vPos2 = vPos1_1
				If vPos2 = vPos1 Then 'Yes
					' Every vPozicProtivnik24 row for the cell is tried. Example: for cell 14 with
					' rows (14, 3) and (14, 8), and 8 in vPozicProtivnik1, the first row fails and
					' the second succeeds, so vPozicIgrok becomes 14.
					vPos1_4Z = vPozicProtivnik24(J, 1)
					For K = 0 To vNumPozicProtivnik1 - 1
						vPos1_1 = vPozicProtivnik1(K)
						vPos2 = vPos1_1
						If vPos2 = vPos1_4Z Then
							vPozicIgrok = vPos1
							vFlag3 = 1
							Return
						End If
					Next K
				End If
			Next J
		Next I
	End Sub
	''' <summary>
	''' A vPozicProtivnik13 row qualifies when its column 1 equals one of columns 3 to 5; the other
	''' two of those columns become vPos4_2 and vPos5_2. The vPozicProtivnik30 cell must equal one
	''' of those two cells, column 0 or column 1 of the row. A value from the two cells and column 0
	''' must then be in vPozicProtivnik2, and a different value from the same three must be in
	''' vPozicProtivnik3.
	''' </summary>
	Private Sub fProtection_4_1B_FineTuning_3()
		' vPos1_1 is declared here and hides the class field of that name; vPos1 is still the
		' shared field.
		Dim vFlag1, vPos0, vPos2, vPos1_1, vPos2_1, vPos3_1 As Integer
		Dim vPos1_2, vPos2_2, vPos3_2, vPos4_2, vPos5_2, vPos6_2, vPos2_3 As Integer
		Dim I, J, K As Integer
		
		For I = 0 To vNumPozicProtivnik30 - 1
			vPos1 = vPozicProtivnik30(I, 0)
			For J = 0 To vNumPozicProtivnik13 - 1
				vPos2 = vPozicProtivnik13(J, 3)
				vPos3_1 = vPozicProtivnik13(J, 4)
				vPos1_1 = vPozicProtivnik13(J, 5)
				vPos2_1 = vPozicProtivnik13(J, 1)
				' If columns 3 to 5 repeat a value, the first matching Case decides which two
				' cells remain.
				Select Case vPos2_1
					Case vPos2
						vPos4_2 = vPos3_1
						vPos5_2 = vPos1_1
					Case vPos3_1
						vPos4_2 = vPos2
						vPos5_2 = vPos1_1
					Case vPos1_1
						vPos4_2 = vPos2
						vPos5_2 = vPos3_1
					Case Else
						GoTo SkipThis2
				End Select
				vPos0 = vPozicProtivnik13(J, 0)
				
				vFlag1 = 0
				Select Case vPos1
					Case vPos4_2, vPos5_2, vPos0, vPos2_1
						vFlag1 = 1
				End Select
				If vFlag1 = 0 Then GoTo SkipThis2
				
				vCountS = 0
				' vPos3_1 is reused: its column-4 value has already been copied, so from here it
				' holds the value found in vPozicProtivnik2.
				vPos3_1 = -1
				For K = 0 To vNumPozicProtivnik2 - 1
					vPos2 = vPozicProtivnik2(K)
					Select Case vPos2
						Case vPos4_2, vPos5_2, vPos0
							vCountS = vCountS + 1
							vPos3_1 = vPos2
							Exit For
					End Select
				Next K
				If vCountS = 0 Then GoTo SkipThis2 'No
				
				'Yes
				For K = 0 To vNumPozicProtivnik3 - 1
					vPos2 = vPozicProtivnik3(K)
					' Skipping the value already found in vPozicProtivnik2 forces a second,
					' different value to come from vPozicProtivnik3.
					If vPos2 = vPos3_1 Then GoTo SkipThis3
					Select Case vPos2
						Case vPos4_2, vPos5_2, vPos0
							vCountS = vCountS + 1
							' Example: column 0 = 10, column 1 = 21, columns 3 to 5 = 20, 21, 22.
							' This leaves 20 and 22, and a cell of 22 passes. vPozicProtivnik2
							' yields 10; vPozicProtivnik3 holding 10 then 20 skips 10 and accepts
							' 20, so the move is 22.
							vPozicIgrok = vPos1
							vFlag3 = 1
							Return
					End Select
SkipThis3: 
				Next K
SkipThis2: 
			Next J
		Next I
	End Sub
End Class
