Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for two rows of the 24 table that share a value in column 2 or 3 and are linked
    ''' through the 15 table. n = 2 uses the vPozicIgrok tables and n = 1 the vPozicProtivnik
    ''' tables; any other n returns with nothing changed. On the first hit, row b's column 0 goes to
    ''' vPozicIgrok and vFlag3 becomes 1. Example: row a has columns 0, 2, 3, 4, 5 = 10, 3, 7, 20,
    ''' 21 and row b has columns 0, 2, 3 = 12, 7, 9. Column 2 of b equals column 3 of a, so the
    ''' shared value is 7. If f2.fPosRoundPos(12, 7) returns False, a 15 row with column 0 = 12 and
    ''' 10 in column 1 or 2 opens the second pass. A 15 row with column 0 = 12 and 20 or 21 in
    ''' column 1 or 2 then gives vPozicIgrok = 12.
    ''' </summary>
    Private Sub fFigure_3_3_2_2(ByVal n As Integer)
        ' The local Integer f hides any member named f for the whole method, so code added here
        ' that needs an object member of that name must reach it through Me. Every local starts at
        ' 0 on each call, and k is reused as a match flag by the row test and by both passes over
        ' the 15 table.
        Dim a, b, c, d, e, f, g, h, i, j, k, m, nIgra, vPlayer1, vPlayerP1, vPlayer2, vPlayerP2, vNumPozic1, vPlayer15_1, vPlayer15_2, vPlayer12_1, vPlayer12_2, vPlayer15, vNumPozicProtivnik33 As Integer
        Dim vPlayer33, k1 As Integer
        Dim o, k2, k3, k4, vPlayer24_1, vPlayer24_2, vPlayer24_3, vPlayer24_4, vPlayer15_3, vPlayer15_4, p, q, vPlayer_2_1, vPlayer_2_2, vPlayer_2_3, vPlayer_2_4, vPlayer_2_5, vPlayer_2_6 As Integer
        Dim vPlayerP15, vPlayerP15_1, vPlayer_15 As Integer
        ' The n = 2 and n = 1 branches are separate If blocks that share no state. Each leaves
        ' through Exit Sub on its first hit, so the order of the loops decides which move wins
        ' when several qualify.
        If n = 2 Then
            ' A count of 0 or less skips the loop. The count must not exceed the first dimension
            ' of the table, or indexing throws IndexOutOfRangeException.
            For a = 0 To vNumPozicIgrok24 - 1
                ' c is row a's column 0. It is the value the first pass over the 15 table looks
                ' for in columns 1 and 2.
                c = vPozicIgrok24(a, 0)
                ' Columns 4 and 5 of row a feed only the second pass. Columns 2 and 3 are the
                ' values that row b's columns 2 and 3 are matched against.
                vPlayer2 = vPozicIgrok24(a, 4)
                vPlayer15_1 = vPozicIgrok24(a, 5)
                vPlayer15 = vPozicIgrok24(a, 2)
                vNumPozic1 = vPozicIgrok24(a, 3)
                ' Pairs are ordered, so (a, b) and (b, a) are both examined. They can give
                ' different results, because c and columns 4 and 5 come from row a while the
                ' candidate move comes from row b.
                For b = 0 To vNumPozicIgrok24 - 1
                    ' A row is never compared with itself.
                    If a <> b Then
                        ' f and h are row b's columns 2 and 3. The skip test below runs after k
                        ' and nIgra are set, so a skipped row simply discards those values.
                        f = vPozicIgrok24(b, 2)
                        h = vPozicIgrok24(b, 3)
                        ' k must be cleared for each b, because a 1 left from the previous row
                        ' would make the match test and nIgra come from that row.
                        k = 0
                        If k = 0 Then
                            ' Column 2 of row b is tried first, and column 3 only when column 2
                            ' matched nothing. When both match, nIgra holds the column 2 value.
                            Select Case f
                                Case vPlayer15, vNumPozic1
                                    k = 1
                                    nIgra = f
                            End Select
                        End If
                        If k = 0 Then
                            ' Example: row a has columns 2, 3 = 3, 7 and row b has columns 2, 3 =
                            ' 5, 3. f = 5 matches nothing, so h = 3 matches row a's column 2 and
                            ' nIgra = 3.
                            Select Case h
                                Case vPlayer15, vNumPozic1
                                    k = 1
                                    nIgra = h
                            End Select
                        End If
                        ' Row b is skipped when it repeats row a's column 2 and column 3 values in
                        ' the same order. The same pair swapped is not skipped and goes on with
                        ' nIgra = f.
                        If f = vPlayer15 And h = vNumPozic1 Then
                            ' The label sits just before Next b, so this GoTo acts as a continue
                            ' for the inner loop.
                            GoTo Inext_jj
                        End If
                        ' A negative shared value never counts as a link.
                        If k = 1 And nIgra >= 0 Then
                            ' d, row b's column 0, is both the key looked up in column 0 of the 15
                            ' table and the move that a hit records.
                            d = vPozicIgrok24(b, 0)
                            ' The search goes on only when f2.fPosRoundPos returns False for row
                            ' b's column 0 and the shared value.
                            If f2.fPosRoundPos(d, nIgra) = False Then
                                ' vCountS is not declared in this method, so its value outlives
                                ' the call. After a hit it is 2, one from each pass; after a miss
                                ' it holds 0 or 1 from the last candidate tested.
                                vCountS = 0
                                ' First pass: find a 15 row for position d that names row a's
                                ' column 0 in column 1 or 2. The GoTo leaves at the first such
                                ' row, so vCountS is 0 or 1 when it is tested below.
                                For vPlayer_15 = 0 To vNumPozicIgrok15 - 1
                                    ' Only 15 rows whose column 0 equals d take part. The Select
                                    ' Case with a single Case works as an If that ignores all
                                    ' other rows.
                                    k1 = vPozicIgrok15(vPlayer_15, 0)
                                    Select Case k1
                                        Case d
                                            e = vPozicIgrok15(vPlayer_15, 1)
                                            vPlayer15_2 = vPozicIgrok15(vPlayer_15, 2)
                                            ' Resetting k here throws away the flag from the row
                                            ' match, which is no longer needed once d and nIgra
                                            ' are known.
                                            k = 0
                                            k2 = e
                                            ' Both columns are tested and either match sets k.
                                            ' Example: with c = 10, a 15 row for d with columns 1,
                                            ' 2 = 4, 10 passes through the second Select.
                                            Select Case k2
                                                Case c
                                                    k = 1
                                            End Select
                                            k3 = vPlayer15_2
                                            Select Case k3
                                                Case c
                                                    k = 1
                                            End Select
                                            If k = 1 Then
                                                vCountS = vCountS + 1
                                                ' Inext_jj15 sits right after Next vPlayer_15, so
                                                ' this jump only leaves the first pass early and
                                                ' lands on the vCountS test.
                                                GoTo Inext_jj15
                                            End If
                                    End Select
                                Next vPlayer_15
