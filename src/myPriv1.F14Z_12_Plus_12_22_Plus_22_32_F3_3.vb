Partial Public Class myPriv1
    ''' <summary>
    ''' Searches for chains of four linked rows across the 20 and 15 position tables. It records the
    ''' second-level cage through fMass3_Mass26 once for each chain found: first over the Igrok
    ''' tables with code 2, then over the Protivnik tables with code 1. A chain starts at a 20-table
    ''' row and goes to the 15-table row with the same cage in column 0. From there it steps to a
    ''' 15-table row whose cage is column 1 or 2 of the previous row, then to another such row, and
    ''' ends at a 20-table row whose cage is column 1 or 2 of the third. With four nested scans, the
    ''' cost grows as the 20-table count squared times the 15-table count cubed.
    ''' </summary>
    Private Sub fF14Z_12_Plus_12_22_Plus_22_32_Plus_32_24Z()
        Dim fSostav As Integer
        Dim fSostav2 As Integer
        Dim fSostav3 As Integer
        Dim p As Integer
        Dim fCage As Integer, fCage20 As Integer
        Dim fi As Integer, fj As Integer, fk As Integer, fl As Integer, fm As Integer
        Dim fi1 As Integer, fj1 As Integer, fk1 As Integer, fl1 As Integer, fm1 As Integer
        Dim fi2 As Integer, fj2 As Integer, fk2 As Integer, fl2 As Integer, fm2 As Integer

        Dim fi_TOTAL As Integer, fj_TOTAL As Integer, fk_TOTAL As Integer, fl_TOTAL As Integer
        Dim fi1_TOTAL As Integer, fj1_TOTAL As Integer, fk1_TOTAL As Integer, fl1_TOTAL As Integer, fm1_TOTAL As Integer

        Dim fPara1 As Integer, fPara2 As Integer, fPara3 As Integer
        Dim iy As Integer, iz As Integer, iz2 As Integer, iz3 As Integer, iz4 As Integer

        ' Outer scan over the Igrok 20 table. Column 0 is the cage that anchors the chain, and
        ' column 1 is passed with it to fPosRoundPos and alone to fAdvantage_loss.
        For iy = 0 To vNumPozicIgrok20 - 1
            fCage20 = vPozicIgrok20(iy, 0)
            fi_TOTAL = vPozicIgrok20(iy, 1)
            fj_TOTAL = vPozicIgrok20(iy, 3)
            fk_TOTAL = vPozicIgrok20(iy, 4)
            fl_TOTAL = vPozicIgrok20(iy, 5)

            ' VB And does not short-circuit, so both f2 calls run for every row even when the
            ' first already yields False.
            If (f2.fPosRoundPos(fCage20, fi_TOTAL) = True) And (f2.fAdvantage_loss(fi_TOTAL) = False) Then
                ' Only 15-table rows whose column 0 equals the anchor cage pass the Select Case.
                ' For such a row, columns 1 and 2 are the two cages the chain may step to next,
                ' columns 6 and 7 must both fail fAdvantage_loss, and column 3 is kept in fSostav
                ' so later steps can be compared against it.
                For iz = 0 To vNumPozicIgrok15 - 1
                    fCage = vPozicIgrok15(iz, 0)
                    Select Case fCage
                        Case fCage20
                            fi = vPozicIgrok15(iz, 0)
                            fj = vPozicIgrok15(iz, 1)
                            fk = vPozicIgrok15(iz, 2)
                            fl = vPozicIgrok15(iz, 6)
                            fm = vPozicIgrok15(iz, 7)
                            fSostav = vPozicIgrok15(iz, 3)
                            If (f2.fAdvantage_loss(fl) = False) And (f2.fAdvantage_loss(fm) = False) Then
                                ' Second-level scan: a row matches when its cage equals either fj
                                ' or fk. If fj equals fk, Case fj, fk still admits the row only
                                ' once per iteration.
                                For iz2 = 0 To vNumPozicIgrok15 - 1
                                    fCage = vPozicIgrok15(iz2, 0)
                                    Select Case fCage
                                        Case fj, fk
                                            fi1 = vPozicIgrok15(iz2, 0)
                                            fj1 = vPozicIgrok15(iz2, 1)
                                            fk1 = vPozicIgrok15(iz2, 2)
                                            fl1 = vPozicIgrok15(iz2, 6)
                                            fm1 = vPozicIgrok15(iz2, 7)
                                            fSostav2 = vPozicIgrok15(iz2, 3)
                                            ' Rows that share column 3 with the first-level row
                                            ' are rejected, so the chain never steps into a row
                                            ' with the same column-3 value.
                                            If (fSostav2 <> fSostav) And _
                                                    (f2.fAdvantage_loss(fl1) = False) And (f2.fAdvantage_loss(fm1) = False) Then
                                                ' p and the two blocks after it pick the partner of
                                                ' the matched cage. With fj = 14 and fk = 22, a row
                                                ' whose cage is 14 gives fPara1 = 22, and a cage of
                                                ' 22 gives 14. Because the Select Case admitted the
                                                ' row only when fCage equals fj or fk, p always
                                                ' reaches 1. When fj equals fk, the first block wins
                                                ' and fPara1 is that same value.
                                                p = 0

                                                If p = 0 Then
                                                    If fCage = fj Then
                                                        fPara1 = fk
                                                        p = 1
                                                    End If
                                                End If
                                                If p = 0 Then
                                                    If fCage = fk Then
                                                        fPara1 = fj
                                                        p = 1
                                                    End If
                                                End If

                                                If p = 1 Then
                                                    ' The partner cage must fail fAdvantage_loss_2, a
                                                    ' different check from the fAdvantage_loss applied
                                                    ' to columns 6 and 7.
                                                    If f2.fAdvantage_loss_2(fPara1) = False Then

                                                        ' Third-level scan over the same 15 table, now keyed
                                                        ' on fj1 and fk1 of the second-level row. Because
                                                        ' fSostav3 must differ from both earlier column-3
                                                        ' values, the three 15-table rows in a chain carry
                                                        ' three distinct column-3 values.
                                                        For iz3 = 0 To vNumPozicIgrok15 - 1
                                                            fCage = vPozicIgrok15(iz3, 0)
                                                            Select Case fCage
                                                                Case fj1, fk1
                                                                    fi1_TOTAL = vPozicIgrok15(iz3, 0)
                                                                    fj1_TOTAL = vPozicIgrok15(iz3, 1)
                                                                    fk1_TOTAL = vPozicIgrok15(iz3, 2)
                                                                    fl1_TOTAL = vPozicIgrok15(iz3, 6)
                                                                    fm1_TOTAL = vPozicIgrok15(iz3, 7)
                                                                    fSostav3 = vPozicIgrok15(iz3, 3)
                                                                    ' At this level columns 6 and 7 go through
                                                                    ' fAdvantage_loss_2, while the partner fPara2 below
                                                                    ' goes through fAdvantage_loss, the reverse of the
                                                                    ' second level.
                                                                    If (fSostav3 <> fSostav) And (fSostav3 <> fSostav2) And _
                                                                            (f2.fAdvantage_loss_2(fl1_TOTAL) = False) And (f2.fAdvantage_loss_2(fm1_TOTAL) = False) Then
                                                                        ' p is reset to 0 because it still holds 1 from the
                                                                        ' level above; without the reset neither block would
                                                                        ' run and fPara2 would keep a stale value. fPara2
                                                                        ' ends as the other of fj1 and fk1.
                                                                        p = 0

                                                                        If p = 0 Then
                                                                            If fCage = fj1 Then
                                                                                fPara2 = fk1
                                                                                p = 1
                                                                            End If
                                                                        End If
                                                                        If p = 0 Then
                                                                            If fCage = fk1 Then
                                                                                fPara2 = fj1
                                                                                p = 1
                                                                            End If
                                                                        End If

                                                                        If p = 1 Then
                                                                            If f2.fAdvantage_loss(fPara2) = False Then

                                                                                ' The final scan returns to the Igrok 20 table and
                                                                                ' matches rows whose cage is column 1 or 2 of the
                                                                                ' third-level row. Columns 0 and 1 of that row go to
                                                                                ' fPosRoundPos, as the anchor's did in the outer
                                                                                ' loop.
                                                                                For iz4 = 0 To vNumPozicIgrok20 - 1
                                                                                    fCage = vPozicIgrok20(iz4, 0)
                                                                                    Select Case fCage
                                                                                        Case fj1_TOTAL, fk1_TOTAL
                                                                                            fi2 = vPozicIgrok20(iz4, 0)
                                                                                            fj2 = vPozicIgrok20(iz4, 1)
                                                                                            fk2 = vPozicIgrok20(iz4, 3)
                                                                                            fl2 = vPozicIgrok20(iz4, 4)
                                                                                            fm2 = vPozicIgrok20(iz4, 5)
                                                                                            If (f2.fPosRoundPos(fi2, fj2) = True) And _
                                                                                                    (f2.fAdvantage_loss(fj2) = False) Then

                                                                                                ' Third partner selection: fPara3 becomes the other
                                                                                                ' of fj1_TOTAL and fk1_TOTAL, and p again always
                                                                                                ' ends at 1 because fCage matched one of them.
                                                                                                p = 0

                                                                                                If p = 0 Then
                                                                                                    If fCage = fj1_TOTAL Then
                                                                                                        fPara3 = fk1_TOTAL
                                                                                                        p = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If p = 0 Then
                                                                                                    If fCage = fk1_TOTAL Then
                                                                                                        fPara3 = fj1_TOTAL
                                                                                                        p = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If p = 1 Then
                                                                                                    ' The True = True test always passes, so only the
                                                                                                    ' check below decides whether the record is made.
                                                                                                    If True = True Then
                                                                                                        ' The record needs fCourseIsResolved_2 on fi1 with
                                                                                                        ' n, plus a condition on Igrok. When Igrok is "+",
                                                                                                        ' fCheck_DangerousCagesAtDagger(fi1) must be False;
                                                                                                        ' when it is "0", nothing more is needed; any other
                                                                                                        ' value blocks the record. Because And and Or here
                                                                                                        ' do not short-circuit,
                                                                                                        ' fCheck_DangerousCagesAtDagger is called even when
                                                                                                        ' Igrok is "0".
                                                                                                        If f2.fCourseIsResolved_2(fi1, n) And _
                                                                                                        (((Igrok = "+") And (f2.fCheck_DangerousCagesAtDagger(fi1) = False)) Or (Igrok = "0")) Then

                                                                                                            ' fi1 is column 0 of the second-level row, not the
                                                                                                            ' anchor or the end cage. The same cage is recorded
                                                                                                            ' once for every complete chain through it, so one
                                                                                                            ' pass can make several calls with identical
                                                                                                            ' arguments.
                                                                                                            fMass3_Mass26(fi1, -1, 10, 2, -1, -1, -1, -1)

                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If

                                                                                    End Select
                                                                                Next
                                                                            End If
                                                                        End If

                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                                End If

                                            End If
                                    End Select
                                Next
                            End If
                    End Select
                Next
            End If

        Next

        ' Mirror pass over the Protivnik 20 and 15 tables, with the same chain shape and column
        ' use. fAdvantage_prize_4Z takes the place of fAdvantage_loss and fAdvantage_prize_4Z_2
        ' the place of fAdvantage_loss_2, at the same levels.
        For iy = 0 To vNumPozicProtivnik20 - 1
            fCage20 = vPozicProtivnik20(iy, 0)
            fi_TOTAL = vPozicProtivnik20(iy, 1)
            fj_TOTAL = vPozicProtivnik20(iy, 3)
            fk_TOTAL = vPozicProtivnik20(iy, 4)
            fl_TOTAL = vPozicProtivnik20(iy, 5)

            If (f2.fPosRoundPos(fCage20, fi_TOTAL) = True) And (f2.fAdvantage_prize_4Z(fi_TOTAL) = False) Then
                For iz = 0 To vNumPozicProtivnik15 - 1
                    fCage = vPozicProtivnik15(iz, 0)
                    Select Case fCage
                        Case fCage20
                            fi = vPozicProtivnik15(iz, 0)
                            fj = vPozicProtivnik15(iz, 1)
                            fk = vPozicProtivnik15(iz, 2)
                            fl = vPozicProtivnik15(iz, 6)
                            fm = vPozicProtivnik15(iz, 7)
                            fSostav = vPozicProtivnik15(iz, 3)
                            ' As in the first pass, columns 6 and 7 of the first-level row must
                            ' both give False before any second-level row is scanned.
                            If (f2.fAdvantage_prize_4Z(fl) = False) And (f2.fAdvantage_prize_4Z(fm) = False) Then
                                For iz2 = 0 To vNumPozicProtivnik15 - 1
                                    fCage = vPozicProtivnik15(iz2, 0)
                                    Select Case fCage
                                        Case fj, fk
                                            fi1 = vPozicProtivnik15(iz2, 0)
                                            fj1 = vPozicProtivnik15(iz2, 1)
                                            fk1 = vPozicProtivnik15(iz2, 2)
                                            fl1 = vPozicProtivnik15(iz2, 6)
                                            fm1 = vPozicProtivnik15(iz2, 7)
                                            fSostav2 = vPozicProtivnik15(iz2, 3)
                                            ' Column 3 must again differ from the first-level
                                            ' row's, and columns 6 and 7 of this row must both
                                            ' give False.
                                            If (fSostav2 <> fSostav) And _
                                                    (f2.fAdvantage_prize_4Z(fl1) = False) And (f2.fAdvantage_prize_4Z(fm1) = False) Then
                                                ' p is reset for the same reason as in the first
                                                ' pass, and fPara1 ends as the other of fj and fk.
                                                p = 0

                                                If p = 0 Then
                                                    If fCage = fj Then
                                                        fPara1 = fk
                                                        p = 1
                                                    End If
                                                End If
                                                If p = 0 Then
                                                    If fCage = fk Then
                                                        fPara1 = fj
                                                        p = 1
                                                    End If
                                                End If

                                                If p = 1 Then
                                                    If f2.fAdvantage_prize_4Z_2(fPara1) = False Then

                                                        ' The third level keys on fj1 and fk1 and requires a
                                                        ' column 3 that differs from both earlier ones.
                                                        For iz3 = 0 To vNumPozicProtivnik15 - 1
                                                            fCage = vPozicProtivnik15(iz3, 0)
                                                            Select Case fCage
                                                                Case fj1, fk1
                                                                    fi1_TOTAL = vPozicProtivnik15(iz3, 0)
                                                                    fj1_TOTAL = vPozicProtivnik15(iz3, 1)
                                                                    fk1_TOTAL = vPozicProtivnik15(iz3, 2)
                                                                    fl1_TOTAL = vPozicProtivnik15(iz3, 6)
                                                                    fm1_TOTAL = vPozicProtivnik15(iz3, 7)
                                                                    fSostav3 = vPozicProtivnik15(iz3, 3)
                                                                    If (fSostav3 <> fSostav) And (fSostav3 <> fSostav2) And _
                                                                            (f2.fAdvantage_prize_4Z_2(fl1_TOTAL) = False) And (f2.fAdvantage_prize_4Z_2(fm1_TOTAL) = False) Then
                                                                        ' fPara2 is selected exactly as in the first pass,
                                                                        ' after p is reset from the 1 left by the level
                                                                        ' above.
                                                                        p = 0

                                                                        If p = 0 Then
                                                                            If fCage = fj1 Then
                                                                                fPara2 = fk1
                                                                                p = 1
                                                                            End If
                                                                        End If
                                                                        If p = 0 Then
                                                                            If fCage = fk1 Then
                                                                                fPara2 = fj1
                                                                                p = 1
                                                                            End If
                                                                        End If

                                                                        If p = 1 Then
                                                                            If f2.fAdvantage_prize_4Z(fPara2) = False Then

                                                                                ' The chain ends in the Protivnik 20 table, where
                                                                                ' the matching row is tested with fPosRoundPos and
                                                                                ' fAdvantage_prize_4Z on its columns 0 and 1.
                                                                                For iz4 = 0 To vNumPozicProtivnik20 - 1
                                                                                    fCage = vPozicProtivnik20(iz4, 0)
                                                                                    Select Case fCage
                                                                                        Case fj1_TOTAL, fk1_TOTAL
                                                                                            fi2 = vPozicProtivnik20(iz4, 0)
                                                                                            fj2 = vPozicProtivnik20(iz4, 1)
                                                                                            fk2 = vPozicProtivnik20(iz4, 3)
                                                                                            fl2 = vPozicProtivnik20(iz4, 4)
                                                                                            fm2 = vPozicProtivnik20(iz4, 5)
                                                                                            If (f2.fPosRoundPos(fi2, fj2) = True) And _
                                                                                                    (f2.fAdvantage_prize_4Z(fj2) = False) Then

                                                                                                p = 0

                                                                                                If p = 0 Then
                                                                                                    If fCage = fj1_TOTAL Then
                                                                                                        fPara3 = fk1_TOTAL
                                                                                                        p = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If p = 0 Then
                                                                                                    If fCage = fk1_TOTAL Then
                                                                                                        fPara3 = fj1_TOTAL
                                                                                                        p = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If p = 1 Then
                                                                                                    If True = True Then
                                                                                                        ' Unlike the first pass, this gate also calls
                                                                                                        ' fCourseIsResolved_2 with fi1 and 2, so both course
                                                                                                        ' calls must return True. The same "+"/"0" test on
                                                                                                        ' Igrok follows.
                                                                                                        If f2.fCourseIsResolved_2(fi1, n) And f2.fCourseIsResolved_2(fi1, 2) And _
                                                                                                        (((Igrok = "+") And (f2.fCheck_DangerousCagesAtDagger(fi1) = False)) Or (Igrok = "0")) Then

                                                                                                            ' The recorded cage is again fi1, with code 1 in the
                                                                                                            ' fourth argument where the first pass uses 2. The
                                                                                                            ' third argument, 10, is shared by both passes.
                                                                                                            fMass3_Mass26(fi1, -1, 10, 1, -1, -1, -1, -1)

                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If

                                                                                    End Select
                                                                                Next
                                                                            End If
                                                                        End If

                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                                End If

                                            End If
                                    End Select
                                Next
                            End If
                    End Select
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Pairs rows within the Igrok 24 table and then within the Protivnik 24 table. For each row i,
    ''' it looks for rows j whose column 4 or 5 holds row i's cage in column 0. When the two rows'
    ''' column 2 and 3 values are fully disjoint and the course and advantage checks pass, it
    ''' records row j's column 0 and column 1 cages through fMass3_Mass26 with code 12. The cost is
    ''' quadratic in each table's row count.
    ''' </summary>
    Private Sub fF3_3()
        Dim p As Integer
        Dim fi As Integer, fj As Integer, fk As Integer, fl As Integer, fm As Integer
        Dim fi1 As Integer, fj1 As Integer, fk1 As Integer, fl1 As Integer
        Dim fi_TOTAL As Integer

        Dim T3_vid1 As Integer, T3_vid2 As Integer, T3_vid3 As Integer, T3_vid_4 As Integer, T3_vid_5 As Integer
        Dim T3_cage As Integer
        Dim i As Integer, j As Integer

        ' T3_cage (column 0), T3_vid_4 (column 2) and T3_vid_5 (column 3) are the row-i values
        ' that the tests and calls below read.
        For i = 0 To vNumPozicIgrok24 - 1
            T3_vid1 = vPozicIgrok24(i, 1)
            T3_vid2 = vPozicIgrok24(i, 4)
            T3_vid3 = vPozicIgrok24(i, 5)
            T3_vid_4 = vPozicIgrok24(i, 2)
            T3_vid_5 = vPozicIgrok24(i, 3)
            T3_cage = vPozicIgrok24(i, 0)

            ' The inner scan covers every row, including i itself. A row j qualifies when row i's
            ' cage equals its column 4 or column 5.
            For j = 0 To vNumPozicIgrok24 - 1
                fi = vPozicIgrok24(j, 4)
                fj = vPozicIgrok24(j, 5)
                Select Case T3_cage
                    Case fi, fj

                        fi1 = vPozicIgrok24(j, 4)
                        fj1 = vPozicIgrok24(j, 5)
                        fm = vPozicIgrok24(j, 1)
                        fk = vPozicIgrok24(j, 2)
                        fl = vPozicIgrok24(j, 3)
                        fi_TOTAL = vPozicIgrok24(j, 0)
                        fk1 = vPozicIgrok24(j, 6)

                        ' And binds tighter than Or, so this reads (fk = T3_vid_4 And fl =
                        ' T3_vid_5) Or (fk = T3_vid_5 And fl = T3_vid_4). The empty Then skips row
                        ' j when its column 2/3 pair equals row i's in either order, for example
                        ' (7, 9) against (9, 7). This always skips j = i, since a row's pair
                        ' equals itself.
                        If (fk = T3_vid_4) And (fl = T3_vid_5) Or (fk = T3_vid_5) And (fl = T3_vid_4) Then
                        Else
                            ' The course check uses fi, row j's column 4, even when the match was
                            ' on column 5. The four inequalities require that row j's column 2 and
                            ' 3 values share neither value with row i's. The last clause reads as
                            ' (Igrok = "0" And fCheck_ClosingCagesPlugDagger(T3_cage) = False) Or
                            ' (Igrok = "+" And fk1 = 0), where fk1 is row j's column 6; any other
                            ' Igrok value fails it.
                            If f2.fCourseIsResolved(fi, 2) = True And _
                                    ((vPozicIgrok24(i, 2) <> vPozicIgrok24(j, 2)) And _
                                    (vPozicIgrok24(i, 2) <> vPozicIgrok24(j, 3)) And _
                                    (vPozicIgrok24(i, 3) <> vPozicIgrok24(j, 2)) And _
                                    (vPozicIgrok24(i, 3) <> vPozicIgrok24(j, 3))) And _
                                    (f2.fNotToLoseAdvantage(T3_cage, T3_vid_4, -1, 0) = True) And _
                                    ((Igrok = "0") And (f2.fCheck_ClosingCagesPlugDagger(T3_cage) = False) Or (Igrok = "+") And (fk1 = 0)) Then
                                ' Picks fl1 as the other of fi and fj. Since the Select Case
                                ' admitted j only when T3_cage equals one of them, p always ends
                                ' at 1 and the block below always runs.
                                p = 0

                                If p = 0 Then
                                    If T3_cage = fi Then
                                        fl1 = fj
                                        p = 1
                                    End If
                                End If
                                If p = 0 Then
                                    If T3_cage = fj Then
                                        fl1 = fi
                                        p = 1
                                    End If
                                End If

                                If p = 1 Then
                                    ' The two calls are crossed. Row j's column 1 (fm) is recorded
                                    ' when fNotToLoseAdvantage passes for its column 0 (fi_TOTAL),
                                    ' and column 0 is recorded when it passes for column 1; both,
                                    ' one or neither may be recorded. Each call passes T3_cage,
                                    ' T3_vid_4 and row j's column 2 (fk) as extra arguments, with
                                    ' code 2.
                                    If f2.fNotToLoseAdvantage(fi_TOTAL, T3_vid_4, -1, 0) = True Then fMass3_Mass26(fm, T3_cage, 12, 2, T3_vid_4, -1, fk, -1)
                                    If f2.fNotToLoseAdvantage(fm, T3_vid_4, -1, 0) = True Then fMass3_Mass26(fi_TOTAL, T3_cage, 12, 2, T3_vid_4, -1, fk, -1)
                                End If

                            End If
                        End If

                End Select
            Next

        Next

        ' Protivnik mirror with the same row matching and pair skip. fCourseIsResolved takes 1
        ' instead of 2, fAdvantage_prize must be False where fNotToLoseAdvantage had to be True,
        ' and the final clause reads Protivnik instead of Igrok.
        For i = 0 To vNumPozicProtivnik24 - 1
            T3_vid1 = vPozicProtivnik24(i, 1)
            T3_vid2 = vPozicProtivnik24(i, 4)
            T3_vid3 = vPozicProtivnik24(i, 5)
            T3_vid_4 = vPozicProtivnik24(i, 2)
            T3_vid_5 = vPozicProtivnik24(i, 3)
            T3_cage = vPozicProtivnik24(i, 0)

            For j = 0 To vNumPozicProtivnik24 - 1
                fi = vPozicProtivnik24(j, 4)
                fj = vPozicProtivnik24(j, 5)
                Select Case T3_cage
                    Case fi, fj

                        fi1 = vPozicProtivnik24(j, 4)
                        fj1 = vPozicProtivnik24(j, 5)
                        fm = vPozicProtivnik24(j, 1)
                        fk = vPozicProtivnik24(j, 2)
                        fl = vPozicProtivnik24(j, 3)
                        fi_TOTAL = vPozicProtivnik24(j, 0)
                        fk1 = vPozicProtivnik24(j, 6)

                        ' This is the same either-order pair comparison as in the first pass, so j
                        ' = i is always skipped here too.
                        If (fk = T3_vid_4) And (fl = T3_vid_5) Or (fk = T3_vid_5) And _
                                (fl = T3_vid_4) Then
                        Else
                            If f2.fCourseIsResolved(fi, 1) = True And _
                                    ((vPozicProtivnik24(i, 2) <> vPozicProtivnik24(j, 2)) And _
                                    (vPozicProtivnik24(i, 2) <> vPozicProtivnik24(j, 3)) And _
                                    (vPozicProtivnik24(i, 3) <> vPozicProtivnik24(j, 2)) And _
                                    (vPozicProtivnik24(i, 3) <> vPozicProtivnik24(j, 3))) And _
                                    (f2.fAdvantage_prize(T3_cage, T3_vid_4, -1, 0) = False) And _
                                    ((Protivnik = "0") And (f2.fCheck_ClosingCagesPlugDagger(T3_cage) = False) Or (Protivnik = "+") And (fk1 = 0)) Then
                                ' As before, p always reaches 1 because T3_cage matched fi or fj.
                                p = 0

                                If p = 0 Then
                                    If T3_cage = fi Then
                                        fl1 = fj
                                        p = 1
                                    End If
                                End If
                                If p = 0 Then
                                    If T3_cage = fj Then
                                        fl1 = fi
                                        p = 1
                                    End If
                                End If

                                If p = 1 Then
                                    ' Same crossed recording as the first pass, gated on
                                    ' fAdvantage_prize returning False and with code 1 in the
                                    ' fourth argument.
                                    If f2.fAdvantage_prize(fi_TOTAL, T3_vid_4, -1, 0) = False Then fMass3_Mass26(fm, T3_cage, 12, 1, T3_vid_4, -1, fk, -1)
                                    If f2.fAdvantage_prize(fm, T3_vid_4, -1, 0) = False Then fMass3_Mass26(fi_TOTAL, T3_cage, 12, 1, T3_vid_4, -1, fk, -1)
                                End If
                            End If
                        End If

                End Select
            Next

        Next


    End Sub

End Class
