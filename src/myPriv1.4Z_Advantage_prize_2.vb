' Three private subs of the partial class myPriv1 search the position tables held in myGlobalData
' for one position to pick, and stop at the first hit. Each table is a two-dimensional Integer
' array whose rows are keyed by column 0, and its matching vNum field gives the number of rows
' scanned. The subs pair rows of one table that share column 0 but differ in column 3, and screen
' related positions through fAdvantage_loss, fAdvantage_prize, fNotToLoseAdvantage and similar
' calls on myGlobalData.f2. On success a sub writes the chosen position to
' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. When no row qualifies, neither value is
' touched, so any value left by an earlier call stays in place.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1


	''' <summary>
	''' Chooses a column-0 position of vPozicProtivnik15 that is keyed there by at least two rows
	''' with different column 3, that keys a vPozicIgrok15 row whose columns 0, 1, 2, 6 and 7 all
	''' give fAdvantage_loss False, and that keys at least one row of vPozicProtivnik27.
	''' </summary>
	Private Sub f2_2_3Z_Overlapping()


		Dim k, kT, kIg, kProt As Integer
		Dim vPos1 As Integer
		Dim vPozProtivn1G, vPozProtivn1G_1, vPozProtivn2G_1, vPozProtivn2G_1_1, vPozProtivn2G_2 As Integer
		Dim vPozProtivn15_1, vPozProtivn15_2, vPozProtivn15_3, vPozProtivn15_4 As Integer
		Dim vPozProtivn15b_1, vPozProtivn15b_2, vPozProtivn15b_3, vPozProtivn15b_4 As Integer
		Dim vPozProtivn27_1, vPozProtivn27_2, vPozProtivn27_3, vPozProtivn27_4, vPozProtivn27_5 As Integer
		Dim vPozIgrok15_1, vPozIgrok15_2, vPozIgrok15_3, vPozIgrok15_4, vPozIgrok15_5 As Integer


		' Rows are visited in table order, so the position of the earliest k that passes every
		' test wins. With a count of 0 the body never runs and nothing is set.
		For k = 0 To myGlobalData.vNumPozicProtivnik15 - 1
			'           imaju i3 klona, a 1-n nema

            vPozProtivn1G = myGlobalData.vPozicProtivnik15(k, 0) 'gornja Karta-n
            vPozProtivn15_1 = myGlobalData.vPozicProtivnik15(k, 1) 'donja lijeva Karta-n
            vPozProtivn15_2 = myGlobalData.vPozicProtivnik15(k, 2) 'donja lijeva Karta-n
            vPozProtivn15_3 = myGlobalData.vPozicProtivnik15(k, 6) 'donja desna Karta-n
            vPozProtivn15_4 = myGlobalData.vPozicProtivnik15(k, 7) 'donja desna Karta-n
            ' Column 3 is the value compared across rows that share column 0, and it is what tells
            ' two such rows apart.
            vPozProtivn2G_1 = myGlobalData.vPozicProtivnik15(k, 3) 'PTk1

            ' The same table is scanned again, including row k itself. Row k is filtered out by
            ' the column-3 test below, because its column 3 equals vPozProtivn2G_1.
            For kT = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                vPos1 = myGlobalData.vPozicProtivnik15(kT, 0)
                Select Case vPos1
                    Case vPozProtivn1G 'gornja Karta-n
                        vPozProtivn1G_1 = myGlobalData.vPozicProtivnik15(kT, 0) 'gornja Karta-n
                        vPozProtivn15b_1 = myGlobalData.vPozicProtivnik15(kT, 1) 'donja lijeva Karta-n
                        vPozProtivn15b_2 = myGlobalData.vPozicProtivnik15(kT, 2) 'donja lijeva Karta-n
                        vPozProtivn15b_3 = myGlobalData.vPozicProtivnik15(kT, 6) 'donja desna Karta-n
                        vPozProtivn15b_4 = myGlobalData.vPozicProtivnik15(kT, 7) 'donja desna Karta-n
                        vPozProtivn2G_1_1 = myGlobalData.vPozicProtivnik15(kT, 3)

                        ' Example: rows (col0 12, col3 5) and (col0 12, col3 8) pass as a pair. A
                        ' position keyed by only one row, or by rows that all hold col3 5, never
                        ' gets past here. Each qualifying pair is met in both orders, but the
                        ' first one returns.
                        If vPozProtivn2G_1 <> vPozProtivn2G_1_1 Then
                            ' Column 0 of the matching vPozicIgrok15 row equals vPozProtivn1G, so
                            ' the first fAdvantage_loss call below checks the chosen position
                            ' itself.
                            For kIg = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                vPos1 = myGlobalData.vPozicIgrok15(kIg, 0) 'gornja Karta-n+1
                                Select Case vPos1
                                    Case vPozProtivn1G 'gornja Karta-n
                                        vPozIgrok15_1 = myGlobalData.vPozicIgrok15(kIg, 0) 'gornja Karta-n
                                        vPozIgrok15_2 = myGlobalData.vPozicIgrok15(kIg, 1) 'donja lijeva Karta-n
                                        vPozIgrok15_3 = myGlobalData.vPozicIgrok15(kIg, 2) 'donja lijeva Karta-n
                                        vPozIgrok15_4 = myGlobalData.vPozicIgrok15(kIg, 6) 'donja desna Karta-n
                                        vPozIgrok15_5 = myGlobalData.vPozicIgrok15(kIg, 7) 'donja desna Karta-n
                                        vPozProtivn2G_2 = myGlobalData.vPozicIgrok15(kIg, 3)
                                        ' And evaluates every call even after one returns True,
                                        ' and AndAlso would skip the later calls if
                                        ' fAdvantage_loss has side effects. Column 2 is tested
                                        ' just below.
                                        If (myGlobalData.f2.fAdvantage_loss(vPozIgrok15_1) = False) And (myGlobalData.f2.fAdvantage_loss(vPozIgrok15_2) = False) And (myGlobalData.f2.fAdvantage_loss(vPozIgrok15_4) = False) And (myGlobalData.f2.fAdvantage_loss(vPozIgrok15_5) = False) Then
                                            ' This is reached only when the four calls above all
                                            ' returned False. A True here just moves on to the
                                            ' next vPozicIgrok15 row.
                                            If myGlobalData.f2.fAdvantage_loss(vPozIgrok15_3) = False Then
                                                ' Only the presence of a vPozicProtivnik27 row keyed
                                                ' by the same position decides the outcome. The five
                                                ' column values read from that row enter no test.
                                                For kProt = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                    vPos1 = myGlobalData.vPozicProtivnik27(kProt, 0)
                                                    Select Case vPos1
                                                        Case vPozProtivn1G 'gornja Karta-n
                                                            vPozProtivn27_1 = myGlobalData.vPozicProtivnik27(kProt, 0) 'gornja Karta-n
                                                            vPozProtivn27_2 = myGlobalData.vPozicProtivnik27(kProt, 1) 'donja lijeva Karta-n
                                                            vPozProtivn27_3 = myGlobalData.vPozicProtivnik27(kProt, 2) 'donja lijeva Karta-n
                                                            vPozProtivn27_4 = myGlobalData.vPozicProtivnik27(kProt, 3) 'donja desna Karta-n
                                                            vPozProtivn27_5 = myGlobalData.vPozicProtivnik27(kProt, 4) 'donja desna Karta-n
                                                            If 1 = 1 Then
                                                                ' Because the sub writes the result and returns at
                                                                ' once, later candidates are never examined, and the
                                                                ' order of rows in the tables decides which position
                                                                ' is chosen.
                                                                myGlobalData.vPozicIgrok = vPozProtivn1G
                                                                vFlag3 = 1
                                                                Return
                                                            End If
                                                    End Select
                                                Next kProt
                                            End If
                                        End If
                                End Select
                            Next kIg
                        End If 'vPozProtivn2G_1 <> vPozProtivn2G_1_1
                End Select 'vPos1
            Next kT
        Next k

    End Sub


	''' <summary>
	''' Scans vPozicIgrok20 and chooses the column-0 position of the first row whose column-1
	''' position is blocked neither by vPozicProtivnik24 nor by a qualifying pair in
	''' vPozicProtivnik15. A vPozicIgrok15 row keyed by that column-0 position must also pass the
	''' fNotToLoseAdvantage and fCheck_Double_FineTuning tests.
	''' </summary>
	Private Sub f4Z_Advantage_prize_2()

        Dim k, kT, kT1 As Integer
        Dim vPozIgrok20_1, vPozIgrok20_1_1, vPozIgrok20_3, vPozIgrok20_4, vPozIgrok20_5 As Integer
        Dim vPosProtivn24_1, vPosProtivn24_2, vPosProtivn15_1, vPosProtivn15_2 As Integer
        Dim vPozIgrok15_1, vPozIgrok15_2, vPozIgrok15_3, vPozIgrok15_4 As Integer
        Dim vPozIgrok15_1_1, vPozIgrok15_2_2, vPozIgrok15_3_2, vPozIgrok15_4_2, vPozIgrok15_5_2 As Integer
        Dim vPosProtivn15_1_1, vPosProtivn15_2_2 As Integer
        Dim fCheck As Integer

        For k = 0 To myGlobalData.vNumPozicIgrok20 - 1
            vPozIgrok20_1 = myGlobalData.vPozicIgrok20(k, 0) 'dolje
            vPozIgrok20_1_1 = myGlobalData.vPozicIgrok20(k, 1) 'gore lijevo dvije
            vPozIgrok20_3 = myGlobalData.vPozicIgrok20(k, 3) 'gore desno dvije
            vPozIgrok20_4 = myGlobalData.vPozicIgrok20(k, 4) 'gore lijevo dvije
            vPozIgrok20_5 = myGlobalData.vPozicIgrok20(k, 5) 'gore desno dvije


            ' fCheck is reset for each vPozicIgrok20 row. A value of 1 marks the row as blocked,
            ' and 0 lets it reach the final search.
            fCheck = 0
            ' The row is blocked when its column 1 equals column 4 or 5 of any vPozicProtivnik24
            ' row. Exit For leaves only this kT loop, so the vPozicProtivnik15 scan still runs
            ' when fCheck is already 1.
            For kT = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                vPosProtivn24_1 = myGlobalData.vPozicProtivnik24(kT, 4) 'gore lijevo dvije
                vPosProtivn24_2 = myGlobalData.vPozicProtivnik24(kT, 5) 'gore desno dvije
                Select Case vPozIgrok20_1_1
                    Case vPosProtivn24_1, vPosProtivn24_2 'gore
                        fCheck = 1
                        Exit For
                End Select
            Next kT
            ' Second blocking test: the column-1 position is keyed in vPozicProtivnik15 by two
            ' rows with different column 3, and each of those rows has columns 1, 2, 6 and 7 all
            ' False under fAdvantage_prize with arguments -1, -1, 1.
            For kT = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                ' myGlobalData.vPos1_1 serves as scratch here, so this sub overwrites that shared
                ' field and leaves the last compared key in it.
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(kT, 0)
                Select Case myGlobalData.vPos1_1
                    Case vPozIgrok20_1_1 'gore
                        vPosProtivn15_1 = myGlobalData.vPozicProtivnik15(kT, 0)
                        ' Despite their Igrok names, these four values come from the
                        ' vPozicProtivnik15 row.
                        vPozIgrok15_1 = myGlobalData.vPozicProtivnik15(kT, 1) 'dolje lijeva
                        vPozIgrok15_2 = myGlobalData.vPozicProtivnik15(kT, 2) 'dolje desno
                        vPozIgrok15_3 = myGlobalData.vPozicProtivnik15(kT, 6) 'gore lijevo dvije
                        vPozIgrok15_4 = myGlobalData.vPozicProtivnik15(kT, 7) 'gore desno dvije
                        vPosProtivn15_2 = myGlobalData.vPozicProtivnik15(kT, 3)
                        If ((myGlobalData.f2.fAdvantage_prize(vPozIgrok15_1, -1, -1, 1) = False)) And (myGlobalData.f2.fAdvantage_prize(vPozIgrok15_2, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPozIgrok15_3, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPozIgrok15_4, -1, -1, 1) = False) Then
                            ' This is a second pass over the same table. The row matched by kT is
                            ' rejected again by the column-3 comparison, since its column 3 equals
                            ' vPosProtivn15_2.
                            For kT1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(kT1, 0)
                                Select Case myGlobalData.vPos1_1
                                    Case vPozIgrok20_1_1 'gore
                                        vPozIgrok15_1_1 = myGlobalData.vPozicProtivnik15(kT1, 0) 'gore
                                        vPozIgrok15_2_2 = myGlobalData.vPozicProtivnik15(kT1, 1) 'dolje lijeva
                                        vPozIgrok15_3_2 = myGlobalData.vPozicProtivnik15(kT1, 2) 'dolje desna na vratima
                                        vPozIgrok15_4_2 = myGlobalData.vPozicProtivnik15(kT1, 6) 'gore lijevo dvije
                                        vPozIgrok15_5_2 = myGlobalData.vPozicProtivnik15(kT1, 7) 'gore desno dvije
                                        vPosProtivn15_1_1 = myGlobalData.vPozicProtivnik15(kT1, 3)
                                        ' Column 0 of this row is not passed to fAdvantage_prize,
                                        ' unlike columns 1, 2, 6 and 7.
                                        If (vPosProtivn15_1_1 <> vPosProtivn15_2) And (myGlobalData.f2.fAdvantage_prize(vPozIgrok15_2_2, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPozIgrok15_3_2, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPozIgrok15_4_2, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPozIgrok15_5_2, -1, -1, 1) = False) Then
                                            fCheck = 1
                                            ' Jumps out of both the kT1 and kT loops at once. The
                                            ' label sits inside the k loop, so the next
                                            ' vPozicIgrok20 row is still processed.
                                            GoTo lblCheckDone
                                        End If
                                End Select
                            Next kT1
                        End If
                End Select
            Next kT
lblCheckDone:
            ' Example: if column 1 of the current vPozicIgrok20 row is 30 and some
            ' vPozicProtivnik24 row holds 30 in column 5, fCheck is 1 and this row is skipped even
            ' when every later test would pass.
            If fCheck = 0 Then
                If 1 = 1 Then
                    ' Looks up vPozicIgrok15 rows keyed by column 0 of the vPozicIgrok20 row, not
                    ' by the column 1 used in the blocking tests above.
                    For kT = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(kT, 0)
                        Select Case myGlobalData.vPos1_1
                            Case vPozIgrok20_1 'gore lijeva
                                vPozIgrok15_1_1 = myGlobalData.vPozicIgrok15(kT, 0) 'gore
                                vPozIgrok15_2_2 = myGlobalData.vPozicIgrok15(kT, 1) 'dolje lijeva
                                vPozIgrok15_3_2 = myGlobalData.vPozicIgrok15(kT, 2) 'dolje desna na vratima
                                vPozIgrok15_4_2 = myGlobalData.vPozicIgrok15(kT, 6) 'gore lijevo dvije
                                vPozIgrok15_5_2 = myGlobalData.vPozicIgrok15(kT, 7) 'gore desno dvije
                                vPosProtivn15_2_2 = myGlobalData.vPozicIgrok15(kT, 3)
                                ' Passes when all of the following hold. The vPozicIgrok15 row's
                                ' column 3 differs from columns 3, 4 and 5 of the vPozicIgrok20
                                ' row. At least one of its columns 1 and 2 satisfies
                                ' fNotToLoseAdvantage paired with the column-1 position in mode 0.
                                ' fCheck_Double_FineTuning of the column-1 position is False.
                                ' Columns 1 and 2 pass fNotToLoseAdvantage with last argument 2,
                                ' and columns 6 and 7 pass it with 1.
                                If (vPozIgrok20_3 <> vPosProtivn15_2_2) And (vPozIgrok20_4 <> vPosProtivn15_2_2) And (vPozIgrok20_5 <> vPosProtivn15_2_2) And ((myGlobalData.f2.fNotToLoseAdvantage(vPozIgrok20_1_1, -1, vPozIgrok15_2_2, 0)) Or (myGlobalData.f2.fNotToLoseAdvantage(vPozIgrok20_1_1, -1, vPozIgrok15_3_2, 0))) And (myGlobalData.f2.fCheck_Double_FineTuning(vPozIgrok20_1_1, 2) = False) And (myGlobalData.f2.fNotToLoseAdvantage(vPozIgrok15_2_2, -1, -1, 2)) And (myGlobalData.f2.fNotToLoseAdvantage(vPozIgrok15_3_2, -1, -1, 2)) And (myGlobalData.f2.fNotToLoseAdvantage(vPozIgrok15_4_2, -1, -1, 1)) And (myGlobalData.f2.fNotToLoseAdvantage(vPozIgrok15_5_2, -1, -1, 1)) Then
                                    ' The chosen position is the column-0 value of the
                                    ' vPozicIgrok20 row, which is also the key of the
                                    ' vPozicIgrok15 row just tested.
                                    myGlobalData.vPozicIgrok = vPozIgrok20_1
                                    vFlag3 = 1
                                    Return
                                End If
                        End Select
                    Next kT
                End If
            End If
        Next k
    End Sub



	'19.01.2009 - Za Igrok27 i Igrok15
	Private Sub f3_Advantage_prize_21()


		Dim k, kP, kA, kProt As Integer
		Dim vPos1, vPosIgrok As Integer
		Dim vPos4G_1, vPos4G_2, vPos4G As Integer
		Dim vPos1G, vPos1G_1, vPos2G, vPos2G_2 As Integer
		Dim vPos1_1, vPos2_1 As Integer
		Dim vPosIgrok27_1, vPosIgrok27_2, vPosIgrok27_3, vPosIgrok27_4, vPosIgrok27_5 As Integer
		Dim vPosIgrok15_1, vPosIgrok15_2, vPosIgrok15_3, vPosIgrok15_4 As Integer
		Dim vPosIgrok15_1_1, vPosIgrok15_2_1, vPosIgrok15_3_1, vPosIgrok15_4_1 As Integer


		' Chooses the column-0 position of the first vPozicIgrok24 row that passes four gate tests
		' and is keyed in vPozicProtivnik15 by two rows with different column 3, whose columns 1,
		' 2, 6 and 7 all give fAdvantage_prize False. That position must also key a
		' vPozicProtivnik27 row whose columns 3 and 4 differ from both column-3 values.
		For k = 0 To myGlobalData.vNumPozicIgrok24 - 1

			vPos4G_1 = myGlobalData.vPozicIgrok24(k, 1) 'gornja lijeva Karta-n+1
			vPos4G = myGlobalData.vPozicIgrok24(k, 4) 'gornja desna Karta-n+1
			vPos4G_2 = myGlobalData.vPozicIgrok24(k, 5) 'gornja desna Karta-n+1
			vPos1G = myGlobalData.vPozicIgrok24(k, 2) 'gornja desna Karta-n+1
			vPos2G = myGlobalData.vPozicIgrok24(k, 3) 'gornja desna Karta-n+1
			vPosIgrok = myGlobalData.vPozicIgrok24(k, 0) 'gornja Karta-n+1

			' Column 2 is passed as the second argument to the fNotToLoseAdvantage call on each of
			' columns 1, 4 and 5. When any gate fails, no table below is scanned for this row.
			If (myGlobalData.f2.fCourseIsResolved(vPosIgrok, 2)) And (myGlobalData.f2.fNotToLoseAdvantage(vPos4G_1, vPos1G, -1, 1)) And (myGlobalData.f2.fNotToLoseAdvantage(vPos4G, vPos1G, -1, 1)) And (myGlobalData.f2.fNotToLoseAdvantage(vPos4G_2, vPos1G, -1, 1)) Then 'zbraja 4-ke s prvom kartom ,jer postoji manja prva
				For kP = 0 To myGlobalData.vNumPozicProtivnik15 - 1
					vPos1 = myGlobalData.vPozicProtivnik15(kP, 0)
					Select Case vPos1
						Case vPosIgrok
							vPos1G_1 = myGlobalData.vPozicProtivnik15(kP, 0) 'gornja Karta-n
							vPosIgrok15_1 = myGlobalData.vPozicProtivnik15(kP, 1) 'donja lijeva Karta-n
							vPosIgrok15_2 = myGlobalData.vPozicProtivnik15(kP, 2) 'donja lijeva Karta-n
							vPosIgrok15_3 = myGlobalData.vPozicProtivnik15(kP, 6) 'donja desna Karta-n
							vPosIgrok15_4 = myGlobalData.vPozicProtivnik15(kP, 7) 'donja desna Karta-n
							vPos2G_2 = myGlobalData.vPozicProtivnik15(kP, 3)
							' The first row of the pair must have all four columns False. When one
							' is True, the kA search is skipped for that row and kP moves on.
							If (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_1, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_2, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_3, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_4, -1, -1, 1) = False) Then
								' The whole table is scanned again, so kA also meets row kP. The
								' column-3 inequality below rejects that self-pairing.
								For kA = 0 To myGlobalData.vNumPozicProtivnik15 - 1
									vPos1 = myGlobalData.vPozicProtivnik15(kA, 0)
									Select Case vPos1
										Case vPosIgrok
											vPos1_1 = myGlobalData.vPozicProtivnik15(kA, 0)
											vPosIgrok15_1_1 = myGlobalData.vPozicProtivnik15(kA, 1)
											vPosIgrok15_2_1 = myGlobalData.vPozicProtivnik15(kA, 2)
											vPosIgrok15_3_1 = myGlobalData.vPozicProtivnik15(kA, 6) 'donja desna Karta-n
											vPosIgrok15_4_1 = myGlobalData.vPozicProtivnik15(kA, 7) 'donja desna Karta-n
											vPos2_1 = myGlobalData.vPozicProtivnik15(kA, 3)
											If (vPos2G_2 <> vPos2_1) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_1_1, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_2_1, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_3_1, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok15_4_1, -1, -1, 1) = False) Then
												' Example: with pair column-3 values 7 and 9, a
												' vPozicProtivnik27 row keyed by the same position
												' can pass when its columns 3 and 4 hold 3 and 11. A
												' row holding 9 in either column cannot.
												For kProt = 0 To myGlobalData.vNumPozicProtivnik27 - 1
													vPos1 = myGlobalData.vPozicProtivnik27(kProt, 0)
													Select Case vPos1
														Case vPosIgrok
															vPosIgrok27_1 = myGlobalData.vPozicProtivnik27(kProt, 0) 'gornja Karta-n
															vPosIgrok27_2 = myGlobalData.vPozicProtivnik27(kProt, 1) 'donja lijeva Karta-n
															vPosIgrok27_3 = myGlobalData.vPozicProtivnik27(kProt, 2) 'donja lijeva Karta-n
															vPosIgrok27_4 = myGlobalData.vPozicProtivnik27(kProt, 3) 'donja desna Karta-n
															vPosIgrok27_5 = myGlobalData.vPozicProtivnik27(kProt, 4) 'donja desna Karta-n
															' The vPozicProtivnik27 row's own columns 1 and 2
															' must also give fAdvantage_prize False. Its column
															' 0 is the key and is not tested.
															If (vPos2G_2 <> vPos2_1) And (vPos2G_2 <> vPosIgrok27_4) And (vPos2G_2 <> vPosIgrok27_5) And (vPos2_1 <> vPosIgrok27_4) And (vPos2_1 <> vPosIgrok27_5) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok27_2, -1, -1, 1) = False) And (myGlobalData.f2.fAdvantage_prize(vPosIgrok27_3, -1, -1, 1) = False) Then
																' As in the other subs, the first full match sets
																' the result and ends the search. With no match,
																' vPozicIgrok and vFlag3 keep whatever values they
																' had.
																myGlobalData.vPozicIgrok = vPosIgrok
																vFlag3 = 1
																Return
															End If
													End Select
												Next kProt
											End If
									End Select
								Next kA
							End If
					End Select
				Next kP
			End If
		Next k

	End Sub
End Class
