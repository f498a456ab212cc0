Partial Public Class myPriv1


    '*******************************
    Private Sub fCombo69(ByVal n As Integer)

        ' n selects the side. A value of 2 scans the Igrok tables and 1 scans the Protivnik
        ' tables. Any other value returns without touching vPozicIgrok or vFlag3. The first full
        ' match ends the sub, so the row order in the tables decides which cell is played.
        If n = 2 Then
            ' The upper bound is read once, when the loop starts, and a count of 0 gives an empty
            ' range. The count must not exceed the array's first dimension, or reading a row
            ' throws IndexOutOfRangeException.
            For c2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                ' Row c2 of Igrok table 15 supplies the values used below. Column 0 is the cell a
                ' partner row must share, and columns 1 and 2 are the two cells matched against
                ' table 20. Columns 6 and 7 go to the pre-check, and column 3 is the value a
                ' partner row must differ from. Column 8 is read for row c3 of the same table, so
                ' every row needs at least nine columns, or the reads throw.
                Dim vPoz As Integer = myGlobalData.vPozicIgrok15(c2, 0)
                Dim vPoz2 As Integer = myGlobalData.vPozicIgrok15(c2, 1)
                Dim vPoz3 As Integer = myGlobalData.vPozicIgrok15(c2, 2)
                ' vPoz4 and vPoz5 hold columns 6 and 7, not columns 4 and 5. The numbers in these
                ' variable names follow declaration order, not column index.
                Dim vPoz4 As Integer = myGlobalData.vPozicIgrok15(c2, 6)
                Dim vPoz5 As Integer = myGlobalData.vPozicIgrok15(c2, 7)
                Dim vTip As Integer = myGlobalData.vPozicIgrok15(c2, 3)
                ' VB's And does not short-circuit. Both fAdvantage_loss calls therefore always
                ' run, even when the first has already returned True. Switching to AndAlso would
                ' skip the second call.
                If myGlobalData.f2.fAdvantage_loss(vPoz4) = False And myGlobalData.f2.fAdvantage_loss(vPoz5) = False Then

                    ' This inner scan walks the same table and also reaches row c2 itself. That
                    ' row is rejected only by the vTip1 <> vTip test. So a pair is two rows that
                    ' share column 0 but differ in column 3.
                    For c3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        ' Only column 0 of row c3 is read before the Select Case. The other
                        ' columns are read only when it equals vPoz, so a row that cannot pair
                        ' costs one array read.
                        Dim vPoz22 As Integer = myGlobalData.vPozicIgrok15(c3, 0)

                        ' A Case clause holding a variable compares against that variable's
                        ' current value, so this single-Case Select works as an equality test on
                        ' column 0.
                        Select Case vPoz22
                            Case vPoz

                                ' vPoz12 and vPoz13, columns 1 and 2 of row c3, are kept for the
                                ' table 24 match further in. vTip1, column 3, is compared with row
                                ' c2's column 3 and later with table 24 columns 2 and 3. poz11,
                                ' column 8, feeds only the "+" rule.
                                Dim vPoz11 As Integer = myGlobalData.vPozicIgrok15(c3, 0)
                                Dim vPoz12 As Integer = myGlobalData.vPozicIgrok15(c3, 1)
                                Dim vPoz13 As Integer = myGlobalData.vPozicIgrok15(c3, 2)
                                Dim vPoz14 As Integer = myGlobalData.vPozicIgrok15(c3, 6)
                                Dim vPoz15 As Integer = myGlobalData.vPozicIgrok15(c3, 7)
                                Dim vTip1 As Integer = myGlobalData.vPozicIgrok15(c3, 3)
                                Dim poz11 As Integer = myGlobalData.vPozicIgrok15(c3, 8)
                                ' Row c3's own columns 6 and 7 must also pass fAdvantage_loss,
                                ' just as row c2's did.
                                If vTip1 <> vTip And myGlobalData.f2.fAdvantage_loss(vPoz14) = False _
                                        And myGlobalData.f2.fAdvantage_loss(vPoz15) = False Then

                                    ' Each accepted pair starts a full scan of Igrok table 20, and
                                    ' each passing table 20 row starts a full scan of table 24. No
                                    ' loop here ends early except on a final match. When nothing
                                    ' qualifies, the work grows with the product of the row counts
                                    ' of tables 15, 15, 20 and 24.
                                    For c5 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                        ' Column 0 of the table 20 row is the only value read
                                        ' until it matches one of row c2's two cells.
                                        Dim vPoz3s As Integer = myGlobalData.vPozicIgrok20(c5, 0)

                                        Select Case vPoz3s
                                            ' A table 20 row qualifies when its column 0 equals
                                            ' either of row c2's cells in columns 1 and 2.
                                            Case vPoz2, vPoz3

                                                ' vPoz3s has just matched vPoz2 or vPoz3, so vPoz4s
                                                ' is one of row c2's columns 1 and 2. It is the
                                                ' value written to vPozicIgrok if every check below
                                                ' passes.
                                                Dim vPoz4s As Integer = vPoz3s
                                                ' Column 1 is the only other column of table 20 read
                                                ' in this branch.
                                                Dim vPoz5s As Integer = myGlobalData.vPozicIgrok20(c5, 1)

                                                ' Column 1 of the table 20 row must also pass before
                                                ' the other cell is chosen.
                                                If myGlobalData.f2.fAdvantage_loss(vPoz5s) = False Then

                                                    ' Dim with an initializer runs again on every pass
                                                    ' of the c5 loop, so varFlag restarts at 0 for each
                                                    ' table 20 row. vPoz6s has no initializer and is
                                                    ' read only after one of the two tests below has
                                                    ' assigned it.
                                                    Dim varFlag As Integer = 0
                                                    Dim vPoz6s As Integer

                                                    ' Pick the other cell of the pair. Example: columns
                                                    ' 1 and 2 hold 40 and 41, and the table 20 row
                                                    ' starts at 41, so vPoz6s becomes 40. If both
                                                    ' columns hold the same value, the first test wins.
                                                    If varFlag = 0 Then
                                                        ' The Case above guarantees that vPoz3s equals vPoz2
                                                        ' or vPoz3, so one of these two tests succeeds.
                                                        ' varFlag is therefore 1 when the check that follows
                                                        ' runs.
                                                        If vPoz3s = vPoz2 Then
                                                            vPoz6s = vPoz3
                                                            varFlag = 1
                                                        End If
                                                    End If
                                                    If varFlag = 0 Then
                                                        If vPoz3s = vPoz3 Then
                                                            vPoz6s = vPoz2
                                                            varFlag = 1
                                                        End If
                                                    End If

                                                    If varFlag = 1 Then
                                                        ' Only the other cell of the pair, vPoz6s, is passed
                                                        ' to fAdvantage_loss here. The matched cell vPoz4s,
                                                        ' the one that may be played, is not passed to
                                                        ' fAdvantage_loss anywhere in this chain.
                                                        If myGlobalData.f2.fAdvantage_loss(vPoz6s) = False Then

                                                            ' Table 24 rows are matched against row c3's cells
                                                            ' in columns 1 and 2, not row c2's. The combination
                                                            ' therefore links row c2 to table 20 and row c3 to
                                                            ' table 24.
                                                            For c9 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                ' For every table 20 row that reaches this point,
                                                                ' table 24 is scanned from its first row again. The
                                                                ' same table 24 row can therefore be examined once
                                                                ' per qualifying table 20 row.
                                                                Dim vPoz15b As Integer = myGlobalData.vPozicIgrok24(c9, 0)

                                                                Select Case vPoz15b

                                                                    ' A table 24 row qualifies when its column 0 equals
                                                                    ' either of row c3's columns 1 and 2. Row c2's cells
                                                                    ' play no part in this match.
                                                                    Case vPoz12, vPoz13

                                                                        ' Columns 1, 4 and 5 of the table 24 row go to
                                                                        ' fAdvantage_loss, columns 2 and 3 are compared with
                                                                        ' vTip1, and column 6 feeds the "+" rule. Each table
                                                                        ' 24 row therefore needs at least seven columns.
                                                                        Dim vPoz5b As Integer = myGlobalData.vPozicIgrok24(c9, 1)
                                                                        Dim vPoz6b As Integer = myGlobalData.vPozicIgrok24(c9, 4)
                                                                        Dim vPoz7b As Integer = myGlobalData.vPozicIgrok24(c9, 5)
                                                                        Dim vPoz8b As Integer = myGlobalData.vPozicIgrok24(c9, 2)
                                                                        Dim vPoz9b As Integer = myGlobalData.vPozicIgrok24(c9, 3)
                                                                        Dim vTip2 As Integer = myGlobalData.vPozicIgrok24(c9, 0)
                                                                        ' And does not short-circuit, so all three
                                                                        ' fAdvantage_loss calls in the condition below run
                                                                        ' even when a column comparison has already failed.
                                                                        ' The Igrok string test is evaluated each time as
                                                                        ' well.
                                                                        Dim poz2 As Integer = myGlobalData.vPozicIgrok24(c9, 6)
                                                                        ' Columns 2 and 3 of the table 24 row must both
                                                                        ' differ from column 3 of row c3. The Igrok test
                                                                        ' depends on its value. For "0" every row passes.
                                                                        ' For "+" a row passes only when column 8 of row c3
                                                                        ' or column 6 of the table 24 row equals 1. For any
                                                                        ' other value no row passes.
                                                                        If vPoz8b <> vTip1 And vPoz9b <> vTip1 _
                                                                           And myGlobalData.f2.fAdvantage_loss(vPoz5b) = False And myGlobalData.f2.fAdvantage_loss(vPoz6b) = False And myGlobalData.f2.fAdvantage_loss(vPoz7b) = False _
                                                                           And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (poz11 = 1 Or poz2 = 1))) _
                                                                           Then

                                                                            ' As with varFlag above, varFlag2 restarts at 0 for
                                                                            ' each qualifying table 24 row. vPoz5c is read only
                                                                            ' after one of the two tests has set it.
                                                                            Dim varFlag2 As Integer = 0
                                                                            Dim vPoz5c As Integer

                                                                            ' Same other-cell choice as above, now over row c3's
                                                                            ' columns 1 and 2. vPoz5c is the cell the table 24
                                                                            ' row did not start on.
                                                                            If varFlag2 = 0 Then
                                                                                ' The Case vPoz12, vPoz13 match guarantees that one
                                                                                ' of these two tests succeeds. If row c3's columns 1
                                                                                ' and 2 hold the same value, the first test wins and
                                                                                ' vPoz5c equals that same value.
                                                                                If vPoz15b = vPoz12 Then
                                                                                    vPoz5c = vPoz13
                                                                                    varFlag2 = 1
                                                                                End If
                                                                            End If
                                                                            If varFlag2 = 0 Then
                                                                                If vPoz15b = vPoz13 Then
                                                                                    vPoz5c = vPoz12
                                                                                    varFlag2 = 1
                                                                                End If
                                                                            End If

                                                                            If varFlag2 = 1 Then
                                                                                ' Final check, on the remaining cell of row c3. Once
                                                                                ' it passes, the search stops at this first
                                                                                ' combination, and later rows are never considered.
                                                                                If myGlobalData.f2.fAdvantage_loss(vPoz5c) = False Then

                                                                                    ' The cell played is the table 20 row's starting
                                                                                    ' cell, which is whichever of row c2's columns 1 and
                                                                                    ' 2 it matched. It is not the shared column 0 cell.
                                                                                    vPozicIgrok = vPoz4s
                                                                                    ' vFlag3 = 1 marks that vPozicIgrok now holds a
                                                                                    ' chosen cell. This sub never sets vFlag3 to 0, so a
                                                                                    ' value left from an earlier call survives a search
                                                                                    ' that finds nothing.
                                                                                    vFlag3 = 1
                                                                                    ' Exit Sub leaves all four nested loops at once,
                                                                                    ' which a single Exit For could not do. It also
                                                                                    ' skips the Protivnik test below.
                                                                                    Exit Sub

                                                                                End If
                                                                            End If

                                                                        End If

                                                                End Select
                                                            Next c9

                                                        End If
                                                    End If

                                                End If

                                        End Select
                                    Next c5

                                End If

                        End Select
                    Next c3

                End If
            Next c2
        End If

        'для комбинации protivnik***********************************************
        If n <> 1 Then Exit Sub

        ' This branch mirrors the one above, using the Protivnik tables and fAdvantage_prize_4Z in
        ' place of fAdvantage_loss. Keep both branches in step when changing either. It still
        ' writes vPozicIgrok, so the caller reads the chosen cell from one field whichever side
        ' matched.
        For c2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
            ' Protivnik table 15 rows are read with the same layout as the Igrok branch. Column 0
            ' is the shared cell, columns 1 and 2 the pair, columns 6 and 7 the pre-check, and
            ' column 3 the value a partner must differ from.
            Dim vPoz As Integer = myGlobalData.vPozicProtivnik15(c2, 0)
            Dim vPoz2 As Integer = myGlobalData.vPozicProtivnik15(c2, 1)
            Dim vPoz3 As Integer = myGlobalData.vPozicProtivnik15(c2, 2)
            Dim vPoz4 As Integer = myGlobalData.vPozicProtivnik15(c2, 6)
            Dim vPoz5 As Integer = myGlobalData.vPozicProtivnik15(c2, 7)
            Dim vTip As Integer = myGlobalData.vPozicProtivnik15(c2, 3)
            ' And does not short-circuit here either, so both fAdvantage_prize_4Z calls run for
            ' every row c2.
            If myGlobalData.f2.fAdvantage_prize_4Z(vPoz4) = False And myGlobalData.f2.fAdvantage_prize_4Z(vPoz5) = False Then

                ' The inner scan again reaches row c2 itself. The vTip1 <> vTip test below rejects
                ' it, because both values come from the same column 3.
                For c3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    Dim vPoz22 As Integer = myGlobalData.vPozicProtivnik15(c3, 0)

                    Select Case vPoz22
                        Case vPoz

                            ' Row c3's columns 1 and 2 are kept for the Protivnik table 24 match,
                            ' column 3 for the type comparisons, and column 8 for the "+" rule.
                            Dim vPoz11 As Integer = myGlobalData.vPozicProtivnik15(c3, 0)
                            Dim vPoz12 As Integer = myGlobalData.vPozicProtivnik15(c3, 1)
                            Dim vPoz13 As Integer = myGlobalData.vPozicProtivnik15(c3, 2)
                            Dim vPoz14 As Integer = myGlobalData.vPozicProtivnik15(c3, 6)
                            Dim vPoz15 As Integer = myGlobalData.vPozicProtivnik15(c3, 7)
                            Dim vTip1 As Integer = myGlobalData.vPozicProtivnik15(c3, 3)
                            Dim poz11 As Integer = myGlobalData.vPozicProtivnik15(c3, 8)
                            ' Besides differing from row c2 in column 3, row c3 must pass
                            ' fAdvantage_prize_4Z on its own columns 6 and 7.
                            If vTip1 <> vTip And myGlobalData.f2.fAdvantage_prize_4Z(vPoz14) = False _
                                    And myGlobalData.f2.fAdvantage_prize_4Z(vPoz15) = False Then

                                ' For each accepted pair, Protivnik table 20 is scanned in full.
                                ' As in the Igrok branch, no loop ends early except on the final
                                ' match.
                                For c5 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                    Dim vPoz3s As Integer = myGlobalData.vPozicProtivnik20(c5, 0)

                                    Select Case vPoz3s
                                        ' Example: row c2's pair holds 40 and 41 and the table 20
                                        ' row starts at 40. vPoz4s then becomes 40, and the other
                                        ' cell chosen below is 41.
                                        Case vPoz2, vPoz3

                                            ' vPoz4s is the cell written to vPozicIgrok on
                                            ' success, the same rule as in the Igrok branch.
                                            Dim vPoz4s As Integer = vPoz3s
                                            Dim vPoz5s As Integer = myGlobalData.vPozicProtivnik20(c5, 1)

                                            ' Column 1 of the table 20 row must pass
                                            ' fAdvantage_prize_4Z before the other cell is chosen.
                                            If myGlobalData.f2.fAdvantage_prize_4Z(vPoz5s) = False Then

                                                ' varFlag restarts at 0 for every table 20 row.
                                                ' vPoz6s is read only after one of the two tests
                                                ' below has set it.
                                                Dim varFlag As Integer = 0
                                                Dim vPoz6s As Integer

                                                ' These two tests pick the other cell of row c2's
                                                ' pair, and the earlier Case guarantees that one of
                                                ' them succeeds. If both columns hold the same
                                                ' value, the first test wins.
                                                If varFlag = 0 Then
                                                    If vPoz3s = vPoz2 Then
                                                        vPoz6s = vPoz3
                                                        varFlag = 1
                                                    End If
                                                End If
                                                If varFlag = 0 Then
                                                    If vPoz3s = vPoz3 Then
                                                        vPoz6s = vPoz2
                                                        varFlag = 1
                                                    End If
                                                End If

                                                If varFlag = 1 Then
                                                    ' Only the other cell of the pair is checked here.
                                                    ' The matched cell vPoz4s is not passed to
                                                    ' fAdvantage_prize_4Z in this branch either.
                                                    If myGlobalData.f2.fAdvantage_prize_4Z(vPoz6s) = False Then

                                                        ' Protivnik table 24 is rescanned from its first row
                                                        ' for every table 20 row that reaches this point.
                                                        For c9 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                            Dim vPoz15b As Integer = myGlobalData.vPozicProtivnik24(c9, 0)

                                                            Select Case vPoz15b

                                                                ' Table 24 rows are matched against row c3's columns
                                                                ' 1 and 2. This links row c2 to table 20 and row c3
                                                                ' to table 24, as on the Igrok side.
                                                                Case vPoz12, vPoz13

                                                                    ' Columns 1, 4 and 5 go to fAdvantage_prize_4Z,
                                                                    ' columns 2 and 3 are compared with vTip1, and
                                                                    ' column 6 feeds the "+" rule. And does not
                                                                    ' short-circuit, so every call in the condition
                                                                    ' below runs.
                                                                    Dim vPoz5b As Integer = myGlobalData.vPozicProtivnik24(c9, 1)
                                                                    Dim vPoz6b As Integer = myGlobalData.vPozicProtivnik24(c9, 4)
                                                                    Dim vPoz7b As Integer = myGlobalData.vPozicProtivnik24(c9, 5)
                                                                    Dim vPoz8b As Integer = myGlobalData.vPozicProtivnik24(c9, 2)
                                                                    Dim vPoz9b As Integer = myGlobalData.vPozicProtivnik24(c9, 3)
                                                                    Dim vTip2 As Integer = myGlobalData.vPozicProtivnik24(c9, 0)
                                                                    Dim poz2 As Integer = myGlobalData.vPozicProtivnik24(c9, 6)
                                                                    ' Same column rule as the Igrok branch, but driven
                                                                    ' by Protivnik. "0" admits every row. "+" admits
                                                                    ' only rows with a 1 in column 8 of row c3 or in
                                                                    ' column 6 of the table 24 row.
                                                                    If vPoz8b <> vTip1 And vPoz9b <> vTip1 _
                                                                       And myGlobalData.f2.fAdvantage_prize_4Z(vPoz5b) = False And myGlobalData.f2.fAdvantage_prize_4Z(vPoz6b) = False And myGlobalData.f2.fAdvantage_prize_4Z(vPoz7b) = False _
                                                                       And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (poz11 = 1 Or poz2 = 1))) _
                                                                       Then

                                                                        ' varFlag2 restarts at 0 for each qualifying table
                                                                        ' 24 row. vPoz5c is read only after one of the two
                                                                        ' tests has set it.
                                                                        Dim varFlag2 As Integer = 0
                                                                        Dim vPoz5c As Integer

                                                                        ' vPoz5c becomes whichever of row c3's columns 1 and
                                                                        ' 2 the table 24 row did not start on. Example: the
                                                                        ' columns hold 30 and 31 and the row starts at 31,
                                                                        ' so vPoz5c is 30.
                                                                        If varFlag2 = 0 Then
                                                                            If vPoz15b = vPoz12 Then
                                                                                vPoz5c = vPoz13
                                                                                varFlag2 = 1
                                                                            End If
                                                                        End If
                                                                        If varFlag2 = 0 Then
                                                                            If vPoz15b = vPoz13 Then
                                                                                vPoz5c = vPoz12
                                                                                varFlag2 = 1
                                                                            End If
                                                                        End If

                                                                        If varFlag2 = 1 Then
                                                                            ' The remaining cell of row c3 is the last check.
                                                                            ' The first combination to pass ends the search, so
                                                                            ' the row order of all four tables decides which
                                                                            ' cell is chosen.
                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(vPoz5c) = False Then

                                                                                ' The Protivnik result goes to vPozicIgrok, the
                                                                                ' field the Igrok branch uses. It is the table 20
                                                                                ' row's starting cell, one of row c2's columns 1 and
                                                                                ' 2.
                                                                                vPozicIgrok = vPoz4s
                                                                                ' vFlag3 is only ever set to 1 here. A search that
                                                                                ' finds nothing leaves it as it was before the call.
                                                                                vFlag3 = 1
                                                                                ' Exit Sub leaves the four nested loops together at
                                                                                ' the first passing combination.
                                                                                Exit Sub

                                                                            End If
                                                                        End If

                                                                    End If

                                                            End Select
                                                        Next c9

                                                    End If
                                                End If

                                            End If

                                    End Select
                                Next c5

                            End If

                    End Select
                Next c3

            End If
        Next c2

    End Sub

    '*******************************
    Private Sub fCombo68(ByVal n As Integer)

        ' n = 2 scans the Igrok tables only when Igrok = "0". n = 1 scans the Protivnik tables
        ' only when Protivnik = "0". Any other combination leaves vPozicIgrok and vFlag3
        ' untouched. When the n = 2 branch finds nothing it falls through to the Protivnik test,
        ' which can only fire for n = 1.
        If n = 2 Then

            ' Igrok is compared as a string. For any value other than "0", the whole Igrok search
            ' is skipped and control goes straight to the Protivnik test.
            If myGlobalData.Igrok = "0" Then

                ' The outer loop's row order over table 13 decides which starting cell is tried
                ' first. The first full match ends the sub.
                For c2 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                    ' Column 0, vPoz, is the cell played if the whole chain succeeds. Columns 3, 4
                    ' and 5 (vPoz2 to vPoz4) are the candidates a table 20 row may start on, and
                    ' columns 8 and 9 (vPoz5, vPoz6) are pre-checked. Each table 13 row therefore
                    ' needs at least ten columns.
                    Dim vPoz As Integer = myGlobalData.vPozicIgrok13(c2, 0)
                    Dim vPoz2 As Integer = myGlobalData.vPozicIgrok13(c2, 3)
                    Dim vPoz3 As Integer = myGlobalData.vPozicIgrok13(c2, 4)
                    Dim vPoz4 As Integer = myGlobalData.vPozicIgrok13(c2, 5)
                    Dim vPoz5 As Integer = myGlobalData.vPozicIgrok13(c2, 8)
                    Dim vPoz6 As Integer = myGlobalData.vPozicIgrok13(c2, 9)
                    ' Columns 8 and 9 of the table 13 row are tested before any inner table is
                    ' scanned. A rejected row therefore costs only this pair of calls.
                    If myGlobalData.f2.fAdvantage_loss(vPoz5) = False And myGlobalData.f2.fAdvantage_loss(vPoz6) = False Then

                        ' For each table 13 row that passes the pre-check, Igrok table 24 is
                        ' scanned in full for rows whose column 0 equals vPoz.
                        For c3 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            ' myGlobalData.vPos1_1 is shared scratch state, and every nested loop
                            ' below overwrites it. Each comparison after a Select Case reads the
                            ' value stored by the innermost loop that has run so far. Code placed
                            ' after an inner loop would see that loop's last row, not the row
                            ' being matched. After this sub returns, vPos1_1 holds the last value
                            ' scanned, not the chosen cell.
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(c3, 0)

                            ' No inner loop has run yet in this pass, so vPos1_1 still holds
                            ' column 0 of row c3 when the Select compares it.
                            Select Case myGlobalData.vPos1_1
                                Case vPoz

                                    ' Columns 1, 4 and 5 of the table 24 row are the three cells
                                    ' tested below, each paired with column 2 (vPoz14). Column 3
                                    ' (vPoz15) is not tested here. Column 3 of a table 15 row is
                                    ' compared with both vPoz14 and vPoz15 much further in.
                                    Dim vPoz11 As Integer = myGlobalData.vPozicIgrok24(c3, 1)
                                    Dim vPoz12 As Integer = myGlobalData.vPozicIgrok24(c3, 4)
                                    Dim vPoz13 As Integer = myGlobalData.vPozicIgrok24(c3, 5)
                                    Dim vPoz14 As Integer = myGlobalData.vPozicIgrok24(c3, 2)
                                    Dim vPoz15 As Integer = myGlobalData.vPozicIgrok24(c3, 3)
                                    Dim vTip As Integer = myGlobalData.vPozicIgrok24(c3, 0)
                                    ' On this side, fNotToLoseAdvantage must return True for each
                                    ' of the three table 24 cells. The opponent branch instead
                                    ' requires fAdvantage_prize to return False for the same
                                    ' columns. Keep this opposite polarity when editing either
                                    ' branch.
                                    If myGlobalData.f2.fNotToLoseAdvantage(vPoz11, vPoz14, -1, 0) = True And myGlobalData.f2.fNotToLoseAdvantage(vPoz12, vPoz14, -1, 0) = True _
                                        And myGlobalData.f2.fNotToLoseAdvantage(vPoz13, vPoz14, -1, 0) = True Then

                                        ' Each table 24 row that passes starts a full scan of
                                        ' Igrok table 20, and scans of table 15 follow from there.
                                        ' A miss therefore costs the product of all the row counts
                                        ' involved.
                                        For c5 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                            ' vPos1_1 now holds column 0 of a table 20 row,
                                            ' replacing the table 24 value. The Select and the If
                                            ' chain below read it before any deeper loop
                                            ' overwrites it.
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(c5, 0)

                                            Select Case myGlobalData.vPos1_1

                                                ' The table 20 row qualifies when it starts on any
                                                ' of the three candidate cells from columns 3 to 5
                                                ' of the table 13 row.
                                                Case vPoz2, vPoz3, vPoz4

                                                    ' Column 1 of the table 20 row must pass
                                                    ' fAdvantage_loss before the leftover cells are
                                                    ' worked out.
                                                    Dim vPoz11s As Integer = myGlobalData.vPozicIgrok20(c5, 1)

                                                    If myGlobalData.f2.fAdvantage_loss(vPoz11s) = False Then

                                                        ' varFlag restarts at 0 for each table 20 row.
                                                        ' varPoz2 and varPoz3 have no initializer and are
                                                        ' read only after one of the three tests below has
                                                        ' set both.
                                                        Dim varFlag As Integer = 0
                                                        Dim varPoz2 As Integer
                                                        Dim varPoz3 As Integer

                                                        ' Keep the two cells from columns 3 to 5 that the
                                                        ' table 20 row did not start on. Example: the cells
                                                        ' are 10, 11 and 12 and the row starts at 11, so
                                                        ' varPoz2 = 10 and varPoz3 = 12.
                                                        If varFlag = 0 Then
                                                            ' The tests run in column order 3, 4, 5. If two
                                                            ' candidates hold the same value, the first matching
                                                            ' test decides which two cells are kept. Example:
                                                            ' candidates 10, 10 and 12 with the row starting at
                                                            ' 10 make the first test keep 10 and 12.
                                                            If myGlobalData.vPos1_1 = vPoz2 Then
                                                                varPoz2 = vPoz3
                                                                varPoz3 = vPoz4
                                                                varFlag = 1
                                                            End If
                                                        End If
                                                        If varFlag = 0 Then
                                                            If myGlobalData.vPos1_1 = vPoz3 Then
                                                                varPoz2 = vPoz2
                                                                varPoz3 = vPoz4
                                                                varFlag = 1
                                                            End If
                                                        End If
                                                        If varFlag = 0 Then
                                                            If myGlobalData.vPos1_1 = vPoz4 Then
                                                                varPoz2 = vPoz2
                                                                varPoz3 = vPoz3
                                                                varFlag = 1
                                                            End If
                                                        End If

                                                        If varFlag = 1 Then
                                                            If 1 = 1 Then

                                                                ' For every table 20 row that reaches this point,
                                                                ' Igrok table 15 is scanned in full. The scan
                                                                ' overwrites vPos1_1 with each table 15 row's column
                                                                ' 0.
                                                                For c9 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(c9, 0)

                                                                    ' The table 20 value is no longer in vPos1_1 at this
                                                                    ' point. Only the local copies varPoz2 and varPoz3
                                                                    ' carry the leftover cells into this scan.
                                                                    Select Case myGlobalData.vPos1_1
                                                                        ' A table 15 row qualifies only when it starts on
                                                                        ' one of the two leftover cells.
                                                                        Case varPoz2, varPoz3

                                                                            ' Columns 1 and 2 of the c9 row (vPoz12b, vPoz13b)
                                                                            ' are matched against the c13 row's pair below.
                                                                            ' Columns 6 and 7 are pre-checked, and column 3
                                                                            ' (vTip1) must differ from the c13 row's column 3.
                                                                            Dim vPoz11b As Integer = myGlobalData.vPozicIgrok15(c9, 0)
                                                                            Dim vPoz12b As Integer = myGlobalData.vPozicIgrok15(c9, 1)
                                                                            Dim vPoz13b As Integer = myGlobalData.vPozicIgrok15(c9, 2)
                                                                            Dim vPoz14b As Integer = myGlobalData.vPozicIgrok15(c9, 6)
                                                                            Dim vPoz15b As Integer = myGlobalData.vPozicIgrok15(c9, 7)
                                                                            Dim vTip1 As Integer = myGlobalData.vPozicIgrok15(c9, 3)
                                                                            ' Row c9's columns 6 and 7 must pass fAdvantage_loss
                                                                            ' before its leftover cell is worked out. Both calls
                                                                            ' run, since And does not short-circuit.
                                                                            If myGlobalData.f2.fAdvantage_loss(vPoz14b) = False And myGlobalData.f2.fAdvantage_loss(vPoz15b) = False Then

                                                                                ' varFlag2 restarts at 0 for each table 15 row.
                                                                                ' vPoz4s is read only after one of the two tests
                                                                                ' below has set it.
                                                                                Dim varFlag2 As Integer = 0
                                                                                Dim vPoz4s As Integer

                                                                                ' vPoz4s is the leftover cell that this table 15 row
                                                                                ' did not start on.
                                                                                If varFlag2 = 0 Then
                                                                                    ' vPos1_1 still holds the c9 row's column 0 here,
                                                                                    ' because the c13 loop has not yet run for this row.
                                                                                    If myGlobalData.vPos1_1 = varPoz2 Then
                                                                                        vPoz4s = varPoz3
                                                                                        varFlag2 = 1
                                                                                    End If
                                                                                End If
                                                                                If varFlag2 = 0 Then
                                                                                    If myGlobalData.vPos1_1 = varPoz3 Then
                                                                                        vPoz4s = varPoz2
                                                                                        varFlag2 = 1
                                                                                    End If
                                                                                End If

                                                                                If varFlag2 = 1 Then
                                                                                    ' vPoz4s must pass fAdvantage_loss before the second
                                                                                    ' table 15 scan starts. Example: leftovers 10 and 12
                                                                                    ' with the c9 row starting at 12 give vPoz4s = 10,
                                                                                    ' and 10 is the cell checked.
                                                                                    If myGlobalData.f2.fAdvantage_loss(vPoz4s) = False Then

                                                                                        ' This second scan of table 15 looks for a row
                                                                                        ' starting on the original cell vPoz. It overwrites
                                                                                        ' vPos1_1 again, so the c9 scan's value is gone once
                                                                                        ' this loop has run.
                                                                                        For c13 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(c13, 0)

                                                                                            Select Case myGlobalData.vPos1_1
                                                                                                ' Only rows starting on the original cell vPoz
                                                                                                ' qualify. If row c9 itself starts on vPoz, it
                                                                                                ' reaches the test below but fails vTip2 <> vTip1,
                                                                                                ' because both values come from the same column 3.
                                                                                                Case vPoz

                                                                                                    ' Columns 1 and 2 of the c13 row (vPoz12c, vPoz13c)
                                                                                                    ' are compared with the c9 row's pair. Columns 6 and
                                                                                                    ' 7 are pre-checked, and column 3 (vTip2) is
                                                                                                    ' compared with three other values.
                                                                                                    Dim vPoz11c As Integer = myGlobalData.vPozicIgrok15(c13, 0)
                                                                                                    Dim vPoz12c As Integer = myGlobalData.vPozicIgrok15(c13, 1)
                                                                                                    Dim vPoz13c As Integer = myGlobalData.vPozicIgrok15(c13, 2)
                                                                                                    Dim vPoz14c As Integer = myGlobalData.vPozicIgrok15(c13, 6)
                                                                                                    Dim vPoz15c As Integer = myGlobalData.vPozicIgrok15(c13, 7)
                                                                                                    Dim vTip2 As Integer = myGlobalData.vPozicIgrok15(c13, 3)
                                                                                                    ' Column 3 of this row must differ from the c9 row's
                                                                                                    ' column 3. It must also differ from columns 2 and 3
                                                                                                    ' of the table 24 row.
                                                                                                    If vTip2 <> vTip1 And vTip2 <> vPoz14 And vTip2 <> vPoz15 And myGlobalData.f2.fAdvantage_loss(vPoz14c) = False And myGlobalData.f2.fAdvantage_loss(vPoz15c) = False Then

                                                                                                        ' varFlag4 restarts at 0 for each c13 row. varPoz2a
                                                                                                        ' and varVsego are read only after one of the four
                                                                                                        ' tests below has set them.
                                                                                                        Dim varFlag4 As Integer = 0
                                                                                                        Dim varPoz2a As Integer
                                                                                                        Dim varVsego As Integer

                                                                                                        ' Find a cell shared by columns 1 and 2 of the c13
                                                                                                        ' row and columns 1 and 2 of the c9 row. varPoz2a
                                                                                                        ' becomes the c13 row's other cell, and varVsego
                                                                                                        ' becomes the c9 row's other cell. Example: the c13
                                                                                                        ' row holds 20 and 21 and the c9 row holds 21 and
                                                                                                        ' 22. The third test matches, so varPoz2a = 20 and
                                                                                                        ' varVsego = 22. With no shared cell, varFlag4 stays
                                                                                                        ' 0 and the row is skipped.
                                                                                                        If varFlag4 = 0 Then
                                                                                                            ' The four tests run in a fixed order, so when the
                                                                                                            ' two rows share both cells the first test wins.
                                                                                                            ' Example: both rows hold 20 and 21. The first test
                                                                                                            ' matches, and varPoz2a and varVsego both become 21.
                                                                                                            If vPoz12c = vPoz12b Then
                                                                                                                varPoz2a = vPoz13c
                                                                                                                varVsego = vPoz13b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If varFlag4 = 0 Then
                                                                                                            If vPoz12c = vPoz13b Then
                                                                                                                varPoz2a = vPoz13c
                                                                                                                varVsego = vPoz12b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If varFlag4 = 0 Then
                                                                                                            If vPoz13c = vPoz12b Then
                                                                                                                varPoz2a = vPoz12c
                                                                                                                varVsego = vPoz13b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If varFlag4 = 0 Then
                                                                                                            If vPoz13c = vPoz13b Then
                                                                                                                varPoz2a = vPoz12c
                                                                                                                varVsego = vPoz12b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If varFlag4 = 1 Then
                                                                                                            ' Both leftover cells must pass fAdvantage_loss
                                                                                                            ' before the move is taken.
                                                                                                            If myGlobalData.f2.fAdvantage_loss(varPoz2a) = False And myGlobalData.f2.fAdvantage_loss(varVsego) = False Then

                                                                                                                ' Unlike fCombo69, the cell played here is vPoz, the
                                                                                                                ' starting cell from table 13. It is not one of the
                                                                                                                ' leftover cells.
                                                                                                                vPozicIgrok = vPoz

                                                                                                                ' This sub only ever sets vFlag3 to 1. A search that
                                                                                                                ' finds nothing leaves the flag as it was.
                                                                                                                Me.vFlag3 = 1
                                                                                                                ' Exit Sub leaves the five nested loops at once and
                                                                                                                ' skips the Protivnik branch below.
                                                                                                                Exit Sub

                                                                                                            End If
                                                                                                        End If

                                                                                                    End If

                                                                                            End Select
                                                                                        Next c13

                                                                                    End If
                                                                                End If

                                                                            End If

                                                                    End Select
                                                                Next c9

                                                            End If
                                                        End If

                                                    End If

                                            End Select
                                        Next c5

                                    End If

                            End Select
                        Next c3

                    End If
                Next c2

            End If

        End If

        '**********************************
        If myGlobalData.Protivnik = "0" Then
            ' Opponent branch, run only for n = 1. It has the same structure as the Igrok branch,
            ' but uses fAdvantage_prize_4Z and fAdvantage_prize. The result still goes to
            ' vPozicIgrok.
            If n = 1 Then

                ' Protivnik table 13 rows use the same column layout as the Igrok side. Column 0
                ' is the cell played, columns 3 to 5 are the candidates, and columns 8 and 9 are
                ' pre-checked, here with fAdvantage_prize_4Z.
                For c2 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                    Dim vPoz As Integer = myGlobalData.vPozicProtivnik13(c2, 0)
                    Dim vPoz2 As Integer = myGlobalData.vPozicProtivnik13(c2, 3)
                    Dim vPoz3 As Integer = myGlobalData.vPozicProtivnik13(c2, 4)
                    Dim vPoz4 As Integer = myGlobalData.vPozicProtivnik13(c2, 5)
                    Dim vPoz5 As Integer = myGlobalData.vPozicProtivnik13(c2, 8)
                    Dim vPoz6 As Integer = myGlobalData.vPozicProtivnik13(c2, 9)
                    ' Both pre-check calls run for every row, since And does not short-circuit.
                    If myGlobalData.f2.fAdvantage_prize_4Z(vPoz5) = False And myGlobalData.f2.fAdvantage_prize_4Z(vPoz6) = False Then

                        ' Protivnik table 24 is scanned for rows starting on vPoz. Each row's
                        ' column 0 is written through the shared vPos1_1.
                        For c3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(c3, 0)

                            Select Case myGlobalData.vPos1_1
                                Case vPoz

                                    ' Columns 1, 4 and 5 are tested with fAdvantage_prize against
                                    ' column 2. Column 3 is kept for the table 15 column 3
                                    ' comparison deep inside.
                                    Dim vPoz11 As Integer = myGlobalData.vPozicProtivnik24(c3, 1)
                                    Dim vPoz12 As Integer = myGlobalData.vPozicProtivnik24(c3, 4)
                                    Dim vPoz13 As Integer = myGlobalData.vPozicProtivnik24(c3, 5)
                                    Dim vPoz14 As Integer = myGlobalData.vPozicProtivnik24(c3, 2)
                                    Dim vPoz15 As Integer = myGlobalData.vPozicProtivnik24(c3, 3)
                                    Dim vTip As Integer = myGlobalData.vPozicProtivnik24(c3, 0)
                                    ' fAdvantage_prize must return False for all three cells here.
                                    ' This is the reverse of the True required from
                                    ' fNotToLoseAdvantage on the Igrok side.
                                    If myGlobalData.f2.fAdvantage_prize(vPoz11, vPoz14, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(vPoz12, vPoz14, -1, 0) = False _
                                        And myGlobalData.f2.fAdvantage_prize(vPoz13, vPoz14, -1, 0) = False Then

                                        ' Each passing table 24 row starts a full scan of
                                        ' Protivnik table 20, and vPos1_1 is overwritten with each
                                        ' row's column 0.
                                        For c5 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(c5, 0)

                                            Select Case myGlobalData.vPos1_1

                                                ' A table 20 row qualifies when it starts on any of
                                                ' the table 13 row's candidate cells in columns 3, 4
                                                ' and 5.
                                                Case vPoz2, vPoz3, vPoz4

                                                    Dim vPoz11s As Integer = myGlobalData.vPozicProtivnik20(c5, 1)

                                                    ' Column 1 of the table 20 row must pass
                                                    ' fAdvantage_prize_4Z before the leftover cells are
                                                    ' worked out.
                                                    If myGlobalData.f2.fAdvantage_prize_4Z(vPoz11s) = False Then

                                                        ' varFlag restarts at 0 for each table 20 row.
                                                        ' varPoz2 and varPoz3 are read only after one of the
                                                        ' three tests below has set them.
                                                        Dim varFlag As Integer = 0
                                                        Dim varPoz2 As Integer
                                                        Dim varPoz3 As Integer

                                                        ' These tests keep the two candidates the table 20
                                                        ' row did not start on, in the same first-match
                                                        ' order as the Igrok branch. Example: candidates 10,
                                                        ' 11 and 12 with the row starting at 12 leave
                                                        ' varPoz2 = 10 and varPoz3 = 11.
                                                        If varFlag = 0 Then
                                                            If myGlobalData.vPos1_1 = vPoz2 Then
                                                                varPoz2 = vPoz3
                                                                varPoz3 = vPoz4
                                                                varFlag = 1
                                                            End If
                                                        End If
                                                        If varFlag = 0 Then
                                                            If myGlobalData.vPos1_1 = vPoz3 Then
                                                                varPoz2 = vPoz2
                                                                varPoz3 = vPoz4
                                                                varFlag = 1
                                                            End If
                                                        End If
                                                        If varFlag = 0 Then
                                                            If myGlobalData.vPos1_1 = vPoz4 Then
                                                                varPoz2 = vPoz2
                                                                varPoz3 = vPoz3
                                                                varFlag = 1
                                                            End If
                                                        End If

                                                        If varFlag = 1 Then
                                                            If 1 = 1 Then

                                                                ' Protivnik table 15 is scanned for rows starting on
                                                                ' either leftover cell. From here on, vPos1_1 holds
                                                                ' table 15 values.
                                                                For c9 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(c9, 0)

                                                                    Select Case myGlobalData.vPos1_1
                                                                        Case varPoz2, varPoz3

                                                                            ' Columns 1 and 2 of the c9 row are matched against
                                                                            ' the c13 row below. Columns 6 and 7 are
                                                                            ' pre-checked, and column 3 must differ from the c13
                                                                            ' row's column 3.
                                                                            Dim vPoz11b As Integer = myGlobalData.vPozicProtivnik15(c9, 0)
                                                                            Dim vPoz12b As Integer = myGlobalData.vPozicProtivnik15(c9, 1)
                                                                            Dim vPoz13b As Integer = myGlobalData.vPozicProtivnik15(c9, 2)
                                                                            Dim vPoz14b As Integer = myGlobalData.vPozicProtivnik15(c9, 6)
                                                                            Dim vPoz15b As Integer = myGlobalData.vPozicProtivnik15(c9, 7)
                                                                            Dim vTip1 As Integer = myGlobalData.vPozicProtivnik15(c9, 3)
                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(vPoz14b) = False And myGlobalData.f2.fAdvantage_prize_4Z(vPoz15b) = False Then

                                                                                ' vPoz4s becomes the leftover cell this c9 row did
                                                                                ' not start on. It must pass fAdvantage_prize_4Z
                                                                                ' before the second table 15 scan runs.
                                                                                Dim varFlag2 As Integer = 0
                                                                                Dim vPoz4s As Integer

                                                                                If varFlag2 = 0 Then
                                                                                    If myGlobalData.vPos1_1 = varPoz2 Then
                                                                                        vPoz4s = varPoz3
                                                                                        varFlag2 = 1
                                                                                    End If
                                                                                End If
                                                                                If varFlag2 = 0 Then
                                                                                    If myGlobalData.vPos1_1 = varPoz3 Then
                                                                                        vPoz4s = varPoz2
                                                                                        varFlag2 = 1
                                                                                    End If
                                                                                End If

                                                                                If varFlag2 = 1 Then
                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(vPoz4s) = False Then

                                                                                        ' This second scan of Protivnik table 15 looks for
                                                                                        ' rows starting on vPoz. It overwrites vPos1_1, so
                                                                                        ' the c9 value is gone once it has run.
                                                                                        For c13 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(c13, 0)

                                                                                            Select Case myGlobalData.vPos1_1
                                                                                                Case vPoz

                                                                                                    ' The c13 row is rejected when its column 3 equals
                                                                                                    ' the c9 row's column 3 or either of the table 24
                                                                                                    ' row's columns 2 and 3. It is also rejected when
                                                                                                    ' column 6 or 7 fails fAdvantage_prize_4Z.
                                                                                                    Dim vPoz11c As Integer = myGlobalData.vPozicProtivnik15(c13, 0)
                                                                                                    Dim vPoz12c As Integer = myGlobalData.vPozicProtivnik15(c13, 1)
                                                                                                    Dim vPoz13c As Integer = myGlobalData.vPozicProtivnik15(c13, 2)
                                                                                                    Dim vPoz14c As Integer = myGlobalData.vPozicProtivnik15(c13, 6)
                                                                                                    Dim vPoz15c As Integer = myGlobalData.vPozicProtivnik15(c13, 7)
                                                                                                    Dim vTip2 As Integer = myGlobalData.vPozicProtivnik15(c13, 3)
                                                                                                    If vTip2 <> vTip1 And vTip2 <> vPoz14 And vTip2 <> vPoz15 And myGlobalData.f2.fAdvantage_prize_4Z(vPoz14c) = False And myGlobalData.f2.fAdvantage_prize_4Z(vPoz15c) = False Then

                                                                                                        ' varFlag4 restarts at 0 for each c13 row. The four
                                                                                                        ' tests below look for a cell shared by the two
                                                                                                        ' rows' columns 1 and 2, and keep each row's other
                                                                                                        ' cell.
                                                                                                        Dim varFlag4 As Integer = 0
                                                                                                        Dim varPoz2a As Integer
                                                                                                        Dim varVsego As Integer

                                                                                                        ' Example: the c13 row holds 20 and 21 and the c9
                                                                                                        ' row holds 22 and 20. The first test fails, and the
                                                                                                        ' second matches because 20 = 20. varPoz2a becomes
                                                                                                        ' 21 and varVsego becomes 22.
                                                                                                        If varFlag4 = 0 Then
                                                                                                            If vPoz12c = vPoz12b Then
                                                                                                                varPoz2a = vPoz13c
                                                                                                                varVsego = vPoz13b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If varFlag4 = 0 Then
                                                                                                            If vPoz12c = vPoz13b Then
                                                                                                                varPoz2a = vPoz13c
                                                                                                                varVsego = vPoz12b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If varFlag4 = 0 Then
                                                                                                            If vPoz13c = vPoz12b Then
                                                                                                                varPoz2a = vPoz12c
                                                                                                                varVsego = vPoz13b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If varFlag4 = 0 Then
                                                                                                            If vPoz13c = vPoz13b Then
                                                                                                                varPoz2a = vPoz12c
                                                                                                                varVsego = vPoz12b
                                                                                                                varFlag4 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If varFlag4 = 1 Then
                                                                                                            ' Both leftover cells, one from each table 15 row,
                                                                                                            ' must pass fAdvantage_prize_4Z before the move is
                                                                                                            ' taken.
                                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(varPoz2a) = False And myGlobalData.f2.fAdvantage_prize_4Z(varVsego) = False Then

                                                                                                                ' As in the Igrok branch, the cell written is vPoz,
                                                                                                                ' column 0 of the table 13 row. It goes to
                                                                                                                ' vPozicIgrok even though the Protivnik tables
                                                                                                                ' produced it.
                                                                                                                vPozicIgrok = vPoz

                                                                                                                ' vFlag3 is set to 1 only on success, and Exit Sub
                                                                                                                ' then leaves the five nested loops together.
                                                                                                                Me.vFlag3 = 1
                                                                                                                Exit Sub

                                                                                                            End If
                                                                                                        End If

                                                                                                    End If

                                                                                            End Select
                                                                                        Next c13

                                                                                    End If
                                                                                End If

                                                                            End If

                                                                    End Select
                                                                Next c9

                                                            End If
                                                        End If

                                                    End If

                                            End Select
                                        Next c5

                                    End If

                            End Select
                        Next c3

                    End If
                Next c2

            End If
        End If

    End Sub

    '*********************
    Private Sub fProtection_4_Mass22()

        ' Plays the first cell of table 22 that also appears in column 0 of any table 30 row. The
        ' outer loop runs over table 22, so its order decides which cell wins, not table 30's
        ' order. This runs only when Protivnik = "0". If either count is 0, the loops do not run
        ' and nothing changes.
        If myGlobalData.Protivnik = "0" Then
            ' Table 22 is indexed with a single subscript, unlike the two-dimensional tables
            ' elsewhere in this file.
            For c0 = 0 To myGlobalData.vNumPozicProtivnik22 - 1
                ' Each table 22 value is compared against every table 30 row, so a miss costs the
                ' product of the two row counts.
                Dim vPoz19 As Integer = myGlobalData.vPozicProtivnik22(c0)

                ' Only column 0 of each table 30 row is read.
                For c10 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' Overwrites the shared vPos1_1 on every row scanned, so after a miss it holds
                    ' the last table 30 value.
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(c10, 0)

                    ' Example: table 22 holds 5 then 9, and column 0 of table 30 holds 9 then 5.
                    ' The first outer pass finds 5 at the second table 30 row, so 5 is played even
                    ' though 9 comes first in table 30.
                    If myGlobalData.vPos1_1 = vPoz19 Then
                        ' At this point vPoz19 and vPos1_1 hold the same value. vPozicIgrok
                        ' receives the table 22 value.
                        vPozicIgrok = vPoz19
                        ' As in the combo subs, vFlag3 is set to 1 on success and left as it was
                        ' when nothing matches.
                        Me.vFlag3 = 1
                        Exit Sub
                    End If

                Next c10

            Next c0

        End If

    End Sub

End Class
