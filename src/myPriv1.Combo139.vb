Partial Public Class myPriv1


    ''' <summary>
    ''' Searches for a move for side n. For n = 2 it walks the vPozicIgrok tables and rejects cells
    ''' flagged by fAdvantage_loss. For n = 1 it walks the vPozicProtivnik tables and rejects cells
    ''' flagged by fAdvantage_prize_4Z. Any other n does nothing. The chain runs in this order: a
    ''' 20-row, the 15-rows keyed by its position, the 24-rows keyed by one of that row's links, the
    ''' 15-rows keyed by the 24-row's link, then the 20-rows keyed by one of that row's links. Every
    ''' cell on the way must pass the side's flag check. A count of 0 skips the loops and leaves
    ''' vPozicIgrok and vFlag3 untouched.
    ''' </summary>
    Private Sub fCombo139(ByVal n As Integer)


        ' Each group of locals holds the columns read from one row of the chain: the first 20-row,
        ' the first 15-row, the 24-row, the second 15-row and the last 20-row. Both side branches
        ' reuse the same variables. Every value a test reads is assigned earlier in the same pass
        ' of the chain, so a value left over from a previous candidate is never tested.
        Dim movePos, rowKey, cell20, extra20A, extra20B, extra20C As Integer
        Dim key15, link15A, link15B, side15A, side15B, mark15 As Integer
        Dim link24, side24A, side24B, mark24A, mark24B, key24, otherLink As Integer
        Dim key15b, link15bA, link15bB, side15bA, side15bB, mark15b As Integer
        Dim key20b, cell20b, extra20bA, extra20bB, extra20bC As Integer
        Dim otherLink2, otherSide, otherSide2 As Integer
        ' The found flags only ever hold 0 or 1. Each one is cleared just before its pair of
        ' matching tests and checked right after them, so a match from an earlier candidate cannot
        ' carry over into the next one.
        Dim found1, found2, found3, found4 As Integer
        ' idx15 and idx15b scan the same 15-table independently, and idx20 and idx20b scan the
        ' same 20-table. A row can therefore start a chain and also finish one, for example when a
        ' 20-row's key equals one of the second 15-row's links.
        Dim idx20, idx15, idx24, idx15b, idx20b As Integer

        ' The two sides are handled by separate If blocks rather than If/ElseIf. Since n cannot
        ' equal both 1 and 2, at most one block runs per call.
        If n = 2 Then
            ' idx20 drives the outermost loop, so every chain that starts from row 0 is exhausted
            ' before row 1 is tried.
            For idx20 = 0 To vNumPozicIgrok20 - 1
                ' Column 0 becomes the candidate move and column 1 the cell that is tested against
                ' it. Column 2 of the 20-row is never read.
                movePos = vPozicIgrok20(idx20, 0) : cell20 = vPozicIgrok20(idx20, 1) : extra20A = vPozicIgrok20(idx20, 3) : extra20B = vPozicIgrok20(idx20, 4) : extra20C = vPozicIgrok20(idx20, 5)
                ' cell20 must satisfy fPosRoundPos with movePos and must not be flagged.
                ' fAdvantage_loss is called even when fPosRoundPos fails, because And does not
                ' short-circuit.
                If f2.fPosRoundPos(movePos, cell20) And Not f2.fAdvantage_loss(cell20) Then
                    ' The whole 15-table is rescanned for each 20-row that passes, so the work
                    ' grows with the product of the table sizes. Several 15-rows keyed on the same
                    ' movePos each start their own chain.
                    For idx15 = 0 To vNumPozicIgrok15 - 1
                        ' rowKey has to be reloaded on every pass because the deeper loops reuse
                        ' it for the keys of other tables.
                        rowKey = vPozicIgrok15(idx15, 0)
                        ' Select Case evaluates rowKey once, so when the inner loops overwrite
                        ' rowKey inside this Case, the branch already chosen does not change. The
                        ' next iteration reloads rowKey.
                        Select Case rowKey
                            ' Only 15-rows keyed on the candidate move go deeper. Any other row
                            ' falls through the Select without action.
                            Case movePos
                                ' Columns 1 and 2 give the two links, column 3 the mark, and
                                ' columns 6 and 7 the two sides. Columns 4 and 5 are not read.
                                ' Example: a row (10, 8, 12, 4, x, x, 3, 7) yields links 8 and 12,
                                ' mark 4 and sides 3 and 7.
                                key15 = vPozicIgrok15(idx15, 0) : link15A = vPozicIgrok15(idx15, 1) : link15B = vPozicIgrok15(idx15, 2) : side15A = vPozicIgrok15(idx15, 6) : side15B = vPozicIgrok15(idx15, 7) : mark15 = vPozicIgrok15(idx15, 3)
                                If True Then
                                    ' Each 24-row is compared with the links of the 15-row
                                    ' selected above. A 24-row keyed on neither link never reaches
                                    ' the tests inside the Case.
                                    For idx24 = 0 To vNumPozicIgrok24 - 1
                                        rowKey = vPozicIgrok24(idx24, 0)
                                        Select Case rowKey
                                            ' With links 8 and 12, rows keyed 8 and rows keyed 12
                                            ' both qualify, and each is tried in table order. A
                                            ' 24-row keyed on a link therefore leads back to the
                                            ' first 15-row through that link.
                                            Case link15A, link15B
                                                ' Column 1 holds the single link used to find the
                                                ' second 15-row, columns 2 and 3 hold the marks, and
                                                ' columns 4 and 5 hold the sides. key24 keeps the
                                                ' row key, but the later tests use rowKey instead.
                                                link24 = vPozicIgrok24(idx24, 1) : side24A = vPozicIgrok24(idx24, 4) : side24B = vPozicIgrok24(idx24, 5) : mark24A = vPozicIgrok24(idx24, 2) : mark24B = vPozicIgrok24(idx24, 3) : key24 = vPozicIgrok24(idx24, 0)
                                                ' Exit Select moves on to the next 24-row. A 24-row
                                                ' with the same side pair as the 15-row is rejected
                                                ' in either order, for example (3,7) against (7,3).
                                                If (side24A = side15A And side24B = side15B) Or (side24A = side15B And side24B = side15A) Then Exit Select
                                                ' The two rows must share a mark: mark15 must equal
                                                ' mark24A or mark24B.
                                                If Not (mark15 = mark24A Or mark15 = mark24B) Then Exit Select
                                                ' found1 is cleared for every 24-row that survives
                                                ' both Exit Select filters.
                                                found1 = 0

                                                ' The Case above guarantees that rowKey equals
                                                ' link15A or link15B, so found1 always ends at 1.
                                                ' When both links are equal, the first test wins.
                                                ' Example: links 8 and 12 with rowKey 12 give
                                                ' otherLink 8.
                                                If found1 = 0 Then
                                                    ' rowKey still holds the key of the current 24-row
                                                    ' here. This block must stay ahead of the idx15b
                                                    ' loop, which overwrites rowKey.
                                                    If rowKey = link15A Then
                                                        otherLink = link15B
                                                        found1 = 1
                                                    End If
                                                End If
                                                ' This test is reached only when rowKey equals
                                                ' link15B and not link15A.
                                                If found1 = 0 Then
                                                    If rowKey = link15B Then
                                                        otherLink = link15A
                                                        found1 = 1
                                                    End If
                                                End If


                                                If found1 = 1 Then
                                                    ' otherLink is the link of the 15-row that this
                                                    ' 24-row was not keyed on. It must be unflagged
                                                    ' before the deeper search starts.
                                                    If Not f2.fAdvantage_loss(otherLink) Then

                                                        ' The second 15-row search starts again from row 0.
                                                        ' If link24 equals movePos, the first 15-row is
                                                        ' reached again, but it then fails the mark test
                                                        ' below because its mark equals mark15.
                                                        For idx15b = 0 To vNumPozicIgrok15 - 1
                                                            rowKey = vPozicIgrok15(idx15b, 0)
                                                            Select Case rowKey
                                                                ' Only 15-rows keyed exactly on the 24-row's link
                                                                ' continue. There is one link here, not two as in
                                                                ' the earlier Case.
                                                                Case link24
                                                                    ' The layout matches the first 15-row. key15b equals
                                                                    ' link24 at this point, and the side match against
                                                                    ' side15A and side15B further down depends on that.
                                                                    key15b = vPozicIgrok15(idx15b, 0) : link15bA = vPozicIgrok15(idx15b, 1) : link15bB = vPozicIgrok15(idx15b, 2) : side15bA = vPozicIgrok15(idx15b, 6) : side15bB = vPozicIgrok15(idx15b, 7) : mark15b = vPozicIgrok15(idx15b, 3)
                                                                    ' The second 15-row must carry a mark that differs
                                                                    ' from all three marks seen so far, and both of its
                                                                    ' sides must be unflagged. All five terms are
                                                                    ' evaluated, because And does not short-circuit.
                                                                    If Not mark15b = mark15 And Not mark15b = mark24A And Not mark15b = mark24B And Not f2.fAdvantage_loss(side15bA) And Not f2.fAdvantage_loss(side15bB) Then

                                                                        ' The last 20-row must be keyed on one of the second
                                                                        ' 15-row's links, and its cell must be unflagged.
                                                                        For idx20b = 0 To vNumPozicIgrok20 - 1
                                                                            ' From here rowKey holds the key of the last 20-row,
                                                                            ' replacing the key of the second 15-row, which is
                                                                            ' no longer needed.
                                                                            rowKey = vPozicIgrok20(idx20b, 0)
                                                                            Select Case rowKey
                                                                                ' Example: with links 5 and 11 on the second 15-row,
                                                                                ' 20-rows keyed 5 or 11 qualify, each in table
                                                                                ' order.
                                                                                Case link15bA, link15bB
                                                                                    ' Of the columns read here, only column 1 takes part
                                                                                    ' in a test. key20b holds the same value as rowKey.
                                                                                    key20b = vPozicIgrok20(idx20b, 0) : cell20b = vPozicIgrok20(idx20b, 1) : extra20bA = vPozicIgrok20(idx20b, 3) : extra20bB = vPozicIgrok20(idx20b, 4) : extra20bC = vPozicIgrok20(idx20b, 5)

                                                                                    ' A flagged cell discards only this 20-row. The loop
                                                                                    ' moves on to the next one.
                                                                                    If Not f2.fAdvantage_loss(cell20b) Then

                                                                                        ' found2 is cleared for each 20-row whose cell
                                                                                        ' passed.
                                                                                        found2 = 0

                                                                                        ' As with found1, the Case guarantees a match.
                                                                                        ' otherLink2 is the link of the second 15-row that
                                                                                        ' this 20-row was not keyed on.
                                                                                        If found2 = 0 Then
                                                                                            ' Example: links 5 and 11 with rowKey 5 give
                                                                                            ' otherLink2 11.
                                                                                            If rowKey = link15bA Then
                                                                                                otherLink2 = link15bB
                                                                                                found2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' This test is reached only when rowKey equals
                                                                                        ' link15bB and not link15bA.
                                                                                        If found2 = 0 Then
                                                                                            If rowKey = link15bB Then
                                                                                                otherLink2 = link15bA
                                                                                                found2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If found2 = 1 Then
                                                                                            ' The link that this 20-row was keyed on is not
                                                                                            ' passed to fAdvantage_loss here. Only cell20b and
                                                                                            ' the other link are checked at this step.
                                                                                            If Not f2.fAdvantage_loss(otherLink2) Then


                                                                                                ' found3 is cleared before the first 15-row's sides
                                                                                                ' are matched against key15b.
                                                                                                found3 = 0

                                                                                                ' key15b equals link24, so this picks the side of
                                                                                                ' the first 15-row opposite the one the 24-row links
                                                                                                ' to. If neither side matches, found3 stays 0 and
                                                                                                ' the candidate is dropped.
                                                                                                If found3 = 0 Then
                                                                                                    ' Example: sides 3 and 7 with key15b 3 give
                                                                                                    ' otherSide 7.
                                                                                                    If side15A = key15b Then
                                                                                                        otherSide = side15B
                                                                                                        found3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' When side15A and side15B are equal and match
                                                                                                ' key15b, the first test has already set otherSide,
                                                                                                ' so this one is skipped.
                                                                                                If found3 = 0 Then
                                                                                                    If side15B = key15b Then
                                                                                                        otherSide = side15A
                                                                                                        found3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' The candidate survives only when one of the first
                                                                                                ' 15-row's sides equals link24.
                                                                                                If found3 = 1 Then
                                                                                                    If Not f2.fAdvantage_loss(otherSide) Then

                                                                                                        ' found4 is cleared before the 24-row's sides are
                                                                                                        ' matched against the candidate move.
                                                                                                        found4 = 0

                                                                                                        ' One side of the 24-row must be movePos, and its
                                                                                                        ' other side must be unflagged. Otherwise found4
                                                                                                        ' stays 0 and the candidate is dropped.
                                                                                                        If found4 = 0 Then
                                                                                                            ' Example: 24-row sides 10 and 14 with movePos 10
                                                                                                            ' give otherSide2 14. If movePos is neither side,
                                                                                                            ' the chain ends here for this 24-row.
                                                                                                            If side24A = movePos Then
                                                                                                                otherSide2 = side24B
                                                                                                                found4 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' This test is reached only when side24A differs
                                                                                                        ' from movePos.
                                                                                                        If found4 = 0 Then
                                                                                                            If side24B = movePos Then
                                                                                                                otherSide2 = side24A
                                                                                                                found4 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If found4 = 1 Then
                                                                                                            ' This is the last cell screened on this side. A
                                                                                                            ' flagged otherSide2 drops only this last 20-row,
                                                                                                            ' and the loops carry on.
                                                                                                            If Not f2.fAdvantage_loss(otherSide2) Then

                                                                                                                ' VB And and Or do not short-circuit, so
                                                                                                                ' fCourseIsResolved_2 and
                                                                                                                ' fCheck_DangerousCagesAtDagger are both called for
                                                                                                                ' every candidate that gets this far, even when
                                                                                                                ' Igrok is "0". And binds tighter than Or, so the
                                                                                                                ' test reads (Igrok = "+" And not dangerous) Or
                                                                                                                ' Igrok = "0". Any other value of Igrok never
                                                                                                                ' accepts a move.
                                                                                                                If f2.fCourseIsResolved_2(movePos, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(movePos) Or Igrok = "0") Then
                                                                                                                    ' The method returns on the first match, so the row
                                                                                                                    ' order of the tables decides which move is chosen
                                                                                                                    ' when several qualify. vPozicIgrok is written only
                                                                                                                    ' on success.
                                                                                                                    vPozicIgrok = movePos
                                                                                                                    ' This method never sets vFlag3 to any other value,
                                                                                                                    ' so a 1 left from an earlier call stays 1 when this
                                                                                                                    ' call finds nothing.
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Return leaves all five nested loops at once, so no
                                                                                                                    ' later row can replace the move just stored.
                                                                                                                    Return
                                                                                                                End If

                                                                                                            End If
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
                                                End If

                                        End Select
                                    Next
                                End If

                        End Select
                    Next
                End If

            Next
        End If

        ' This block is reached only when the side-2 block did not apply, because for n = 2 the
        ' condition here is false.
        If n = 1 Then
            ' The opponent's 20-table has its own count, so the two sides' tables can differ in
            ' length and are never mixed within one chain.
            For idx20 = 0 To vNumPozicProtivnik20 - 1
                ' The columns match the side-2 start: column 0 is the candidate move, column 1 its
                ' paired cell, and column 2 is unused.
                movePos = vPozicProtivnik20(idx20, 0) : cell20 = vPozicProtivnik20(idx20, 1) : extra20A = vPozicProtivnik20(idx20, 3) : extra20B = vPozicProtivnik20(idx20, 4) : extra20C = vPozicProtivnik20(idx20, 5)
                ' Opponent side: cells are screened with fAdvantage_prize_4Z instead of
                ' fAdvantage_loss. Apart from that and the extra check before the move is
                ' recorded, the chain matches the n = 2 branch step for step, so keep the two
                ' branches in step when changing either.
                If f2.fPosRoundPos(movePos, cell20) And Not f2.fAdvantage_prize_4Z(cell20) Then

                    ' For each opponent 20-row that passes, the whole opponent 15-table is
                    ' scanned, and every row keyed on movePos begins a separate chain.
                    For idx15 = 0 To vNumPozicProtivnik15 - 1
                        rowKey = vPozicProtivnik15(idx15, 0)
                        Select Case rowKey
                            ' A 15-row keyed on anything other than movePos does nothing here.
                            Case movePos
                                ' Example: a row (6, 20, 31, 4, x, x, 2, 9) gives links 20 and 31,
                                ' mark 4 and sides 2 and 9.
                                key15 = vPozicProtivnik15(idx15, 0) : link15A = vPozicProtivnik15(idx15, 1) : link15B = vPozicProtivnik15(idx15, 2) : side15A = vPozicProtivnik15(idx15, 6) : side15B = vPozicProtivnik15(idx15, 7) : mark15 = vPozicProtivnik15(idx15, 3)
                                If True Then
                                    ' Opponent 24-rows are tried in table order for each first
                                    ' 15-row that qualifies.
                                    For idx24 = 0 To vNumPozicProtivnik24 - 1
                                        rowKey = vPozicProtivnik24(idx24, 0)
                                        Select Case rowKey
                                            ' With links 20 and 31, only 24-rows keyed 20 or 31
                                            ' enter this Case.
                                            Case link15A, link15B
                                                link24 = vPozicProtivnik24(idx24, 1) : side24A = vPozicProtivnik24(idx24, 4) : side24B = vPozicProtivnik24(idx24, 5) : mark24A = vPozicProtivnik24(idx24, 2) : mark24B = vPozicProtivnik24(idx24, 3) : key24 = vPozicProtivnik24(idx24, 0)
                                                ' Example: 15-row sides (2,9) reject 24-rows with
                                                ' sides (2,9) or (9,2), but let (2,5) through.
                                                If (side24A = side15A And side24B = side15B) Or (side24A = side15B And side24B = side15A) Then Exit Select
                                                ' Example: with mark15 4, 24-row marks (4,6) pass
                                                ' and marks (5,6) skip the row.
                                                If Not (mark15 = mark24A Or mark15 = mark24B) Then Exit Select
                                                ' found1 is cleared per opponent 24-row that passes
                                                ' both filters.
                                                found1 = 0

                                                If found1 = 0 Then
                                                    ' Example: links 20 and 31 with rowKey 20 give
                                                    ' otherLink 31, and with rowKey 31 the second test
                                                    ' below gives 20.
                                                    If rowKey = link15A Then
                                                        otherLink = link15B
                                                        found1 = 1
                                                    End If
                                                End If
                                                If found1 = 0 Then
                                                    If rowKey = link15B Then
                                                        otherLink = link15A
                                                        found1 = 1
                                                    End If
                                                End If


                                                If found1 = 1 Then
                                                    ' A flagged otherLink drops this 24-row before any
                                                    ' second 15-row is looked up.
                                                    If Not f2.fAdvantage_prize_4Z(otherLink) Then

                                                        ' This search restarts from row 0 of the opponent
                                                        ' 15-table for every 24-row that gets this far.
                                                        For idx15b = 0 To vNumPozicProtivnik15 - 1
                                                            rowKey = vPozicProtivnik15(idx15b, 0)
                                                            Select Case rowKey
                                                                ' Only opponent 15-rows keyed exactly on link24 go
                                                                ' on.
                                                                Case link24
                                                                    key15b = vPozicProtivnik15(idx15b, 0) : link15bA = vPozicProtivnik15(idx15b, 1) : link15bB = vPozicProtivnik15(idx15b, 2) : side15bA = vPozicProtivnik15(idx15b, 6) : side15bB = vPozicProtivnik15(idx15b, 7) : mark15b = vPozicProtivnik15(idx15b, 3)
                                                                    ' Example: with marks 4, 4 and 6 already seen, a
                                                                    ' second 15-row with mark 5 passes the mark part,
                                                                    ' while mark 4 or mark 6 fails it. Both of its sides
                                                                    ' must also be unflagged.
                                                                    If Not mark15b = mark15 And Not mark15b = mark24A And Not mark15b = mark24B And Not f2.fAdvantage_prize_4Z(side15bA) And Not f2.fAdvantage_prize_4Z(side15bB) Then

                                                                        ' Each opponent 20-row keyed on either link of the
                                                                        ' second 15-row is tried, in table order.
                                                                        For idx20b = 0 To vNumPozicProtivnik20 - 1
                                                                            rowKey = vPozicProtivnik20(idx20b, 0)
                                                                            Select Case rowKey
                                                                                Case link15bA, link15bB
                                                                                    ' Only cell20b is tested among these columns. key20b
                                                                                    ' equals rowKey here.
                                                                                    key20b = vPozicProtivnik20(idx20b, 0) : cell20b = vPozicProtivnik20(idx20b, 1) : extra20bA = vPozicProtivnik20(idx20b, 3) : extra20bB = vPozicProtivnik20(idx20b, 4) : extra20bC = vPozicProtivnik20(idx20b, 5)

                                                                                    ' A flagged cell skips only this opponent 20-row.
                                                                                    If Not f2.fAdvantage_prize_4Z(cell20b) Then

                                                                                        ' found2 is cleared per 20-row whose cell passed.
                                                                                        found2 = 0

                                                                                        If found2 = 0 Then
                                                                                            ' Example: links 14 and 17 with rowKey 17 fail this
                                                                                            ' test, so the next test sets otherLink2 to 14.
                                                                                            If rowKey = link15bA Then
                                                                                                otherLink2 = link15bB
                                                                                                found2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If found2 = 0 Then
                                                                                            If rowKey = link15bB Then
                                                                                                otherLink2 = link15bA
                                                                                                found2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If found2 = 1 Then
                                                                                            ' Both the cell and the other link of the second
                                                                                            ' 15-row must be unflagged before the first 15-row's
                                                                                            ' sides are examined.
                                                                                            If Not f2.fAdvantage_prize_4Z(otherLink2) Then


                                                                                                ' found3 is cleared before matching key15b, which
                                                                                                ' equals link24, against the first 15-row's sides.
                                                                                                found3 = 0

                                                                                                If found3 = 0 Then
                                                                                                    ' Example: sides 2 and 9 with key15b 9 fail this
                                                                                                    ' test, and the next test gives otherSide 2.
                                                                                                    If side15A = key15b Then
                                                                                                        otherSide = side15B
                                                                                                        found3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If found3 = 0 Then
                                                                                                    If side15B = key15b Then
                                                                                                        otherSide = side15A
                                                                                                        found3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' If neither side equals key15b, the candidate is
                                                                                                ' dropped here and the 20-row loop continues.
                                                                                                If found3 = 1 Then
                                                                                                    If Not f2.fAdvantage_prize_4Z(otherSide) Then

                                                                                                        ' found4 is cleared before the 24-row's sides are
                                                                                                        ' matched against movePos.
                                                                                                        found4 = 0

                                                                                                        If found4 = 0 Then
                                                                                                            ' Example: 24-row sides 6 and 13 with movePos 6 give
                                                                                                            ' otherSide2 13. With movePos 8, neither test
                                                                                                            ' matches and the chain stops.
                                                                                                            If side24A = movePos Then
                                                                                                                otherSide2 = side24B
                                                                                                                found4 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If found4 = 0 Then
                                                                                                            If side24B = movePos Then
                                                                                                                otherSide2 = side24A
                                                                                                                found4 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If found4 = 1 Then
                                                                                                            ' otherSide2 is the last cell screened with
                                                                                                            ' fAdvantage_prize_4Z before the final acceptance
                                                                                                            ' test.
                                                                                                            If Not f2.fAdvantage_prize_4Z(otherSide2) Then

                                                                                                                ' Unlike the n = 2 branch, the move must also pass
                                                                                                                ' fCourseIsResolved_2 for side 2, so a block of the
                                                                                                                ' opponent's line is taken only if it is also
                                                                                                                ' resolvable for this side. Both calls run whatever
                                                                                                                ' the other returns.
                                                                                                                If f2.fCourseIsResolved_2(movePos, n) And _
                                                                                                                f2.fCourseIsResolved_2(movePos, 2) And _
                                                                                                                (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(movePos) Or Igrok = "0") Then
                                                                                                                    ' The blocking move goes into vPozicIgrok, the same
                                                                                                                    ' field the n = 2 branch fills, so the caller reads
                                                                                                                    ' one result whichever side was analysed.
                                                                                                                    vPozicIgrok = movePos
                                                                                                                    ' vFlag3 becomes 1 exactly as on the side-2 path, so
                                                                                                                    ' the flag alone does not tell the caller which
                                                                                                                    ' branch produced the move.
                                                                                                                    vFlag3 = 1
                                                                                                                    ' The first opponent chain that passes ends the
                                                                                                                    ' search. Later rows in any of the five loops are
                                                                                                                    ' never examined.
                                                                                                                    Return
                                                                                                                End If

                                                                                                            End If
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
