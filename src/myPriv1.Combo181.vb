Partial Public Class myPriv1

    ''' <summary>
    ''' Searches the combination tables for a chain of linked rows that ends on a playable cell. n =
    ''' 2 walks the vPozicIgrok tables and rejects any cell for which f2.fAdvantage_loss is true. n
    ''' = 1 walks the vPozicProtivnik tables and rejects any cell for which f2.fAdvantage_prize_4Z
    ''' is true. Any other n does nothing. On success the chosen cell goes into vPozicIgrok, vFlag3
    ''' becomes 1 and the method returns at once. Because the first accepted chain in table order
    ''' wins, reordering rows or loops changes which move is picked. When nothing is found, neither
    ''' vPozicIgrok nor vFlag3 is written, so a caller that tests them afterwards must clear them
    ''' first.
    ''' </summary>
    Private Sub fCombo181(ByVal n As Integer)

        ' In VB.NET every name in one Dim list takes the trailing As Integer, so all of these are
        ' Integer locals that start at 0 on each call and carry nothing over from an earlier call.
        ' Values set deep in the loops, such as i30, i40, i38_new or i40_new, keep their last
        ' value from one row to the next. Each is read only after its own match flag has been set
        ' to 1 in the same pass, so a value left from an earlier row is never used.
        Dim i, i11, i21, i13, i43, i48, iKey As Integer
        Dim i12, i12_new, i22_new, i16_new, i23_new, i24_new, i41_new As Integer
        Dim i14, i11_new, i18_new, i46_new, i17_new, i47_new, i_old, i_new As Integer
        Dim i25, i15_new, i26_new, i44_new, i28_new, i31_new, i42_new, i27, i27_new, i28 As Integer
        Dim i29, i22, i26, i32, i45_new, i48_new, i24, i31, i30 As Integer
        Dim i29_new, i23, i32_new, i33_new, i34, i35, i36 As Integer
        Dim i29_old, i25_new, i33, i37, i45, i38, i25_old, i39, i40, i41 As Integer
        Dim i30_new, i42, i36_new, i37_new, i44, i46, i47, i49, i38_new, i39_new, i40_new, i43_new As Integer
        ' vFlag is a local, separate from vFlag3. It records only whether a cell of the last
        ' vPozicIgrok15 or vPozicProtivnik15 row matched i21 or i13 in the closing step, and
        ' nothing outside this method can see it.
        Dim vFlag As Integer


        ' Each level joins the next table on column 0, the key, and reads the other columns only
        ' after the key matches. An empty table (count 0) gives a loop from 0 to -1 that never
        ' runs, so the search simply finds nothing.
        If n = 2 Then
            ' Columns 1 and 2 of this row (i21, i13) are matched at the very end against the last
            ' vPozicIgrok15 row. Columns 3 and 4 (i43, i48) form a pair that no later
            ' vPozicIgrok24 row may repeat, and that no later column-3 value may equal.
            For i = 0 To vNumPozicIgrok27 - 1
                ' Each block nests eight full table scans, in the order 27, 15, 31, 15, 24, 12,
                ' 24, 15. There is no index and no cut-off except the row tests, so the work can
                ' grow with the product of the row counts. Each count variable must not exceed the
                ' rows its table holds. The tables must also provide every column index read
                ' below: five columns for 27 and 31, six for 12 and 24, and eight for 15, since
                ' columns 6 and 7 are read.
                i11 = vPozicIgrok27(i, 0)
                ' i21 and i13 are read again only in the closing tests against i36_new and
                ' i37_new, so no inner level may reassign them while a chain is being built.
                i21 = vPozicIgrok27(i, 1)
                i13 = vPozicIgrok27(i, 2)
                ' i43 and i48 stay fixed for every chain seeded by this row. They are checked
                ' against both vPozicIgrok24 pairs and against column 3 of the final vPozicIgrok15
                ' row.
                i43 = vPozicIgrok27(i, 3)
                i48 = vPozicIgrok27(i, 4)

                ' The condition is constant, so the inner scan runs for every vPozicIgrok27 row.
                If True Then
                    ' Every matching row is tried, not just the first, so one vPozicIgrok27 row
                    ' can seed several chains.
                    For i12 = 0 To vNumPozicIgrok15 - 1
                        ' iKey is one scratch variable shared by all eight levels. Each loop
                        ' reassigns it at the top of each row, so after an inner loop ends it
                        ' holds that loop's last key. Any test that needs a given level's key must
                        ' therefore run before the next deeper loop starts.
                        iKey = vPozicIgrok15(i12, 0)
                        ' Keys are only compared for equality. Duplicate keys in vPozicIgrok15
                        ' give one chain per duplicate row, tried in row order. A key missing from
                        ' the table ends this vPozicIgrok27 row with no chain.
                        If iKey = i11 Then
                            i12_new = vPozicIgrok15(i12, 0)
                            ' i22_new and i16_new, columns 1 and 2, are the two join keys for
                            ' vPozicIgrok31. The one that the vPozicIgrok31 key does not equal is
                            ' the one that lands in i_new.
                            i22_new = vPozicIgrok15(i12, 1)
                            i16_new = vPozicIgrok15(i12, 2)
                            ' Columns 6 and 7 are never used as join keys. Their only role is to
                            ' be tested with f2.fAdvantage_loss, and the same two columns play
                            ' that role again for the two later vPozicIgrok15 rows.
                            i23_new = vPozicIgrok15(i12, 6)
                            i24_new = vPozicIgrok15(i12, 7)
                            ' i41_new starts a growing set of column-3 values that later rows must
                            ' avoid: i47_new, i42_new and the final i47 are each compared against
                            ' it.
                            i41_new = vPozicIgrok15(i12, 3)
                            ' VB's And does not short-circuit, so both f2.fAdvantage_loss calls
                            ' run even when the first returns true. The same holds for every
                            ' And/Or condition below: each call is made whatever the others
                            ' return.
                            If Not f2.fAdvantage_loss(i23_new) And Not f2.fAdvantage_loss(i24_new) Then
                                ' This scan is reached only when the column-6 and column-7 cells
                                ' both passed. A failing row skips every deeper level for itself,
                                ' while the enclosing loop goes on to the next vPozicIgrok15 row.
                                For i14 = 0 To vNumPozicIgrok31 - 1
                                    ' The i_old tests below read the value set here, because they
                                    ' run before the next scan reassigns iKey.
                                    iKey = vPozicIgrok31(i14, 0)
                                    ' Joins on either of the cells read from columns 1 and 2 of
                                    ' the vPozicIgrok15 row. Column 4 of this row (i47_new) must
                                    ' then differ from that row's column 3 value.
                                    If (iKey = i22_new) Or (iKey = i16_new) Then
                                        i11_new = vPozicIgrok31(i14, 0)
                                        ' i18_new, i46_new and i17_new are the three cells the
                                        ' next vPozicIgrok15 scan may join on. The two left over
                                        ' after that join feed the vPozicIgrok24 level as i27_new
                                        ' and i28.
                                        i18_new = vPozicIgrok31(i14, 1)
                                        i46_new = vPozicIgrok31(i14, 2)
                                        i17_new = vPozicIgrok31(i14, 3)
                                        ' i47_new is later compared with i42_new, with each cell
                                        ' of both vPozicIgrok24 pairs and with i47, so it must
                                        ' stay unchanged for the rest of this chain.
                                        i47_new = vPozicIgrok31(i14, 4)

                                        ' Example: with i41_new = 3, a vPozicIgrok31 row whose
                                        ' column 4 is 3 is skipped, while one whose column 4 is 4
                                        ' goes on to the deeper levels.
                                        If (Not (i47_new = i41_new)) Then
                                            ' Each match flag (i_old, i27, i31, i39, i49, vFlag)
                                            ' is set to 0 just before its own chain. A match from
                                            ' an earlier row therefore never carries over into the
                                            ' next one.
                                            i_old = 0

                                            ' This If chain takes the first test that holds, so
                                            ' when i22_new and i16_new are equal the first branch
                                            ' wins. It must run before the loop below, because
                                            ' that loop overwrites iKey.
                                            If (i_old = 0) Then
                                                ' Example: with i22_new = 12, i16_new = 15 and a key
                                                ' of 15, this test fails and the next one sets i_new
                                                ' to 12.
                                                If (iKey = i22_new) Then i_new = i16_new : i_old = 1
                                            End If
                                            If (i_old = 0) Then
                                                If (iKey = i16_new) Then i_new = i22_new : i_old = 1
                                            End If
                                            ' The enclosing join already required iKey to equal
                                            ' i22_new or i16_new, so one of the two tests above
                                            ' always holds and i_old is 1 whenever this line is
                                            ' reached.
                                            If (i_old = 1) Then
                                                ' The condition is constant, so the scan below
                                                ' always runs once the i_old test passes.
                                                If (True) Then
                                                    ' This walks vPozicIgrok15 again from row 0. The row
                                                    ' picked at the first level can never be accepted
                                                    ' here, because its column 3 equals i41_new and the
                                                    ' test below rejects that value. The same holds for
                                                    ' any other row that shares that column-3 value.
                                                    For i25 = 0 To vNumPozicIgrok15 - 1
                                                        ' This key must still be in iKey when the i27 tests
                                                        ' read it, and they do so before the vPozicIgrok24
                                                        ' scan overwrites it.
                                                        iKey = vPozicIgrok15(i25, 0)
                                                        ' Joins on any of the three cells in columns 1 to 3
                                                        ' of the vPozicIgrok31 row. Column 3 of the match
                                                        ' (i42_new) must differ from both column-3 values
                                                        ' already used, i41_new and i47_new.
                                                        If (iKey = i18_new) Or (iKey = i46_new) Or (iKey = i17_new) Then
                                                            i15_new = vPozicIgrok15(i25, 0)
                                                            ' i26_new and i44_new stay fixed through all deeper
                                                            ' levels. They are used only near the end, in the
                                                            ' shared-cell match against i40 and i41.
                                                            i26_new = vPozicIgrok15(i25, 1)
                                                            i44_new = vPozicIgrok15(i25, 2)
                                                            ' As at the first level, columns 6 and 7 of this row
                                                            ' go only to f2.fAdvantage_loss.
                                                            i28_new = vPozicIgrok15(i25, 6)
                                                            i31_new = vPozicIgrok15(i25, 7)
                                                            i42_new = vPozicIgrok15(i25, 3)
                                                            ' Example: with i41_new = 2 and i47_new = 5, a row
                                                            ' whose column 3 is 2 or 5 is rejected. A row whose
                                                            ' column 3 is 6 may pass, but only if
                                                            ' f2.fAdvantage_loss is false for both its column-6
                                                            ' and column-7 cells.
                                                            If Not (i42_new = i41_new) And Not (i42_new = i47_new) And Not f2.fAdvantage_loss(i28_new) And Not f2.fAdvantage_loss(i31_new) Then
                                                                i27 = 0

                                                                ' Keeps the two of the three cells that did not
                                                                ' serve as the key. Example: with i18_new = 10,
                                                                ' i46_new = 20, i17_new = 30 and a key of 20,
                                                                ' i27_new becomes 10 and i28 becomes 30. When the
                                                                ' key equals more than one of them, the first test
                                                                ' in this order wins. iKey is read here before the
                                                                ' next loop overwrites it.
                                                                If (i27 = 0) Then
                                                                    ' If i18_new equals i46_new and the key matches
                                                                    ' both, this test decides: i27_new takes i46_new and
                                                                    ' i28 takes i17_new. The second test would have
                                                                    ' given the same two values, so the order only
                                                                    ' matters when the three cells are all different.
                                                                    If (iKey = i18_new) Then i27_new = i46_new : i28 = i17_new : i27 = 1
                                                                End If
                                                                If (i27 = 0) Then
                                                                    If (iKey = i46_new) Then i27_new = i18_new : i28 = i17_new : i27 = 1
                                                                End If
                                                                If (i27 = 0) Then
                                                                    If (iKey = i17_new) Then i27_new = i18_new : i28 = i46_new : i27 = 1
                                                                End If
                                                                ' The join already required the key to equal one of
                                                                ' the three cells, so i27 is always 1 here and this
                                                                ' block always runs.
                                                                If (i27 = 1) Then
                                                                    ' The condition is constant, so the vPozicIgrok24
                                                                    ' scan always runs here.
                                                                    If (True) Then
                                                                        ' i24, column 0 of this row, is the candidate move
                                                                        ' that is finally stored in vPozicIgrok. Every
                                                                        ' deeper level only decides whether it is accepted.
                                                                        For i29 = 0 To vNumPozicIgrok24 - 1
                                                                            ' This value stays in iKey through the i31 tests
                                                                            ' below, which run before the vPozicIgrok12 scan
                                                                            ' reassigns it.
                                                                            iKey = vPozicIgrok24(i29, 0)
                                                                            ' Example: with i27_new = 10 and i28 = 30, rows
                                                                            ' keyed 10 or 30 join, and a row keyed 20 is passed
                                                                            ' over.
                                                                            If (iKey = i27_new) Or (iKey = i28) Then
                                                                                ' i22, i26 and i32 (columns 1, 4 and 5) are only
                                                                                ' passed to f2.fAdvantage_loss. i22 and i26 are
                                                                                ' separate variables from i22_new and i26_new.
                                                                                i22 = vPozicIgrok24(i29, 1)
                                                                                i26 = vPozicIgrok24(i29, 4)
                                                                                i32 = vPozicIgrok24(i29, 5)
                                                                                ' i45_new and i48_new form this row's pair. It is
                                                                                ' compared with (i43, i48) below, and later with the
                                                                                ' pair of the row found by the second vPozicIgrok24
                                                                                ' scan.
                                                                                i45_new = vPozicIgrok24(i29, 2)
                                                                                i48_new = vPozicIgrok24(i29, 3)
                                                                                ' i24 is assigned only on a joined row, so the
                                                                                ' deeper levels always see the key of the current
                                                                                ' vPozicIgrok24 row. This key is also the one looked
                                                                                ' up in vPozicIgrok12.
                                                                                i24 = vPozicIgrok24(i29, 0)
                                                                                ' The Then branch is empty. A row whose column 2 and
                                                                                ' 3 pair equals (i43, i48) in either order is
                                                                                ' skipped, and only the Else branch continues the
                                                                                ' search.
                                                                                If (i45_new = i43 And i48_new = i48) Or (i45_new = i48 And i48_new = i43) Then
                                                                                Else
                                                                                    ' Neither member of the pair may equal i47_new or
                                                                                    ' i42_new. The cells in columns 1, 4 and 5 must all
                                                                                    ' pass f2.fAdvantage_loss.
                                                                                    If Not (i45_new = i47_new) And Not (i48_new = i47_new) And Not (i45_new = i42_new) And Not (i48_new = i42_new) And Not f2.fAdvantage_loss(i22) And Not f2.fAdvantage_loss(i26) And Not f2.fAdvantage_loss(i32) Then

                                                                                        i31 = 0

                                                                                        ' i30 is whichever of i27_new and i28 did not match
                                                                                        ' the key, and it too must pass f2.fAdvantage_loss.
                                                                                        ' Example: with i27_new = 10, i28 = 30 and a key of
                                                                                        ' 30, i30 is 10.
                                                                                        If (i31 = 0) Then
                                                                                            If (iKey = i27_new) Then i30 = i28 : i31 = 1
                                                                                        End If
                                                                                        If (i31 = 0) Then
                                                                                            If (iKey = i28) Then i30 = i27_new : i31 = 1
                                                                                        End If

                                                                                        ' The join required iKey to equal i27_new or i28, so
                                                                                        ' i31 is always 1 here.
                                                                                        If (i31 = 1) Then
                                                                                            ' Example: with i30 = 10, the chain goes on only
                                                                                            ' when f2.fAdvantage_loss(10) returns false.
                                                                                            If Not f2.fAdvantage_loss(i30) Then

                                                                                                ' Looks up the candidate i24 itself in
                                                                                                ' vPozicIgrok12. The three cells in columns 1 to 3
                                                                                                ' become keys for a second pass over vPozicIgrok24.
                                                                                                For i29_new = 0 To vNumPozicIgrok12 - 1
                                                                                                    ' From here on iKey holds a vPozicIgrok12 key, so
                                                                                                    ' the vPozicIgrok24 key that the i31 tests used is
                                                                                                    ' no longer available.
                                                                                                    iKey = vPozicIgrok12(i29_new, 0)
                                                                                                    ' When i24 appears in several vPozicIgrok12 rows,
                                                                                                    ' each is tried in order. When it appears in none,
                                                                                                    ' this vPozicIgrok24 row gives no chain and the i29
                                                                                                    ' scan moves on.
                                                                                                    If (iKey = i24) Then

                                                                                                        i23 = vPozicIgrok12(i29_new, 0)
                                                                                                        ' i32_new, i33_new and i34 (columns 1 to 3) are the
                                                                                                        ' join keys for the second vPozicIgrok24 scan. The
                                                                                                        ' two that are not the matched key become i40 and
                                                                                                        ' i41.
                                                                                                        i32_new = vPozicIgrok12(i29_new, 1)
                                                                                                        i33_new = vPozicIgrok12(i29_new, 2)
                                                                                                        i34 = vPozicIgrok12(i29_new, 3)
                                                                                                        ' i35 and i36, columns 4 and 5, take part only in
                                                                                                        ' the f2.fAdvantage_loss test just below.
                                                                                                        i35 = vPozicIgrok12(i29_new, 4)
                                                                                                        i36 = vPozicIgrok12(i29_new, 5)

                                                                                                        ' Only columns 4 and 5 are tested here. The
                                                                                                        ' candidate i24 itself is never passed to
                                                                                                        ' f2.fAdvantage_loss, only to fCourseIsResolved_2
                                                                                                        ' and fCheck_DangerousCagesAtDagger.
                                                                                                        If Not f2.fAdvantage_loss(i35) And Not f2.fAdvantage_loss(i36) Then

                                                                                                            ' This second pass over vPozicIgrok24 runs
                                                                                                            ' independently of the loop indexed by i29. It reads
                                                                                                            ' iKey afresh for each row.
                                                                                                            For i29_old = 0 To vNumPozicIgrok24 - 1
                                                                                                                ' The row chosen by the first vPozicIgrok24 scan can
                                                                                                                ' never be accepted here. Its pair equals (i45_new,
                                                                                                                ' i48_new), and the test below skips that pair.
                                                                                                                iKey = vPozicIgrok24(i29_old, 0)

                                                                                                                ' Example: with i32_new = 4, i33_new = 6 and i34 =
                                                                                                                ' 9, rows keyed 4, 6 or 9 join.
                                                                                                                If (iKey = i32_new) Or (iKey = i33_new) Or (iKey = i34) Then
                                                                                                                    ' i25_new, i33 and i37 (columns 1, 4 and 5) are only
                                                                                                                    ' tested with f2.fAdvantage_loss, just as the first
                                                                                                                    ' pass tested i22, i26 and i32.
                                                                                                                    i25_new = vPozicIgrok24(i29_old, 1)
                                                                                                                    i33 = vPozicIgrok24(i29_old, 4)
                                                                                                                    i37 = vPozicIgrok24(i29_old, 5)
                                                                                                                    ' i45 and i38 form this row's pair, and both later
                                                                                                                    ' join the set of values that the final column 3
                                                                                                                    ' (i47) must avoid.
                                                                                                                    i45 = vPozicIgrok24(i29_old, 2)
                                                                                                                    i38 = vPozicIgrok24(i29_old, 3)
                                                                                                                    ' i25_old, this row's key, is what the final
                                                                                                                    ' vPozicIgrok15 scan joins on.
                                                                                                                    i25_old = vPozicIgrok24(i29_old, 0)
                                                                                                                    ' Uses the same empty-Then skip as above. The pair
                                                                                                                    ' in columns 2 and 3 may not repeat (i43, i48), nor
                                                                                                                    ' the pair (i45_new, i48_new) from the first
                                                                                                                    ' vPozicIgrok24 row, in either order.
                                                                                                                    If (i45 = i43 And i38 = i48) Or (i45 = i48 And i38 = i43) Or (i45 = i45_new And i38 = i48_new) Or (i45 = i48_new And i38 = i45_new) Or (i45 = i45_new And i38 = i48_new) Or (i45 = i48_new And i38 = i45_new) Then
                                                                                                                    Else
                                                                                                                        ' Here the pair is compared with i47_new only, and
                                                                                                                        ' i42_new is not part of this test, as it is for the
                                                                                                                        ' first vPozicIgrok24 row. Columns 1, 4 and 5 must
                                                                                                                        ' all pass f2.fAdvantage_loss.
                                                                                                                        If Not (i45 = i47_new) And Not (i38 = i47_new) And Not f2.fAdvantage_loss(i25_new) And Not f2.fAdvantage_loss(i33) And Not f2.fAdvantage_loss(i37) Then

                                                                                                                            i39 = 0

                                                                                                                            ' Follows the same first-match rule: i40 and i41
                                                                                                                            ' receive the two of i32_new, i33_new and i34 that
                                                                                                                            ' were not the key. i41 here is a different variable
                                                                                                                            ' from i41_new.
                                                                                                                            If (i39 = 0) Then
                                                                                                                                ' Example: with i32_new = 4, i33_new = 6, i34 = 9
                                                                                                                                ' and a key of 6, the first test fails and the
                                                                                                                                ' second sets i40 to 4 and i41 to 9.
                                                                                                                                If (iKey = i32_new) Then i40 = i33_new : i41 = i34 : i39 = 1
                                                                                                                            End If
                                                                                                                            If (i39 = 0) Then
                                                                                                                                If (iKey = i33_new) Then i40 = i32_new : i41 = i34 : i39 = 1
                                                                                                                            End If
                                                                                                                            If (i39 = 0) Then
                                                                                                                                If (iKey = i34) Then i40 = i32_new : i41 = i33_new : i39 = 1
                                                                                                                            End If
                                                                                                                            ' The join required iKey to equal one of the three
                                                                                                                            ' cells, so i39 is always 1 here.
                                                                                                                            If (i39 = 1) Then
                                                                                                                                ' The condition is constant, so the final
                                                                                                                                ' vPozicIgrok15 scan always runs.
                                                                                                                                If (True) Then
                                                                                                                                    ' This is a third independent scan of vPozicIgrok15
                                                                                                                                    ' from row 0. Neither vPozicIgrok15 row already in
                                                                                                                                    ' the chain can be picked again, because the test
                                                                                                                                    ' below requires i47 to differ from their column-3
                                                                                                                                    ' values i41_new and i42_new.
                                                                                                                                    For i30_new = 0 To vNumPozicIgrok15 - 1
                                                                                                                                        ' This is the last read of iKey in the chain, and
                                                                                                                                        ' the closing steps below work only on saved cells.
                                                                                                                                        iKey = vPozicIgrok15(i30_new, 0)
                                                                                                                                        ' Joins on column 0 of the second vPozicIgrok24 row.
                                                                                                                                        ' Column 3 (i47) must differ from every pair member
                                                                                                                                        ' and column-3 value gathered so far: i43, i48,
                                                                                                                                        ' i41_new, i47_new, i42_new, i45 and i38.
                                                                                                                                        If (iKey = i25_old) Then
                                                                                                                                            i42 = vPozicIgrok15(i30_new, 0)
                                                                                                                                            ' i36_new and i37_new are this row's two cells. They
                                                                                                                                            ' are used only by the closing match against i21 and
                                                                                                                                            ' i13.
                                                                                                                                            i36_new = vPozicIgrok15(i30_new, 1)
                                                                                                                                            i37_new = vPozicIgrok15(i30_new, 2)
                                                                                                                                            ' Columns 6 and 7 once more go only to
                                                                                                                                            ' f2.fAdvantage_loss.
                                                                                                                                            i44 = vPozicIgrok15(i30_new, 6)
                                                                                                                                            i46 = vPozicIgrok15(i30_new, 7)
                                                                                                                                            i47 = vPozicIgrok15(i30_new, 3)
                                                                                                                                            ' Example: with i43 = 1, i48 = 2, i41_new = 3,
                                                                                                                                            ' i47_new = 4, i42_new = 5, i45 = 6 and i38 = 7, a
                                                                                                                                            ' row with i47 = 8 may pass, while any i47 from 1 to
                                                                                                                                            ' 7 is rejected.
                                                                                                                                            If Not (i47 = i43) And Not (i47 = i48) And Not (i47 = i41_new) And Not (i47 = i47_new) And Not (i47 = i42_new) And Not (i47 = i45) And Not (i47 = i38) And Not f2.fAdvantage_loss(i44) And Not f2.fAdvantage_loss(i46) Then

                                                                                                                                                i49 = 0

                                                                                                                                                ' Looks for a cell shared between the leftover pair
                                                                                                                                                ' (i40, i41) and columns 1 and 2 of the earlier
                                                                                                                                                ' vPozicIgrok15 row (i26_new, i44_new). i38_new and
                                                                                                                                                ' i39_new become the cells left on each side once
                                                                                                                                                ' the shared one is removed. Example: i40 = 7, i41 =
                                                                                                                                                ' 9, i26_new = 9, i44_new = 4 matches on the third
                                                                                                                                                ' test, giving i38_new = 4 and i39_new = 7. If no
                                                                                                                                                ' cell is shared, i49 stays 0 and this row is
                                                                                                                                                ' dropped.
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    ' Order of precedence: i40 is tried before i41, and
                                                                                                                                                    ' i26_new before i44_new. Example: if i40 = 9, i41 =
                                                                                                                                                    ' 9 and i26_new = 9, the first test wins, giving
                                                                                                                                                    ' i38_new = i44_new and i39_new = 9.
                                                                                                                                                    If (i40 = i26_new) Then i38_new = i44_new : i39_new = i41 : i49 = 1
                                                                                                                                                End If
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    If (i40 = i44_new) Then i38_new = i26_new : i39_new = i41 : i49 = 1
                                                                                                                                                End If
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    If (i41 = i26_new) Then i38_new = i44_new : i39_new = i40 : i49 = 1
                                                                                                                                                End If
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    If (i41 = i44_new) Then i38_new = i26_new : i39_new = i40 : i49 = 1
                                                                                                                                                End If

                                                                                                                                                ' Unlike i_old, i27, i31 and i39, this flag is not
                                                                                                                                                ' forced to 1 by any join, so this test really
                                                                                                                                                ' filters rows.
                                                                                                                                                If (i49 = 1) Then
                                                                                                                                                    ' Example: with i38_new = 4 and i39_new = 7, both
                                                                                                                                                    ' f2.fAdvantage_loss(4) and f2.fAdvantage_loss(7)
                                                                                                                                                    ' must return false.
                                                                                                                                                    If Not f2.fAdvantage_loss(i38_new) And Not f2.fAdvantage_loss(i39_new) Then

                                                                                                                                                        ' vFlag is also a real filter. It reaches 1 only
                                                                                                                                                        ' when i36_new or i37_new equals i21 or i13.
                                                                                                                                                        vFlag = 0
                                                                                                                                                        ' Closes the chain back to the vPozicIgrok27 row:
                                                                                                                                                        ' column 1 or 2 of this vPozicIgrok15 row must equal
                                                                                                                                                        ' i21 or i13. i40_new becomes the other of i21/i13,
                                                                                                                                                        ' and i43_new the other of i36_new/i37_new. Example:
                                                                                                                                                        ' i36_new = 5, i37_new = 8, i21 = 3, i13 = 8 matches
                                                                                                                                                        ' on the fourth test, giving i40_new = 3 and i43_new
                                                                                                                                                        ' = 5.
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            ' Order of precedence: i36_new before i37_new, and
                                                                                                                                                            ' i21 before i13. When i21 equals i13 and i36_new
                                                                                                                                                            ' matches, the first test wins, giving i40_new =
                                                                                                                                                            ' i13, which then equals i21 anyway.
                                                                                                                                                            If (i36_new = i21) Then i40_new = i13 : i43_new = i37_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            If (i36_new = i13) Then i40_new = i21 : i43_new = i37_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            If (i37_new = i21) Then i40_new = i13 : i43_new = i36_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            If (i37_new = i13) Then i40_new = i21 : i43_new = i36_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        ' A row that shares no cell with i21 or i13 stops
                                                                                                                                                        ' here, and the scan goes on to the next
                                                                                                                                                        ' vPozicIgrok15 row.
                                                                                                                                                        If (vFlag = 1) Then
                                                                                                                                                            ' Example: with i40_new = 3 and i43_new = 5, both
                                                                                                                                                            ' f2.fAdvantage_loss(3) and f2.fAdvantage_loss(5)
                                                                                                                                                            ' must return false before the final move test runs.
                                                                                                                                                            If Not f2.fAdvantage_loss(i40_new) And Not f2.fAdvantage_loss(i43_new) Then

                                                                                                                                                                ' And binds tighter than Or, so this reads as
                                                                                                                                                                ' follows: fCourseIsResolved_2(i24, n) holds, and
                                                                                                                                                                ' either Igrok is "+" with
                                                                                                                                                                ' fCheck_DangerousCagesAtDagger(i24) false, or Igrok
                                                                                                                                                                ' is "0". With any other Igrok value the move is
                                                                                                                                                                ' never taken. And and Or do not short-circuit, so
                                                                                                                                                                ' every call here runs, including
                                                                                                                                                                ' fCheck_DangerousCagesAtDagger when Igrok is "0".
                                                                                                                                                                If f2.fCourseIsResolved_2(i24, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i24) Or Igrok = "0") Then
                                                                                                                                                                    ' The stored move is i24, the key of the first
                                                                                                                                                                    ' vPozicIgrok24 row in the chain. It is never a cell
                                                                                                                                                                    ' from the rows that closed the chain.
                                                                                                                                                                    vPozicIgrok = i24
                                                                                                                                                                    ' This method only ever sets vFlag3 to 1 and never
                                                                                                                                                                    ' writes a 0 to it.
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                    ' Exit Sub leaves every nested loop at once, so
                                                                                                                                                                    ' later rows are never examined and the first
                                                                                                                                                                    ' accepted chain is final.
                                                                                                                                                                    Exit Sub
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
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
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

        ' Mirrors the n = 2 block step for step on the vPozicProtivnik tables. Cells are rejected
        ' by f2.fAdvantage_prize_4Z instead of f2.fAdvantage_loss, and the final test adds
        ' fCourseIsResolved_2(i24, 2). A change to the join columns or exclusion rules of one
        ' block has to be made in the other as well, or the two searches no longer match.
        If n = 1 Then
            ' n cannot be both 1 and 2, so at most one block runs per call, and the vPozicIgrok
            ' tables are never read here. The same eight-level nesting and column layout apply to
            ' the vPozicProtivnik tables, so the counts must again not exceed the rows each table
            ' holds.
            For i = 0 To vNumPozicProtivnik27 - 1
                ' i11 is the key for the first vPozicProtivnik15 join.
                i11 = vPozicProtivnik27(i, 0)
                ' i21 and i13 stay fixed for the closing match against the last vPozicProtivnik15
                ' row, so no inner level may reassign them.
                i21 = vPozicProtivnik27(i, 1)
                i13 = vPozicProtivnik27(i, 2)
                ' i43 and i48 form the pair that neither vPozicProtivnik24 row may repeat in
                ' either order, and both are values the final column 3 must avoid.
                i43 = vPozicProtivnik27(i, 3)
                i48 = vPozicProtivnik27(i, 4)

                ' The condition is constant, so each vPozicProtivnik27 row is scanned.
                If True Then
                    ' iKey is the same shared scratch variable as in the n = 2 block, and each
                    ' loop reassigns it for each of its rows.
                    For i12 = 0 To vNumPozicProtivnik15 - 1
                        iKey = vPozicProtivnik15(i12, 0)
                        ' Duplicate keys give one chain each, tried in row order. A missing key
                        ' gives no chain for this vPozicProtivnik27 row.
                        If iKey = i11 Then
                            i12_new = vPozicProtivnik15(i12, 0)
                            ' i22_new and i16_new are the two join keys for vPozicProtivnik31.
                            i22_new = vPozicProtivnik15(i12, 1)
                            i16_new = vPozicProtivnik15(i12, 2)
                            i23_new = vPozicProtivnik15(i12, 6)
                            i24_new = vPozicProtivnik15(i12, 7)
                            ' i41_new starts the set of column-3 values that i47_new, i42_new and
                            ' i47 must avoid.
                            i41_new = vPozicProtivnik15(i12, 3)
                            ' Columns 6 and 7 are checked with f2.fAdvantage_prize_4Z here and at
                            ' every level below. Both calls run whatever the first returns.
                            If Not f2.fAdvantage_prize_4Z(i23_new) And Not f2.fAdvantage_prize_4Z(i24_new) Then
                                ' This scan is reached only when both f2.fAdvantage_prize_4Z calls
                                ' returned false.
                                For i14 = 0 To vNumPozicProtivnik31 - 1
                                    iKey = vPozicProtivnik31(i14, 0)
                                    ' Example: with i22_new = 12 and i16_new = 15, rows keyed 12
                                    ' or 15 join.
                                    If (iKey = i22_new) Or (iKey = i16_new) Then
                                        i11_new = vPozicProtivnik31(i14, 0)
                                        ' i18_new, i46_new and i17_new are the join keys for the
                                        ' next vPozicProtivnik15 scan.
                                        i18_new = vPozicProtivnik31(i14, 1)
                                        i46_new = vPozicProtivnik31(i14, 2)
                                        i17_new = vPozicProtivnik31(i14, 3)
                                        ' i47_new stays fixed and is later compared with i42_new,
                                        ' with both vPozicProtivnik24 pairs and with i47.
                                        i47_new = vPozicProtivnik31(i14, 4)

                                        ' Column 4 of the vPozicProtivnik31 row must differ from
                                        ' column 3 of the vPozicProtivnik15 row.
                                        If (Not (i47_new = i41_new)) Then
                                            i_old = 0

                                            ' Follows the same first-match rule as the n = 2
                                            ' block, and must run before the next loop overwrites
                                            ' iKey.
                                            If (i_old = 0) Then
                                                ' Example: with i22_new = 12, i16_new = 15 and a key
                                                ' of 12, this test sets i_new to 15.
                                                If (iKey = i22_new) Then i_new = i16_new : i_old = 1
                                            End If
                                            If (i_old = 0) Then
                                                If (iKey = i16_new) Then i_new = i22_new : i_old = 1
                                            End If
                                            ' The join already required a match with i22_new or
                                            ' i16_new, so i_old is always 1 here.
                                            If (i_old = 1) Then
                                                If (True) Then
                                                    ' This is the second scan of vPozicProtivnik15. The
                                                    ' first-level row cannot be picked again, because
                                                    ' its column 3 equals i41_new.
                                                    For i25 = 0 To vNumPozicProtivnik15 - 1
                                                        iKey = vPozicProtivnik15(i25, 0)
                                                        ' This key stays in iKey for the i27 tests below.
                                                        If (iKey = i18_new) Or (iKey = i46_new) Or (iKey = i17_new) Then
                                                            i15_new = vPozicProtivnik15(i25, 0)
                                                            ' i26_new and i44_new are kept for the shared-cell
                                                            ' match near the end.
                                                            i26_new = vPozicProtivnik15(i25, 1)
                                                            i44_new = vPozicProtivnik15(i25, 2)
                                                            i28_new = vPozicProtivnik15(i25, 6)
                                                            i31_new = vPozicProtivnik15(i25, 7)
                                                            i42_new = vPozicProtivnik15(i25, 3)
                                                            ' Example: with i41_new = 2 and i47_new = 5, a row
                                                            ' whose column 3 is 5 is rejected, while 6 may pass
                                                            ' if both prize tests return false.
                                                            If Not (i42_new = i41_new) And Not (i42_new = i47_new) And Not f2.fAdvantage_prize_4Z(i28_new) And Not f2.fAdvantage_prize_4Z(i31_new) Then
                                                                i27 = 0

                                                                ' Keeps the two cells of the vPozicProtivnik31 row
                                                                ' that were not the key, with the same order of
                                                                ' precedence as the n = 2 block.
                                                                If (i27 = 0) Then
                                                                    ' Example: with i18_new = 10, i46_new = 20, i17_new
                                                                    ' = 30 and a key of 10, i27_new becomes 20 and i28
                                                                    ' becomes 30.
                                                                    If (iKey = i18_new) Then i27_new = i46_new : i28 = i17_new : i27 = 1
                                                                End If
                                                                If (i27 = 0) Then
                                                                    If (iKey = i46_new) Then i27_new = i18_new : i28 = i17_new : i27 = 1
                                                                End If
                                                                If (i27 = 0) Then
                                                                    If (iKey = i17_new) Then i27_new = i18_new : i28 = i46_new : i27 = 1
                                                                End If
                                                                ' i27 is always 1 here because the join already
                                                                ' required a match.
                                                                If (i27 = 1) Then
                                                                    If (True) Then
                                                                        ' i24 is again the candidate move that ends up in
                                                                        ' vPozicIgrok.
                                                                        For i29 = 0 To vNumPozicProtivnik24 - 1
                                                                            ' The i31 tests read this value before the
                                                                            ' vPozicProtivnik12 scan overwrites it.
                                                                            iKey = vPozicProtivnik24(i29, 0)
                                                                            ' The join is on either leftover cell of the
                                                                            ' vPozicProtivnik31 row.
                                                                            If (iKey = i27_new) Or (iKey = i28) Then
                                                                                ' i22, i26 and i32 (columns 1, 4 and 5) only go to
                                                                                ' f2.fAdvantage_prize_4Z.
                                                                                i22 = vPozicProtivnik24(i29, 1)
                                                                                i26 = vPozicProtivnik24(i29, 4)
                                                                                i32 = vPozicProtivnik24(i29, 5)
                                                                                ' i45_new and i48_new form this row's pair. It is
                                                                                ' also compared with the second vPozicProtivnik24
                                                                                ' row's pair.
                                                                                i45_new = vPozicProtivnik24(i29, 2)
                                                                                i48_new = vPozicProtivnik24(i29, 3)
                                                                                ' i24 is both the key looked up in vPozicProtivnik12
                                                                                ' and the value finally stored.
                                                                                i24 = vPozicProtivnik24(i29, 0)
                                                                                ' Skips rows whose pair repeats (i43, i48) in either
                                                                                ' order; only the Else branch continues.
                                                                                If (i45_new = i43 And i48_new = i48) Or (i45_new = i48 And i48_new = i43) Then
                                                                                Else
                                                                                    ' Example: with i47_new = 5 and i42_new = 6, a pair
                                                                                    ' (5, 9) fails, while (7, 9) goes on if the three
                                                                                    ' cell tests also pass.
                                                                                    If Not (i45_new = i47_new) And Not (i48_new = i47_new) And Not (i45_new = i42_new) And Not (i48_new = i42_new) And Not f2.fAdvantage_prize_4Z(i22) And Not f2.fAdvantage_prize_4Z(i26) And Not f2.fAdvantage_prize_4Z(i32) Then

                                                                                        i31 = 0

                                                                                        If (i31 = 0) Then
                                                                                            ' Example: with i27_new = 10, i28 = 30 and a key of
                                                                                            ' 10, i30 becomes 30.
                                                                                            If (iKey = i27_new) Then i30 = i28 : i31 = 1
                                                                                        End If
                                                                                        If (i31 = 0) Then
                                                                                            If (iKey = i28) Then i30 = i27_new : i31 = 1
                                                                                        End If

                                                                                        ' i31 is always 1 here, since the join required a
                                                                                        ' match with i27_new or i28.
                                                                                        If (i31 = 1) Then
                                                                                            ' i30, the leftover cell that was not joined on,
                                                                                            ' must also pass f2.fAdvantage_prize_4Z.
                                                                                            If Not f2.fAdvantage_prize_4Z(i30) Then

                                                                                                ' Looks up the candidate in vPozicProtivnik12.
                                                                                                ' Columns 1 to 3 feed the second pass over
                                                                                                ' vPozicProtivnik24.
                                                                                                For i29_new = 0 To vNumPozicProtivnik12 - 1
                                                                                                    ' From here iKey holds a vPozicProtivnik12 key.
                                                                                                    iKey = vPozicProtivnik12(i29_new, 0)
                                                                                                    ' Several matching rows are each tried in order. If
                                                                                                    ' none match, this vPozicProtivnik24 row gives
                                                                                                    ' nothing.
                                                                                                    If (iKey = i24) Then

                                                                                                        i23 = vPozicProtivnik12(i29_new, 0)
                                                                                                        ' i32_new, i33_new and i34 are the join keys for the
                                                                                                        ' second pass. The two that are not the matched key
                                                                                                        ' become i40 and i41.
                                                                                                        i32_new = vPozicProtivnik12(i29_new, 1)
                                                                                                        i33_new = vPozicProtivnik12(i29_new, 2)
                                                                                                        i34 = vPozicProtivnik12(i29_new, 3)
                                                                                                        i35 = vPozicProtivnik12(i29_new, 4)
                                                                                                        i36 = vPozicProtivnik12(i29_new, 5)

                                                                                                        ' Example: with columns 4 and 5 holding 11 and 14,
                                                                                                        ' both f2.fAdvantage_prize_4Z(11) and
                                                                                                        ' f2.fAdvantage_prize_4Z(14) must return false
                                                                                                        ' before the second scan starts.
                                                                                                        If Not f2.fAdvantage_prize_4Z(i35) And Not f2.fAdvantage_prize_4Z(i36) Then

                                                                                                            ' The row chosen by the first scan can never be
                                                                                                            ' accepted here, because its pair equals (i45_new,
                                                                                                            ' i48_new) and the pair test below skips it.
                                                                                                            For i29_old = 0 To vNumPozicProtivnik24 - 1
                                                                                                                iKey = vPozicProtivnik24(i29_old, 0)

                                                                                                                ' Example: with i32_new = 4, i33_new = 6 and i34 =
                                                                                                                ' 9, rows keyed 4, 6 or 9 join.
                                                                                                                If (iKey = i32_new) Or (iKey = i33_new) Or (iKey = i34) Then
                                                                                                                    ' i25_new, i33 and i37 (columns 1, 4 and 5) only go
                                                                                                                    ' to f2.fAdvantage_prize_4Z.
                                                                                                                    i25_new = vPozicProtivnik24(i29_old, 1)
                                                                                                                    i33 = vPozicProtivnik24(i29_old, 4)
                                                                                                                    i37 = vPozicProtivnik24(i29_old, 5)
                                                                                                                    ' i45 and i38 form this row's pair, and both later
                                                                                                                    ' join the set that i47 must avoid.
                                                                                                                    i45 = vPozicProtivnik24(i29_old, 2)
                                                                                                                    i38 = vPozicProtivnik24(i29_old, 3)
                                                                                                                    ' i25_old is the key that the final
                                                                                                                    ' vPozicProtivnik15 scan joins on.
                                                                                                                    i25_old = vPozicProtivnik24(i29_old, 0)
                                                                                                                    ' The pair in columns 2 and 3 may not repeat (i43,
                                                                                                                    ' i48) or (i45_new, i48_new), in either order.
                                                                                                                    If (i45 = i43 And i38 = i48) Or (i45 = i48 And i38 = i43) Or (i45 = i45_new And i38 = i48_new) Or (i45 = i48_new And i38 = i45_new) Or (i45 = i45_new And i38 = i48_new) Or (i45 = i48_new And i38 = i45_new) Then
                                                                                                                    Else
                                                                                                                        ' The pair is compared with i47_new only, and
                                                                                                                        ' i42_new is not part of this test.
                                                                                                                        If Not (i45 = i47_new) And Not (i38 = i47_new) And Not f2.fAdvantage_prize_4Z(i25_new) And Not f2.fAdvantage_prize_4Z(i33) And Not f2.fAdvantage_prize_4Z(i37) Then

                                                                                                                            i39 = 0

                                                                                                                            If (i39 = 0) Then
                                                                                                                                ' Example: with i32_new = 4, i33_new = 6, i34 = 9
                                                                                                                                ' and a key of 9, the third test sets i40 to 4 and
                                                                                                                                ' i41 to 6.
                                                                                                                                If (iKey = i32_new) Then i40 = i33_new : i41 = i34 : i39 = 1
                                                                                                                            End If
                                                                                                                            If (i39 = 0) Then
                                                                                                                                If (iKey = i33_new) Then i40 = i32_new : i41 = i34 : i39 = 1
                                                                                                                            End If
                                                                                                                            If (i39 = 0) Then
                                                                                                                                If (iKey = i34) Then i40 = i32_new : i41 = i33_new : i39 = 1
                                                                                                                            End If
                                                                                                                            ' i39 is always 1 here, because the join required a
                                                                                                                            ' match with one of the three cells.
                                                                                                                            If (i39 = 1) Then
                                                                                                                                If (True) Then
                                                                                                                                    ' This is the third scan of vPozicProtivnik15.
                                                                                                                                    ' Neither earlier vPozicProtivnik15 row in the chain
                                                                                                                                    ' can be reused, since i47 must differ from i41_new
                                                                                                                                    ' and i42_new.
                                                                                                                                    For i30_new = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                        iKey = vPozicProtivnik15(i30_new, 0)
                                                                                                                                        ' The join is on the key of the second
                                                                                                                                        ' vPozicProtivnik24 row.
                                                                                                                                        If (iKey = i25_old) Then
                                                                                                                                            i42 = vPozicProtivnik15(i30_new, 0)
                                                                                                                                            ' i36_new and i37_new are used only by the closing
                                                                                                                                            ' match against i21 and i13.
                                                                                                                                            i36_new = vPozicProtivnik15(i30_new, 1)
                                                                                                                                            i37_new = vPozicProtivnik15(i30_new, 2)
                                                                                                                                            ' Columns 6 and 7 again only go to
                                                                                                                                            ' f2.fAdvantage_prize_4Z.
                                                                                                                                            i44 = vPozicProtivnik15(i30_new, 6)
                                                                                                                                            i46 = vPozicProtivnik15(i30_new, 7)
                                                                                                                                            i47 = vPozicProtivnik15(i30_new, 3)
                                                                                                                                            ' i47 must differ from every pair member and
                                                                                                                                            ' column-3 value gathered so far.
                                                                                                                                            If Not (i47 = i43) And Not (i47 = i48) And Not (i47 = i41_new) And Not (i47 = i47_new) And Not (i47 = i42_new) And Not (i47 = i45) And Not (i47 = i38) And Not f2.fAdvantage_prize_4Z(i44) And Not f2.fAdvantage_prize_4Z(i46) Then

                                                                                                                                                i49 = 0

                                                                                                                                                ' Performs the same shared-cell match between (i40,
                                                                                                                                                ' i41) and (i26_new, i44_new). If no cell is shared,
                                                                                                                                                ' i49 stays 0 and the row is dropped.
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    ' Example: with i40 = 7, i41 = 9, i26_new = 7 and
                                                                                                                                                    ' i44_new = 4, the first test matches, giving
                                                                                                                                                    ' i38_new = 4 and i39_new = 9.
                                                                                                                                                    If (i40 = i26_new) Then i38_new = i44_new : i39_new = i41 : i49 = 1
                                                                                                                                                End If
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    If (i40 = i44_new) Then i38_new = i26_new : i39_new = i41 : i49 = 1
                                                                                                                                                End If
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    If (i41 = i26_new) Then i38_new = i44_new : i39_new = i40 : i49 = 1
                                                                                                                                                End If
                                                                                                                                                If (i49 = 0) Then
                                                                                                                                                    If (i41 = i44_new) Then i38_new = i26_new : i39_new = i40 : i49 = 1
                                                                                                                                                End If

                                                                                                                                                ' No join forces i49 to 1, so this test really
                                                                                                                                                ' filters rows.
                                                                                                                                                If (i49 = 1) Then
                                                                                                                                                    ' Both leftover cells of the shared-cell match must
                                                                                                                                                    ' pass f2.fAdvantage_prize_4Z.
                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(i38_new) And Not f2.fAdvantage_prize_4Z(i39_new) Then

                                                                                                                                                        ' vFlag reaches 1 only when i36_new or i37_new
                                                                                                                                                        ' equals i21 or i13.
                                                                                                                                                        vFlag = 0
                                                                                                                                                        ' Closes the chain back to i21 or i13 of the
                                                                                                                                                        ' vPozicProtivnik27 row, with the same order of
                                                                                                                                                        ' tests as the n = 2 block.
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            ' Example: with i36_new = 5, i37_new = 8, i21 = 5
                                                                                                                                                            ' and i13 = 2, the first test gives i40_new = 2 and
                                                                                                                                                            ' i43_new = 8.
                                                                                                                                                            If (i36_new = i21) Then i40_new = i13 : i43_new = i37_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            If (i36_new = i13) Then i40_new = i21 : i43_new = i37_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            If (i37_new = i21) Then i40_new = i13 : i43_new = i36_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        If (vFlag = 0) Then
                                                                                                                                                            If (i37_new = i13) Then i40_new = i21 : i43_new = i36_new : vFlag = 1
                                                                                                                                                        End If
                                                                                                                                                        ' A row sharing no cell with i21 or i13 stops here,
                                                                                                                                                        ' and the scan moves on.
                                                                                                                                                        If (vFlag = 1) Then
                                                                                                                                                            ' Example: with i40_new = 2 and i43_new = 8, both
                                                                                                                                                            ' f2.fAdvantage_prize_4Z(2) and
                                                                                                                                                            ' f2.fAdvantage_prize_4Z(8) must return false.
                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(i40_new) And Not f2.fAdvantage_prize_4Z(i43_new) Then

                                                                                                                                                                ' Unlike the n = 2 block, i24 must pass
                                                                                                                                                                ' fCourseIsResolved_2 both for n (here 1) and for 2.
                                                                                                                                                                ' The Igrok test has the same precedence: ("+" and
                                                                                                                                                                ' not dangerous) or "0". Every call runs, since And
                                                                                                                                                                ' and Or do not short-circuit.
                                                                                                                                                                If f2.fCourseIsResolved_2(i24, n) And f2.fCourseIsResolved_2(i24, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i24) Or Igrok = "0") Then
                                                                                                                                                                    ' Writes the same vPozicIgrok field as the n = 2
                                                                                                                                                                    ' block, so the caller cannot tell from it which
                                                                                                                                                                    ' table set produced the move.
                                                                                                                                                                    vPozicIgrok = i24
                                                                                                                                                                    ' The stored move is the key of the first
                                                                                                                                                                    ' vPozicProtivnik24 row in the chain, and vFlag3 is
                                                                                                                                                                    ' again set only to 1.
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                    ' Returning here means that no further row is read
                                                                                                                                                                    ' after an n = 1 move is accepted, so table order
                                                                                                                                                                    ' alone decides between several valid chains.
                                                                                                                                                                    Exit Sub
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
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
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
    End Sub

End Class
