Partial Public Class myPriv1
    ''' <summary>
    ''' Searches the linked position tables for an eight-step chain and stores the first qualifying
    ''' move in vPozicIgrok, then returns at once. n = 2 searches the vPozicIgrok tables and screens
    ''' cells with fAdvantage_loss. n = 1 searches the vPozicProtivnik tables and screens with
    ''' fAdvantage_prize_4Z. Any other n leaves vPozicIgrok and vFlag3 untouched. The steps read the
    ''' tables with suffixes 20, 15, 27, 15, 24, 15, 27, 20 in that order. Rows are tried in table
    ''' order, so the earliest rows win when several chains qualify. In the worst case the work is
    ''' the product of the eight table lengths, because only the final Return stops the search
    ''' early.
    ''' </summary>
    Private Sub fCombo135(ByVal n As Integer)
        ' Every local is an Integer shared by the n = 2 and n = 1 blocks, and VB sets each one to
        ' 0 at the start of every call. Each level writes its own row values before any deeper
        ' level reads them. A chain is therefore always checked against values from the rows
        ' currently selected at the outer levels, never against values left over from rows already
        ' passed.
        Dim found3 As Integer,
            found4 As Integer,
            found5 As Integer,
            found7 As Integer,
            found8 As Integer,
            cell1 As Integer,
            rowKey As Integer,
            other3 As Integer,
            other4 As Integer,
            other5 As Integer,
            other7 As Integer,
            cell2 As Integer,
            other8 As Integer,
            cell3 As Integer,
            cell4 As Integer,
            next5 As Integer,
            cell6 As Integer,
            cell7 As Integer,
            cell8 As Integer,
            next1 As Integer,
            next2 As Integer,
            next3 As Integer,
            next4 As Integer,
            side5A As Integer,
            next6 As Integer,
            next7 As Integer,
            next8 As Integer,
            extra1A As Integer,
            alt2 As Integer,
            alt3 As Integer,
            alt4 As Integer,
            side5B As Integer,
            alt6 As Integer,
            alt7 As Integer,
            extra8A As Integer,
            extra1B As Integer,
            side2A As Integer,
            mark3A As Integer,
            side4A As Integer,
            mark5A As Integer,
            side6A As Integer,
            mark7A As Integer,
            extra8B As Integer,
            extra1C As Integer,
            side2B As Integer,
            mark3B As Integer,
            side4B As Integer,
            mark5B As Integer,
            side6B As Integer,
            mark7B As Integer,
            extra8C As Integer,
            owner2 As Integer,
            owner4 As Integer,
            cell5 As Integer,
            owner6 As Integer,
            row8 As Integer,
            row5 As Integer,
            row6 As Integer,
            row1 As Integer,
            row2 As Integer,
            row4 As Integer,
            row7 As Integer,
            row3 As Integer
        ' The two searches are separate If blocks rather than If and ElseIf. Because n holds a
        ' single value, at most one of them runs in any call.
        If n = 2 Then
            ' Only the first vNumPozicIgrok20 rows are read, whatever size the array has. With a
            ' count of 0 the range is 0 To -1, so the body never runs and the call ends with no
            ' move stored.
            For row1 = 0 To vNumPozicIgrok20 - 1
                ' Columns 0 and 1 give the cell pair that the step-1 test below checks. Columns 3
                ' to 5 are copied into extra1A to extra1C, and column 2 is not read at this step.
                cell1 = vPozicIgrok20(row1, 0) : next1 = vPozicIgrok20(row1, 1) : extra1A = vPozicIgrok20(row1, 3) :
                extra1B = vPozicIgrok20(row1, 4) : extra1C = vPozicIgrok20(row1, 5)
                ' The first step needs fPosRoundPos(cell1, next1) to be true and next1 to pass
                ' fAdvantage_loss. Step 8 repeats the same test on cell8 and next8. Because And
                ' does not short-circuit, fAdvantage_loss is called even when fPosRoundPos is
                ' false.
                If (f2.fPosRoundPos(cell1, next1) And Not f2.fAdvantage_loss(next1)) Then

                    ' Step 2 takes rows of vPozicIgrok15 that share the step-1 row's key, not rows
                    ' keyed on next1. Column layout as read: 1 next, 2 alternate, 3 owner, 6 and 7
                    ' side cells.
                    For row2 = 0 To vNumPozicIgrok15 - 1
                        ' rowKey is shared by all eight levels, and every deeper loop overwrites
                        ' it. It holds this table's key only until the next nested For starts.
                        ' Each level must therefore finish reading it, in the Select Case and the
                        ' found tests, before it descends. Reading it after an inner loop would
                        ' give a key from another table.
                        rowKey = vPozicIgrok15(row2, 0)
                        ' The step-2 table is matched against cell1, the step-1 key, so every
                        ' step-2 row with that key is tried, whatever its other columns hold.
                        Select Case rowKey
                            ' Rows keyed differently leave the Select Case with nothing done, and
                            ' the loop moves on to the next row2.
                            Case cell1
                                cell2 = vPozicIgrok15(row2, 0) : next2 = vPozicIgrok15(row2, 1) : alt2 = vPozicIgrok15(row2, 2) :
                                side2A = vPozicIgrok15(row2, 6) : side2B = vPozicIgrok15(row2, 7) : owner2 = vPozicIgrok15(row2, 3)
                                ' Both side cells must pass fAdvantage_loss. owner2 is the first
                                ' value that later owners and marks are compared with.
                                If (Not f2.fAdvantage_loss(side2A) And Not f2.fAdvantage_loss(side2B)) Then

                                    ' vPozicIgrok27 rows hold a key, next (1), alternate (2) and
                                    ' two marks (3, 4).
                                    For row3 = 0 To vNumPozicIgrok27 - 1

                                        ' Step 3 scans all of vPozicIgrok27 for each step-2 row
                                        ' that passes its side-cell test, starting again from row
                                        ' 0 each time rather than resuming where an earlier scan
                                        ' stopped.
                                        rowKey = vPozicIgrok27(row3, 0)
                                        Select Case rowKey
                                            ' A step-3 row matches if its key is either branch of
                                            ' step 2. When next2 and alt2 are equal, each such row
                                            ' is still visited only once.
                                            Case next2, alt2
                                                ' cell3 equals rowKey here. next3 and alt3 become
                                                ' the two keys that step 4 may follow, and mark3A
                                                ' and mark3B are carried down to be compared at
                                                ' steps 4, 5, 6 and 7.
                                                cell3 = vPozicIgrok27(row3, 0) : next3 = vPozicIgrok27(row3, 1) : alt3 = vPozicIgrok27(row3, 2) :
                                                mark3A = vPozicIgrok27(row3, 3) : mark3B = vPozicIgrok27(row3, 4)
                                                ' A step-3 row is dropped when either of its marks
                                                ' equals owner2.
                                                If (Not ((mark3A = owner2) Or (mark3B = owner2))) Then
                                                    ' found3 is reset for every row that reaches this
                                                    ' point, so a match flag left by an earlier row
                                                    ' cannot carry over into this one.
                                                    found3 = 0
                                                    ' found3 was just set to 0, so this test always
                                                    ' passes. Together with the found3 test below, it
                                                    ' makes the two key checks behave like If and
                                                    ' ElseIf.
                                                    If found3 = 0 Then
                                                        ' other3 is the branch of step 2 that this row did
                                                        ' not match. If rowKey is next2, other3 is alt2;
                                                        ' otherwise it is next2. For example, with next2 =
                                                        ' 14 and alt2 = 22, a row keyed 14 gives other3 =
                                                        ' 22. The next2 test runs first, so when next2
                                                        ' equals alt2 the row counts as next2 and other3
                                                        ' gets that same value.
                                                        If rowKey = next2 Then
                                                            other3 = alt2
                                                            found3 = 1
                                                        End If
                                                    End If
                                                    ' found3 is still 0 here only when rowKey differs
                                                    ' from next2. Since the Select Case admitted the
                                                    ' row, rowKey must then equal alt2.
                                                    If found3 = 0 Then
                                                        If rowKey = alt2 Then
                                                            other3 = next2
                                                            found3 = 1
                                                        End If
                                                    End If
                                                    ' The Select Case let in only rows keyed next2 or
                                                    ' alt2, so one of the two key tests above always
                                                    ' sets found3 to 1, and this test passes for every
                                                    ' row that gets here.
                                                    If found3 = 1 Then
                                                        ' Both sides of the fork are screened. The row is
                                                        ' dropped if other3 fails fAdvantage_loss, even
                                                        ' though the chain itself continues through rowKey.
                                                        If Not f2.fAdvantage_loss(other3) Then

                                                            ' Step 4 reads vPozicIgrok15 with the same layout as
                                                            ' step 2, keyed on next3 or alt3.
                                                            For row4 = 0 To vNumPozicIgrok15 - 1
                                                                ' Step 4 returns to vPozicIgrok15, the step-2 table,
                                                                ' so the same table is scanned at steps 2, 4 and 6,
                                                                ' each time with different keys.
                                                                rowKey = vPozicIgrok15(row4, 0)
                                                                ' For example, with next3 = 31 and alt3 = 18, only
                                                                ' rows keyed 31 or 18 enter the Case. A row keyed 14
                                                                ' falls through the Select Case, and the loop moves
                                                                ' on.
                                                                Select Case rowKey
                                                                    Case next3, alt3
                                                                        ' Same column layout as step 2. next4 and alt4 are
                                                                        ' the branches for step 5, owner4 is compared again
                                                                        ' at steps 5, 6 and 7, and side4A and side4B are
                                                                        ' screened just below.
                                                                        cell4 = vPozicIgrok15(row4, 0) : next4 = vPozicIgrok15(row4, 1) : alt4 = vPozicIgrok15(row4, 2) :
                                                                        side4A = vPozicIgrok15(row4, 6) : side4B = vPozicIgrok15(row4, 7) : owner4 = vPozicIgrok15(row4, 3)
                                                                        ' owner4 may not repeat owner2 or either step-3
                                                                        ' mark, and both side cells of the row must pass
                                                                        ' fAdvantage_loss.
                                                                        If (Not (owner4 = owner2) And Not (owner4 = mark3A) And Not (owner4 = mark3B) And Not f2.fAdvantage_loss(side4A) And Not f2.fAdvantage_loss(side4B)) Then
                                                                            ' found4 starts at 0 for each row that passes the
                                                                            ' owner and side-cell tests. The next two tests
                                                                            ' decide which branch of step 3 this row followed.
                                                                            found4 = 0
                                                                            If found4 = 0 Then
                                                                                If rowKey = next3 Then
                                                                                    other4 = alt3
                                                                                    found4 = 1
                                                                                End If
                                                                            End If
                                                                            If found4 = 0 Then
                                                                                If rowKey = alt3 Then
                                                                                    other4 = next3
                                                                                    found4 = 1
                                                                                End If
                                                                            End If
                                                                            ' As at step 3, the Select Case ensures that rowKey
                                                                            ' is next3 or alt3, so found4 is always 1 here and
                                                                            ' other4 has been set.
                                                                            If found4 = 1 Then
                                                                                ' With next3 = 31, alt3 = 18 and a row keyed 18,
                                                                                ' other4 is 31, and the chain goes on only when
                                                                                ' fAdvantage_loss(31) is false.
                                                                                If Not f2.fAdvantage_loss(other4) Then

                                                                                    ' vPozicIgrok24 has its own layout: marks in columns
                                                                                    ' 2 and 3, side cells in 4 and 5, and no alternate
                                                                                    ' column. Step 6 can therefore only follow next5.
                                                                                    For row5 = 0 To vNumPozicIgrok24 - 1
                                                                                        ' Step 5 scans vPozicIgrok24 in full for each step-4
                                                                                        ' row that survives. Only rows keyed next4 or alt4
                                                                                        ' are examined further.
                                                                                        rowKey = vPozicIgrok24(row5, 0)
                                                                                        Select Case rowKey
                                                                                            Case next4, alt4
                                                                                                ' The reads are out of column order, but each
                                                                                                ' variable comes from a fixed column: key 0, next 1,
                                                                                                ' marks 2 and 3, side cells 4 and 5.
                                                                                                next5 = vPozicIgrok24(row5, 1) : side5A = vPozicIgrok24(row5, 4) : side5B = vPozicIgrok24(row5, 5) :
                                                                                                mark5A = vPozicIgrok24(row5, 2) : mark5B = vPozicIgrok24(row5, 3) : cell5 = vPozicIgrok24(row5, 0)
                                                                                                ' A step-5 row whose mark pair equals the step-3
                                                                                                ' pair, in either order, is skipped: (4, 9) against
                                                                                                ' (9, 4) counts as the same pair. Continue For moves
                                                                                                ' to the next row5 even though it sits inside the
                                                                                                ' Select Case.
                                                                                                If ((mark5A = mark3A And mark5B = mark3B) Or (mark5A = mark3B And mark5B = mark3A)) Then
                                                                                                    Continue For
                                                                                                End If
                                                                                                ' Neither mark may equal owner4, and both side cells
                                                                                                ' must pass fAdvantage_loss.
                                                                                                If (Not (mark5A = owner4) And Not (mark5B = owner4) And Not f2.fAdvantage_loss(side5A) And Not f2.fAdvantage_loss(side5B)) Then
                                                                                                    ' found5 is reset here. Rows sent on by Continue
                                                                                                    ' For, or rejected by the owner and side-cell test,
                                                                                                    ' never reach this point.
                                                                                                    found5 = 0
                                                                                                    If found5 = 0 Then
                                                                                                        If rowKey = next4 Then
                                                                                                            other5 = alt4
                                                                                                            found5 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If found5 = 0 Then
                                                                                                        If rowKey = alt4 Then
                                                                                                            other5 = next4
                                                                                                            found5 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' The Select Case admitted only next4 or alt4, so
                                                                                                    ' found5 is always 1 at this point and other5 holds
                                                                                                    ' the step-4 branch that was not taken.
                                                                                                    If found5 = 1 Then
                                                                                                        ' With next4 = 7, alt4 = 12 and a step-5 row keyed
                                                                                                        ' 12, other5 is 7, and the chain continues only when
                                                                                                        ' fAdvantage_loss(7) is false.
                                                                                                        If Not f2.fAdvantage_loss(other5) Then

                                                                                                            ' Step 6 matches next5 only, unlike the other steps,
                                                                                                            ' which accept either branch. There is no untaken
                                                                                                            ' branch at this step, so no other cell needs
                                                                                                            ' screening.
                                                                                                            For row6 = 0 To vNumPozicIgrok15 - 1
                                                                                                                ' Step 6 is the third scan of vPozicIgrok15. Because
                                                                                                                ' it follows the single key next5, it needs no found
                                                                                                                ' or other variable.
                                                                                                                rowKey = vPozicIgrok15(row6, 0)
                                                                                                                ' A plain If on one key does the matching here. For
                                                                                                                ' next5 = 27, only rows keyed 27 go on to the owner
                                                                                                                ' test.
                                                                                                                If rowKey = next5 Then
                                                                                                                    ' Same layout as steps 2 and 4. next6 and alt6
                                                                                                                    ' become the two keys that step 7 may follow.
                                                                                                                    cell6 = vPozicIgrok15(row6, 0) : next6 = vPozicIgrok15(row6, 1) : alt6 = vPozicIgrok15(row6, 2) :
                                                                                                                    side6A = vPozicIgrok15(row6, 6) : side6B = vPozicIgrok15(row6, 7) : owner6 = vPozicIgrok15(row6, 3)
                                                                                                                    ' owner6 must differ from every owner and mark
                                                                                                                    ' collected so far: owner2, mark3A, mark3B, owner4,
                                                                                                                    ' mark5A and mark5B. This keeps the same piece from
                                                                                                                    ' appearing twice in the chain up to step 6.
                                                                                                                    If (Not (owner6 = owner2) And Not (owner6 = mark3A) And Not (owner6 = mark3B) And Not (owner6 = owner4) And Not (owner6 = mark5A) And Not (owner6 = mark5B) And Not f2.fAdvantage_loss(side6A) And Not f2.fAdvantage_loss(side6B)) Then

                                                                                                                        ' Step 7 is the second use of vPozicIgrok27, read
                                                                                                                        ' with the step-3 layout: key, next, alternate and
                                                                                                                        ' two marks.
                                                                                                                        For row7 = 0 To vNumPozicIgrok27 - 1
                                                                                                                            rowKey = vPozicIgrok27(row7, 0)
                                                                                                                            ' This If does the work that Select Case does at
                                                                                                                            ' steps 3 to 5: a row is kept when its key equals
                                                                                                                            ' either branch of step 6.
                                                                                                                            If rowKey = next6 Or rowKey = alt6 Then

                                                                                                                                ' Before the chain goes on, the step-7 marks are
                                                                                                                                ' checked against the step-3 and step-5 mark pairs
                                                                                                                                ' and against the owners from steps 2, 4 and 6.
                                                                                                                                cell7 = vPozicIgrok27(row7, 0) : next7 = vPozicIgrok27(row7, 1) : alt7 = vPozicIgrok27(row7, 2) :
                                                                                                                                mark7A = vPozicIgrok27(row7, 3) : mark7B = vPozicIgrok27(row7, 4)
                                                                                                                                ' Skips a step-7 row whose mark pair equals the
                                                                                                                                ' step-3 pair or the step-5 pair, in either order.
                                                                                                                                ' Only whole pairs are compared, so a pair that
                                                                                                                                ' shares a single value with an earlier pair still
                                                                                                                                ' goes on to the owner test below.
                                                                                                                                If ((mark7A = mark3A And mark7B = mark3B) Or (mark7A = mark3B And mark7B = mark3A) Or ((mark7A = mark5A And mark7B = mark5B) Or (mark7A = mark5B And mark7B = mark5A) Or (mark7A = mark5A And mark7B = mark5B) Or (mark7A = mark5B And mark7B = mark5A))) Then
                                                                                                                                    ' This Continue For sits in an If, not a Select
                                                                                                                                    ' Case, and moves straight to the next row7. The
                                                                                                                                    ' owner test and fAdvantage_loss(other7) are not
                                                                                                                                    ' evaluated for such rows.
                                                                                                                                    Continue For
                                                                                                                                End If

                                                                                                                                ' Neither step-7 mark may equal any of the owners
                                                                                                                                ' taken at steps 2, 4 and 6.
                                                                                                                                If (Not ((mark7A = owner2) Or (mark7B = owner2)) And Not ((mark7A = owner4) Or (mark7B = owner4)) And Not ((mark7A = owner6) Or (mark7B = owner6))) Then
                                                                                                                                    ' Reached only when neither step-7 mark equals
                                                                                                                                    ' owner2, owner4 or owner6.
                                                                                                                                    found7 = 0
                                                                                                                                    If found7 = 0 Then
                                                                                                                                        If rowKey = next6 Then
                                                                                                                                            other7 = alt6
                                                                                                                                            found7 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If found7 = 0 Then
                                                                                                                                        If rowKey = alt6 Then
                                                                                                                                            other7 = next6
                                                                                                                                            found7 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' The If that admitted this row ensures that rowKey
                                                                                                                                    ' equals next6 or alt6, so found7 is always 1 here.
                                                                                                                                    If found7 = 1 Then
                                                                                                                                        ' Only other7 is screened at step 7, because
                                                                                                                                        ' vPozicIgrok27 rows carry no side cells to test.
                                                                                                                                        If Not f2.fAdvantage_loss(other7) Then
                                                                                                                                            ' Step 8 returns to vPozicIgrok20, the step-1 table,
                                                                                                                                            ' keyed on next7 or alt7.
                                                                                                                                            For row8 = 0 To vNumPozicIgrok20 - 1
                                                                                                                                                ' Step 8 scans vPozicIgrok20 from row 0 again. A row
                                                                                                                                                ' already used as step 1 can also serve as step 8
                                                                                                                                                ' when its key matches next7 or alt7.
                                                                                                                                                rowKey = vPozicIgrok20(row8, 0)
                                                                                                                                                If rowKey = next7 Or rowKey = alt7 Then
                                                                                                                                                    ' Step 8 reads the same columns as step 1. cell8 is
                                                                                                                                                    ' the step-8 key and equals next7 or alt7.
                                                                                                                                                    cell8 = vPozicIgrok20(row8, 0) : next8 = vPozicIgrok20(row8, 1) : extra8A = vPozicIgrok20(row8, 3) :
                                                                                                                                                    extra8B = vPozicIgrok20(row8, 4) : extra8C = vPozicIgrok20(row8, 5)
                                                                                                                                                    ' other8 follows the same rule as the earlier
                                                                                                                                                    ' levels. The branch of step 7 that this row did not
                                                                                                                                                    ' match must also pass fAdvantage_loss.
                                                                                                                                                    If (f2.fPosRoundPos(cell8, next8) And Not f2.fAdvantage_loss(next8)) Then
                                                                                                                                                        ' Reached only when fPosRoundPos(cell8, next8) is
                                                                                                                                                        ' true and fAdvantage_loss(next8) is false.
                                                                                                                                                        found8 = 0
                                                                                                                                                        If found8 = 0 Then
                                                                                                                                                            If rowKey = next7 Then
                                                                                                                                                                other8 = alt7
                                                                                                                                                                found8 = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        If found8 = 0 Then
                                                                                                                                                            If rowKey = alt7 Then
                                                                                                                                                                other8 = next7
                                                                                                                                                                found8 = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        ' The row passed the key test on next7 or alt7, so
                                                                                                                                                        ' found8 is always 1 here.
                                                                                                                                                        If found8 = 1 Then
                                                                                                                                                            ' Once this test passes, every branch not taken
                                                                                                                                                            ' along the chain has been screened: other3, other4,
                                                                                                                                                            ' other5, other7 and other8 have each failed
                                                                                                                                                            ' fAdvantage_loss.
                                                                                                                                                            If Not f2.fAdvantage_loss(other8) Then
                                                                                                                                                                ' And and Or here do not short-circuit.
                                                                                                                                                                ' fCourseIsResolved_2 and
                                                                                                                                                                ' fCheck_DangerousCagesAtDagger are therefore both
                                                                                                                                                                ' called for every candidate that gets this far,
                                                                                                                                                                ' whatever Igrok holds. When Igrok is "+", cell8
                                                                                                                                                                ' must also fail fCheck_DangerousCagesAtDagger. When
                                                                                                                                                                ' Igrok is "0" that result is ignored, and any other
                                                                                                                                                                ' Igrok value rejects the candidate.
                                                                                                                                                                If (f2.fCourseIsResolved_2(cell8, n) And (((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(cell8))) Or (Igrok = "0"))) Then
                                                                                                                                                                    ' cell8 is the key of the final row, so the n = 2
                                                                                                                                                                    ' search stores the end of the chain as the move.
                                                                                                                                                                    vPozicIgrok = cell8
                                                                                                                                                                    ' Return ends the search at the first qualifying
                                                                                                                                                                    ' chain, so no later row is examined.
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                    ' When no chain qualifies, every loop runs out and
                                                                                                                                                                    ' the Sub ends without touching vPozicIgrok or
                                                                                                                                                                    ' vFlag3, so both keep whatever they held before the
                                                                                                                                                                    ' call.
                                                                                                                                                                    Return
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            Next row8
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                        Next row7
                                                                                                                    End If
                                                                                                                End If
                                                                                                            Next row6

                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next row5

                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next row4

                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next row3

                                End If
                        End Select
                    Next row2

                End If
            Next row1
        End If
        ' This block follows the n = 2 block step for step, using the vPozicProtivnik tables and
        ' fAdvantage_prize_4Z in place of fAdvantage_loss. Only the final check and the stored
        ' cell differ, so a change to the chain rules has to be made in both blocks.
        If n = 1 Then
            ' Only the first vNumPozicProtivnik20 rows are read. A count of 0 leaves the loop
            ' empty, and the n = 1 search ends with no move stored.
            For row1 = 0 To vNumPozicProtivnik20 - 1
                ' Columns 0 and 1 give cell1 and next1. As in the n = 2 block, the step-2 rows are
                ' chosen by this row's column 0 key, not by next1.
                cell1 = vPozicProtivnik20(row1, 0) : next1 = vPozicProtivnik20(row1, 1) : extra1A = vPozicProtivnik20(row1, 3) :
                extra1B = vPozicProtivnik20(row1, 4) : extra1C = vPozicProtivnik20(row1, 5)
                ' Same step-1 test as in the n = 2 block, with next1 screened by
                ' fAdvantage_prize_4Z.
                If (f2.fPosRoundPos(cell1, next1) And Not f2.fAdvantage_prize_4Z(next1)) Then

                    ' Step 2 scans vPozicProtivnik15 in full for each step-1 row that passes. Like
                    ' every level here, it starts again from row 0 for each outer row.
                    For row2 = 0 To vNumPozicProtivnik15 - 1
                        ' For example, with cell1 = 40, only vPozicProtivnik15 rows whose column 0
                        ' holds 40 go on to the side-cell test.
                        rowKey = vPozicProtivnik15(row2, 0)
                        Select Case rowKey
                            Case cell1
                                ' Same layout as vPozicIgrok15: next in column 1, alternate in 2,
                                ' owner in 3, side cells in 6 and 7.
                                cell2 = vPozicProtivnik15(row2, 0) : next2 = vPozicProtivnik15(row2, 1) : alt2 = vPozicProtivnik15(row2, 2) :
                                side2A = vPozicProtivnik15(row2, 6) : side2B = vPozicProtivnik15(row2, 7) : owner2 = vPozicProtivnik15(row2, 3)
                                ' And does not short-circuit, so fAdvantage_prize_4Z is called on
                                ' both side cells even when the first result already rejects the
                                ' row.
                                If (Not f2.fAdvantage_prize_4Z(side2A) And Not f2.fAdvantage_prize_4Z(side2B)) Then

                                    ' Step 3 reads vPozicProtivnik27, the counterpart of
                                    ' vPozicIgrok27, once for each step-2 row that passes.
                                    For row3 = 0 To vNumPozicProtivnik27 - 1

                                        ' rowKey now holds this table's key, and the Case below
                                        ' compares it with both branches of the step-2 row.
                                        rowKey = vPozicProtivnik27(row3, 0)
                                        Select Case rowKey
                                            ' With next2 = 14 and alt2 = 22, rows keyed 14 or 22
                                            ' enter. If both branches are 14, a row keyed 14 still
                                            ' enters only once.
                                            Case next2, alt2
                                                ' mark3A and mark3B stay in force for the rest of
                                                ' this chain and are compared at steps 4 to 7.
                                                cell3 = vPozicProtivnik27(row3, 0) : next3 = vPozicProtivnik27(row3, 1) : alt3 = vPozicProtivnik27(row3, 2) :
                                                mark3A = vPozicProtivnik27(row3, 3) : mark3B = vPozicProtivnik27(row3, 4)
                                                ' For example, with owner2 = 5, a row with marks (5,
                                                ' 8) or (8, 5) is dropped, while a row with (6, 8)
                                                ' goes on.
                                                If (Not ((mark3A = owner2) Or (mark3B = owner2))) Then
                                                    ' found3 restarts at 0 for each row that passes the
                                                    ' owner test.
                                                    found3 = 0
                                                    If found3 = 0 Then
                                                        ' The next2 test runs first, so a row is treated as
                                                        ' following next2 whenever its key equals next2.
                                                        If rowKey = next2 Then
                                                            other3 = alt2
                                                            found3 = 1
                                                        End If
                                                    End If
                                                    ' found3 is still 0 here only when rowKey is not
                                                    ' next2, which leaves alt2 as the only key the
                                                    ' Select Case could have admitted.
                                                    If found3 = 0 Then
                                                        If rowKey = alt2 Then
                                                            other3 = next2
                                                            found3 = 1
                                                        End If
                                                    End If
                                                    ' Always true here, because the Select Case admitted
                                                    ' only next2 or alt2.
                                                    If found3 = 1 Then
                                                        ' With next2 = 14, alt2 = 22 and a row keyed 22,
                                                        ' other3 is 14, and fAdvantage_prize_4Z(14) must be
                                                        ' false for the chain to go on.
                                                        If Not f2.fAdvantage_prize_4Z(other3) Then

                                                            ' Step 4 reuses vPozicProtivnik15, the step-2 table,
                                                            ' now keyed on next3 or alt3.
                                                            For row4 = 0 To vNumPozicProtivnik15 - 1
                                                                rowKey = vPozicProtivnik15(row4, 0)
                                                                Select Case rowKey
                                                                    ' Rows keyed next3 or alt3 enter. All others fall
                                                                    ' through, and row4 advances.
                                                                    Case next3, alt3
                                                                        ' Same columns as step 2. owner4 and the two
                                                                        ' branches read here are the values that steps 5 to
                                                                        ' 7 compare and follow.
                                                                        cell4 = vPozicProtivnik15(row4, 0) : next4 = vPozicProtivnik15(row4, 1) : alt4 = vPozicProtivnik15(row4, 2) :
                                                                        side4A = vPozicProtivnik15(row4, 6) : side4B = vPozicProtivnik15(row4, 7) : owner4 = vPozicProtivnik15(row4, 3)
                                                                        ' owner4 must differ from owner2, mark3A and mark3B.
                                                                        ' With owner2 = 5 and marks (6, 8), owner4 values of
                                                                        ' 5, 6 and 8 are all rejected, and both side-cell
                                                                        ' calls still run because And does not
                                                                        ' short-circuit.
                                                                        If (Not (owner4 = owner2) And Not (owner4 = mark3A) And Not (owner4 = mark3B) And Not f2.fAdvantage_prize_4Z(side4A) And Not f2.fAdvantage_prize_4Z(side4B)) Then
                                                                            ' found4 restarts at 0 for each row that passes the
                                                                            ' owner and side-cell test.
                                                                            found4 = 0
                                                                            If found4 = 0 Then
                                                                                If rowKey = next3 Then
                                                                                    other4 = alt3
                                                                                    found4 = 1
                                                                                End If
                                                                            End If
                                                                            If found4 = 0 Then
                                                                                If rowKey = alt3 Then
                                                                                    other4 = next3
                                                                                    found4 = 1
                                                                                End If
                                                                            End If
                                                                            ' Always true, since the Select Case admitted only
                                                                            ' next3 or alt3.
                                                                            If found4 = 1 Then
                                                                                ' other4 is the step-3 branch that this row did not
                                                                                ' follow, screened with fAdvantage_prize_4Z.
                                                                                If Not f2.fAdvantage_prize_4Z(other4) Then

                                                                                    ' vPozicProtivnik24 is read with the vPozicIgrok24
                                                                                    ' layout, which has no alternate column, so step 6
                                                                                    ' can follow only next5.
                                                                                    For row5 = 0 To vNumPozicProtivnik24 - 1
                                                                                        rowKey = vPozicProtivnik24(row5, 0)
                                                                                        Select Case rowKey
                                                                                            ' Rows keyed next4 or alt4 enter. The pair test that
                                                                                            ' follows can send them on with Continue For before
                                                                                            ' any other check.
                                                                                            Case next4, alt4
                                                                                                ' Key in column 0, next in 1, marks in 2 and 3, side
                                                                                                ' cells in 4 and 5. cell5 is the value that the
                                                                                                ' final check tests and stores.
                                                                                                next5 = vPozicProtivnik24(row5, 1) : side5A = vPozicProtivnik24(row5, 4) : side5B = vPozicProtivnik24(row5, 5) :
                                                                                                mark5A = vPozicProtivnik24(row5, 2) : mark5B = vPozicProtivnik24(row5, 3) : cell5 = vPozicProtivnik24(row5, 0)
                                                                                                ' Same pair rule as step 5 of the n = 2 block: a
                                                                                                ' step-5 pair equal to the step-3 pair in either
                                                                                                ' order is skipped.
                                                                                                If ((mark5A = mark3A And mark5B = mark3B) Or (mark5A = mark3B And mark5B = mark3A)) Then
                                                                                                    ' Continue For skips the owner and side-cell tests
                                                                                                    ' below, so fAdvantage_prize_4Z is not called for a
                                                                                                    ' row whose mark pair repeats the step-3 pair.
                                                                                                    Continue For
                                                                                                End If
                                                                                                ' mark5A and mark5B are compared only with owner4
                                                                                                ' here. owner2 is not part of this test, and the
                                                                                                ' step-3 marks enter this step only through the pair
                                                                                                ' test above.
                                                                                                If (Not (mark5A = owner4) And Not (mark5B = owner4) And Not f2.fAdvantage_prize_4Z(side5A) And Not f2.fAdvantage_prize_4Z(side5B)) Then
                                                                                                    ' found5 restarts at 0 for each row that passes the
                                                                                                    ' owner and side-cell test.
                                                                                                    found5 = 0
                                                                                                    If found5 = 0 Then
                                                                                                        If rowKey = next4 Then
                                                                                                            other5 = alt4
                                                                                                            found5 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If found5 = 0 Then
                                                                                                        If rowKey = alt4 Then
                                                                                                            other5 = next4
                                                                                                            found5 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' Always true, because the Select Case admitted only
                                                                                                    ' next4 or alt4.
                                                                                                    If found5 = 1 Then
                                                                                                        ' other5 is the untaken step-4 branch. With next4 =
                                                                                                        ' 7, alt4 = 12 and a row keyed 7,
                                                                                                        ' fAdvantage_prize_4Z(12) must be false.
                                                                                                        If Not f2.fAdvantage_prize_4Z(other5) Then

                                                                                                            ' Step 6 is the third scan of vPozicProtivnik15 and
                                                                                                            ' follows next5 only, so it has no untaken branch to
                                                                                                            ' screen.
                                                                                                            For row6 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                rowKey = vPozicProtivnik15(row6, 0)
                                                                                                                ' For next5 = 27, only rows keyed 27 go on to the
                                                                                                                ' owner test.
                                                                                                                If rowKey = next5 Then
                                                                                                                    cell6 = vPozicProtivnik15(row6, 0) : next6 = vPozicProtivnik15(row6, 1) : alt6 = vPozicProtivnik15(row6, 2) :
                                                                                                                    side6A = vPozicProtivnik15(row6, 6) : side6B = vPozicProtivnik15(row6, 7) : owner6 = vPozicProtivnik15(row6, 3)
                                                                                                                    ' owner6 is checked against all six values collected
                                                                                                                    ' at steps 2 to 5. With owner2 = 5, step-3 marks (6,
                                                                                                                    ' 8), owner4 = 3 and step-5 marks (1, 9), owner6
                                                                                                                    ' must avoid 5, 6, 8, 3, 1 and 9.
                                                                                                                    If (Not (owner6 = owner2) And Not (owner6 = mark3A) And Not (owner6 = mark3B) And Not (owner6 = owner4) And Not (owner6 = mark5A) And Not (owner6 = mark5B) And Not f2.fAdvantage_prize_4Z(side6A) And Not f2.fAdvantage_prize_4Z(side6B)) Then

                                                                                                                        ' Step 7 is the second scan of vPozicProtivnik27,
                                                                                                                        ' read with the step-3 layout.
                                                                                                                        For row7 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                            rowKey = vPozicProtivnik27(row7, 0)
                                                                                                                            ' A row is kept when its key equals either branch of
                                                                                                                            ' step 6.
                                                                                                                            If rowKey = next6 Or rowKey = alt6 Then

                                                                                                                                cell7 = vPozicProtivnik27(row7, 0) : next7 = vPozicProtivnik27(row7, 1) : alt7 = vPozicProtivnik27(row7, 2) :
                                                                                                                                mark7A = vPozicProtivnik27(row7, 3) : mark7B = vPozicProtivnik27(row7, 4)
                                                                                                                                ' With step-3 marks (6, 8) and step-5 marks (1, 9),
                                                                                                                                ' the step-7 pairs (6, 8), (8, 6), (1, 9) and (9, 1)
                                                                                                                                ' are skipped, while (6, 9) goes on to the owner
                                                                                                                                ' test.
                                                                                                                                If ((mark7A = mark3A And mark7B = mark3B) Or (mark7A = mark3B And mark7B = mark3A) Or ((mark7A = mark5A And mark7B = mark5B) Or (mark7A = mark5B And mark7B = mark5A) Or (mark7A = mark5A And mark7B = mark5B) Or (mark7A = mark5B And mark7B = mark5A))) Then
                                                                                                                                    ' This Continue For moves to the next row7 before
                                                                                                                                    ' the owner test, so other7 is not screened for such
                                                                                                                                    ' rows.
                                                                                                                                    Continue For
                                                                                                                                End If

                                                                                                                                ' With owners 5, 3 and 7 from steps 2, 4 and 6, any
                                                                                                                                ' step-7 mark equal to 5, 3 or 7 rejects the row.
                                                                                                                                If (Not ((mark7A = owner2) Or (mark7B = owner2)) And Not ((mark7A = owner4) Or (mark7B = owner4)) And Not ((mark7A = owner6) Or (mark7B = owner6))) Then
                                                                                                                                    ' found7 restarts at 0 for each row that passes the
                                                                                                                                    ' owner test.
                                                                                                                                    found7 = 0
                                                                                                                                    If found7 = 0 Then
                                                                                                                                        If rowKey = next6 Then
                                                                                                                                            other7 = alt6
                                                                                                                                            found7 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If found7 = 0 Then
                                                                                                                                        If rowKey = alt6 Then
                                                                                                                                            other7 = next6
                                                                                                                                            found7 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' Always true, because the If that admitted this row
                                                                                                                                    ' required its key to be next6 or alt6.
                                                                                                                                    If found7 = 1 Then
                                                                                                                                        ' Only other7 is screened at this step, because
                                                                                                                                        ' vPozicProtivnik27 rows carry no side cells.
                                                                                                                                        If Not f2.fAdvantage_prize_4Z(other7) Then
                                                                                                                                            ' Step 8 rescans vPozicProtivnik20 from row 0, so
                                                                                                                                            ' the step-1 row itself may also serve as step 8.
                                                                                                                                            For row8 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                                rowKey = vPozicProtivnik20(row8, 0)
                                                                                                                                                ' The key must equal next7 or alt7, the two branches
                                                                                                                                                ' of the step-7 row.
                                                                                                                                                If rowKey = next7 Or rowKey = alt7 Then
                                                                                                                                                    cell8 = vPozicProtivnik20(row8, 0) : next8 = vPozicProtivnik20(row8, 1) : extra8A = vPozicProtivnik20(row8, 3) :
                                                                                                                                                    extra8B = vPozicProtivnik20(row8, 4) : extra8C = vPozicProtivnik20(row8, 5)
                                                                                                                                                    ' Step 8 repeats the step-1 test on cell8 and next8,
                                                                                                                                                    ' with fAdvantage_prize_4Z applied to next8.
                                                                                                                                                    If (f2.fPosRoundPos(cell8, next8) And Not f2.fAdvantage_prize_4Z(next8)) Then
                                                                                                                                                        ' found8 restarts at 0 for each row that passes the
                                                                                                                                                        ' step-8 test.
                                                                                                                                                        found8 = 0
                                                                                                                                                        If found8 = 0 Then
                                                                                                                                                            If rowKey = next7 Then
                                                                                                                                                                other8 = alt7
                                                                                                                                                                found8 = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        If found8 = 0 Then
                                                                                                                                                            If rowKey = alt7 Then
                                                                                                                                                                other8 = next7
                                                                                                                                                                found8 = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        ' Always true, since the row's key already matched
                                                                                                                                                        ' next7 or alt7.
                                                                                                                                                        If found8 = 1 Then
                                                                                                                                                            ' other8 is the last untaken branch. After it, the
                                                                                                                                                            ' final test looks at neither cell8 nor next8.
                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(other8) Then
                                                                                                                                                                ' This branch screens cell5, the key of the matched
                                                                                                                                                                ' fifth-step row, not cell8. It must pass
                                                                                                                                                                ' fCourseIsResolved_2 both for n and for 2, while
                                                                                                                                                                ' the n = 2 block checks cell8 against n only. When
                                                                                                                                                                ' Igrok is "+", cell5 must also fail
                                                                                                                                                                ' fCheck_DangerousCagesAtDagger. When Igrok is "0"
                                                                                                                                                                ' that test does not count, and any other Igrok
                                                                                                                                                                ' value rejects every chain.
                                                                                                                                                                If (f2.fCourseIsResolved_2(cell5, n) And f2.fCourseIsResolved_2(cell5, 2) And (((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(cell5))) Or (Igrok = "0"))) Then
                                                                                                                                                                    ' The stored move here is cell5, so steps 6 to 8
                                                                                                                                                                    ' only have to exist and pass their tests for this
                                                                                                                                                                    ' move to be taken. Storing cell8 instead would
                                                                                                                                                                    ' change which move the n = 1 search returns.
                                                                                                                                                                    vPozicIgrok = cell5
                                                                                                                                                                    ' vFlag3 is set only on success. Nothing in this Sub
                                                                                                                                                                    ' sets it back to 0, so a 1 seen after the call may
                                                                                                                                                                    ' also remain from an earlier call.
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                    ' Return leaves the Sub from inside all eight loops,
                                                                                                                                                                    ' so later rows of every table are never read.
                                                                                                                                                                    Return
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            Next row8
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                        Next row7
                                                                                                                    End If
                                                                                                                End If
                                                                                                            Next row6

                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next row5
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next row4

                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next row3

                                End If
                        End Select
                    Next row2

                End If
            Next row1
        End If
    End Sub
End Class
