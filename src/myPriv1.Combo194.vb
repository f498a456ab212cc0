' Picks a key from position tables held in myGlobalData and hands it back through shared state.
' Each method scans table rows in index order and stops at the first row combination that passes
' all of its checks. On a hit it writes the row's column-0 key into myGlobalData.vPozicIgrok, sets
' vFlag3 to 1 and returns at once. fCombo194 chains five table joins and filters every cell it
' collects through f2 checks, while f4Z_3Z_Protivnik joins just two tables with plain comparisons.
' The tables and their vNum counts must be filled before either call, and when nothing passes both
' methods leave vPozicIgrok and vFlag3 as they were.
Partial Public Class myPriv1
    ''' <summary>
    ''' n selects the table family. With 2 it scans the vPozicIgrok tables and filters with
    ''' fAdvantage_loss; with 1 it scans the vPozicProtivnik tables and filters with
    ''' fAdvantage_prize_4Z. Any other n runs neither block, so the sub returns without touching
    ''' anything. The two blocks mirror each other line for line and differ only in their tables,
    ''' their filter function and the final acceptance test, so a change to one has to be repeated
    ''' in the other.
    ''' </summary>
    Private Sub fCombo194(ByVal n As Integer)
        '; ходы 3-ка 2-ка ур-я 20 и 2-ка ур-я 15
        Dim found1, found2, found3, other1, other2, free1, free2 As Integer
        Dim zp4, dagger, toppik1, javka As Integer
        ' These come from the first 27-table row joined on the candidate key. att1 and att2 are
        ' its two linked keys, and zp3 and chtoebet1 are its two cells, which no later row may
        ' repeat.
        Dim uhid27, att1, att2, zp3, chtoebet1 As Integer
        ' These come from the 15-table row for the same candidate. vraj1 and vraj2 are followed
        ' back into the 27 table, cell1 and cell2 must pass the f2 filter, and cell3 must differ
        ' from zp3 and chtoebet1.
        Dim uhid15, vraj1, vraj2, cell1, cell2, cell3 As Integer
        ' The second 27-table row is reached through vraj1 or vraj2, and its att3 and att4 are
        ' followed into the 15 table.
        Dim uhid27b, att3, att4, zp3b, chtoebet2 As Integer
        ' The second 15-table row is reached through att3 or att4, and its cell6 is compared
        ' against every cell gathered before it.
        Dim uhid15b, vraj3, vraj4, cell4, cell5, cell6 As Integer
        ' s1 holds the column-0 key of whichever row the current loop has just read. uhidok is the
        ' candidate key and is the only value published as the result.
        Dim s1, ii1, j1, j2, j3, j4, uhidok As Integer
        'if 1
        If n = 2 Then
            ' The outer loop walks the 20 table in index order, so the earliest row whose whole
            ' chain passes wins. A zero vNumPozicIgrok20 skips the block.
            For ii1 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                uhidok = myGlobalData.vPozicIgrok20(ii1, 0)
                zp4 = myGlobalData.vPozicIgrok20(ii1, 1)
                dagger = myGlobalData.vPozicIgrok20(ii1, 3)
                toppik1 = myGlobalData.vPozicIgrok20(ii1, 4)
                javka = myGlobalData.vPozicIgrok20(ii1, 5)
                ' The candidate's zp4 cell must make fAdvantage_loss return False, otherwise no
                ' joins are tried for this row.
                If myGlobalData.f2.fAdvantage_loss(zp4) = False Then
                    ' This is a linear scan of the whole 27 table for rows whose key equals
                    ' uhidok. Several matching rows are each tried in turn, and no match drops the
                    ' candidate.
                    For j1 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        s1 = myGlobalData.vPozicIgrok27(j1, 0)
                        If s1 = uhidok Then
                            uhid27 = myGlobalData.vPozicIgrok27(j1, 0)
                            att1 = myGlobalData.vPozicIgrok27(j1, 1)
                            att2 = myGlobalData.vPozicIgrok27(j1, 2)
                            zp3 = myGlobalData.vPozicIgrok27(j1, 3)
                            chtoebet1 = myGlobalData.vPozicIgrok27(j1, 4)
                            If True Then
                                'if 5
                                'uhid
                                For j2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                    ' The 15 table is scanned for the same uhidok inside the 27
                                    ' match, so every pairing of a 27 row and a 15 row for the
                                    ' candidate is tried.
                                    s1 = myGlobalData.vPozicIgrok15(j2, 0)
                                    If s1 = uhidok Then
                                        uhid15 = myGlobalData.vPozicIgrok15(j2, 0)
                                        vraj1 = myGlobalData.vPozicIgrok15(j2, 1)
                                        vraj2 = myGlobalData.vPozicIgrok15(j2, 2)
                                        cell1 = myGlobalData.vPozicIgrok15(j2, 6)
                                        cell2 = myGlobalData.vPozicIgrok15(j2, 7)
                                        cell3 = myGlobalData.vPozicIgrok15(j2, 3)
                                        ' cell3 may not repeat either cell of the first 27 row,
                                        ' and both cell1 and cell2 must fail fAdvantage_loss. VB's
                                        ' And does not short-circuit, so both f2 calls run even
                                        ' when a comparison has already failed.
                                        If cell3 <> zp3 And cell3 <> chtoebet1 And myGlobalData.f2.fAdvantage_loss(cell1) = False And myGlobalData.f2.fAdvantage_loss(cell2) = False Then
                                            'if 13
                                            'vraj
                                            For j3 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                ' This scan looks in the same 27 table for rows
                                                ' keyed by either key from the first 15 row, and s1
                                                ' keeps the key that matched for the pairing step
                                                ' below.
                                                s1 = myGlobalData.vPozicIgrok27(j3, 0)
                                                If s1 = vraj1 OrElse s1 = vraj2 Then
                                                    'if 17
                                                    uhid27b = myGlobalData.vPozicIgrok27(j3, 0)
                                                    att3 = myGlobalData.vPozicIgrok27(j3, 1)
                                                    att4 = myGlobalData.vPozicIgrok27(j3, 2)
                                                    zp3b = myGlobalData.vPozicIgrok27(j3, 3)
                                                    chtoebet2 = myGlobalData.vPozicIgrok27(j3, 4)
                                                    'if 21
                                                    If zp3b = zp3 And chtoebet2 = chtoebet1 Or zp3b = chtoebet1 And chtoebet2 = zp3 Then
                                                    Else
                                                        ' Control reaches here only when (zp3b, chtoebet2)
                                                        ' is not the same unordered pair as (zp3,
                                                        ' chtoebet1). And binds tighter than Or, so the skip
                                                        ' test above matches either order. For example,
                                                        ' zp3=5 and chtoebet1=9 against zp3b=9 and
                                                        ' chtoebet2=5 lands in the empty branch. Here
                                                        ' neither cell may also equal cell3.
                                                        If zp3b <> cell3 And chtoebet2 <> cell3 Then
                                                            ' The two checks record which of vraj1 and vraj2 was
                                                            ' the matched key and put the other one in other1.
                                                            ' vraj1 is tested first, so when both keys are equal
                                                            ' it wins.
                                                            found1 = 0
                                                            If found1 = 0 Then
                                                                If s1 = vraj1 Then
                                                                    other1 = vraj2
                                                                    found1 = 1
                                                                End If
                                                            End If
                                                            If found1 = 0 Then
                                                                If s1 = vraj2 Then
                                                                    other1 = vraj1
                                                                    found1 = 1
                                                                End If
                                                            End If
                                                            'if 20
                                                            If found1 = 1 Then
                                                                If True Then
                                                                    'if 25
                                                                    For j4 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                        ' The innermost scan goes over the 15 table for rows
                                                                        ' keyed by att3 or att4 of the second 27 row, and s1
                                                                        ' again keeps the matched key.
                                                                        s1 = myGlobalData.vPozicIgrok15(j4, 0)
                                                                        If s1 = att3 OrElse s1 = att4 Then
                                                                            uhid15b = myGlobalData.vPozicIgrok15(j4, 0)
                                                                            vraj3 = myGlobalData.vPozicIgrok15(j4, 1)
                                                                            vraj4 = myGlobalData.vPozicIgrok15(j4, 2)
                                                                            cell4 = myGlobalData.vPozicIgrok15(j4, 6)
                                                                            cell5 = myGlobalData.vPozicIgrok15(j4, 7)
                                                                            cell6 = myGlobalData.vPozicIgrok15(j4, 3)
                                                                            ' cell6 must differ from all five cells gathered so
                                                                            ' far (zp3, chtoebet1, cell3, zp3b, chtoebet2), and
                                                                            ' cell4 and cell5 must fail fAdvantage_loss. All
                                                                            ' seven tests are evaluated on every pass.
                                                                            If cell6 <> zp3 And cell6 <> chtoebet1 And cell6 <> cell3 And cell6 <> zp3b And cell6 <> chtoebet2 And myGlobalData.f2.fAdvantage_loss(cell4) = False And myGlobalData.f2.fAdvantage_loss(cell5) = False Then
                                                                                'if 29
                                                                                found2 = 0
                                                                                ' other2 becomes whichever of att3 and att4 was not
                                                                                ' the matched key. att3 is tested first, so with
                                                                                ' att3=att4=14 the result is other2=14.
                                                                                If found2 = 0 Then
                                                                                    If s1 = att3 Then
                                                                                        other2 = att4
                                                                                        found2 = 1
                                                                                    End If
                                                                                End If
                                                                                If found2 = 0 Then
                                                                                    If s1 = att4 Then
                                                                                        other2 = att3
                                                                                        found2 = 1
                                                                                    End If
                                                                                End If
                                                                                ' The partner key other2 must also fail
                                                                                ' fAdvantage_loss before the shared-key test runs.
                                                                                If found2 = 1 Then
                                                                                    'if 31
                                                                                    If myGlobalData.f2.fAdvantage_loss(other2) = False Then
                                                                                        'if 35
                                                                                        found3 = 0
                                                                                        ' Four checks look for a key shared between this 15
                                                                                        ' row (vraj3, vraj4) and the first 27 row (att1,
                                                                                        ' att2). They run in the order vraj3=att1,
                                                                                        ' vraj3=att2, vraj4=att1, vraj4=att2, and the first
                                                                                        ' hit is kept. free1 and free2 are the two keys left
                                                                                        ' over. For example, att1=12, att2=17, vraj3=30,
                                                                                        ' vraj4=12 fails the first two checks, matches
                                                                                        ' vraj4=att1 and gives free1=17, free2=30. With no
                                                                                        ' shared key found3 stays 0 and the row is dropped.
                                                                                        If found3 = 0 Then
                                                                                            If vraj3 = att1 Then
                                                                                                free1 = att2
                                                                                                free2 = vraj4
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        'if 37
                                                                                        If found3 = 0 Then
                                                                                            If vraj3 = att2 Then
                                                                                                free1 = att1
                                                                                                free2 = vraj4
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        'if 39
                                                                                        If found3 = 0 Then
                                                                                            If vraj4 = att1 Then
                                                                                                free1 = att2
                                                                                                free2 = vraj3
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        'if 41
                                                                                        If found3 = 0 Then
                                                                                            If vraj4 = att2 Then
                                                                                                free1 = att1
                                                                                                free2 = vraj3
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' Both leftover keys must fail fAdvantage_loss. The
                                                                                        ' final test then needs fCourseIsResolved_2(uhidok,
                                                                                        ' n) and, because And binds tighter than Or, either
                                                                                        ' Igrok "+" with
                                                                                        ' fCheck_DangerousCagesAtDagger(uhidok) False, or
                                                                                        ' Igrok "0". Any other Igrok value rejects every
                                                                                        ' candidate.
                                                                                        If found3 = 1 Then
                                                                                            'if 43
                                                                                            If myGlobalData.f2.fAdvantage_loss(free1) = False And myGlobalData.f2.fAdvantage_loss(free2) = False Then
                                                                                                'if 45
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(uhidok, n) And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(uhidok) = False Or myGlobalData.Igrok = "0") Then
                                                                                                    ' The candidate key is published and vFlag3 is set
                                                                                                    ' to 1, then Return leaves all five nested loops at
                                                                                                    ' once, so no later row is examined.
                                                                                                    myGlobalData.vPozicIgrok = uhidok
                                                                                                    vFlag3 = 1
                                                                                                    Return
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next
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
        'if 2
        If n = 1 Then
            ' The same search runs over the vPozicProtivnik tables with fAdvantage_prize_4Z as the
            ' filter, yet the result is still written to vPozicIgrok.
            For ii1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                uhidok = myGlobalData.vPozicProtivnik20(ii1, 0)
                zp4 = myGlobalData.vPozicProtivnik20(ii1, 1)
                dagger = myGlobalData.vPozicProtivnik20(ii1, 3)
                toppik1 = myGlobalData.vPozicProtivnik20(ii1, 4)
                javka = myGlobalData.vPozicProtivnik20(ii1, 5)
                ' zp4 of this row must make fAdvantage_prize_4Z return False before any join is
                ' attempted.
                If myGlobalData.f2.fAdvantage_prize_4Z(zp4) = False Then
                    ' Every 27 row sharing the candidate key is tried, exactly as in the n = 2
                    ' block.
                    For j1 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        s1 = myGlobalData.vPozicProtivnik27(j1, 0)
                        If s1 = uhidok Then
                            uhid27 = myGlobalData.vPozicProtivnik27(j1, 0)
                            att1 = myGlobalData.vPozicProtivnik27(j1, 1)
                            att2 = myGlobalData.vPozicProtivnik27(j1, 2)
                            zp3 = myGlobalData.vPozicProtivnik27(j1, 3)
                            chtoebet1 = myGlobalData.vPozicProtivnik27(j1, 4)
                            If True Then
                                'if 5
                                'uhid
                                For j2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    s1 = myGlobalData.vPozicProtivnik15(j2, 0)
                                    If s1 = uhidok Then
                                        uhid15 = myGlobalData.vPozicProtivnik15(j2, 0)
                                        vraj1 = myGlobalData.vPozicProtivnik15(j2, 1)
                                        vraj2 = myGlobalData.vPozicProtivnik15(j2, 2)
                                        cell1 = myGlobalData.vPozicProtivnik15(j2, 6)
                                        cell2 = myGlobalData.vPozicProtivnik15(j2, 7)
                                        cell3 = myGlobalData.vPozicProtivnik15(j2, 3)
                                        ' The cell rules match the n = 2 block: cell3 avoids zp3
                                        ' and chtoebet1, and cell1 and cell2 must fail the prize
                                        ' filter.
                                        If cell3 <> zp3 And cell3 <> chtoebet1 And myGlobalData.f2.fAdvantage_prize_4Z(cell1) = False And myGlobalData.f2.fAdvantage_prize_4Z(cell2) = False Then
                                            'if 13
                                            'vraj
                                            For j3 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                s1 = myGlobalData.vPozicProtivnik27(j3, 0)
                                                If s1 = vraj1 OrElse s1 = vraj2 Then
                                                    'if 17
                                                    uhid27b = myGlobalData.vPozicProtivnik27(j3, 0)
                                                    att3 = myGlobalData.vPozicProtivnik27(j3, 1)
                                                    att4 = myGlobalData.vPozicProtivnik27(j3, 2)
                                                    zp3b = myGlobalData.vPozicProtivnik27(j3, 3)
                                                    chtoebet2 = myGlobalData.vPozicProtivnik27(j3, 4)
                                                    'if 21
                                                    If zp3b = zp3 And chtoebet2 = chtoebet1 Or zp3b = chtoebet1 And chtoebet2 = zp3 Then
                                                    Else
                                                        ' As in the other block, a second 27 row whose cells
                                                        ' form the same unordered pair as the first row's
                                                        ' lands in the empty branch above, and neither of
                                                        ' its cells may equal cell3.
                                                        If zp3b <> cell3 And chtoebet2 <> cell3 Then
                                                            found1 = 0
                                                            If found1 = 0 Then
                                                                If s1 = vraj1 Then
                                                                    other1 = vraj2
                                                                    found1 = 1
                                                                End If
                                                            End If
                                                            If found1 = 0 Then
                                                                If s1 = vraj2 Then
                                                                    other1 = vraj1
                                                                    found1 = 1
                                                                End If
                                                            End If
                                                            'if 20
                                                            If found1 = 1 Then
                                                                If True Then
                                                                    'if 25
                                                                    For j4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                        s1 = myGlobalData.vPozicProtivnik15(j4, 0)
                                                                        If s1 = att3 OrElse s1 = att4 Then
                                                                            uhid15b = myGlobalData.vPozicProtivnik15(j4, 0)
                                                                            vraj3 = myGlobalData.vPozicProtivnik15(j4, 1)
                                                                            vraj4 = myGlobalData.vPozicProtivnik15(j4, 2)
                                                                            cell4 = myGlobalData.vPozicProtivnik15(j4, 6)
                                                                            cell5 = myGlobalData.vPozicProtivnik15(j4, 7)
                                                                            cell6 = myGlobalData.vPozicProtivnik15(j4, 3)
                                                                            ' cell6 has to be distinct from the five earlier
                                                                            ' cells, and cell4 and cell5 must fail
                                                                            ' fAdvantage_prize_4Z.
                                                                            If cell6 <> zp3 And cell6 <> chtoebet1 And cell6 <> cell3 And cell6 <> zp3b And cell6 <> chtoebet2 And myGlobalData.f2.fAdvantage_prize_4Z(cell4) = False And myGlobalData.f2.fAdvantage_prize_4Z(cell5) = False Then
                                                                                'if 29
                                                                                found2 = 0
                                                                                If found2 = 0 Then
                                                                                    If s1 = att3 Then
                                                                                        other2 = att4
                                                                                        found2 = 1
                                                                                    End If
                                                                                End If
                                                                                If found2 = 0 Then
                                                                                    If s1 = att4 Then
                                                                                        other2 = att3
                                                                                        found2 = 1
                                                                                    End If
                                                                                End If
                                                                                If found2 = 1 Then
                                                                                    'if 31
                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(other2) = False Then
                                                                                        'if 35
                                                                                        found3 = 0
                                                                                        ' This uses the same ordered search for a key shared
                                                                                        ' between (vraj3, vraj4) and (att1, att2), and it
                                                                                        ' fills free1 and free2 with the two keys not
                                                                                        ' shared.
                                                                                        If found3 = 0 Then
                                                                                            If vraj3 = att1 Then
                                                                                                free1 = att2
                                                                                                free2 = vraj4
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        'if 37
                                                                                        If found3 = 0 Then
                                                                                            If vraj3 = att2 Then
                                                                                                free1 = att1
                                                                                                free2 = vraj4
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        'if 39
                                                                                        If found3 = 0 Then
                                                                                            If vraj4 = att1 Then
                                                                                                free1 = att2
                                                                                                free2 = vraj3
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        'if 41
                                                                                        If found3 = 0 Then
                                                                                            If vraj4 = att2 Then
                                                                                                free1 = att1
                                                                                                free2 = vraj3
                                                                                                found3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' Unlike the n = 2 block, the final test here calls
                                                                                        ' fCourseIsResolved_2 twice, once with n (which is
                                                                                        ' 1) and once with 2, and both calls must return
                                                                                        ' True. The Igrok rule is unchanged.
                                                                                        If found3 = 1 Then
                                                                                            'if 43
                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(free1) = False And myGlobalData.f2.fAdvantage_prize_4Z(free2) = False Then
                                                                                                'if 45
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(uhidok, n) And myGlobalData.f2.fCourseIsResolved_2(uhidok, 2) And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(uhidok) = False Or myGlobalData.Igrok = "0") Then
                                                                                                    ' A hit gives the same result as in the other block:
                                                                                                    ' the key goes into vPozicIgrok, vFlag3 becomes 1
                                                                                                    ' and the sub returns.
                                                                                                    myGlobalData.vPozicIgrok = uhidok
                                                                                                    vFlag3 = 1
                                                                                                    Return
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next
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
    ''' <summary>
    ''' Each vPozicProtivnik20 row is joined to the vPozicProtivnik27 rows that share its column-0
    ''' key. The first pair in which neither zp3 nor chtoebet1 equals dagger, toppik1 or javka of
    ''' the 20 row is accepted. No f2 checks are made, and a zero count in either table means
    ''' nothing is written.
    ''' </summary>
    Private Sub f4Z_3Z_Protivnik()
        ' sc20Z4 indexes the 20 table and sc20Z3 the 27 table, while schet1 holds each 27 row's
        ' key for the join.
        Dim uhidok, att1, att2, javka, chtoebet1, vraj1ok, sc20Z4, sc20Z3 As Integer
        Dim schet1, dagger, zp4, zp3, toppik1 As Integer

        'предательская перестановка заводного 3-ки и заводного 4-ки
        '3z + 4z : 3z + 4z
        For sc20Z4 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' The inner loop walks the whole 27 table for each 20 row, so a search costs rows20
            ' times rows27 key comparisons and the first match in that order wins.
            uhidok = myGlobalData.vPozicProtivnik20(sc20Z4, 0)
            zp4 = myGlobalData.vPozicProtivnik20(sc20Z4, 1)
            dagger = myGlobalData.vPozicProtivnik20(sc20Z4, 3)
            toppik1 = myGlobalData.vPozicProtivnik20(sc20Z4, 4)
            javka = myGlobalData.vPozicProtivnik20(sc20Z4, 5)
            'if 3
            For sc20Z3 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                schet1 = myGlobalData.vPozicProtivnik27(sc20Z3, 0)
                If schet1 = uhidok Then
                    ' Only columns 3 and 4 of the matched row enter the six inequality tests
                    ' below. For example, dagger=3, toppik1=8, javka=11 with zp3=4 and chtoebet1=8
                    ' fails because chtoebet1 equals toppik1, so the scan moves on to the next 27
                    ' row.
                    vraj1ok = myGlobalData.vPozicProtivnik27(sc20Z3, 0)
                    att1 = myGlobalData.vPozicProtivnik27(sc20Z3, 1)
                    att2 = myGlobalData.vPozicProtivnik27(sc20Z3, 2)
                    zp3 = myGlobalData.vPozicProtivnik27(sc20Z3, 3)
                    chtoebet1 = myGlobalData.vPozicProtivnik27(sc20Z3, 4)
                    'if 5
                    If zp3 <> dagger And zp3 <> toppik1 And zp3 <> javka And chtoebet1 <> dagger And chtoebet1 <> toppik1 And chtoebet1 <> javka Then
                        ' The result contract is the same as in fCombo194: the key goes into
                        ' vPozicIgrok, vFlag3 becomes 1 and Return ends both loops.
                        myGlobalData.vPozicIgrok = uhidok
                        vFlag3 = 1
                        Return
                    End If
                End If
            Next
        Next
    End Sub
End Class
