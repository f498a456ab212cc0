' Searches row tables for chains of rows linked by shared column-0 keys, and reports either one
' chosen key through vPozicIgrok and vFlag3 or a list of keys through the 25-lists. fCombo55 and
' fProtection_4_4Z_2_2 nest loops over the 15, 20, 24, 27, 30 and 31 tables and drop a row when an
' f2 check on one of its columns returns True; on the first chain that passes every check they set
' vFlag3 to 1 and leave through Exit Sub. f23Z instead visits every pair of 27-table rows that
' share a key and hands the key to fIf3Z_3Z_25, which appends it to vPozicIgrok25 or
' vPozicProtivnik25 behind a BLOCK_SIZE guard. An argument of 2 selects the Igrok tables and 1
' selects the Protivnik tables. The tables and their vNum counts are read as they stand, so they
' must be filled first, and none of these methods reset vFlag3 or the 25-list counts.
Partial Public Class myPriv1
    ''' <summary>
    ''' n chooses the table set: 2 walks the Igrok tables with f2.fAdvantage_loss, 1 walks the
    ''' Protivnik tables with f2.fAdvantage_prize_4Z, and any other value returns without touching
    ''' state. A chain runs from a 15 row to a 27 row with the same key, then to a 31 row keyed by
    ''' one of the 15 row's two candidates, then to a 24 row keyed by one of the 31 row's three
    ''' candidates, and finally to a second 15 row keyed like that 24 row. The first complete chain
    ''' in table order sets vPozicIgrok to the 24 row's key.
    ''' </summary>
    Private Sub fCombo55(ByVal n As Integer)

        ' Every local starts at 0 on each call and keeps its last value across loop iterations. y
        ' is a shared scratch slot that each loop level overwrites with the key of the row it is
        ' reading, so a value in y only holds until the next nested scan starts.
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim d1 As Integer
        Dim e1 As Integer
        Dim f1 As Integer
        Dim f As Integer
        Dim g1 As Integer
        Dim h1 As Integer
        Dim i As Integer
        Dim i1 As Integer
        Dim j1 As Integer
        Dim k1 As Integer
        Dim l As Integer
        Dim l1 As Integer
        Dim m As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim o2 As Integer
        Dim p As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim q As Integer
        Dim q2 As Integer
        Dim r As Integer
        Dim r1 As Integer
        Dim r2 As Integer
        Dim s As Integer
        Dim s1 As Integer
        Dim s2 As Integer
        Dim t As Integer
        Dim t1 As Integer
        Dim u As Integer
        Dim u2 As Integer
        Dim v As Integer
        Dim w As Integer
        Dim x As Integer
        Dim y As Integer
        Dim z1 As Integer
        ' The n = 1 branch below repeats this one line for line on the Protivnik tables, so a
        ' change to the chain logic has to be made in both places to keep them matching.
        If n = 2 Then
            '*****************************
            '*****************************
            '*****************************
            For h As Integer = 0 To vNumPozicIgrok15 - 1
                ' Column 0 is the row's key, and columns 1 and 2 are the two candidate keys d and
                ' f looked up in the 31 table. Columns 6 and 7 feed the check below. With
                ' vNumPozicIgrok15 = 0 the loop body never runs and the method returns with
                ' nothing changed.
                a = vPozicIgrok15(h, 0)
                d = vPozicIgrok15(h, 1)
                f = vPozicIgrok15(h, 2)
                i = vPozicIgrok15(h, 6)
                l = vPozicIgrok15(h, 7)
                p = vPozicIgrok15(h, 3)
                ' VB's And does not short-circuit, so both f2.fAdvantage_loss calls run for every
                ' row even when the first already returns True. The row is passed over when either
                ' call returns True.
                If (f2.fAdvantage_loss(i) = False) And (f2.fAdvantage_loss(l) = False) Then
                    ' Every 27 row whose key equals a is tried in turn; a key with no 27 row ends
                    ' the search for this 15 row.
                    For e As Integer = 0 To vNumPozicIgrok27 - 1
                        y = vPozicIgrok27(e, 0)
                        If y = a Then
                            ' b copies the key, so b equals a; it is matched later against columns
                            ' 1 and 2 of the second 15 row. d1 and e1 are the pair that the v step
                            ' tries to overlap with the two leftover 31 candidates.
                            b = vPozicIgrok27(e, 0)
                            d1 = vPozicIgrok27(e, 1)
                            e1 = vPozicIgrok27(e, 2)
                            f1 = vPozicIgrok27(e, 3)
                            ' g1 doubles as the counter of the second 15 scan further down, so its
                            ' value changes once that loop starts.
                            g1 = vPozicIgrok27(e, 4)
                            ' This condition always holds, so every 27 row keyed by a goes on to
                            ' the 31 scan.
                            If True = True Then
                                ' Scans the 31 table for rows keyed by d or by f. Both kinds of
                                ' match go on, and when d and f are equal each such row is still
                                ' visited only once.
                                For g As Integer = 0 To vNumPozicIgrok31 - 1
                                    y = vPozicIgrok31(g, 0)
                                    If y = d Or y = f Then
                                        'assows_temp_h
                                        c = vPozicIgrok31(g, 0)
                                        ' h1, i1 and j1 are three candidate keys looked up in the
                                        ' 24 table. k1 is the value that columns 2 and 3 of that
                                        ' 24 row must both differ from.
                                        h1 = vPozicIgrok31(g, 1)
                                        i1 = vPozicIgrok31(g, 2)
                                        j1 = vPozicIgrok31(g, 3)
                                        k1 = vPozicIgrok31(g, 4)

                                        If True = True Then
                                            'assows_temp_l
                                            '?????????
                                            r = 0
                                            ' Sets q to whichever of d and f the 31 row did not
                                            ' match. Example: with d = 5, f = 9 and the row's key
                                            ' y = 9, the first test fails and the second sets q =
                                            ' 5. When d = f the first test wins and q = f. Because
                                            ' the scan only admits rows keyed by d or f, r reaches
                                            ' 1 on every pass.
                                            If r = 0 Then
                                                If y = d Then
                                                    q = f
                                                    r = 1
                                                End If
                                            End If
                                            '?????????
                                            If r = 0 Then
                                                If y = f Then
                                                    q = d
                                                    r = 1
                                                End If
                                            End If
                                            If r = 1 Then
                                                ' The other 15 candidate must also give False from
                                                ' f2.fAdvantage_loss before the 24 table is
                                                ' searched; otherwise this 31 row is dropped.
                                                If f2.fAdvantage_loss(q) = False Then
                                                    ' Scans the 24 table. Overwriting y on each row does
                                                    ' no harm, because the d/f test above has already
                                                    ' stored its result in q.
                                                    For j As Integer = 0 To vNumPozicIgrok24 - 1

                                                        y = vPozicIgrok24(j, 0)
                                                        If True = True Then
                                                            ' Admits 24 rows keyed by any one of the 31 row's
                                                            ' three candidates.
                                                            If y = h1 Or y = i1 Or y = j1 Then

                                                                '77777777777777777777777777777777777777777777777777777777777
                                                                m = y
                                                                ' m keeps this row's key because y is overwritten
                                                                ' again in the second 15 scan, and m is the value
                                                                ' finally reported. To go on, columns 2 and 3 (r1,
                                                                ' t1) must both differ from k1, and columns 1, 4 and
                                                                ' 5 (l1, n1, p1) must all give False from
                                                                ' f2.fAdvantage_loss. Every one of those calls is
                                                                ' evaluated.
                                                                l1 = vPozicIgrok24(j, 1)
                                                                n1 = vPozicIgrok24(j, 4)
                                                                p1 = vPozicIgrok24(j, 5)
                                                                r1 = vPozicIgrok24(j, 2)
                                                                t1 = vPozicIgrok24(j, 3)
                                                                z1 = vPozicIgrok24(j, 0)
                                                                '6666666666666666666666666666666666666666666666666666666666666
                                                                If (k1 <> r1) And (k1 <> t1) And (f2.fAdvantage_loss(l1) = False) And (f2.fAdvantage_loss(n1) = False) And (f2.fAdvantage_loss(p1) = False) Then
                                                                    '5555555555555555555555555555555555555555555555555555555555555555555555555555
                                                                    s = 0
                                                                    ' Puts into t and u the two candidates among h1, i1
                                                                    ' and j1 that y did not match. Example: h1 = 3, i1 =
                                                                    ' 7, j1 = 11 and y = 7 give t = 3, u = 11. With
                                                                    ' repeated candidates the first matching test
                                                                    ' decides, so h1 = i1 = 7 and y = 7 give t = 7, u =
                                                                    ' 11.
                                                                    If s = 0 Then
                                                                        If y = h1 Then
                                                                            t = i1
                                                                            u = j1
                                                                            s = 1
                                                                        End If
                                                                    End If
                                                                    If s = 0 Then
                                                                        If y = i1 Then
                                                                            t = h1
                                                                            u = j1
                                                                            s = 1
                                                                        End If
                                                                    End If
                                                                    If s = 0 Then
                                                                        If y = j1 Then
                                                                            t = h1
                                                                            u = i1
                                                                            s = 1
                                                                        End If
                                                                    End If
                                                                    ' The 24 scan only lets through keys equal to h1, i1
                                                                    ' or j1, so s is 1 whenever this line is reached.
                                                                    If s = 1 Then
                                                                        '55555555555555555555555555555555555555555555555555555555555555555555555555555
                                                                        v = 0
                                                                        ' Looks for a value shared between {t, u} and {d1,
                                                                        ' e1}, testing t = d1, t = e1, u = d1 and u = e1 in
                                                                        ' that order. w becomes the unmatched one of t and
                                                                        ' u, and x the unmatched one of d1 and e1. Example:
                                                                        ' t = 3, u = 11, d1 = 11, e1 = 20 fail the first two
                                                                        ' tests, and the third gives w = 3, x = 20. If
                                                                        ' nothing is shared, v stays 0 and this 24 row is
                                                                        ' dropped.
                                                                        If v = 0 Then
                                                                            If t = d1 Then
                                                                                w = u
                                                                                x = e1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If t = e1 Then
                                                                                w = u
                                                                                x = d1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If u = d1 Then
                                                                                w = t
                                                                                x = e1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If u = e1 Then
                                                                                w = t
                                                                                x = d1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 1 Then
                                                                            ' Both leftover values must give False from
                                                                            ' f2.fAdvantage_loss before the second 15 scan runs.
                                                                            If (f2.fAdvantage_loss(w) = False) And (f2.fAdvantage_loss(x) = False) Then
                                                                                ' Second pass over the same 15 table, this time for
                                                                                ' rows keyed by m, the 24 row's key. The counter is
                                                                                ' g1, so the column-4 value read from the 27 row is
                                                                                ' replaced.
                                                                                For g1 = 0 To vNumPozicIgrok15 - 1
                                                                                    y = vPozicIgrok15(g1, 0)
                                                                                    If y = m Then
                                                                                        'iiiiiii
                                                                                        n2 = vPozicIgrok15(g1, 0)
                                                                                        ' o2 and p2 are this row's two candidates, and one
                                                                                        ' of them has to equal b. s2 (column 3) must differ
                                                                                        ' from both r1 and t1 of the 24 row, and columns 6
                                                                                        ' and 7 must pass the same f2 check as in the first
                                                                                        ' 15 row.
                                                                                        o2 = vPozicIgrok15(g1, 1)
                                                                                        p2 = vPozicIgrok15(g1, 2)
                                                                                        q2 = vPozicIgrok15(g1, 6)
                                                                                        r2 = vPozicIgrok15(g1, 7)
                                                                                        s2 = vPozicIgrok15(g1, 3)
                                                                                        'aaaaaaa
                                                                                        If (r1 <> s2) And (t1 <> s2) And (f2.fAdvantage_loss(q2) = False) And (f2.fAdvantage_loss(r2) = False) Then
                                                                                            'BBBBBBB
                                                                                            s1 = 0
                                                                                            ' u2 takes whichever of o2 and p2 did not equal b,
                                                                                            ' with o2 tested first. Example: with b = 8, o2 = 4
                                                                                            ' and p2 = 8, the first test fails and the second
                                                                                            ' sets u2 = 4. When neither equals b, s1 stays 0 and
                                                                                            ' this row is passed over.
                                                                                            If s1 = 0 Then
                                                                                                If o2 = b Then
                                                                                                    u2 = p2
                                                                                                    s1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If s1 = 0 Then
                                                                                                If p2 = b Then
                                                                                                    u2 = o2
                                                                                                    s1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If s1 = 1 Then
                                                                                                'ddddddddddd
                                                                                                If f2.fAdvantage_loss(u2) = False Then
                                                                                                    ' Records the 24 row's key and sets vFlag3 to 1.
                                                                                                    ' Exit Sub then leaves every nested loop at once, so
                                                                                                    ' rows later in any table are never examined and the
                                                                                                    ' first chain in table order is the one reported.
                                                                                                    vPozicIgrok = m
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If

                                        End If 'assows_temp_h
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next

            '*****************************
            '*****************************
            '*****************************

        End If
        ' Same chain as the n = 2 branch, read from the Protivnik tables and tested with
        ' f2.fAdvantage_prize_4Z wherever that branch uses f2.fAdvantage_loss.
        If n = 1 Then
            '*****************************
            '*****************************
            '*****************************
            For h As Integer = 0 To vNumPozicProtivnik15 - 1
                ' Same column layout as the Igrok 15 table: the key, two candidates, and columns 6
                ' and 7 for the check below.
                a = vPozicProtivnik15(h, 0)
                d = vPozicProtivnik15(h, 1)
                f = vPozicProtivnik15(h, 2)
                i = vPozicProtivnik15(h, 6)
                l = vPozicProtivnik15(h, 7)
                p = vPozicProtivnik15(h, 3)
                ' And evaluates both calls here as well; a True from either one skips the row.
                If (f2.fAdvantage_prize_4Z(i) = False) And (f2.fAdvantage_prize_4Z(l) = False) Then
                    For e As Integer = 0 To vNumPozicProtivnik27 - 1
                        y = vPozicProtivnik27(e, 0)
                        If y = a Then
                            b = vPozicProtivnik27(e, 0)
                            d1 = vPozicProtivnik27(e, 1)
                            e1 = vPozicProtivnik27(e, 2)
                            f1 = vPozicProtivnik27(e, 3)
                            g1 = vPozicProtivnik27(e, 4)
                            If True = True Then
                                For g As Integer = 0 To vNumPozicProtivnik31 - 1
                                    y = vPozicProtivnik31(g, 0)
                                    ' Rows keyed by d or f go on. The q selection that follows
                                    ' takes the unmatched one of the two, with d tested first.
                                    If y = d Or y = f Then
                                        'assows_temp_h
                                        c = vPozicProtivnik31(g, 0)
                                        h1 = vPozicProtivnik31(g, 1)
                                        i1 = vPozicProtivnik31(g, 2)
                                        j1 = vPozicProtivnik31(g, 3)
                                        k1 = vPozicProtivnik31(g, 4)
                                        If True = True Then
                                            'assows_temp_l
                                            '?????????
                                            r = 0
                                            If r = 0 Then
                                                If y = d Then
                                                    q = f
                                                    r = 1
                                                End If
                                            End If
                                            '?????????
                                            If r = 0 Then
                                                If y = f Then
                                                    q = d
                                                    r = 1
                                                End If
                                            End If
                                            If r = 1 Then
                                                If f2.fAdvantage_prize_4Z(q) = False Then
                                                    ' Searches the Protivnik 24 table for keys among h1,
                                                    ' i1 and j1; m below keeps the matching key for the
                                                    ' final report.
                                                    For j As Integer = 0 To vNumPozicProtivnik24 - 1
                                                        y = vPozicProtivnik24(j, 0)
                                                        If True = True Then
                                                            If y = h1 Or y = i1 Or y = j1 Then
                                                                '77777777777777777777777777777777777777777777777777777777777
                                                                m = y
                                                                l1 = vPozicProtivnik24(j, 1)
                                                                n1 = vPozicProtivnik24(j, 4)
                                                                p1 = vPozicProtivnik24(j, 5)
                                                                r1 = vPozicProtivnik24(j, 2)
                                                                t1 = vPozicProtivnik24(j, 3)
                                                                z1 = vPozicProtivnik24(j, 0)
                                                                '6666666666666666666666666666666666666666666666666666666666666
                                                                If (k1 <> r1) And (k1 <> t1) And (f2.fAdvantage_prize_4Z(l1) = False) And (f2.fAdvantage_prize_4Z(n1) = False) And (f2.fAdvantage_prize_4Z(p1) = False) Then
                                                                    '5555555555555555555555555555555555555555555555555555555555555555555555555555
                                                                    s = 0
                                                                    ' t and u take the two candidates that y did not
                                                                    ' match, and the first matching test decides when
                                                                    ' candidates repeat.
                                                                    If s = 0 Then
                                                                        If y = h1 Then
                                                                            t = i1
                                                                            u = j1
                                                                            s = 1
                                                                        End If
                                                                    End If
                                                                    If s = 0 Then
                                                                        If y = i1 Then
                                                                            t = h1
                                                                            u = j1
                                                                            s = 1
                                                                        End If
                                                                    End If
                                                                    If s = 0 Then
                                                                        If y = j1 Then
                                                                            t = h1
                                                                            u = i1
                                                                            s = 1
                                                                        End If
                                                                    End If
                                                                    If s = 1 Then
                                                                        '55555555555555555555555555555555555555555555555555555555555555555555555555555
                                                                        v = 0
                                                                        ' Shared-value step, in the same test order as the n
                                                                        ' = 2 branch: t = d1, t = e1, u = d1, u = e1.
                                                                        If v = 0 Then
                                                                            If t = d1 Then
                                                                                w = u
                                                                                x = e1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If t = e1 Then
                                                                                w = u
                                                                                x = d1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If u = d1 Then
                                                                                w = t
                                                                                x = e1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If u = e1 Then
                                                                                w = t
                                                                                x = d1
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 1 Then
                                                                            If (f2.fAdvantage_prize_4Z(w) = False) And (f2.fAdvantage_prize_4Z(x) = False) Then
                                                                                ' g1 is reused as the counter again, this time over
                                                                                ' the Protivnik 15 table, for rows keyed by m.
                                                                                For g1 = 0 To vNumPozicProtivnik15 - 1
                                                                                    y = vPozicProtivnik15(g1, 0)
                                                                                    If y = m Then
                                                                                        'iiiiiii
                                                                                        n2 = vPozicProtivnik15(g1, 0)
                                                                                        o2 = vPozicProtivnik15(g1, 1)
                                                                                        p2 = vPozicProtivnik15(g1, 2)
                                                                                        q2 = vPozicProtivnik15(g1, 6)
                                                                                        r2 = vPozicProtivnik15(g1, 7)
                                                                                        s2 = vPozicProtivnik15(g1, 3)
                                                                                        'aaaaaaa
                                                                                        If (r1 <> s2) And (t1 <> s2) And (f2.fAdvantage_prize_4Z(q2) = False) And (f2.fAdvantage_prize_4Z(r2) = False) Then
                                                                                            'BBBBBBB
                                                                                            s1 = 0
                                                                                            ' u2 becomes the one of o2 and p2 that did not equal
                                                                                            ' b; if neither equals b, the row is passed over.
                                                                                            If s1 = 0 Then
                                                                                                If o2 = b Then
                                                                                                    u2 = p2
                                                                                                    s1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If s1 = 0 Then
                                                                                                If p2 = b Then
                                                                                                    u2 = o2
                                                                                                    s1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If s1 = 1 Then
                                                                                                'ddddddddddd
                                                                                                If f2.fAdvantage_prize_4Z(u2) = False Then
                                                                                                    ' Even on this Protivnik branch the result goes into
                                                                                                    ' vPozicIgrok, together with vFlag3 = 1, and Exit
                                                                                                    ' Sub ends the search on the first complete chain.
                                                                                                    vPozicIgrok = m
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If

                                        End If 'assows_temp_h
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next

            '*****************************
            '*****************************
            '*****************************

        End If
    End Sub
    ''' <summary>
    ''' Checks a four-step chain on the Protivnik tables: a 20 row whose columns 0 and 1 pass
    ''' f2.fPosRoundPos, a 30 row with the same column-0 key, a 15 row keyed by the 20 row's column
    ''' 1, and a second 15 row keyed by one of that row's two candidates. On the first chain where
    ''' every f2.fAdvantage_prize_4Z check gives False, it writes the 20 row's key to
    ''' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. Otherwise it leaves state unchanged.
    ''' </summary>
    Private Sub fProtection_4_4Z_2_2()
        Dim a1 As Integer
        Dim b1 As Integer
        Dim c1 As Integer
        Dim d1 As Integer
        Dim e1 As Integer
        Dim f1 As Integer
        Dim g1 As Integer
        Dim h1 As Integer
        Dim h2 As Integer
        Dim i As Integer
        Dim j1 As Integer
        Dim k1 As Integer
        Dim l1 As Integer
        Dim m1 As Integer
        Dim n1 As Integer
        Dim o1 As Integer
        Dim p1 As Integer
        Dim u As Integer
        ' The condition always holds, so the scan below always runs.
        If True = True Then
            '**1
            For z As Integer = 0 To vNumPozicProtivnik20 - 1
                '"protivnik tyr"
                'for every player
                a1 = vPozicProtivnik20(z, 0)
                ' a1 is the key reported on success, and e1 is the key looked up in the 15 table.
                e1 = vPozicProtivnik20(z, 1)
                ' Rows for which f2.fPosRoundPos(a1, e1) returns False are skipped before any of
                ' the inner tables are scanned.
                If f2.fPosRoundPos(a1, e1) = True Then
                    '**
                    For a As Integer = 0 To vNumPozicProtivnik30 - 1
                        ' d1 is scratch here and is overwritten by both inner scans, so each loop
                        ' re-reads it from its own row before comparing.
                        d1 = vPozicProtivnik30(a, 0)
                        If d1 = a1 Then
                            '**
                            b1 = vPozicProtivnik30(a, 0)
                            ' This condition always holds. b1 copies the key and so equals a1,
                            ' which means the 30 row contributes only its presence. If several 30
                            ' rows share the key, the same inner scans run again with the same
                            ' result.
                            If True = True Then
                                '**
                                For z2 As Integer = 0 To vNumPozicProtivnik15 - 1
                                    '**
                                    d1 = vPozicProtivnik15(z2, 0)
                                    ' Finds the 15 rows keyed by e1; several may match, and each
                                    ' is tried.
                                    If d1 = e1 Then
                                        '**
                                        c1 = vPozicProtivnik15(z2, 0)
                                        ' f1 and g1 are the two candidate keys for the second 15
                                        ' scan, and h1 and h2 go to the check below. i (column 3)
                                        ' must differ from column 3 of the second row.
                                        f1 = vPozicProtivnik15(z2, 1)
                                        g1 = vPozicProtivnik15(z2, 2)

                                        h1 = vPozicProtivnik15(z2, 6)
                                        h2 = vPozicProtivnik15(z2, 7)
                                        i = vPozicProtivnik15(z2, 3)
                                        ' Columns 6 and 7 must both give False, and And evaluates
                                        ' both calls either way.
                                        If (f2.fAdvantage_prize_4Z(h1) = False) And (f2.fAdvantage_prize_4Z(h2) = False) Then
                                            'b
                                            For a2 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                ' Scans the same 15 table again. If e1 equals f1 or
                                                ' g1, the z2 row itself can match, but then o1
                                                ' equals i and the i <> o1 test rejects it. A row is
                                                ' therefore never paired with itself.
                                                d1 = vPozicProtivnik15(a2, 0)
                                                If d1 = f1 Or d1 = g1 Then
                                                    '**
                                                    j1 = vPozicProtivnik15(a2, 0)
                                                    k1 = vPozicProtivnik15(a2, 1)
                                                    l1 = vPozicProtivnik15(a2, 2)
                                                    m1 = vPozicProtivnik15(a2, 6)
                                                    n1 = vPozicProtivnik15(a2, 7)
                                                    o1 = vPozicProtivnik15(a2, 3)
                                                    ' Besides the differing column 3, columns 1, 2, 6
                                                    ' and 7 of the second row must all give False from
                                                    ' f2.fAdvantage_prize_4Z.
                                                    If (i <> o1) And (f2.fAdvantage_prize_4Z(k1) = False) And (f2.fAdvantage_prize_4Z(l1) = False) And (f2.fAdvantage_prize_4Z(m1) = False) And (f2.fAdvantage_prize_4Z(n1) = False) Then
                                                        ' u becomes the candidate of the first 15 row that
                                                        ' this second row did not match. Example: with f1 =
                                                        ' 12, g1 = 30 and d1 = 30, the first test fails and
                                                        ' the second sets u = 12. If f1 = g1, the first test
                                                        ' wins and u = g1.
                                                        p1 = 0
                                                        If p1 = 0 Then
                                                            If d1 = f1 Then
                                                                u = g1
                                                                p1 = 1
                                                            End If
                                                        End If
                                                        If p1 = 0 Then
                                                            If d1 = g1 Then
                                                                u = f1
                                                                p1 = 1
                                                            End If
                                                        End If

                                                        If p1 = 1 Then
                                                            ' The unmatched candidate is the final check before
                                                            ' the result is written.
                                                            If f2.fAdvantage_prize_4Z(u) = False Then
                                                                ' The result goes to myGlobalData.vPozicIgrok, not
                                                                ' the unqualified vPozicIgrok used by fCombo55. b1
                                                                ' here equals a1, the 20 row's key.
                                                                myGlobalData.vPozicIgrok = b1
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            End If
                                                        End If

                                                    End If
                                                End If
                                            Next 'a2
                                        End If
                                    End If
                                Next 'z2
                            End If
                        End If
                    Next 'a
                End If
            Next 'z
        End If
    End Sub
    ''' <summary>
    ''' Collects keys that have two rows in a 27 table whose columns 3 and 4 share no value and
    ''' whose columns 1 and 2 all pass an f2 check. The Igrok table is checked with
    ''' f2.fAdvantage_loss_2 and fed to fIf3Z_3Z_25 with 2; the Protivnik table is then checked with
    ''' f2.fAdvantage_prize_4Z_2 and fed with 1. Nothing stops early, so a key is appended once for
    ''' each ordered qualifying pair and can repeat many times.
    ''' </summary>
    Private Sub f23Z()
        '****************************************************************
        '****************************************************************
        '****************************************************************
        '****************************************************************
        '****************************************************************

        Dim z1 As Integer
        Dim b1 As Integer
        Dim c1 As Integer
        Dim d1 As Integer
        Dim e1 As Integer
        Dim f1 As Integer
        Dim h1 As Integer
        Dim i1 As Integer
        Dim j1 As Integer
        Dim k1 As Integer
        Dim l1 As Integer
        ' Outer row of the Igrok pass. b1 and c1 are tested, while d1 and e1 are the values that
        ' the partner row's columns 3 and 4 must avoid.
        For b As Integer = 0 To vNumPozicIgrok27 - 1
            z1 = vPozicIgrok27(b, 0)
            b1 = vPozicIgrok27(b, 1)
            c1 = vPozicIgrok27(b, 2)
            d1 = vPozicIgrok27(b, 3)
            e1 = vPozicIgrok27(b, 4)
            ' Rows where either the column-1 or the column-2 check returns True are skipped. Both
            ' calls run, because And does not short-circuit.
            If (f2.fAdvantage_loss_2(b1) = False) And (f2.fAdvantage_loss_2(c1) = False) Then

                ' Partner scan over the same table, including row b itself. For that row k1 = d1,
                ' so the k1 <> d1 test rejects it and a row never pairs with itself.
                For a As Integer = 0 To vNumPozicIgrok27 - 1
                    f1 = vPozicIgrok27(a, 0)
                    If f1 = z1 Then
                        'assows_temp_h
                        h1 = vPozicIgrok27(a, 0)
                        i1 = vPozicIgrok27(a, 1)
                        j1 = vPozicIgrok27(a, 2)
                        k1 = vPozicIgrok27(a, 3)
                        l1 = vPozicIgrok27(a, 4)
                        ' Columns 3 and 4 of the two rows must share no value, and the partner's
                        ' columns 1 and 2 must also pass. The test is symmetric, so a qualifying
                        ' pair R, S appends its key twice, as (R, S) and as (S, R). Three rows
                        ' with key 7 that all qualify append 7 six times, unless the BLOCK_SIZE
                        ' guard stops it first.
                        If (k1 <> d1) And (l1 <> d1) And (k1 <> e1) And (l1 <> e1) And (f2.fAdvantage_loss_2(i1) = False) And (f2.fAdvantage_loss_2(j1) = False) Then
                            'if not advantage

                            Call fIf3Z_3Z_25(2, z1)

                        End If 'assows_temp_h
                    End If
                Next
            End If
        Next
        ' Protivnik pass. It runs after the Igrok pass on every call and has the same structure,
        ' using f2.fAdvantage_prize_4Z_2 and list selector 1.
        For b As Integer = 0 To vNumPozicProtivnik27 - 1
            z1 = vPozicProtivnik27(b, 0)
            b1 = vPozicProtivnik27(b, 1)
            c1 = vPozicProtivnik27(b, 2)
            d1 = vPozicProtivnik27(b, 3)
            e1 = vPozicProtivnik27(b, 4)
            ' Both outer checks must give False before partners are sought.
            If (f2.fAdvantage_prize_4Z_2(b1) = False) And (f2.fAdvantage_prize_4Z_2(c1) = False) Then

                For a As Integer = 0 To vNumPozicProtivnik27 - 1
                    f1 = vPozicProtivnik27(a, 0)
                    If f1 = z1 Then
                        'assows_temp_h
                        h1 = vPozicProtivnik27(a, 0)
                        i1 = vPozicProtivnik27(a, 1)
                        j1 = vPozicProtivnik27(a, 2)
                        k1 = vPozicProtivnik27(a, 3)
                        l1 = vPozicProtivnik27(a, 4)
                        ' Same disjointness and partner checks as the Igrok pass; each ordered
                        ' qualifying pair appends z1 to vPozicProtivnik25.
                        If (k1 <> d1) And (l1 <> d1) And (k1 <> e1) And (l1 <> e1) And (f2.fAdvantage_prize_4Z_2(i1) = False) And (f2.fAdvantage_prize_4Z_2(j1) = False) Then
                            'if not advantage

                            Call fIf3Z_3Z_25(1, z1)

                        End If 'assows_temp_h
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Appends k to the Protivnik 25 list for n = 1 or to the Igrok 25 list for n = 2; any other n
    ''' does nothing. No return value is set, so callers receive 0, and f23Z calls it with Call and
    ''' ignores the result.
    ''' </summary>
    Private Function fIf3Z_3Z_25(ByVal n As Integer, ByVal k As Integer) As Integer
        ' Both counts are tested before either append, so a list already past BLOCK_SIZE also
        ' blocks appends to the other list. Because the test is greater-than, appends go ahead
        ' while a count is at most BLOCK_SIZE.
        If (vNumPozicIgrok25 > BLOCK_SIZE) Then Exit Function
        If (vNumPozicProtivnik25 > BLOCK_SIZE) Then Exit Function
        If n = 1 Then
            ' Writes at the current count and then increments it, so entries keep the order of the
            ' calls and the count is the next free index.
            vPozicProtivnik25(vNumPozicProtivnik25) = k
            vNumPozicProtivnik25 = vNumPozicProtivnik25 + 1
        End If
        If n = 2 Then
            ' Same append, applied to the Igrok list and its count.
            vPozicIgrok25(vNumPozicIgrok25) = k
            vNumPozicIgrok25 = vNumPozicIgrok25 + 1
        End If

    End Function
End Class
