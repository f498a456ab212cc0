' Three searches scan the row tables held in myGlobalData for the first chain of linked rows that
' meets all their conditions, and report a hit by writing a key to myGlobalData.vPozicIgrok,
' setting vFlag3 to 1 and returning at once. In every table, column 0 holds a key; the searches
' link tables by comparing other columns against that key, and each loop reads as many rows as the
' matching vNum* count gives. fCombo50 and fCombo49 take n: 2 walks the vPozicIgrok* tables with
' the loss checks from myGlobalData.f2, 1 walks the vPozicProtivnik* tables with the prize_4Z
' checks, and any other value does nothing. f3_3Z_Overlapping takes no argument, reads only
' vPozicProtivnik24 and vPozicProtivnik27, and calls no check function. No method here clears
' vFlag3 or vPozicIgrok when nothing matches, so a caller sees a result only when one of them sets
' both fields.
Partial Public Class myPriv1
    ''' <summary>
    ''' Searches four levels of rows: a table-13 row; each table-24 row with the same key; a
    ''' table-20 row keyed by one of the 13 row's columns 3, 4 or 5; and a second table-20 row keyed
    ''' by one of the two columns left over. Every value passed to the check function must come back
    ''' False, and the key is accepted only if fCourseIsResolved_2(k, n) then returns True. Rows are
    ''' taken in index order, so the first combination that passes is the one reported.
    ''' </summary>
    Private Sub fCombo50(ByVal n As Integer)
        ' 5 (UNDER 4Z) + 0 = WIN
        Dim a, b, c, d, e, f, g, h, i, j, k, l, m, n1, o, p, q, r, s, t, v As Integer
        ' i20 walks table 13, i18 walks table 24, and i1 and i16 are the counters of the outer and
        ' inner passes over table 20.
        Dim i1, i16, i18, i20 As Integer


        ' The n = 2 and n = 1 blocks are separate Ifs rather than an If/Else pair, so a value of n
        ' that matches neither runs no search and changes nothing.
        If n = 2 Then
            ' If the count is 0 the upper bound is -1, the body never runs, and the Sub ends
            ' without touching vFlag3 or vPozicIgrok.
            For i20 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                ' c is this row's key and is matched against column 0 of table 24. g, i and j are
                ' the three keys the table-20 passes look for. l and n1 are used only in the check
                ' below.
                c = myGlobalData.vPozicIgrok13(i20, 0)
                g = myGlobalData.vPozicIgrok13(i20, 3)
                i = myGlobalData.vPozicIgrok13(i20, 4)
                j = myGlobalData.vPozicIgrok13(i20, 5)
                l = myGlobalData.vPozicIgrok13(i20, 8)
                n1 = myGlobalData.vPozicIgrok13(i20, 9)

                ' VB's And does not short-circuit, so both check calls are made even when the
                ' first returns True; the row goes on only if both return False.
                If myGlobalData.f2.fAdvantage_loss(l) = False And myGlobalData.f2.fAdvantage_loss(n1) = False Then

                    ' pat
                    For i18 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        ' partija
                        d = myGlobalData.vPozicIgrok24(i18, 0)
                        ' Only table-24 rows whose key equals the table-13 key go on. If several
                        ' rows share that key, each is tried in turn until one succeeds.
                        If d = c Then
                            ' k keeps the key because d is reused below as the scan value of both
                            ' table-20 loops, and k is what is written to vPozicIgrok and handed
                            ' to fCourseIsResolved_2.
                            k = d
                            ' e, h and m are columns 1, 4 and 5 of the matched table-24 row, the
                            ' three values it has to clear.
                            e = myGlobalData.vPozicIgrok24(i18, 1)
                            h = myGlobalData.vPozicIgrok24(i18, 4)
                            m = myGlobalData.vPozicIgrok24(i18, 5)

                            r = myGlobalData.vPozicIgrok24(i18, 2)
                            t = myGlobalData.vPozicIgrok24(i18, 3)
                            v = myGlobalData.vPozicIgrok24(i18, 0)

                            ' All three values must get False from fAdvantage_loss before any
                            ' table-20 row is looked at; otherwise the next table-24 row is tried.
                            If myGlobalData.f2.fAdvantage_loss(e) = False And myGlobalData.f2.fAdvantage_loss(h) = False And myGlobalData.f2.fAdvantage_loss(m) = False Then
                                ' pat
                                For i1 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                    ' partija
                                    d = myGlobalData.vPozicIgrok20(i1, 0)
                                    ' A table-20 row counts if its key equals any one of the
                                    ' table-13 row's columns 3 to 5; its column 1 value f must
                                    ' then also pass the check.
                                    If d = g Or d = i Or d = j Then
                                        f = myGlobalData.vPozicIgrok20(i1, 1)
                                        If myGlobalData.f2.fAdvantage_loss(f) = False Then
                                            ' o records that one of the three cases below has
                                            ' matched, and the If o = 0 guards make the cases
                                            ' exclusive, so if g, i and j share a value the
                                            ' earliest column wins. The result is that a and b
                                            ' hold the two keys this row did not match; for
                                            ' example g = 7, i = 12, j = 19 and d = 12 give a = 7
                                            ' and b = 19.
                                            o = 0
                                            If o = 0 Then
                                                If d = g Then
                                                    a = i : b = j : o = 1
                                                End If
                                            End If
                                            If o = 0 Then
                                                If d = i Then
                                                    a = g : b = j : o = 1
                                                End If
                                            End If
                                            If o = 0 Then
                                                If d = j Then
                                                    a = g : b = i : o = 1
                                                End If
                                            End If

                                            ' o is always 1 here, because the row was only
                                            ' admitted when d equalled g, i or j, so the second
                                            ' pass always runs with a and b set for this row.
                                            If o = 1 Then
                                                ' The second pass rescans table 20 from row 0 for
                                                ' rows keyed by a or b. It uses its own counter, so
                                                ' the outer i1 pass picks up where it stopped if
                                                ' this pass finds nothing.
                                                For i16 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                    d = myGlobalData.vPozicIgrok20(i16, 0)
                                                    If d = a Or d = b Then
                                                        ' s is column 1 of the second table-20 row and must
                                                        ' pass the same check as f did for the first.
                                                        s = myGlobalData.vPozicIgrok20(i16, 1)
                                                        If myGlobalData.f2.fAdvantage_loss(s) = False Then
                                                            ' p works like o and picks exactly one case, taking
                                                            ' a first when a and b are equal; q becomes
                                                            ' whichever of a and b this row did not match.
                                                            ' Continuing the example, a row keyed 19 gives q =
                                                            ' 7, and fAdvantage_loss(7) must then also be False.
                                                            p = 0
                                                            If p = 0 Then
                                                                If d = a Then
                                                                    q = b : p = 1
                                                                End If
                                                            End If
                                                            If p = 0 Then
                                                                If d = b Then
                                                                    q = a : p = 1
                                                                End If
                                                            End If


                                                            If p = 1 Then
                                                                ' q is a key from table 13 rather than a column
                                                                ' value from table 20, yet it goes through the same
                                                                ' check as the row values.
                                                                If myGlobalData.f2.fAdvantage_loss(q) = False Then
                                                                    ' fCourseIsResolved_2 is asked about k with the
                                                                    ' caller's n only after every value in the chain has
                                                                    ' passed. If it returns False the scan goes on with
                                                                    ' the next table-20 row instead of stopping.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(k, n) Then
                                                                        ' The only outputs are these two shared fields:
                                                                        ' vPozicIgrok gets the table-24 key and vFlag3 is
                                                                        ' set to 1. Exit Sub then skips all remaining rows
                                                                        ' and the n = 1 block.
                                                                        myGlobalData.vPozicIgrok = k
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next i16
                                            End If
                                        End If
                                    End If
                                Next i1

                            End If
                        End If

                    Next i18

                End If

            Next i20
        End If


        ' The same four-level search runs over the vPozicProtivnik tables with fAdvantage_prize_4Z
        ' as the check. The match is still written to myGlobalData.vPozicIgrok, not to a Protivnik
        ' field.
        If n = 1 Then
            ' A zero vNumPozicProtivnik13 makes this loop empty, and the Sub returns with nothing
            ' set.
            For i20 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                ' The columns are taken from the same places as in the n = 2 block: key in 0, the
                ' three table-20 keys in 3 to 5, and the two first-checked values in 8 and 9.
                c = myGlobalData.vPozicProtivnik13(i20, 0)
                g = myGlobalData.vPozicProtivnik13(i20, 3)
                i = myGlobalData.vPozicProtivnik13(i20, 4)
                j = myGlobalData.vPozicProtivnik13(i20, 5)
                l = myGlobalData.vPozicProtivnik13(i20, 8)
                n1 = myGlobalData.vPozicProtivnik13(i20, 9)

                ' Columns 8 and 9 of the table-13 row must both get False from
                ' fAdvantage_prize_4Z; because And does not short-circuit, both calls are always
                ' made.
                If myGlobalData.f2.fAdvantage_prize_4Z(l) = False And myGlobalData.f2.fAdvantage_prize_4Z(n1) = False Then

                    ' pat
                    For i18 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        ' partija
                        d = myGlobalData.vPozicProtivnik24(i18, 0)
                        ' The table-24 rows are matched on key exactly as in the n = 2 block, and
                        ' every row with this key is tried.
                        If d = c Then
                            ' The key is copied to k before d is overwritten as the scan value of
                            ' the table-20 loops, and k is the value reported on success.
                            k = d
                            e = myGlobalData.vPozicProtivnik24(i18, 1)
                            h = myGlobalData.vPozicProtivnik24(i18, 4)
                            m = myGlobalData.vPozicProtivnik24(i18, 5)

                            r = myGlobalData.vPozicProtivnik24(i18, 2)
                            t = myGlobalData.vPozicProtivnik24(i18, 3)
                            v = myGlobalData.vPozicProtivnik24(i18, 0)

                            ' The opponent's table-24 row has to clear its columns 1, 4 and 5
                            ' before table 20 is searched.
                            If myGlobalData.f2.fAdvantage_prize_4Z(e) = False And myGlobalData.f2.fAdvantage_prize_4Z(h) = False And myGlobalData.f2.fAdvantage_prize_4Z(m) = False Then
                                ' pat
                                For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                    ' partija
                                    d = myGlobalData.vPozicProtivnik20(i1, 0)
                                    ' g, i and j are still columns 3 to 5 of the current table-13
                                    ' row, so each opponent table-20 row keyed by one of them is
                                    ' tried, in row order.
                                    If d = g Or d = i Or d = j Then
                                        f = myGlobalData.vPozicProtivnik20(i1, 1)
                                        If myGlobalData.f2.fAdvantage_prize_4Z(f) = False Then
                                            ' The guarded cases pick the two keys other than d.
                                            ' For g = 3, i = 3, j = 8 and d = 3 the first case
                                            ' wins, leaving a = 3 and b = 8.
                                            o = 0
                                            If o = 0 Then
                                                If d = g Then
                                                    a = i : b = j : o = 1
                                                End If
                                            End If
                                            If o = 0 Then
                                                If d = i Then
                                                    a = g : b = j : o = 1
                                                End If
                                            End If
                                            If o = 0 Then
                                                If d = j Then
                                                    a = g : b = i : o = 1
                                                End If
                                            End If

                                            If o = 1 Then
                                                ' Table 20 is rescanned from row 0 for each
                                                ' first-pass match, so the work grows with the
                                                ' square of vNumPozicProtivnik20.
                                                For i16 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                    d = myGlobalData.vPozicProtivnik20(i16, 0)
                                                    If d = a Or d = b Then
                                                        s = myGlobalData.vPozicProtivnik20(i16, 1)
                                                        If myGlobalData.f2.fAdvantage_prize_4Z(s) = False Then
                                                            ' p chooses q as the partner of whichever of a and b
                                                            ' this row's key matched, and gives a priority when
                                                            ' the two are equal.
                                                            p = 0
                                                            If p = 0 Then
                                                                If d = a Then
                                                                    q = b : p = 1
                                                                End If
                                                            End If
                                                            If p = 0 Then
                                                                If d = b Then
                                                                    q = a : p = 1
                                                                End If
                                                            End If


                                                            If p = 1 Then
                                                                ' q is checked only after s has passed, and
                                                                ' fCourseIsResolved_2 is reached only if q passes
                                                                ' too.
                                                                If myGlobalData.f2.fAdvantage_prize_4Z(q) = False Then
                                                                    ' fCourseIsResolved_2 gets n = 1 here, under the
                                                                    ' same contract as in the n = 2 block: a False
                                                                    ' result only moves the scan to the next row.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(k, n) Then
                                                                        ' The first opponent chain that passes is reported
                                                                        ' the same way as in the n = 2 block, and the Sub
                                                                        ' returns at once.
                                                                        myGlobalData.vPozicIgrok = k
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next i16
                                            End If
                                        End If
                                    End If
                                Next i1

                            End If
                        End If

                    Next i18

                End If

            Next i20
        End If

    End Sub
    ''' <summary>
    ''' Pairs each opponent table-24 row with every table-27 row that has the same key, and accepts
    ''' the key as soon as the table-27 row's columns 3 and 4 both differ from the table-24 row's
    ''' columns 2 and 3. Rows are taken in index order and the first qualifying pair wins; if none
    ''' qualifies, vFlag3 and vPozicIgrok are left as they were.
    ''' </summary>
    Private Sub f3_3Z_Overlapping()

        ' i1 walks table 24 and i2 walks table 27; the single letters hold column values copied
        ' from the current rows.
        Dim a, b, c, d, e, f, g, h, i, j, k, l, i1, i2 As Integer


        ' 3Z = 3 (OVER 3Z)
        For i1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            f = myGlobalData.vPozicProtivnik24(i1, 1)
            h = myGlobalData.vPozicProtivnik24(i1, 4)
            i = myGlobalData.vPozicProtivnik24(i1, 5)

            ' j and k, columns 2 and 3 of the table-24 row, are the values the table-27 columns
            ' must avoid. a, column 0, is the key that joins the two tables and is the value
            ' reported.
            j = myGlobalData.vPozicProtivnik24(i1, 2)
            k = myGlobalData.vPozicProtivnik24(i1, 3)
            a = myGlobalData.vPozicProtivnik24(i1, 0)

            ' Table 27 is rescanned from row 0 for every table-24 row, so the work grows with the
            ' product of the two row counts.
            For i2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                b = myGlobalData.vPozicProtivnik27(i2, 0)
                ' Only table-27 rows whose column 0 equals the table-24 key are compared. A
                ' table-24 key with no such row is passed over.
                If b = a Then
                    c = myGlobalData.vPozicProtivnik27(i2, 0)

                    ' total
                    d = myGlobalData.vPozicProtivnik27(i2, 1)
                    e = myGlobalData.vPozicProtivnik27(i2, 2)
                    g = myGlobalData.vPozicProtivnik27(i2, 3)

                    ' total
                    l = myGlobalData.vPozicProtivnik27(i2, 4)

                    ' All four inequalities must hold. For example, with j = 5 and k = 9 a
                    ' table-27 row with g = 3 and l = 4 is accepted, while g = 3 and l = 9 is
                    ' rejected because l equals k.
                    If g <> j And g <> k And l <> j And l <> k Then
                        ' The hit goes into the same vPozicIgrok field the combo searches use,
                        ' with vFlag3 set to 1, and Exit Sub stops at this first match.
                        myGlobalData.vPozicIgrok = a
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
            Next i2

        Next i1

    End Sub
    ''' <summary>
    ''' Follows a chain across four tables. A table-31 row gives a base key and three candidate
    ''' keys; the base key's table-24 row must pass; a candidate must have a table-24 row that
    ''' passes; the other two candidates lead through table 15 into table 27; and the candidate's
    ''' own table-15 row must share a value with that table-27 row. The candidate a is the value
    ''' stored. Every checked value must return False from fAdvantage_loss_2 when n = 2, or from
    ''' fAdvantage_prize_4Z_2 when n = 1.
    ''' </summary>
    Private Sub fCombo49(ByVal n As Integer)
        Dim a, b, c, d, e, f, g, h, i, l, m, n1, o, p, q, r, s As Integer
        ' The v and vv variables hold column values copied from the current rows.
        Dim v1, v2, v3, v4, v5, v6, v8, v9, v10, v11, v12, v13, v14, v15, v16 As Integer
        Dim vv1, vv2, vv3, vv5, vv6, vv10, vv11, vv13, vv14, vv15, vv16 As Integer
        ' The vvvv variables are the loop counters, from the outermost inward: vvvv1 for table 31,
        ' vvvv8 and vvvv7 for the two passes over table 24, vvvv6 for table 15, vvvv5 for table 27
        ' and vvvv4 for the last table-15 lookup.
        Dim vvvv1, vvvv4, vvvv5, vvvv6, vvvv7, vvvv8 As Integer


        ' Only n = 2 and n = 1 start a search; any other n leaves the Sub without changing
        ' anything.
        If n = 2 Then


            ' Each table-31 row gives b in column 0, the key whose table-24 row is checked first,
            ' and h, m and q in columns 1 to 3, the candidates for the stored key.
            For vvvv1 = 0 To myGlobalData.vNumPozicIgrok31 - 1
                b = myGlobalData.vPozicIgrok31(vvvv1, 0)
                h = myGlobalData.vPozicIgrok31(vvvv1, 1)
                m = myGlobalData.vPozicIgrok31(vvvv1, 2)
                q = myGlobalData.vPozicIgrok31(vvvv1, 3)
                s = myGlobalData.vPozicIgrok31(vvvv1, 4)

                ' This condition is always true, so every table-31 row reaches the table-24 scan.
                If 1 = 1 Then
                    For vvvv8 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        c = myGlobalData.vPozicIgrok24(vvvv8, 0)
                        ' From here on c is reused as the scan value of each nested loop, so it no
                        ' longer holds this key once an inner loop starts; each loop reloads c
                        ' from its own row before comparing.
                        If c = b Then
                            d = myGlobalData.vPozicIgrok24(vvvv8, 1)
                            i = myGlobalData.vPozicIgrok24(vvvv8, 4)
                            l = myGlobalData.vPozicIgrok24(vvvv8, 5)
                            r = myGlobalData.vPozicIgrok24(vvvv8, 2)
                            v3 = myGlobalData.vPozicIgrok24(vvvv8, 3)
                            v6 = myGlobalData.vPozicIgrok24(vvvv8, 0)

                            ' Columns 1, 4 and 5 of the base key's table-24 row must all return
                            ' False. As with every And in this method, all the calls are made.
                            If myGlobalData.f2.fAdvantage_loss_2(d) = False And myGlobalData.f2.fAdvantage_loss_2(i) = False And myGlobalData.f2.fAdvantage_loss_2(l) = False Then
                                ' Table 24 is scanned again from row 0, this time for rows keyed
                                ' by h, m or q. The outer vvvv8 position is kept and resumes
                                ' afterwards.
                                For vvvv7 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                    c = myGlobalData.vPozicIgrok24(vvvv7, 0)
                                    If c = h Or c = m Or c = q Then
                                        ' a saves the matched candidate now because c is
                                        ' overwritten as soon as the table-15 loop starts. a is
                                        ' both the value stored on success and the key looked up
                                        ' in the final loop.
                                        a = c
                                        v1 = myGlobalData.vPozicIgrok24(vvvv7, 0)
                                        v4 = myGlobalData.vPozicIgrok24(vvvv7, 4)
                                        v5 = myGlobalData.vPozicIgrok24(vvvv7, 5)
                                        v11 = myGlobalData.vPozicIgrok24(vvvv7, 2)
                                        v13 = myGlobalData.vPozicIgrok24(vvvv7, 3)
                                        v16 = myGlobalData.vPozicIgrok24(vvvv7, 0)

                                        ' This row is tested on its own key in column 0 and on
                                        ' columns 4 and 5.
                                        If myGlobalData.f2.fAdvantage_loss_2(v1) = False And myGlobalData.f2.fAdvantage_loss_2(v4) = False And myGlobalData.f2.fAdvantage_loss_2(v5) = False Then
                                            ' e picks exactly one case, so f and g become the two
                                            ' candidates other than c. For example h = 10, m = 14,
                                            ' q = 22 and c = 14 give f = 10 and g = 22. If two
                                            ' candidates are equal, the earlier case wins.
                                            e = 0
                                            If e = 0 Then
                                                If c = h Then
                                                    f = m : g = q : e = 1
                                                End If
                                            End If
                                            If e = 0 Then
                                                If c = m Then
                                                    f = h : g = q : e = 1
                                                End If
                                            End If
                                            If e = 0 Then
                                                If c = q Then
                                                    f = h : g = m : e = 1
                                                End If
                                            End If


                                            If e = 1 Then
                                                ' Each table-15 row keyed by f or g is tried. Its
                                                ' columns 1 and 2 (vv2, vv6) point into table 27,
                                                ' columns 6 and 7 (vv11, vv14) are checked, and
                                                ' column 3 (vv15) is kept for the test against a's
                                                ' own table-15 row.
                                                For vvvv6 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                    c = myGlobalData.vPozicIgrok15(vvvv6, 0)
                                                    If c = f Or c = g Then
                                                        n1 = myGlobalData.vPozicIgrok15(vvvv6, 0)
                                                        vv2 = myGlobalData.vPozicIgrok15(vvvv6, 1)
                                                        vv6 = myGlobalData.vPozicIgrok15(vvvv6, 2)
                                                        vv11 = myGlobalData.vPozicIgrok15(vvvv6, 6)
                                                        vv14 = myGlobalData.vPozicIgrok15(vvvv6, 7)
                                                        vv15 = myGlobalData.vPozicIgrok15(vvvv6, 3)

                                                        ' Only columns 6 and 7 of this table-15 row go
                                                        ' through the check.
                                                        If myGlobalData.f2.fAdvantage_loss_2(vv11) = False And myGlobalData.f2.fAdvantage_loss_2(vv14) = False Then
                                                            ' d is reused as a one-case flag because its
                                                            ' table-24 value was already checked above. o is set
                                                            ' to whichever of f and g this row did not match.
                                                            d = 0
                                                            If d = 0 Then
                                                                If c = f Then
                                                                    o = g : d = 1
                                                                End If
                                                            End If
                                                            If d = 0 Then
                                                                If c = g Then
                                                                    o = f : d = 1
                                                                End If
                                                            End If


                                                            If d = 1 Then
                                                                ' A table-27 row is used if its key is vv2 or vv6.
                                                                ' Its columns 1 and 2, v12 and v14, are the pair
                                                                ' that a's table-15 row must share a value with.
                                                                For vvvv5 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                    c = myGlobalData.vPozicIgrok27(vvvv5, 0)
                                                                    If c = vv2 Or c = vv6 Then
                                                                        v10 = myGlobalData.vPozicIgrok27(vvvv5, 0)
                                                                        v12 = myGlobalData.vPozicIgrok27(vvvv5, 1)
                                                                        v14 = myGlobalData.vPozicIgrok27(vvvv5, 2)
                                                                        v15 = myGlobalData.vPozicIgrok27(vvvv5, 3)
                                                                        v16 = myGlobalData.vPozicIgrok27(vvvv5, 4)

                                                                        ' p picks the case, and vv3 becomes the table-15
                                                                        ' pointer this table-27 row did not match; vv3 must
                                                                        ' then return False as well. When vv2 equals vv6,
                                                                        ' the first case applies and vv3 is that same value.
                                                                        p = 0
                                                                        If p = 0 Then
                                                                            If c = vv2 Then
                                                                                vv3 = vv6 : p = 1
                                                                            End If
                                                                        End If
                                                                        If p = 0 Then
                                                                            If c = vv6 Then
                                                                                vv3 = vv2 : p = 1
                                                                            End If
                                                                        End If


                                                                        If p = 1 Then
                                                                            If myGlobalData.f2.fAdvantage_loss_2(vv3) = False Then
                                                                                ' The last pass looks for the table-15 row keyed by
                                                                                ' a and starts again from row 0 for each table-27
                                                                                ' match.
                                                                                For vvvv4 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                    c = myGlobalData.vPozicIgrok15(vvvv4, 0)
                                                                                    If c = a Then
                                                                                        v2 = myGlobalData.vPozicIgrok15(vvvv4, 0)
                                                                                        vv1 = myGlobalData.vPozicIgrok15(vvvv4, 1)
                                                                                        vv5 = myGlobalData.vPozicIgrok15(vvvv4, 2)
                                                                                        vv10 = myGlobalData.vPozicIgrok15(vvvv4, 6)
                                                                                        vv13 = myGlobalData.vPozicIgrok15(vvvv4, 7)
                                                                                        vv16 = myGlobalData.vPozicIgrok15(vvvv4, 3)

                                                                                        ' vv16 must differ from vv15, so a's table-15 row
                                                                                        ' and the f-or-g table-15 row must not hold the same
                                                                                        ' column-3 value. After that, columns 6 and 7 of a's
                                                                                        ' row must both return False.
                                                                                        If vv16 <> vv15 And myGlobalData.f2.fAdvantage_loss_2(vv10) = False And myGlobalData.f2.fAdvantage_loss_2(vv13) = False Then
                                                                                            ' e is reused, because its earlier value was needed
                                                                                            ' only to enter this branch. The four cases look for
                                                                                            ' a value shared between {vv1, vv5} and {v12, v14},
                                                                                            ' tested in the order vv1=v12, vv1=v14, vv5=v14,
                                                                                            ' vv5=v12, and v8 and v9 get the two values that are
                                                                                            ' not shared. For example vv1 = 4, vv5 = 11, v12 =
                                                                                            ' 11, v14 = 20 fail the first three tests and match
                                                                                            ' the last, giving v8 = 4 and v9 = 20.
                                                                                            e = 0
                                                                                            If e = 0 Then
                                                                                                If vv1 = v12 Then
                                                                                                    v8 = vv5 : v9 = v14 : e = 1
                                                                                                End If
                                                                                            End If
                                                                                            If e = 0 Then
                                                                                                If vv1 = v14 Then
                                                                                                    v8 = vv5 : v9 = v12 : e = 1
                                                                                                End If
                                                                                            End If
                                                                                            If e = 0 Then
                                                                                                If vv5 = v14 Then
                                                                                                    v8 = vv1 : v9 = v12 : e = 1
                                                                                                End If
                                                                                            End If
                                                                                            If e = 0 Then
                                                                                                If vv5 = v12 Then
                                                                                                    v8 = vv1 : v9 = v14 : e = 1
                                                                                                End If
                                                                                            End If

                                                                                            ' If no value is shared, e stays 0 and this table-15
                                                                                            ' row is skipped without any check calls.
                                                                                            If e = 1 Then
                                                                                                ' Both leftover values must return False before a is
                                                                                                ' written to vPozicIgrok and vFlag3 is set. The
                                                                                                ' first chain to pass, in scan order, ends the Sub.
                                                                                                If myGlobalData.f2.fAdvantage_loss_2(v8) = False And myGlobalData.f2.fAdvantage_loss_2(v9) = False Then
                                                                                                    myGlobalData.vPozicIgrok = a
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next vvvv4
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next vvvv5
                                                            End If
                                                        End If
                                                    End If
                                                Next vvvv6
                                            End If
                                        End If
                                    End If
                                Next vvvv7
                            End If
                        End If
                    Next vvvv8
                End If
            Next vvvv1


        End If


        ' The n = 1 block repeats the n = 2 chain step for step over the vPozicProtivnik31, 24, 15
        ' and 27 tables, with fAdvantage_prize_4Z_2 as the check. Its result still goes to
        ' myGlobalData.vPozicIgrok.
        If n = 1 Then


            For vvvv1 = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                ' b is the base key whose opponent table-24 row must pass, and h, m and q are the
                ' three candidates, one of which may end up stored.
                b = myGlobalData.vPozicProtivnik31(vvvv1, 0)
                h = myGlobalData.vPozicProtivnik31(vvvv1, 1)
                m = myGlobalData.vPozicProtivnik31(vvvv1, 2)
                q = myGlobalData.vPozicProtivnik31(vvvv1, 3)
                s = myGlobalData.vPozicProtivnik31(vvvv1, 4)

                If 1 = 1 Then
                    For vvvv8 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        c = myGlobalData.vPozicProtivnik24(vvvv8, 0)
                        If c = b Then
                            d = myGlobalData.vPozicProtivnik24(vvvv8, 1)
                            i = myGlobalData.vPozicProtivnik24(vvvv8, 4)
                            l = myGlobalData.vPozicProtivnik24(vvvv8, 5)
                            r = myGlobalData.vPozicProtivnik24(vvvv8, 2)
                            v3 = myGlobalData.vPozicProtivnik24(vvvv8, 3)
                            v6 = myGlobalData.vPozicProtivnik24(vvvv8, 0)

                            ' The base key's opponent table-24 row must clear columns 1, 4 and 5
                            ' before any candidate is considered.
                            If myGlobalData.f2.fAdvantage_prize_4Z_2(d) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(i) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(l) = False Then
                                For vvvv7 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                    c = myGlobalData.vPozicProtivnik24(vvvv7, 0)
                                    If c = h Or c = m Or c = q Then
                                        ' The candidate is saved before c is reused by the
                                        ' table-15 and table-27 scans, because it is needed again
                                        ' for the final lookup.
                                        a = c
                                        v1 = myGlobalData.vPozicProtivnik24(vvvv7, 0)
                                        v4 = myGlobalData.vPozicProtivnik24(vvvv7, 4)
                                        v5 = myGlobalData.vPozicProtivnik24(vvvv7, 5)
                                        v11 = myGlobalData.vPozicProtivnik24(vvvv7, 2)
                                        v13 = myGlobalData.vPozicProtivnik24(vvvv7, 3)
                                        v16 = myGlobalData.vPozicProtivnik24(vvvv7, 0)

                                        ' As in the n = 2 block, the candidate row is checked on
                                        ' its key and on columns 4 and 5.
                                        If myGlobalData.f2.fAdvantage_prize_4Z_2(v1) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(v4) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(v5) = False Then
                                            ' f and g get the two candidates that were not
                                            ' matched, with h, then m, then q taking priority when
                                            ' values repeat.
                                            e = 0
                                            If e = 0 Then
                                                If c = h Then
                                                    f = m : g = q : e = 1
                                                End If
                                            End If
                                            If e = 0 Then
                                                If c = m Then
                                                    f = h : g = q : e = 1
                                                End If
                                            End If
                                            If e = 0 Then
                                                If c = q Then
                                                    f = h : g = m : e = 1
                                                End If
                                            End If


                                            If e = 1 Then
                                                ' Each opponent table-15 row keyed by f or g
                                                ' supplies the two table-27 pointers (columns 1 and
                                                ' 2), the two checked values (columns 6 and 7) and
                                                ' the column-3 value that a's row must differ from.
                                                For vvvv6 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                    c = myGlobalData.vPozicProtivnik15(vvvv6, 0)
                                                    If c = f Or c = g Then
                                                        n1 = myGlobalData.vPozicProtivnik15(vvvv6, 0)
                                                        vv2 = myGlobalData.vPozicProtivnik15(vvvv6, 1)
                                                        vv6 = myGlobalData.vPozicProtivnik15(vvvv6, 2)
                                                        vv11 = myGlobalData.vPozicProtivnik15(vvvv6, 6)
                                                        vv14 = myGlobalData.vPozicProtivnik15(vvvv6, 7)
                                                        vv15 = myGlobalData.vPozicProtivnik15(vvvv6, 3)

                                                        If myGlobalData.f2.fAdvantage_prize_4Z_2(vv11) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(vv14) = False Then
                                                            ' d is reused as a flag here, and o records the
                                                            ' other of f and g.
                                                            d = 0
                                                            If d = 0 Then
                                                                If c = f Then
                                                                    o = g : d = 1
                                                                End If
                                                            End If
                                                            If d = 0 Then
                                                                If c = g Then
                                                                    o = f : d = 1
                                                                End If
                                                            End If


                                                            If d = 1 Then
                                                                ' A table-27 row keyed by either pointer supplies
                                                                ' v12 and v14 for the final shared-value test.
                                                                For vvvv5 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                    c = myGlobalData.vPozicProtivnik27(vvvv5, 0)
                                                                    If c = vv2 Or c = vv6 Then
                                                                        v10 = myGlobalData.vPozicProtivnik27(vvvv5, 0)
                                                                        v12 = myGlobalData.vPozicProtivnik27(vvvv5, 1)
                                                                        v14 = myGlobalData.vPozicProtivnik27(vvvv5, 2)
                                                                        v15 = myGlobalData.vPozicProtivnik27(vvvv5, 3)
                                                                        v16 = myGlobalData.vPozicProtivnik27(vvvv5, 4)

                                                                        ' vv3 becomes the pointer this table-27 row did not
                                                                        ' match, and it must then pass
                                                                        ' fAdvantage_prize_4Z_2.
                                                                        p = 0
                                                                        If p = 0 Then
                                                                            If c = vv2 Then
                                                                                vv3 = vv6 : p = 1
                                                                            End If
                                                                        End If
                                                                        If p = 0 Then
                                                                            If c = vv6 Then
                                                                                vv3 = vv2 : p = 1
                                                                            End If
                                                                        End If


                                                                        If p = 1 Then
                                                                            If myGlobalData.f2.fAdvantage_prize_4Z_2(vv3) = False Then
                                                                                ' The last lookup is for a's own opponent table-15
                                                                                ' row, rescanned from row 0 for each table-27 match.
                                                                                For vvvv4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                    c = myGlobalData.vPozicProtivnik15(vvvv4, 0)
                                                                                    If c = a Then
                                                                                        v2 = myGlobalData.vPozicProtivnik15(vvvv4, 0)
                                                                                        vv1 = myGlobalData.vPozicProtivnik15(vvvv4, 1)
                                                                                        vv5 = myGlobalData.vPozicProtivnik15(vvvv4, 2)
                                                                                        vv10 = myGlobalData.vPozicProtivnik15(vvvv4, 6)
                                                                                        vv13 = myGlobalData.vPozicProtivnik15(vvvv4, 7)
                                                                                        vv16 = myGlobalData.vPozicProtivnik15(vvvv4, 3)

                                                                                        ' The column-3 values must differ, and columns 6 and
                                                                                        ' 7 of a's row must both return False.
                                                                                        If vv16 <> vv15 And myGlobalData.f2.fAdvantage_prize_4Z_2(vv10) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(vv13) = False Then
                                                                                            ' These cases use the same shared-value rule as the
                                                                                            ' n = 2 block. For example vv1 = 6, v12 = 6, vv5 =
                                                                                            ' 9, v14 = 13 match the first case and give v8 = 9
                                                                                            ' and v9 = 13.
                                                                                            e = 0
                                                                                            If e = 0 Then
                                                                                                If vv1 = v12 Then
                                                                                                    v8 = vv5 : v9 = v14 : e = 1
                                                                                                End If
                                                                                            End If
                                                                                            If e = 0 Then
                                                                                                If vv1 = v14 Then
                                                                                                    v8 = vv5 : v9 = v12 : e = 1
                                                                                                End If
                                                                                            End If
                                                                                            If e = 0 Then
                                                                                                If vv5 = v14 Then
                                                                                                    v8 = vv1 : v9 = v12 : e = 1
                                                                                                End If
                                                                                            End If
                                                                                            If e = 0 Then
                                                                                                If vv5 = v12 Then
                                                                                                    v8 = vv1 : v9 = v14 : e = 1
                                                                                                End If
                                                                                            End If

                                                                                            If e = 1 Then
                                                                                                ' The two unshared values must both pass before the
                                                                                                ' candidate a is reported.
                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z_2(v8) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(v9) = False Then
                                                                                                    ' On success the result is reported through the same
                                                                                                    ' two fields as the n = 2 block, and Exit Sub stops
                                                                                                    ' the whole search at this first complete chain.
                                                                                                    myGlobalData.vPozicIgrok = a
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next vvvv4
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next vvvv5
                                                            End If
                                                        End If
                                                    End If
                                                Next vvvv6
                                            End If
                                        End If
                                    End If
                                Next vvvv7
                            End If
                        End If
                    Next vvvv8
                End If
            Next vvvv1


        End If

    End Sub


End Class
