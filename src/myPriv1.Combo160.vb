' Searches chains of linked rows across several position tables and, at the first chain that
' passes every test, writes one value to vPozicIgrok and sets vFlag3 to 1. fCombo160 starts from a
' row of a 20 table chosen by its n argument. It then finds a 13 row that shares that row's first
' value, a second 20 row keyed on one of the remaining group values, a 27 row keyed on one of the
' two values left after that, and a third 20 row keyed on that 27 row's columns 1 or 2.
' fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_23_Plus_K23_33 runs a similar chain over the
' vPozicProtivnik tables, gated by vPozicProtivnik30, with three vPozicProtivnik24 rows in place
' of the later steps. Each step filters values through f2 checks, and both methods return at the
' first full match, so the row order of the tables decides which answer is produced.
Partial Public Class myPriv1
    ''' <summary>
    ''' Set to 1 by either method below at the same moment vPozicIgrok receives an answer. Neither
    ''' method here ever sets it back to 0, so a test of it after a call also sees 1 from any
    ''' earlier success unless it was cleared first.
    ''' </summary>
    Private vFlag3%

    ''' <summary>
    ''' n picks the side. With 2 the method walks the vPozicIgrok tables and tests candidate values
    ''' with f2.fAdvantage_loss. With 1 it walks the vPozicProtivnik tables and tests with
    ''' f2.fAdvantage_prize_4Z. Any other n returns without writing vPozicIgrok or vFlag3. The
    ''' search nests five table scans, so its work grows with the product of the row counts; it
    ''' stops at the first complete chain.
    ''' </summary>
    Private Sub fCombo160(ByVal n%)
        ' Most locals hold values copied out of table rows. p1 and ok are reused at every nesting
        ' level, so each holds a meaningful value only from the line that sets it until the next
        ' level overwrites it.
        Dim Mach%, q$
        Dim i%, j%
        Dim r1%, r2%, z1%, z2%, kz%
        Dim p1%, p2%, p3%, b1%, b2%, r3%, volt1%, volt2%, volt3%, kz2%, kz3%
        Dim dl1%, p2p%, p3p%, q1p%, q2p%, q3p%, b1p%, b2p%, b3p%, warn1%, warn2%, warn3%, delta%, kzp%, kzp2, kzp3%
        Dim tolsh1%, tolsh2%, tolsh3%, p_1%, p_2%, p_3%, p1p%, prw1%, prw2%, prw3%
        Dim l%, Min%, lweak%, sv%, cel_lort%, cel_lort2%, Max%, NVoshod%
        Dim r1p%, r2p%, r3p%, delta2%, z1p%, z2p%, z3p%
        Dim ok%

        ' Both branches have the same structure. Only the tables scanned, the f2 test applied to
        ' candidate values, and the final acceptance test differ.
        If n = 2 Then
            ' Outer scan: each vPozicIgrok20 row supplies a starting pair, b1 from column 0 and r1
            ' from column 1.
            For cel_lort = 0 To vNumPozicIgrok20 - 1
                b1 = vPozicIgrok20(cel_lort, 0)
                r1 = vPozicIgrok20(cel_lort, 1)
                ' Columns 3 to 5 are read as well, but only b1 and r1 take part in the tests
                ' below.
                Mach = vPozicIgrok20(cel_lort, 3)
                z1 = vPozicIgrok20(cel_lort, 4)
                kz = vPozicIgrok20(cel_lort, 5)
                ' A start row is kept only when f2.fPosRoundPos accepts the pair and
                ' f2.fAdvantage_loss returns False for its second value. VB And does not
                ' short-circuit, so both calls run for every row.
                If f2.fPosRoundPos(b1, r1) = True And f2.fAdvantage_loss(r1) = False Then
                    ' Look for vPozicIgrok13 rows that hold b1 in any of columns 0, 3, 4 or 5;
                    ' those four columns form the group used below.
                    For i = 0 To vNumPozicIgrok13 - 1
                        p1 = vPozicIgrok13(i, 0)
                        r2 = vPozicIgrok13(i, 3)
                        b2 = vPozicIgrok13(i, 4)
                        z2 = vPozicIgrok13(i, 5)
                        If b1 = p1 Or b1 = r2 Or b1 = b2 Or b1 = z2 Then

                            p1p = vPozicIgrok13(i, 0)
                            r2p = vPozicIgrok13(i, 3)
                            b2p = vPozicIgrok13(i, 4)
                            z2p = vPozicIgrok13(i, 5)
                            ' Columns 8 and 9 lie outside the four-value group. Both must give
                            ' False from f2.fAdvantage_loss before the row is used.
                            p2p = vPozicIgrok13(i, 8)
                            p3p = vPozicIgrok13(i, 9)

                            If f2.fAdvantage_loss(p2p) = False And f2.fAdvantage_loss(p3p) = False Then
                                'from1
                                ok = 0
                                ' The four tests run in order and the first match wins, so tolsh1
                                ' to tolsh3 receive the three group values other than b1, in
                                ' column order. Example: columns 0, 3, 4, 5 holding 10, 20, 30, 40
                                ' with b1 = 30 give tolsh1 = 10, tolsh2 = 20, tolsh3 = 40. If b1
                                ' appears twice in the group, only its first position is dropped
                                ' and the other copy stays among the tolsh values.
                                If ok = 0 Then
                                    If b1 = p1 Then
                                        tolsh1 = r2
                                        tolsh2 = b2
                                        tolsh3 = z2
                                        ok = 1
                                    End If
                                End If
                                If ok = 0 Then
                                    If b1 = r2 Then
                                        tolsh1 = p1
                                        tolsh2 = b2
                                        tolsh3 = z2
                                        ok = 1
                                    End If
                                End If
                                If ok = 0 Then
                                    If b1 = b2 Then
                                        tolsh1 = p1
                                        tolsh2 = r2
                                        tolsh3 = z2
                                        ok = 1
                                    End If
                                End If
                                If ok = 0 Then
                                    If b1 = z2 Then
                                        tolsh1 = p1
                                        tolsh2 = r2
                                        tolsh3 = b2
                                        ok = 1
                                    End If
                                End If
                                'end from1

                                If ok = 1 Then
                                    ' Second scan of vPozicIgrok20, keeping rows whose first value
                                    ' equals any of the three remaining group values. In the
                                    ' example, a row starting with 20 qualifies. Several rows with
                                    ' the same first value are each tried in turn.
                                    For j = 0 To vNumPozicIgrok20 - 1
                                        p1 = vPozicIgrok20(j, 0)
                                        Select Case p1
                                            Case tolsh1, tolsh2, tolsh3
                                                ' p2 repeats p1 here. Together with p3 it forms the
                                                ' second pair, which the third row is later compared
                                                ' against.
                                                p2 = vPozicIgrok20(j, 0)
                                                p3 = vPozicIgrok20(j, 1)
                                                q1p = vPozicIgrok20(j, 3)
                                                b1p = vPozicIgrok20(j, 4)
                                                volt1 = vPozicIgrok20(j, 5)
                                                ' The empty Then branch skips a row whose pair is
                                                ' the start pair (b1, r1) in either order. And binds
                                                ' tighter than Or, so the test reads (b1 = p1 And p3
                                                ' = r1) Or (p3 = b1 And r1 = p1).
                                                If b1 = p1 And p3 = r1 Or p3 = b1 And r1 = p1 Then

                                                Else
                                                    ' The second row must pass the same two checks as
                                                    ' the start row: f2.fPosRoundPos on its pair, and
                                                    ' False from f2.fAdvantage_loss for its second
                                                    ' value.
                                                    If f2.fPosRoundPos(p2, p3) And f2.fAdvantage_loss(p3) = False Then
                                                        'from2
                                                        ok = 0
                                                        ' delta and delta2 become the two tolsh values other
                                                        ' than p1, again with the first match winning. In
                                                        ' the example p1 = 20 matches tolsh2, so delta = 10
                                                        ' and delta2 = 40.
                                                        If ok = 0 Then
                                                            If p1 = tolsh1 Then
                                                                delta = tolsh2
                                                                delta2 = tolsh3
                                                                ok = 1
                                                            End If
                                                        End If
                                                        If ok = 0 Then
                                                            If p1 = tolsh2 Then
                                                                delta = tolsh1
                                                                delta2 = tolsh3
                                                                ok = 1
                                                            End If
                                                        End If
                                                        If ok = 0 Then
                                                            If p1 = tolsh3 Then
                                                                delta = tolsh1
                                                                delta2 = tolsh2
                                                                ok = 1
                                                            End If
                                                        End If
                                                        'end from2

                                                        If ok = 1 Then
                                                            ' Scan vPozicIgrok27 for rows keyed on delta or
                                                            ' delta2. The columns 1 and 2 of such a row, NVoshod
                                                            ' and Min, become the keys of the last scan.
                                                            For l = 0 To vNumPozicIgrok27 - 1
                                                                p1 = vPozicIgrok27(l, 0)
                                                                Select Case p1
                                                                    Case delta, delta2
                                                                        ' Of these columns, only NVoshod and Min feed later
                                                                        ' steps. Column 0 is the key just matched.
                                                                        volt2 = vPozicIgrok27(l, 0)
                                                                        NVoshod = vPozicIgrok27(l, 1)
                                                                        Min = vPozicIgrok27(l, 2)
                                                                        lweak = vPozicIgrok27(l, 3)
                                                                        sv = vPozicIgrok27(l, 4)
                                                                        If True Then
                                                                            'from3
                                                                            ok = 0
                                                                            ' p_1 is the other of delta and delta2, which leaves
                                                                            ' the one group value used by neither the second row
                                                                            ' nor this 27 row. In the example, a 27 row keyed on
                                                                            ' 40 gives p_1 = 10. If delta equals delta2, the
                                                                            ' first test wins and p_1 equals both.
                                                                            If ok = 0 Then
                                                                                If p1 = delta Then
                                                                                    p_1 = delta2
                                                                                    ok = 1
                                                                                End If
                                                                            End If
                                                                            If ok = 0 Then
                                                                                If p1 = delta2 Then
                                                                                    p_1 = delta
                                                                                    ok = 1
                                                                                End If
                                                                            End If
                                                                            'end from3
                                                                            If ok = 1 Then
                                                                                ' That leftover group value must also give False
                                                                                ' from f2.fAdvantage_loss before the last scan
                                                                                ' starts.
                                                                                If f2.fAdvantage_loss(p_1) = False Then
                                                                                    ' Third scan of vPozicIgrok20, keeping rows whose
                                                                                    ' first value equals NVoshod or Min. From here on p1
                                                                                    ' holds this row's key, no longer the key of row j
                                                                                    ' or row l.
                                                                                    For cel_lort2 = 0 To vNumPozicIgrok20 - 1
                                                                                        p1 = vPozicIgrok20(cel_lort2, 0)
                                                                                        Select Case p1
                                                                                            Case NVoshod, Min
                                                                                                ' p_2 and p_3 form the third pair. p_2 is the value
                                                                                                ' that becomes the answer if every remaining test
                                                                                                ' passes.
                                                                                                p_2 = vPozicIgrok20(cel_lort2, 0)
                                                                                                p_3 = vPozicIgrok20(cel_lort2, 1)
                                                                                                prw1 = vPozicIgrok20(cel_lort2, 3)
                                                                                                b1p = vPozicIgrok20(cel_lort2, 4)
                                                                                                prw2 = vPozicIgrok20(cel_lort2, 5)
                                                                                                ' Skip a row whose pair equals either earlier pair,
                                                                                                ' (b1, r1) or (p2, p3), in either order. This keeps
                                                                                                ' the three 20 rows in a chain distinct as pairs.
                                                                                                If p_2 = b1 And p_3 = r1 Or p_2 = r1 And p_3 = b1 Or p_2 = p2 And p_3 = p3 Or p_2 = p3 And p_3 = p2 Then
                                                                                                    'do nothing
                                                                                                Else
                                                                                                    ' Same two checks as for the first and second 20
                                                                                                    ' rows, applied to the third pair.
                                                                                                    If f2.fPosRoundPos(p_2, p_3) = True And f2.fAdvantage_loss(p_3) = False Then
                                                                                                        'from4
                                                                                                        ok = 0
                                                                                                        ' prw3 becomes whichever of NVoshod and Min did not
                                                                                                        ' key this row. For example, a 27 row with NVoshod =
                                                                                                        ' 5 and Min = 7 and a 20 row starting with 5 give
                                                                                                        ' prw3 = 7. If the two keys are equal, the first
                                                                                                        ' test wins.
                                                                                                        If ok = 0 Then
                                                                                                            If p1 = NVoshod Then
                                                                                                                prw3 = Min
                                                                                                                ok = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If ok = 0 Then
                                                                                                            If p1 = Min Then
                                                                                                                prw3 = NVoshod
                                                                                                                ok = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        'end from4
                                                                                                        If ok = 1 Then
                                                                                                            ' The unused key must give False from
                                                                                                            ' f2.fAdvantage_loss as well.
                                                                                                            If f2.fAdvantage_loss(prw3) = False Then
                                                                                                                ' Acceptance for n = 2 requires
                                                                                                                ' f2.fCourseIsResolved_2(p_2, 2) to be True. By
                                                                                                                ' precedence it also requires either Igrok = "+"
                                                                                                                ' with f2.fCheck_DangerousCagesAtDagger(p_2) False,
                                                                                                                ' or Igrok = "0". Any other Igrok value fails. And
                                                                                                                ' and Or evaluate both sides, so every f2 call in
                                                                                                                ' this line runs even after an earlier part has
                                                                                                                ' failed.
                                                                                                                If f2.fCourseIsResolved_2(p_2, n) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p_2) = False Or Igrok = "0") Then
                                                                                                                    ' The answer is the third row's first value, not the
                                                                                                                    ' start value b1. Exit Sub leaves every loop at
                                                                                                                    ' once, so no later row is examined.
                                                                                                                    vPozicIgrok = p_2
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next cel_lort2
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next l
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next j
                                End If

                            End If
                        End If
                    Next i
                End If
            Next cel_lort
        ElseIf n = 1 Then
            ' Same search over the vPozicProtivnik tables. f2.fAdvantage_prize_4Z takes the place
            ' of f2.fAdvantage_loss in every candidate test.
            For cel_lort = 0 To vNumPozicProtivnik20 - 1
                b1 = vPozicProtivnik20(cel_lort, 0)
                r1 = vPozicProtivnik20(cel_lort, 1)
                Mach = vPozicProtivnik20(cel_lort, 3)
                z1 = vPozicProtivnik20(cel_lort, 4)
                kz = vPozicProtivnik20(cel_lort, 5)
                ' Start rows need f2.fPosRoundPos to accept the pair and f2.fAdvantage_prize_4Z to
                ' return False for the second value; both calls always run.
                If f2.fPosRoundPos(b1, r1) = True And f2.fAdvantage_prize_4Z(r1) = False Then
                    For i = 0 To vNumPozicProtivnik13 - 1
                        p1 = vPozicProtivnik13(i, 0)
                        r2 = vPozicProtivnik13(i, 3)
                        b2 = vPozicProtivnik13(i, 4)
                        z2 = vPozicProtivnik13(i, 5)
                        ' A vPozicProtivnik13 row qualifies when b1 sits in any of its group
                        ' columns 0, 3, 4 or 5.
                        If b1 = p1 Or b1 = r2 Or b1 = b2 Or b1 = z2 Then
                            p1p = vPozicProtivnik13(i, 0)
                            r2p = vPozicProtivnik13(i, 3)
                            b2p = vPozicProtivnik13(i, 4)
                            z2p = vPozicProtivnik13(i, 5)
                            p2p = vPozicProtivnik13(i, 8)
                            p3p = vPozicProtivnik13(i, 9)
                            ' Columns 8 and 9 of the row both have to give False from
                            ' f2.fAdvantage_prize_4Z.
                            If f2.fAdvantage_prize_4Z(p2p) = False And f2.fAdvantage_prize_4Z(p3p) = False Then
                                'from1
                                ok = 0
                                ' Removes b1 from the group exactly as in the n = 2 branch: the
                                ' first matching column is dropped, and the other three fill
                                ' tolsh1 to tolsh3 in order.
                                If ok = 0 Then
                                    If b1 = p1 Then
                                        tolsh1 = r2
                                        tolsh2 = b2
                                        tolsh3 = z2
                                        ok = 1
                                    End If
                                End If
                                If ok = 0 Then
                                    If b1 = r2 Then
                                        tolsh1 = p1
                                        tolsh2 = b2
                                        tolsh3 = z2
                                        ok = 1
                                    End If
                                End If
                                If ok = 0 Then
                                    If b1 = b2 Then
                                        tolsh1 = p1
                                        tolsh2 = r2
                                        tolsh3 = z2
                                        ok = 1
                                    End If
                                End If
                                If ok = 0 Then
                                    If b1 = z2 Then
                                        tolsh1 = p1
                                        tolsh2 = r2
                                        tolsh3 = b2
                                        ok = 1
                                    End If
                                End If
                                'end from1
                                If ok = 1 Then
                                    ' Second vPozicProtivnik20 scan, keyed on the three remaining
                                    ' group values.
                                    For j = 0 To vNumPozicProtivnik20 - 1
                                        p1 = vPozicProtivnik20(j, 0)
                                        Select Case p1
                                            Case tolsh1, tolsh2, tolsh3
                                                p2 = vPozicProtivnik20(j, 0)
                                                p3 = vPozicProtivnik20(j, 1)
                                                q1p = vPozicProtivnik20(j, 3)
                                                b1p = vPozicProtivnik20(j, 4)
                                                volt1 = vPozicProtivnik20(j, 5)
                                                ' Skips the start pair in either order; And is
                                                ' evaluated before Or.
                                                If b1 = p1 And p3 = r1 Or p3 = b1 And r1 = p1 Then
                                                Else
                                                    ' The second pair passes only if f2.fPosRoundPos
                                                    ' accepts it and f2.fAdvantage_prize_4Z returns
                                                    ' False for p3.
                                                    If f2.fPosRoundPos(p2, p3) And f2.fAdvantage_prize_4Z(p3) = False Then
                                                        'from2
                                                        ok = 0
                                                        ' delta and delta2 receive the two tolsh values
                                                        ' other than this row's key; the first matching test
                                                        ' wins.
                                                        If ok = 0 Then
                                                            If p1 = tolsh1 Then
                                                                delta = tolsh2
                                                                delta2 = tolsh3
                                                                ok = 1
                                                            End If
                                                        End If
                                                        If ok = 0 Then
                                                            If p1 = tolsh2 Then
                                                                delta = tolsh1
                                                                delta2 = tolsh3
                                                                ok = 1
                                                            End If
                                                        End If
                                                        If ok = 0 Then
                                                            If p1 = tolsh3 Then
                                                                delta = tolsh1
                                                                delta2 = tolsh2
                                                                ok = 1
                                                            End If
                                                        End If
                                                        'end from2
                                                        If ok = 1 Then
                                                            ' Scan vPozicProtivnik27 for rows keyed on delta or
                                                            ' delta2. Their columns 1 and 2 give the keys of the
                                                            ' final scan.
                                                            For l = 0 To vNumPozicProtivnik27 - 1
                                                                p1 = vPozicProtivnik27(l, 0)
                                                                Select Case p1
                                                                    Case delta, delta2
                                                                        volt2 = vPozicProtivnik27(l, 0)
                                                                        NVoshod = vPozicProtivnik27(l, 1)
                                                                        Min = vPozicProtivnik27(l, 2)
                                                                        lweak = vPozicProtivnik27(l, 3)
                                                                        sv = vPozicProtivnik27(l, 4)
                                                                        If True Then
                                                                            'from3
                                                                            ok = 0
                                                                            ' p_1 is the group value left over once this row's
                                                                            ' key is removed from delta and delta2.
                                                                            If ok = 0 Then
                                                                                If p1 = delta Then
                                                                                    p_1 = delta2
                                                                                    ok = 1
                                                                                End If
                                                                            End If
                                                                            If ok = 0 Then
                                                                                If p1 = delta2 Then
                                                                                    p_1 = delta
                                                                                    ok = 1
                                                                                End If
                                                                            End If
                                                                            'end from3
                                                                            If ok = 1 Then
                                                                                ' The leftover must give False from
                                                                                ' f2.fAdvantage_prize_4Z before the third 20 scan
                                                                                ' starts.
                                                                                If f2.fAdvantage_prize_4Z(p_1) = False Then
                                                                                    ' Third vPozicProtivnik20 scan, for rows whose first
                                                                                    ' value equals NVoshod or Min.
                                                                                    For cel_lort2 = 0 To vNumPozicProtivnik20 - 1
                                                                                        p1 = vPozicProtivnik20(cel_lort2, 0)
                                                                                        Select Case p1
                                                                                            Case NVoshod, Min
                                                                                                p_2 = vPozicProtivnik20(cel_lort2, 0)
                                                                                                p_3 = vPozicProtivnik20(cel_lort2, 1)
                                                                                                prw1 = vPozicProtivnik20(cel_lort2, 3)
                                                                                                b1p = vPozicProtivnik20(cel_lort2, 4)
                                                                                                prw2 = vPozicProtivnik20(cel_lort2, 5)
                                                                                                ' Rejects a third pair that repeats (b1, r1) or (p2,
                                                                                                ' p3) in either order.
                                                                                                If p_2 = b1 And p_3 = r1 Or p_2 = r1 And p_3 = b1 Or p_2 = p2 And p_3 = p3 Or p_2 = p3 And p_3 = p2 Then
                                                                                                    'do nothing
                                                                                                Else
                                                                                                    ' The third pair gets the same checks as the other
                                                                                                    ' two, using f2.fAdvantage_prize_4Z.
                                                                                                    If f2.fPosRoundPos(p_2, p_3) = True And f2.fAdvantage_prize_4Z(p_3) = False Then
                                                                                                        'from4
                                                                                                        ok = 0
                                                                                                        ' prw3 receives whichever of NVoshod and Min did not
                                                                                                        ' key this row.
                                                                                                        If ok = 0 Then
                                                                                                            If p1 = NVoshod Then
                                                                                                                prw3 = Min
                                                                                                                ok = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If ok = 0 Then
                                                                                                            If p1 = Min Then
                                                                                                                prw3 = NVoshod
                                                                                                                ok = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        'end from4
                                                                                                        If ok = 1 Then
                                                                                                            ' The unused key must give False from
                                                                                                            ' f2.fAdvantage_prize_4Z too.
                                                                                                            If f2.fAdvantage_prize_4Z(prw3) = False Then
                                                                                                                ' This branch asks f2.fCourseIsResolved_2 about p_2
                                                                                                                ' twice, once with n (here 1) and once with 2. Both
                                                                                                                ' must be True, together with the same Igrok rule as
                                                                                                                ' the n = 2 branch. Every call in the line is
                                                                                                                ' evaluated.
                                                                                                                If f2.fCourseIsResolved_2(p_2, n) = True And f2.fCourseIsResolved_2(p_2, 2) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p_2) = False Or Igrok = "0") Then
                                                                                                                    ' The value found on the vPozicProtivnik side is
                                                                                                                    ' still stored in vPozicIgrok. Exit Sub ends the
                                                                                                                    ' whole search.
                                                                                                                    vPozicIgrok = p_2
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next cel_lort2
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next l
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next j
                                End If
                            End If
                        End If
                    Next i
                End If
            Next cel_lort

        End If
    End Sub 'fCombo160

    ''' <summary>
    ''' Chain search over the vPozicProtivnik tables only, with every candidate value tested by
    ''' f2.fAdvantage_prize_4Z. On the first full match it stores the start value b1 in vPozicIgrok
    ''' and sets vFlag3 to 1, so the rest of the chain only qualifies that value. After the 13 step
    ''' it uses three vPozicProtivnik24 rows. Their column 0 is matched as a key, columns 4 and 5
    ''' key the next scan, column 1 is tested, and columns 2 and 3 form a pair that must differ
    ''' between the rows.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_23_Plus_K23_33()
        Dim p1 As Integer, n As Integer, i As Integer, j As Integer
        Dim k%, l%, cel_lort%, b1%, r1%, Mach%, z1%, kz%, r2%, b2%, z2%, ok%
        Dim p1p%, r2p%, b2p%, z2p%, p2p%, p3p%, tolsh1%, tolsh2%, tolsh3%
        Dim q1%, q2%, q3%, q4%, warn1%, warn2%, warn3%, Min%, NVoshod%, Max%
        Dim p2%, p3%, p_1%, p_2%, p_3%, prw1%, prw2%, prw3%

        ' Start rows are chosen exactly as in fCombo160 with n = 1: f2.fPosRoundPos accepts (b1,
        ' r1) and f2.fAdvantage_prize_4Z returns False for r1.
        For cel_lort = 0 To vNumPozicProtivnik20 - 1
            b1 = vPozicProtivnik20(cel_lort, 0)
            r1 = vPozicProtivnik20(cel_lort, 1)
            Mach = vPozicProtivnik20(cel_lort, 3)
            z1 = vPozicProtivnik20(cel_lort, 4)
            kz = vPozicProtivnik20(cel_lort, 5)
            If f2.fPosRoundPos(b1, r1) = True And f2.fAdvantage_prize_4Z(r1) = False Then
                ' vPozicProtivnik30 serves only as a gate. The search below runs once for each of
                ' its rows whose column 0 equals b1, so b1 must appear there at least once. A b1
                ' listed k times repeats the identical search k times.
                For n = 0 To vNumPozicProtivnik30 - 1
                    p1 = vPozicProtivnik30(n, 0)
                    Select Case p1
                        Case Is = b1
                            For i = 0 To vNumPozicProtivnik13 - 1
                                p1 = vPozicProtivnik13(i, 0)
                                r2 = vPozicProtivnik13(i, 3)
                                b2 = vPozicProtivnik13(i, 4)
                                z2 = vPozicProtivnik13(i, 5)
                                ' Same membership test as in fCombo160, written as Select Case:
                                ' the row qualifies when b1 equals any of columns 0, 3, 4 and 5.
                                Select Case b1
                                    Case p1, r2, b2, z2
                                        p1p = vPozicProtivnik13(i, 0)
                                        r2p = vPozicProtivnik13(i, 3)
                                        b2p = vPozicProtivnik13(i, 4)
                                        z2p = vPozicProtivnik13(i, 5)
                                        p2p = vPozicProtivnik13(i, 8)
                                        p3p = vPozicProtivnik13(i, 9)
                                        ' Columns 8 and 9 of the 13 row must both give False from
                                        ' f2.fAdvantage_prize_4Z.
                                        If f2.fAdvantage_prize_4Z(p2p) = False And f2.fAdvantage_prize_4Z(p3p) = False Then
                                            'from1
                                            ok = 0
                                            ' Drops the first group column equal to b1 and keeps
                                            ' the other three, in column order, as tolsh1 to
                                            ' tolsh3.
                                            If ok = 0 Then
                                                If b1 = p1 Then
                                                    tolsh1 = r2
                                                    tolsh2 = b2
                                                    tolsh3 = z2
                                                    ok = 1
                                                End If
                                            End If
                                            If ok = 0 Then
                                                If b1 = r2 Then
                                                    tolsh1 = p1
                                                    tolsh2 = b2
                                                    tolsh3 = z2
                                                    ok = 1
                                                End If
                                            End If
                                            If ok = 0 Then
                                                If b1 = b2 Then
                                                    tolsh1 = p1
                                                    tolsh2 = r2
                                                    tolsh3 = z2
                                                    ok = 1
                                                End If
                                            End If
                                            If ok = 0 Then
                                                If b1 = z2 Then
                                                    tolsh1 = p1
                                                    tolsh2 = r2
                                                    tolsh3 = b2
                                                    ok = 1
                                                End If
                                            End If
                                            'end from1
                                            If ok = 1 Then
                                                ' First vPozicProtivnik24 scan, keyed on one of the
                                                ' three remaining group values. Column 1 and columns
                                                ' 4 and 5 must all give False from
                                                ' f2.fAdvantage_prize_4Z. Columns 2 and 3 are kept
                                                ' as q2 and warn1 so that later rows can be compared
                                                ' against them.
                                                For j = 0 To vNumPozicProtivnik24 - 1
                                                    p1 = vPozicProtivnik24(j, 0)
                                                    Select Case p1
                                                        Case tolsh1, tolsh2, tolsh3
                                                            q1 = vPozicProtivnik24(j, 1)
                                                            ' The Min and NVoshod read here are only tested on
                                                            ' the next condition. The k loop overwrites both
                                                            ' before either is used as a key.
                                                            Min = vPozicProtivnik24(j, 4)
                                                            NVoshod = vPozicProtivnik24(j, 5)
                                                            q2 = vPozicProtivnik24(j, 2)
                                                            warn1 = vPozicProtivnik24(j, 3)
                                                            prw1 = vPozicProtivnik24(j, 0)
                                                            If f2.fAdvantage_prize_4Z(q1) = False And f2.fAdvantage_prize_4Z(Min) = False And f2.fAdvantage_prize_4Z(NVoshod) = False Then
                                                                'from2
                                                                ok = 0
                                                                ' p2 and p3 become the two group values other than
                                                                ' this row's key, and the first match wins. For
                                                                ' example, tolsh values 10, 20, 40 with p1 = 20 give
                                                                ' p2 = 10 and p3 = 40.
                                                                If ok = 0 Then
                                                                    If p1 = tolsh1 Then
                                                                        p2 = tolsh2
                                                                        p3 = tolsh3
                                                                        ok = 1
                                                                    End If
                                                                End If
                                                                If ok = 0 Then
                                                                    If p1 = tolsh2 Then
                                                                        p2 = tolsh1
                                                                        p3 = tolsh3
                                                                        ok = 1
                                                                    End If
                                                                End If
                                                                If ok = 0 Then
                                                                    If p1 = tolsh3 Then
                                                                        p2 = tolsh1
                                                                        p3 = tolsh2
                                                                        ok = 1
                                                                    End If
                                                                End If
                                                                'end from2
                                                                If ok = 1 Then
                                                                    ' Second vPozicProtivnik24 scan, keyed on p2 or p3.
                                                                    ' In this row NVoshod comes from column 4 and Min
                                                                    ' from column 5, the reverse of the j row, and these
                                                                    ' are the values that key the l scan.
                                                                    For k = 0 To vNumPozicProtivnik24 - 1
                                                                        p1 = vPozicProtivnik24(k, 0)
                                                                        Select Case p1
                                                                            Case p2, p3
                                                                                p_1 = vPozicProtivnik24(k, 1)
                                                                                NVoshod = vPozicProtivnik24(k, 4)
                                                                                Min = vPozicProtivnik24(k, 5)
                                                                                q3 = vPozicProtivnik24(k, 2)
                                                                                warn2 = vPozicProtivnik24(k, 3)
                                                                                prw1 = vPozicProtivnik24(k, 0)
                                                                                ' Skip a k row whose columns 2 and 3 hold the same
                                                                                ' pair as the j row in either order. With q2 = 3 and
                                                                                ' warn1 = 8, a k row holding 8 and 3 is skipped.
                                                                                If q3 = q2 And warn2 = warn1 Or q3 = warn1 And warn2 = q2 Then
                                                                                    'nihera
                                                                                Else
                                                                                    ' Column 1 of the k row must give False from
                                                                                    ' f2.fAdvantage_prize_4Z.
                                                                                    If f2.fAdvantage_prize_4Z(p_1) = False Then
                                                                                        'from3
                                                                                        ok = 0
                                                                                        ' Max becomes whichever of p2 and p3 did not key
                                                                                        ' this row, which is the last unused group value. If
                                                                                        ' p2 equals p3, the first test wins.
                                                                                        If ok = 0 Then
                                                                                            If p1 = p2 Then
                                                                                                Max = p3
                                                                                                ok = 1
                                                                                            End If
                                                                                        End If
                                                                                        If ok = 0 Then
                                                                                            If p1 = p3 Then
                                                                                                Max = p2
                                                                                                ok = 1
                                                                                            End If
                                                                                        End If
                                                                                        'end from3
                                                                                        If ok = 1 Then
                                                                                            ' That last group value must give False from
                                                                                            ' f2.fAdvantage_prize_4Z before the third scan
                                                                                            ' starts.
                                                                                            If f2.fAdvantage_prize_4Z(Max) = False Then
                                                                                                ' Third vPozicProtivnik24 scan, keyed on the NVoshod
                                                                                                ' or Min read from row k.
                                                                                                For l = 0 To vNumPozicProtivnik24 - 1
                                                                                                    p1 = vPozicProtivnik24(l, 0)
                                                                                                    Select Case p1
                                                                                                        Case NVoshod, Min
                                                                                                            p_2 = vPozicProtivnik24(l, 1)
                                                                                                            prw2 = vPozicProtivnik24(l, 4)
                                                                                                            prw3 = vPozicProtivnik24(l, 5)
                                                                                                            q4 = vPozicProtivnik24(l, 2)
                                                                                                            warn3 = vPozicProtivnik24(l, 3)
                                                                                                            prw1 = vPozicProtivnik24(l, 0)
                                                                                                            ' Skip an l row whose columns 2 and 3 repeat the
                                                                                                            ' pair of row j or the pair of row k, in either
                                                                                                            ' order. This makes the three 24 rows in a chain
                                                                                                            ' carry different pairs.
                                                                                                            If q4 = q2 And warn3 = warn1 Or q4 = warn1 And warn3 = q2 Or q4 = q3 And warn3 = warn2 Or q4 = warn2 And warn3 = q3 Or q4 = q3 And warn3 = warn2 Or q4 = warn2 And warn3 = q3 Then
                                                                                                                'nihera
                                                                                                            Else
                                                                                                                ' Column 1 and both key columns 4 and 5 of the l row
                                                                                                                ' must give False from f2.fAdvantage_prize_4Z.
                                                                                                                If f2.fAdvantage_prize_4Z(p_2) = False And f2.fAdvantage_prize_4Z(prw2) = False And f2.fAdvantage_prize_4Z(prw3) = False Then
                                                                                                                    'from4
                                                                                                                    ok = 0
                                                                                                                    ' p_3 becomes whichever of row k's NVoshod and Min
                                                                                                                    ' did not key row l, and the test below requires it
                                                                                                                    ' to give False from f2.fAdvantage_prize_4Z as well.
                                                                                                                    If ok = 0 Then
                                                                                                                        If p1 = NVoshod Then
                                                                                                                            p_3 = Min
                                                                                                                            ok = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If ok = 0 Then
                                                                                                                        If p1 = Min Then
                                                                                                                            p_3 = NVoshod
                                                                                                                            ok = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    'end from4
                                                                                                                    If ok = 1 Then
                                                                                                                        If f2.fAdvantage_prize_4Z(p_3) = False Then
                                                                                                                            ' Acceptance here rests only on
                                                                                                                            ' f2.fCourseIsResolved_2(b1, 2) being True. Unlike
                                                                                                                            ' fCombo160, this method has no Igrok test.
                                                                                                                            If f2.fCourseIsResolved_2(b1, 2) = True Then
                                                                                                                                ' The answer is the start value b1. Exit Sub leaves
                                                                                                                                ' all six loops at once, so the first passing chain
                                                                                                                                ' in table order decides the result.
                                                                                                                                vPozicIgrok = b1
                                                                                                                                vFlag3 = 1
                                                                                                                                Exit Sub
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                    End Select
                                                                                                Next l
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next k
                                                                End If
                                                            End If
                                                    End Select
                                                Next j
                                            End If
                                        End If
                                End Select
                            Next i
                    End Select
                Next n
            End If
        Next cel_lort
    End Sub 'fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_23_Plus_K23_33
End Class
