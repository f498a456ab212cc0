Partial Public Class myPriv1
    ''' <summary>
    ''' Searches the opponent position tables 20, 30, 13, 27, 12 and 15 in nested loops for one
    ''' linked pattern that starts at a table-20 square y11. The first full match, in table row
    ''' order, stores y11 in vPozicIgrok, sets vFlag3 and leaves. If no rows match, or any table
    ''' count is zero, nothing is written.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_11_Plus_11B_13Z_Plus_11B_23Z_Plus_11_24Z_12_Plus_13Z_12_Plus_23Z_11()
        ' Dim0, dim3, Dim00, dim8, y18 and y39 work as "found" flags for the pick-one-of-several
        ' blocks. Each is cleared just before its block, so a match from an earlier row does not
        ' carry over.
        Dim Dim0 As Integer, Dim00 As Integer, dim1 As Integer
        ' dim1, dim2 and dim22 hold the three columns of the current table-13 row that did not
        ' match y11, in column order. They are rewritten for each qualifying table-13 row before
        ' anything reads them.
        Dim dim2 As Integer, dim22 As Integer, dim3 As Integer
        ' dim4 and dim6 are the two of dim1/dim2/dim22 that the first table-27 row did not start
        ' on. dim7 is the one of dim4/dim6 that the second table-27 row did not start on. dim88
        ' takes the one of y25/y35 that the table-12 row did not start on.
        Dim dim4 As Integer, dim6 As Integer, dim7 As Integer, dim8 As Integer, dim88 As Integer
        ' y11 is the outer candidate square. y12 is the shared column-0 scratch that every loop
        ' reloads.
        Dim y11 As Integer, y12 As Integer, y13 As Integer, y14 As Integer, y15 As Integer, y16 As Integer
        ' y17 and y27 come from the inner table-20 row, and y19 and y20 from the table-15 row. y29
        ' and y30 come from the final link test, and y49 from column 3 of the table-15 row.
        Dim y17 As Integer, y18 As Integer, y19 As Integer, y20 As Integer, y29 As Integer, y30 As Integer, y39 As Integer, y49 As Integer
        ' y24 and y34 come from the first table-27 row and y25 and y35 from the second. y26, y36
        ' and y46 come from the table-12 row, and y28 and y38 are picked from those three.
        Dim y21 As Integer, y22 As Integer, y23 As Integer, y24 As Integer, y25 As Integer, y26 As Integer, y27 As Integer, y28 As Integer
        Dim y31 As Integer, y32 As Integer, y33 As Integer, y34 As Integer, y35 As Integer, y36 As Integer, y37 As Integer, y38 As Integer
        ' y44 and y45 are column 3 of the first and second table-27 rows, the first halves of the
        ' pairs compared between the two rows. y44 is also compared with column 3 of the table-15
        ' row.
        Dim y41 As Integer, y42 As Integer, y43 As Integer, y44 As Integer, y45 As Integer, y46 As Integer, y47 As Integer, y48 As Integer
        ' y104 is reused. It first holds column 9 of the table-13 row and then column 4 of the
        ' first table-27 row. y105 is column 4 of the second table-27 row, and y106 and y108 are
        ' columns 4 and 5 of the table-12 row.
        Dim y101 As Integer, y102 As Integer, y103 As Integer, y104 As Integer, y105 As Integer, y106 As Integer, y107 As Integer, y108 As Integer
        Dim y111 As Integer, y112 As Integer, y113 As Integer, y114 As Integer, y115 As Integer, y116 As Integer, y117 As Integer, y118 As Integer

        ' With vNumPozicProtivnik20 at 0 this loop does not run and the method returns without
        ' touching vFlag3.
        For iCnt1 = 0 To vNumPozicProtivnik20 - 1
            ' y11 is assigned only here, so it keeps this outer row's column 0 through every
            ' nested loop, and that is the value stored on a match. This pass reads columns 0, 1,
            ' 3, 4 and 5, never column 2. A negative vNumPozicProtivnik20 also leaves the loop
            ' body unrun.
            y11 = vPozicProtivnik20(iCnt1, 0)
            ' The test below reads y21 before any inner loop can overwrite it in the table-15
            ' block, and each outer iteration reloads it here.
            y21 = vPozicProtivnik20(iCnt1, 1)
            y31 = vPozicProtivnik20(iCnt1, 3)
            y41 = vPozicProtivnik20(iCnt1, 4)
            y111 = vPozicProtivnik20(iCnt1, 5)

            ' VB's And does not short-circuit, so both f2 calls always run here, even when the
            ' first one is False. The same holds for every And test below.
            If f2.fPosRoundPos(y11, y21) = True And f2.fAdvantage_prize_4Z(y21) = False Then

                ' The table-30 row supplies only its column 0, and the inner search depends only
                ' on y11 and the tables. So this loop only checks that some table-30 row starts on
                ' y11, and each further row starting on y11 reruns the same inner search with the
                ' same outcome.
                For iCnt3 = 0 To vNumPozicProtivnik30 - 1
                    ' y12 is shared scratch. Every loop loads it from column 0 of its own table.
                    ' Each read of it in a loop body comes before the nested loop that overwrites
                    ' it. A read moved below an inner loop would see that inner table's value.
                    y12 = vPozicProtivnik30(iCnt3, 0)
                    ' Select Case evaluates y12 once, on entry, so the later reassignments of y12
                    ' inside the Case y11 branch do not change which branch runs. Rows whose
                    ' column 0 differs from y11 fall through, because there is no Case Else.
                    Select Case y12

                        ' Only when a table-30 row starts on y11 does the search go on to table
                        ' 13, so every chain below begins at the outer table-20 square.
                        Case y11
                            ' A table-13 row qualifies when y11 appears in any of its columns 0,
                            ' 3, 4 or 5.
                            For iCnt7 = 0 To vNumPozicProtivnik13 - 1
                                ' This overwrites the table-30 value in y12, which is no longer
                                ' needed once the Case y11 branch has been entered.
                                y12 = vPozicProtivnik13(iCnt7, 0)
                                ' Table 13 is read only in columns 0, 3, 4, 5, 8 and 9. Columns 1
                                ' and 2 take no part in the match.
                                y22 = vPozicProtivnik13(iCnt7, 3)
                                y32 = vPozicProtivnik13(iCnt7, 4)
                                y42 = vPozicProtivnik13(iCnt7, 5)
                                ' A Case list matches when y11 equals any one of its values. A row
                                ' that holds y11 in several columns still enters only once.
                                Select Case y11
                                    Case y12, y22, y32, y42
                                        y13 = vPozicProtivnik13(iCnt7, 0)
                                        y23 = vPozicProtivnik13(iCnt7, 3)
                                        y33 = vPozicProtivnik13(iCnt7, 4)
                                        y43 = vPozicProtivnik13(iCnt7, 5)
                                        ' Column 8 goes through the same fAdvantage_prize_4Z check
                                        ' as column 9 on the test below.
                                        y101 = vPozicProtivnik13(iCnt7, 8)
                                        ' Only the test below reads this column-9 value. The
                                        ' table-27 loop reloads y104 before the later pair
                                        ' comparisons read it.
                                        y104 = vPozicProtivnik13(iCnt7, 9)
                                        ' Both column 8 and column 9 must return False. If either
                                        ' returns True, the row is skipped and the next table-13
                                        ' row is tried.
                                        If f2.fAdvantage_prize_4Z(y101) = False And f2.fAdvantage_prize_4Z(y104) = False Then
                                            ' The four checks below run in column order 0, 3, 4,
                                            ' 5. Only the first column equal to y11 counts, and
                                            ' the other three go to dim1, dim2, dim22. Example:
                                            ' y11 = 6 and the row holds 4, 6, 9, 6. Column 3
                                            ' matches first, so dim1 = 4, dim2 = 9, dim22 = 6.
                                            Dim0 = 0
                                            ' Dim0 was cleared on the line above, so this first
                                            ' test always passes. The flag only stops the three
                                            ' later checks once a column has matched.
                                            If Dim0 = 0 Then
                                                If y11 = y12 Then
                                                    ' Columns 3, 4 and 5 go in that order, so dim1, dim2
                                                    ' and dim22 keep the column order of the remaining
                                                    ' three squares.
                                                    dim1 = y22
                                                    dim2 = y32
                                                    dim22 = y42
                                                    Dim0 = 1
                                                End If
                                            End If
                                            If Dim0 = 0 Then
                                                If y11 = y22 Then
                                                    ' Column 0 moves into dim1 here, and columns 4 and 5
                                                    ' keep their order in dim2 and dim22.
                                                    dim1 = y12
                                                    dim2 = y32
                                                    dim22 = y42
                                                    Dim0 = 1
                                                End If
                                            End If
                                            If Dim0 = 0 Then
                                                If y11 = y32 Then
                                                    dim1 = y12
                                                    dim2 = y22
                                                    dim22 = y42
                                                    Dim0 = 1
                                                End If
                                            End If
                                            ' Column 5 is checked last. If y11 also sits in an
                                            ' earlier column, that earlier match has already set
                                            ' Dim0 and this check is skipped.
                                            If Dim0 = 0 Then
                                                If y11 = y42 Then
                                                    dim1 = y12
                                                    dim2 = y22
                                                    dim22 = y32
                                                    Dim0 = 1
                                                End If
                                            End If

                                            ' The Select Case above only let in rows with y11 in
                                            ' column 0, 3, 4 or 5, and y12, y22, y32 and y42 still
                                            ' hold those columns. One of the four checks therefore
                                            ' always matched, so Dim0 is always 1 here.
                                            If Dim0 = 1 Then
                                                ' This test is always true, so the table-27 search
                                                ' runs for every row that reaches this point.
                                                If True = True Then
                                                    ' The first table-27 row must start on one of the
                                                    ' three remaining squares dim1, dim2 or dim22.
                                                    For iCnt2 = 0 To vNumPozicProtivnik27 - 1
                                                        ' Reloading y12 here is harmless because the
                                                        ' table-13 columns it held are already copied into
                                                        ' dim1, dim2 or dim22. The next table-13 row reloads
                                                        ' it at the top of that loop.
                                                        y12 = vPozicProtivnik27(iCnt2, 0)
                                                        Select Case y12
                                                            ' If two of dim1, dim2 and dim22 are equal, a row
                                                            ' starting on that value still matches once, and the
                                                            ' dim3 checks below take dim1 before dim2 before
                                                            ' dim22.
                                                            Case dim1, dim2, dim22
                                                                ' y14 repeats column 0, the same value as y12.
                                                                ' Columns 1 and 2 (y24, y34) are kept for the
                                                                ' table-15 link at the end.
                                                                y14 = vPozicProtivnik27(iCnt2, 0)
                                                                y24 = vPozicProtivnik27(iCnt2, 1)
                                                                y34 = vPozicProtivnik27(iCnt2, 2)
                                                                y44 = vPozicProtivnik27(iCnt2, 3)
                                                                ' From here on, y44 and y104 hold columns 3 and 4 of
                                                                ' this first table-27 row. The pair tests in the
                                                                ' deeper loops compare against this row.
                                                                y104 = vPozicProtivnik27(iCnt2, 4)
                                                                ' Always true, so the dim3 block below runs for
                                                                ' every matching row.
                                                                If True = True Then
                                                                    ' Drops the square this row matched, checking dim1,
                                                                    ' then dim2, then dim22. The remaining two go to
                                                                    ' dim4 and dim6.
                                                                    dim3 = 0
                                                                    ' Always passes, since dim3 was just cleared.
                                                                    If dim3 = 0 Then
                                                                        ' Example: dim1 = 2, dim2 = 5, dim22 = 8, and the
                                                                        ' row starts on 5. This check fails, and the next
                                                                        ' one sets dim4 = 2 and dim6 = 8.
                                                                        If y12 = dim1 Then
                                                                            dim4 = dim2
                                                                            dim6 = dim22
                                                                            dim3 = 1
                                                                        End If
                                                                    End If
                                                                    If dim3 = 0 Then
                                                                        If y12 = dim2 Then
                                                                            dim4 = dim1
                                                                            dim6 = dim22
                                                                            dim3 = 1
                                                                        End If
                                                                    End If
                                                                    ' Checked last. When dim22 equals dim1 or dim2, an
                                                                    ' earlier check has already set dim3 and this one is
                                                                    ' skipped.
                                                                    If dim3 = 0 Then
                                                                        If y12 = dim22 Then
                                                                            dim4 = dim1
                                                                            dim6 = dim2
                                                                            dim3 = 1
                                                                        End If
                                                                    End If
                                                                    ' The Case dim1, dim2, dim22 match guarantees that
                                                                    ' y12 equals one of them, and y12 has not changed
                                                                    ' since, so dim3 is always 1 here.
                                                                    If dim3 = 1 Then
                                                                        If True = True Then
                                                                            ' This is a second scan of the same table 27. It
                                                                            ' looks for a row that starts on one of the two
                                                                            ' squares the first row left over.
                                                                            For iCnt5 = 0 To vNumPozicProtivnik27 - 1
                                                                                ' y12 now holds the second row's column 0. The first
                                                                                ' row's values stay in y24, y34, y44 and y104, and
                                                                                ' nothing in this loop writes them.
                                                                                y12 = vPozicProtivnik27(iCnt5, 0)
                                                                                Select Case y12
                                                                                    ' The first row itself can only start on dim4 or
                                                                                    ' dim6 when two of the three leftover squares are
                                                                                    ' equal. Its pair then equals itself, so the pair
                                                                                    ' test below skips it.
                                                                                    Case dim4, dim6
                                                                                        y15 = vPozicProtivnik27(iCnt5, 0)
                                                                                        ' Columns 1 and 2 of this second row, y25 and y35,
                                                                                        ' are the squares a table-12 row must start on.
                                                                                        y25 = vPozicProtivnik27(iCnt5, 1)
                                                                                        y35 = vPozicProtivnik27(iCnt5, 2)
                                                                                        ' y45 and y105 (columns 3 and 4 of the second row)
                                                                                        ' form the pair compared with the first row's y44
                                                                                        ' and y104.
                                                                                        y45 = vPozicProtivnik27(iCnt5, 3)
                                                                                        y105 = vPozicProtivnik27(iCnt5, 4)
                                                                                        ' The two rows must not share the same
                                                                                        ' column-3/column-4 pair, in either order. Equal
                                                                                        ' pairs take the empty Then branch and are skipped.
                                                                                        ' Example: first pair (7, 9) against (9, 7) is
                                                                                        ' skipped, while (7, 10) continues.
                                                                                        If (y45 = y44 And y105 = y104) Or (y45 = y104 And y105 = y44) Then
                                                                                        Else
                                                                                        ' Always true, so the Else branch continues straight
                                                                                        ' into the Dim00 block.
                                                                                        If True = True Then
                                                                                            ' dim7 becomes whichever of dim4/dim6 this second
                                                                                            ' row did not start on. That last square must then
                                                                                            ' fail fAdvantage_prize_4Z.
                                                                                            Dim00 = 0
                                                                                            ' Continuing the example with dim4 = 2 and dim6 = 8:
                                                                                            ' a second row starting on 8 fails this check, and
                                                                                            ' the next one sets dim7 = 2.
                                                                                            If Dim00 = 0 Then
                                                                                                If y12 = dim4 Then
                                                                                                    dim7 = dim6
                                                                                                    Dim00 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If Dim00 = 0 Then
                                                                                                If y12 = dim6 Then
                                                                                                    dim7 = dim4
                                                                                                    Dim00 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' The Case dim4, dim6 match guarantees that y12
                                                                                            ' equals one of them, and y12 is unchanged since, so
                                                                                            ' Dim00 is always 1 here.
                                                                                            If Dim00 = 1 Then
                                                                                                If True = True Then
                                                                                                    ' If dim7 returns True, the table-12 search is
                                                                                                    ' skipped and the next candidate second row in table
                                                                                                    ' 27 is tried.
                                                                                                    If f2.fAdvantage_prize_4Z(dim7) = False Then
                                                                                                        ' A table-12 row must start on column 1 or column 2
                                                                                                        ' of the second table-27 row, that is y25 or y35.
                                                                                                        For iCnt4 = 0 To vNumPozicProtivnik12 - 1
                                                                                                            ' y12 now holds column 0 of the table-12 row. The
                                                                                                            ' second table-27 row's squares stay in y25 and y35.
                                                                                                            y12 = vPozicProtivnik12(iCnt4, 0)
                                                                                                            Select Case y12
                                                                                                                ' A table-12 row starting on a value equal to both
                                                                                                                ' y25 and y35 enters once, and the dim8 checks below
                                                                                                                ' treat it as matching y25.
                                                                                                                Case y25, y35
                                                                                                                    y16 = vPozicProtivnik12(iCnt4, 0)
                                                                                                                    y26 = vPozicProtivnik12(iCnt4, 1)
                                                                                                                    y36 = vPozicProtivnik12(iCnt4, 2)
                                                                                                                    y46 = vPozicProtivnik12(iCnt4, 3)
                                                                                                                    y106 = vPozicProtivnik12(iCnt4, 4)
                                                                                                                    y108 = vPozicProtivnik12(iCnt4, 5)
                                                                                                                    ' Both columns 4 and 5 of the table-12 row must fail
                                                                                                                    ' the check before its squares are followed further.
                                                                                                                    If f2.fAdvantage_prize_4Z(y106) = False And f2.fAdvantage_prize_4Z(y108) = False Then
                                                                                                                        ' Each table-12 row that passes the
                                                                                                                        ' column-4/column-5 check gets a fresh pick between
                                                                                                                        ' y25 and y35.
                                                                                                                        dim8 = 0
                                                                                                                        If dim8 = 0 Then
                                                                                                                            ' Example: y25 = 3, y35 = 11, and the row starts on
                                                                                                                            ' 11. This check fails, and the next one sets dim88
                                                                                                                            ' = 3.
                                                                                                                            If y12 = y25 Then
                                                                                                                                dim88 = y35
                                                                                                                                dim8 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If dim8 = 0 Then
                                                                                                                            If y12 = y35 Then
                                                                                                                                dim88 = y25
                                                                                                                                dim8 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        ' The Case y25, y35 match guarantees that one of the
                                                                                                                        ' two checks fired, so dim8 is always 1 here.
                                                                                                                        If dim8 = 1 Then
                                                                                                                            If True = True Then
                                                                                                                                ' This is a second pass over table 20. The row must
                                                                                                                                ' start on one of the table-12 row's columns 1, 2 or
                                                                                                                                ' 3 (y26, y36, y46), and it must pass the same two
                                                                                                                                ' checks as the outer table-20 row.
                                                                                                                                For iCnt6 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                    ' y12 now holds column 0 of the inner table-20 row.
                                                                                                                                    ' This pass can pick the outer row itself if its
                                                                                                                                    ' column 0 equals one of y26, y36 or y46.
                                                                                                                                    y12 = vPozicProtivnik20(iCnt6, 0)
                                                                                                                                    Select Case y12
                                                                                                                                        ' A value equal to more than one of y26, y36 and y46
                                                                                                                                        ' enters once, and the y18 checks below take y26
                                                                                                                                        ' before y36 before y46.
                                                                                                                                        Case y26, y36, y46
                                                                                                                                            ' y17 repeats column 0 and stays fixed for this
                                                                                                                                            ' inner row. The table-15 loop matches its rows
                                                                                                                                            ' against it.
                                                                                                                                            y17 = vPozicProtivnik20(iCnt6, 0)
                                                                                                                                            y27 = vPozicProtivnik20(iCnt6, 1)
                                                                                                                                            y37 = vPozicProtivnik20(iCnt6, 3)
                                                                                                                                            y47 = vPozicProtivnik20(iCnt6, 4)
                                                                                                                                            y107 = vPozicProtivnik20(iCnt6, 5)
                                                                                                                                            ' If either test fails, the next table-20 row in
                                                                                                                                            ' this second pass is tried.
                                                                                                                                            If f2.fPosRoundPos(y17, y27) = True And f2.fAdvantage_prize_4Z(y27) = False Then
                                                                                                                                                ' y18 is a flag only until the test below passes.
                                                                                                                                                ' Inside the table-15 loop it is reloaded with
                                                                                                                                                ' column 0, and the flag test is not read again for
                                                                                                                                                ' this row.
                                                                                                                                                y18 = 0
                                                                                                                                                ' Always passes, since y18 was just cleared.
                                                                                                                                                If y18 = 0 Then
                                                                                                                                                    ' Example: the table-12 row has y26 = 4, y36 = 7,
                                                                                                                                                    ' y46 = 9, and the inner row starts on 7. This check
                                                                                                                                                    ' fails, and the next one sets y28 = 4 and y38 = 9.
                                                                                                                                                    If y12 = y26 Then
                                                                                                                                                        y28 = y36
                                                                                                                                                        y38 = y46
                                                                                                                                                        y18 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                If y18 = 0 Then
                                                                                                                                                    If y12 = y36 Then
                                                                                                                                                        y28 = y26
                                                                                                                                                        y38 = y46
                                                                                                                                                        y18 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                If y18 = 0 Then
                                                                                                                                                    If y12 = y46 Then
                                                                                                                                                        y28 = y26
                                                                                                                                                        y38 = y36
                                                                                                                                                        y18 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                ' The Case y26, y36, y46 match guarantees that one
                                                                                                                                                ' check fired, so y18 is always 1 here.
                                                                                                                                                If y18 = 1 Then
                                                                                                                                                    ' The two table-12 squares that the inner row did
                                                                                                                                                    ' not start on must both return False before table
                                                                                                                                                    ' 15 is searched.
                                                                                                                                                    If f2.fAdvantage_prize_4Z(y28) = False And f2.fAdvantage_prize_4Z(y38) = False Then
                                                                                                                                                        ' Table 15 is matched on column 0 against y17, the
                                                                                                                                                        ' square of the inner table-20 row.
                                                                                                                                                        For iCnt8 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                            ' y12 now holds column 0 of the table-15 row. Unlike
                                                                                                                                                            ' the other loops, this match uses a single If
                                                                                                                                                            ' against y17 rather than Select Case.
                                                                                                                                                            y12 = vPozicProtivnik15(iCnt8, 0)
                                                                                                                                                            If y12 = y17 Then
                                                                                                                                                                y18 = vPozicProtivnik15(iCnt8, 0)
                                                                                                                                                                ' y19 and y20 (columns 1 and 2) are the values
                                                                                                                                                                ' linked to the first table-27 row's y24 and y34
                                                                                                                                                                ' further down.
                                                                                                                                                                y19 = vPozicProtivnik15(iCnt8, 1)
                                                                                                                                                                y20 = vPozicProtivnik15(iCnt8, 2)
                                                                                                                                                                ' y21 and y22 are reused as scratch here. The outer
                                                                                                                                                                ' loops reload them from their own tables before
                                                                                                                                                                ' reading them again, so this does not change the
                                                                                                                                                                ' outer tests.
                                                                                                                                                                y21 = vPozicProtivnik15(iCnt8, 6)
                                                                                                                                                                y22 = vPozicProtivnik15(iCnt8, 7)
                                                                                                                                                                ' Column 3 goes into y49 for the comparison with the
                                                                                                                                                                ' first table-27 row's pair.
                                                                                                                                                                y49 = vPozicProtivnik15(iCnt8, 3)
                                                                                                                                                                ' Column 3 of the table-15 row must differ from both
                                                                                                                                                                ' values of the first table-27 row's pair (y44,
                                                                                                                                                                ' y104). Columns 6 and 7 must both fail
                                                                                                                                                                ' fAdvantage_prize_4Z.
                                                                                                                                                                If y49 <> y44 And y49 <> y104 And f2.fAdvantage_prize_4Z(y21) = False And f2.fAdvantage_prize_4Z(y22) = False Then
                                                                                                                                                                    ' Links table 15 columns 1/2 (y19, y20) to the first
                                                                                                                                                                    ' table-27 row's columns 1/2 (y24, y34). The checks
                                                                                                                                                                    ' run in the order y19=y24, y19=y34, y20=y24,
                                                                                                                                                                    ' y20=y34, and the first hit wins. y29 gets the
                                                                                                                                                                    ' unmatched one of y24/y34, and y30 the unmatched
                                                                                                                                                                    ' one of y19/y20. Example: y19 = 5, y20 = 8, y24 =
                                                                                                                                                                    ' 8, y34 = 3. The third check hits, so y29 = 3 and
                                                                                                                                                                    ' y30 = 5.
                                                                                                                                                                    y39 = 0
                                                                                                                                                                    ' Always passes, since y39 was just cleared.
                                                                                                                                                                    If y39 = 0 Then
                                                                                                                                                                        If y19 = y24 Then
                                                                                                                                                                            y29 = y34
                                                                                                                                                                            y30 = y20
                                                                                                                                                                            y39 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If y39 = 0 Then
                                                                                                                                                                        If y19 = y34 Then
                                                                                                                                                                            y29 = y24
                                                                                                                                                                            y30 = y20
                                                                                                                                                                            y39 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If y39 = 0 Then
                                                                                                                                                                        If y20 = y24 Then
                                                                                                                                                                            y29 = y34
                                                                                                                                                                            y30 = y19
                                                                                                                                                                            y39 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If y39 = 0 Then
                                                                                                                                                                        If y20 = y34 Then
                                                                                                                                                                            y29 = y24
                                                                                                                                                                            y30 = y19
                                                                                                                                                                            y39 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    ' Unlike the earlier found flags, y39 can still be 0
                                                                                                                                                                    ' here, because nothing forces y19 or y20 to equal
                                                                                                                                                                    ' y24 or y34. When none of the four checks hits,
                                                                                                                                                                    ' this table-15 row is skipped and the next one is
                                                                                                                                                                    ' tried.
                                                                                                                                                                    If y39 = 1 Then
                                                                                                                                                                        ' Both unmatched squares left over from that link
                                                                                                                                                                        ' must fail fAdvantage_prize_4Z.
                                                                                                                                                                        If f2.fAdvantage_prize_4Z(y29) = False And f2.fAdvantage_prize_4Z(y30) = False Then
                                                                                                                                                                            ' This is the last gate. The pattern alone is not
                                                                                                                                                                            ' enough; fCourseIsResolved_2 must also accept y11
                                                                                                                                                                            ' with argument 2 before anything is recorded.
                                                                                                                                                                            If f2.fCourseIsResolved_2(y11, 2) = True Then
                                                                                                                                                                                ' Only the outermost candidate y11 is stored, not
                                                                                                                                                                                ' any of the squares found in the inner tables.
                                                                                                                                                                                vPozicIgrok = y11
                                                                                                                                                                                ' Neither vPozicIgrok nor vFlag3 is cleared when the
                                                                                                                                                                                ' method starts. When no pattern matches they keep
                                                                                                                                                                                ' the values they had before the call, so vFlag3 = 1
                                                                                                                                                                                ' alone does not show that this call found a match.
                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                ' Exit Sub leaves every nested loop at once, so the
                                                                                                                                                                                ' first match in row order wins and later rows are
                                                                                                                                                                                ' never examined.
                                                                                                                                                                                Exit Sub
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        Next iCnt8
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                    End Select
                                                                                                                                Next iCnt6
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                            End Select
                                                                                                        Next iCnt4
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        End If
                                                                                End Select
                                                                            Next iCnt5
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next iCnt2
                                                End If
                                            End If

                                        End If

                                End Select
                            Next iCnt7


                    End Select
                Next iCnt3
            End If

        Next iCnt1

    End Sub

End Class
