' Searches combinations of rows from three position tables for a pick. On the first combination
' that passes every check, it stores the pick in vPozicIgrok, sets vFlag3 to 1 and returns. With n
' = 2 the outer, middle and inner loops walk vPozicIgrok15, vPozicIgrok26 and vPozicIgrok24. The
' middle and inner rows must take two distinct positions from columns 0 to 2 of the outer row, and
' the pick is then rejected if any row of vPozicProtivnik15 links to it through f2.fPosRoundPos.
' With n = 1 the same search runs over the vPozicProtivnik tables with other f2 tests and scans
' vPozicIgrok15 instead. All tables and their vNum counts must be filled before the call; when
' nothing qualifies, or n is neither 1 nor 2, vPozicIgrok and vFlag3 keep their old values.
Partial Public Class myPriv1

    Private Sub fCombo14(ByVal n As Integer)

        ' In VB.NET every name in each of these Dim lists is an Integer; the j-prefixed locals
        ' hold cell values copied from the tables, and the i-prefixed ones are loop indexes.
        Dim i1, i2, i3 As Integer
        Dim j1, j2, j3, j4, j5, j6 As Integer
        Dim jjj1, jjj2 As Integer
        Dim jj11, jj12, jj13 As Integer
        Dim jj1, jj2, jj3, jj4, jj5, jj6, jj7, jj8, jj9 As Integer
        Dim j11, j12 As Integer
        Dim j41, j42, j43, j44 As Integer
        Dim j211, j212, j213 As Integer
        Dim jj21, jj31, jj51 As Integer
        Dim j52, j53, j62, j63 As Integer
        Dim j21, j31 As Integer
        Dim i11, jjj12 As Integer

        'COMBO 1412

        If n = 2 Then
            'određivanje igrokove dvije karte
            For i1 = 0 To vNumPozicIgrok15 - 1
                ' Columns 0 to 2 of this outer row are the three positions that the later
                ' vPozicIgrok26 and vPozicIgrok24 rows must pick from, while column 3 (j41) and
                ' columns 6 and 7 (j5, jj5) feed the filters further down.
                j1 = vPozicIgrok15(i1, 0)
                jj1 = vPozicIgrok15(i1, 1)
                jjj1 = vPozicIgrok15(i1, 2)
                j5 = vPozicIgrok15(i1, 6)
                jj5 = vPozicIgrok15(i1, 7)
                j41 = vPozicIgrok15(i1, 3)

                'ispitivanje jeli može napraviti protivniku handicap od 4 šlaga!
                If f2.fNotToLoseAdvantage(j5, -1, -1, 2) And f2.fNotToLoseAdvantage(jj5, -1, -1, 2) Then

                    ' vPos2_1 is reset here but is only read inside the vPozicIgrok24 loop, which
                    ' runs only after a passing vPozicIgrok26 row has overwritten it, so the -1 is
                    ' never compared there.
                    vPos2_1 = -1

                    'određivanje karte treće ulice
                    For i2 = 0 To vNumPozicIgrok26 - 1
                        ' vPos1_1 is a class-level field used as scratch, so this method
                        ' overwrites whatever it held before the call.
                        vPos1_1 = vPozicIgrok26(i2, 0)
                        j11 = vPozicIgrok26(i2, 2)

                        'is it fourflush
                        Select Case j11
                            ' Only rows whose column 2 is exactly 1 go on; any other value skips
                            ' the row.
                            Case 1

                                'je li mala karta iz ulice u uporabi
                                Select Case vPos1_1
                                    ' The row's column 0 must equal one of the outer row's three
                                    ' positions; a Case list matches when any of its values is
                                    ' equal.
                                    Case j1, jj1, jjj1

                                        ' The eight cells read here must all make
                                        ' f2.fAdvantage_loss return False in the filter below, and
                                        ' column 1 (jj6) must also differ from all three outer
                                        ' positions, just as column 6 must differ from the outer
                                        ' row's column 3.
                                        jj11 = vPozicIgrok26(i2, 7)
                                        jj21 = vPozicIgrok26(i2, 8)
                                        jj31 = vPozicIgrok26(i2, 9)
                                        jj51 = vPozicIgrok26(i2, 10)

                                        j42 = vPozicIgrok26(i2, 3)
                                        j52 = vPozicIgrok26(i2, 4)
                                        j62 = vPozicIgrok26(i2, 5)

                                        jj6 = vPozicIgrok26(i2, 1)
                                        j6 = vPozicIgrok26(i2, 6)

                                        'ispitivanje da slučajno ove četiri karte nisu handicap
                                        If vPozicIgrok26(i2, 6) <> j41 And vPozicIgrok26(i2, 1) <> j1 And vPozicIgrok26(i2, 1) <> jj1 And vPozicIgrok26(i2, 1) <> jjj1 And Not f2.fAdvantage_loss(jj11) And Not f2.fAdvantage_loss(jj21) And Not f2.fAdvantage_loss(jj31) And Not f2.fAdvantage_loss(jj51) And Not f2.fAdvantage_loss(j42) And Not f2.fAdvantage_loss(j52) And Not f2.fAdvantage_loss(j62) And Not f2.fAdvantage_loss(jj6) And j41 <> j6 Then
                                            ' vPos2_1 records which of the three outer positions
                                            ' this vPozicIgrok26 row took, so the inner loop can
                                            ' demand a different one.
                                            vPos2_1 = vPos1_1

                                            'određivanje karte četvrte ulice
                                            For i3 = 0 To vNumPozicIgrok24 - 1
                                                ' vPos1_1 is reloaded on each pass because the
                                                ' opponent scan further down overwrites it with
                                                ' column 0 values from vPozicProtivnik15.
                                                vPos1_1 = vPozicIgrok24(i3, 0)
                                                'je li mala karta iz ulice u uporabi
                                                If vPos1_1 <> vPos2_1 Then
                                                    ' Together with the inequality above, this makes
                                                    ' vPos2_1 and vPos1_1 two different members of j1,
                                                    ' jj1, jjj1, leaving one outer position unused when
                                                    ' the three are distinct.
                                                    Select Case vPos1_1
                                                        Case j1, jj1, jjj1

                                                            'ispitivanje da slučajno 5 karti ne čine handicap
                                                            j43 = vPozicIgrok24(i3, 1)
                                                            ' j43, j53 and j63 (columns 1, 4 and 5) are each
                                                            ' tested with j44 (column 2) as the second argument
                                                            ' of f2.fNotToLoseAdvantage, and later they are the
                                                            ' cells an opponent row must match to disqualify the
                                                            ' pick.
                                                            j53 = vPozicIgrok24(i3, 4)
                                                            j63 = vPozicIgrok24(i3, 5)
                                                            j44 = vPozicIgrok24(i3, 2)

                                                            'ispitava da slučajno pet karti ne čini handicap
                                                            If vPos1_1 <> vPozicIgrok26(i2, 1) And vPozicIgrok26(i2, 1) <> vPozicIgrok24(i3, 4) And vPozicIgrok26(i2, 1) <> vPozicIgrok24(i3, 5) And vPozicIgrok26(i2, 1) <> vPozicIgrok24(i3, 1) And vPozicIgrok15(i1, 3) <> vPozicIgrok24(i3, 2) And vPozicIgrok15(i1, 3) <> vPozicIgrok24(i3, 3) And vPozicIgrok26(i2, 3) <> vPos1_1 And vPozicIgrok26(i2, 4) <> vPos1_1 And vPozicIgrok26(i2, 5) <> vPos1_1 And f2.fNotToLoseAdvantage(j43, j44, -1, 2) And f2.fNotToLoseAdvantage(j53, j44, -1, 2) And f2.fNotToLoseAdvantage(j63, j44, -1, 2) Then

                                                                ' vPos3_1 keeps the inner pick and becomes
                                                                ' vPozicIgrok on success, so it has to be saved
                                                                ' before the opponent scan reuses vPos1_1.
                                                                vPos3_1 = vPos1_1

                                                                'određivanje treće karte
                                                                If vPos2_1 = j1 Then j21 = jj1 : j31 = jjj1
                                                                ' In a VB single-line If, every colon-separated
                                                                ' statement runs only when the condition holds, so
                                                                ' each of these lines sets both j21 and j31 to the
                                                                ' two positions other than vPos2_1.
                                                                If vPos2_1 = jj1 Then j21 = j1 : j31 = jjj1
                                                                If vPos2_1 = jjj1 Then j21 = j1 : j31 = jj1

                                                                ' j211 becomes the leftover position taken by
                                                                ' neither vPos2_1 nor vPos3_1. Example: with j1 = 5,
                                                                ' jj1 = 8, jjj1 = 12, vPos2_1 = 8 and vPos3_1 = 12,
                                                                ' the lines above give j21 = 5 and j31 = 12, so here
                                                                ' j211 = 5.
                                                                If j21 = vPos3_1 Then j211 = j31
                                                                If j31 = vPos3_1 Then j211 = j21

                                                                ' The opponent scan runs only when the leftover
                                                                ' position passes this test; otherwise the pick is
                                                                ' dropped and the vPozicIgrok24 loop moves on.
                                                                If f2.fNotToLoseAdvantage(j211, -1, -1, 2) Then
                                                                    ' j12 turns to 1 when any vPozicProtivnik15 row
                                                                    ' disqualifies the pick; it is cleared for each
                                                                    ' candidate because it alone decides the outcome
                                                                    ' after the loop.
                                                                    j12 = 0
                                                                    For i11 = 0 To vNumPozicProtivnik15 - 1
                                                                        jj12 = vPozicProtivnik15(i11, 1)
                                                                        jjj12 = vPozicProtivnik15(i11, 2)
                                                                        ' From here vPos1_1 holds the opponent row's column
                                                                        ' 0, which is matched against j211 and the outer
                                                                        ' row's columns 6 and 7.
                                                                        vPos1_1 = vPozicProtivnik15(i11, 0)
                                                                        If j12 = 0 Then
                                                                            Select Case vPos1_1
                                                                                ' A row disqualifies the pick when its column 1 or
                                                                                ' column 2 equals one of j43, j53, j63 and
                                                                                ' f2.fPosRoundPos returns True for that cell paired
                                                                                ' with the row's column 0.
                                                                                Case j211, j5, jj5

                                                                                    If j12 = 0 Then
                                                                                        Select Case jj12
                                                                                            Case j43, j53, j63
                                                                                                'Ispitivanje da li prva karta može dobiti drugu kartu
                                                                                                If f2.fPosRoundPos(jj12, vPos1_1) Then j12 = 1 : GoTo f13334
                                                                                        End Select
                                                                                    End If

                                                                                    If j12 = 0 Then
                                                                                        Select Case jjj12
                                                                                            Case j43, j53, j63
                                                                                                ' Column 2 is only reached when column 1 did not
                                                                                                ' already disqualify the row, because a hit there
                                                                                                ' jumps straight to the label with j12 = 1.
                                                                                                If f2.fPosRoundPos(jjj12, vPos1_1) Then j12 = 1 : GoTo f13334
                                                                                        End Select
                                                                                    End If
                                                                            End Select
                                                                        End If

                                                                    Next

