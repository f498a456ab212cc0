' Scans two groups of tables, first the vPozicIgrok20/13/27 arrays and then the
' vPozicProtivnik20/13/27 arrays, and reports each match found through fMass3_Mass26. For each
' 20-table row that passes f2.fPosRoundPos and a flag test, it finds 13-table rows holding that
' row's column 0 value in column 0, 3, 4 or 5, and keeps the three other values of that group. It
' then pairs up 27-table rows whose column 0 holds one of those three values and looks for a value
' shared between the columns 1 and 2 of the two rows. Apart from local variables the method
' assigns nothing itself, and its effect comes only from the calls it makes.
Partial Public Class myPriv1


    ''' <summary>
    ''' Runs the same three-level search twice with identical structure. The passes differ only in
    ''' which tables and which flag string they read, in whether f2.fAdvantage_loss or
    ''' f2.fAdvantage_prize_4Z vets values, and in the fourth argument passed to fMass3_Mass26, so a
    ''' change to one pass usually has to be mirrored in the other.
    ''' </summary>
    Private Sub fF4Z_1B_Plus_1B_13Z_23Z_Plus_13Z_23Z()
        ' fKarta and fIhrok hold columns 0 and 1 of the current 20-table row, the only two columns
        ' of that row the later tests compare.
        Dim fKarta As Integer
        Dim fIhrok As Integer

        ' Loop counters: iKart13 walks the 20-table, iKart15 the 13-table, and iKart16 and iKart17
        ' walk the 27-table twice over, once for each row of a candidate pair.
        Dim iKart13 As Integer
        Dim iKart15 As Integer
        Dim iKart16 As Integer
        Dim iKart17 As Integer

        ' iKart_i1 to iKart_l1 hold columns 0, 3, 4 and 5 of the current 13-table row. iKart_i1 is
        ' reused later for column 0 of 27-table rows, and it is reloaded at the top of each
        ' 13-table iteration before it is compared again.
        Dim iKart_i1 As Integer
        Dim iKart_j1 As Integer
        Dim iKart_k1 As Integer
        Dim iKart_l1 As Integer
        Dim iKart_n1 As Integer
        Dim iKart_o1 As Integer
        Dim iKart_p1 As Integer
        Dim iKart_q1 As Integer

        Dim iKart_l2 As Integer
        Dim iKart_m1 As Integer
        Dim iKart_m2 As Integer
        Dim iKart_n2 As Integer
        Dim iKart_o2 As Integer
        Dim iKart_p2 As Integer
        Dim iKart_q2 As Integer

        ' The two values of the kept three that the first 27-table row did not match. The second
        ' row of a pair must have one of them in column 0.
        Dim iKart_h1 As Integer
        Dim iKart_h2 As Integer
        Dim iDrugayaKarta As Integer

        ' The two unshared column 1/2 values, one from each row of a pair, which must both pass
        ' the final flag check before the call is made.
        Dim iKart_r1 As Integer
        Dim iKart_r2 As Integer

        Dim iKart_s1 As Integer
        Dim iKart_t1 As Integer
        Dim iKart_u1 As Integer
        Dim iKart_v1 As Integer
        Dim iKart_w1 As Integer

        ' Found flags, each set to 0 before its search and to 1 by the first branch that matches.
        ' Every later branch tests the flag, so at most one branch of each search fires.
        Dim iSravnenie1 As Integer
        Dim iSravnenie2 As Integer
        Dim iSravnenie3 As Integer

        ' i3, k3 and m3 keep the three 13-table values other than fKarta, in column order. l3 and
        ' n3 are columns 1 and 2 of the first 27-table row of a pair, and q3 receives the shared
        ' value that is reported.
        Dim iPervayaKarta_i3 As Integer
        Dim iPervayaKarta_j3 As Integer
        Dim iPervayaKarta_k3 As Integer
        Dim iPervayaKarta_l3 As Integer
        Dim iPervayaKarta_m3 As Integer
        Dim iPervayaKarta_n3 As Integer
        Dim iPervayaKarta_o3 As Integer
        Dim iPervayaKarta_p3 As Integer
        Dim iPervayaKarta_q3 As Integer

        '=====================================================================================
        For iKart13 = 0 To vNumPozicIgrok20 - 1
            ' The loop covers the first vNumPozicIgrok20 rows. A count of 0 skips the whole pass,
            ' and a count larger than the array's first dimension would raise
            ' IndexOutOfRangeException on this read.
            fKarta = vPozicIgrok20(iKart13, 0)
            fIhrok = vPozicIgrok20(iKart13, 1)
            iKart_l2 = vPozicIgrok20(iKart13, 3)
            iKart_m1 = vPozicIgrok20(iKart13, 4)
            iKart_m2 = vPozicIgrok20(iKart13, 5)

            ' The row is skipped unless f2.fPosRoundPos accepts the column 0 and column 1 pair and
            ' f2.fAdvantage_loss returns False for column 1. VB's And does not short-circuit, so
            ' both f2 calls run even when the first fails.
            If f2.fPosRoundPos(fKarta, fIhrok) = True And _
            f2.fAdvantage_loss(fIhrok) = False Then
                'продолжаем

                For iKart15 = 0 To vNumPozicIgrok13 - 1
                    ' Columns 0, 3, 4 and 5 of a 13-table row form a group of four values. The row
                    ' is of interest only if fKarta is one of them.
                    iKart_i1 = vPozicIgrok13(iKart15, 0)
                    iKart_j1 = vPozicIgrok13(iKart15, 3)
                    iKart_k1 = vPozicIgrok13(iKart15, 4)
                    iKart_l1 = vPozicIgrok13(iKart15, 5)

                    ' A Select Case list is an equality test against each listed value, so this
                    ' branch is taken when fKarta equals any of the four. If two columns hold the
                    ' same value, the row still matches only once.
                    Select Case fKarta
                        Case iKart_i1, iKart_j1, iKart_k1, iKart_l1
                            'продолжаем

                            iKart_n1 = vPozicIgrok13(iKart15, 0)
                            iKart_n2 = vPozicIgrok13(iKart15, 3)
                            iKart_o1 = vPozicIgrok13(iKart15, 4)
                            iKart_o2 = vPozicIgrok13(iKart15, 5)

                            ' Columns 8 and 9 are vetted with f2.fAdvantage_loss. Column 10
                            ' matters only when Igrok is "+".
                            iKart_q1 = vPozicIgrok13(iKart15, 8)
                            iKart_q2 = vPozicIgrok13(iKart15, 9)

                            iKart_p1 = vPozicIgrok13(iKart15, 10)

                            ' The row goes on when f2.fAdvantage_loss rejects neither column 8 nor
                            ' column 9, and either Igrok is "0" or Igrok is "+" and column 10 is
                            ' 0. For any other Igrok value, no 13-table row goes on, and this pass
                            ' makes no calls.
                            If f2.fAdvantage_loss(iKart_q1) = False And _
                            f2.fAdvantage_loss(iKart_q2) = False And _
                            (Igrok = "0" Or (Igrok = "+" And iKart_p1 = 0)) Then
                                'показатель успешного результата (0-нет, 1-да)
                                iKart_p2 = 0

                                ' Drops the first of columns 0, 3, 4 and 5 that equals fKarta and
                                ' keeps the rest in column order. Example: columns holding 12, 30,
                                ' 7 and 41 with fKarta 7 reach the iKart_k1 branch, giving i3, k3
                                ' and m3 of 12, 30 and 41. The Select Case above already
                                ' guaranteed a match, so iKart_p2 always ends at 1.
                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_i1 Then
                                        iPervayaKarta_i3 = iKart_j1
                                        iPervayaKarta_k3 = iKart_k1
                                        iPervayaKarta_m3 = iKart_l1
                                        iKart_p2 = 1

                                    End If

                                End If


                                ' Reached only when column 0 did not equal fKarta. If fKarta also
                                ' appears in a later column, that duplicate stays among the kept
                                ' three.
                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_j1 Then
                                        iPervayaKarta_i3 = iKart_i1
                                        iPervayaKarta_k3 = iKart_k1
                                        iPervayaKarta_m3 = iKart_l1
                                        iKart_p2 = 1

                                    End If

                                End If

                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_k1 Then
                                        iPervayaKarta_i3 = iKart_i1
                                        iPervayaKarta_k3 = iKart_j1
                                        iPervayaKarta_m3 = iKart_l1
                                        iKart_p2 = 1

                                    End If

                                End If

                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_l1 Then
                                        iPervayaKarta_i3 = iKart_i1
                                        iPervayaKarta_k3 = iKart_j1
                                        iPervayaKarta_m3 = iKart_k1
                                        iKart_p2 = 1

                                    End If

                                End If

                                ' Always true here, so the 27-table search runs for every 13-table
                                ' row that passed the flag checks.
                                If iKart_p2 = 1 Then
                                    'Продолжаем

                                    For iKart16 = 0 To vNumPozicIgrok27 - 1
                                        ' Column 0 of each 27-table row is compared with the three
                                        ' kept values. A row that matches one of them becomes the
                                        ' first row of a candidate pair.
                                        iKart_i1 = vPozicIgrok27(iKart16, 0)

                                        Select Case iKart_i1
                                            Case iPervayaKarta_i3, iPervayaKarta_k3, iPervayaKarta_m3

                                                ' Columns 1 and 2 of the first row go to l3 and n3
                                                ' for the shared-value search. They stay fixed while
                                                ' the inner loop scans for a second row.
                                                iPervayaKarta_j3 = vPozicIgrok27(iKart16, 0)
                                                iPervayaKarta_l3 = vPozicIgrok27(iKart16, 1)
                                                iPervayaKarta_n3 = vPozicIgrok27(iKart16, 2)
                                                iPervayaKarta_o3 = vPozicIgrok27(iKart16, 3)
                                                iPervayaKarta_p3 = vPozicIgrok27(iKart16, 4)

                                                If True Then

                                                    'поиск первой и второй карты для сравнения с другой картой
                                                    iSravnenie1 = 0

                                                    ' Finds which kept value the first row matched and
                                                    ' puts the other two in h1 and h2, dropping the
                                                    ' first match in i3, k3, m3 order. Example: with i3,
                                                    ' k3 and m3 of 12, 30 and 41 and a row whose column
                                                    ' 0 is 30, h1 and h2 become 12 and 41.
                                                    If iSravnenie1 = 0 Then
                                                        If iKart_i1 = iPervayaKarta_i3 Then
                                                            iKart_h1 = iPervayaKarta_k3
                                                            iKart_h2 = iPervayaKarta_m3
                                                            iSravnenie1 = 1
                                                        End If
                                                    End If

                                                    If iSravnenie1 = 0 Then
                                                        If iKart_i1 = iPervayaKarta_k3 Then
                                                            iKart_h1 = iPervayaKarta_i3
                                                            iKart_h2 = iPervayaKarta_m3
                                                            iSravnenie1 = 1
                                                        End If
                                                    End If

                                                    If iSravnenie1 = 0 Then
                                                        If iKart_i1 = iPervayaKarta_m3 Then
                                                            iKart_h1 = iPervayaKarta_i3
                                                            iKart_h2 = iPervayaKarta_k3
                                                            iSravnenie1 = 1
                                                        End If
                                                    End If

                                                    ' Always 1 here, because the Select Case above
                                                    ' matched one of the three values.
                                                    If iSravnenie1 = 1 Then
                                                        ' Second scan of the whole 27-table, pairing each
                                                        ' row whose column 0 equals h1 or h2 with the
                                                        ' current first row. Every row is tried both as
                                                        ' first and as second, so with distinct values each
                                                        ' pair of rows is examined in both orders.
                                                        For iKart17 = 0 To vNumPozicIgrok27 - 1
                                                            iKart_i1 = vPozicIgrok27(iKart17, 0)

                                                            Select Case iKart_i1
                                                                Case iKart_h1, iKart_h2

                                                                    ' Columns 1 and 2 of the second row, t1 and u1, are
                                                                    ' compared with l3 and n3 from the first row.
                                                                    iKart_s1 = vPozicIgrok27(iKart17, 0)
                                                                    iKart_t1 = vPozicIgrok27(iKart17, 1)
                                                                    iKart_u1 = vPozicIgrok27(iKart17, 2)
                                                                    iKart_v1 = vPozicIgrok27(iKart17, 3)
                                                                    iKart_w1 = vPozicIgrok27(iKart17, 4)

                                                                    If True Then

                                                                        'поиск первой и второй карты для сравнения
                                                                        iSravnenie2 = 0

                                                                        ' Becomes 1 whenever the row matched h1 or h2, which
                                                                        ' the Select Case already ensures. The later test on
                                                                        ' iSravnenie2 therefore filters nothing further.
                                                                        If iSravnenie2 = 0 Then
                                                                            If iKart_i1 = iKart_h1 Then
                                                                                iDrugayaKarta = iKart_h2
                                                                                iSravnenie2 = 1
                                                                            End If
                                                                        End If

                                                                        If iSravnenie2 = 0 Then
                                                                            If iKart_i1 = iKart_h2 Then
                                                                                iDrugayaKarta = iKart_h1
                                                                                iSravnenie2 = 1
                                                                            End If
                                                                        End If

                                                                        '=================================================
                                                                        'Ищем пару
                                                                        iSravnenie3 = 0
                                                                        ' Looks for a value common to both rows, trying
                                                                        ' t1=l3, t1=n3, u1=l3 and u1=n3 in that order and
                                                                        ' stopping at the first hit. The shared value goes
                                                                        ' to q3, r1 takes the first row's other column and
                                                                        ' r2 the second row's. Example: l3=5, n3=9, t1=9 and
                                                                        ' u1=14 fail the first test and pass the second,
                                                                        ' giving q3=9, r1=5 and r2=14.
                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_t1 = iPervayaKarta_l3 Then
                                                                                iKart_r1 = iPervayaKarta_n3
                                                                                iKart_r2 = iKart_u1

                                                                                iPervayaKarta_q3 = iKart_t1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_t1 = iPervayaKarta_n3 Then
                                                                                iKart_r1 = iPervayaKarta_l3
                                                                                iKart_r2 = iKart_u1

                                                                                iPervayaKarta_q3 = iKart_t1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        ' Reached only when t1 equals neither l3 nor n3. If
                                                                        ' both columns are shared, the earlier hit in the
                                                                        ' test order decides q3.
                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_u1 = iPervayaKarta_l3 Then
                                                                                iKart_r1 = iPervayaKarta_n3
                                                                                iKart_r2 = iKart_t1

                                                                                iPervayaKarta_q3 = iKart_u1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_u1 = iPervayaKarta_n3 Then
                                                                                iKart_r1 = iPervayaKarta_l3
                                                                                iKart_r2 = iKart_t1

                                                                                iPervayaKarta_q3 = iKart_u1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        'Если пара и одиночная карты найдены
                                                                        If iSravnenie2 = 1 And iSravnenie3 = 1 Then

                                                                            ' Both unshared values must get False from
                                                                            ' f2.fAdvantage_loss. Since each pair is examined in
                                                                            ' both orders and this test is symmetric in r1 and
                                                                            ' r2, the same shared value can be reported twice,
                                                                            ' once per order.
                                                                            If f2.fAdvantage_loss(iKart_r1) = False And _
                                                                            f2.fAdvantage_loss(iKart_r2) = False Then
                                                                                ' Only the first argument varies. The fourth
                                                                                ' argument is 2 here and 1 in the second pass, and
                                                                                ' the other arguments are identical in both passes.
                                                                                Call fMass3_Mass26(iPervayaKarta_q3, -1, _
                                                                                    11, 2, -1, -1, _
                                                                                    -1, -1)

                                                                            End If

                                                                        End If
                                                                        '=================================================

                                                                    End If

                                                            End Select

                                                        Next iKart17

                                                    End If

                                                End If

                                        End Select

                                    Next iKart16

                                End If

                            End If

                    End Select

                Next iKart15

            End If

        Next iKart13
        '=====================================================================================

        For iKart13 = 0 To vNumPozicProtivnik20 - 1
            ' Start of the second pass over the vPozicProtivnik tables, which uses the same column
            ' layout and the same zero-count and bound rules as the first pass.
            fKarta = vPozicProtivnik20(iKart13, 0)
            fIhrok = vPozicProtivnik20(iKart13, 1)
            iKart_l2 = vPozicProtivnik20(iKart13, 3)
            iKart_m1 = vPozicProtivnik20(iKart13, 4)
            iKart_m2 = vPozicProtivnik20(iKart13, 5)

            ' The same filter as the first pass, except that column 1 is vetted with
            ' f2.fAdvantage_prize_4Z. Both f2 calls still run because And does not short-circuit.
            If f2.fPosRoundPos(fKarta, fIhrok) = True And f2.fAdvantage_prize_4Z(fIhrok) = False Then
                'продолжаем

                For iKart15 = 0 To vNumPozicProtivnik13 - 1
                    ' Columns 0, 3, 4 and 5 again form the group of four values searched for
                    ' fKarta.
                    iKart_i1 = vPozicProtivnik13(iKart15, 0)
                    iKart_j1 = vPozicProtivnik13(iKart15, 3)
                    iKart_k1 = vPozicProtivnik13(iKart15, 4)
                    iKart_l1 = vPozicProtivnik13(iKart15, 5)

                    Select Case fKarta
                        Case iKart_i1, iKart_j1, iKart_k1, iKart_l1
                            'продолжаем

                            iKart_n1 = vPozicProtivnik13(iKart15, 0)
                            iKart_n2 = vPozicProtivnik13(iKart15, 3)
                            iKart_o1 = vPozicProtivnik13(iKart15, 4)
                            iKart_o2 = vPozicProtivnik13(iKart15, 5)

                            ' Columns 8 and 9 are vetted with f2.fAdvantage_prize_4Z, and column
                            ' 10 is read for the Protivnik "+" case.
                            iKart_q1 = vPozicProtivnik13(iKart15, 8)
                            iKart_q2 = vPozicProtivnik13(iKart15, 9)

                            iKart_p1 = vPozicProtivnik13(iKart15, 10)

                            ' Uses the Protivnik string with the same "0"/"+" rule that Igrok
                            ' follows in the first pass. Any other Protivnik value stops every
                            ' 13-table row of this pass.
                            If f2.fAdvantage_prize_4Z(iKart_q1) = False And _
                            f2.fAdvantage_prize_4Z(iKart_q2) = False And _
                            (Protivnik = "0" Or (Protivnik = "+" And iKart_p1 = 0)) Then
                                'показатель успешного результата (0-нет, 1-да)
                                iKart_p2 = 0

                                ' Drops the first of the four columns that equals fKarta and keeps
                                ' the other three in column order, exactly as in the first pass.
                                ' iKart_p2 always ends at 1.
                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_i1 Then
                                        iPervayaKarta_i3 = iKart_j1
                                        iPervayaKarta_k3 = iKart_k1
                                        iPervayaKarta_m3 = iKart_l1
                                        iKart_p2 = 1

                                    End If

                                End If


                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_j1 Then
                                        iPervayaKarta_i3 = iKart_i1
                                        iPervayaKarta_k3 = iKart_k1
                                        iPervayaKarta_m3 = iKart_l1
                                        iKart_p2 = 1

                                    End If

                                End If

                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_k1 Then
                                        iPervayaKarta_i3 = iKart_i1
                                        iPervayaKarta_k3 = iKart_j1
                                        iPervayaKarta_m3 = iKart_l1
                                        iKart_p2 = 1

                                    End If

                                End If

                                If iKart_p2 = 0 Then
                                    If fKarta = iKart_l1 Then
                                        iPervayaKarta_i3 = iKart_i1
                                        iPervayaKarta_k3 = iKart_j1
                                        iPervayaKarta_m3 = iKart_k1
                                        iKart_p2 = 1

                                    End If

                                End If

                                ' Always true at this point, so every 13-table row that passed the
                                ' gate reaches the 27-table search.
                                If iKart_p2 = 1 Then
                                    'Продолжаем

                                    For iKart16 = 0 To vNumPozicProtivnik27 - 1
                                        ' Each 27-table row whose column 0 is one of the kept
                                        ' values starts a candidate pair. Its columns 1 and 2 go
                                        ' to l3 and n3.
                                        iKart_i1 = vPozicProtivnik27(iKart16, 0)

                                        Select Case iKart_i1
                                            Case iPervayaKarta_i3, iPervayaKarta_k3, iPervayaKarta_m3

                                                iPervayaKarta_j3 = vPozicProtivnik27(iKart16, 0)
                                                iPervayaKarta_l3 = vPozicProtivnik27(iKart16, 1)
                                                iPervayaKarta_n3 = vPozicProtivnik27(iKart16, 2)
                                                iPervayaKarta_o3 = vPozicProtivnik27(iKart16, 3)
                                                iPervayaKarta_p3 = vPozicProtivnik27(iKart16, 4)

                                                If True Then

                                                    'поиск первой и второй карты для сравнения с другой картой
                                                    iSravnenie1 = 0

                                                    ' Leaves in h1 and h2 the two kept values that this
                                                    ' row did not match, ready for the second-row scan.
                                                    If iSravnenie1 = 0 Then
                                                        If iKart_i1 = iPervayaKarta_i3 Then
                                                            iKart_h1 = iPervayaKarta_k3
                                                            iKart_h2 = iPervayaKarta_m3
                                                            iSravnenie1 = 1
                                                        End If
                                                    End If

                                                    If iSravnenie1 = 0 Then
                                                        If iKart_i1 = iPervayaKarta_k3 Then
                                                            iKart_h1 = iPervayaKarta_i3
                                                            iKart_h2 = iPervayaKarta_m3
                                                            iSravnenie1 = 1
                                                        End If
                                                    End If

                                                    If iSravnenie1 = 0 Then
                                                        If iKart_i1 = iPervayaKarta_m3 Then
                                                            iKart_h1 = iPervayaKarta_i3
                                                            iKart_h2 = iPervayaKarta_k3
                                                            iSravnenie1 = 1
                                                        End If
                                                    End If

                                                    ' Always 1 here, since the Select Case above matched
                                                    ' one of the three values.
                                                    If iSravnenie1 = 1 Then
                                                        ' Rescans the whole 27-table for a second row whose
                                                        ' column 0 equals h1 or h2. As in the first pass,
                                                        ' each qualifying pair is seen in both orders.
                                                        For iKart17 = 0 To vNumPozicProtivnik27 - 1
                                                            iKart_i1 = vPozicProtivnik27(iKart17, 0)

                                                            Select Case iKart_i1
                                                                Case iKart_h1, iKart_h2

                                                                    ' Columns 1 and 2 of the second row are compared
                                                                    ' with l3 and n3 of the first row below.
                                                                    iKart_s1 = vPozicProtivnik27(iKart17, 0)
                                                                    iKart_t1 = vPozicProtivnik27(iKart17, 1)
                                                                    iKart_u1 = vPozicProtivnik27(iKart17, 2)
                                                                    iKart_v1 = vPozicProtivnik27(iKart17, 3)
                                                                    iKart_w1 = vPozicProtivnik27(iKart17, 4)

                                                                    If True Then

                                                                        'поиск первой и второй карты для сравнения
                                                                        iSravnenie2 = 0

                                                                        If iSravnenie2 = 0 Then
                                                                            If iKart_i1 = iKart_h1 Then
                                                                                iDrugayaKarta = iKart_h2
                                                                                iSravnenie2 = 1
                                                                            End If
                                                                        End If

                                                                        If iSravnenie2 = 0 Then
                                                                            If iKart_i1 = iKart_h2 Then
                                                                                iDrugayaKarta = iKart_h1
                                                                                iSravnenie2 = 1
                                                                            End If
                                                                        End If

                                                                        '=================================================
                                                                        'Ищем пару
                                                                        iSravnenie3 = 0
                                                                        ' The same shared-value search as the first pass.
                                                                        ' The first hit among t1=l3, t1=n3, u1=l3 and u1=n3
                                                                        ' sets q3, with r1 and r2 taking the unshared
                                                                        ' columns of the first and second row.
                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_t1 = iPervayaKarta_l3 Then
                                                                                iKart_r1 = iPervayaKarta_n3
                                                                                iKart_r2 = iKart_u1

                                                                                iPervayaKarta_q3 = iKart_t1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_t1 = iPervayaKarta_n3 Then
                                                                                iKart_r1 = iPervayaKarta_l3
                                                                                iKart_r2 = iKart_u1

                                                                                iPervayaKarta_q3 = iKart_t1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_u1 = iPervayaKarta_l3 Then
                                                                                iKart_r1 = iPervayaKarta_n3
                                                                                iKart_r2 = iKart_t1

                                                                                iPervayaKarta_q3 = iKart_u1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        If iSravnenie3 = 0 Then
                                                                            If iKart_u1 = iPervayaKarta_n3 Then
                                                                                iKart_r1 = iPervayaKarta_l3
                                                                                iKart_r2 = iKart_t1

                                                                                iPervayaKarta_q3 = iKart_u1

                                                                                iSravnenie3 = 1
                                                                            End If
                                                                        End If

                                                                        'Если пара и одиночная карты найдены
                                                                        If iSravnenie2 = 1 And iSravnenie3 = 1 Then

                                                                            ' Both unshared values must get False from
                                                                            ' f2.fAdvantage_prize_4Z before the shared value is
                                                                            ' reported.
                                                                            If f2.fAdvantage_prize_4Z(iKart_r1) = False And _
                                                                            f2.fAdvantage_prize_4Z(iKart_r2) = False Then
                                                                                ' The same call as the first pass, with 1 as the
                                                                                ' fourth argument where the first pass passes 2.
                                                                                Call fMass3_Mass26(iPervayaKarta_q3, -1, _
                                                                                    11, 1, -1, -1, _
                                                                                    -1, -1)

                                                                            End If

                                                                        End If
                                                                        '=================================================

                                                                    End If

                                                            End Select

                                                        Next iKart17

                                                    End If

                                                End If

                                        End Select

                                    Next iKart16

                                End If

                            End If

                    End Select

                Next iKart15

            End If

        Next iKart13
        '=====================================================================================

    End Sub '# fF4Z_1B_Plus_1B_13Z_23Z_Plus_13Z_23Z


End Class
