' Searches tables of integer rows for the first position whose linked rows form a complete chain,
' writing that position to vPozicIgrok and setting vFlag3 to 1 when one is found. Each table is
' read at column 0 as a key. Rows from tables 20, 24, 15, 27 and 12 are joined by key equality and
' by values they share. Predicates on f2 reject individual values. fCombo61 runs the chain over
' the Igrok tables (n = 2) or the Protivnik tables (n = 1), and fProtection_4_Combo61 runs the
' Protivnik chain again but also requires a table-30 row for the position. Every table and its
' vNum count must be filled before either method runs, and both methods only ever set the two
' outputs, never clear them.
Partial Public Class myPriv1

    ''' <summary>
    ''' Runs one six-level nested search and stops at the first chain that passes. n = 2 uses the
    ''' Igrok tables and accepts a value when f2.fAdvantage_loss returns False. n = 1 uses the
    ''' Protivnik tables and accepts a value when f2.fAdvantage_prize_4Z returns False. Any other n
    ''' returns at once with nothing changed. If no chain passes, vPozicIgrok and vFlag3 keep
    ''' whatever they held before the call. Work grows with the product of the row counts, and table
    ''' 27 is counted twice.
    ''' </summary>
    Private Sub fCombo61(ByVal n As Integer)
        ' cellA and cellB come from pairing table-15 and table-27 rows, cellC to cellE from
        ' pairing table-12 and table-27 rows, and cellF and cellG from pairing that result back
        ' with table 15.
        Dim cellA, cellB, cellC, cellD, cellE, cellF, cellG As Integer
        ' The found flags record whether a pairing step matched. rowKey holds the column-0 key
        ' being compared in the current Select Case.
        Dim found1, found2, found3, rowKey, pos, v20c1 As Integer
        Dim i20, i24, i15, i27, j27, i12 As Integer
        Dim v24c0, v24c1, v24c2, v24c3, v24c4, v24c5 As Integer
        Dim v15c0, v15c1, v15c2, v15c3, v15c6, v15c7 As Integer
        Dim v27c0, v27c1, v27c2, v27c3, v27c4 As Integer
        Dim w27c0, w27c1, w27c2, w27c3, w27c4 As Integer
        Dim v12c0, v12c1, v12c2, v12c3, v12c4, v12c5 As Integer

        ' Igrok branch. This block and the n = 1 block below differ only in the tables they read
        ' and the f2 predicate they apply.
        If n = 2 Then
            ' Each table-20 row offers a candidate position in column 0. Every later join is
            ' anchored either to this position or to the key of the current table-24 row.
            For i20 = 0 To vNumPozicIgrok20 - 1
                pos = vPozicIgrok20(i20, 0)
                v20c1 = vPozicIgrok20(i20, 1)
                ' VB's And does not short-circuit, so both f2 calls run for every table-20 row,
                ' even when the first one already fails.
                If f2.fCourseIsResolved(pos, 2) And Not f2.fAdvantage_loss(v20c1) Then
                    ' Table 24 is not filtered by position. Every table-24 row is tried for every
                    ' candidate, and its column 0 becomes the key that table-15 rows and the first
                    ' table-27 row must share.
                    For i24 = 0 To vNumPozicIgrok24 - 1
                        v24c1 = vPozicIgrok24(i24, 1)
                        v24c4 = vPozicIgrok24(i24, 4)
                        v24c5 = vPozicIgrok24(i24, 5)
                        v24c2 = vPozicIgrok24(i24, 2)
                        v24c3 = vPozicIgrok24(i24, 3)
                        v24c0 = vPozicIgrok24(i24, 0)
                        ' Columns 1, 4 and 5 of the table-24 row are single values that must each
                        ' be accepted before any table-15 row is examined.
                        If Not f2.fAdvantage_loss(v24c1) And Not f2.fAdvantage_loss(v24c4) And Not f2.fAdvantage_loss(v24c5) Then
                            For i15 = 0 To vNumPozicIgrok15 - 1
                                rowKey = vPozicIgrok15(i15, 0)
                                ' A Select Case with one Case works as an equality filter here.
                                ' Rows whose key differs from v24c0 are skipped, while every row
                                ' with a matching key is tried, so duplicate keys multiply the
                                ' combinations.
                                Select Case rowKey
                                    Case v24c0
                                        v15c0 = vPozicIgrok15(i15, 0)
                                        v15c1 = vPozicIgrok15(i15, 1)
                                        v15c2 = vPozicIgrok15(i15, 2)
                                        v15c6 = vPozicIgrok15(i15, 6)
                                        v15c7 = vPozicIgrok15(i15, 7)
                                        v15c3 = vPozicIgrok15(i15, 3)
                                        ' Column 3 of the table-15 row must differ from both
                                        ' column 2 and column 3 of the table-24 row. Otherwise
                                        ' this table-15 row is dropped.
                                        If (v24c2 <> v15c3) And (v24c3 <> v15c3) Then
                                            For i27 = 0 To vNumPozicIgrok27 - 1
                                                rowKey = vPozicIgrok27(i27, 0)
                                                ' First pass over table 27: its rows must carry the
                                                ' same key as the table-24 row. Their columns 1 and
                                                ' 2 feed the second pairing step below.
                                                Select Case rowKey
                                                    Case v24c0
                                                        v27c0 = vPozicIgrok27(i27, 0)
                                                        v27c1 = vPozicIgrok27(i27, 1)
                                                        v27c2 = vPozicIgrok27(i27, 2)
                                                        v27c3 = vPozicIgrok27(i27, 3)
                                                        v27c4 = vPozicIgrok27(i27, 4)
                                                        ' Column 3 of the table-15 row must also differ from
                                                        ' columns 3 and 4 of this table-27 row.
                                                        If (v15c3 <> v27c3) And (v15c3 <> v27c4) Then
                                                            ' Second, independent pass over the same table 27,
                                                            ' this time keyed by the candidate position. The two
                                                            ' table-27 rows may be the same row only when pos
                                                            ' equals v24c0.
                                                            For j27 = 0 To vNumPozicIgrok27 - 1
                                                                rowKey = vPozicIgrok27(j27, 0)
                                                                Select Case rowKey
                                                                    Case pos
                                                                        w27c0 = vPozicIgrok27(j27, 0)
                                                                        w27c1 = vPozicIgrok27(j27, 1)
                                                                        w27c2 = vPozicIgrok27(j27, 2)
                                                                        w27c3 = vPozicIgrok27(j27, 3)
                                                                        w27c4 = vPozicIgrok27(j27, 4)
                                                                        ' All six inequalities must hold. Columns 3 and 4 of
                                                                        ' the position-keyed row may not repeat columns 3 or
                                                                        ' 4 of the key-linked row, nor column 3 of the
                                                                        ' table-15 row.
                                                                        If (w27c3 <> v27c3) And (w27c3 <> v27c4) And (w27c4 <> v27c3) And (w27c4 <> v27c4) And (v15c3 <> w27c3) And (v15c3 <> w27c4) Then
                                                                            ' found1 has to be cleared for every table-27 row.
                                                                            ' Without this, a 1 left from an earlier row would
                                                                            ' skip the matching and reuse the old cellA and
                                                                            ' cellB.
                                                                            found1 = 0
                                                                            ' Finds a value shared by (w27c1, w27c2) and (v15c6,
                                                                            ' v15c7) and keeps the leftover of each pair, with
                                                                            ' the first matching line winning. Example: w27 = 5,
                                                                            ' 9 and v15 = 9, 3 fail the first two tests, then
                                                                            ' w27c2 = v15c6 gives cellA = 5, cellB = 3.
                                                                            If found1 = 0 Then If w27c1 = v15c6 Then cellA = w27c2 : cellB = v15c7 : found1 = 1
                                                                            If found1 = 0 Then If w27c1 = v15c7 Then cellA = w27c2 : cellB = v15c6 : found1 = 1
                                                                            If found1 = 0 Then If w27c2 = v15c6 Then cellA = w27c1 : cellB = v15c7 : found1 = 1
                                                                            If found1 = 0 Then If w27c2 = v15c7 Then cellA = w27c1 : cellB = v15c6 : found1 = 1
                                                                            ' When the two pairs share no value, this table-27
                                                                            ' row is abandoned and the j27 loop moves on.
                                                                            If found1 = 1 Then
                                                                                ' cellA, the leftover from the position-keyed
                                                                                ' table-27 row, must be accepted before table 12 is
                                                                                ' scanned.
                                                                                If Not f2.fAdvantage_loss(cellA) Then
                                                                                    ' Table-12 rows are keyed by the candidate position,
                                                                                    ' like the second table-27 row, and contribute three
                                                                                    ' values in columns 1 to 3.
                                                                                    For i12 = 0 To vNumPozicIgrok12 - 1
                                                                                        rowKey = vPozicIgrok12(i12, 0)
                                                                                        Select Case rowKey
                                                                                            Case pos
                                                                                                v12c0 = vPozicIgrok12(i12, 0)
                                                                                                v12c1 = vPozicIgrok12(i12, 1)
                                                                                                v12c2 = vPozicIgrok12(i12, 2)
                                                                                                v12c3 = vPozicIgrok12(i12, 3)
                                                                                                v12c4 = vPozicIgrok12(i12, 4)
                                                                                                v12c5 = vPozicIgrok12(i12, 5)
                                                                                                ' Columns 4 and 5 of the table-12 row are only
                                                                                                ' checked with the predicate and take no part in the
                                                                                                ' pairing.
                                                                                                If Not f2.fAdvantage_loss(v12c4) And Not f2.fAdvantage_loss(v12c5) Then
                                                                                                    ' Cleared for each table-12 row for the same reason
                                                                                                    ' found1 is cleared.
                                                                                                    found2 = 0
                                                                                                    ' Looks for a table-12 value among columns 1 and 2
                                                                                                    ' of the key-linked table-27 row. cellC and cellD
                                                                                                    ' become the two other table-12 values and cellE the
                                                                                                    ' other table-27 value. Example: v12 = 4, 7, 8 and
                                                                                                    ' v27 = 2, 7 fail tests one to three, then v12c2 =
                                                                                                    ' v27c2 gives cellC = 4, cellD = 8, cellE = 2.
                                                                                                    If found2 = 0 Then If v12c1 = v27c1 Then cellC = v12c2 : cellD = v12c3 : cellE = v27c2 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c1 = v27c2 Then cellC = v12c2 : cellD = v12c3 : cellE = v27c1 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c2 = v27c1 Then cellC = v12c1 : cellD = v12c3 : cellE = v27c2 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c2 = v27c2 Then cellC = v12c1 : cellD = v12c3 : cellE = v27c1 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c3 = v27c1 Then cellC = v12c2 : cellD = v12c1 : cellE = v27c2 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c3 = v27c2 Then cellC = v12c2 : cellD = v12c1 : cellE = v27c1 : found2 = 1
                                                                                                    ' No shared value means this table-12 row cannot
                                                                                                    ' complete the chain.
                                                                                                    If found2 = 1 Then
                                                                                                        ' cellE, the unmatched table-27 value, must be
                                                                                                        ' accepted before the last pairing.
                                                                                                        If Not f2.fAdvantage_loss(cellE) Then
                                                                                                            ' Cleared per table-12 row so that the third pairing
                                                                                                            ' never inherits an earlier match.
                                                                                                            found3 = 0
                                                                                                            ' Matches cellC or cellD against columns 1 or 2 of
                                                                                                            ' the table-15 row and keeps the leftovers as cellF
                                                                                                            ' and cellG. Continuing the example, cellC = 4,
                                                                                                            ' cellD = 8 with v15 = 8, 11 fails twice, then cellD
                                                                                                            ' = v15c1 gives cellF = 4, cellG = 11.
                                                                                                            If found3 = 0 Then If cellC = v15c1 Then cellF = cellD : cellG = v15c2 : found3 = 1
                                                                                                            If found3 = 0 Then If cellC = v15c2 Then cellF = cellD : cellG = v15c1 : found3 = 1
                                                                                                            If found3 = 0 Then If cellD = v15c1 Then cellF = cellC : cellG = v15c2 : found3 = 1
                                                                                                            If found3 = 0 Then If cellD = v15c2 Then cellF = cellC : cellG = v15c1 : found3 = 1
                                                                                                            If found3 = 1 Then
                                                                                                                ' Last gate: both leftovers of the third pairing
                                                                                                                ' must be accepted for the chain to be complete.
                                                                                                                If Not f2.fAdvantage_loss(cellF) And Not f2.fAdvantage_loss(cellG) Then
                                                                                                                    ' Exit Sub leaves all six loops at once, so the
                                                                                                                    ' first passing chain in row order is the one
                                                                                                                    ' reported. Later rows are never examined.
                                                                                                                    vPozicIgrok = pos
                                                                                                                    vFlag3 = 1 : Exit Sub
                                                                                                                End If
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
                                                End Select
                                            Next
                                        End If
                                End Select
                            Next
                        End If
                    Next
                End If
            Next
        End If

        ' Protivnik branch: the same chain over the Protivnik tables, using f2.fAdvantage_prize_4Z
        ' as the rejection test. The result is still written to vPozicIgrok.
        If n = 1 Then
            ' Candidate positions come from column 0 of the Protivnik table 20. An empty table
            ' (count 0) skips the whole branch.
            For i20 = 0 To vNumPozicProtivnik20 - 1
                pos = vPozicProtivnik20(i20, 0)
                v20c1 = vPozicProtivnik20(i20, 1)
                ' The second argument to fCourseIsResolved is 1 here, against 2 in the Igrok
                ' branch. Both calls are evaluated, since And does not short-circuit.
                If f2.fCourseIsResolved(pos, 1) And Not f2.fAdvantage_prize_4Z(v20c1) Then
                    For i24 = 0 To vNumPozicProtivnik24 - 1
                        v24c1 = vPozicProtivnik24(i24, 1)
                        v24c4 = vPozicProtivnik24(i24, 4)
                        v24c5 = vPozicProtivnik24(i24, 5)
                        v24c2 = vPozicProtivnik24(i24, 2)
                        v24c3 = vPozicProtivnik24(i24, 3)
                        v24c0 = vPozicProtivnik24(i24, 0)
                        ' As in the n = 2 branch, a table-24 row is used only if columns 1, 4 and
                        ' 5 are all accepted, whatever the candidate position.
                        If Not f2.fAdvantage_prize_4Z(v24c1) And Not f2.fAdvantage_prize_4Z(v24c4) And Not f2.fAdvantage_prize_4Z(v24c5) Then
                            For i15 = 0 To vNumPozicProtivnik15 - 1
                                rowKey = vPozicProtivnik15(i15, 0)
                                Select Case rowKey
                                    Case v24c0
                                        v15c0 = vPozicProtivnik15(i15, 0)
                                        v15c1 = vPozicProtivnik15(i15, 1)
                                        v15c2 = vPozicProtivnik15(i15, 2)
                                        v15c6 = vPozicProtivnik15(i15, 6)
                                        v15c7 = vPozicProtivnik15(i15, 7)
                                        v15c3 = vPozicProtivnik15(i15, 3)
                                        ' Same exclusion as before: column 3 of the table-15 row
                                        ' may equal neither column 2 nor column 3 of the table-24
                                        ' row.
                                        If (v24c2 <> v15c3) And (v24c3 <> v15c3) Then
                                            For i27 = 0 To vNumPozicProtivnik27 - 1
                                                rowKey = vPozicProtivnik27(i27, 0)
                                                Select Case rowKey
                                                    Case v24c0
                                                        v27c0 = vPozicProtivnik27(i27, 0)
                                                        v27c1 = vPozicProtivnik27(i27, 1)
                                                        v27c2 = vPozicProtivnik27(i27, 2)
                                                        v27c3 = vPozicProtivnik27(i27, 3)
                                                        v27c4 = vPozicProtivnik27(i27, 4)
                                                        ' The key-linked table-27 row must not repeat
                                                        ' table-15 column 3 in its columns 3 or 4.
                                                        If (v15c3 <> v27c3) And (v15c3 <> v27c4) Then
                                                            ' The table is scanned again for rows keyed by the
                                                            ' candidate position. This inner scan is repeated in
                                                            ' full for every key-linked row that gets this far.
                                                            For j27 = 0 To vNumPozicProtivnik27 - 1
                                                                rowKey = vPozicProtivnik27(j27, 0)
                                                                Select Case rowKey
                                                                    Case pos
                                                                        w27c0 = vPozicProtivnik27(j27, 0)
                                                                        w27c1 = vPozicProtivnik27(j27, 1)
                                                                        w27c2 = vPozicProtivnik27(j27, 2)
                                                                        w27c3 = vPozicProtivnik27(j27, 3)
                                                                        w27c4 = vPozicProtivnik27(j27, 4)
                                                                        ' The same six inequalities keep columns 3 and 4 of
                                                                        ' the two table-27 rows and column 3 of the table-15
                                                                        ' row from overlapping.
                                                                        If (w27c3 <> v27c3) And (w27c3 <> v27c4) And (w27c4 <> v27c3) And (w27c4 <> v27c4) And (v15c3 <> w27c3) And (v15c3 <> w27c4) Then
                                                                            ' Reset per row, so only a match found in this row
                                                                            ' can set cellA and cellB.
                                                                            found1 = 0
                                                                            ' Each line is a nested single-line If, so its three
                                                                            ' assignments run only when the inner equality
                                                                            ' holds. The four lines try the shared-value cases
                                                                            ' in a fixed order.
                                                                            If found1 = 0 Then If w27c1 = v15c6 Then cellA = w27c2 : cellB = v15c7 : found1 = 1
                                                                            If found1 = 0 Then If w27c1 = v15c7 Then cellA = w27c2 : cellB = v15c6 : found1 = 1
                                                                            If found1 = 0 Then If w27c2 = v15c6 Then cellA = w27c1 : cellB = v15c7 : found1 = 1
                                                                            If found1 = 0 Then If w27c2 = v15c7 Then cellA = w27c1 : cellB = v15c6 : found1 = 1
                                                                            If found1 = 1 Then
                                                                                ' In this branch too, only cellA from the first
                                                                                ' pairing goes through the predicate before table 12
                                                                                ' is scanned.
                                                                                If Not f2.fAdvantage_prize_4Z(cellA) Then
                                                                                    ' Position-keyed scan of the Protivnik table 12. A
                                                                                    ' position with no table-12 row ends this path
                                                                                    ' without a result.
                                                                                    For i12 = 0 To vNumPozicProtivnik12 - 1
                                                                                        rowKey = vPozicProtivnik12(i12, 0)
                                                                                        Select Case rowKey
                                                                                            Case pos
                                                                                                v12c0 = vPozicProtivnik12(i12, 0)
                                                                                                v12c1 = vPozicProtivnik12(i12, 1)
                                                                                                v12c2 = vPozicProtivnik12(i12, 2)
                                                                                                v12c3 = vPozicProtivnik12(i12, 3)
                                                                                                v12c4 = vPozicProtivnik12(i12, 4)
                                                                                                v12c5 = vPozicProtivnik12(i12, 5)
                                                                                                ' Table-12 columns 4 and 5 must both be accepted
                                                                                                ' before their columns 1 to 3 are paired.
                                                                                                If Not f2.fAdvantage_prize_4Z(v12c4) And Not f2.fAdvantage_prize_4Z(v12c5) Then
                                                                                                    found2 = 0
                                                                                                    ' Six ordered cases cover each of the three table-12
                                                                                                    ' values against each of the two table-27 values.
                                                                                                    ' When several match, the earliest line decides
                                                                                                    ' cellC, cellD and cellE.
                                                                                                    If found2 = 0 Then If v12c1 = v27c1 Then cellC = v12c2 : cellD = v12c3 : cellE = v27c2 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c1 = v27c2 Then cellC = v12c2 : cellD = v12c3 : cellE = v27c1 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c2 = v27c1 Then cellC = v12c1 : cellD = v12c3 : cellE = v27c2 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c2 = v27c2 Then cellC = v12c1 : cellD = v12c3 : cellE = v27c1 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c3 = v27c1 Then cellC = v12c2 : cellD = v12c1 : cellE = v27c2 : found2 = 1
                                                                                                    If found2 = 0 Then If v12c3 = v27c2 Then cellC = v12c2 : cellD = v12c1 : cellE = v27c1 : found2 = 1
                                                                                                    If found2 = 1 Then
                                                                                                        ' The unmatched value of the key-linked table-27 row
                                                                                                        ' must be accepted.
                                                                                                        If Not f2.fAdvantage_prize_4Z(cellE) Then
                                                                                                            found3 = 0
                                                                                                            ' Pairs the two remaining table-12 values with
                                                                                                            ' table-15 columns 1 and 2. The earliest matching
                                                                                                            ' line decides cellF and cellG.
                                                                                                            If found3 = 0 Then If cellC = v15c1 Then cellF = cellD : cellG = v15c2 : found3 = 1
                                                                                                            If found3 = 0 Then If cellC = v15c2 Then cellF = cellD : cellG = v15c1 : found3 = 1
                                                                                                            If found3 = 0 Then If cellD = v15c1 Then cellF = cellC : cellG = v15c2 : found3 = 1
                                                                                                            If found3 = 0 Then If cellD = v15c2 Then cellF = cellC : cellG = v15c1 : found3 = 1
                                                                                                            If found3 = 1 Then
                                                                                                                ' Both final leftovers must be accepted. Only then
                                                                                                                ' is the candidate position reported.
                                                                                                                If Not f2.fAdvantage_prize_4Z(cellF) And Not f2.fAdvantage_prize_4Z(cellG) Then
                                                                                                                    ' The same output fields as the Igrok branch are
                                                                                                                    ' written, then the method exits, leaving all loops
                                                                                                                    ' at once.
                                                                                                                    vPozicIgrok = pos
                                                                                                                    vFlag3 = 1 : Exit Sub
                                                                                                                End If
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
                                                End Select
                                            Next
                                        End If
                                End Select
                            Next
                        End If
                    Next
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Repeats the Protivnik chain of fCombo61 (n = 1) with two extra requirements. The candidate
    ''' position must have at least one row in the Protivnik table 30, and both cellA and cellB from
    ''' the first pairing must be accepted. On success it writes vPozicIgrok and sets vFlag3 to 1.
    ''' Otherwise it leaves both unchanged.
    ''' </summary>
    Private Sub fProtection_4_Combo61()
        Dim cellA, cellB, cellC, cellD, cellE, cellF, cellG As Integer
        Dim found1, found2, found3, rowKey, pos, v20c1 As Integer
        Dim i20, i30, i24, i15, i27, j27, i12 As Integer
        Dim v24c0, v24c1, v24c2, v24c3, v24c4, v24c5 As Integer
        Dim v15c0, v15c1, v15c2, v15c3, v15c6, v15c7 As Integer
        Dim v27c0, v27c1, v27c2, v27c3, v27c4 As Integer
        Dim w27c0, w27c1, w27c2, w27c3, w27c4 As Integer
        Dim v12c0, v12c1, v12c2, v12c3, v12c4, v12c5 As Integer
        ' Candidates come from column 0 of the Protivnik table 20, in row order, so earlier rows
        ' take precedence when several positions qualify.
        For i20 = 0 To vNumPozicProtivnik20 - 1
            pos = vPozicProtivnik20(i20, 0)
            v20c1 = vPozicProtivnik20(i20, 1)
            ' Same gate as the n = 1 branch of fCombo61: fCourseIsResolved with argument 1, and
            ' table-20 column 1 must be accepted.
            If f2.fCourseIsResolved(pos, 1) And Not f2.fAdvantage_prize_4Z(v20c1) Then
                ' Table 30 is consulted only for its column-0 key. A candidate with no matching
                ' table-30 row is skipped.
                For i30 = 0 To vNumPozicProtivnik30 - 1
                    rowKey = vPozicProtivnik30(i30, 0)
                    Select Case rowKey
                        ' Each matching table-30 row reruns the full inner search over the same
                        ' data. Duplicate keys therefore repeat the work but cannot change which
                        ' position is found.
                        Case pos
                            ' From here on the search is the same as fCombo61's n = 1 branch up to
                            ' the first pairing, beginning with every table-24 row regardless of
                            ' position.
                            For i24 = 0 To vNumPozicProtivnik24 - 1
                                v24c1 = vPozicProtivnik24(i24, 1)
                                v24c4 = vPozicProtivnik24(i24, 4)
                                v24c5 = vPozicProtivnik24(i24, 5)
                                v24c2 = vPozicProtivnik24(i24, 2)
                                v24c3 = vPozicProtivnik24(i24, 3)
                                v24c0 = vPozicProtivnik24(i24, 0)
                                ' A table-24 row is used only when columns 1, 4 and 5 are all
                                ' accepted by fAdvantage_prize_4Z.
                                If Not f2.fAdvantage_prize_4Z(v24c1) And Not f2.fAdvantage_prize_4Z(v24c4) And Not f2.fAdvantage_prize_4Z(v24c5) Then
                                    For i15 = 0 To vNumPozicProtivnik15 - 1
                                        rowKey = vPozicProtivnik15(i15, 0)
                                        Select Case rowKey
                                            Case v24c0
                                                v15c0 = vPozicProtivnik15(i15, 0)
                                                v15c1 = vPozicProtivnik15(i15, 1)
                                                v15c2 = vPozicProtivnik15(i15, 2)
                                                v15c6 = vPozicProtivnik15(i15, 6)
                                                v15c7 = vPozicProtivnik15(i15, 7)
                                                v15c3 = vPozicProtivnik15(i15, 3)
                                                ' Drops table-15 rows whose column 3 matches column
                                                ' 2 or 3 of the table-24 row.
                                                If (v24c2 <> v15c3) And (v24c3 <> v15c3) Then
                                                    For i27 = 0 To vNumPozicProtivnik27 - 1
                                                        rowKey = vPozicProtivnik27(i27, 0)
                                                        Select Case rowKey
                                                            Case v24c0
                                                                v27c0 = vPozicProtivnik27(i27, 0)
                                                                v27c1 = vPozicProtivnik27(i27, 1)
                                                                v27c2 = vPozicProtivnik27(i27, 2)
                                                                v27c3 = vPozicProtivnik27(i27, 3)
                                                                v27c4 = vPozicProtivnik27(i27, 4)
                                                                If (v15c3 <> v27c3) And (v15c3 <> v27c4) Then
                                                                    ' The second table-27 scan is keyed by the candidate
                                                                    ' position and runs for every key-linked row that
                                                                    ' passed the column-3 check.
                                                                    For j27 = 0 To vNumPozicProtivnik27 - 1
                                                                        rowKey = vPozicProtivnik27(j27, 0)
                                                                        Select Case rowKey
                                                                            Case pos
                                                                                w27c0 = vPozicProtivnik27(j27, 0)
                                                                                w27c1 = vPozicProtivnik27(j27, 1)
                                                                                w27c2 = vPozicProtivnik27(j27, 2)
                                                                                w27c3 = vPozicProtivnik27(j27, 3)
                                                                                w27c4 = vPozicProtivnik27(j27, 4)
                                                                                ' Requires columns 3 and 4 of both table-27 rows and
                                                                                ' column 3 of the table-15 row to be distinct where
                                                                                ' compared.
                                                                                If (w27c3 <> v27c3) And (w27c3 <> v27c4) And (w27c4 <> v27c3) And (w27c4 <> v27c4) And (v15c3 <> w27c3) And (v15c3 <> w27c4) Then
                                                                                    found1 = 0
                                                                                    If found1 = 0 Then If w27c1 = v15c6 Then cellA = w27c2 : cellB = v15c7 : found1 = 1
                                                                                    If found1 = 0 Then If w27c1 = v15c7 Then cellA = w27c2 : cellB = v15c6 : found1 = 1
                                                                                    If found1 = 0 Then If w27c2 = v15c6 Then cellA = w27c1 : cellB = v15c7 : found1 = 1
                                                                                    If found1 = 0 Then If w27c2 = v15c7 Then cellA = w27c1 : cellB = v15c6 : found1 = 1
                                                                                    ' Reached only when the position-keyed table-27 row
                                                                                    ' and the table-15 row share a value in the fixed
                                                                                    ' test order.
                                                                                    If found1 = 1 Then
                                                                                        ' Both leftovers of the first pairing, cellA and
                                                                                        ' cellB, must be accepted before table 12 is
                                                                                        ' scanned.
                                                                                        If Not f2.fAdvantage_prize_4Z(cellA) And Not f2.fAdvantage_prize_4Z(cellB) Then
                                                                                            ' Table-12 rows keyed by the candidate position
                                                                                            ' supply the three values for the second pairing.
                                                                                            For i12 = 0 To vNumPozicProtivnik12 - 1
                                                                                                rowKey = vPozicProtivnik12(i12, 0)
                                                                                                Select Case rowKey
                                                                                                    Case pos
                                                                                                        v12c0 = vPozicProtivnik12(i12, 0)
                                                                                                        v12c1 = vPozicProtivnik12(i12, 1)
                                                                                                        v12c2 = vPozicProtivnik12(i12, 2)
                                                                                                        v12c3 = vPozicProtivnik12(i12, 3)
                                                                                                        v12c4 = vPozicProtivnik12(i12, 4)
                                                                                                        v12c5 = vPozicProtivnik12(i12, 5)
                                                                                                        If Not f2.fAdvantage_prize_4Z(v12c4) And Not f2.fAdvantage_prize_4Z(v12c5) Then
                                                                                                            found2 = 0
                                                                                                            ' Same ordered six-case match as in fCombo61.
                                                                                                            ' Example: v12 = 4, 7, 8 against v27 = 2, 7 first
                                                                                                            ' matches on v12c2 = v27c2, giving cellC = 4, cellD
                                                                                                            ' = 8, cellE = 2.
                                                                                                            If found2 = 0 Then If v12c1 = v27c1 Then cellC = v12c2 : cellD = v12c3 : cellE = v27c2 : found2 = 1
                                                                                                            If found2 = 0 Then If v12c1 = v27c2 Then cellC = v12c2 : cellD = v12c3 : cellE = v27c1 : found2 = 1
                                                                                                            If found2 = 0 Then If v12c2 = v27c1 Then cellC = v12c1 : cellD = v12c3 : cellE = v27c2 : found2 = 1
                                                                                                            If found2 = 0 Then If v12c2 = v27c2 Then cellC = v12c1 : cellD = v12c3 : cellE = v27c1 : found2 = 1
                                                                                                            If found2 = 0 Then If v12c3 = v27c1 Then cellC = v12c2 : cellD = v12c1 : cellE = v27c2 : found2 = 1
                                                                                                            If found2 = 0 Then If v12c3 = v27c2 Then cellC = v12c2 : cellD = v12c1 : cellE = v27c1 : found2 = 1
                                                                                                            If found2 = 1 Then
                                                                                                                ' The table-27 value left unmatched by the second
                                                                                                                ' pairing must be accepted.
                                                                                                                If Not f2.fAdvantage_prize_4Z(cellE) Then
                                                                                                                    found3 = 0
                                                                                                                    ' Pairs cellC or cellD with table-15 column 1 or 2.
                                                                                                                    ' With cellC = 4, cellD = 8 and v15 = 8, 11 the
                                                                                                                    ' third line matches, giving cellF = 4 and cellG =
                                                                                                                    ' 11.
                                                                                                                    If found3 = 0 Then If cellC = v15c1 Then cellF = cellD : cellG = v15c2 : found3 = 1
                                                                                                                    If found3 = 0 Then If cellC = v15c2 Then cellF = cellD : cellG = v15c1 : found3 = 1
                                                                                                                    If found3 = 0 Then If cellD = v15c1 Then cellF = cellC : cellG = v15c2 : found3 = 1
                                                                                                                    If found3 = 0 Then If cellD = v15c2 Then cellF = cellC : cellG = v15c1 : found3 = 1
                                                                                                                    If found3 = 1 Then
                                                                                                                        ' The chain passes only if both final leftovers are
                                                                                                                        ' accepted.
                                                                                                                        If Not f2.fAdvantage_prize_4Z(cellF) And Not f2.fAdvantage_prize_4Z(cellG) Then
                                                                                                                            ' Writes the Protivnik-side position into the same
                                                                                                                            ' vPozicIgrok field that fCombo61 uses, then returns
                                                                                                                            ' at once.
                                                                                                                            vPozicIgrok = pos
                                                                                                                            vFlag3 = 1 : Exit Sub
                                                                                                                        End If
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
                                                        End Select
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            Next
                    End Select
                Next
            End If
        Next
    End Sub

End Class
