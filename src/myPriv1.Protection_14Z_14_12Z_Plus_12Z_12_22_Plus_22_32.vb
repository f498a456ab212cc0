Partial Public Class myPriv1

#Region "     Protection 2 14Z-14*12Z+12Z*12*22+22^2*32+12Z^2*32+12*13+13*24Z=M15     "
    ''' <summary>
    ''' Searches for a defensive move. For each enemy position in vPozicProtivnik20, it walks a
    ''' fixed chain of lookups through vPozicProtivnik30, vPozicProtivnik31, vPozicProtivnik15,
    ''' vPozicProtivnik24, vPozicProtivnik20, and vPozicProtivnik15 twice more. Each step is keyed
    ''' by values taken from earlier matches. The first complete chain whose move
    ''' f2.fCourseIsResolved_2 accepts sets vPozicIgrok and vFlag3 and ends the routine.
    ''' </summary>
    Private Sub fProtection_14Z_14_12Z_Plus_12Z_12_22_Plus_22_32_Plus_12Z_32_Plus_12_13_Plus_13_24Z()

        ' Dim with one As clause makes all ten of these Integer. They live for the whole call and
        ' carry values between loop iterations. The guard flags i3, i5, i6 and i8 are reset to 0
        ' right before each use. i1, i2, i4, i9 and i10 are read only after the guard that assigns
        ' them has fired, so no value from an earlier candidate reaches a decision.
        Dim i1, i2, i3, i4, i5, i6, i7, i8, i9, i10 As Integer
        ' Only the first vNumPozicProtivnik20 rows are read, so the array may hold more. A count
        ' of zero makes the range 0 To -1, the body never runs, and the routine returns with
        ' nothing changed. Each inner loop treats its own count the same way.
        For i = 0 To vNumPozicProtivnik20 - 1
            ' y1, column 0 of the outer row, is used in three ways. It is the key for the row-30
            ' and row-31 lookups, an argument to fPosRoundPos and fCourseIsResolved_2, and the
            ' value stored in vPozicIgrok on success. Every later key comes from rows reached
            ' through it.
            Dim y1 As Integer = vPozicProtivnik20(i, 0)
            ' x1, column 1, is only passed to fPosRoundPos with y1 and to fAdvantage_prize_4Z.
            ' Both calls must give the required result before any inner array is scanned, so a
            ' rejected outer row costs just those two calls.
            Dim x1 As Integer = vPozicProtivnik20(i, 1)
            Dim y3 As Integer = vPozicProtivnik20(i, 3)
            Dim y11 As Integer = vPozicProtivnik20(i, 4)
            Dim y31 As Integer = vPozicProtivnik20(i, 5)
            ' Visual Basic's And evaluates both operands, unlike AndAlso, so fAdvantage_prize_4Z
            ' runs even when fPosRoundPos already returned False. The same holds for every And in
            ' the conditions below. Switching to AndAlso would skip calls, which matters only if
            ' these functions do more than return a value.
            If f2.fPosRoundPos(y1, x1) And Not f2.fAdvantage_prize_4Z(x1) Then
                ' Only whether some row here has column 0 equal to y1 matters; nothing else from
                ' the row is read. Each such row reruns the same search below with the same keys.
                ' Duplicate rows repeat the work but cannot change the result.
                For i_1 = 0 To vNumPozicProtivnik30 - 1
                    ' The outer loop and the seven loops nested inside it multiply. In the worst
                    ' case the work is the product of the eight row counts: with ten rows in each
                    ' array that is up to a hundred million innermost iterations. Each failed Case
                    ' or condition skips every loop beneath it.
                    Dim ld As Integer = vPozicProtivnik30(i_1, 0)
                    ' A Select Case with the single Case y1 compares ld with y1 as Integers and
                    ' acts like If ld = y1. Rows with any other column 0 fall through with nothing
                    ' run.
                    Select Case ld
                        Case y1
                            ' This takes rows of vPozicProtivnik31 keyed by the same y1. Columns
                            ' 1, 2 and 3 become the three candidates searched for next. Column 4,
                            ' y32, is a value that several later columns must avoid.
                            For i_2 = 0 To vNumPozicProtivnik31 - 1
                                Dim l1 As Integer = vPozicProtivnik31(i_2, 0)
                                Select Case l1
                                    Case y1
                                        ' Inside this Case, l1 already equals y1, so y21 holds
                                        ' that same value too.
                                        Dim y21 As Integer = vPozicProtivnik31(i_2, 0)
                                        Dim x11 As Integer = vPozicProtivnik31(i_2, 1)
                                        Dim x21 As Integer = vPozicProtivnik31(i_2, 2)
                                        Dim y12 As Integer = vPozicProtivnik31(i_2, 3)
                                        ' y32, column 4, is the one value carried into every later
                                        ' exclusion test. x22, x23, x3, x23_1 and x24 must each
                                        ' differ from it.
                                        Dim y32 As Integer = vPozicProtivnik31(i_2, 4)
                                        ' Select Case True with only Case Else always runs its
                                        ' body. This block and the same form further down act as
                                        ' plain blocks, not tests. Where a Case holds an
                                        ' expression, the first Case that is True runs, so those
                                        ' act like If statements.
                                        Select Case True
                                            Case Else
                                                ' This takes rows of vPozicProtivnik15 whose column
                                                ' 0 equals any of the three candidates.
                                                For i_3 = 0 To vNumPozicProtivnik15 - 1
                                                    ' l3 is column 0 of a row-15 entry. If two of x11,
                                                    ' x21 and y12 are equal, a row with that key still
                                                    ' runs the body below only once per pass, because a
                                                    ' Case list stops at its first matching value.
                                                    Dim l3 As Integer = vPozicProtivnik15(i_3, 0)
                                                    Select Case l3
                                                        ' A Case list matches when l3 equals any of the
                                                        ' three values. One of the three equality tests
                                                        ' below therefore always succeeds, and i3 always
                                                        ' reaches 1 before it is checked.
                                                        Case x11, x21, y12
                                                            Select Case True
                                                                Case Else
                                                                    ' y22 equals l3 here, so it is whichever of x11, x21
                                                                    ' and y12 keyed this row. It becomes the key for the
                                                                    ' second pass over vPozicProtivnik15 further down.
                                                                    Dim y22 As Integer = vPozicProtivnik15(i_3, 0)
                                                                    ' x12 and x2, columns 1 and 2, are the two keys
                                                                    ' allowed for the row-24 lookup. The one that is not
                                                                    ' used as that key becomes i4.
                                                                    Dim x12 As Integer = vPozicProtivnik15(i_3, 1)
                                                                    Dim x2 As Integer = vPozicProtivnik15(i_3, 2)
                                                                    ' x1a1 and x2a, columns 6 and 7, are read only to be
                                                                    ' passed to fAdvantage_prize_4Z in the Case below.
                                                                    Dim x1a1 As Integer = vPozicProtivnik15(i_3, 6)
                                                                    Dim x2a As Integer = vPozicProtivnik15(i_3, 7)
                                                                    ' x22, column 3, joins y32 as a value to avoid.
                                                                    ' Columns 2 and 3 of the row-24 match, column 3 of
                                                                    ' the second row-15 match and column 3 of the third
                                                                    ' row-15 match must all differ from it.
                                                                    Dim x22 As Integer = vPozicProtivnik15(i_3, 3)
                                                                    Select Case True
                                                                        ' Column 3 of this row must differ from y32, and the
                                                                        ' values in columns 6 and 7 must both fail
                                                                        ' fAdvantage_prize_4Z. Otherwise this row is passed
                                                                        ' over and the next one is tried.
                                                                        Case x22 <> y32 And Not f2.fAdvantage_prize_4Z(x1a1) And Not f2.fAdvantage_prize_4Z(x2a)
                                                                            ' i3 is reset for each row-15 entry that passes the
                                                                            ' Case above. So a 1 left by an earlier row cannot
                                                                            ' make the three blocks below skip their assignment,
                                                                            ' and i1 and i2 always come from the current row's
                                                                            ' candidates.
                                                                            i3 = 0
                                                                            ' The three guarded blocks run in order, and each
                                                                            ' acts only while i3 is still 0, so the first match
                                                                            ' wins. i1 and i2 receive the two of x11, x21 and
                                                                            ' y12 that l3 did not equal. Example: with x11 = 5,
                                                                            ' x21 = 7, y12 = 9 and l3 = 7, the second block sets
                                                                            ' i1 = 5 and i2 = 9. If more than one of them equals
                                                                            ' l3, the earliest in that order is treated as the
                                                                            ' match.
                                                                            Select Case True
                                                                                Case i3 = 0
                                                                                    Select Case True
                                                                                        ' A tie resolves to the first block. With x11 = 4,
                                                                                        ' x21 = 4, y12 = 9 and l3 = 4, this block sets i1 =
                                                                                        ' 4 and i2 = 9. The next block is then skipped
                                                                                        ' because i3 is already 1, even though l3 also
                                                                                        ' equals x21.
                                                                                        Case l3 = x11
                                                                                            i1 = x21
                                                                                            i2 = y12
                                                                                            i3 = 1
                                                                                    End Select
                                                                            End Select
                                                                            Select Case True
                                                                                Case i3 = 0
                                                                                    Select Case True
                                                                                        Case l3 = x21
                                                                                            i1 = x11
                                                                                            i2 = y12
                                                                                            i3 = 1
                                                                                    End Select
                                                                            End Select
                                                                            Select Case True
                                                                                Case i3 = 0
                                                                                    Select Case True
                                                                                        ' This block is reached with i3 still 0 only when l3
                                                                                        ' differs from both x11 and x21. Then l3 must equal
                                                                                        ' y12, and i1 and i2 take x11 and x21 in that order.
                                                                                        Case l3 = y12
                                                                                            i1 = x11
                                                                                            i2 = x21
                                                                                            i3 = 1
                                                                                    End Select
                                                                            End Select
                                                                            Select Case True
                                                                                Case i3 = 1
                                                                                    Select Case True
                                                                                        Case Else
                                                                                            ' i1 and i2, the two candidates not used as the key,
                                                                                            ' are kept unchanged here and are compared again in
                                                                                            ' the final step.
                                                                                            For i_4 = 0 To vNumPozicProtivnik24 - 1
                                                                                                ' For every accepted row-15 entry, the row-24 search
                                                                                                ' starts again from row 0. The only values carried
                                                                                                ' in from above are the row-15 columns, y32, and i1
                                                                                                ' and i2, which are set just before this loop.
                                                                                                Dim l As Integer = vPozicProtivnik24(i_4, 0)
                                                                                                Select Case l
                                                                                                    ' Column 0 of the row-24 match must equal one of the
                                                                                                    ' two values in columns 1 and 2 of the row-15 match.
                                                                                                    Case x12, x2
                                                                                                        ' y2, column 1, is the key for a second lookup in
                                                                                                        ' vPozicProtivnik20. The chain thus returns to the
                                                                                                        ' same array the outer loop walks.
                                                                                                        Dim y2 As Integer = vPozicProtivnik24(i_4, 1)
                                                                                                        ' x1a and x2a1, columns 4 and 5, are only passed to
                                                                                                        ' fAdvantage_prize_4Z in the Case below.
                                                                                                        Dim x1a As Integer = vPozicProtivnik24(i_4, 4)
                                                                                                        Dim x2a1 As Integer = vPozicProtivnik24(i_4, 5)
                                                                                                        ' x23 and x3, columns 2 and 3, form the pair that
                                                                                                        ' must be found among columns 3 to 5 of the row-20
                                                                                                        ' match reached through y2. They are later compared
                                                                                                        ' with x23_1 and x24 as well.
                                                                                                        Dim x23 As Integer = vPozicProtivnik24(i_4, 2)
                                                                                                        Dim x3 As Integer = vPozicProtivnik24(i_4, 3)
                                                                                                        ' y13 copies column 0, the value that matched x12 or
                                                                                                        ' x2. It is read again only in the last membership
                                                                                                        ' test on x24.
                                                                                                        Dim y13 As Integer = vPozicProtivnik24(i_4, 0)
                                                                                                        Select Case True
                                                                                                            ' Columns 2 and 3 of this row must each differ from
                                                                                                            ' y32 and from x22. The values in columns 4 and 5
                                                                                                            ' must both fail fAdvantage_prize_4Z.
                                                                                                            Case x23 <> y32 And x3 <> y32 And x23 <> x22 And x3 <> x22 And Not f2.fAdvantage_prize_4Z(x1a) And Not f2.fAdvantage_prize_4Z(x2a1)
                                                                                                                i5 = 0
                                                                                                                ' This follows the same first-match rule as i3. i4
                                                                                                                ' becomes whichever of x12 and x2 column 0 did not
                                                                                                                ' equal. Because the Case above already required one
                                                                                                                ' of them to match, i5 always reaches 1. Example:
                                                                                                                ' x12 = 3, x2 = 6 and l = 6 give i4 = 3.
                                                                                                                Select Case True
                                                                                                                    ' When x12 and x2 are equal, this first block fires.
                                                                                                                    ' For example, x12 = 6, x2 = 6 and l = 6 give i4 =
                                                                                                                    ' 6, the same value as the key, and the second block
                                                                                                                    ' is skipped.
                                                                                                                    Case i5 = 0
                                                                                                                        Select Case True
                                                                                                                            Case l = x12
                                                                                                                                i4 = x2
                                                                                                                                i5 = 1
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                                Select Case True
                                                                                                                    Case i5 = 0
                                                                                                                        Select Case True
                                                                                                                            ' This block can only fire when l differs from x12.
                                                                                                                            ' So i4 = x12 here exactly when the row-24 key was
                                                                                                                            ' x2.
                                                                                                                            Case l = x2
                                                                                                                                i4 = x12
                                                                                                                                i5 = 1
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                                Select Case True
                                                                                                                    Case i5 = 1
                                                                                                                        Select Case True
                                                                                                                            ' i4, the one of columns 1 and 2 of the row-15 match
                                                                                                                            ' that was not the key, must also fail
                                                                                                                            ' fAdvantage_prize_4Z.
                                                                                                                            Case Not f2.fAdvantage_prize_4Z(i4)
                                                                                                                                Select Case True
                                                                                                                                    Case Else
                                                                                                                                        ' This looks up another row-20 entry keyed by y2,
                                                                                                                                        ' column 1 of the row-24 match. Nothing here
                                                                                                                                        ' excludes the outer row itself when y2 equals y1.
                                                                                                                                        For i_5 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                            ' For each accepted row-24 entry, this search
                                                                                                                                            ' restarts at row 0. Several rows may share a column
                                                                                                                                            ' 0 equal to y2, and each is tried in turn until one
                                                                                                                                            ' completes the pattern.
                                                                                                                                            Dim ld2 As Integer = vPozicProtivnik20(i_5, 0)
                                                                                                                                            Select Case ld2
                                                                                                                                                Case y2
                                                                                                                                                    ' Inside this Case, y1_1 equals y2. x12_1, column 1,
                                                                                                                                                    ' sits where x1 sits in the outer row, but here only
                                                                                                                                                    ' fAdvantage_prize_4Z is checked for it;
                                                                                                                                                    ' fPosRoundPos is not called.
                                                                                                                                                    Dim y1_1 As Integer = vPozicProtivnik20(i_5, 0)
                                                                                                                                                    Dim x12_1 As Integer = vPozicProtivnik20(i_5, 1)
                                                                                                                                                    ' x21_1, y11_1 and y31_1 are columns 3, 4 and 5 of
                                                                                                                                                    ' this row. They form the set of three that x23 and
                                                                                                                                                    ' x3 must pair with, and that x24 must later fall
                                                                                                                                                    ' in.
                                                                                                                                                    Dim x21_1 As Integer = vPozicProtivnik20(i_5, 3)
                                                                                                                                                    Dim y11_1 As Integer = vPozicProtivnik20(i_5, 4)
                                                                                                                                                    Dim y31_1 As Integer = vPozicProtivnik20(i_5, 5)
                                                                                                                                                    Select Case True
                                                                                                                                                        ' And binds tighter than Or, so this reads as six
                                                                                                                                                        ' And pairs joined by Or. Only then is the group
                                                                                                                                                        ' combined with Not f2.fAdvantage_prize_4Z(x12_1).
                                                                                                                                                        ' The six pairs are every ordered choice of two of
                                                                                                                                                        ' this row's columns 3, 4 and 5, so x23 and x3 must
                                                                                                                                                        ' together match two of those three values, in
                                                                                                                                                        ' either order. Example: columns 3, 4 and 5 holding
                                                                                                                                                        ' 4, 8 and 12 accept x23 = 12 with x3 = 4, but
                                                                                                                                                        ' reject x23 = 12 with x3 = 20.
                                                                                                                                                        Case (x23 = x21_1 And x3 = y11_1 Or x23 = y11_1 And x3 = x21_1 Or x23 = x21_1 And x3 = y31_1 Or x23 = y31_1 And x3 = x21_1 Or x23 = y11_1 And x3 = y31_1 Or x23 = y31_1 And x3 = y11_1) And Not f2.fAdvantage_prize_4Z(x12_1)
                                                                                                                                                            Select Case True
                                                                                                                                                                Case Else
                                                                                                                                                                    ' This searches vPozicProtivnik15 again for rows
                                                                                                                                                                    ' keyed by y22, the column 0 value of the row-15
                                                                                                                                                                    ' match above.
                                                                                                                                                                    For i_6 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                                        Dim l4 As Integer = vPozicProtivnik15(i_6, 0)
                                                                                                                                                                        Select Case l4
                                                                                                                                                                            Case y22
                                                                                                                                                                                Dim y23 As Integer = vPozicProtivnik15(i_6, 0)
                                                                                                                                                                                ' x11_1 and x22_1, columns 1 and 2, become the two
                                                                                                                                                                                ' keys for the third pass over vPozicProtivnik15.
                                                                                                                                                                                ' x13 and x2a2, columns 6 and 7, are only passed to
                                                                                                                                                                                ' fAdvantage_prize_4Z below.
                                                                                                                                                                                Dim x11_1 As Integer = vPozicProtivnik15(i_6, 1)
                                                                                                                                                                                Dim x22_1 As Integer = vPozicProtivnik15(i_6, 2)
                                                                                                                                                                                Dim x13 As Integer = vPozicProtivnik15(i_6, 6)
                                                                                                                                                                                Dim x2a2 As Integer = vPozicProtivnik15(i_6, 7)
                                                                                                                                                                                ' x23_1, column 3, is the only value of this row
                                                                                                                                                                                ' compared with earlier values. Columns 1 and 2 are
                                                                                                                                                                                ' not checked against anything found before and
                                                                                                                                                                                ' serve only as keys for the next loop.
                                                                                                                                                                                Dim x23_1 As Integer = vPozicProtivnik15(i_6, 3)
                                                                                                                                                                                Select Case True
                                                                                                                                                                                    ' The row found here must be a different row of
                                                                                                                                                                                    ' vPozicProtivnik15 from the one matched earlier.
                                                                                                                                                                                    ' Both share column 0, but if it were the same row,
                                                                                                                                                                                    ' x23_1 would equal x22 and the x23_1 <> x22 test
                                                                                                                                                                                    ' would reject it. So the pattern needs two rows
                                                                                                                                                                                    ' with the same column 0 and different column 3
                                                                                                                                                                                    ' values. That column 3 value must also differ from
                                                                                                                                                                                    ' y32 and from both of x23 and x3 of the row-24
                                                                                                                                                                                    ' match.
                                                                                                                                                                                    Case x23_1 <> y32 And x23_1 <> x22 And x23_1 <> x23 And x23_1 <> x3 And Not f2.fAdvantage_prize_4Z(x13) And Not f2.fAdvantage_prize_4Z(x2a2)
                                                                                                                                                                                        Select Case True
                                                                                                                                                                                            Case Else
                                                                                                                                                                                                ' This is a third pass over vPozicProtivnik15, keyed
                                                                                                                                                                                                ' by either of columns 1 and 2 of the row just
                                                                                                                                                                                                ' found.
                                                                                                                                                                                                For i_7 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                                                                    ' The third pass also restarts at row 0. If the
                                                                                                                                                                                                    ' column 0 of the first row-15 match equals x11_1 or
                                                                                                                                                                                                    ' x22_1, that row is reached here again. Its column
                                                                                                                                                                                                    ' 3 is x22, so the x24 <> x22 test below rejects it.
                                                                                                                                                                                                    Dim l5 As Integer = vPozicProtivnik15(i_7, 0)
                                                                                                                                                                                                    Select Case l5
                                                                                                                                                                                                        Case x11_1, x22_1
                                                                                                                                                                                                            Dim y24 As Integer = vPozicProtivnik15(i_7, 0)
                                                                                                                                                                                                            ' x12_2 and x23_2, columns 1 and 2, are the values
                                                                                                                                                                                                            ' later compared with i1 and i2. x13_1 and x2a3,
                                                                                                                                                                                                            ' columns 6 and 7, only go to fAdvantage_prize_4Z.
                                                                                                                                                                                                            ' x24, column 3, is the value the two membership
                                                                                                                                                                                                            ' tests examine.
                                                                                                                                                                                                            Dim x12_2 As Integer = vPozicProtivnik15(i_7, 1)
                                                                                                                                                                                                            Dim x23_2 As Integer = vPozicProtivnik15(i_7, 2)
                                                                                                                                                                                                            Dim x13_1 As Integer = vPozicProtivnik15(i_7, 6)
                                                                                                                                                                                                            Dim x2a3 As Integer = vPozicProtivnik15(i_7, 7)
                                                                                                                                                                                                            Dim x24 As Integer = vPozicProtivnik15(i_7, 3)
                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                ' There are two separate membership tests here. x24
                                                                                                                                                                                                                ' must equal x23, x3 or y13 from the row-24 match.
                                                                                                                                                                                                                ' It must also equal one of columns 3, 4 or 5 of the
                                                                                                                                                                                                                ' row-20 match found through y2. It must differ from
                                                                                                                                                                                                                ' y32 and x22, and the values in columns 6 and 7 of
                                                                                                                                                                                                                ' this row must both fail fAdvantage_prize_4Z. y13
                                                                                                                                                                                                                ' is column 0 of the row-24 match, so it always
                                                                                                                                                                                                                ' equals x12 or x2.
                                                                                                                                                                                                                Case (x24 = x23 Or x24 = x3 Or x24 = y13 Or x24 = y13 Or x24 = y13 Or x24 = y13) And (x24 = x21_1 Or x24 = y11_1 Or x24 = y31_1) And x24 <> y32 And x24 <> x22 And Not f2.fAdvantage_prize_4Z(x13_1) And Not f2.fAdvantage_prize_4Z(x2a3)
                                                                                                                                                                                                                    i6 = 0
                                                                                                                                                                                                                    ' i6 always reaches 1, because l5 already matched
                                                                                                                                                                                                                    ' one of the two values. This step does not filter
                                                                                                                                                                                                                    ' anything out.
                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                        Case i6 = 0
                                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                                ' i7 gets whichever of x11_1 and x22_1 that l5 did
                                                                                                                                                                                                                                ' not equal. When both equal l5, this first block
                                                                                                                                                                                                                                ' fires and i7 takes that same value.
                                                                                                                                                                                                                                Case l5 = x11_1
                                                                                                                                                                                                                                    i7 = x22_1
                                                                                                                                                                                                                                    i6 = 1
                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                        Case i6 = 0
                                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                                Case l5 = x22_1
                                                                                                                                                                                                                                    i7 = x11_1
                                                                                                                                                                                                                                    i6 = 1
                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                        Case i6 = 1
                                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                                Case Else
                                                                                                                                                                                                                                    ' Resetting i8 for each row that reaches this point
                                                                                                                                                                                                                                    ' matters. Without it, a 1 left by an earlier row
                                                                                                                                                                                                                                    ' would let the four blocks below be skipped, and i9
                                                                                                                                                                                                                                    ' and i10 from that earlier row would reach the
                                                                                                                                                                                                                                    ' final test.
                                                                                                                                                                                                                                    i8 = 0
                                                                                                                                                                                                                                    ' These four guarded blocks also take the first
                                                                                                                                                                                                                                    ' match. Columns 1 and 2 of this row (x12_2 and
                                                                                                                                                                                                                                    ' x23_2) are compared with i1 and i2. i9 gets
                                                                                                                                                                                                                                    ' whichever of i1 and i2 was not matched, and i10
                                                                                                                                                                                                                                    ' gets whichever of x12_2 and x23_2 was not matched.
                                                                                                                                                                                                                                    ' Example: i1 = 5, i2 = 9, x12_2 = 9 and x23_2 = 11
                                                                                                                                                                                                                                    ' fail the first test and pass the second, giving i9
                                                                                                                                                                                                                                    ' = 5 and i10 = 11. If neither column equals i1 or
                                                                                                                                                                                                                                    ' i2, i8 stays 0 and this row leads nowhere.
                                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                                        ' Ties follow block order. With i1 = 5, i2 = 9,
                                                                                                                                                                                                                                        ' x12_2 = 5 and x23_2 = 9, this first block fires
                                                                                                                                                                                                                                        ' and gives i9 = 9 and i10 = 9, the same value in
                                                                                                                                                                                                                                        ' both.
                                                                                                                                                                                                                                        Case i8 = 0
                                                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                                                Case x12_2 = i1
                                                                                                                                                                                                                                                    i9 = i2
                                                                                                                                                                                                                                                    i10 = x23_2
                                                                                                                                                                                                                                                    i8 = 1
                                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                                        Case i8 = 0
                                                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                                                Case x12_2 = i2
                                                                                                                                                                                                                                                    i9 = i1
                                                                                                                                                                                                                                                    i10 = x23_2
                                                                                                                                                                                                                                                    i8 = 1
                                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                    ' The last two blocks are reached only when x12_2
                                                                                                                                                                                                                                    ' matched neither i1 nor i2. So i10 is x12_2 only in
                                                                                                                                                                                                                                    ' those cases, and x23_2 in every other case.
                                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                                        Case i8 = 0
                                                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                                                Case x23_2 = i1
                                                                                                                                                                                                                                                    i9 = i2
                                                                                                                                                                                                                                                    i10 = x12_2
                                                                                                                                                                                                                                                    i8 = 1
                                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                                        Case i8 = 0
                                                                                                                                                                                                                                            Select Case True
                                                                                                                                                                                                                                                Case x23_2 = i2
                                                                                                                                                                                                                                                    i9 = i1
                                                                                                                                                                                                                                                    i10 = x12_2
                                                                                                                                                                                                                                                    i8 = 1
                                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                    Select Case True
                                                                                                                                                                                                                                        ' When i8 is 0, nothing more runs for this row. The
                                                                                                                                                                                                                                        ' innermost loop moves on to the next row-15 entry
                                                                                                                                                                                                                                        ' without touching vPozicIgrok or vFlag3.
                                                                                                                                                                                                                                        Case i8 = 1
                                                                                                                                                                                                                                            ' Both leftover values must fail
                                                                                                                                                                                                                                            ' fAdvantage_prize_4Z. This If also uses And, so
                                                                                                                                                                                                                                            ' both calls always run.
                                                                                                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(i9) And Not f2.fAdvantage_prize_4Z(i10) Then
                                                                                                                                                                                                                                                ' fCourseIsResolved_2 is called only after every
                                                                                                                                                                                                                                                ' value check above has passed, once per complete
                                                                                                                                                                                                                                                ' pattern, with y1 and the constant 2. A False
                                                                                                                                                                                                                                                ' result leaves both fields as they were.
                                                                                                                                                                                                                                                Select Case True
                                                                                                                                                                                                                                                    ' A full pattern whose move is refused does not end
                                                                                                                                                                                                                                                    ' the search. Control falls back into the innermost
                                                                                                                                                                                                                                                    ' loop, so a later candidate row, or a later outer
                                                                                                                                                                                                                                                    ' position, can still set the move.
                                                                                                                                                                                                                                                    Case f2.fCourseIsResolved_2(y1, 2)
                                                                                                                                                                                                                                                        ' The move is always column 0 of the outer row-20
                                                                                                                                                                                                                                                        ' position. It is never one of the values matched
                                                                                                                                                                                                                                                        ' deeper in the chain.
                                                                                                                                                                                                                                                        vPozicIgrok = y1
                                                                                                                                                                                                                                                        ' vPozicIgrok and vFlag3 are written only here, and
                                                                                                                                                                                                                                                        ' together. After a call that finds no accepted
                                                                                                                                                                                                                                                        ' pattern, both keep whatever they held before the
                                                                                                                                                                                                                                                        ' call. A caller can tell the two outcomes apart
                                                                                                                                                                                                                                                        ' through vFlag3 only if it held a value other than
                                                                                                                                                                                                                                                        ' 1 beforehand.
                                                                                                                                                                                                                                                        vFlag3 = 1
                                                                                                                                                                                                                                                        ' Exit Sub leaves all seven nested loops at once.
                                                                                                                                                                                                                                                        ' The first complete match in iteration order wins.
                                                                                                                                                                                                                                                        ' Changing the loop order, or the row order in any
                                                                                                                                                                                                                                                        ' of the arrays, can therefore change which spot is
                                                                                                                                                                                                                                                        ' picked when several positions match.
                                                                                                                                                                                                                                                        Exit Sub
                                                                                                                                                                                                                                                End Select
                                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                            End Select
                                                                                                                                                                                                    End Select
                                                                                                                                                                                                Next
                                                                                                                                                                                        End Select
                                                                                                                                                                                End Select
                                                                                                                                                                        End Select
                                                                                                                                                                    Next
                                                                                                                                                            End Select
                                                                                                                                                    End Select
                                                                                                                                            End Select
                                                                                                                                        Next
                                                                                                                                End Select
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                        End Select
                                                                                                End Select
                                                                                            Next
                                                                                    End Select
                                                                            End Select
                                                                    End Select
                                                            End Select
                                                    End Select
                                                Next
                                        End Select
                                End Select
                            Next
                    End Select
                Next
            End If
        Next
    End Sub
#End Region

End Class
