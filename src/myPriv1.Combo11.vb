Partial Public Class myPriv1
    ''' <summary>
    ''' Searches through six nested loops (12, 27, 24, 15, 27, 24), so the worst-case cost is the
    ''' product of the row counts. For example, 10 rows in each table gives 1,000,000 inner checks.
    ''' n = 2 reads the Igrok tables and n = 1 the Protivnik tables; any other n does nothing. The
    ''' first match ends the search, so row order sets priority.
    ''' </summary>
    Private Sub fCombo11(ByVal n As Integer)

        ' All of these are ordinary Integer locals that start at 0 on every call. Only the
        ' myGlobalData fields and vFlag3 keep values from one call to the next.
        Dim i, j, k, ii, jj, kk, Ll, mm, ii1, jj1, kk1, Ll1, mm1, ii2, jj2, kk5, L5, m5, ii5, jj5, _
            n1, o1, p1, q1, r1, i5, k5, ii55, jj55, kk55, Ll55, mm55, ii15, jj15, Ll5, mm5, nn5 As Integer

        ' The n = 1 block below is a separate If, not an ElseIf. A failed n = 2 search therefore
        ' falls through to it, fails its n = 1 test, and the Sub ends with no result written.
        If n = 2 Then
            ' When the count is 0 the body never runs, and vFlag3 and vPozicIgrok keep their
            ' previous values. Rows at or past the count are ignored, so no count may exceed the
            ' first bound of its array.
            For ii = 0 To myGlobalData.vNumPozicIgrok12 - 1
                ' i is column 0 of the current vPozicIgrok12 row. It is the position written to
                ' vPozicIgrok on success, and the vPozicIgrok27 and vPozicIgrok24 loops below look
                ' only at rows with this same position.
                i = myGlobalData.vPozicIgrok12(ii, 0)
                ' vPos1_1 is a myGlobalData field used as scratch for each row comparison. The
                ' nested loops keep overwriting it, so after the Sub returns it holds the last
                ' column-0 value that was read.
                For ii2 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok27(ii2, 0)
                    ' If several vPozicIgrok27 rows share position i, each one is tried in turn. A
                    ' row that leads nowhere just lets the loop move to the next one.
                    If myGlobalData.vPos1_1 = i Then
                        ' j always equals i here, because the row was matched on column 0.
                        ' fAdvantage_loss(j) therefore tests the candidate position itself.
                        j = myGlobalData.vPozicIgrok27(ii2, 0)
                        ' k5 and L5 feed both the i5 test and the f2 checks. m5 and kk5 serve only
                        ' to filter the vPozicIgrok24 rows through kk1.
                        k5 = myGlobalData.vPozicIgrok27(ii2, 1)
                        L5 = myGlobalData.vPozicIgrok27(ii2, 2)
                        m5 = myGlobalData.vPozicIgrok27(ii2, 3)
                        kk5 = myGlobalData.vPozicIgrok27(ii2, 4)
                        ' Each matching vPozicIgrok27 row is paired with each vPozicIgrok24 row at
                        ' i. For example, two 27 rows and three 24 rows at one position give six
                        ' pairs to test.
                        For jj1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(jj1, 0)
                            If myGlobalData.vPos1_1 = i Then
                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                ' kk, Ll and mm depend only on ii. They get the same values for
                                ' every jj1, and they define the three positions that the
                                ' vPozicIgrok15 and second vPozicIgrok27 searches must hit.
                                kk = myGlobalData.vPozicIgrok12(ii, 1)
                                Ll = myGlobalData.vPozicIgrok12(ii, 2)
                                mm = myGlobalData.vPozicIgrok12(ii, 3)
                                ' ii1 also equals i, because this row was matched on column 0 as
                                ' well.
                                ii1 = myGlobalData.vPozicIgrok24(jj1, 0)
                                ' jj2, mm1 and Ll1 each go to fNotToLoseAdvantage with kk1 as the
                                ' second argument. Column 3 of this vPozicIgrok24 row is not read
                                ' in fCombo11.
                                jj2 = myGlobalData.vPozicIgrok24(jj1, 1)
                                mm1 = myGlobalData.vPozicIgrok24(jj1, 4)
                                Ll1 = myGlobalData.vPozicIgrok24(jj1, 5)
                                kk1 = myGlobalData.vPozicIgrok24(jj1, 2)
                                ' The vPozicIgrok24 row is used only if its column 2 differs from
                                ' columns 3 and 4 of the matched vPozicIgrok27 row.
                                If kk1 <> m5 And kk1 <> kk5 Then
                                    'Ѕоковые бочонки
                                    For jj15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        ' From here until the ii15 loop starts, vPos1_1 holds the
                                        ' position of the current vPozicIgrok15 row.
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(jj15, 0)
                                        ' A vPozicIgrok15 row is considered only when its position
                                        ' is one of columns 1 to 3 of the current vPozicIgrok12
                                        ' row.
                                        If myGlobalData.vPos1_1 = kk _
                                        Or myGlobalData.vPos1_1 = Ll _
                                        Or myGlobalData.vPos1_1 = mm _
                                        Then
                                            ' jj and k are columns 1 and 2 of the vPozicIgrok15
                                            ' row. They are compared with k5 and L5 and later
                                            ' passed to fNotToLoseAdvantage.
                                            jj = myGlobalData.vPozicIgrok15(jj15, 1) '1 бочонок
                                            k = myGlobalData.vPozicIgrok15(jj15, 2) '2 бочонок
                                            ' i5 becomes 1 when either jj or k equals k5 or L5.
                                            ' The second Select is skipped once the first has
                                            ' matched.
                                            i5 = 0
                                            ' This test always passes, because i5 was just set to
                                            ' 0. Take k5 = 9, L5 = 2, jj = 4 and k = 9: the first
                                            ' Select misses, the second sets i5 to 1, and the row
                                            ' goes on.
                                            If i5 = 0 Then
                                                Select Case jj
                                                    Case k5, L5
                                                        i5 = 1
                                                End Select
                                            End If
                                            ' Only reached with i5 = 1 when jj has already
                                            ' matched. In that case the k test is skipped, and k
                                            ' never needs to match.
                                            If i5 = 0 Then
                                                Select Case k
                                                    Case k5, L5
                                                        i5 = 1
                                                End Select
                                            End If
                                            ' A vPozicIgrok15 row where neither jj nor k equals k5
                                            ' or L5 is dropped here, and the jj15 loop moves on.
                                            If i5 = 1 Then
                                                ' vPos3_1 must be taken before the ii15 loop,
                                                ' because that loop overwrites vPos1_1. Without it
                                                ' the vPozicIgrok15 position would be lost, and the
                                                ' test below would compare a vPozicIgrok27 row
                                                ' against itself.
                                                myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                                ' This second pass over vPozicIgrok27 is separate
                                                ' from the ii2 loop. It looks for a row at another
                                                ' of the three positions kk, Ll and mm.
                                                For ii15 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok27(ii15, 0)
                                                    ' The vPozicIgrok15 position is itself one of kk, Ll
                                                    ' and mm, so this excludes exactly that position.
                                                    ' With kk = 5, Ll = 7, mm = 9 and vPos3_1 = 7, only
                                                    ' vPozicIgrok27 rows at 5 or 9 go on.
                                                    If myGlobalData.vPos1_1 <> myGlobalData.vPos3_1 Then 'c этой позиции не был ранее получен выигрыш
                                                        If myGlobalData.vPos1_1 = kk _
                                                        Or myGlobalData.vPos1_1 = Ll _
                                                        Or myGlobalData.vPos1_1 = mm _
                                                        Then
                                                            ' vPos4_1 keeps this row's position because the jj55
                                                            ' loop reuses vPos1_1 for its own rows.
                                                            myGlobalData.vPos4_1 = myGlobalData.vPos1_1
                                                            ' n1 equals vPos4_1. n1, o1 and p1 are checked
                                                            ' through f2, while q1 and r1 only filter kk55, the
                                                            ' same way m5 and kk5 filter kk1.
                                                            n1 = myGlobalData.vPozicIgrok27(ii15, 0)
                                                            o1 = myGlobalData.vPozicIgrok27(ii15, 1)
                                                            p1 = myGlobalData.vPozicIgrok27(ii15, 2)
                                                            q1 = myGlobalData.vPozicIgrok27(ii15, 3)
                                                            r1 = myGlobalData.vPozicIgrok27(ii15, 4)
                                                            ' A third scan of vPozicIgrok24, this time for rows
                                                            ' at the second position vPos4_1 rather than at i.
                                                            For jj55 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(jj55, 0)
                                                                ' If the second position has no vPozicIgrok24 row,
                                                                ' this vPozicIgrok27 candidate produces nothing and
                                                                ' the ii15 loop goes on.
                                                                If myGlobalData.vPos1_1 = myGlobalData.vPos4_1 Then
                                                                    ' Columns 4 and 5 of vPozicIgrok12 and columns 6 and
                                                                    ' 7 of vPozicIgrok15 are read only here. Each array
                                                                    ' needs at least that many columns, or this line
                                                                    ' throws IndexOutOfRangeException.
                                                                    ii5 = myGlobalData.vPozicIgrok12(ii, 4)
                                                                    ' Ll5, like ii5, comes from the outer vPozicIgrok12
                                                                    ' row. mm5 and nn5 come from the vPozicIgrok15 row
                                                                    ' chosen in the jj15 loop, not from a vPozicIgrok24
                                                                    ' row.
                                                                    Ll5 = myGlobalData.vPozicIgrok12(ii, 5)
                                                                    mm5 = myGlobalData.vPozicIgrok15(jj15, 6)
                                                                    nn5 = myGlobalData.vPozicIgrok15(jj15, 7)
                                                                    ' ii55 equals vPos4_1, because this row was matched
                                                                    ' on column 0. kk55 plays the role for the second
                                                                    ' position that kk1 plays for i.
                                                                    ii55 = myGlobalData.vPozicIgrok24(jj55, 0)
                                                                    jj5 = myGlobalData.vPozicIgrok24(jj55, 1)
                                                                    mm55 = myGlobalData.vPozicIgrok24(jj55, 4)
                                                                    Ll55 = myGlobalData.vPozicIgrok24(jj55, 5)
                                                                    kk55 = myGlobalData.vPozicIgrok24(jj55, 2)
                                                                    ' VB's And does not short-circuit, so every f2 call
                                                                    ' in this condition runs for each candidate row,
                                                                    ' even when kk55 already equals q1 or r1. The n = 2
                                                                    ' test requires fAdvantage_loss to be False and
                                                                    ' fNotToLoseAdvantage to be True for every listed
                                                                    ' position.
                                                                    If kk55 <> q1 And kk55 <> r1 _
                                                                    And myGlobalData.f2.fAdvantage_loss(j) = False And myGlobalData.f2.fAdvantage_loss(k5) = False And myGlobalData.f2.fAdvantage_loss(L5) = False _
                                                                    And myGlobalData.f2.fAdvantage_loss(n1) = False And myGlobalData.f2.fAdvantage_loss(o1) = False And myGlobalData.f2.fAdvantage_loss(p1) = False _
                                                                    And myGlobalData.f2.fNotToLoseAdvantage(kk, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(Ll, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(mm, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(ii5, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(Ll5, -1, -1, 0) = True _
                                                                    And myGlobalData.f2.fNotToLoseAdvantage(j, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(k5, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(L5, -1, -1, 0) = True _
                                                                    And myGlobalData.f2.fNotToLoseAdvantage(ii1, kk1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(jj2, kk1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(mm1, kk1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(Ll1, kk1, -1, 0) = True _
                                                                    And myGlobalData.f2.fNotToLoseAdvantage(jj, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(k, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(mm5, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(nn5, -1, -1, 0) = True _
                                                                    And myGlobalData.f2.fNotToLoseAdvantage(n1, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(o1, -1, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(p1, -1, -1, 0) = True _
                                                                    And myGlobalData.f2.fNotToLoseAdvantage(ii55, kk55, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(jj5, kk55, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(mm55, kk55, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(Ll55, kk55, -1, 0) = True Then
                                                                        ' The stored position is i, the vPozicIgrok12
                                                                        ' position, even though n1 and the second
                                                                        ' vPozicIgrok24 row were also checked. Exit Sub
                                                                        ' leaves all six loops at once.
                                                                        myGlobalData.vPozicIgrok = i
                                                                        ' vFlag3 is set to 1 only on success. Nothing in
                                                                        ' this Sub sets it back to 0, so a caller that needs
                                                                        ' a fresh answer has to clear it first.
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            Next jj55

                                                        End If
                                                    End If
                                                Next ii15
                                            End If
                                        End If
                                    Next jj15

                                End If
                            End If
                        Next jj1
                    End If
                Next ii2
            Next ii
        End If

        ' Mirrors the n = 2 branch step for step over the Protivnik tables, and only the f2 checks
        ' in the final condition differ. A change to the loop structure or the column use has to
        ' be made in both branches to keep them alike.
        If n = 1 Then
            For ii = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                i = myGlobalData.vPozicProtivnik12(ii, 0)
                For ii2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik27(ii2, 0)
                    If myGlobalData.vPos1_1 = i Then
                        ' As in the n = 2 branch, j equals i because the row was matched on column
                        ' 0.
                        j = myGlobalData.vPozicProtivnik27(ii2, 0)
                        k5 = myGlobalData.vPozicProtivnik27(ii2, 1)
                        L5 = myGlobalData.vPozicProtivnik27(ii2, 2)
                        m5 = myGlobalData.vPozicProtivnik27(ii2, 3)
                        kk5 = myGlobalData.vPozicProtivnik27(ii2, 4)
                        For jj1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(jj1, 0)
                            If myGlobalData.vPos1_1 = i Then
                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                kk = myGlobalData.vPozicProtivnik12(ii, 1)
                                Ll = myGlobalData.vPozicProtivnik12(ii, 2)
                                mm = myGlobalData.vPozicProtivnik12(ii, 3)
                                ii1 = myGlobalData.vPozicProtivnik24(jj1, 0)
                                jj2 = myGlobalData.vPozicProtivnik24(jj1, 1)
                                mm1 = myGlobalData.vPozicProtivnik24(jj1, 4)
                                Ll1 = myGlobalData.vPozicProtivnik24(jj1, 5)
                                kk1 = myGlobalData.vPozicProtivnik24(jj1, 2)
                                ' Same filter as for n = 2: column 2 of the vPozicProtivnik24 row
                                ' must differ from columns 3 and 4 of the vPozicProtivnik27 row.
                                ' With m5 = 3, kk5 = 8 and kk1 = 3, the row is rejected.
                                If kk1 <> m5 And kk1 <> kk5 Then
                                    For jj15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(jj15, 0)
                                        ' Only vPozicProtivnik15 rows whose position is kk, Ll or
                                        ' mm from the current vPozicProtivnik12 row are
                                        ' considered.
                                        If myGlobalData.vPos1_1 = kk _
                                        Or myGlobalData.vPos1_1 = Ll _
                                        Or myGlobalData.vPos1_1 = mm _
                                        Then
                                            jj = myGlobalData.vPozicProtivnik15(jj15, 1)
                                            k = myGlobalData.vPozicProtivnik15(jj15, 2)
                                            ' i5 becomes 1 when jj or k equals k5 or L5, exactly
                                            ' as in the n = 2 branch.
                                            i5 = 0
                                            If i5 = 0 Then
                                                Select Case jj
                                                    Case k5, L5
                                                        i5 = 1
                                                End Select
                                            End If
                                            If i5 = 0 Then
                                                Select Case k
                                                    Case k5, L5
                                                        i5 = 1
                                                End Select
                                            End If
                                            If i5 = 1 Then
                                                ' vPos3_1 saves the vPozicProtivnik15 position
                                                ' before the ii15 loop reuses vPos1_1, so the
                                                ' exclusion test below compares against it.
                                                myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                                For ii15 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik27(ii15, 0)
                                                    ' Excludes the vPozicProtivnik15 position, so the
                                                    ' second position found here always differs from it.
                                                    If myGlobalData.vPos1_1 <> myGlobalData.vPos3_1 Then
                                                        If myGlobalData.vPos1_1 = kk _
                                                        Or myGlobalData.vPos1_1 = Ll _
                                                        Or myGlobalData.vPos1_1 = mm _
                                                        Then
                                                            ' vPos4_1 keeps this second position while the jj55
                                                            ' loop overwrites vPos1_1.
                                                            myGlobalData.vPos4_1 = myGlobalData.vPos1_1
                                                            n1 = myGlobalData.vPozicProtivnik27(ii15, 0)
                                                            o1 = myGlobalData.vPozicProtivnik27(ii15, 1)
                                                            p1 = myGlobalData.vPozicProtivnik27(ii15, 2)
                                                            q1 = myGlobalData.vPozicProtivnik27(ii15, 3)
                                                            r1 = myGlobalData.vPozicProtivnik27(ii15, 4)
                                                            For jj55 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(jj55, 0)
                                                                If myGlobalData.vPos1_1 = myGlobalData.vPos4_1 Then
                                                                    ' vPozicProtivnik12 needs at least six columns and
                                                                    ' vPozicProtivnik15 at least eight. These reads are
                                                                    ' the only places that need them, and they run only
                                                                    ' when a full chain has been found.
                                                                    ii5 = myGlobalData.vPozicProtivnik12(ii, 4)
                                                                    Ll5 = myGlobalData.vPozicProtivnik12(ii, 5)
                                                                    mm5 = myGlobalData.vPozicProtivnik15(jj15, 6)
                                                                    nn5 = myGlobalData.vPozicProtivnik15(jj15, 7)
                                                                    ii55 = myGlobalData.vPozicProtivnik24(jj55, 0)
                                                                    jj5 = myGlobalData.vPozicProtivnik24(jj55, 1)
                                                                    mm55 = myGlobalData.vPozicProtivnik24(jj55, 4)
                                                                    Ll55 = myGlobalData.vPozicProtivnik24(jj55, 5)
                                                                    kk55 = myGlobalData.vPozicProtivnik24(jj55, 2)
                                                                    ' And does not short-circuit here either, so all
                                                                    ' these f2 calls run for every candidate. The n = 1
                                                                    ' test requires both fAdvantage_prize_4Z and
                                                                    ' fAdvantage_prize to be False for every listed
                                                                    ' position.
                                                                    If kk55 <> q1 And kk55 <> r1 _
                                                                    And myGlobalData.f2.fAdvantage_prize_4Z(j) = False And myGlobalData.f2.fAdvantage_prize_4Z(k5) = False And myGlobalData.f2.fAdvantage_prize_4Z(L5) = False _
                                                                    And myGlobalData.f2.fAdvantage_prize_4Z(n1) = False And myGlobalData.f2.fAdvantage_prize_4Z(o1) = False And myGlobalData.f2.fAdvantage_prize_4Z(p1) = False _
                                                                    And myGlobalData.f2.fAdvantage_prize(kk, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(Ll, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(mm, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(ii5, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(Ll5, -1, -1, 0) = False _
                                                                    And myGlobalData.f2.fAdvantage_prize(j, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(k5, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(L5, -1, -1, 0) = False _
                                                                    And myGlobalData.f2.fAdvantage_prize(ii1, kk1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(jj2, kk1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(mm1, kk1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(Ll1, kk1, -1, 0) = False _
                                                                    And myGlobalData.f2.fAdvantage_prize(jj, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(k, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(mm5, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(nn5, -1, -1, 0) = False _
                                                                    And myGlobalData.f2.fAdvantage_prize(n1, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(o1, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(p1, -1, -1, 0) = False _
                                                                    And myGlobalData.f2.fAdvantage_prize(ii55, kk55, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(jj5, kk55, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(mm55, kk55, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(Ll55, kk55, -1, 0) = False Then
                                                                        ' Both branches write vPozicIgrok. n chooses only
                                                                        ' which tables and checks are used, not where the
                                                                        ' result goes.
                                                                        myGlobalData.vPozicIgrok = i
                                                                        ' Success is flagged the same way as for n = 2, with
                                                                        ' vPozicIgrok holding i.
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            Next jj55
                                                        End If
                                                    End If
                                                Next ii15
                                            End If
                                        End If
                                    Next jj15

                                End If
                            End If
                        Next jj1
                    End If
                Next ii2
            Next ii
        End If


    End Sub

    ''' <summary>
    ''' For each vPozicIgrok47 row (or the Protivnik tables when n = 1), the vPozicIgrok20 rows at
    ''' the same position are tried before the vPozicIgrok40 rows. The position p in column 1 must
    ''' pass both checks, and the stored position equals o1. An earlier 47 row wins over a later
    ''' one, even if only its 40 row matches.
    ''' </summary>
    Private Sub fFineTuning2_4Z(ByVal n As Integer)
        'ДѕДѕЕ
        'ненужным не занятым бочонкам выбрать позиции,отдать их Протвнику
        Dim i, j, n1, o1, p As Integer
        ' The n = 2 and n = 1 blocks have the same shape. Each tests column 1 of a row matched on
        ' column 0, and on success stores that column-0 position.
        If n = 2 Then
            ' Only column 0 of each vPozicIgrok47 row is read here. With a zero count the loop
            ' never runs and vFlag3 keeps its previous value.
            For i = 0 To myGlobalData.vNumPozicIgrok47 - 1
                o1 = myGlobalData.vPozicIgrok47(i, 0)
                ' For each vPozicIgrok47 row, the whole vPozicIgrok20 table is scanned and then
                ' the whole vPozicIgrok40 table, before the next vPozicIgrok47 row is tried.
                For j = 0 To myGlobalData.vNumPozicIgrok20 - 1
                    n1 = myGlobalData.vPozicIgrok20(j, 0)
                    ' If several vPozicIgrok20 rows share position o1, they are tried in table
                    ' order, and the first whose p passes is taken.
                    If n1 = o1 Then
                        ' p is only checked, never stored. Column 0 decides which rows apply, and
                        ' column 1 decides whether one succeeds.
                        p = myGlobalData.vPozicIgrok20(j, 1)
                        ' n = 2 requires fAdvantage_loss and fCheck_3Z_Protivnik to be False for
                        ' p. The n = 1 branch below uses fAdvantage_prize_4Z and fCheck_3Z_Igrok
                        ' instead.
                        If myGlobalData.f2.fAdvantage_loss(p) = False And myGlobalData.f2.fCheck_3Z_Protivnik(p) = False Then
                            ' n1 equals o1 here, so p does not affect which position is written.
                            myGlobalData.vPozicIgrok = n1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next j
                ' Reached only when no vPozicIgrok20 row at o1 passed, because a pass exits the
                ' Sub.
                For j = 0 To myGlobalData.vNumPozicIgrok40 - 1
                    n1 = myGlobalData.vPozicIgrok40(j, 0)

                    ' The blank line aside, this test matches the vPozicIgrok20 one, so a position
                    ' can succeed through either table.
                    If n1 = o1 Then
                        p = myGlobalData.vPozicIgrok40(j, 1)
                        ' Both f2 calls run for every matching row, because And does not
                        ' short-circuit.
                        If myGlobalData.f2.fAdvantage_loss(p) = False And myGlobalData.f2.fCheck_3Z_Protivnik(p) = False Then
                            myGlobalData.vPozicIgrok = n1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next j
            Next i
        End If

        ' Reads the Protivnik tables but still writes vPozicIgrok and vFlag3, the same outputs as
        ' the n = 2 block.
        If n = 1 Then
            For i = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                o1 = myGlobalData.vPozicProtivnik47(i, 0)
                For j = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    n1 = myGlobalData.vPozicProtivnik20(j, 0)
                    If n1 = o1 Then
                        p = myGlobalData.vPozicProtivnik20(j, 1)
                        ' Here p must give False from both fAdvantage_prize_4Z and
                        ' fCheck_3Z_Igrok, in place of the fAdvantage_loss and fCheck_3Z_Protivnik
                        ' pair used for n = 2.
                        If myGlobalData.f2.fAdvantage_prize_4Z(p) = False And myGlobalData.f2.fCheck_3Z_Igrok(p) = False Then
                            myGlobalData.vPozicIgrok = n1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next j
                ' Tried only after every vPozicProtivnik20 row at o1 has failed.
                For j = 0 To myGlobalData.vNumPozicProtivnik40 - 1
                    n1 = myGlobalData.vPozicProtivnik40(j, 0)
                    If n1 = o1 Then
                        p = myGlobalData.vPozicProtivnik40(j, 1)
                        ' Same pair of f2 checks as for the vPozicProtivnik20 rows.
                        If myGlobalData.f2.fAdvantage_prize_4Z(p) = False And myGlobalData.f2.fCheck_3Z_Igrok(p) = False Then
                            myGlobalData.vPozicIgrok = n1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next j
            Next i
        End If

    End Sub

    ''' <summary>
    ''' For each vPozicIgrok47 row where fCourseIsResolved(j, n) is True, looks for a vPozicIgrok24
    ''' row at the same position that passes the column and f2 checks, and takes the first one
    ''' found. Any n other than 1 or 2 does nothing.
    ''' </summary>
    Private Sub fFineTuning2_3(ByVal n As Integer)
        '27 по бочонкам,которые перечеркнуты,понять на какой позици перечеркнули,знаем номер ствола , опкределим номер ствола в клетки обоих,разные номера-эта и выбираем

        Dim i, j, k, L, m, ii, jj, kk, Ll, mm, ii1, jj1, kk1, Ll1, mm1 As Integer

        If n = 2 Then
            ' Each vPozicIgrok47 row gives a position j and reference columns. Columns 3 and 6 of
            ' vPozicIgrok47 are not read in this Sub.
            For i = 0 To myGlobalData.vNumPozicIgrok47 - 1
                ' ii and mm (columns 1 and 4) form the pair compared with (jj1, kk1) at the end.
                ' kk and Ll1 (columns 2 and 5) must differ from both jj1 and kk1, and mm1 (column
                ' 7) must differ from m and ii1.
                j = myGlobalData.vPozicIgrok47(i, 0)
                ii = myGlobalData.vPozicIgrok47(i, 1) 'номер ствола 
                kk = myGlobalData.vPozicIgrok47(i, 2)
                mm = myGlobalData.vPozicIgrok47(i, 4)
                Ll1 = myGlobalData.vPozicIgrok47(i, 5)
                mm1 = myGlobalData.vPozicIgrok47(i, 7)
                ' fCourseIsResolved gates the whole 47 row, so a False result skips every
                ' vPozicIgrok24 row for that position.
                If myGlobalData.f2.fCourseIsResolved(j, n) = True Then
                    ' Only vPozicIgrok24 rows at j are candidates. The first one that passes every
                    ' test decides the result.
                    For jj = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        k = myGlobalData.vPozicIgrok24(jj, 0)
                        If k = j Then
                            ' L, m and ii1 (columns 1, 4 and 5) go to f2 checks. jj1 and kk1
                            ' (columns 2 and 3) are compared with the 47 row, and Ll gates the "+"
                            ' case.
                            L = myGlobalData.vPozicIgrok24(jj, 1)
                            m = myGlobalData.vPozicIgrok24(jj, 4)
                            ii1 = myGlobalData.vPozicIgrok24(jj, 5)
                            ' With kk = 2 and Ll1 = 6, a row with jj1 = 4 and kk1 = 7 passes the
                            ' first four comparisons, while jj1 = 6 fails them.
                            jj1 = myGlobalData.vPozicIgrok24(jj, 2)
                            ' In the test that follows, And binds tighter than Or. Igrok = "0"
                            ' therefore satisfies the grouped part by itself, while "+" also needs
                            ' Ll = 0 and three True fCourseIsResolved_2 results, and any other
                            ' Igrok value fails the group. All the calls still run.
                            kk1 = myGlobalData.vPozicIgrok24(jj, 3)
                            ' Column 6 only matters in the "+" case below. vPozicIgrok24 needs at
                            ' least seven columns here, while fCombo11 reads it only up to column
                            ' 5.
                            Ll = myGlobalData.vPozicIgrok24(jj, 6)
                            'отличаются номер выиграного ствола 
                            If kk <> jj1 And kk <> kk1 And Ll1 <> jj1 And Ll1 <> kk1 _
                            And myGlobalData.f2.fAdvantage_loss_2(L) = False And myGlobalData.f2.fAdvantage_loss_2(m) = False And myGlobalData.f2.fAdvantage_loss_2(ii1) = False _
                            And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And Ll = 0 _
                            And myGlobalData.f2.fCourseIsResolved_2(L, n) = True _
                            And myGlobalData.f2.fCourseIsResolved_2(m, n) = True _
                            And myGlobalData.f2.fCourseIsResolved_2(ii1, n) = True) _
                            And mm1 <> m And mm1 <> ii1 Then
                                ' The empty Then rejects the row when (ii, mm) equals (jj1, kk1)
                                ' in either order. With ii = 3 and mm = 5, jj1 = 5 with kk1 = 3 is
                                ' rejected, while jj1 = 3 with kk1 = 6 is taken.
                                If (ii = jj1 And mm = kk1) Or (mm = jj1 And ii = kk1) Then
                                Else
                                    ' k equals j here, so the stored position is the vPozicIgrok47
                                    ' row's own position.
                                    myGlobalData.vPozicIgrok = k
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next jj
                End If
            Next i
        End If

        ' Mirrors the n = 2 branch with the Protivnik tables and with myGlobalData.Protivnik in
        ' the "0" or "+" group.
        If n = 1 Then
            For i = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                j = myGlobalData.vPozicProtivnik47(i, 0)
                ii = myGlobalData.vPozicProtivnik47(i, 1)
                kk = myGlobalData.vPozicProtivnik47(i, 2)
                mm = myGlobalData.vPozicProtivnik47(i, 4)
                Ll1 = myGlobalData.vPozicProtivnik47(i, 5)
                mm1 = myGlobalData.vPozicProtivnik47(i, 7)
                ' n is passed straight through, so fCourseIsResolved is asked about position j
                ' with n = 1.
                If myGlobalData.f2.fCourseIsResolved(j, n) = True Then
                    For jj = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        k = myGlobalData.vPozicProtivnik24(jj, 0)
                        If k = j Then
                            L = myGlobalData.vPozicProtivnik24(jj, 1)
                            m = myGlobalData.vPozicProtivnik24(jj, 4)
                            ii1 = myGlobalData.vPozicProtivnik24(jj, 5)
                            jj1 = myGlobalData.vPozicProtivnik24(jj, 2)
                            kk1 = myGlobalData.vPozicProtivnik24(jj, 3)
                            Ll = myGlobalData.vPozicProtivnik24(jj, 6)
                            ' Here only L is passed to fAdvantage_prize_4Z_2, which must return
                            ' False. m and ii1 reach f2 only through fCourseIsResolved_2 in the
                            ' "+" case.
                            If kk <> jj1 And kk <> kk1 And Ll1 <> jj1 And Ll1 <> kk1 _
                            And myGlobalData.f2.fAdvantage_prize_4Z_2(L) = False _
                            And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And Ll = 0 _
                            And myGlobalData.f2.fCourseIsResolved_2(L, n) = True _
                            And myGlobalData.f2.fCourseIsResolved_2(m, n) = True _
                            And myGlobalData.f2.fCourseIsResolved_2(ii1, n) = True) _
                            And mm1 <> m And mm1 <> ii1 Then
                                ' Same pair rejection as for n = 2: (ii, mm) must not equal (jj1,
                                ' kk1) in either order.
                                If (ii = jj1 And mm = kk1) Or (mm = jj1 And ii = kk1) Then
                                Else
                                    ' As in the n = 2 branch, k equals j, so the vPozicProtivnik47
                                    ' position is what gets written to vPozicIgrok.
                                    myGlobalData.vPozicIgrok = k
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next jj
                End If
            Next i
        End If

    End Sub

End Class