' Reached either by a GoTo or after every row was scanned; success needs j12 still 0, and Exit Sub
' makes the first qualifying combination in row order the answer, leaving later rows unexamined.
f13334:
                                                                    'ispitivanje za osigurati prolaz na bod
                                                                    'Ispitivanje da igrač ima barem jednu kartu koja se može uzeti s drugim kartama
                                                                    If j12 = 0 Then vPozicIgrok = vPos3_1 : vFlag3 = 1 : Exit Sub
                                                                End If
                                                            End If
                                                    End Select
                                                End If

                                            Next
                                        End If
                                End Select
                        End Select

                    Next

                End If
            Next
        End If

        'COMBO 1412 contra

        If n = 1 Then
            ' Mirror of the n = 2 search with the tables swapped: candidates come from
            ' vPozicProtivnik15, vPozicProtivnik26 and vPozicProtivnik24, and vPozicIgrok15 is the
            ' table scanned for disqualifying rows.
            For i1 = 0 To vNumPozicProtivnik15 - 1
                j1 = vPozicProtivnik15(i1, 0)
                jj1 = vPozicProtivnik15(i1, 1)
                jjj1 = vPozicProtivnik15(i1, 2)
                j5 = vPozicProtivnik15(i1, 6)
                jj5 = vPozicProtivnik15(i1, 7)
                j41 = vPozicProtivnik15(i1, 3)

                ' Here each of the outer row's columns 6 and 7 passes when f2.fAdvantage_prize
                ' returns False, where the n = 2 branch needs f2.fNotToLoseAdvantage to return
                ' True.
                If Not f2.fAdvantage_prize(j5, -1, -1, 2) And Not f2.fAdvantage_prize(jj5, -1, -1, 2) Then

                    vPos2_1 = -1

                    ' As in the n = 2 branch, only rows with column 2 equal to 1 and column 0
                    ' equal to one of the three outer positions reach the filter.
                    For i2 = 0 To vNumPozicProtivnik26 - 1
                        vPos1_1 = vPozicProtivnik26(i2, 0)
                        j11 = vPozicProtivnik26(i2, 2)

                        Select Case j11
                            Case 1

                                Select Case vPos1_1
                                    Case j1, jj1, jjj1

                                        jj11 = vPozicProtivnik26(i2, 7)
                                        jj21 = vPozicProtivnik26(i2, 8)
                                        jj31 = vPozicProtivnik26(i2, 9)
                                        jj51 = vPozicProtivnik26(i2, 10)

                                        j42 = vPozicProtivnik26(i2, 3)
                                        j52 = vPozicProtivnik26(i2, 4)
                                        j62 = vPozicProtivnik26(i2, 5)

                                        jj6 = vPozicProtivnik26(i2, 1)
                                        j6 = vPozicProtivnik26(i2, 6)

                                        ' Same position inequalities as the n = 2 branch, but the
                                        ' eight cells must each make f2.fAdvantage_prize_4Z return
                                        ' False.
                                        If vPozicProtivnik26(i2, 6) <> j41 And vPozicProtivnik26(i2, 1) <> j1 And vPozicProtivnik26(i2, 1) <> jj1 And vPozicProtivnik26(i2, 1) <> jjj1 And Not f2.fAdvantage_prize_4Z(jj11) And Not f2.fAdvantage_prize_4Z(jj21) And Not f2.fAdvantage_prize_4Z(jj31) And Not f2.fAdvantage_prize_4Z(jj51) And Not f2.fAdvantage_prize_4Z(j42) And Not f2.fAdvantage_prize_4Z(j52) And Not f2.fAdvantage_prize_4Z(j62) And Not f2.fAdvantage_prize_4Z(jj6) And j41 <> j6 Then

                                            vPos2_1 = vPos1_1

                                            For i3 = 0 To vNumPozicProtivnik24 - 1
                                                vPos1_1 = vPozicProtivnik24(i3, 0)

                                                If vPos1_1 <> vPos2_1 Then
                                                    Select Case vPos1_1
                                                        Case j1, jj1, jjj1

                                                            j43 = vPozicProtivnik24(i3, 1)
                                                            j53 = vPozicProtivnik24(i3, 4)
                                                            j63 = vPozicProtivnik24(i3, 5)
                                                            j44 = vPozicProtivnik24(i3, 2)

                                                            ' The inequalities match the n = 2 branch, and each
                                                            ' of j43, j53 and j63, with j44 as the second
                                                            ' argument, must make f2.fAdvantage_prize return
                                                            ' False.
                                                            If vPos1_1 <> vPozicProtivnik26(i2, 1) And vPozicProtivnik26(i2, 1) <> vPozicProtivnik24(i3, 4) And vPozicProtivnik26(i2, 1) <> vPozicProtivnik24(i3, 5) And vPozicProtivnik26(i2, 1) <> vPozicProtivnik24(i3, 1) And vPozicProtivnik15(i1, 3) <> vPozicProtivnik24(i3, 2) And vPozicProtivnik15(i1, 3) <> vPozicProtivnik24(i3, 3) And vPozicProtivnik26(i2, 3) <> vPos1_1 And vPozicProtivnik26(i2, 4) <> vPos1_1 And vPozicProtivnik26(i2, 5) <> vPos1_1 And Not f2.fAdvantage_prize(j43, j44, -1, 2) And Not f2.fAdvantage_prize(j53, j44, -1, 2) And Not f2.fAdvantage_prize(j63, j44, -1, 2) Then

                                                                vPos3_1 = vPos1_1

                                                                ' Same leftover selection as before, so j211 ends as
                                                                ' the one of j1, jj1, jjj1 taken by neither vPos2_1
                                                                ' nor vPos3_1.
                                                                If vPos2_1 = j1 Then j21 = jj1 : j31 = jjj1
                                                                If vPos2_1 = jj1 Then j21 = j1 : j31 = jjj1
                                                                If vPos2_1 = jjj1 Then j21 = j1 : j31 = jj1
                                                                If j21 = vPos3_1 Then j211 = j31
                                                                If j31 = vPos3_1 Then j211 = j21

                                                                If Not f2.fAdvantage_prize(j211, -1, -1, 2) Then
                                                                    j12 = 0
                                                                    ' The disqualifying scan runs over vPozicIgrok15
                                                                    ' with the same column use, f2.fPosRoundPos test and
                                                                    ' GoTo exit as the scan in the n = 2 branch.
                                                                    For i11 = 0 To vNumPozicIgrok15 - 1
                                                                        jj12 = vPozicIgrok15(i11, 1)
                                                                        jjj12 = vPozicIgrok15(i11, 2)
                                                                        vPos1_1 = vPozicIgrok15(i11, 0)
                                                                        If j12 = 0 Then
                                                                            Select Case vPos1_1
                                                                                Case j211, j5, jj5

                                                                                    If j12 = 0 Then
                                                                                        Select Case jj12
                                                                                            Case j43, j53, j63
                                                                                                If f2.fPosRoundPos(jj12, vPos1_1) Then j12 = 1 : GoTo f13434
                                                                                        End Select
                                                                                    End If

                                                                                    If j12 = 0 Then
                                                                                        Select Case jjj12
                                                                                            Case j43, j53, j63
                                                                                                If f2.fPosRoundPos(jjj12, vPos1_1) Then j12 = 1 : GoTo f13434
                                                                                        End Select
                                                                                    End If
                                                                            End Select
                                                                        End If

                                                                    Next

' Success again writes vPos3_1 into vPozicIgrok and sets vFlag3 to 1, the same fields as the n = 2
' branch, so this method records nothing about which branch found the pick.
f13434:
                                                                    'ispitivanje za osigurati prolaz na bod
                                                                    If j12 = 0 Then vPozicIgrok = vPos3_1 : vFlag3 = 1 : Exit Sub
                                                                End If
                                                            End If
                                                    End Select
                                                End If

                                            Next
                                        End If
                                End Select
                        End Select

                    Next

                End If
            Next
        End If

    End Sub

End Class