Inext_jj15:
                                ' A first pass that runs to the end without a match leaves vCountS
                                ' at 0, and row b is dropped without a second pass.
                                If vCountS <> 0 Then
                                    ' Second pass over the same rows. A 15 row for d that names
                                    ' row a's column 4 or 5 decides the move, and it need not be
                                    ' the row the first pass found.
                                    For vPlayer_15 = 0 To vNumPozicIgrok15 - 1
                                        ' The second pass restarts at row 0 and again looks only
                                        ' at 15 rows whose column 0 is d.
                                        k1 = vPozicIgrok15(vPlayer_15, 0)
                                        Select Case k1
                                            Case d
                                                e = vPozicIgrok15(vPlayer_15, 1)
                                                vPlayer15_2 = vPozicIgrok15(vPlayer_15, 2)
                                                ' k is cleared for each 15 row, so a row that
                                                ' matches nothing cannot inherit a 1 from the first
                                                ' pass or from an earlier row.
                                                k = 0
                                                o = e
                                                Select Case o
                                                    ' Example: row a has columns 4, 5 = 20, 21. A 15 row
                                                    ' for d with columns 1, 2 = 21, 30 sets k here
                                                    ' through column 1.
                                                    Case vPlayer2, vPlayer15_1
                                                        k = 1
                                                End Select
                                                vPlayer24_2 = vPlayer15_2
                                                Select Case vPlayer24_2
                                                    Case vPlayer2, vPlayer15_1
                                                        k = 1
                                                End Select
                                                If k = 1 Then
                                                    ' vCountS goes from 1 to 2 here, which is the value
                                                    ' left after any hit.
                                                    vCountS = vCountS + 1
                                                    ' The move recorded is row b's column 0, not a value
                                                    ' from the 15 table.
                                                    vPozicIgrok = d
                                                    ' This method sets vFlag3 only to 1 and never clears
                                                    ' it. When no hit is found, vFlag3 and vPozicIgrok
                                                    ' keep whatever they held before the call.
                                                    vFlag3 = 1
                                                    ' Exit Sub leaves all loops at once, so rows later
                                                    ' in either table are never examined after the first
                                                    ' hit.
                                                    Exit Sub
                                                End If
                                        End Select
                                    Next vPlayer_15
                                End If
                            End If
                        End If
                    End If
' This is the target of the GoTo above, and any row b that fails a test falls through to here as
' well.
Inext_jj:
                Next b
            Next a
