Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a cell that fits a fixed chain of rows across the 15 and 27 tables. n = 2 searches
    ''' the Igrok tables and n = 1 the Protivnik tables. Any other n does nothing. On success it
    ''' stores the cell in vPozicIgrok and sets vFlag3 to 1.
    ''' </summary>
    Private Sub fCombo158(ByVal n As Integer)
        ' These locals are declared once for the whole call, so their values carry over from one
        ' loop pass to the next. Each flag from a to e is reset to 0 just before it is tested.
        ' Each of g2 to g7 is read only after its flag was set in the same pass, so no value from
        ' an earlier combination is ever read.
        Dim a As Integer, g1 As Integer
        Dim b As Integer, g2 As Integer
        Dim c As Integer, g3 As Integer
        Dim d As Integer, g4 As Integer
        Dim e As Integer, g5 As Integer
        ' g1 is the one g variable written by every loop. It first takes the key of each row
        ' scanned, and that same value is then used to pick the other cell for g2, g3 and g4. This
        ' only works because no other write to g1 happens between the key test and that choice.
        Dim g6 As Integer, g7 As Integer

        ' Both blocks exit as soon as a move is stored, so at most one cell is written per call.
        If n = 2 Then

            ' The test is constant, so the search always runs when n is 2.
            If True Then
                ' The loop runs for row counts 0 to vNumPozicIgrok15 - 1. A count of 0 skips the
                ' search and stores nothing, and the count must not exceed the rows in the array.
                For i1 As Integer = 0 To vNumPozicIgrok15 - 1
                    ' i2 (column 0) is the cell that may finally be stored in vPozicIgrok. i3 and
                    ' i4 (columns 1 and 2) are the keys that row i17 must match. i7 (column 3) is
                    ' the value that later pairs must avoid. i5 and i6 (columns 6 and 7) go only
                    ' to the first check.
                    Dim i2 As Integer = vPozicIgrok15(i1, 0)
                    Dim i3 As Integer = vPozicIgrok15(i1, 1)
                    Dim i4 As Integer = vPozicIgrok15(i1, 2)
                    Dim i5 As Integer = vPozicIgrok15(i1, 6)
                    Dim i6 As Integer = vPozicIgrok15(i1, 7)
                    ' i7 is compared with both cells of each pair taken from rows i8, i11 and i14,
                    ' and with column 3 of rows i17 and i33, so it is the one value every level of
                    ' the chain must avoid.
                    Dim i7 As Integer = vPozicIgrok15(i1, 3)

                    ' The row goes on only when both calls return False, and And runs both calls
                    ' even when the first already rejects the row. A rejected row skips all of its
                    ' deeper scans, so this is the cheapest cut in the search.
                    If Not f2.fAdvantage_loss_2(i5) And Not f2.fAdvantage_loss_2(i6) Then

                        ' Only rows of table 27 keyed on i2 are used, so i21 always equals i2.
                        For i8 As Integer = 0 To vNumPozicIgrok27 - 1
                            ' Inner loops write g1 again, so once they return it no longer holds
                            ' the key of row i8. Nothing reads it for row i8 after the key test,
                            ' and the next pass of this loop sets it again.
                            g1 = vPozicIgrok27(i8, 0)

                            If g1 = i2 Then
                                ' Columns 1 and 2 of row i8 (i22, i23) are the keys that row i14
                                ' must match. Columns 3 and 4 (i9, i10) form this row's pair,
                                ' which is compared with i7 here and with the pairs of the deeper
                                ' rows.
                                Dim i21 As Integer = vPozicIgrok27(i8, 0)
                                Dim i22 As Integer = vPozicIgrok27(i8, 1)
                                Dim i23 As Integer = vPozicIgrok27(i8, 2)
                                Dim i9 As Integer = vPozicIgrok27(i8, 3)
                                Dim i10 As Integer = vPozicIgrok27(i8, 4)

                                ' Example: with i7 = 40, a pair of (12, 40) fails and row i8 is
                                ' skipped, while (12, 33) goes on to the second pass.
                                If (i9 <> i7) And (i10 <> i7) Then
                                    ' This is a second pass over the same table for another row
                                    ' keyed on i2. It is paired with row i8, and both pairs must
                                    ' avoid i7.
                                    For i11 As Integer = 0 To vNumPozicIgrok27 - 1
                                        ' This scan runs once for each matching row i8. With N
                                        ' rows in table 27, that already means N times N key tests
                                        ' for each surviving outer row of table 15, before the
                                        ' deeper loops multiply the work further.
                                        g1 = vPozicIgrok27(i11, 0)

                                        If g1 = i2 Then
                                            Dim i24 As Integer = vPozicIgrok27(i11, 0)
                                            ' i25 and i26 are kept until the last step, where one
                                            ' of them must match a cell of row i33. i12 and i13
                                            ' form the second pair, which later rows must not
                                            ' repeat.
                                            Dim i25 As Integer = vPozicIgrok27(i11, 1)
                                            Dim i26 As Integer = vPozicIgrok27(i11, 2)
                                            Dim i12 As Integer = vPozicIgrok27(i11, 3)
                                            Dim i13 As Integer = vPozicIgrok27(i11, 4)

                                            ' Row i11 may be row i8 itself, or another row with
                                            ' the same pair in either order. Such rows take the
                                            ' empty branch and are skipped.
                                            If (i12 = i9 And i13 = i10) Or (i12 = i10 And i13 = i9) Then

                                            ElseIf (i12 <> i7) And (i13 <> i7) Then
                                                ' This is the third scan of table 27. Row i14 is
                                                ' keyed on a cell of row i8 rather than on i2, so
                                                ' the chain moves one step away from the candidate
                                                ' cell.
                                                For i14 As Integer = 0 To vNumPozicIgrok27 - 1
                                                    g1 = vPozicIgrok27(i14, 0)

                                                    ' Row i14 must be keyed on one of the two cells of
                                                    ' row i8, so i27 equals g1.
                                                    If g1 = i22 Or g1 = i23 Then
                                                        ' i28 and i29 are kept for the g5 step, where one of
                                                        ' them must equal i30, the key of row i17. i15 and
                                                        ' i16 form this row's pair.
                                                        Dim i27 As Integer = vPozicIgrok27(i14, 0)
                                                        Dim i28 As Integer = vPozicIgrok27(i14, 1)
                                                        Dim i29 As Integer = vPozicIgrok27(i14, 2)
                                                        Dim i15 As Integer = vPozicIgrok27(i14, 3)
                                                        Dim i16 As Integer = vPozicIgrok27(i14, 4)

                                                        ' Row i14 is skipped when its pair repeats (i9, i10)
                                                        ' or (i12, i13) in either order. The last two terms
                                                        ' repeat the (i12, i13) test, so they do not change
                                                        ' the result.
                                                        If (i15 = i9 And i16 = i10) Or (i15 = i10 And i16 = i9) Or (i15 = i12 And i16 = i13) Or (i15 = i13 And i16 = i12) Or (i15 = i12 And i16 = i13) Or (i15 = i13 And i16 = i12) Then

                                                        ElseIf (i15 <> i7) And (i16 <> i7) Then

                                                            ' Example: with i22 = 5, i23 = 9 and row i14 keyed
                                                            ' on 9, the first test fails and the second gives g2
                                                            ' = 5. Because g1 was admitted only when it equals
                                                            ' i22 or i23, a always ends as 1 here.
                                                            a = 0
                                                            ' In a single-line If, every statement after Then
                                                            ' belongs to the inner If, including a = 1. So the
                                                            ' flag is set only together with g2.
                                                            If a = 0 Then If g1 = i22 Then g2 = i23 : a = 1
                                                            If a = 0 Then If g1 = i23 Then g2 = i22 : a = 1
                                                            If a = 1 Then
                                                                ' g2 is the cell of row i8 that row i14 is not keyed
                                                                ' on. It goes to fAdvantage_loss, while columns 6
                                                                ' and 7 of table 15 go to the _2 form.
                                                                If Not f2.fAdvantage_loss(g2) Then
                                                                    ' Row i17 of table 15 must be keyed on i3 or i4, the
                                                                    ' cells of the outer row i1. g1 is reassigned here,
                                                                    ' which is why g2 was taken first.
                                                                    For i17 As Integer = 0 To vNumPozicIgrok15 - 1
                                                                        ' This scan runs once for every surviving
                                                                        ' combination of rows i1, i8, i11 and i14, which
                                                                        ' makes it the deepest point where the search cost
                                                                        ' grows fastest.
                                                                        g1 = vPozicIgrok15(i17, 0)

                                                                        If g1 = i3 Or g1 = i4 Then
                                                                            ' i30, the key of row i17, is matched against i28
                                                                            ' and i29 at the g5 step. i31 and i32 are the keys
                                                                            ' that row i33 must match. i18 and i19 go to
                                                                            ' fAdvantage_loss_2.
                                                                            Dim i30 As Integer = vPozicIgrok15(i17, 0)
                                                                            Dim i31 As Integer = vPozicIgrok15(i17, 1)
                                                                            Dim i32 As Integer = vPozicIgrok15(i17, 2)
                                                                            Dim i18 As Integer = vPozicIgrok15(i17, 6)
                                                                            Dim i19 As Integer = vPozicIgrok15(i17, 7)
                                                                            Dim i20 As Integer = vPozicIgrok15(i17, 3)

                                                                            ' Column 3 of row i17 must differ from every pair
                                                                            ' cell collected so far, and both its columns 6 and
                                                                            ' 7 must fail the check.
                                                                            If (i20 <> i7) And (i20 <> i9) And (i20 <> i10) And (i20 <> i12) And (i20 <> i13) And (i20 <> i15) And (i20 <> i16) And Not f2.fAdvantage_loss_2(i18) And Not f2.fAdvantage_loss_2(i19) Then

                                                                                ' b is reset for each row i17, so a match from an
                                                                                ' earlier row never carries over.
                                                                                b = 0
                                                                                ' g1 still holds the key of row i17, which is i3 or
                                                                                ' i4, so b is 1 and g3 is the other of the two. If
                                                                                ' i3 equals i4, g3 equals i3.
                                                                                If b = 0 Then If g1 = i3 Then g3 = i4 : b = 1
                                                                                ' Example: with i3 = 14, i4 = 22 and row i17 keyed
                                                                                ' on 22, the first test fails and this one gives g3
                                                                                ' = 14.
                                                                                If b = 0 Then If g1 = i4 Then g3 = i3 : b = 1
                                                                                If b = 1 Then
                                                                                    ' g3 uses fAdvantage_loss_2, the same form used for
                                                                                    ' columns 6 and 7. By contrast g2, g4, g5, g6 and g7
                                                                                    ' all use fAdvantage_loss.
                                                                                    If Not f2.fAdvantage_loss_2(g3) Then
                                                                                        ' Row i33 must be keyed on a cell of row i17. This
                                                                                        ' loop overwrites g1 again, after g3 has already
                                                                                        ' been taken.
                                                                                        For i33 As Integer = 0 To vNumPozicIgrok15 - 1
                                                                                            ' The key of row i33 is compared with the cells of
                                                                                            ' row i17. So within table 15 the chain runs from
                                                                                            ' row i1 to row i17 and then to row i33.
                                                                                            g1 = vPozicIgrok15(i33, 0)

                                                                                            If g1 = i31 Or g1 = i32 Then
                                                                                                ' i35 and i36 are matched with i25 and i26 at the
                                                                                                ' last step. i37 and i39 (columns 6 and 7) go to
                                                                                                ' fAdvantage_loss here, while the same columns of
                                                                                                ' rows i1 and i17 go to the _2 form.
                                                                                                Dim i34 As Integer = vPozicIgrok15(i33, 0)
                                                                                                Dim i35 As Integer = vPozicIgrok15(i33, 1)
                                                                                                Dim i36 As Integer = vPozicIgrok15(i33, 2)
                                                                                                Dim i37 As Integer = vPozicIgrok15(i33, 6)
                                                                                                Dim i39 As Integer = vPozicIgrok15(i33, 7)
                                                                                                Dim i38 As Integer = vPozicIgrok15(i33, 3)
                                                                                                ' Column 3 of row i33 is compared only with i7, i9,
                                                                                                ' i10 and i20, not with i12, i13, i15 or i16.
                                                                                                If (i38 <> i7) And (i38 <> i9) And (i38 <> i10) And (i38 <> i20) And Not f2.fAdvantage_loss(i37) And Not f2.fAdvantage_loss(i39) Then

                                                                                                    ' c is reset for each row i33, so only the key of
                                                                                                    ' the current row can set g4.
                                                                                                    c = 0
                                                                                                    ' g1 holds the key of row i33, which is i31 or i32,
                                                                                                    ' and g4 is the other cell.
                                                                                                    If c = 0 Then If g1 = i31 Then g4 = i32 : c = 1
                                                                                                    ' Example: with i31 = 3, i32 = 8 and row i33 keyed
                                                                                                    ' on 3, the first test already gave g4 = 8, so this
                                                                                                    ' test is skipped.
                                                                                                    If c = 0 Then If g1 = i32 Then g4 = i31 : c = 1
                                                                                                    If c = 1 Then
                                                                                                        If Not f2.fAdvantage_loss(g4) Then
                                                                                                            d = 0
                                                                                                            ' Row i14 must share a cell with the key i30 of row
                                                                                                            ' i17. g5 is its other cell. When neither i28 nor
                                                                                                            ' i29 equals i30, d stays 0 and nothing further is
                                                                                                            ' tried.
                                                                                                            If d = 0 Then If i28 = i30 Then g5 = i29 : d = 1
                                                                                                            ' Example: with i30 = 22, i28 = 17 and i29 = 22, the
                                                                                                            ' first test fails and this one gives g5 = 17. With
                                                                                                            ' i28 = 17 and i29 = 30, d stays 0 and this row i33
                                                                                                            ' adds nothing.
                                                                                                            If d = 0 Then If i29 = i30 Then g5 = i28 : d = 1
                                                                                                            If d = 1 Then
                                                                                                                If Not f2.fAdvantage_loss(g5) Then
                                                                                                                    e = 0
                                                                                                                    ' One of i35 or i36 must equal one of i25 or i26. g6
                                                                                                                    ' takes the unmatched cell of i25/i26 and g7 the
                                                                                                                    ' unmatched cell of i35/i36. The first test that
                                                                                                                    ' matches wins, and if none matches the candidate is
                                                                                                                    ' dropped.
                                                                                                                    If e = 0 Then If i35 = i25 Then g6 = i26 : g7 = i36 : e = 1
                                                                                                                    ' Example: with i25 = 4, i26 = 7, i35 = 7 and i36 =
                                                                                                                    ' 12, the first test fails and this one matches,
                                                                                                                    ' giving g6 = 4 and g7 = 12. The two later tests are
                                                                                                                    ' then skipped because e is 1.
                                                                                                                    If e = 0 Then If i35 = i26 Then g6 = i25 : g7 = i36 : e = 1
                                                                                                                    If e = 0 Then If i36 = i25 Then g6 = i26 : g7 = i35 : e = 1
                                                                                                                    If e = 0 Then If i36 = i26 Then g6 = i25 : g7 = i35 : e = 1
                                                                                                                    ' g6 and g7 are the cells left over once rows i11
                                                                                                                    ' and i33 share one cell. Both must fail
                                                                                                                    ' fAdvantage_loss before the side and Igrok tests
                                                                                                                    ' are reached.
                                                                                                                    If e = 1 Then
                                                                                                                        ' And does not short-circuit, so fAdvantage_loss(g7)
                                                                                                                        ' runs even when g6 has already returned True.
                                                                                                                        If Not f2.fAdvantage_loss(g6) And Not f2.fAdvantage_loss(g7) Then
                                                                                                                            ' And binds tighter than Or, so this reads (Igrok =
                                                                                                                            ' "+" And Not dangerous) Or Igrok = "0". When Igrok
                                                                                                                            ' is neither "+" nor "0", no move is ever stored.
                                                                                                                            ' And and Or do not short-circuit, so every f2 call
                                                                                                                            ' here runs even when the result is already decided.
                                                                                                                            If f2.fCourseIsResolved_2(i2, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i2) Or Igrok = "0") Then
                                                                                                                                ' Exit Sub stops at the first combination that
                                                                                                                                ' passes. When several qualify, the order of rows in
                                                                                                                                ' the tables decides which cell is chosen.
                                                                                                                                vPozicIgrok = i2
                                                                                                                                ' This method sets vFlag3 only to 1 and never to 0,
                                                                                                                                ' so a value left by earlier code survives a call
                                                                                                                                ' that finds nothing. vPozicIgrok is written only
                                                                                                                                ' together with it.
                                                                                                                                vFlag3 = 1 : Exit Sub
                                                                                                                            End If
                                                                                                                        End If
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
                            End If
                        Next
                    End If
                Next
            End If
        End If

        ' This block mirrors the n = 2 block step for step. It uses the Protivnik tables, with
        ' fAdvantage_prize_4Z_2 where that block uses fAdvantage_loss_2 and fAdvantage_prize_4Z
        ' where it uses fAdvantage_loss. A change to one block has no effect on the other.
        If n = 1 Then
            ' n is passed by value and never changed in the method, so at most one of the two
            ' blocks runs per call. This test is constant, so the search always runs when n is 1.
            If True Then
                ' Rows 0 to vNumPozicProtivnik15 - 1 of the Protivnik table 15 are read. A count
                ' of 0 skips the block, and a count larger than the array's rows fails on the
                ' first out-of-range index.
                For i1 As Integer = 0 To vNumPozicProtivnik15 - 1
                    Dim i2 As Integer = vPozicProtivnik15(i1, 0)
                    Dim i3 As Integer = vPozicProtivnik15(i1, 1)
                    Dim i4 As Integer = vPozicProtivnik15(i1, 2)
                    Dim i5 As Integer = vPozicProtivnik15(i1, 6)
                    Dim i6 As Integer = vPozicProtivnik15(i1, 7)
                    ' As in the other block, i2 is the candidate cell and i3 and i4 are the keys
                    ' for row i17. i7 is the column 3 value that every later pair and column 3
                    ' must differ from.
                    Dim i7 As Integer = vPozicProtivnik15(i1, 3)

                    ' A row where either column 6 or column 7 returns True from
                    ' fAdvantage_prize_4Z_2 is dropped along with all of its deeper scans. Both
                    ' calls run regardless.
                    If Not f2.fAdvantage_prize_4Z_2(i5) And Not f2.fAdvantage_prize_4Z_2(i6) Then

                        ' Only rows of the Protivnik table 27 keyed on i2 are paired with the
                        ' outer row. Their columns 3 and 4 form the first pair.
                        For i8 As Integer = 0 To vNumPozicProtivnik27 - 1
                            g1 = vPozicProtivnik27(i8, 0)

                            If g1 = i2 Then
                                Dim i21 As Integer = vPozicProtivnik27(i8, 0)
                                Dim i22 As Integer = vPozicProtivnik27(i8, 1)
                                Dim i23 As Integer = vPozicProtivnik27(i8, 2)
                                Dim i9 As Integer = vPozicProtivnik27(i8, 3)
                                Dim i10 As Integer = vPozicProtivnik27(i8, 4)

                                ' Both i9 and i10 must differ from i7, and both comparisons are
                                ' always evaluated.
                                If (i9 <> i7) And (i10 <> i7) Then
                                    ' This second pass over the same table looks for another row
                                    ' keyed on i2. Its pair must differ from row i8's pair in both
                                    ' orders and must also avoid i7.
                                    For i11 As Integer = 0 To vNumPozicProtivnik27 - 1
                                        g1 = vPozicProtivnik27(i11, 0)

                                        If g1 = i2 Then
                                            Dim i24 As Integer = vPozicProtivnik27(i11, 0)
                                            Dim i25 As Integer = vPozicProtivnik27(i11, 1)
                                            Dim i26 As Integer = vPozicProtivnik27(i11, 2)
                                            Dim i12 As Integer = vPozicProtivnik27(i11, 3)
                                            Dim i13 As Integer = vPozicProtivnik27(i11, 4)

                                            If (i12 = i9 And i13 = i10) Or (i12 = i10 And i13 = i9) Then

                                            ElseIf (i12 <> i7) And (i13 <> i7) Then
                                                ' Row i14 must be keyed on i22 or i23, a cell of row
                                                ' i8, just as in the Igrok block.
                                                For i14 As Integer = 0 To vNumPozicProtivnik27 - 1
                                                    g1 = vPozicProtivnik27(i14, 0)

                                                    If g1 = i22 Or g1 = i23 Then
                                                        Dim i27 As Integer = vPozicProtivnik27(i14, 0)
                                                        Dim i28 As Integer = vPozicProtivnik27(i14, 1)
                                                        Dim i29 As Integer = vPozicProtivnik27(i14, 2)
                                                        Dim i15 As Integer = vPozicProtivnik27(i14, 3)
                                                        Dim i16 As Integer = vPozicProtivnik27(i14, 4)

                                                        ' Example: a row i14 with pair (10, 6) is dropped
                                                        ' when row i8 has (6, 10), because the second term
                                                        ' matches.
                                                        If (i15 = i9 And i16 = i10) Or (i15 = i10 And i16 = i9) Or (i15 = i12 And i16 = i13) Or (i15 = i13 And i16 = i12) Or (i15 = i12 And i16 = i13) Or (i15 = i13 And i16 = i12) Then

                                                        ElseIf (i15 <> i7) And (i16 <> i7) Then

                                                            ' Example: with i22 = 31, i23 = 18 and row i14 keyed
                                                            ' on 31, a becomes 1 and g2 = 18.
                                                            a = 0
                                                            If a = 0 Then If g1 = i22 Then g2 = i23 : a = 1
                                                            If a = 0 Then If g1 = i23 Then g2 = i22 : a = 1
                                                            If a = 1 Then
                                                                ' g2 must return False from fAdvantage_prize_4Z
                                                                ' before the Protivnik table 15 is scanned again.
                                                                If Not f2.fAdvantage_prize_4Z(g2) Then
                                                                    ' Row i17 must be keyed on i3 or i4. g1 is
                                                                    ' overwritten here after g2 has already been taken.
                                                                    For i17 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                        g1 = vPozicProtivnik15(i17, 0)

                                                                        If g1 = i3 Or g1 = i4 Then
                                                                            Dim i30 As Integer = vPozicProtivnik15(i17, 0)
                                                                            Dim i31 As Integer = vPozicProtivnik15(i17, 1)
                                                                            Dim i32 As Integer = vPozicProtivnik15(i17, 2)
                                                                            Dim i18 As Integer = vPozicProtivnik15(i17, 6)
                                                                            Dim i19 As Integer = vPozicProtivnik15(i17, 7)
                                                                            Dim i20 As Integer = vPozicProtivnik15(i17, 3)

                                                                            ' Every term is evaluated, including both f2 calls,
                                                                            ' even when i20 already equals one of the seven
                                                                            ' earlier values.
                                                                            If (i20 <> i7) And (i20 <> i9) And (i20 <> i10) And (i20 <> i12) And (i20 <> i13) And (i20 <> i15) And (i20 <> i16) And Not f2.fAdvantage_prize_4Z_2(i18) And Not f2.fAdvantage_prize_4Z_2(i19) Then

                                                                                b = 0
                                                                                ' g1 still holds the key of row i17, so b becomes 1
                                                                                ' and g3 is the other of i3 and i4.
                                                                                If b = 0 Then If g1 = i3 Then g3 = i4 : b = 1
                                                                                If b = 0 Then If g1 = i4 Then g3 = i3 : b = 1
                                                                                If b = 1 Then
                                                                                    ' g3 goes to fAdvantage_prize_4Z_2, the same form
                                                                                    ' used for columns 6 and 7 in this block.
                                                                                    If Not f2.fAdvantage_prize_4Z_2(g3) Then
                                                                                        For i33 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                                            g1 = vPozicProtivnik15(i33, 0)

                                                                                            ' Row i33 must be keyed on i31 or i32, a cell of row
                                                                                            ' i17.
                                                                                            If g1 = i31 Or g1 = i32 Then
                                                                                                Dim i34 As Integer = vPozicProtivnik15(i33, 0)
                                                                                                Dim i35 As Integer = vPozicProtivnik15(i33, 1)
                                                                                                Dim i36 As Integer = vPozicProtivnik15(i33, 2)
                                                                                                Dim i37 As Integer = vPozicProtivnik15(i33, 6)
                                                                                                Dim i39 As Integer = vPozicProtivnik15(i33, 7)
                                                                                                Dim i38 As Integer = vPozicProtivnik15(i33, 3)
                                                                                                ' As in the Igrok block, i38 is compared only with
                                                                                                ' i7, i9, i10 and i20. Columns 6 and 7 of row i33 go
                                                                                                ' to fAdvantage_prize_4Z rather than the _2 form.
                                                                                                If (i38 <> i7) And (i38 <> i9) And (i38 <> i10) And (i38 <> i20) And Not f2.fAdvantage_prize_4Z(i37) And Not f2.fAdvantage_prize_4Z(i39) Then

                                                                                                    c = 0
                                                                                                    ' Example: with i31 = 6, i32 = 11 and row i33 keyed
                                                                                                    ' on 6, g4 = 11.
                                                                                                    If c = 0 Then If g1 = i31 Then g4 = i32 : c = 1
                                                                                                    If c = 0 Then If g1 = i32 Then g4 = i31 : c = 1
                                                                                                    If c = 1 Then
                                                                                                        If Not f2.fAdvantage_prize_4Z(g4) Then
                                                                                                            d = 0
                                                                                                            ' If neither i28 nor i29 equals i30, d stays 0 and
                                                                                                            ' this row i33 adds nothing.
                                                                                                            If d = 0 Then If i28 = i30 Then g5 = i29 : d = 1
                                                                                                            If d = 0 Then If i29 = i30 Then g5 = i28 : d = 1
                                                                                                            If d = 1 Then
                                                                                                                If Not f2.fAdvantage_prize_4Z(g5) Then
                                                                                                                    e = 0
                                                                                                                    ' Example: with i25 = 9, i26 = 2, i35 = 5 and i36 =
                                                                                                                    ' 9, the first two tests fail and the third gives g6
                                                                                                                    ' = 2 and g7 = 5.
                                                                                                                    If e = 0 Then If i35 = i25 Then g6 = i26 : g7 = i36 : e = 1
                                                                                                                    If e = 0 Then If i35 = i26 Then g6 = i25 : g7 = i36 : e = 1
                                                                                                                    If e = 0 Then If i36 = i25 Then g6 = i26 : g7 = i35 : e = 1
                                                                                                                    If e = 0 Then If i36 = i26 Then g6 = i25 : g7 = i35 : e = 1
                                                                                                                    If e = 1 Then
                                                                                                                        ' Both g6 and g7 must return False from
                                                                                                                        ' fAdvantage_prize_4Z, and both calls run.
                                                                                                                        If Not f2.fAdvantage_prize_4Z(g6) And Not f2.fAdvantage_prize_4Z(g7) Then
                                                                                                                            ' Unlike the n = 2 block, this one also requires
                                                                                                                            ' fCourseIsResolved_2(i2, 2). The cell found in the
                                                                                                                            ' opponent's tables is still written to vPozicIgrok,
                                                                                                                            ' just as in the n = 2 block.
                                                                                                                            If f2.fCourseIsResolved_2(i2, n) And f2.fCourseIsResolved_2(i2, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i2) Or Igrok = "0") Then
                                                                                                                                ' As in the Igrok block, only the first passing
                                                                                                                                ' combination is stored, and vFlag3 is never cleared
                                                                                                                                ' in this method.
                                                                                                                                vPozicIgrok = i2
                                                                                                                                vFlag3 = 1 : Exit Sub
                                                                                                                            End If
                                                                                                                        End If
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
                            End If
                        Next
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Searches the opponent's tables 20, 30, 27 and 24 for a chain ending at cell i1, and stores
    ''' i1 as the move. Unlike fCombo158, it checks neither Igrok nor fCheck_DangerousCagesAtDagger,
    ''' only fCourseIsResolved_2(i1, 2).
    ''' </summary>
    Private Sub fProtection_14Z_14_13Z_Plus_13Z_23Z_Plus_23Z_13()
        ' Here a and c are flags, while b and d hold cells. Each one is set in the same pass
        ' before it is read, so values from earlier rows are never used.
        Dim a As Integer, b As Integer, c As Integer, d As Integer
        Dim g1 As Integer

        ' A count of 0 leaves the move and vFlag3 as they were.
        For j As Integer = 0 To vNumPozicProtivnik20 - 1
            ' i1 (column 0) is the cell that may be stored, and i2 (column 1) must fail
            ' fAdvantage_prize_4Z before any other table is read.
            Dim i1 As Integer = vPozicProtivnik20(j, 0)
            Dim i2 As Integer = vPozicProtivnik20(j, 1)
            Dim i3 As Integer = vPozicProtivnik20(j, 3)
            Dim i4 As Integer = vPozicProtivnik20(j, 4)
            Dim i5 As Integer = vPozicProtivnik20(j, 5)

            ' A row whose column 1 returns True skips the scans of tables 30, 27 and 24 entirely.
            If Not f2.fAdvantage_prize_4Z(i2) Then
                ' Table 30 acts only as a membership test on i1, and none of its columns are read.
                ' If no row has key i1, nothing below runs. Each extra matching row repeats the
                ' same search.
                For k As Integer = 0 To vNumPozicProtivnik30 - 1
                    ' g1 is shared with every inner loop. After those loops return it holds a
                    ' stale key, but the next pass of this loop sets it again before any test.
                    g1 = vPozicProtivnik30(k, 0)
                    If g1 = i1 Then
                        ' Rows of table 27 keyed on i1 supply i7 and i8, the keys that row q must
                        ' match, and the pair i9 and i10.
                        For p As Integer = 0 To vNumPozicProtivnik27 - 1
                            g1 = vPozicProtivnik27(p, 0)
                            If g1 = i1 Then
                                Dim i6 As Integer = vPozicProtivnik27(p, 0)
                                Dim i7 As Integer = vPozicProtivnik27(p, 1)
                                Dim i8 As Integer = vPozicProtivnik27(p, 2)
                                Dim i9 As Integer = vPozicProtivnik27(p, 3)
                                Dim i10 As Integer = vPozicProtivnik27(p, 4)

                                ' The test is constant, so the scan for row q always runs for each
                                ' matching row p.
                                If True Then
                                    ' Row q must be keyed on i7 or i8. Unlike fCombo158, no column
                                    ' 3 value is carried along for pairs to avoid, and the pair of
                                    ' row q is compared only with the pair of row p.
                                    For q As Integer = 0 To vNumPozicProtivnik27 - 1
                                        g1 = vPozicProtivnik27(q, 0)

                                        If g1 = i7 Or g1 = i8 Then
                                            ' i11 repeats g1, because the key test just checked
                                            ' column 0. i12 and i13 are the keys that the table 24
                                            ' row must match.
                                            Dim i11 As Integer = vPozicProtivnik27(q, 0)
                                            Dim i12 As Integer = vPozicProtivnik27(q, 1)
                                            Dim i13 As Integer = vPozicProtivnik27(q, 2)
                                            Dim i14 As Integer = vPozicProtivnik27(q, 3)
                                            Dim i15 As Integer = vPozicProtivnik27(q, 4)

                                            ' Row q is skipped when its pair equals the pair of
                                            ' row p in either order.
                                            If (i14 = i9 And i15 = i10) Or (i14 = i10 And i15 = i9) Then

                                            Else
                                                ' This test is constant, so the Else branch always
                                                ' goes on to the flag steps.
                                                If True Then
                                                    ' Because g1 equals i7 or i8, a always ends as 1.
                                                    ' Example: with i7 = 12, i8 = 25 and row q keyed on
                                                    ' 25, b = 12.
                                                    a = 0
                                                    If a = 0 Then If g1 = i7 Then b = i8 : a = 1
                                                    If a = 0 Then If g1 = i8 Then b = i7 : a = 1
                                                    If a = 1 Then
                                                        ' b, the cell of row p that row q is not keyed on,
                                                        ' must fail fAdvantage_prize_4Z before table 24 is
                                                        ' scanned.
                                                        If Not f2.fAdvantage_prize_4Z(b) Then
                                                            ' Table 24 is scanned in full for each surviving row
                                                            ' q. The work therefore grows with the product of
                                                            ' the counts of tables 20 and 30, the square of the
                                                            ' count of table 27, and the count of table 24.
                                                            For s As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                g1 = vPozicProtivnik24(s, 0)
                                                                ' Row s of table 24 must be keyed on i12 or i13. Its
                                                                ' columns 2 and 3 form the pair tested below, while
                                                                ' columns 1, 4 and 5 must all fail
                                                                ' fAdvantage_prize_4Z.
                                                                If g1 = i12 Or g1 = i13 Then
                                                                    ' The reads do not follow column order. i16 is
                                                                    ' column 1, i17 and i18 are columns 4 and 5, i19 and
                                                                    ' i20 are columns 2 and 3, and i21 repeats the key
                                                                    ' g1.
                                                                    Dim i16 As Integer = vPozicProtivnik24(s, 1)
                                                                    Dim i17 As Integer = vPozicProtivnik24(s, 4)
                                                                    Dim i18 As Integer = vPozicProtivnik24(s, 5)
                                                                    Dim i19 As Integer = vPozicProtivnik24(s, 2)
                                                                    Dim i20 As Integer = vPozicProtivnik24(s, 3)
                                                                    Dim i21 As Integer = vPozicProtivnik24(s, 0)

                                                                    ' The pair of row s must not repeat (i9, i10) or
                                                                    ' (i14, i15) in either order.
                                                                    If (i19 = i9 And i20 = i10) Or (i19 = i10 And i20 = i9) Or (i19 = i14 And i20 = i15) Or (i19 = i15 And i20 = i14) Or (i19 = i14 And i20 = i15) Or (i19 = i15 And i20 = i14) Then

                                                                    ElseIf Not f2.fAdvantage_prize_4Z(i16) And Not f2.fAdvantage_prize_4Z(i17) And Not f2.fAdvantage_prize_4Z(i18) Then

                                                                        ' Example: with i12 = 40, i13 = 7 and row s keyed on
                                                                        ' 7, the first test fails and the second gives d =
                                                                        ' 40.
                                                                        c = 0
                                                                        ' g1 holds the key of row s, which is i12 or i13, so
                                                                        ' c is 1 and d is the other cell.
                                                                        If c = 0 Then If g1 = i12 Then d = i13 : c = 1
                                                                        If c = 0 Then If g1 = i13 Then d = i12 : c = 1
                                                                        If c = 1 Then
                                                                            ' d, the cell of row q that row s is not keyed on,
                                                                            ' is the last cell checked before the side test.
                                                                            If Not f2.fAdvantage_prize_4Z(d) Then
                                                                                ' The side code 2 is fixed here, whereas fCombo158
                                                                                ' passes n.
                                                                                If f2.fCourseIsResolved_2(i1, 2) Then
                                                                                    ' Only the first passing combination is stored, so
                                                                                    ' the row order of tables 20, 30, 27 and 24 decides
                                                                                    ' which i1 is chosen. As in fCombo158, vFlag3 is
                                                                                    ' never reset to 0 in this method.
                                                                                    vPozicIgrok = i1
                                                                                    vFlag3 = 1 : Exit Sub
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
                Next
            End If
        Next

    End Sub


End Class
