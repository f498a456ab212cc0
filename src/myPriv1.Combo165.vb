Option Strict Off
Option Explicit On
Partial Public Class myPriv1

    'Приватные переменные

    ''' <summary>
    ''' Searches one side's position tables for a chain of rows linked through their key columns. n
    ''' = 2 uses the vPozicIgrok24/15 tables tested with fAdvantage_loss. n = 1 uses the
    ''' vPozicProtivnik24/15 tables tested with fAdvantage_prize_4Z. Any other n leaves everything
    ''' untouched. Each value sent to the predicate must give False, or that branch of the search is
    ''' dropped. On the first full match, x7 is written to vPozicIgrok, vFlag3 becomes 1, and the
    ''' routine returns at once.
    ''' </summary>
    Private Sub fCombo165(ByVal n As Integer)
        ' Partner value taken from the e row's column 1/2 pair, chosen again for each d row. It is
        ' read only after vF2 shows it was set for the current d row, so a value left over from an
        ' earlier iteration is never passed to the predicate.
        Dim vDrug As Integer
        ' Partner value taken from the g row's column 1/2 pair, chosen again for each e row. It is
        ' read only once vF1 shows it belongs to the current e row.
        Dim vDrug2 As Integer
        ' Holds the member of x's column 4/5 pair that is not y1. Its value depends only on the
        ' current x and y rows, yet it is worked out again for every b row that reaches that step.
        Dim vProtivnik1a As Integer
        ' Partner value taken from the d row's column 1/2 pair, chosen for each c row. vF3 guards
        ' it the same way vF2 guards vDrug.
        Dim vProtivnik2a As Integer
        ' Holds the member of y's column 4/5 pair that is not x1, guarded by vF6 so that only a
        ' value chosen for the current b row is tested.
        Dim vProtivnik3 As Integer
        ' Holds the member of c's column 4/5 pair that is not x7, guarded by vF7. It is the last
        ' value handed to the predicate before the acceptance condition.
        Dim vProtivnik3a As Integer
        ' In VB.NET one As clause applies to every name in the list, so all seven flags are
        ' Integer. Each flag is set to 0 just before its pair of tests and becomes 1 only when one
        ' of those tests picks a partner value. So no flag carries a result from an earlier row
        ' into the current one.
        Dim vF1, vF2, vF3, vF4, vF5, vF6, vF7 As Integer
        ' x is the outer row index. x1 to x5 hold that row's columns 1 to 5, and x7 holds its key
        ' from column 0. Both branches reuse these locals. That does not matter, because n cannot
        ' be 1 and 2 in the same call.
        Dim x, x1, x2, x3, x4, x5, x7 As Integer
        ' In y and each row group below, the bare letter is the loop index and the 0 suffix is the
        ' key, read before filtering. The other suffixes hold columns that are read only after the
        ' key matched.
        Dim y, y0, y1, y2, y3, y4, y5, y7 As Integer
        ' g rows come from the 15 table, so g4 and g5 hold columns 6 and 7 rather than 4 and 5,
        ' and g7 holds column 3.
        Dim g, g0, g1, g2, g3, g4, g5, g7 As Integer
        ' z values are read from the 24 table with the same column layout as x and y.
        Dim z, z0, z1, z2, z3, z4, z5, z7 As Integer
        ' e values are read from the 15 table with the same layout as g. e2 and e3 later serve as
        ' the allowed keys for d rows.
        Dim e, e0, e1, e2, e3, e4, e5, e7 As Integer
        ' d values follow the 15-table layout. d2 and d3 become the allowed keys for c rows.
        Dim d, d0, d1, d2, d3, d4, d5, d7 As Integer
        ' c values follow the 24-table layout. c7 and the c4/c5 pair link the end of the chain
        ' back to the x row.
        Dim c, c0, c1, c2, c3, c4, c5, c7 As Integer
        ' b values follow the 24-table layout. b7 is the b key, which equals x1 for every b row
        ' that passes the key filter.
        Dim b, b0, b1, b2, b3, b4, b5, b7 As Integer

        ' Every loop below runs from 0 to its count minus 1. A count of 0 means no match is
        ' possible. A count larger than the first dimension of its array raises
        ' IndexOutOfRangeException. Column 0 of each row is its key, and rows are joined by
        ' comparing one row's column values with another row's key.
        If n = 2 Then
            ' Five nested loops run over the 24 table and three over the 15 table. The key filters
            ' normally prune most rows. But if every key matched, 10 rows in each table would give
            ' 10^5 × 10^3 = 10^8 passes through the innermost b loop.
            For x = 0 To myGlobalData.vNumPozicIgrok24 - 1
                ' Every x row is a candidate, so all six of its columns are read before any
                ' filter. x1 later keys the b rows, x2 and x3 are compared with y, x4 and x5
                ' supply vProtivnik1a, and x7 is the value that may be written out.
                x1 = myGlobalData.vPozicIgrok24(x, 1)
                x4 = myGlobalData.vPozicIgrok24(x, 4)
                x5 = myGlobalData.vPozicIgrok24(x, 5)
                x2 = myGlobalData.vPozicIgrok24(x, 2)
                x3 = myGlobalData.vPozicIgrok24(x, 3)
                ' x7 is what gets stored in vPozicIgrok if the chain completes. It is also the key
                ' that every y row and every g row must share.
                x7 = myGlobalData.vPozicIgrok24(x, 0)
                If True Then
                    ' In VB the To bound is evaluated once, when the loop starts. If a predicate
                    ' called deeper in the chain changed vNumPozicIgrok24, this scan would still
                    ' visit the row count taken at entry. The same holds for every For loop in
                    ' this routine.
                    For y = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        ' Only the key is read for every row. The other columns are fetched just
                        ' for rows whose key matches, so a non-matching row costs one array read.
                        y0 = myGlobalData.vPozicIgrok24(y, 0)
                        ' y scans the whole table, including row x and rows before it. So the same
                        ' two rows can be tried both as (x, y) and as (y, x).
                        If y0 = x7 Then
                            ' y1 keys the z rows and must equal x4 or x5 for vProtivnik1a to be
                            ' chosen. y4 and y5 must contain x1 for vProtivnik3 to be chosen. y2
                            ' and y3 feed the pair comparison with x.
                            y1 = myGlobalData.vPozicIgrok24(y, 1)
                            y4 = myGlobalData.vPozicIgrok24(y, 4)
                            y5 = myGlobalData.vPozicIgrok24(y, 5)
                            y2 = myGlobalData.vPozicIgrok24(y, 2)
                            y3 = myGlobalData.vPozicIgrok24(y, 3)
                            ' y7 reads column 0 again, so after the key filter it always equals
                            ' x7.
                            y7 = myGlobalData.vPozicIgrok24(y, 0)
                            ' Rows y and x share the key x7, and their column 4/5 pairs must
                            ' differ as unordered pairs. So y with (4,5) = (21,20) is rejected
                            ' against x with (20,21), and y = x is always rejected. A match
                            ' therefore needs at least two rows keyed on x7 in this table.
                            If Not (((y4 = x4) And (y5 = x5)) Or ((y4 = x5) And (y5 = x4))) Then
                                ' The column 2/3 pairs must be equal as unordered pairs. For
                                ' example, x (10,11) passes against y (10,11) or (11,10), but not
                                ' against (10,12).
                                If ((y2 = x2) And (y3 = x3)) Or ((y2 = x3) And (y3 = x2)) Then
                                    ' The g rows that pass depend only on x7. So the same g scan
                                    ' is repeated for every y row under this x that passes the two
                                    ' pair tests.
                                    For g = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        ' g is the first loop over the 15 table. If its count is
                                        ' 0, this branch returns without ever calling the
                                        ' predicate.
                                        g0 = myGlobalData.vPozicIgrok15(g, 0)
                                        ' g rows come from the 15 table under the same key x7.
                                        ' Their column 6 and column 7 values must both fail the
                                        ' predicate.
                                        If g0 = x7 Then
                                            ' g1 reads column 0 again, so here it equals g0 and
                                            ' x7. g2 and g3 hold columns 1 and 2, which key the e
                                            ' rows. g4 and g5 come from columns 6 and 7 and go to
                                            ' the predicate just below.
                                            g1 = myGlobalData.vPozicIgrok15(g, 0)
                                            g2 = myGlobalData.vPozicIgrok15(g, 1)
                                            g3 = myGlobalData.vPozicIgrok15(g, 2)
                                            g4 = myGlobalData.vPozicIgrok15(g, 6)
                                            g5 = myGlobalData.vPozicIgrok15(g, 7)
                                            g7 = myGlobalData.vPozicIgrok15(g, 3)
                                            ' With And, both predicate calls run even when the
                                            ' first already returns True. The same applies to
                                            ' every combined predicate test in this routine.
                                            If (Not myGlobalData.f2.fAdvantage_loss(g4)) And (Not myGlobalData.f2.fAdvantage_loss(g5)) Then
                                                ' The z rows depend only on y1, not on the g row, so
                                                ' each passing g row scans the same z rows again.
                                                For z = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                    ' If no row in the 24 table is keyed on y1, this y
                                                    ' row can never lead to a match, however the later
                                                    ' tables look.
                                                    z0 = myGlobalData.vPozicIgrok24(z, 0)
                                                    ' z rows are keyed on y1, the column 1 value of the
                                                    ' matched y row.
                                                    If z0 = y1 Then
                                                        ' Only z1, z4 and z5 feed the test below, and the
                                                        ' deeper steps read nothing from the z row. So z
                                                        ' works as a gate. The first passing z row runs the
                                                        ' e, d, c and b search, and each further passing z
                                                        ' row runs it again with the same inputs.
                                                        z1 = myGlobalData.vPozicIgrok24(z, 1)
                                                        z4 = myGlobalData.vPozicIgrok24(z, 4)
                                                        z5 = myGlobalData.vPozicIgrok24(z, 5)
                                                        z2 = myGlobalData.vPozicIgrok24(z, 2)
                                                        z3 = myGlobalData.vPozicIgrok24(z, 3)
                                                        z7 = myGlobalData.vPozicIgrok24(z, 0)
                                                        ' z's columns 1, 4 and 5 must all fail the
                                                        ' predicate, and all three calls always run.
                                                        If (Not myGlobalData.f2.fAdvantage_loss(z1)) And (Not myGlobalData.f2.fAdvantage_loss(z4)) And (Not myGlobalData.f2.fAdvantage_loss(z5)) Then
                                                            ' From here the chain moves away from x7. The e rows
                                                            ' are keyed on values taken from the g row rather
                                                            ' than on a key from the 24 table.
                                                            For e = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                e0 = myGlobalData.vPozicIgrok15(e, 0)
                                                                ' e rows are keyed on either member of g's column
                                                                ' 1/2 pair. So one g row can lead to e rows for both
                                                                ' members.
                                                                If e0 = g2 Or e0 = g3 Then
                                                                    ' e2 and e3 are the next link, keying the d rows. e4
                                                                    ' and e5 are tested right below. e1 repeats the key,
                                                                    ' and e7 holds column 3.
                                                                    e1 = myGlobalData.vPozicIgrok15(e, 0)
                                                                    e2 = myGlobalData.vPozicIgrok15(e, 1)
                                                                    e3 = myGlobalData.vPozicIgrok15(e, 2)
                                                                    e4 = myGlobalData.vPozicIgrok15(e, 6)
                                                                    e5 = myGlobalData.vPozicIgrok15(e, 7)
                                                                    e7 = myGlobalData.vPozicIgrok15(e, 3)
                                                                    ' Both tested values come from columns 6 and 7 of
                                                                    ' the e row, as they did for the g row.
                                                                    If (Not myGlobalData.f2.fAdvantage_loss(e4)) And (Not myGlobalData.f2.fAdvantage_loss(e5)) Then
                                                                        ' This reset happens for each e row, so a vDrug2
                                                                        ' chosen for an earlier e row cannot pass as
                                                                        ' belonging to this one.
                                                                        vF1 = 0
                                                                        If vF1 = 0 Then
                                                                            ' vDrug2 is the member of the g2/g3 pair that this e
                                                                            ' row is not keyed on: e0 = g2 gives g3, and e0 = g3
                                                                            ' gives g2. When g2 = g3, the first test wins and
                                                                            ' the value is the same either way. The e loop
                                                                            ' admits only rows keyed on g2 or g3, so one of the
                                                                            ' two tests always sets vF1.
                                                                            If e0 = g2 Then
                                                                                ' For example, g2 = 14, g3 = 18 and e0 = 14 give
                                                                                ' vDrug2 = 18.
                                                                                vDrug2 = g3
                                                                                vF1 = 1
                                                                            End If
                                                                        End If
                                                                        ' This test runs only when the first one did not set
                                                                        ' the flag. With g2 = 14, g3 = 18 and e0 = 18, the
                                                                        ' first test fails and this one gives vDrug2 = 14.
                                                                        If vF1 = 0 Then
                                                                            If e0 = g3 Then
                                                                                vDrug2 = g2
                                                                                vF1 = 1
                                                                            End If
                                                                        End If
                                                                        If vF1 = 1 Then
                                                                            ' The partner value must also fail the predicate
                                                                            ' before the search goes one level deeper.
                                                                            If Not myGlobalData.f2.fAdvantage_loss(vDrug2) Then
                                                                                ' The d rows depend on the e row's own columns. So
                                                                                ' different e rows under the same g row can lead to
                                                                                ' different d rows.
                                                                                For d = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                    ' No check excludes a row already matched at an
                                                                                    ' earlier level. If its keys line up, the same
                                                                                    ' 15-table row can serve as g, e and d at once.
                                                                                    d0 = myGlobalData.vPozicIgrok15(d, 0)
                                                                                    ' d rows are keyed on either member of e's column
                                                                                    ' 1/2 pair, and their columns 6 and 7 are tested as
                                                                                    ' for g and e.
                                                                                    If d0 = e2 Or d0 = e3 Then
                                                                                        ' d2 and d3 become the allowed keys for c rows. d4
                                                                                        ' and d5, from columns 6 and 7, are tested next.
                                                                                        d1 = myGlobalData.vPozicIgrok15(d, 0)
                                                                                        d2 = myGlobalData.vPozicIgrok15(d, 1)
                                                                                        d3 = myGlobalData.vPozicIgrok15(d, 2)
                                                                                        d4 = myGlobalData.vPozicIgrok15(d, 6)
                                                                                        d5 = myGlobalData.vPozicIgrok15(d, 7)
                                                                                        d7 = myGlobalData.vPozicIgrok15(d, 3)
                                                                                        ' A True from either column drops this d row before
                                                                                        ' its partner value is worked out.
                                                                                        If (Not myGlobalData.f2.fAdvantage_loss(d4)) And (Not myGlobalData.f2.fAdvantage_loss(d5)) Then
                                                                                            ' This reset happens for each d row, for the same
                                                                                            ' reason vF1 is reset for each e row.
                                                                                            vF2 = 0
                                                                                            If vF2 = 0 Then
                                                                                                ' vDrug is the member of the e2/e3 pair that this d
                                                                                                ' row is not keyed on. The d loop admits only rows
                                                                                                ' keyed on e2 or e3, so one of the two tests always
                                                                                                ' sets vF2.
                                                                                                If d0 = e2 Then
                                                                                                    ' For example, e2 = 9, e3 = 12 and d0 = 9 give vDrug
                                                                                                    ' = 12.
                                                                                                    vDrug = e3
                                                                                                    vF2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' With e2 = 9, e3 = 12 and d0 = 12, the first test
                                                                                            ' fails and this one gives vDrug = 9. When e2 = e3,
                                                                                            ' the first test always wins, and both choices are
                                                                                            ' the same value.
                                                                                            If vF2 = 0 Then
                                                                                                If d0 = e3 Then
                                                                                                    vDrug = e2
                                                                                                    vF2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vF2 = 1 Then
                                                                                                ' The chain goes on to the 24 table only if the
                                                                                                ' other member of the e pair also gives False.
                                                                                                If Not myGlobalData.f2.fAdvantage_loss(vDrug) Then
                                                                                                    ' The c loop brings the chain back to the 24 table.
                                                                                                    ' Further down, its key must equal vProtivnik1a,
                                                                                                    ' which is a member of x's own column 4/5 pair.
                                                                                                    For c = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                        ' The c key is read first, so a row whose key
                                                                                                        ' matches neither d2 nor d3 costs one array read.
                                                                                                        c0 = myGlobalData.vPozicIgrok24(c, 0)
                                                                                                        ' c rows come from the 24 table again, keyed on
                                                                                                        ' either member of d's column 1/2 pair. Only c's
                                                                                                        ' column 1 is tested here. Its key and its columns 4
                                                                                                        ' and 5 are matched further down.
                                                                                                        If c0 = d2 Or c0 = d3 Then
                                                                                                            ' c4 and c5 are matched against x7 further down. c7,
                                                                                                            ' which equals c0 here, is matched against
                                                                                                            ' vProtivnik1a. c1 goes to the predicate now.
                                                                                                            c1 = myGlobalData.vPozicIgrok24(c, 1)
                                                                                                            c4 = myGlobalData.vPozicIgrok24(c, 4)
                                                                                                            c5 = myGlobalData.vPozicIgrok24(c, 5)
                                                                                                            c2 = myGlobalData.vPozicIgrok24(c, 2)
                                                                                                            c3 = myGlobalData.vPozicIgrok24(c, 3)
                                                                                                            c7 = myGlobalData.vPozicIgrok24(c, 0)
                                                                                                            ' Only column 1 of the c row is tested at this
                                                                                                            ' point. Its columns 4 and 5 reach the predicate
                                                                                                            ' later, and only one of them, through vProtivnik3a.
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(c1) Then
                                                                                                                ' This reset happens for each c row.
                                                                                                                vF3 = 0
                                                                                                                If vF3 = 0 Then
                                                                                                                    ' vProtivnik2a is the member of the d2/d3 pair that
                                                                                                                    ' this c row is not keyed on. The c loop guarantees
                                                                                                                    ' that one of the two tests sets vF3.
                                                                                                                    If c0 = d2 Then
                                                                                                                        ' For example, d2 = 5, d3 = 33 and c0 = 5 give
                                                                                                                        ' vProtivnik2a = 33.
                                                                                                                        vProtivnik2a = d3
                                                                                                                        vF3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' With d2 = 5, d3 = 33 and c0 = 33, the first test
                                                                                                                ' fails and this one gives vProtivnik2a = 5.
                                                                                                                If vF3 = 0 Then
                                                                                                                    If c0 = d3 Then
                                                                                                                        vProtivnik2a = d2
                                                                                                                        vF3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vF3 = 1 Then
                                                                                                                    ' This is the last test that depends on the d and c
                                                                                                                    ' rows before the b loop starts. A True here skips
                                                                                                                    ' the whole b scan for this c row.
                                                                                                                    If Not myGlobalData.f2.fAdvantage_loss(vProtivnik2a) Then
                                                                                                                        ' The b rows keyed on x1 are the same set for every
                                                                                                                        ' c row. So this scan runs again for each c row that
                                                                                                                        ' gets this far.
                                                                                                                        For b = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                            ' If no row is keyed on x1, no b row can pass. The x
                                                                                                                            ' row can then never be accepted, however many
                                                                                                                            ' y-to-c chains were found for it.
                                                                                                                            b0 = myGlobalData.vPozicIgrok24(b, 0)
                                                                                                                            ' b rows are keyed on x1, the column 1 value of the
                                                                                                                            ' x row, and their own column 1 value must fail the
                                                                                                                            ' predicate.
                                                                                                                            If b0 = x1 Then
                                                                                                                                ' From here on, b1 goes to the predicate and b7 is
                                                                                                                                ' compared with y4 and y5.
                                                                                                                                b1 = myGlobalData.vPozicIgrok24(b, 1)
                                                                                                                                b4 = myGlobalData.vPozicIgrok24(b, 4)
                                                                                                                                b5 = myGlobalData.vPozicIgrok24(b, 5)
                                                                                                                                b2 = myGlobalData.vPozicIgrok24(b, 2)
                                                                                                                                b3 = myGlobalData.vPozicIgrok24(b, 3)
                                                                                                                                b7 = myGlobalData.vPozicIgrok24(b, 0)
                                                                                                                                ' A True for b1 drops only this b row. Other b rows
                                                                                                                                ' keyed on x1 are still tried.
                                                                                                                                If Not myGlobalData.f2.fAdvantage_loss(b1) Then
                                                                                                                                    ' This reset happens for each b row, even though the
                                                                                                                                    ' outcome of the two tests below depends only on x4,
                                                                                                                                    ' x5 and y1.
                                                                                                                                    vF4 = 0
                                                                                                                                    If vF4 = 0 Then
                                                                                                                                        ' vProtivnik1a is whichever of x4 and x5 is not y1;
                                                                                                                                        ' for x (4,5) = (20,21) and y1 = 21 it is 20. If y1
                                                                                                                                        ' equals neither, vF4 stays 0 and this b row is
                                                                                                                                        ' skipped. The same then holds for every b row under
                                                                                                                                        ' this x and y, because the test depends only on x
                                                                                                                                        ' and y. If x4 = x5 = y1, vProtivnik1a is y1 itself.
                                                                                                                                        If x4 = y1 Then
                                                                                                                                            ' For example, x (4,5) = (20,21) with y1 = 20 makes
                                                                                                                                            ' this test hit and gives vProtivnik1a = 21.
                                                                                                                                            vProtivnik1a = x5
                                                                                                                                            vF4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' This test runs only when x4 did not equal y1. So
                                                                                                                                    ' when x4 = x5 = y1, the first test has already made
                                                                                                                                    ' the choice.
                                                                                                                                    If vF4 = 0 Then
                                                                                                                                        If x5 = y1 Then
                                                                                                                                            vProtivnik1a = x4
                                                                                                                                            vF4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vF4 = 1 Then
                                                                                                                                        ' The predicate is called on vProtivnik1a again for
                                                                                                                                        ' each b row that gets here, because its argument
                                                                                                                                        ' does not change within the b loop.
                                                                                                                                        If Not myGlobalData.f2.fAdvantage_loss(vProtivnik1a) Then
                                                                                                                                            ' This reset happens for each b row, before the link
                                                                                                                                            ' to the c key is checked.
                                                                                                                                            vF5 = 0
                                                                                                                                            If vF5 = 0 Then
                                                                                                                                                ' The c row must be keyed on vProtivnik1a. This ties
                                                                                                                                                ' the chain that runs from x through g, e, d and c
                                                                                                                                                ' back to x's own column 4/5 pair.
                                                                                                                                                If vProtivnik1a = c7 Then vF5 = 1
                                                                                                                                            End If
                                                                                                                                            ' Passing here, together with the c key filter,
                                                                                                                                            ' means vProtivnik1a equals c0 and so also equals d2
                                                                                                                                            ' or d3. For example, with x (4,5) = (20,21) and y1
                                                                                                                                            ' = 21, a c row keyed on 20 passes and a c row keyed
                                                                                                                                            ' on 21 does not.
                                                                                                                                            If vF5 = 1 Then
                                                                                                                                                If True Then
                                                                                                                                                    ' This reset happens for each b row.
                                                                                                                                                    vF6 = 0
                                                                                                                                                    If vF6 = 0 Then
                                                                                                                                                        ' b7 is the b row's key, which the b loop required
                                                                                                                                                        ' to equal x1. So this step needs y4 or y5 to equal
                                                                                                                                                        ' x1, and vProtivnik3 is the other member of y's
                                                                                                                                                        ' pair. For example, y (4,5) = (30,31) with x1 = 30
                                                                                                                                                        ' gives 31. If neither equals x1, this b row is
                                                                                                                                                        ' rejected.
                                                                                                                                                        If y4 = b7 Then
                                                                                                                                                            ' b7 always equals x1 here. So the result of these
                                                                                                                                                            ' two tests depends only on the y row and x1, and it
                                                                                                                                                            ' is the same for every b row under this y.
                                                                                                                                                            vProtivnik3 = y5
                                                                                                                                                            vF6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    ' This test runs only when y4 did not match. So y4 =
                                                                                                                                                    ' y5 = x1 gives vProtivnik3 = x1 itself, through the
                                                                                                                                                    ' first test.
                                                                                                                                                    If vF6 = 0 Then
                                                                                                                                                        If y5 = b7 Then
                                                                                                                                                            vProtivnik3 = y4
                                                                                                                                                            vF6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    ' Passing here means x1 is a member of y's column
                                                                                                                                                    ' 4/5 pair.
                                                                                                                                                    If vF6 = 1 Then
                                                                                                                                                        ' The member of y's pair that is not x1 must also
                                                                                                                                                        ' fail the predicate.
                                                                                                                                                        If Not myGlobalData.f2.fAdvantage_loss(vProtivnik3) Then
                                                                                                                                                            ' This reset happens for each b row. The outcome of
                                                                                                                                                            ' the two tests below depends only on the c row and
                                                                                                                                                            ' x7.
                                                                                                                                                            vF7 = 0
                                                                                                                                                            If vF7 = 0 Then
                                                                                                                                                                ' One of c4 or c5 must equal x7, the candidate key,
                                                                                                                                                                ' and vProtivnik3a is the other one. For example, c
                                                                                                                                                                ' (4,5) = (7,40) with x7 = 7 gives 40. If neither
                                                                                                                                                                ' equals x7, this combination of c and b rows is
                                                                                                                                                                ' rejected.
                                                                                                                                                                If c4 = x7 Then
                                                                                                                                                                    ' This test ties c's column 4/5 pair back to the
                                                                                                                                                                    ' candidate key x7. Together with the check of c's
                                                                                                                                                                    ' key against vProtivnik1a, it closes the chain that
                                                                                                                                                                    ' starts at x7 and runs through g, e, d and c.
                                                                                                                                                                    vProtivnik3a = c5
                                                                                                                                                                    vF7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            ' This test runs only when c4 did not equal x7. When
                                                                                                                                                            ' c4 = c5 = x7, the first test gives vProtivnik3a =
                                                                                                                                                            ' x7, and the predicate below is then called on x7
                                                                                                                                                            ' itself.
                                                                                                                                                            If vF7 = 0 Then
                                                                                                                                                                If c5 = x7 Then
                                                                                                                                                                    vProtivnik3a = c4
                                                                                                                                                                    vF7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            ' When vF7 stays 0, every remaining b row under this
                                                                                                                                                            ' c row fails the same way, because the result does
                                                                                                                                                            ' not depend on the b row.
                                                                                                                                                            If vF7 = 1 Then
                                                                                                                                                                ' This is the last predicate test. After it, only
                                                                                                                                                                ' the acceptance condition below decides.
                                                                                                                                                                If Not myGlobalData.f2.fAdvantage_loss(vProtivnik3a) Then
                                                                                                                                                                    ' VB's And and Or do not short-circuit, so every
                                                                                                                                                                    ' operand here is evaluated. fCourseIsResolved_2 and
                                                                                                                                                                    ' fCheck_DangerousCagesAtDagger are both called for
                                                                                                                                                                    ' x7, whatever the other results are and whatever
                                                                                                                                                                    ' Igrok holds. Switching to AndAlso or OrElse would
                                                                                                                                                                    ' change which of these calls actually run. The
                                                                                                                                                                    ' candidate is accepted only in two cases: Igrok is
                                                                                                                                                                    ' "+" and fCheck_DangerousCagesAtDagger(x7) is
                                                                                                                                                                    ' False, or Igrok is "0". Any other Igrok value
                                                                                                                                                                    ' never accepts a match.
                                                                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(x7, n) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(x7)) Or myGlobalData.Igrok = "0") Then
                                                                                                                                                                        ' Both writes happen together, just before
                                                                                                                                                                        ' returning. The stored value is the x row's key,
                                                                                                                                                                        ' not any of the values tested along the chain.
                                                                                                                                                                        ' vFlag3 is written without the myGlobalData
                                                                                                                                                                        ' qualifier, unlike vPozicIgrok.
                                                                                                                                                                        myGlobalData.vPozicIgrok = x7
                                                                                                                                                                        ' The first combination reached in loop order wins.
                                                                                                                                                                        ' The order is x, then y, g, z, e, d, c, b, each
                                                                                                                                                                        ' scanned from row 0. This routine only ever sets
                                                                                                                                                                        ' vFlag3 to 1 and never clears it. A caller that
                                                                                                                                                                        ' reads vFlag3 to learn the outcome of this call has
                                                                                                                                                                        ' to reset it first. When nothing matches,
                                                                                                                                                                        ' vPozicIgrok and vFlag3 keep whatever they held
                                                                                                                                                                        ' before.
                                                                                                                                                                        vFlag3 = 1
                                                                                                                                                                        ' Exit Sub leaves all eight loops at once. So no
                                                                                                                                                                        ' later combination can overwrite vPozicIgrok during
                                                                                                                                                                        ' this call.
                                                                                                                                                                        Exit Sub
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        Next b
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    Next c
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next d
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next e
                                                        End If
                                                    End If
                                                Next z
                                            End If
                                        End If
                                    Next g
                                End If
                            End If
                        End If
                    Next y
                End If
            Next x
        End If

        ' This branch mirrors the n = 2 branch over the vPozicProtivnik tables, with
        ' fAdvantage_prize_4Z in place of fAdvantage_loss at every test. Only the final acceptance
        ' condition adds a check. Any change to the chain logic has to be made in both branches to
        ' keep them in step.
        If n = 1 Then
            ' Rows come from vPozicProtivnik24, counted by vNumPozicProtivnik24, and the
            ' vPozicIgrok24 and vPozicIgrok15 tables are not read here. The n = 2 block was
            ' already skipped in this call, because n is 1.
            For x = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                ' The column roles match the x row of the other branch. x1 keys the b rows, x2 and
                ' x3 are compared with y, x4 and x5 supply vProtivnik1a, and x7 is the candidate.
                x1 = myGlobalData.vPozicProtivnik24(x, 1)
                x4 = myGlobalData.vPozicProtivnik24(x, 4)
                x5 = myGlobalData.vPozicProtivnik24(x, 5)
                x2 = myGlobalData.vPozicProtivnik24(x, 2)
                x3 = myGlobalData.vPozicProtivnik24(x, 3)
                ' x7 may end up in vPozicIgrok. It is also the key that every y row and every g
                ' row must share.
                x7 = myGlobalData.vPozicProtivnik24(x, 0)
                If True Then
                    ' y again scans the whole vPozicProtivnik24 table, so two rows with the same
                    ' key can be reached in both orders.
                    For y = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        y0 = myGlobalData.vPozicProtivnik24(y, 0)
                        ' Only y rows with the same key as the current x row go on.
                        If y0 = x7 Then
                            ' y1 keys the z rows and picks from x's column 4/5 pair. y4 and y5
                            ' must contain x1. y2 and y3 are compared with x's column 2/3 pair.
                            y1 = myGlobalData.vPozicProtivnik24(y, 1)
                            y4 = myGlobalData.vPozicProtivnik24(y, 4)
                            y5 = myGlobalData.vPozicProtivnik24(y, 5)
                            y2 = myGlobalData.vPozicProtivnik24(y, 2)
                            y3 = myGlobalData.vPozicProtivnik24(y, 3)
                            y7 = myGlobalData.vPozicProtivnik24(y, 0)
                            ' Same rule as in the n = 2 branch: the same key, a different
                            ' unordered column 4/5 pair, and an equal unordered column 2/3 pair. A
                            ' row never pairs with itself.
                            If Not (((y4 = x4) And (y5 = x5)) Or ((y4 = x5) And (y5 = x4))) Then
                                ' For example, x with (2,3) = (6,8) and (4,5) = (20,21) passes
                                ' against y with (2,3) = (8,6) and (4,5) = (20,25). Against y with
                                ' (4,5) = (21,20), it fails.
                                If ((y2 = x2) And (y3 = x3)) Or ((y2 = x3) And (y3 = x2)) Then
                                    ' The g rows keyed on x7 are the same for every y row under
                                    ' this x, so this scan repeats for each y row that passes the
                                    ' pair tests.
                                    For g = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        ' If vNumPozicProtivnik15 is 0, this branch returns
                                        ' without calling fAdvantage_prize_4Z at all.
                                        g0 = myGlobalData.vPozicProtivnik15(g, 0)
                                        If g0 = x7 Then
                                            ' g1 repeats column 0, so it equals x7 here. g2 and
                                            ' g3, from columns 1 and 2, key the e rows. g4 and g5,
                                            ' from columns 6 and 7, go to the predicate.
                                            g1 = myGlobalData.vPozicProtivnik15(g, 0)
                                            g2 = myGlobalData.vPozicProtivnik15(g, 1)
                                            g3 = myGlobalData.vPozicProtivnik15(g, 2)
                                            g4 = myGlobalData.vPozicProtivnik15(g, 6)
                                            g5 = myGlobalData.vPozicProtivnik15(g, 7)
                                            g7 = myGlobalData.vPozicProtivnik15(g, 3)
                                            ' From here on a value passes when fAdvantage_prize_4Z
                                            ' returns False. All calls joined by And still run.
                                            If (Not myGlobalData.f2.fAdvantage_prize_4Z(g4)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(g5)) Then
                                                ' The z rows keyed on y1 only gate the deeper
                                                ' search. Each passing z row runs the e, d, c and b
                                                ' loops again with the same inputs.
                                                For z = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                    z0 = myGlobalData.vPozicProtivnik24(z, 0)
                                                    ' With no vPozicProtivnik24 row keyed on y1, this y
                                                    ' row cannot lead to a match.
                                                    If z0 = y1 Then
                                                        ' Only z1, z4 and z5 reach the predicate below. The
                                                        ' other z columns are read but take no part in any
                                                        ' test.
                                                        z1 = myGlobalData.vPozicProtivnik24(z, 1)
                                                        z4 = myGlobalData.vPozicProtivnik24(z, 4)
                                                        z5 = myGlobalData.vPozicProtivnik24(z, 5)
                                                        z2 = myGlobalData.vPozicProtivnik24(z, 2)
                                                        z3 = myGlobalData.vPozicProtivnik24(z, 3)
                                                        z7 = myGlobalData.vPozicProtivnik24(z, 0)
                                                        ' A single True among the three calls drops this z
                                                        ' row, although all three calls still run.
                                                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(z1)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(z4)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(z5)) Then
                                                            ' The e rows are keyed on g2 or g3, taken from the g
                                                            ' row, rather than on x7.
                                                            For e = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                e0 = myGlobalData.vPozicProtivnik15(e, 0)
                                                                ' When g2 = g3, a row keyed on that value is
                                                                ' admitted once, not twice, because the two
                                                                ' comparisons are joined by Or.
                                                                If e0 = g2 Or e0 = g3 Then
                                                                    ' e2 and e3 key the d rows, and e4 and e5 go to the
                                                                    ' predicate below.
                                                                    e1 = myGlobalData.vPozicProtivnik15(e, 0)
                                                                    e2 = myGlobalData.vPozicProtivnik15(e, 1)
                                                                    e3 = myGlobalData.vPozicProtivnik15(e, 2)
                                                                    e4 = myGlobalData.vPozicProtivnik15(e, 6)
                                                                    e5 = myGlobalData.vPozicProtivnik15(e, 7)
                                                                    e7 = myGlobalData.vPozicProtivnik15(e, 3)
                                                                    ' Both column 6 and column 7 of the e row must give
                                                                    ' False for the chain to continue.
                                                                    If (Not myGlobalData.f2.fAdvantage_prize_4Z(e4)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(e5)) Then
                                                                        ' This reset happens for each e row, so a vDrug2
                                                                        ' chosen for an earlier e row is never tested.
                                                                        vF1 = 0
                                                                        If vF1 = 0 Then
                                                                            ' For example, g2 = 3, g3 = 7 and e0 = 3 give vDrug2
                                                                            ' = 7.
                                                                            If e0 = g2 Then
                                                                                vDrug2 = g3
                                                                                vF1 = 1
                                                                            End If
                                                                        End If
                                                                        ' With g2 = 3, g3 = 7 and e0 = 7, the first test
                                                                        ' fails and this one gives vDrug2 = 3.
                                                                        If vF1 = 0 Then
                                                                            If e0 = g3 Then
                                                                                vDrug2 = g2
                                                                                vF1 = 1
                                                                            End If
                                                                        End If
                                                                        If vF1 = 1 Then
                                                                            ' The other member of the g pair must also give
                                                                            ' False before any d row is looked at.
                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(vDrug2) Then
                                                                                ' Which d rows pass depends on this e row's own e2
                                                                                ' and e3, so the d set can change from one e row to
                                                                                ' the next.
                                                                                For d = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                    d0 = myGlobalData.vPozicProtivnik15(d, 0)
                                                                                    ' A d row keyed on either member of e's column 1/2
                                                                                    ' pair is admitted, and the key it matched decides
                                                                                    ' vDrug below.
                                                                                    If d0 = e2 Or d0 = e3 Then
                                                                                        ' d2 and d3 key the c rows. d4 and d5, from columns
                                                                                        ' 6 and 7, are tested next.
                                                                                        d1 = myGlobalData.vPozicProtivnik15(d, 0)
                                                                                        d2 = myGlobalData.vPozicProtivnik15(d, 1)
                                                                                        d3 = myGlobalData.vPozicProtivnik15(d, 2)
                                                                                        d4 = myGlobalData.vPozicProtivnik15(d, 6)
                                                                                        d5 = myGlobalData.vPozicProtivnik15(d, 7)
                                                                                        d7 = myGlobalData.vPozicProtivnik15(d, 3)
                                                                                        ' A True from either column drops this d row before
                                                                                        ' vDrug is chosen.
                                                                                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(d4)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(d5)) Then
                                                                                            ' This reset happens for each d row.
                                                                                            vF2 = 0
                                                                                            If vF2 = 0 Then
                                                                                                ' For example, e2 = 15, e3 = 4 and d0 = 15 give
                                                                                                ' vDrug = 4.
                                                                                                If d0 = e2 Then
                                                                                                    vDrug = e3
                                                                                                    vF2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' With e2 = 15, e3 = 4 and d0 = 4, the first test
                                                                                            ' fails and this one gives vDrug = 15.
                                                                                            If vF2 = 0 Then
                                                                                                If d0 = e3 Then
                                                                                                    vDrug = e2
                                                                                                    vF2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vF2 = 1 Then
                                                                                                ' Only when the other member of the e pair gives
                                                                                                ' False does the chain return to vPozicProtivnik24
                                                                                                ' for c rows.
                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vDrug) Then
                                                                                                    ' The c rows come from the 24 table again, keyed on
                                                                                                    ' d2 or d3. Their key must later also equal
                                                                                                    ' vProtivnik1a.
                                                                                                    For c = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                        c0 = myGlobalData.vPozicProtivnik24(c, 0)
                                                                                                        ' A c row keyed on either member of d's pair is
                                                                                                        ' admitted. The matched member decides vProtivnik2a.
                                                                                                        If c0 = d2 Or c0 = d3 Then
                                                                                                            ' c1 is tested now. c4 and c5 are matched against x7
                                                                                                            ' later, and c7, the key, is matched against
                                                                                                            ' vProtivnik1a.
                                                                                                            c1 = myGlobalData.vPozicProtivnik24(c, 1)
                                                                                                            c4 = myGlobalData.vPozicProtivnik24(c, 4)
                                                                                                            c5 = myGlobalData.vPozicProtivnik24(c, 5)
                                                                                                            c2 = myGlobalData.vPozicProtivnik24(c, 2)
                                                                                                            c3 = myGlobalData.vPozicProtivnik24(c, 3)
                                                                                                            c7 = myGlobalData.vPozicProtivnik24(c, 0)
                                                                                                            ' Only c1 is tested before the partner from d's pair
                                                                                                            ' is chosen.
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(c1) Then
                                                                                                                ' This reset happens for each c row.
                                                                                                                vF3 = 0
                                                                                                                If vF3 = 0 Then
                                                                                                                    ' For example, d2 = 11, d3 = 26 and c0 = 11 give
                                                                                                                    ' vProtivnik2a = 26.
                                                                                                                    If c0 = d2 Then
                                                                                                                        vProtivnik2a = d3
                                                                                                                        vF3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' With d2 = 11, d3 = 26 and c0 = 26, the first test
                                                                                                                ' fails and this one gives vProtivnik2a = 11.
                                                                                                                If vF3 = 0 Then
                                                                                                                    If c0 = d3 Then
                                                                                                                        vProtivnik2a = d2
                                                                                                                        vF3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vF3 = 1 Then
                                                                                                                    ' A True here skips the whole b scan for this c row.
                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vProtivnik2a) Then
                                                                                                                        ' The b rows keyed on x1 are the same for every c
                                                                                                                        ' row, so this scan repeats for each c row that
                                                                                                                        ' reaches it.
                                                                                                                        For b = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                            b0 = myGlobalData.vPozicProtivnik24(b, 0)
                                                                                                                            ' If vPozicProtivnik24 has no row keyed on x1, no
                                                                                                                            ' chain from this x row can be accepted.
                                                                                                                            If b0 = x1 Then
                                                                                                                                ' b1 goes to the predicate, and b7, which equals x1
                                                                                                                                ' here, is compared with y4 and y5.
                                                                                                                                b1 = myGlobalData.vPozicProtivnik24(b, 1)
                                                                                                                                b4 = myGlobalData.vPozicProtivnik24(b, 4)
                                                                                                                                b5 = myGlobalData.vPozicProtivnik24(b, 5)
                                                                                                                                b2 = myGlobalData.vPozicProtivnik24(b, 2)
                                                                                                                                b3 = myGlobalData.vPozicProtivnik24(b, 3)
                                                                                                                                b7 = myGlobalData.vPozicProtivnik24(b, 0)
                                                                                                                                ' A True for b1 drops only this b row.
                                                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(b1) Then
                                                                                                                                    ' This reset happens for each b row, although the
                                                                                                                                    ' choice below depends only on x4, x5 and y1.
                                                                                                                                    vF4 = 0
                                                                                                                                    If vF4 = 0 Then
                                                                                                                                        ' For example, x (4,5) = (40,41) with y1 = 41 fails
                                                                                                                                        ' this test, and the next test gives vProtivnik1a =
                                                                                                                                        ' 40. If y1 is neither 40 nor 41, no b row under
                                                                                                                                        ' this x and y can pass.
                                                                                                                                        If x4 = y1 Then
                                                                                                                                            vProtivnik1a = x5
                                                                                                                                            vF4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' This test runs only when x4 is not y1.
                                                                                                                                    If vF4 = 0 Then
                                                                                                                                        If x5 = y1 Then
                                                                                                                                            vProtivnik1a = x4
                                                                                                                                            vF4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vF4 = 1 Then
                                                                                                                                        ' This call repeats with the same argument for each
                                                                                                                                        ' b row that gets here.
                                                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(vProtivnik1a) Then
                                                                                                                                            ' This reset happens for each b row before the c key
                                                                                                                                            ' is compared.
                                                                                                                                            vF5 = 0
                                                                                                                                            If vF5 = 0 Then
                                                                                                                                                ' With the c key filter, passing here means
                                                                                                                                                ' vProtivnik1a equals c0 and so also d2 or d3. For
                                                                                                                                                ' example, with x (4,5) = (40,41) and y1 = 41, only
                                                                                                                                                ' a c row keyed on 40 passes.
                                                                                                                                                If vProtivnik1a = c7 Then vF5 = 1
                                                                                                                                            End If
                                                                                                                                            ' Only a c row whose key equals vProtivnik1a
                                                                                                                                            ' continues.
                                                                                                                                            If vF5 = 1 Then
                                                                                                                                                If True Then
                                                                                                                                                    ' This reset happens for each b row.
                                                                                                                                                    vF6 = 0
                                                                                                                                                    If vF6 = 0 Then
                                                                                                                                                        ' b7 equals x1 here. For example, y (4,5) = (30,31)
                                                                                                                                                        ' with x1 = 31 fails this test, and the next test
                                                                                                                                                        ' gives vProtivnik3 = 30.
                                                                                                                                                        If y4 = b7 Then
                                                                                                                                                            vProtivnik3 = y5
                                                                                                                                                            vF6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    ' This test runs only when y4 did not match x1.
                                                                                                                                                    If vF6 = 0 Then
                                                                                                                                                        If y5 = b7 Then
                                                                                                                                                            vProtivnik3 = y4
                                                                                                                                                            vF6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    If vF6 = 1 Then
                                                                                                                                                        ' The member of y's pair that is not x1 must give
                                                                                                                                                        ' False.
                                                                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(vProtivnik3) Then
                                                                                                                                                            ' This reset happens for each b row. The choice
                                                                                                                                                            ' below depends only on the c row and x7.
                                                                                                                                                            vF7 = 0
                                                                                                                                                            If vF7 = 0 Then
                                                                                                                                                                ' For example, c (4,5) = (12,7) with x7 = 7 fails
                                                                                                                                                                ' this test, and the next test gives vProtivnik3a =
                                                                                                                                                                ' 12.
                                                                                                                                                                If c4 = x7 Then
                                                                                                                                                                    vProtivnik3a = c5
                                                                                                                                                                    vF7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            ' This test runs only when c4 did not match. If
                                                                                                                                                            ' neither c4 nor c5 equals x7, every remaining b row
                                                                                                                                                            ' under this c row fails here too.
                                                                                                                                                            If vF7 = 0 Then
                                                                                                                                                                If c5 = x7 Then
                                                                                                                                                                    vProtivnik3a = c4
                                                                                                                                                                    vF7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            If vF7 = 1 Then
                                                                                                                                                                ' This is the last predicate test in this branch
                                                                                                                                                                ' before the acceptance condition.
                                                                                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vProtivnik3a) Then
                                                                                                                                                                    ' This is the same acceptance rule as the n = 2
                                                                                                                                                                    ' branch, with one more check: fCourseIsResolved_2
                                                                                                                                                                    ' must also hold for x7 with 2, so x7 has to pass it
                                                                                                                                                                    ' for both 1 and 2. As in the other branch, every
                                                                                                                                                                    ' call in this condition runs regardless of the
                                                                                                                                                                    ' results of the others.
                                                                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(x7, n) And myGlobalData.f2.fCourseIsResolved_2(x7, 2) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(x7)) Or myGlobalData.Igrok = "0") Then
                                                                                                                                                                        ' The result goes to vPozicIgrok, as in the n = 2
                                                                                                                                                                        ' branch, even though x7 was read from the
                                                                                                                                                                        ' vPozicProtivnik24 table.
                                                                                                                                                                        myGlobalData.vPozicIgrok = x7
                                                                                                                                                                        ' As in the other branch, vFlag3 is only ever set
                                                                                                                                                                        ' here, never cleared, and it is written without the
                                                                                                                                                                        ' myGlobalData qualifier.
                                                                                                                                                                        vFlag3 = 1
                                                                                                                                                                        ' Returning here ends the search at the first
                                                                                                                                                                        ' accepted combination in loop order, so no later
                                                                                                                                                                        ' one can replace the stored x7.
                                                                                                                                                                        Exit Sub
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        Next b
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    Next c
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next d
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next e
                                                        End If
                                                    End If
                                                Next z
                                            End If
                                        End If
                                    Next g
                                End If
                            End If
                        End If
                    Next y
                End If
            Next x
        End If
    End Sub

End Class