Inext_a24:

        End If

        ' This block runs only for n = 1. The n = 2 block never changes n, so at most one of the
        ' two blocks runs in a call.
        If n = 1 Then
            ' Same search on the vPozicProtivnik tables; the result still goes to vPozicIgrok.
            For a = 0 To vNumPozicProtivnik24 - 1
                ' c and the four values below play the same roles as in the n = 2 branch. Column 4
                ' goes in vPlayerP2, column 5 in vPlayerP15_1, column 2 in vPlayerP15 and column 3
                ' in vPlayerP1.
                c = vPozicProtivnik24(a, 0)
                vPlayerP2 = vPozicProtivnik24(a, 4)
                vPlayerP15_1 = vPozicProtivnik24(a, 5)
                vPlayerP15 = vPozicProtivnik24(a, 2)
                vPlayerP1 = vPozicProtivnik24(a, 3)
                For b = 0 To vNumPozicProtivnik24 - 1
                    If a <> b Then
                        f = vPozicProtivnik24(b, 2)
                        h = vPozicProtivnik24(b, 3)
                        ' Unlike the n = 2 branch, there is no If k = 0 guard around the first
                        ' Select. The result is the same, because k was just set to 0.
                        k = 0
                        Select Case f
                            Case vPlayerP15, vPlayerP1
                                k = 1
                                nIgra = f
                        End Select
                        If k = 0 Then
                            Select Case h
                                Case vPlayerP15, vPlayerP1
                                    k = 1
                                    nIgra = h
                            End Select
                        End If
                        ' As in the n = 2 branch, a row that repeats row a's columns 2 and 3 in
                        ' the same order is passed over even when it matched.
                        If f = vPlayerP15 And h = vPlayerP1 Then
                            GoTo jNext_jj
                        End If
                        ' A shared value below 0 drops row b before f2.fPosRoundPos is called.
                        If k = 1 And nIgra >= 0 Then
                            d = vPozicProtivnik24(b, 0)
                            ' Row b's column 0 and the shared value go to f2.fPosRoundPos, and the
                            ' search continues only on False.
                            If f2.fPosRoundPos(d, nIgra) = False Then
                                ' The count is cleared for each candidate, so a count left by a
                                ' previous row b cannot open the second pass.
                                vCountS = 0
                                ' In the first pass over vPozicProtivnik15, a row for d that names
                                ' row a's column 0 in column 1 or 2 ends the pass through the
                                ' GoTo.
                                For vPlayer_15 = 0 To vNumPozicProtivnik15 - 1
                                    k1 = vPozicProtivnik15(vPlayer_15, 0)
                                    Select Case k1
                                        Case d
                                            e = vPozicProtivnik15(vPlayer_15, 1)
                                            vPlayer15_2 = vPozicProtivnik15(vPlayer_15, 2)
                                            k = 0
                                            k2 = e
                                            Select Case k2
                                                Case c
                                                    k = 1
                                            End Select
                                            k3 = vPlayer15_2
                                            Select Case k3
                                                Case c
                                                    k = 1
                                            End Select
                                            If k = 1 Then
                                                vCountS = vCountS + 1
                                                ' This leaves the first pass with vCountS = 1.
                                                GoTo jNext_jj15
                                            End If
                                    End Select
                                Next vPlayer_15
' The label is reached both from the GoTo and after the loop ends normally, and vCountS tells the
' two apart.
jNext_jj15:
                                If vCountS <> 0 Then
                                    ' The second pass starts again from row 0, so the row that
                                    ' decides the move may differ from the one found above.
                                    For vPlayer_15 = 0 To vNumPozicProtivnik15 - 1
                                        k1 = vPozicProtivnik15(vPlayer_15, 0)
                                        Select Case k1
                                            Case d
                                                e = vPozicProtivnik15(vPlayer_15, 1)
                                                vPlayer15_2 = vPozicProtivnik15(vPlayer_15, 2)
                                                k = 0
                                                o = e
                                                Select Case o
                                                    ' Row a's columns 4 and 5 are the values sought, in
                                                    ' column 1 of the 15 row here and in column 2 below.
                                                    Case vPlayerP2, vPlayerP15_1
                                                        k = 1
                                                End Select
                                                vPlayer24_2 = vPlayer15_2
                                                Select Case vPlayer24_2
                                                    Case vPlayerP2, vPlayerP15_1
                                                        k = 1
                                                End Select
                                                If k = 1 Then
                                                    vCountS = vCountS + 1
                                                    ' The Protivnik tables supply the value, but it is
                                                    ' stored in vPozicIgrok, the same field the n = 2
                                                    ' branch writes.
                                                    vPozicIgrok = d
                                                    ' As in the n = 2 branch, vFlag3 is only ever set to
                                                    ' 1 here.
                                                    vFlag3 = 1
                                                    Exit Sub
                                                End If
                                        End Select
                                    Next vPlayer_15
                                End If
                            End If
                        End If
                    End If
' This is the continue point for row b in the n = 1 branch, reached by the GoTo above or by
' falling through.
jNext_jj:
                Next b
            Next a
