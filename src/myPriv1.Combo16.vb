' Searches precomputed position tables for a value that passes a chain of linked checks. On the
' first hit, it stores that value in vPozicIgrok and sets vFlag3 to 1. The parameter picks the
' table set: 2 scans the vPozicIgrok15/24/20 tables against f2's loss and keep-advantage tests, 1
' scans the vPozicProtivnik15/24/20 tables against f2's prize tests, and any other value does
' nothing. Each search nests six loops that join rows across the three tables by matching column
' values. The shared fields vPos1_1 and vPos2_1 serve as scratch state, and the tables and their
' counts must be filled before the call.
Partial Public Class myPriv1

    ''' <summary>
    ''' The caller learns of success only through vFlag3 and vPozicIgrok. This method never clears
    ''' vFlag3, so a 1 left by an earlier call stays when this search finds nothing. vPos1_1 and
    ''' vPos2_1 may be overwritten even when no match is found.
    ''' </summary>
    Private Sub fCombo16(ByVal n As Integer)

        '======================= ПОКЕР 1-1 ================================
        If n = 2 Then
            'тренировка пар
            Dim j5 As Integer
            ' Each pozic array has four slots, but only slots 0–2 of pozic1, 0–1 of pozic2 and 0
            ' of pozic3 are filled and read. All three are reloaded from row j5 on every pass of
            ' the outer loop.
            Dim pozic1(3) As Integer
            Dim pozic2(3) As Integer
            Dim pozic3(3) As Integer
            ' The outer loop covers the first vNumPozicIgrok15 rows of vPozicIgrok15, so the count
            ' must not exceed the table's first dimension. Rows need at least eight columns, since
            ' index 7 is read. With a count of 0 the whole block does nothing.
            For j5 = 0 To vNumPozicIgrok15 - 1
                ' Columns 0–2 of the row are the three values that a first-level vPozicIgrok24 row
                ' must start from.
                pozic1(0) = vPozicIgrok15(j5, 0)
                pozic1(1) = vPozicIgrok15(j5, 1)
                pozic1(2) = vPozicIgrok15(j5, 2)
                ' Columns 6 and 7 are the two values that second- and third-level rows of
                ' vPozicIgrok15 and vPozicIgrok24 must start from.
                pozic2(0) = vPozicIgrok15(j5, 6)
                pozic2(1) = vPozicIgrok15(j5, 7)

                ' Column 3 is kept for the very last test, where it must equal column 3 of the
                ' final joined vPozicIgrok15 row.
                pozic3(0) = vPozicIgrok15(j5, 3)

                ' The row is skipped unless fAdvantage_loss is False for all five values. VB's And
                ' does not short-circuit, so all five calls run even after one fails.
                If (Not f2.fAdvantage_loss(pozic1(0))) And _
                   (Not f2.fAdvantage_loss(pozic1(1))) And _
                   (Not f2.fAdvantage_loss(pozic1(2))) And _
                   (Not f2.fAdvantage_loss(pozic2(0))) And _
                   (Not f2.fAdvantage_loss(pozic2(1))) Then
                    Dim j6 As Integer
                    'перебор всех входных заходов противника
                    For j6 = 0 To vNumPozicIgrok24 - 1
                        ' vPos1_1 is a shared field, not a local, used here as scratch for column
                        ' 0 of the current row. Inner loops reuse it, which is why the match is
                        ' copied to vPos2_1 before going deeper.
                        vPos1_1 = vPozicIgrok24(j6, 0)
                        ' This is the join condition: the vPozicIgrok24 row counts only when its
                        ' column 0 equals one of the three values taken from the outer row.
                        If vPos1_1 = pozic1(0) Or vPos1_1 = pozic1(1) Or vPos1_1 = pozic1(2) Then
                            'найдена связка
                            Dim pr1_0, pr1_1, pr1_4, pr1_5, pr1_2, pr1_3 As Integer
                            ' Columns 2 and 3 of this row form a pair. One member must reappear as
                            ' column 3 of a second-level vPozicIgrok15 row, and the other is
                            ' carried on as pr1_1.
                            pr1_0 = vPozicIgrok24(j6, 1)
                            pr1_4 = vPozicIgrok24(j6, 4)
                            pr1_5 = vPozicIgrok24(j6, 5)
                            pr1_2 = vPozicIgrok24(j6, 2)
                            pr1_3 = vPozicIgrok24(j6, 3)
                            ' Column 1 must give False from fAdvantage_loss. Columns 4 and 5 must
                            ' each pass fNotToLoseAdvantage, paired with column 2 and the fixed
                            ' arguments -1 and 2.
                            If (Not f2.fAdvantage_loss(pr1_0)) And _
                                f2.fNotToLoseAdvantage(pr1_4, pr1_2, -1, 2) And _
                                f2.fNotToLoseAdvantage(pr1_5, pr1_2, -1, 2) Then
                                'найден приз дающий Вам преимущество
                                vPos2_1 = vPos1_1 'сохранить найденный заход

                                ' vPos2_1 now holds column 0 of the matched vPozicIgrok24 row,
                                ' which becomes vPozicIgrok on success. It is set before the
                                ' deeper loops run, so it stays changed even when they find
                                ' nothing.
                                Dim j7 As Integer
                                ' At the second level, vPozicIgrok15 is scanned again for rows
                                ' whose column 0 equals column 6 or 7 of the outer row.
                                For j7 = 0 To vNumPozicIgrok15 - 1
                                    vPos1_1 = vPozicIgrok15(j7, 0)
                                    If vPos1_1 = pozic2(0) Or vPos1_1 = pozic2(1) Then
                                        Dim pr2, pr3, pr4, pr5, pr6, pl19 As Integer
                                        ' pr3 and pr4 (columns 1 and 2) are matched later against
                                        ' a vPozicIgrok20 row. The pl19 read here is replaced by
                                        ' the third-level row's column 0 before the final loop
                                        ' uses it.
                                        pr2 = vPozicIgrok15(j7, 3)
                                        pr3 = vPozicIgrok15(j7, 1)
                                        pr4 = vPozicIgrok15(j7, 2)
                                        pr5 = vPozicIgrok15(j7, 6)
                                        pr6 = vPozicIgrok15(j7, 7)
                                        pl19 = vPozicIgrok15(j7, 0)
                                        Dim Flag1, prFound As Integer
                                        ' Flag1 records which member of the pair (pr1_2, pr1_3)
                                        ' equals this row's column 3, and the other member goes to
                                        ' pr1_1. Example: with pr1_2 = 5, pr1_3 = 9 and pr2 = 9,
                                        ' the first test fails and the second passes, so pr1_1 =
                                        ' 5. If both pair values equal pr2, the first test wins.
                                        Flag1 = 0
                                        If Flag1 = 0 Then
                                            If pr2 = pr1_2 Then
                                                Flag1 = 1
                                                prFound = pr1_2
                                                pr1_1 = pr1_3
                                            End If
                                        End If
                                        ' This test is reached only when the first one did not
                                        ' match, so it can never override an earlier choice of
                                        ' pr1_1.
                                        If Flag1 = 0 Then
                                            If pr2 = pr1_3 Then
                                                Flag1 = 1
                                                prFound = pr1_3
                                                pr1_1 = pr1_2
                                            End If
                                        End If
                                        ' A row matching neither pair member is skipped. Otherwise
                                        ' columns 1, 2, 6 and 7 of the second-level row must all
                                        ' give False from fAdvantage_loss.
                                        If Flag1 = 1 Then
                                            If (Not f2.fAdvantage_loss(pr3)) And _
                                                (Not f2.fAdvantage_loss(pr4)) And _
                                                (Not f2.fAdvantage_loss(pr5)) And _
                                                (Not f2.fAdvantage_loss(pr6)) Then
                                                Dim j8 As Integer
                                                'перебор всех ведущих входных 1-го захода противника
                                                For j8 = 0 To vNumPozicIgrok24 - 1
                                                    ' The third level makes another pass over
                                                    ' vPozicIgrok24, keyed on the same pozic2 values.
                                                    ' This row and the second-level row may therefore
                                                    ' start from different members of pozic2.
                                                    vPos1_1 = vPozicIgrok24(j8, 0)
                                                    If vPos1_1 = pozic2(0) Or vPos1_1 = pozic2(1) Then
                                                        'найдена связка
                                                        Dim pr7, pr8, pr9, pr10, pr11 As Integer
                                                        pr7 = vPozicIgrok24(j8, 1)
                                                        pr8 = vPozicIgrok24(j8, 4)
                                                        pr9 = vPozicIgrok24(j8, 5)
                                                        pr10 = vPozicIgrok24(j8, 2)
                                                        pr11 = vPozicIgrok24(j8, 3)
                                                        ' pl19 takes this row's column 0, which the final
                                                        ' loop uses to locate its vPozicIgrok15 row.
                                                        pl19 = vPozicIgrok24(j8, 0)
                                                        ' The third-level row must contain pr1_1 in column 2
                                                        ' or 3. This ties it to the leftover member of the
                                                        ' first-level pair.
                                                        If pr10 = pr1_1 Or pr11 = pr1_1 Then
                                                            'если найденный первый приз зацепляется
                                                            If (Not f2.fAdvantage_loss(pr7)) And _
                                                               (Not f2.fAdvantage_loss(pr8)) And _
                                                               (Not f2.fAdvantage_loss(pr9)) Then
                                                                Dim j9 As Integer
                                                                ' At the fourth level, each vPozicIgrok20 row needs
                                                                ' at least six columns. Columns 3–5 are compared
                                                                ' with pr1_1, and columns 0–1 with pr3 and pr4.
                                                                For j9 = 0 To vNumPozicIgrok20 - 1
                                                                    Dim pr12, pr13, pr14, pr15, pr16 As Integer
                                                                    Dim pl17, pl18, pl20, pl21, pr17 As Integer
                                                                    pr12 = vPozicIgrok20(j9, 3)
                                                                    pr13 = vPozicIgrok20(j9, 4)
                                                                    pr14 = vPozicIgrok20(j9, 5)
                                                                    pr15 = vPozicIgrok20(j9, 0)
                                                                    pr16 = vPozicIgrok20(j9, 1)
                                                                    ' pl17 becomes 1 when pr1_1 appears in any of
                                                                    ' columns 3, 4 or 5. It is reset to 0 for every row.
                                                                    pl17 = 0
                                                                    If pl17 = 0 Then
                                                                        pr17 = pr1_1
                                                                        If pr17 = pr12 Or pr17 = pr13 Or pr17 = pr14 Then
                                                                            pl17 = 1
                                                                        End If
                                                                    End If
                                                                    ' pl18 becomes 1 when pr3 or pr4 appears in column 0
                                                                    ' or 1, and pl21 receives whichever of the two did
                                                                    ' not match. Example: with pr3 = 11, pr4 = 14 and
                                                                    ' columns 0 and 1 equal to 14 and 20, pr3 fails, so
                                                                    ' pl20 = 14 and pl21 = 11.
                                                                    pl18 = 0
                                                                    If pl18 = 0 Then
                                                                        pr17 = pr3
                                                                        If pr17 = pr15 Or pr17 = pr16 Then
                                                                            pl18 = 1
                                                                            pl20 = pr3
                                                                            pl21 = pr4
                                                                        End If
                                                                    End If
                                                                    ' This test runs only if pr3 failed. When both pr3
                                                                    ' and pr4 match, pr3 is kept in pl20 and pl21 is
                                                                    ' pr4.
                                                                    If pl18 = 0 Then
                                                                        pr17 = pr4
                                                                        If pr17 = pr15 Or pr17 = pr16 Then
                                                                            pl18 = 1
                                                                            pl20 = pr4
                                                                            pl21 = pr3
                                                                        End If
                                                                    End If
                                                                    ' Both links must hold before the row's columns 0
                                                                    ' and 1, and the unmatched pl21, are tested.
                                                                    If pl17 = 1 And pl18 = 1 Then
                                                                        ' pr15 and pr16 must give False from
                                                                        ' fAdvantage_loss, and pl21 must give False from
                                                                        ' fCheck_3Z_Protivnik.
                                                                        If (Not f2.fAdvantage_loss(pr15)) And _
                                                                           (Not f2.fAdvantage_loss(pr16)) And _
                                                                           (Not f2.fCheck_3Z_Protivnik(pl21)) Then

                                                                            Dim j10 As Integer
                                                                            ' The fifth level finds the vPozicIgrok15 rows whose
                                                                            ' column 0 equals pl19 from the third-level row.
                                                                            For j10 = 0 To vNumPozicIgrok15 - 1
                                                                                vPos1_1 = vPozicIgrok15(j10, 0)
                                                                                If vPos1_1 = pl19 Then
                                                                                    Dim pr18, pr19, pr20 As Integer
                                                                                    pr18 = vPozicIgrok15(j10, 3)
                                                                                    pr19 = vPozicIgrok15(j10, 6)
                                                                                    pr20 = vPozicIgrok15(j10, 7)
                                                                                    ' The final check ties back to the outer row: column
                                                                                    ' 3 here must equal pozic3(0), and columns 6 and 7
                                                                                    ' must give False from fAdvantage_loss.
                                                                                    If (pozic3(0) = pr18) And _
                                                                                        (Not f2.fAdvantage_loss(pr19)) And _
                                                                                        (Not f2.fAdvantage_loss(pr20)) Then

                                                                                        ' Success writes the saved first-level value, not
                                                                                        ' the current vPos1_1. Return then leaves all loops
                                                                                        ' at once, so the first match in loop order is the
                                                                                        ' result.
                                                                                        vPozicIgrok = vPos2_1
                                                                                        vFlag3 = 1
                                                                                        Return
                                                                                    End If
                                                                                End If
                                                                            Next

                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

        'тренировка пар на протиника
        If n = 1 Then
            'тренировка пар
            Dim j5 As Integer
            ' This block runs the same search as the n = 2 block, but on the vPozicProtivnik
            ' tables. These locals are declared anew inside this If block, so names shared with
            ' the n = 2 block do not clash.
            Dim pozic1(3) As Integer
            Dim pozic2(3) As Integer
            Dim pozic3(3) As Integer
            ' The same row layout is expected here: at least eight columns in vPozicProtivnik15
            ' and six in vPozicProtivnik24 and vPozicProtivnik20, with counts within each first
            ' dimension.
            For j5 = 0 To vNumPozicProtivnik15 - 1
                pozic1(0) = vPozicProtivnik15(j5, 0)
                pozic1(1) = vPozicProtivnik15(j5, 1)
                pozic1(2) = vPozicProtivnik15(j5, 2)
                pozic2(0) = vPozicProtivnik15(j5, 6)
                pozic2(1) = vPozicProtivnik15(j5, 7)

                pozic3(0) = vPozicProtivnik15(j5, 3)

                ' Every single-value test here uses fAdvantage_prize_4Z in place of
                ' fAdvantage_loss. A row passes only if the test is False for all five values.
                If (Not f2.fAdvantage_prize_4Z(pozic1(0))) And _
                       (Not f2.fAdvantage_prize_4Z(pozic1(1))) And _
                       (Not f2.fAdvantage_prize_4Z(pozic1(2))) And _
                       (Not f2.fAdvantage_prize_4Z(pozic2(0))) And _
                       (Not f2.fAdvantage_prize_4Z(pozic2(1))) Then
                    Dim j6 As Integer
                    'перебор всех входных заходов противника
                    For j6 = 0 To vNumPozicProtivnik24 - 1
                        ' vPos1_1 is again the shared scratch field, so the match is copied to
                        ' vPos2_1 before the deeper loops reuse it.
                        vPos1_1 = vPozicProtivnik24(j6, 0)
                        If vPos1_1 = pozic1(0) Or vPos1_1 = pozic1(1) Or vPos1_1 = pozic1(2) Then
                            'найдена связка
                            Dim pr1_0, pr1_1, pr1_4, pr1_5, pr1_2, pr1_3 As Integer
                            pr1_0 = vPozicProtivnik24(j6, 1)
                            pr1_4 = vPozicProtivnik24(j6, 4)
                            pr1_5 = vPozicProtivnik24(j6, 5)
                            pr1_2 = vPozicProtivnik24(j6, 2)
                            pr1_3 = vPozicProtivnik24(j6, 3)
                            ' In place of fNotToLoseAdvantage, columns 4 and 5 must each give
                            ' False from fAdvantage_prize, called with column 2 and the same -1
                            ' and 2 arguments.
                            If (Not f2.fAdvantage_prize_4Z(pr1_0)) And _
                                (Not f2.fAdvantage_prize(pr1_4, pr1_2, -1, 2)) And _
                                (Not f2.fAdvantage_prize(pr1_5, pr1_2, -1, 2)) Then
                                'найден приз дающий Вам преимущество
                                vPos2_1 = vPos1_1 'сохранить найденный заход

                                Dim j7 As Integer
                                ' The second level is keyed on columns 6 and 7 of the outer row,
                                ' as in the n = 2 search.
                                For j7 = 0 To vNumPozicProtivnik15 - 1
                                    vPos1_1 = vPozicProtivnik15(j7, 0)
                                    If vPos1_1 = pozic2(0) Or vPos1_1 = pozic2(1) Then
                                        Dim pr2, pr3, pr4, pr5, pr6, pl19 As Integer
                                        pr2 = vPozicProtivnik15(j7, 3)
                                        pr3 = vPozicProtivnik15(j7, 1)
                                        pr4 = vPozicProtivnik15(j7, 2)
                                        pr5 = vPozicProtivnik15(j7, 6)
                                        pr6 = vPozicProtivnik15(j7, 7)
                                        pl19 = vPozicProtivnik15(j7, 0)
                                        Dim Flag1, prFound As Integer
                                        ' Pair selection works the same way: pr1_1 receives the
                                        ' member of (pr1_2, pr1_3) that did not match column 3,
                                        ' and the first member wins a tie.
                                        Flag1 = 0
                                        If Flag1 = 0 Then
                                            If pr2 = pr1_2 Then
                                                Flag1 = 1
                                                prFound = pr1_2
                                                pr1_1 = pr1_3
                                            End If
                                        End If
                                        If Flag1 = 0 Then
                                            If pr2 = pr1_3 Then
                                                Flag1 = 1
                                                prFound = pr1_3
                                                pr1_1 = pr1_2
                                            End If
                                        End If
                                        If Flag1 = 1 Then
                                            ' All four remaining values of the second-level row
                                            ' must give False from fAdvantage_prize_4Z.
                                            If (Not f2.fAdvantage_prize_4Z(pr3)) And _
                                                (Not f2.fAdvantage_prize_4Z(pr4)) And _
                                                (Not f2.fAdvantage_prize_4Z(pr5)) And _
                                                (Not f2.fAdvantage_prize_4Z(pr6)) Then
                                                Dim j8 As Integer
                                                'перебор всех ведущих входных 1-го захода противника
                                                For j8 = 0 To vNumPozicProtivnik24 - 1
                                                    vPos1_1 = vPozicProtivnik24(j8, 0)
                                                    If vPos1_1 = pozic2(0) Or vPos1_1 = pozic2(1) Then
                                                        'найдена связка
                                                        Dim pr7, pr8, pr9, pr10, pr11 As Integer
                                                        pr7 = vPozicProtivnik24(j8, 1)
                                                        pr8 = vPozicProtivnik24(j8, 4)
                                                        pr9 = vPozicProtivnik24(j8, 5)
                                                        pr10 = vPozicProtivnik24(j8, 2)
                                                        pr11 = vPozicProtivnik24(j8, 3)
                                                        ' The pl19 from the third-level row replaces the one
                                                        ' read at the second level and keys the final loop.
                                                        pl19 = vPozicProtivnik24(j8, 0)
                                                        ' pr1_1 must appear in column 2 or 3 of this row,
                                                        ' linking it to the first-level pair.
                                                        If pr10 = pr1_1 Or pr11 = pr1_1 Then
                                                            'если найденный первый приз зацепляется
                                                            If (Not f2.fAdvantage_prize_4Z(pr7)) And _
                                                               (Not f2.fAdvantage_prize_4Z(pr8)) And _
                                                               (Not f2.fAdvantage_prize_4Z(pr9)) Then
                                                                Dim j9 As Integer
                                                                For j9 = 0 To vNumPozicProtivnik20 - 1
                                                                    Dim pr12, pr13, pr14, pr15, pr16 As Integer
                                                                    Dim pl17, pl18, pl20, pl21, pr17 As Integer
                                                                    pr12 = vPozicProtivnik20(j9, 3)
                                                                    pr13 = vPozicProtivnik20(j9, 4)
                                                                    pr14 = vPozicProtivnik20(j9, 5)
                                                                    pr15 = vPozicProtivnik20(j9, 0)
                                                                    pr16 = vPozicProtivnik20(j9, 1)
                                                                    ' pl17 marks pr1_1 in columns 3–5 of the
                                                                    ' vPozicProtivnik20 row. pl18 and pl21 work as in
                                                                    ' the n = 2 block, with pr3 tried before pr4.
                                                                    pl17 = 0
                                                                    If pl17 = 0 Then
                                                                        pr17 = pr1_1
                                                                        If pr17 = pr12 Or pr17 = pr13 Or pr17 = pr14 Then
                                                                            pl17 = 1
                                                                        End If
                                                                    End If
                                                                    pl18 = 0
                                                                    If pl18 = 0 Then
                                                                        pr17 = pr3
                                                                        If pr17 = pr15 Or pr17 = pr16 Then
                                                                            pl18 = 1
                                                                            pl20 = pr3
                                                                            pl21 = pr4
                                                                        End If
                                                                    End If
                                                                    If pl18 = 0 Then
                                                                        pr17 = pr4
                                                                        If pr17 = pr15 Or pr17 = pr16 Then
                                                                            pl18 = 1
                                                                            pl20 = pr4
                                                                            pl21 = pr3
                                                                        End If
                                                                    End If
                                                                    If pl17 = 1 And pl18 = 1 Then

                                                                        ' The check on pl21 here is fCheck_3Z_Igrok, where
                                                                        ' the n = 2 block calls fCheck_3Z_Protivnik.
                                                                        If (Not f2.fAdvantage_prize_4Z(pr15)) And _
                                                                           (Not f2.fAdvantage_prize_4Z(pr16)) And _
                                                                           (Not f2.fCheck_3Z_Igrok(pl21)) Then

                                                                            Dim j10 As Integer
                                                                            For j10 = 0 To vNumPozicProtivnik15 - 1
                                                                                vPos1_1 = vPozicProtivnik15(j10, 0)
                                                                                If vPos1_1 = pl19 Then
                                                                                    Dim pr18, pr19, pr20 As Integer
                                                                                    pr18 = vPozicProtivnik15(j10, 3)
                                                                                    pr19 = vPozicProtivnik15(j10, 6)
                                                                                    pr20 = vPozicProtivnik15(j10, 7)
                                                                                    ' Column 3 of the matching vPozicProtivnik15 row
                                                                                    ' must equal pozic3(0), and its columns 6 and 7 must
                                                                                    ' give False from fAdvantage_prize_4Z.
                                                                                    If (pozic3(0) = pr18) And _
                                                                                        (Not f2.fAdvantage_prize_4Z(pr19)) And _
                                                                                        (Not f2.fAdvantage_prize_4Z(pr20)) Then
                                                                                        ' Even in this search the result goes to
                                                                                        ' vPozicIgrok, not to a Protivnik field, together
                                                                                        ' with vFlag3 = 1 and an immediate exit from all
                                                                                        ' loops.
                                                                                        vPozicIgrok = vPos2_1
                                                                                        vFlag3 = 1
                                                                                        Return
                                                                                    End If
                                                                                End If
                                                                            Next

                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

            Next


        End If
        '=============================== FINE ======================================

    End Sub

End Class
