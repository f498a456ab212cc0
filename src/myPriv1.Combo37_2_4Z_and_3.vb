' Both procedures search row tables in myGlobalData for a candidate key, using the Igrok tables
' when n is 2 and the Protivnik tables when n is 1. Any other n does nothing. Each procedure nests
' loops over the tables and joins rows on shared column values, and every row it uses must pass a
' per-value check on the f2 member. On the first full match it writes that key to
' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and exits, so only the earliest hit in loop order
' counts, even when n is 1. With no match neither value is written, so vFlag3 reflects a hit here
' only if it held something other than 1 before the call.
Partial Public Class myPriv1

    ''' <summary>
    ''' The search has three levels: an outer 15-table row, then 20-table rows whose column 0 equals
    ''' that row's column 0, 1 or 2, then 24-table rows whose column 0 is also one of those three
    ''' values but differs from the 20 row's key. It leaves myGlobalData.vPos1_1 and vPos2_1 changed
    ''' on return, because they serve as working values.
    ''' </summary>
    Private Sub f2_4Z_and_3(ByVal n As Integer)
        Dim vi15, vi20, vi24, pos6, pos7 As Integer
        Dim a4, b4, c4, d4, i15, i24, pos4, pos5, pos8 As Integer
        Dim c24, d24, e24, pos24, pos25, iFlag35, i20_1, i24_1 As Integer

        ' The pass test here is fAdvantage_loss returning False. The n = 1 block below repeats the
        ' same steps on the Protivnik tables, with fAdvantage_prize_4Z returning False as its
        ' test.
        If n = 2 Then '20
            ' From each outer row, columns 0, 1 and 2 form the set of keys that later rows must
            ' hit, column 3 goes to d4, columns 4 and 5 go to pos5 and pos8, and columns 6 and 7
            ' are the values checked next.
            For vi15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                i15 = myGlobalData.vPozicIgrok15(vi15, 0)
                c4 = myGlobalData.vPozicIgrok15(vi15, 1)
                pos4 = myGlobalData.vPozicIgrok15(vi15, 2)
                pos6 = myGlobalData.vPozicIgrok15(vi15, 6)
                pos7 = myGlobalData.vPozicIgrok15(vi15, 7)
                d4 = myGlobalData.vPozicIgrok15(vi15, 3)
                pos5 = myGlobalData.vPozicIgrok15(vi15, 4)
                pos8 = myGlobalData.vPozicIgrok15(vi15, 5)

                ' This runs once per outer row, before the 20 loop overwrites pos6 and pos7 with
                ' 20-row columns. Reading the 20 columns first would make this check test the
                ' wrong values.
                If myGlobalData.f2.fAdvantage_loss(pos6) = False And myGlobalData.f2.fAdvantage_loss(pos7) = False Then
                    For vi20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        ' vPos2_1 goes back to -1 for every 20 row. It takes that row's key only
                        ' when the row passes the column test, and the 24 loop then skips rows
                        ' with that same key.
                        myGlobalData.vPos2_1 = -1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(vi20, 0)
                        Select Case myGlobalData.vPos1_1
                            ' A 20 row enters when its key equals any of the three outer keys. For
                            ' example, with outer keys 5, 9 and 12, a 20 row with key 9 enters and
                            ' one with key 6 does not.
                            Case i15, c4, pos4 'ураган 4
                                a4 = myGlobalData.vPozicIgrok20(vi20, 3)
                                b4 = myGlobalData.vPozicIgrok20(vi20, 4)
                                pos6 = myGlobalData.vPozicIgrok20(vi20, 5)
                                pos7 = myGlobalData.vPozicIgrok20(vi20, 1)
                                ' Outer column 3 must differ from each of the 20 row's columns 3,
                                ' 4 and 5, and the 20 row's column 1 must pass the check.
                                If myGlobalData.vPozicIgrok15(vi15, 3) <> a4 And myGlobalData.vPozicIgrok15(vi15, 3) <> b4 And myGlobalData.vPozicIgrok15(vi15, 3) <> pos6 And myGlobalData.f2.fAdvantage_loss(pos7) = False Then
                                    myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                    For vi24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        ' vPos1_1 is overwritten by every 24 key. The 20 row's key
                                        ' is therefore kept in vPos2_1 for the comparison that
                                        ' follows.
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(vi24, 0)
                                        If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then 'то есть разные карты 1 цвета
                                            Select Case myGlobalData.vPos1_1
                                                Case i15, c4, pos4 'ураган 4
                                                    d24 = myGlobalData.vPozicIgrok24(vi24, 1)
                                                    i24 = myGlobalData.vPozicIgrok24(vi24, 4)
                                                    pos24 = myGlobalData.vPozicIgrok24(vi24, 5)
                                                    c24 = myGlobalData.vPozicIgrok24(vi24, 2)
                                                    e24 = myGlobalData.vPozicIgrok24(vi24, 3)
                                                    pos25 = myGlobalData.vPozicIgrok24(vi24, 0)

                                                    ' The row is rejected when outer column 4 or 5
                                                    ' equals 24 column 2 or 3.
                                                    iFlag35 = 0
                                                    If iFlag35 = 0 Then
                                                        If pos5 = c24 Or pos5 = e24 Or pos8 = c24 Or pos8 = e24 Then
                                                            iFlag35 = 1
                                                        End If
                                                    End If
                                                    If iFlag35 = 0 Then
                                                        ' d4, which is outer column 3, must also differ from
                                                        ' both 24 column 2 and 24 column 3.
                                                        If d4 <> c24 And d4 <> e24 Then
                                                            i20_1 = 0
                                                            i24_1 = 0
                                                            ' Each flag records whether a 24 column hits any of
                                                            ' the 20 row's a4, b4 or pos6. The empty Then branch
                                                            ' rejects a row only when both columns hit. For
                                                            ' example, with a4 = 3, b4 = 7 and pos6 = 11, c24 =
                                                            ' 7 and e24 = 2 go on to the final check, but c24 =
                                                            ' 7 and e24 = 11 are skipped.
                                                            If c24 = a4 Or c24 = b4 Or c24 = pos6 Then i20_1 = 1
                                                            If e24 = a4 Or e24 = b4 Or e24 = pos6 Then i24_1 = 1
                                                            If i20_1 = 1 And i24_1 = 1 Then
                                                            Else
                                                                ' In the final check, fCourseIsResolved must accept
                                                                ' the 24 key for this side, and 24 columns 1, 4 and
                                                                ' 5 must each pass.
                                                                If myGlobalData.f2.fCourseIsResolved(myGlobalData.vPos1_1, n) = True And myGlobalData.f2.fAdvantage_loss(d24) = False And myGlobalData.f2.fAdvantage_loss(i24) = False And myGlobalData.f2.fAdvantage_loss(pos24) = False Then
                                                                    ' The stored result is the 24 row's key, which is
                                                                    ' also one of the outer row's three keys.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        End If
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If

        ' This block matches the n = 2 block step for step, using the Protivnik tables with
        ' fAdvantage_prize_4Z returning False as the pass test.
        If n = 1 Then '20
            For vi15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                i15 = myGlobalData.vPozicProtivnik15(vi15, 0)
                c4 = myGlobalData.vPozicProtivnik15(vi15, 1)
                pos4 = myGlobalData.vPozicProtivnik15(vi15, 2)
                pos6 = myGlobalData.vPozicProtivnik15(vi15, 6)
                pos7 = myGlobalData.vPozicProtivnik15(vi15, 7)
                d4 = myGlobalData.vPozicProtivnik15(vi15, 3)
                pos5 = myGlobalData.vPozicProtivnik15(vi15, 4)
                pos8 = myGlobalData.vPozicProtivnik15(vi15, 5)

                ' As above, this check runs before pos6 and pos7 are reused for 20-row columns.
                If myGlobalData.f2.fAdvantage_prize_4Z(pos6) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos7) = False Then
                    For vi20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        myGlobalData.vPos2_1 = -1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(vi20, 0)
                        Select Case myGlobalData.vPos1_1
                            Case i15, c4, pos4 'ураган 4
                                a4 = myGlobalData.vPozicProtivnik20(vi20, 3)
                                b4 = myGlobalData.vPozicProtivnik20(vi20, 4)
                                pos6 = myGlobalData.vPozicProtivnik20(vi20, 5)
                                pos7 = myGlobalData.vPozicProtivnik20(vi20, 1)
                                ' Outer column 3 must differ from the 20 row's columns 3, 4 and 5,
                                ' and the 20 row's column 1 must pass.
                                If myGlobalData.vPozicProtivnik15(vi15, 3) <> a4 And myGlobalData.vPozicProtivnik15(vi15, 3) <> b4 And myGlobalData.vPozicProtivnik15(vi15, 3) <> pos6 And myGlobalData.f2.fAdvantage_prize_4Z(pos7) = False Then
                                    myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                    For vi24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(vi24, 0)
                                        If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then 'то есть разные карты 1 цвета
                                            Select Case myGlobalData.vPos1_1
                                                Case i15, c4, pos4 'ураган 4
                                                    d24 = myGlobalData.vPozicProtivnik24(vi24, 1)
                                                    i24 = myGlobalData.vPozicProtivnik24(vi24, 4)
                                                    pos24 = myGlobalData.vPozicProtivnik24(vi24, 5)
                                                    c24 = myGlobalData.vPozicProtivnik24(vi24, 2)
                                                    e24 = myGlobalData.vPozicProtivnik24(vi24, 3)
                                                    pos25 = myGlobalData.vPozicProtivnik24(vi24, 0)

                                                    iFlag35 = 0
                                                    If iFlag35 = 0 Then
                                                        ' The row is rejected when outer column 4 or 5
                                                        ' equals 24 column 2 or 3.
                                                        If pos5 = c24 Or pos5 = e24 Or pos8 = c24 Or pos8 = e24 Then
                                                            iFlag35 = 1
                                                        End If
                                                    End If
                                                    If iFlag35 = 0 Then
                                                        If d4 <> c24 And d4 <> e24 Then
                                                            i20_1 = 0
                                                            i24_1 = 0
                                                            ' The row is skipped only when both c24 and e24 hit
                                                            ' the 20 row's a4, b4 or pos6.
                                                            If c24 = a4 Or c24 = b4 Or c24 = pos6 Then i20_1 = 1
                                                            If e24 = a4 Or e24 = b4 Or e24 = pos6 Then i24_1 = 1
                                                            If i20_1 = 1 And i24_1 = 1 Then
                                                            Else
                                                                If myGlobalData.f2.fCourseIsResolved(myGlobalData.vPos1_1, n) = True And myGlobalData.f2.fAdvantage_prize_4Z(d24) = False And myGlobalData.f2.fAdvantage_prize_4Z(i24) = False And myGlobalData.f2.fAdvantage_prize_4Z(pos24) = False Then
                                                                    ' The result goes to vPozicIgrok even though this
                                                                    ' branch reads the Protivnik tables.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        End If
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' For each passing 20 row, this looks for two different 15 rows that share its key, then a
    ''' third 15 row keyed by column 1 or 2 of the second row. It also needs a value shared between
    ''' the first and third rows' columns 1 and 2, and the values left unshared must pass the check.
    ''' On success the 20 row's key is the result.
    ''' </summary>
    Private Sub fCombo37(ByVal n As Integer)

        ' pos8 and pos9 are refilled from each row level in turn, so at any moment they hold the
        ' columns 7 and 6 of the row checked most recently.
        Dim i20_n2, i15_n3, pos7, pos6, pos5, i24_n4, i24_n5, i24_n6, i24_n7, i24_n8, i15 As Integer
        Dim i15_n4, i15_n5, i15_n6, i15_n7, i15_n8, i15_kz, i15_sv1, i24_sv1, i24_sv2, iFull1, iFull2, pos10, pos11, ixat4, ix9, i20, i15_2, i15_3, pos9, pos8 As Integer

        If n = 2 Then
            For i20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                i20_n2 = myGlobalData.vPozicIgrok20(i20, 0) 'если 8-то?
                pos7 = myGlobalData.vPozicIgrok20(i20, 1)
                ' The pass test for n = 2 is fNotToLoseAdvantage returning True when given -1, -1
                ' and 0 as the extra arguments.
                If myGlobalData.f2.fNotToLoseAdvantage(pos7, -1, -1, 0) = True Then

                    For i15_2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        i15_n3 = myGlobalData.vPozicIgrok15(i15_2, 0)
                        ' The first 15 row must carry the same key as the 20 row.
                        If i15_n3 = i20_n2 Then 'если 13-то не приходим с 13

                            i24_n4 = i15_n3
                            i15_n4 = myGlobalData.vPozicIgrok15(i15_2, 0)
                            pos5 = myGlobalData.vPozicIgrok15(i15_2, 1)
                            pos6 = myGlobalData.vPozicIgrok15(i15_2, 2)
                            pos9 = myGlobalData.vPozicIgrok15(i15_2, 6)
                            pos8 = myGlobalData.vPozicIgrok15(i15_2, 7)
                            i15_n5 = myGlobalData.vPozicIgrok15(i15_2, 3)
                            iFull1 = myGlobalData.vPozicIgrok15(i15_2, 8)
                            ' The first 15 row's columns 6 and 7 must pass. Its columns 1 and 2,
                            ' kept in pos5 and pos6, are compared with the third row later.
                            If myGlobalData.f2.fNotToLoseAdvantage(pos9, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(pos8, -1, -1, 0) = True Then '1-я выйгранная карта есть

                                For i15_3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                    i15_n6 = myGlobalData.vPozicIgrok15(i15_3, 0)
                                    ' i24_n4 equals the 20 row's key, so this loop looks for a
                                    ' second 15 row with that same key.
                                    If i15_n6 = i24_n4 Then
                                        i24_n6 = myGlobalData.vPozicIgrok15(i15_3, 0)
                                        i24_n5 = myGlobalData.vPozicIgrok15(i15_3, 1)
                                        i24_n7 = myGlobalData.vPozicIgrok15(i15_3, 2)
                                        pos9 = myGlobalData.vPozicIgrok15(i15_3, 6)
                                        pos8 = myGlobalData.vPozicIgrok15(i15_3, 7)
                                        i24_n8 = myGlobalData.vPozicIgrok15(i15_3, 3)
                                        ' Because a row's column 3 always equals itself, requiring
                                        ' different column 3 values keeps the first row from
                                        ' pairing with itself. It also rules out any other row
                                        ' whose column 3 matches the first row's.
                                        If i15_n5 <> i24_n8 And myGlobalData.f2.fNotToLoseAdvantage(pos9, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(pos8, -1, -1, 0) = True Then

                                            For i15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                i15_kz = myGlobalData.vPozicIgrok15(i15, 0)
                                                ' The third row's key must equal the second row's
                                                ' column 1 or column 2.
                                                If i15_kz = i24_n5 Or i15_kz = i24_n7 Then
                                                    i15_n7 = myGlobalData.vPozicIgrok15(i15, 0)
                                                    pos10 = myGlobalData.vPozicIgrok15(i15, 1)
                                                    pos11 = myGlobalData.vPozicIgrok15(i15, 2)
                                                    pos9 = myGlobalData.vPozicIgrok15(i15, 6)
                                                    pos8 = myGlobalData.vPozicIgrok15(i15, 7)
                                                    i15_n8 = myGlobalData.vPozicIgrok15(i15, 3)
                                                    iFull2 = myGlobalData.vPozicIgrok15(i15, 8)

                                                    'если 20только kk,то нужно включить в перебор только +
                                                    If i15_n8 <> i24_n8 And myGlobalData.f2.fNotToLoseAdvantage(pos9, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(pos8, -1, -1, 0) = True And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And (iFull1 = 1 Or iFull2 = 1)) Then ' пришли в обычную или (обычную с полной)

                                                        ixat4 = 0
                                                        If ixat4 = 0 Then
                                                            If i15_kz = i24_n5 Then
                                                                i15_sv1 = i24_n7
                                                                ixat4 = 1
                                                            End If
                                                        End If
                                                        If ixat4 = 0 Then
                                                            If i15_kz = i24_n7 Then
                                                                i15_sv1 = i24_n5
                                                                ixat4 = 1
                                                            End If
                                                        End If
                                                        If ixat4 = 1 Then
                                                            If myGlobalData.f2.fNotToLoseAdvantage(i15_sv1, -1, -1, 0) = True Then

                                                                ' The first match wins, in this order: pos10 against
                                                                ' pos5, pos10 against pos6, pos11 against pos5,
                                                                ' pos11 against pos6. The unmatched values then go
                                                                ' to i24_sv1 (from the third row) and i24_sv2 (from
                                                                ' the first row). For example, with pos5 = 4, pos6 =
                                                                ' 8, pos10 = 8 and pos11 = 6, the second test
                                                                ' matches, giving i24_sv1 = 6 and i24_sv2 = 4.
                                                                ix9 = 0
                                                                If ix9 = 0 Then
                                                                    If pos10 = pos5 Then i24_sv1 = pos11 : i24_sv2 = pos6 : ix9 = 1
                                                                End If
                                                                If ix9 = 0 Then
                                                                    If pos10 = pos6 Then i24_sv1 = pos11 : i24_sv2 = pos5 : ix9 = 1
                                                                End If
                                                                If ix9 = 0 Then
                                                                    If pos11 = pos5 Then i24_sv1 = pos10 : i24_sv2 = pos6 : ix9 = 1
                                                                End If
                                                                If ix9 = 0 Then
                                                                    If pos11 = pos6 Then i24_sv1 = pos10 : i24_sv2 = pos5 : ix9 = 1
                                                                End If
                                                                ' If the two rows share no value, ix9 stays 0 and
                                                                ' the earlier values of i24_sv1 and i24_sv2 are
                                                                ' ignored.
                                                                If ix9 = 1 Then
                                                                    If myGlobalData.f2.fNotToLoseAdvantage(i24_sv1, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(i24_sv2, -1, -1, 0) = True Then

                                                                        ' The result is the key of the outer 20 row, not of
                                                                        ' any 15 row.
                                                                        myGlobalData.vPozicIgrok = i20_n2
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' This block matches the n = 2 block, using the Protivnik tables with fAdvantage_prize
        ' (given -1, -1 and 0) returning False as the pass test.
        If n = 1 Then
            For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                i20_n2 = myGlobalData.vPozicProtivnik20(i20, 0) 'если 8-то?
                pos7 = myGlobalData.vPozicProtivnik20(i20, 1)
                ' The 20 row's column 1 must pass before any 15 rows are scanned.
                If myGlobalData.f2.fAdvantage_prize(pos7, -1, -1, 0) = False Then

                    For i15_2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        i15_n3 = myGlobalData.vPozicProtivnik15(i15_2, 0)
                        If i15_n3 = i20_n2 Then 'если 13-то не приходим с 13

                            i24_n4 = i15_n3
                            i15_n4 = myGlobalData.vPozicProtivnik15(i15_2, 0)
                            pos5 = myGlobalData.vPozicProtivnik15(i15_2, 1)
                            pos6 = myGlobalData.vPozicProtivnik15(i15_2, 2)
                            pos9 = myGlobalData.vPozicProtivnik15(i15_2, 6)
                            pos8 = myGlobalData.vPozicProtivnik15(i15_2, 7)
                            i15_n5 = myGlobalData.vPozicProtivnik15(i15_2, 3)
                            iFull1 = myGlobalData.vPozicProtivnik15(i15_2, 8)
                            ' The first 15 row, with the same key as the 20 row, must pass on
                            ' columns 6 and 7.
                            If myGlobalData.f2.fAdvantage_prize(pos9, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(pos8, -1, -1, 0) = False Then '1-я выйгранная карта есть

                                For i15_3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    i15_n6 = myGlobalData.vPozicProtivnik15(i15_3, 0)
                                    If i15_n6 = i24_n4 Then
                                        i24_n6 = myGlobalData.vPozicProtivnik15(i15_3, 0)
                                        i24_n5 = myGlobalData.vPozicProtivnik15(i15_3, 1)
                                        i24_n7 = myGlobalData.vPozicProtivnik15(i15_3, 2)
                                        pos9 = myGlobalData.vPozicProtivnik15(i15_3, 6)
                                        pos8 = myGlobalData.vPozicProtivnik15(i15_3, 7)
                                        i24_n8 = myGlobalData.vPozicProtivnik15(i15_3, 3)
                                        ' As above, requiring different column 3 values keeps the
                                        ' first row from pairing with itself.
                                        If i15_n5 <> i24_n8 And myGlobalData.f2.fAdvantage_prize(pos9, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(pos8, -1, -1, 0) = False Then

                                            For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                i15_kz = myGlobalData.vPozicProtivnik15(i15, 0)
                                                ' The third row's key must equal the second row's
                                                ' column 1 or column 2.
                                                If i15_kz = i24_n5 Or i15_kz = i24_n7 Then
                                                    i15_n7 = myGlobalData.vPozicProtivnik15(i15, 0)
                                                    pos10 = myGlobalData.vPozicProtivnik15(i15, 1)
                                                    pos11 = myGlobalData.vPozicProtivnik15(i15, 2)
                                                    pos9 = myGlobalData.vPozicProtivnik15(i15, 6)
                                                    pos8 = myGlobalData.vPozicProtivnik15(i15, 7)
                                                    i15_n8 = myGlobalData.vPozicProtivnik15(i15, 3)
                                                    iFull2 = myGlobalData.vPozicProtivnik15(i15, 8)

                                                    'если 20только kk,то нужно включить в перебор только +
                                                    If i15_n8 <> i24_n8 And myGlobalData.f2.fAdvantage_prize(pos9, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(pos8, -1, -1, 0) = False And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And (iFull1 = 1 Or iFull2 = 1)) Then ' пришли в обычную или (обычную с полной)

                                                        ixat4 = 0
                                                        If ixat4 = 0 Then
                                                            If i15_kz = i24_n5 Then
                                                                i15_sv1 = i24_n7
                                                                ixat4 = 1
                                                            End If
                                                        End If
                                                        If ixat4 = 0 Then
                                                            If i15_kz = i24_n7 Then
                                                                i15_sv1 = i24_n5
                                                                ixat4 = 1
                                                            End If
                                                        End If
                                                        If ixat4 = 1 Then
                                                            If myGlobalData.f2.fAdvantage_prize(i15_sv1, -1, -1, 0) = False Then

                                                                ' The first shared value found between the first and
                                                                ' third rows' columns 1 and 2 fixes which unshared
                                                                ' pair is checked.
                                                                ix9 = 0
                                                                If ix9 = 0 Then
                                                                    If pos10 = pos5 Then i24_sv1 = pos11 : i24_sv2 = pos6 : ix9 = 1
                                                                End If
                                                                If ix9 = 0 Then
                                                                    If pos10 = pos6 Then i24_sv1 = pos11 : i24_sv2 = pos5 : ix9 = 1
                                                                End If
                                                                If ix9 = 0 Then
                                                                    If pos11 = pos5 Then i24_sv1 = pos10 : i24_sv2 = pos6 : ix9 = 1
                                                                End If
                                                                If ix9 = 0 Then
                                                                    If pos11 = pos6 Then i24_sv1 = pos10 : i24_sv2 = pos5 : ix9 = 1
                                                                End If
                                                                If ix9 = 1 Then
                                                                    If myGlobalData.f2.fAdvantage_prize(i24_sv1, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(i24_sv2, -1, -1, 0) = False Then

                                                                        ' As in the n = 2 branch, the result goes to
                                                                        ' vPozicIgrok.
                                                                        myGlobalData.vPozicIgrok = i20_n2
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

    End Sub

End Class