jNext_a24:

        End If

    End Sub
    ''' <summary>
    ''' Uses the player tables only. For a 24 row whose column 0 appears in vPozicIgrok33, any entry
    ''' of vPozicIgrok33 equal to column 4 or 5 makes column 1 of that row the move. Example: a row
    ''' with columns 0, 1, 4, 5 = 5, 9, 6, 8 and a vPozicIgrok33 holding 5 and 8 gives vPozicIgrok =
    ''' 9.
    ''' </summary>
    Private Sub fAttack_33_K3_33()
        ' vPos1, vPos2, vPos3 and vPos1_1 are not declared in this method, so the values written
        ' to them stay visible after it returns, whether or not a move is found.
        Dim a, b, c, k, j, d As Integer
        Dim vPlayer1, vPlayer1_1, vPlayer2, vPlayer3 As Integer
        ' Rows are tried in table order and the first that qualifies wins. In the worst case the
        ' cost grows with the 24 count times the square of the 33 count.
        For a = 0 To vNumPozicIgrok24 - 1
            ' If the loop ends without a hit, vPos1, vPos2 and vPos3 hold columns 0, 4 and 5 of
            ' the last 24 row.
            vPos1 = vPozicIgrok24(a, 0)
            vPos2 = vPozicIgrok24(a, 4)
            vPos3 = vPozicIgrok24(a, 5)
            ' A count of 0 or less in vNumPozicIgrok33 skips this loop, so no move can be found
            ' for any row.
            For b = 0 To vNumPozicIgrok33 - 1
                ' vPos1_1 is also the scan variable of the inner loop. It is tested here before
                ' the inner loop overwrites it, and it is reassigned at the top of each b.
                vPos1_1 = vPozicIgrok33(b)
                ' The inner scan does not depend on b, so further copies of column 0 in the 33
                ' table only repeat the same test.
                Select Case vPos1_1
                    ' Example: vPozicIgrok33 holds 5 and 8 and the 24 row has column 0 = 5. b = 0
                    ' hits this Case and the inner scan starts.
                    Case vPos1
                        ' The inner scan covers the whole table, including the entry that matched
                        ' column 0. If column 4 or 5 equals column 0, that one entry satisfies
                        ' both tests.
                        For c = 0 To vNumPozicIgrok33 - 1
                            ' Continuing the example, c = 0 gives 5, which matches neither column
                            ' 4 = 6 nor column 5 = 8. c = 1 gives 8, which matches column 5.
                            vPos1_1 = vPozicIgrok33(c)
                            Select Case vPos1_1
                                Case vPos2, vPos3
                                    ' The move is column 1 of the 24 row, while the other methods
                                    ' record a column 0 value.
                                    vPozicIgrok = vPozicIgrok24(a, 1)
                                    ' Like the other methods here, this one only sets vFlag3 to 1
                                    ' and never clears it.
                                    vFlag3 = 1
                                    ' The first match ends the method, and later 24 rows are not
                                    ' examined.
                                    Exit Sub
                            End Select
                        Next c
                End Select
            Next b
        Next a
    End Sub
    ''' <summary>
    ''' Looks for four rows that all fit one row of table 12. A 24 row, a 27 row and a first 15 row
    ''' must each have column 0 equal to a different one of that row's columns 0 to 3. A second 15
    ''' row, whose column 0 is column 1 or 2 of the 27 row, must share a column 1 or 2 value with
    ''' the first 15 row. n = 2 uses the vPozicIgrok tables and needs f2.fNotToLoseAdvantage to
    ''' return True three times; n = 1 uses the vPozicProtivnik tables and needs f2.fAdvantage_prize
    ''' to return False three times. Both branches stop at the first hit, write the move to
    ''' vPozicIgrok and set vFlag3 to 1. Example: the 12 row has columns 0 to 3 = 1, 2, 3, 4 and
    ''' columns 6, 7 = 50, 51; the 24 row has column 0 = 2 and columns 2, 3 = 40, 41; the 27 row has
    ''' columns 0 to 4 = 3, 60, 61, 42, 43; the first 15 row has columns 0 to 3 = 4, 70, 71, 44; the
    ''' second 15 row has column 0 = 60, column 1 = 71 and column 3 = 45. No excluded values clash
    ''' and 71 is shared, so vPozicIgrok becomes 60.
    ''' </summary>
    Private Sub fCombo4(ByVal n As Integer)
        ' The local Integer f hides any member named f here as well, so code added to this method
        ' that needs such a member must use Me.f. Every local starts at 0 on each call.
        Dim a, b, c, d, e, f, g, h, i, j, k, m, r, vPosition1, vPosition2, vPosition3, vPosition4 As Integer
        Dim l, p, k2, vPlayer24_3, vPlayer27_3, vPlayer27_4, k3, s, vNumPozic2, vPlayer12_2, vPlayer12_3, t, k4 As Integer
        Dim v As Integer
        Dim vPlayer2, vPlayer3, vPlayer4, vPosition2_4_1, vPosition33_1_1, vPosition15_2, vPosition1_2, vPosition3_3, vPlayer15_3, vPlayer15_4 As Integer
        Dim jPlayer1_1, jPlayer1_2, jPos2, jPos3, vPosition0, jPlayer1, jPosition2_2, jPosition3_3, vPlayerP15_3, vPlayerP15_4 As Integer
        ' This branch works on the vPozicIgrok tables. With any n other than 1 or 2, neither
        ' branch runs and nothing changes.
        If n = 2 Then
            ' A count of 0 or less skips the loop. The count must not exceed the first dimension
            ' of the table, or indexing throws IndexOutOfRangeException.
            For a = 0 To vNumPozicIgrok12 - 1
                ' b and the three values below are columns 0 to 3 of the 12 row. Every matched 24,
                ' 27 and first 15 row must have its column 0 among them.
                b = vPozicIgrok12(a, 0)
                vPlayer2 = vPozicIgrok12(a, 1)
                vPlayer3 = vPozicIgrok12(a, 2)
                vPlayer4 = vPozicIgrok12(a, 3)
                ' The search nests a 24 loop, a 27 loop and two 15 loops inside each 12 row. Its
                ' worst-case cost is therefore the product of those counts, with the 15 count
                ' squared.
                For c = 0 To vNumPozicIgrok24 - 1
                    ' i is set to -1 for every 24 row, so a row that fails the checks below leaves
                    ' no earlier column 0 value behind.
                    i = -1
                    ' d is first the 24 row's column 0 and is overwritten below by 27 and 15 rows,
                    ' which is why i, k and j keep copies.
                    d = vPozicIgrok24(c, 0)
                    Select Case d
                        ' The 24 row counts only when its column 0 is one of the four values in
                        ' columns 0 to 3 of the 12 row.
                        Case b, vPlayer2, vPlayer3, vPlayer4
                            ' e, f and g are the 24 row's columns 1, 4 and 5. h, its column 2,
                            ' goes as the second argument to each of the three checks.
                            e = vPozicIgrok24(c, 1)
                            f = vPozicIgrok24(c, 4)
                            g = vPozicIgrok24(c, 5)
                            h = vPozicIgrok24(c, 2)
                            ' VB And does not short-circuit, so all three calls run even when an
                            ' earlier one returns False.
                            If f2.fNotToLoseAdvantage(e, h, -1, 0) = True And f2.fNotToLoseAdvantage(f, h, -1, 0) = True And f2.fNotToLoseAdvantage(g, h, -1, 0) = True Then
                                ' i keeps the 24 row's column 0 because d is reused below for rows
                                ' of the 27 and 15 tables.
                                i = d
                                ' Every 27 row is tried against this 24 row, and the 27 row must
                                ' also sit on one of the 12 row's four values.
                                For vPosition2_4_1 = 0 To vNumPozicIgrok27 - 1
                                    ' k is set to -1 for each 27 row, so Case i, k further down
                                    ' never excludes a value left by an earlier 27 row that
                                    ' failed.
                                    k = -1
                                    d = vPozicIgrok27(vPosition2_4_1, 0)
                                    ' The 27 row must sit on a different value from the 24 row.
                                    If d <> i Then
                                        Select Case d
                                            Case b, vPlayer2, vPlayer3, vPlayer4
                                                ' k2 holds the same value as h, column 2 of the 24
                                                ' row.
                                                k2 = vPozicIgrok24(c, 2)
                                                ' vPlayer24_3 holds column 3 of the 27 row, not of
                                                ' the 24 row.
                                                vPlayer24_3 = vPozicIgrok27(vPosition2_4_1, 3)
                                                ' Each empty Case branch drops this 27 row when the
                                                ' values are equal, and only Case Else goes deeper.
                                                ' Taken together, neither column 3 nor column 4 of
                                                ' the 27 row may equal column 2 or 3 of the 24 row,
                                                ' or column 6 or 7 of the 12 row.
                                                Select Case k2
                                                    ' Example: with the 24 row's column 2 = 40 and the
                                                    ' 27 row's column 3 = 40, this empty Case matches
                                                    ' and the 27 row is dropped.
                                                    Case vPlayer24_3
                                                    Case Else
                                                        ' k3, column 3 of the 24 row, is also one of the
                                                        ' values that column 3 of the first 15 row must
                                                        ' avoid below.
                                                        k3 = vPozicIgrok24(c, 3)
                                                        Select Case k3
                                                            Case vPlayer24_3
                                                            Case Else
                                                            ' vPlayer27_4 is column 4 of the 27 row. The Selects
                                                            ' that follow check it, and column 3, against the 24
                                                            ' row's columns and the 12 row's columns 6 and 7.
                                                            vPlayer27_4 = vPozicIgrok27(vPosition2_4_1, 4)
                                                            Select Case k2
                                                                Case vPlayer27_4
                                                                Case Else
                                                                    Select Case k3
                                                                        Case vPlayer27_4
                                                                        Case Else
                                                                            ' Column 6 of the 12 row enters only as a value that
                                                                            ' the 27 row's columns 3 and 4 must avoid.
                                                                            vNumPozic2 = vPozicIgrok12(a, 6)
                                                                            Select Case vNumPozic2
                                                                                Case vPlayer24_3
                                                                                Case Else
                                                                                    Select Case vNumPozic2
                                                                                        Case vPlayer27_4
                                                                                        Case Else
                                                                                            ' Column 7 of the 12 row plays the same role as
                                                                                            ' column 6.
                                                                                            vPlayer12_3 = vPozicIgrok12(a, 7)
                                                                                            Select Case vPlayer12_3
                                                                                                Case vPlayer24_3
                                                                                                Case Else
                                                                                                    Select Case vPlayer12_3
                                                                                                        Case vPlayer27_4
                                                                                                        Case Else
                                                                                                            ' k keeps the 27 row's column 0 for the same reason
                                                                                                            ' as i. m and s are the only column 0 values the
                                                                                                            ' second 15 row may have.
                                                                                                            k = d
                                                                                                            ' m and s stay fixed for every 15 row tried below.
                                                                                                            ' In the summary's example, m = 60 and s = 61.
                                                                                                            m = vPozicIgrok27(vPosition2_4_1, 1)
                                                                                                            s = vPozicIgrok27(vPosition2_4_1, 2)
                                                                                                            ' Every 15 row is tried as the first 15 row,
                                                                                                            ' including rows already tried for earlier 27 rows.
                                                                                                            For vPosition33_1_1 = 0 To vNumPozicIgrok15 - 1
                                                                                                                ' j is reset to -1 for each 15 row and set to that
                                                                                                                ' row's column 0 once it passes the column 3 tests.
                                                                                                                j = -1
                                                                                                                ' d now holds the 15 row's column 0. In the
                                                                                                                ' innermost loop it holds the second 15 row's column
                                                                                                                ' 0, which is the value written as the move.
                                                                                                                d = vPozicIgrok15(vPosition33_1_1, 0)
                                                                                                                Select Case d
                                                                                                                    ' The first 15 row must avoid the column 0 values of
                                                                                                                    ' both the 24 row and the 27 row.
                                                                                                                    Case i, k
                                                                                                                    ' l is a copy of d that is tested against the 12
                                                                                                                    ' row's values, and d keeps the same value through
                                                                                                                    ' the tests below.
                                                                                                                    Case Else
                                                                                                                        l = d
                                                                                                                        Select Case l
                                                                                                                            Case b, vPlayer2, vPlayer3, vPlayer4
                                                                                                                                ' p, column 3 of the first 15 row, is also the value
                                                                                                                                ' that the second 15 row's column 3 must differ
                                                                                                                                ' from.
                                                                                                                                p = vPozicIgrok15(vPosition33_1_1, 3)
                                                                                                                                ' Column 3 of the first 15 row must differ from
                                                                                                                                ' columns 3 and 4 of the 27 row and from columns 2
                                                                                                                                ' and 3 of the 24 row. Columns 6 and 7 of the 12 row
                                                                                                                                ' are not tested against it.
                                                                                                                                Select Case p
                                                                                                                                    Case vPlayer24_3
                                                                                                                                    Case Else
                                                                                                                                        Select Case p
                                                                                                                                            Case vPlayer27_4
                                                                                                                                            Case Else
                                                                                                                                                Select Case p
                                                                                                                                                    ' h is column 2 of the 24 row, and k3, tested next,
                                                                                                                                                    ' is its column 3.
                                                                                                                                                    Case h
                                                                                                                                                    Case Else
                                                                                                                                                        Select Case p
                                                                                                                                                            Case k3
                                                                                                                                                            Case Else
                                                                                                                                                                ' Passing here means the first 15 row is accepted,
                                                                                                                                                                ' and only its columns 1 and 2 are used further on.
                                                                                                                                                                j = d
                                                                                                                                                                ' The second 15 row must share one of these two
                                                                                                                                                                ' values, columns 1 and 2 of the first 15 row.
                                                                                                                                                                vPosition1_2 = vPozicIgrok15(vPosition33_1_1, 1)
                                                                                                                                                                vPosition3_3 = vPozicIgrok15(vPosition33_1_1, 2)
                                                                                                                                                                ' The second 15 row is searched over the whole table
                                                                                                                                                                ' again, starting from row 0.
                                                                                                                                                                For vPosition15_2 = 0 To vNumPozicIgrok15 - 1
                                                                                                                                                                    d = vPozicIgrok15(vPosition15_2, 0)
                                                                                                                                                                    Select Case d
                                                                                                                                                                        ' A 15 row whose column 0 is neither m nor s is
                                                                                                                                                                        ' ignored.
                                                                                                                                                                        Case m, s
                                                                                                                                                                            ' Rows whose column 3 equals p are passed over. This
                                                                                                                                                                            ' also keeps the first 15 row from pairing with
                                                                                                                                                                            ' itself, because its own column 3 is p.
                                                                                                                                                                            Select Case vPozicIgrok15(vPosition15_2, 3)
                                                                                                                                                                                Case p
                                                                                                                                                                                Case Else
                                                                                                                                                                                    ' Columns 1 and 2 of the second 15 row are each
                                                                                                                                                                                    ' compared with both columns 1 and 2 of the first.
                                                                                                                                                                                    vPlayer15_3 = vPozicIgrok15(vPosition15_2, 1)
                                                                                                                                                                                    vPlayer15_4 = vPozicIgrok15(vPosition15_2, 2)
                                                                                                                                                                                    ' r becomes 1 when column 1 or 2 of this row equals
                                                                                                                                                                                    ' column 1 or 2 of the first 15 row.
                                                                                                                                                                                    r = 0
                                                                                                                                                                                    ' Both Selects always run, so r is 1 if any of the
                                                                                                                                                                                    ' four comparisons matches. Example: the second
                                                                                                                                                                                    ' row's columns 1, 2 = 80, 71 and the first row's =
                                                                                                                                                                                    ' 70, 71 set r through the second Select.
                                                                                                                                                                                    Select Case vPlayer15_3
                                                                                                                                                                                        Case vPosition1_2, vPosition3_3
                                                                                                                                                                                            r = 1
                                                                                                                                                                                    End Select
                                                                                                                                                                                    Select Case vPlayer15_4
                                                                                                                                                                                        Case vPosition1_2, vPosition3_3
                                                                                                                                                                                            r = 1
                                                                                                                                                                                    End Select
                                                                                                                                                                                    If r = 1 Then
                                                                                                                                                                                        ' The move is m or s, which is column 0 of the
                                                                                                                                                                                        ' second 15 row.
                                                                                                                                                                                        vPozicIgrok = d
                                                                                                                                                                                        ' vFlag3 is only ever set to 1 here. If no
                                                                                                                                                                                        ' combination qualifies, vFlag3 and vPozicIgrok keep
                                                                                                                                                                                        ' their earlier values.
                                                                                                                                                                                        vFlag3 = 1
                                                                                                                                                                                        ' The first qualifying combination in loop order
                                                                                                                                                                                        ' ends the method.
                                                                                                                                                                                        Exit Sub
                                                                                                                                                                                    End If
                                                                                                                                                                            End Select
                                                                                                                                                                    End Select
                                                                                                                                                                Next vPosition15_2
                                                                                                                                                        End Select
                                                                                                                                                End Select
                                                                                                                                        End Select
                                                                                                                                End Select
At_Next_jjj:
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                            Next vPosition33_1_1
                                                                                                    End Select
                                                                                            End Select
                                                                                    End Select
                                                                            End Select
                                                                    End Select
                                                            End Select
                                                        End Select
                                                End Select
                                        End Select
                                    End If
' This label sits just before Next vPosition2_4_1, and a 27 row that fails any test reaches it by
' falling through.
BNext_kkk:
                                Next vPosition2_4_1
                            End If
                    End Select
                Next c
' This label marks the end of the 24 loop for the current 12 row.
NNext_III:

            Next a

        End If


        ' This block runs only for n = 1. The n = 2 block does not change n, so only one block
        ' runs per call.
        If n = 1 Then
            ' Same steps as the n = 2 branch, run on the vPozicProtivnik tables; the result still
            ' goes to vPozicIgrok.
            For a = 0 To vNumPozicProtivnik12 - 1
                ' As in the n = 2 branch, these four values, columns 0 to 3 of the 12 row, limit
                ' the column 0 of each matched row.
                b = vPozicProtivnik12(a, 0)
                vPlayer2 = vPozicProtivnik12(a, 1)
                vPlayer3 = vPozicProtivnik12(a, 2)
                vPlayer4 = vPozicProtivnik12(a, 3)
                For c = 0 To vNumPozicProtivnik24 - 1
                    ' i is set to -1 for each 24 row, for the same reason as in the n = 2 branch.
                    i = -1
                    d = vPozicProtivnik24(c, 0)
                    Select Case d
                        Case b, vPlayer2, vPlayer3, vPlayer4
                            ' Columns 1, 4 and 5 of the 24 row are checked, with column 2 (h)
                            ' passed alongside each.
                            e = vPozicProtivnik24(c, 1)
                            f = vPozicProtivnik24(c, 4)
                            g = vPozicProtivnik24(c, 5)
                            h = vPozicProtivnik24(c, 2)
                            ' All three f2.fAdvantage_prize calls must return False here. All
                            ' three always run, because And does not short-circuit.
                            If f2.fAdvantage_prize(e, h, -1, 0) = False And f2.fAdvantage_prize(f, h, -1, 0) = False And f2.fAdvantage_prize(g, h, -1, 0) = False Then
                                ' i keeps the 24 row's column 0, because d is overwritten in the
                                ' loops below.
                                i = d
                                ' 27 rows are tried in table order against this 24 row.
                                For vPosition2_4_1 = 0 To vNumPozicProtivnik27 - 1
                                    ' k is cleared for each 27 row, so Case i, k never excludes a
                                    ' value from a 27 row that failed.
                                    k = -1
                                    d = vPozicProtivnik27(vPosition2_4_1, 0)
                                    ' The 27 row must sit on a different value from the 24 row.
                                    If d <> i Then
                                        ' jPlayer1_1 is a copy of the 27 row's column 0 for the
                                        ' first Select only, and d keeps that value until the 15
                                        ' loop.
                                        jPlayer1_1 = d
                                        Select Case jPlayer1_1
                                            Case b, vPlayer2, vPlayer3, vPlayer4
                                                ' jPlayer1_2 equals h, column 2 of the 24 row.
                                                jPlayer1_2 = vPozicProtivnik24(c, 2)
                                                ' jPos2 and jPos3 below are columns 3 and 4 of the
                                                ' 27 row. They must differ from the 24 row's columns
                                                ' 2 and 3 and from the 12 row's columns 6 and 7.
                                                jPos2 = vPozicProtivnik27(vPosition2_4_1, 3)
                                                Select Case jPlayer1_2
                                                    Case jPos2
                                                    Case Else
                                                        ' jPlayer1_1 is reused here. From this line on it
                                                        ' holds the 24 row's column 3, not the 27 row's
                                                        ' column 0, and that is the value tested against p
                                                        ' further down.
                                                        jPlayer1_1 = vPozicProtivnik24(c, 3)
                                                        Select Case jPlayer1_1
                                                            Case jPos2
                                                            Case Else
                                                            ' jPos3, column 4 of the 27 row, goes through the
                                                            ' same tests as jPos2.
                                                            jPos3 = vPozicProtivnik27(vPosition2_4_1, 4)
                                                            Select Case jPlayer1_2
                                                                Case jPos3
                                                                Case Else
                                                                    Select Case jPlayer1_1
                                                                        Case jPos3
                                                                        Case Else
                                                                            ' Column 6 of the 12 row is only a value that jPos2
                                                                            ' and jPos3 must avoid.
                                                                            vPosition0 = vPozicProtivnik12(a, 6)
                                                                            Select Case vPosition0
                                                                                Case jPos2
                                                                                Case Else
                                                                                    Select Case vPosition0
                                                                                        Case jPos3
                                                                                        Case Else
                                                                                            ' jPlayer1 holds column 7 of the 12 row and is
                                                                                            ' tested the same way as column 6.
                                                                                            jPlayer1 = vPozicProtivnik12(a, 7)
                                                                                            Select Case jPlayer1
                                                                                                Case jPos2
                                                                                                Case Else
                                                                                                    Select Case jPlayer1
                                                                                                        Case jPos3
                                                                                                        Case Else
                                                                                                            ' d still holds the 27 row's column 0 here, since
                                                                                                            ' only jPlayer1_1 was reused, so k gets the right
                                                                                                            ' value.
                                                                                                            k = d
                                                                                                            ' m and s are the 27 row's columns 1 and 2. Only 15
                                                                                                            ' rows with one of them in column 0 can be the
                                                                                                            ' second 15 row.
                                                                                                            m = vPozicProtivnik27(vPosition2_4_1, 1)
                                                                                                            s = vPozicProtivnik27(vPosition2_4_1, 2)
                                                                                                            ' Each 15 row is tried as the first 15 row.
                                                                                                            For vPosition33_1_1 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                ' j is reset for each 15 row and set once the row
                                                                                                                ' passes the column 3 tests.
                                                                                                                j = -1
                                                                                                                ' The first 15 row's column 0 must not be i or k,
                                                                                                                ' and it must be one of the 12 row's four values.
                                                                                                                d = vPozicProtivnik15(vPosition33_1_1, 0)
                                                                                                                Select Case d
                                                                                                                    Case i, k
                                                                                                                    Case Else
                                                                                                                        l = d
                                                                                                                        Select Case l
                                                                                                                            Case b, vPlayer2, vPlayer3, vPlayer4
                                                                                                                                ' p is column 3 of the first 15 row, and it must
                                                                                                                                ' differ from jPos2, jPos3, h and jPlayer1_1.
                                                                                                                                p = vPozicProtivnik15(vPosition33_1_1, 3)
                                                                                                                                Select Case p
                                                                                                                                    Case jPos2
                                                                                                                                    Case Else
                                                                                                                                        Select Case p
                                                                                                                                            Case jPos3
                                                                                                                                            Case Else
                                                                                                                                                Select Case p
                                                                                                                                                    Case h
                                                                                                                                                    Case Else
                                                                                                                                                        Select Case p
                                                                                                                                                            ' This is the same test as Case k3 in the n = 2
                                                                                                                                                            ' branch.
                                                                                                                                                            Case jPlayer1_1
                                                                                                                                                            Case Else
                                                                                                                                                                j = d
                                                                                                                                                                ' The second 15 row must share one of these two
                                                                                                                                                                ' values, columns 1 and 2 of the first 15 row.
                                                                                                                                                                jPosition2_2 = vPozicProtivnik15(vPosition33_1_1, 1)
                                                                                                                                                                jPosition3_3 = vPozicProtivnik15(vPosition33_1_1, 2)
                                                                                                                                                                ' The second 15 row is searched over the whole table
                                                                                                                                                                ' from row 0.
                                                                                                                                                                For vPosition15_2 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                                    d = vPozicProtivnik15(vPosition15_2, 0)
                                                                                                                                                                    Select Case d
                                                                                                                                                                        Case m, s
                                                                                                                                                                            ' This applies the same column 3 exclusion against p
                                                                                                                                                                            ' as the n = 2 branch.
                                                                                                                                                                            Select Case vPozicProtivnik15(vPosition15_2, 3)
                                                                                                                                                                                Case p
                                                                                                                                                                                Case Else
                                                                                                                                                                                    vPlayerP15_3 = vPozicProtivnik15(vPosition15_2, 1)
                                                                                                                                                                                    vPlayerP15_4 = vPozicProtivnik15(vPosition15_2, 2)
                                                                                                                                                                                    ' r starts at 0 for each second 15 row and becomes 1
                                                                                                                                                                                    ' if any of the four comparisons below matches.
                                                                                                                                                                                    r = 0
                                                                                                                                                                                    Select Case vPlayerP15_3
                                                                                                                                                                                        Case jPosition2_2, jPosition3_3
                                                                                                                                                                                            r = 1
                                                                                                                                                                                    End Select
                                                                                                                                                                                    Select Case vPlayerP15_4
                                                                                                                                                                                        Case jPosition2_2, jPosition3_3
                                                                                                                                                                                            r = 1
                                                                                                                                                                                    End Select
                                                                                                                                                                                    ' On a hit the move is d, which is either m or s.
                                                                                                                                                                                    If r = 1 Then
                                                                                                                                                                                        ' The value comes from the Protivnik tables but goes
                                                                                                                                                                                        ' into vPozicIgrok, the same field the n = 2 branch
                                                                                                                                                                                        ' writes.
                                                                                                                                                                                        vPozicIgrok = d
                                                                                                                                                                                        ' vFlag3 is only set to 1 here, so a call with no
                                                                                                                                                                                        ' hit leaves it unchanged.
                                                                                                                                                                                        vFlag3 = 1
                                                                                                                                                                                        ' The first hit in loop order ends the method.
                                                                                                                                                                                        Exit Sub
                                                                                                                                                                                    End If
                                                                                                                                                                            End Select
                                                                                                                                                                    End Select
                                                                                                                                                                Next vPosition15_2
                                                                                                                                                        End Select
                                                                                                                                                End Select
                                                                                                                                        End Select
                                                                                                                                End Select
AAt_Next_jjj:
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                            Next vPosition33_1_1
                                                                                                    End Select
                                                                                            End Select
                                                                                    End Select
                                                                            End Select
                                                                    End Select
                                                            End Select
                                                        End Select
                                                End Select
                                        End Select
                                    End If
' A 27 row that fails any test falls through to this label, and the next 27 row is tried.
AAt_Next_ikk:
                                Next vPosition2_4_1
                            End If
                    End Select
                Next c
' This label marks the end of the 24 loop for the current 12 row in the n = 1 branch.
AAt_Next_III:

            Next a
        End If

    End Sub

End Class
