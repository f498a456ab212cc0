' Two search routines scan the position tables held in myGlobalData for the first candidate that
' passes a chain of cross-table matches. On success they store its column-0 value in
' myGlobalData.vPozicIgrok, set vFlag3 to 1 and return. The argument n picks the table family: 2
' uses the vPozicIgrok20/27/15 tables with fAdvantage_loss checks, 1 uses the
' vPozicProtivnik20/27/15 tables with fAdvantage_prize_4Z checks, and any other value does
' nothing. Both nest four loops: a table-20 row, then two rows keyed by its column 0, then a row
' keyed by column 1 or 2 of the first of those.
Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for a table-20 row whose column 0 (i1) heads a table-27 row j and a table-15 row m. A
    ''' second table-27 row k must start at row j's column 1 or 2, carry a columns-3/4 pair
    ''' different from row j's, keep row m's column 3 out of that pair, and share a column-1/2 value
    ''' with row m. Loop nesting fixes precedence: the earliest table-20 row wins, then j, m and k
    ''' in array order. When no candidate passes, vPozicIgrok and vFlag3 are left as they were.
    ''' </summary>
    Private Sub fCombo145(ByVal n As Integer)
        ' v34 receives the endpoint of row j (column 1 or 2) that row k did not start from; v35
        ' marks whether the shared-value match between rows m and k has been found, with 0 meaning
        ' not yet.
        Dim v34 As Integer
        Dim v35 As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim i5 As Integer
        Dim i6 As Integer
        Dim i7 As Integer
        Dim i8 As Integer
        Dim i9 As Integer
        Dim i10 As Integer
        Dim i11 As Integer
        Dim i12 As Integer
        Dim i13 As Integer
        Dim i14 As Integer
        Dim i15 As Integer
        Dim i16 As Integer
        Dim i17 As Integer
        Dim i18 As Integer
        Dim i19 As Integer
        Dim i20 As Integer
        Dim i21 As Integer
        Dim i22 As Integer
        Dim i23 As Integer
        Dim i24 As Integer
        ' i25 holds the combined final test for a candidate. Every iN local is overwritten from
        ' the tables before it is read within a candidate, so values left from an earlier row
        ' never reach a test.
        Dim i25 As Boolean
        ' v marks whether v34 has been chosen; it is an Integer, so the later v = False stores 0.
        Dim v As Integer
        ' For n = 2 the vPozicIgrok tables are searched. The n = 1 block below mirrors it over the
        ' vPozicProtivnik tables, and because the blocks test different values of n, at most one
        ' of them runs per call.
        If n = 2 Then
            ' vNumPozicIgrok20 is the number of live rows. With 0 the body never runs (For 0 To
            ' -1), and the count must not exceed the array's first dimension or the indexing
            ' throws IndexOutOfRangeException. Columns 0 and 1 give the key i1 and the value i2
            ' that the filters use.
            For i As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                i1 = myGlobalData.vPozicIgrok20(i, 0)
                i2 = myGlobalData.vPozicIgrok20(i, 1)
                i6 = myGlobalData.vPozicIgrok20(i, 3)
                i7 = myGlobalData.vPozicIgrok20(i, 4)
                i8 = myGlobalData.vPozicIgrok20(i, 5)
                ' The row is considered only if fPosRoundPos(i1, i2) is true and
                ' fAdvantage_loss(i2) is false. VB's And on Booleans does not short-circuit, so
                ' both calls run for every row even when the first already fails.
                If myGlobalData.f2.fPosRoundPos(i1, i2) And (Not myGlobalData.f2.fAdvantage_loss(i2)) Then
                    ' Each table-27 row whose column 0 equals i1 becomes row j. Its columns 1 and
                    ' 2 (i5, i9) are the keys for the later scan of table 27, and its columns 3
                    ' and 4 (i12, i13) form the pair that later rows must not repeat.
                    For j As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        i3 = myGlobalData.vPozicIgrok27(j, 0)

                        ' A Select Case with a single Case value is an equality test on i3. Each
                        ' nested loop overwrites the shared i3, which does not disturb the outer
                        ' loops because each one reloads it at the top of its iteration before
                        ' comparing.
                        Select Case i3
                            Case i1
                                i4 = myGlobalData.vPozicIgrok27(j, 0)
                                i5 = myGlobalData.vPozicIgrok27(j, 1)
                                i9 = myGlobalData.vPozicIgrok27(j, 2)
                                i12 = myGlobalData.vPozicIgrok27(j, 3)
                                i13 = myGlobalData.vPozicIgrok27(j, 4)
                                ' If True always enters; the block only groups the loop that
                                ' follows.
                                If True Then
                                    ' Row m is each table-15 row keyed by the same i1. Its columns
                                    ' 1 and 2 (i11, i14) are matched against row k later, and its
                                    ' column 3 (i20) must stay out of every pair tested
                                    ' afterwards.
                                    For m As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        i3 = myGlobalData.vPozicIgrok15(m, 0)

                                        Select Case i3
                                            Case i1
                                                i10 = myGlobalData.vPozicIgrok15(m, 0)
                                                i11 = myGlobalData.vPozicIgrok15(m, 1)
                                                i14 = myGlobalData.vPozicIgrok15(m, 2)
                                                i17 = myGlobalData.vPozicIgrok15(m, 6)
                                                i18 = myGlobalData.vPozicIgrok15(m, 7)
                                                i20 = myGlobalData.vPozicIgrok15(m, 3)
                                                ' Row m is dropped when its column 3 equals either
                                                ' member of row j's pair. For example, i12 = 4 and
                                                ' i13 = 9 reject i20 = 4 or 9 and accept i20 = 6.
                                                If (i20 <> i12) And (i20 <> i13) Then
                                                    ' Row k comes from a second scan of table 27 for
                                                    ' rows that start at either endpoint of row j. Row j
                                                    ' itself qualifies when i1 equals i5 or i9, but the
                                                    ' pair test below then rejects it, because its
                                                    ' columns 3/4 are exactly i12 and i13.
                                                    For k As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                        i3 = myGlobalData.vPozicIgrok27(k, 0)

                                                        Select Case i3
                                                            ' A Case list matches if i3 equals any listed value,
                                                            ' so this arm runs when row k begins at i5 or at i9.
                                                            ' If i5 = i9, it still runs only once per row.
                                                            Case i5, i9
                                                                i15 = myGlobalData.vPozicIgrok27(k, 0)
                                                                i16 = myGlobalData.vPozicIgrok27(k, 1)
                                                                i19 = myGlobalData.vPozicIgrok27(k, 2)
                                                                i21 = myGlobalData.vPozicIgrok27(k, 3)
                                                                i22 = myGlobalData.vPozicIgrok27(k, 4)
                                                                ' Rows k whose columns 3/4 carry the same unordered
                                                                ' pair as row j are skipped through the empty Then
                                                                ' branch. With i12 = 4 and i13 = 9, both (4, 9) and
                                                                ' (9, 4) are skipped, while (4, 7) goes on.
                                                                If (i21 = i12 And i22 = i13) Or (i21 = i13 And i22 = i12) Then

                                                                Else
                                                                    ' Row k must also keep row m's column-3 value out of
                                                                    ' its own pair: with i20 = 6, the pairs (6, 2) or
                                                                    ' (3, 6) end this candidate.
                                                                    If (Not (i21 = i20) And Not (i22 = i20)) Then
                                                                        ' False converts to 0 in an Integer, so this resets
                                                                        ' the marker before the endpoint is chosen.
                                                                        v = False
                                                                        If v = 0 Then
                                                                            ' v34 becomes row j's other endpoint, the one row k
                                                                            ' did not start from. For example, i5 = 10, i9 = 17
                                                                            ' and row k beginning at 17 give v34 = 10. If i5 and
                                                                            ' i9 are equal, this first test wins and v34 is that
                                                                            ' same value.
                                                                            If i3 = i5 Then
                                                                                v34 = i9
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If i3 = i9 Then
                                                                                v34 = i5
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        ' The Case arm only admits an i3 equal to i5 or i9,
                                                                        ' so one of the two tests above always sets v to 1,
                                                                        ' and this condition holds on every pass through the
                                                                        ' branch.
                                                                        If v = 1 Then
                                                                            ' For the candidate to proceed, both
                                                                            ' fAdvantage_loss(v34) and fCheck_3Z(v34, i2, n)
                                                                            ' must return False. fCheck_3Z also receives the
                                                                            ' table-20 value i2 and n, and both calls are always
                                                                            ' evaluated.
                                                                            If (Not myGlobalData.f2.fAdvantage_loss(v34)) And (Not myGlobalData.f2.fCheck_3Z(v34, i2, n)) Then
                                                                                ' The next four tests look for a value shared
                                                                                ' between row m's columns 1/2 (i11, i14) and row k's
                                                                                ' columns 1/2 (i16, i19). On the first hit, i23
                                                                                ' becomes row m's other value and i24 becomes row
                                                                                ' k's other value. The v35 marker stops later tests
                                                                                ' from overwriting them, so the order i16=i11,
                                                                                ' i16=i14, i19=i11, i19=i14 decides ties.
                                                                                v35 = False
                                                                                If v35 = 0 Then
                                                                                    If i16 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    ' For example, i11 = 5, i14 = 8, i16 = 8 and i19 =
                                                                                    ' 12 miss the first test and hit this one, giving
                                                                                    ' i23 = 5 and i24 = 12.
                                                                                    If i16 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    ' These last two cases match on row k's column 2
                                                                                    ' instead, so row k's column 1 (i16) becomes its
                                                                                    ' leftover value i24.
                                                                                    If i19 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i19 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                ' If the two rows share no value, v35 is still 0 and
                                                                                ' the candidate is dropped without any further
                                                                                ' calls.
                                                                                If v35 = 1 Then
                                                                                    ' fAdvantage_loss must return False for row k's
                                                                                    ' leftover value i24 before the final test is made.
                                                                                    If (Not myGlobalData.f2.fAdvantage_loss(i24)) Then
                                                                                        ' i25 requires fCourseIsResolved_2(i1, n) to be
                                                                                        ' true, together with one of two conditions:
                                                                                        ' myGlobalData.Igrok equal to "+" with
                                                                                        ' fCheck_DangerousCagesAtDagger(i1) false, or Igrok
                                                                                        ' equal to "0". Any other Igrok value makes i25
                                                                                        ' False.
                                                                                        i25 = myGlobalData.f2.fCourseIsResolved_2(i1, n) And (((myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i1))) Or (myGlobalData.Igrok = "0"))
                                                                                        ' On success, the key i1 is published in
                                                                                        ' myGlobalData.vPozicIgrok and vFlag3 is set to 1.
                                                                                        ' Exit Sub then leaves every loop at once, so the
                                                                                        ' first passing combination in scan order is the
                                                                                        ' result and later rows are never examined.
                                                                                        If i25 Then myGlobalData.vPozicIgrok = i1 : vFlag3 = 1 : Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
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
        ' The n = 1 block repeats the search over the vPozicProtivnik tables. It uses
        ' fAdvantage_prize_4Z in place of fAdvantage_loss and adds fCourseIsResolved_2(i1, 2) to
        ' the final test, yet it still writes its result to vPozicIgrok.
        If n = 1 Then
            For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                i1 = myGlobalData.vPozicProtivnik20(i, 0)
                i2 = myGlobalData.vPozicProtivnik20(i, 1)
                i6 = myGlobalData.vPozicProtivnik20(i, 3)
                i7 = myGlobalData.vPozicProtivnik20(i, 4)
                i8 = myGlobalData.vPozicProtivnik20(i, 5)
                ' This is the same row filter as the n = 2 block, except that the exclusion uses
                ' fAdvantage_prize_4Z(i2); both calls are evaluated for every row.
                If myGlobalData.f2.fPosRoundPos(i1, i2) And (Not myGlobalData.f2.fAdvantage_prize_4Z(i2)) Then
                    For j As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        i3 = myGlobalData.vPozicProtivnik27(j, 0)

                        Select Case i3
                            Case i1
                                i4 = myGlobalData.vPozicProtivnik27(j, 0)
                                i5 = myGlobalData.vPozicProtivnik27(j, 1)
                                i9 = myGlobalData.vPozicProtivnik27(j, 2)
                                i12 = myGlobalData.vPozicProtivnik27(j, 3)
                                i13 = myGlobalData.vPozicProtivnik27(j, 4)
                                If True Then
                                    ' Row m for n = 1 comes from vPozicProtivnik15, keyed by i1
                                    ' and bounded by vNumPozicProtivnik15 in the same way as the n
                                    ' = 2 counts.
                                    For m As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        i3 = myGlobalData.vPozicProtivnik15(m, 0)

                                        Select Case i3
                                            Case i1
                                                i10 = myGlobalData.vPozicProtivnik15(m, 0)
                                                i11 = myGlobalData.vPozicProtivnik15(m, 1)
                                                i14 = myGlobalData.vPozicProtivnik15(m, 2)
                                                i17 = myGlobalData.vPozicProtivnik15(m, 6)
                                                i18 = myGlobalData.vPozicProtivnik15(m, 7)
                                                i20 = myGlobalData.vPozicProtivnik15(m, 3)
                                                If (i20 <> i12) And (i20 <> i13) Then
                                                    For k As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                        i3 = myGlobalData.vPozicProtivnik27(k, 0)

                                                        Select Case i3
                                                            Case i5, i9
                                                                i15 = myGlobalData.vPozicProtivnik27(k, 0)
                                                                i16 = myGlobalData.vPozicProtivnik27(k, 1)
                                                                i19 = myGlobalData.vPozicProtivnik27(k, 2)
                                                                i21 = myGlobalData.vPozicProtivnik27(k, 3)
                                                                i22 = myGlobalData.vPozicProtivnik27(k, 4)
                                                                ' The unordered-pair test here and the i20 test
                                                                ' below match the n = 2 block exactly, so any change
                                                                ' to the matching rules in one block needs the same
                                                                ' change in the other.
                                                                If (i21 = i12 And i22 = i13) Or (i21 = i13 And i22 = i12) Then

                                                                Else
                                                                    If (Not (i21 = i20) And Not (i22 = i20)) Then
                                                                        v = False
                                                                        If v = 0 Then
                                                                            If i3 = i5 Then
                                                                                v34 = i9
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If i3 = i9 Then
                                                                                v34 = i5
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 1 Then
                                                                            ' fCheck_3Z is passed n, which is 1 in this block,
                                                                            ' alongside the same v34 and i2 arguments.
                                                                            If (Not myGlobalData.f2.fAdvantage_prize_4Z(v34)) And (Not myGlobalData.f2.fCheck_3Z(v34, i2, n)) Then
                                                                                v35 = False
                                                                                If v35 = 0 Then
                                                                                    If i16 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i16 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i19 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i19 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 1 Then
                                                                                    ' As in the n = 2 block, row k's leftover value i24
                                                                                    ' is the one tested, here with fAdvantage_prize_4Z.
                                                                                    If (Not myGlobalData.f2.fAdvantage_prize_4Z(i24)) Then
                                                                                        ' Unlike the n = 2 block, i25 needs
                                                                                        ' fCourseIsResolved_2 to hold for i1 with both n (1)
                                                                                        ' and 2, and only then applies the same Igrok test.
                                                                                        i25 = myGlobalData.f2.fCourseIsResolved_2(i1, n) And myGlobalData.f2.fCourseIsResolved_2(i1, 2) And (((myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i1))) Or (myGlobalData.Igrok = "0"))
                                                                                        ' The result goes to vPozicIgrok, the same field the
                                                                                        ' n = 2 block writes, together with vFlag3 = 1 and
                                                                                        ' an immediate return.
                                                                                        If i25 Then myGlobalData.vPozicIgrok = i1 : vFlag3 = 1 : Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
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
    End Sub
    ''' <summary>
    ''' Has the same output contract as fCombo145, but the chain differs. The table-20 row is
    ''' filtered only by fAdvantage_loss_2 (or fAdvantage_prize_4Z_2), row m is a second table-27
    ''' row on i1 whose pair differs from row j's, and row k is a table-15 row starting at row j's
    ''' column 1 or 2. Row k's column 3 must avoid all four pair values, columns 6 and 7 get the
    ''' advantage check, both leftover values i23 and i24 are tested, and no fCheck_3Z call is made.
    ''' </summary>
    Private Sub fCombo144(ByVal n As Integer)
        Dim v34 As Integer
        Dim v35 As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim i5 As Integer
        Dim i6 As Integer
        Dim i7 As Integer
        Dim i8 As Integer
        Dim i9 As Integer
        Dim i10 As Integer
        Dim i11 As Integer
        Dim i12 As Integer
        Dim i13 As Integer
        Dim i14 As Integer
        Dim i15 As Integer
        Dim i16 As Integer
        Dim i17 As Integer
        Dim i18 As Integer
        Dim i19 As Integer
        Dim i20 As Integer
        Dim i21 As Integer
        Dim i22 As Integer
        Dim i23 As Integer
        Dim i24 As Integer
        Dim i25 As Boolean
        Dim v As Integer
        If n = 2 Then
            For i As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                i1 = myGlobalData.vPozicIgrok20(i, 0)
                i2 = myGlobalData.vPozicIgrok20(i, 1)
                i6 = myGlobalData.vPozicIgrok20(i, 3)
                i7 = myGlobalData.vPozicIgrok20(i, 4)
                i8 = myGlobalData.vPozicIgrok20(i, 5)
                ' There is no fPosRoundPos test here; the only gate on a table-20 row is that
                ' fAdvantage_loss_2(i2) returns False.
                If (Not myGlobalData.f2.fAdvantage_loss_2(i2)) Then
                    For j As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        i3 = myGlobalData.vPozicIgrok27(j, 0)

                        Select Case i3
                            Case i1
                                i4 = myGlobalData.vPozicIgrok27(j, 0)
                                i5 = myGlobalData.vPozicIgrok27(j, 1)
                                i9 = myGlobalData.vPozicIgrok27(j, 2)
                                i12 = myGlobalData.vPozicIgrok27(j, 3)
                                i13 = myGlobalData.vPozicIgrok27(j, 4)
                                If True Then
                                    ' Row m comes from table 27 again, not from table 15, so rows
                                    ' j and m are two table-27 rows that share column 0 = i1.
                                    For m As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                        i3 = myGlobalData.vPozicIgrok27(m, 0)

                                        Select Case i3
                                            Case i1
                                                i10 = myGlobalData.vPozicIgrok27(m, 0)
                                                i11 = myGlobalData.vPozicIgrok27(m, 1)
                                                i14 = myGlobalData.vPozicIgrok27(m, 2)
                                                i21 = myGlobalData.vPozicIgrok27(m, 3)
                                                i22 = myGlobalData.vPozicIgrok27(m, 4)
                                                ' When m reaches row j itself, its columns 3/4 equal
                                                ' i12 and i13, so the empty Then branch skips it.
                                                ' Row m is therefore a row whose pair differs from
                                                ' row j's as an unordered set, and duplicate rows
                                                ' carrying the same pair are skipped as well.
                                                If (i21 = i12 And i22 = i13) Or (i21 = i13 And i22 = i12) Then

                                                Else
                                                    If True Then
                                                        ' Row k is a table-15 row whose column 0 is row j's
                                                        ' column 1 or 2. Its columns 1/2 become i16/i19 for
                                                        ' the shared-value match, column 3 becomes i20, and
                                                        ' columns 6/7 become i17/i18.
                                                        For k As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                            i3 = myGlobalData.vPozicIgrok15(k, 0)

                                                            Select Case i3
                                                                Case i5, i9
                                                                    i15 = myGlobalData.vPozicIgrok15(k, 0)
                                                                    i16 = myGlobalData.vPozicIgrok15(k, 1)
                                                                    i19 = myGlobalData.vPozicIgrok15(k, 2)
                                                                    i17 = myGlobalData.vPozicIgrok15(k, 6)
                                                                    i18 = myGlobalData.vPozicIgrok15(k, 7)
                                                                    i20 = myGlobalData.vPozicIgrok15(k, 3)
                                                                    ' Row k is kept only when its column 3 differs from
                                                                    ' all four values i12, i13, i21 and i22, and
                                                                    ' fAdvantage_loss returns False for both i17 and
                                                                    ' i18. For example, pairs (4, 9) and (4, 7) reject
                                                                    ' i20 = 4, 7 or 9. Both fAdvantage_loss calls run
                                                                    ' even when a comparison has already failed.
                                                                    If (Not (i20 = i12)) And (Not (i20 = i13)) And (Not (i20 = i21)) And (Not (i20 = i22)) And (Not myGlobalData.f2.fAdvantage_loss(i17)) And (Not myGlobalData.f2.fAdvantage_loss(i18)) Then
                                                                        v = False
                                                                        If v = 0 Then
                                                                            If i3 = i5 Then
                                                                                v34 = i9
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If i3 = i9 Then
                                                                                v34 = i5
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 1 Then
                                                                            ' Only fAdvantage_loss gates the other endpoint v34
                                                                            ' here; this method never calls fCheck_3Z.
                                                                            If (Not myGlobalData.f2.fAdvantage_loss(v34)) Then
                                                                                ' This is the same first-hit pairing as in
                                                                                ' fCombo145, but with the tables' roles swapped:
                                                                                ' i11/i14 now come from the second table-27 row m,
                                                                                ' and i16/i19 come from the table-15 row k.
                                                                                v35 = False
                                                                                If v35 = 0 Then
                                                                                    If i16 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i16 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i19 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i19 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 1 Then
                                                                                    ' fAdvantage_loss must return False for both
                                                                                    ' leftover values. With i11 = 5, i14 = 8, i16 = 8
                                                                                    ' and i19 = 12, the calls are made for 5 (i23) and
                                                                                    ' 12 (i24).
                                                                                    If (Not myGlobalData.f2.fAdvantage_loss(i23)) And (Not myGlobalData.f2.fAdvantage_loss(i24)) Then
                                                                                        i25 = myGlobalData.f2.fCourseIsResolved_2(i1, n) And (((myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i1))) Or (myGlobalData.Igrok = "0"))
                                                                                        ' The final test and success path match fCombo145's
                                                                                        ' n = 2 block: the first passing candidate writes i1
                                                                                        ' to vPozicIgrok, sets vFlag3 to 1 and exits all
                                                                                        ' loops.
                                                                                        If i25 Then myGlobalData.vPozicIgrok = i1 : vFlag3 = 1 : Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
        ' The n = 1 block mirrors the n = 2 block over the vPozicProtivnik tables. It swaps every
        ' fAdvantage_loss call for fAdvantage_prize_4Z, uses fAdvantage_prize_4Z_2 as the row
        ' filter, and adds fCourseIsResolved_2(i1, 2) to the final test.
        If n = 1 Then
            For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                i1 = myGlobalData.vPozicProtivnik20(i, 0)
                i2 = myGlobalData.vPozicProtivnik20(i, 1)
                i6 = myGlobalData.vPozicProtivnik20(i, 3)
                i7 = myGlobalData.vPozicProtivnik20(i, 4)
                i8 = myGlobalData.vPozicProtivnik20(i, 5)
                If (Not myGlobalData.f2.fAdvantage_prize_4Z_2(i2)) Then
                    For j As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        i3 = myGlobalData.vPozicProtivnik27(j, 0)

                        Select Case i3
                            Case i1
                                i4 = myGlobalData.vPozicProtivnik27(j, 0)
                                i5 = myGlobalData.vPozicProtivnik27(j, 1)
                                i9 = myGlobalData.vPozicProtivnik27(j, 2)
                                i12 = myGlobalData.vPozicProtivnik27(j, 3)
                                i13 = myGlobalData.vPozicProtivnik27(j, 4)
                                If True Then
                                    For m As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                        i3 = myGlobalData.vPozicProtivnik27(m, 0)

                                        Select Case i3
                                            Case i1
                                                i10 = myGlobalData.vPozicProtivnik27(m, 0)
                                                i11 = myGlobalData.vPozicProtivnik27(m, 1)
                                                i14 = myGlobalData.vPozicProtivnik27(m, 2)
                                                i21 = myGlobalData.vPozicProtivnik27(m, 3)
                                                i22 = myGlobalData.vPozicProtivnik27(m, 4)
                                                ' As in the n = 2 block, row j reappears as a
                                                ' candidate for row m and is skipped here because
                                                ' its pair matches itself.
                                                If (i21 = i12 And i22 = i13) Or (i21 = i13 And i22 = i12) Then

                                                Else
                                                    If True Then
                                                        For k As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                            i3 = myGlobalData.vPozicProtivnik15(k, 0)

                                                            Select Case i3
                                                                Case i5, i9
                                                                    i15 = myGlobalData.vPozicProtivnik15(k, 0)
                                                                    i16 = myGlobalData.vPozicProtivnik15(k, 1)
                                                                    i19 = myGlobalData.vPozicProtivnik15(k, 2)
                                                                    i17 = myGlobalData.vPozicProtivnik15(k, 6)
                                                                    i18 = myGlobalData.vPozicProtivnik15(k, 7)
                                                                    i20 = myGlobalData.vPozicProtivnik15(k, 3)
                                                                    ' The same four-value exclusion applies to column 3,
                                                                    ' with columns 6 and 7 tested by
                                                                    ' fAdvantage_prize_4Z. The two blocks must be kept
                                                                    ' in step whenever this rule changes.
                                                                    If (Not (i20 = i12)) And (Not (i20 = i13)) And (Not (i20 = i21)) And (Not (i20 = i22)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(i17)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(i18)) Then
                                                                        v = False
                                                                        If v = 0 Then
                                                                            If i3 = i5 Then
                                                                                v34 = i9
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 0 Then
                                                                            If i3 = i9 Then
                                                                                v34 = i5
                                                                                v = 1
                                                                            End If
                                                                        End If
                                                                        If v = 1 Then
                                                                            If (Not myGlobalData.f2.fAdvantage_prize_4Z(v34)) Then
                                                                                v35 = False
                                                                                If v35 = 0 Then
                                                                                    If i16 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i16 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i19
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i19 = i11 Then
                                                                                        i23 = i14
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 0 Then
                                                                                    If i19 = i14 Then
                                                                                        i23 = i11
                                                                                        i24 = i16
                                                                                        v35 = 1
                                                                                    End If
                                                                                End If
                                                                                If v35 = 1 Then
                                                                                    ' Both leftover values are checked with
                                                                                    ' fAdvantage_prize_4Z, mirroring the two
                                                                                    ' fAdvantage_loss calls of the n = 2 block.
                                                                                    If (Not myGlobalData.f2.fAdvantage_prize_4Z(i23)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(i24)) Then
                                                                                        ' fCourseIsResolved_2 must hold for i1 with both 1
                                                                                        ' and 2 before the Igrok string test is applied. The
                                                                                        ' success path that follows again writes vPozicIgrok
                                                                                        ' rather than a separate field.
                                                                                        i25 = myGlobalData.f2.fCourseIsResolved_2(i1, n) And myGlobalData.f2.fCourseIsResolved_2(i1, 2) And (((myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i1))) Or (myGlobalData.Igrok = "0"))
                                                                                        If i25 Then myGlobalData.vPozicIgrok = i1 : vFlag3 = 1 : Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub
End Class
