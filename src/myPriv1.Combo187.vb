Partial Public Class myPriv1



    ''' <summary>
    ''' Looks for a starting cell for the side picked by n: 2 scans the player (Igrok) tables
    ''' and 1 the opponent (Protivnik) tables. Any other value of n does nothing. The first cell
    ''' that passes every check is written to vPozicIgrok, vFlag3 becomes 1 and the method
    ''' returns at once. If no cell passes, neither field is touched. A table whose row count is
    ''' zero makes its loop run no times, so nothing is found.
    ''' </summary>
    Private Sub fCombo187(ByVal n As Integer)

        ' Определяем прохода ли разрешение

        Dim vPadenie_1, vPadenie_2, vPadenie_3 As Integer
        ' vNP and vNZ are columns 1 and 2 of a table row, taken as the two end cells of that row.
        ' The pairs are numbered by scan: 2 for m3, 3 for m4, 4 for m5, 5 for m6, 6 for m7 and 7
        ' for m8. Each pair keeps its values while every scan nested inside it runs.
        Dim vNP2, vNZ2, vNP3, vNZ3 As Integer
        ' vPadenie receives the end of the m3 row that the matching m7 row did not hit. It is only
        ' checked after vPadenie_1 has been set to 1 for the current m7 row.
        Dim vNP4, vNZ4, vPadenie As Integer
        ' Each scan writes only its own group of variables, so an inner scan never overwrites
        ' values taken from an outer row. The one exception is vG1, which every scan reuses for
        ' its key. No outer scan reads vG1 again until it assigns it for its next row.
        Dim vNP5, vNZ5, vNP6, vNZ6, vNP7, vNZ7 As Integer
        ' Each of these flags is set to 0 just before its two or four tests and becomes 1 only
        ' when one of them matches. vPadenie_4 is for the shared cell of the m6 and m8 rows,
        ' vPadenie_6 for row m's antipod pair and vPadenie_7 for row m2's antipod pair.
        Dim vPadenie_4, vPadenie_6, vPadenie_7 As Integer
        ' Values from row m of table24, read once per m. vStartCager is also the value finally
        ' written to vPozicIgrok.
        Dim vStartCagePadaiet, vStartCageAntipod, vFinishCageAntipod, vDagger_1, vDagger_2, vStartCager As Integer
        ' Values from row m2 of table24. vG1 is the key holder for every scan, and the other names
        ' mirror the row m variables.
        Dim vG1, vNC1, vNCA1, vNCAF1, vD11, vD21, vStC1 As Integer
        ' Column 0 of the rows found by the scans m3 to m8. Because each scan filters on column 0,
        ' each of these equals the key its scan matched. vNC4 and vNC5 are the ones compared
        ' later.
        Dim vNC2, vNC3, vNC4, vNC5, vNC6, vNC7 As Integer
        ' vCA1 to vCA6 come from column 6 of a table15 row or column 3 of a table27 row. vCA7 is
        ' not read from a table; it is the other cell of the m6 row once a shared cell is found.
        Dim vCA1, vCA2, vCA3, vCA4, vCA5, vCA6, vCA7 As Integer
        ' vCAF1 to vCAF6 come from column 7 of a table15 row or column 4 of a table27 row. vCAF7,
        ' vCAF9 and vCAF10 are derived by the paired tests further down.
        Dim vCAF1, vCAF2, vCAF3, vCAF4, vCAF5, vCAF6, vCAF7, vCAF9, vCAF10 As Integer
        ' Column 3 of the table15 rows found by m3, m4, m5 and m8, in that order.
        Dim vSt2, vSt3, vSt4, vSt7 As Integer

        ' Each nesting level has its own index, so an inner scan never disturbs the position
        ' of the loop around it. The work is the product of all eight scans, so a table that
        ' grows makes every search slower. Only an early match keeps the cost down.
        Dim m, m2, m3, m4, m5, m6, m7, m8 As Integer


        ' Player branch. The opponent branch below has the same shape and reads the same
        ' columns.
        If n = 2 Then
            ' The search runs only when Igrok is "0". For any other value this branch does
            ' nothing.
            If Igrok = "0" Then
                ' Indices run from 0 to vNumPozicIgrok24 - 1, so vNumPozicIgrok24 must not exceed
                ' the first dimension of vPozicIgrok24. A larger count makes the read raise
                ' IndexOutOfRangeException. A count of zero or less skips the loop.
                For m = 0 To vNumPozicIgrok24 - 1
                    ' Columns of a table24 row: 0 is the starting cell, 1 the cell whose
                    ' table15 row is checked at m5, 2 and 3 the dagger pair, 4 and 5 the
                    ' antipod pair. The table therefore needs at least six columns.
                    vStartCagePadaiet = vPozicIgrok24(m, 1)
                    ' The antipod pair of row m is compared with row m2's pair as an unordered
                    ' pair. It is also used at the end, where vNC5 must equal one of its two
                    ' cells.
                    vStartCageAntipod = vPozicIgrok24(m, 4)
                    vFinishCageAntipod = vPozicIgrok24(m, 5)
                    ' The dagger pair of row m must equal row m2's dagger pair in either order for
                    ' the search to go deeper.
                    vDagger_1 = vPozicIgrok24(m, 2)
                    vDagger_2 = vPozicIgrok24(m, 3)
                    ' vStartCager keys the m2, m3 and m4 scans and is the cell passed to
                    ' fCourseIsResolved_2 at the end. It does not change while any inner scan
                    ' runs.
                    vStartCager = vPozicIgrok24(m, 0)

                    If True Then
                        ' Scans the whole of table24 again, row m included, for rows with the
                        ' same starting cell as row m.
                        For m2 = 0 To vNumPozicIgrok24 - 1
                            ' The m2 scan reuses vG1, which was free at this point because no
                            ' inner scan is active yet.
                            vG1 = vPozicIgrok24(m2, 0)
                            ' Row m always passes this test against itself, but the antipod test
                            ' below then drops it. Only rows that share row m's starting cell are
                            ' read further.
                            If vG1 = vStartCager Then
                                ' vNC1 is column 1 of row m2 and keys the table27 scan at m6.
                                ' Because row m2 is never row m, vNC1 and vStartCagePadaiet come
                                ' from two different table24 rows.
                                vNC1 = vPozicIgrok24(m2, 1)
                                ' Row m2's antipod pair is used twice: first to reject rows that
                                ' repeat row m's pair, and later to find vCAF10 from vNC4.
                                vNCA1 = vPozicIgrok24(m2, 4)
                                vNCAF1 = vPozicIgrok24(m2, 5)
                                ' Row m2's dagger pair is tested against row m's in the ElseIf
                                ' below.
                                vD11 = vPozicIgrok24(m2, 2)
                                vD21 = vPozicIgrok24(m2, 3)
                                ' The If above guarantees that vStC1 equals vStartCager.
                                vStC1 = vPozicIgrok24(m2, 0)

                                ' In VB, And binds tighter than Or, so each test reads as (A
                                ' And B) Or (C And D), and each pair may match in either
                                ' order. When m2 = m the antipod pairs always match, so row m
                                ' is never paired with itself. A row equal to it is dropped
                                ' too. Only a row with the same start, a different antipod
                                ' pair and the same dagger pair goes on. Example: row m is
                                ' start 7, antipods 3/11, daggers 4/8. Row 7, antipods 12/2,
                                ' daggers 8/4 goes on. Row 7, antipods 11/3 is dropped
                                ' whatever its daggers.
                                If vNCA1 = vStartCageAntipod And vNCAF1 = vFinishCageAntipod Or vNCA1 = vFinishCageAntipod And vNCAF1 = vStartCageAntipod Then
                                ElseIf vD11 = vDagger_1 And vD21 = vDagger_2 Or vD11 = vDagger_2 And vD21 = vDagger_1 Then
                                    ' First table15 row for the starting cell. Its columns 1
                                    ' and 2 (vNP2, vNZ2) key the table27 scan at m7. Table15
                                    ' is read at columns 0 to 3, 6 and 7, so it needs at least
                                    ' eight columns.
                                    For m3 = 0 To vNumPozicIgrok15 - 1
                                        ' vNumPozicIgrok15 must not exceed the rows of
                                        ' vPozicIgrok15, or the read raises
                                        ' IndexOutOfRangeException. Each table15 row whose column
                                        ' 0 equals the starting cell is tried in turn, not just
                                        ' the first one.
                                        vG1 = vPozicIgrok15(m3, 0)
                                        If vG1 = vStartCager Then
                                            ' vNC2 equals vStartCager here.
                                            vNC2 = vPozicIgrok15(m3, 0)
                                            ' The two end cells of the m3 row. The m7 scan looks
                                            ' for table27 rows keyed by either of them, and the
                                            ' end not hit becomes vPadenie.
                                            vNP2 = vPozicIgrok15(m3, 1)
                                            vNZ2 = vPozicIgrok15(m3, 2)
                                            ' Columns 6 and 7 of the m3 row are the first cells
                                            ' tested, before any deeper scan.
                                            vCA1 = vPozicIgrok15(m3, 6)
                                            vCAF1 = vPozicIgrok15(m3, 7)
                                            vSt2 = vPozicIgrok15(m3, 3)

                                            ' VB And does not short-circuit, so fAdvantage_loss
                                            ' is called for both cells even when the first
                                            ' already fails.
                                            If Not f2.fAdvantage_loss(vCA1) And Not f2.fAdvantage_loss(vCAF1) Then
                                                ' Scans the same rows as m3 independently, so m4 can
                                                ' land on the same row as m3. Its columns 1 and 2
                                                ' (vNP3, vNZ3) key the final table15 scan at m8.
                                                For m4 = 0 To vNumPozicIgrok15 - 1
                                                    ' If the m3 test fails, this scan is skipped and the
                                                    ' next m3 row is tried. If it passes, every table15
                                                    ' row for the starting cell is tried as the m4 row,
                                                    ' the m3 row included.
                                                    vG1 = vPozicIgrok15(m4, 0)
                                                    If vG1 = vStartCager Then
                                                        ' vNC3 equals vStartCager here.
                                                        vNC3 = vPozicIgrok15(m4, 0)
                                                        ' vNP3 and vNZ3 key the m8 scan, and the end of the
                                                        ' m4 row that the m8 row did not hit becomes
                                                        ' vPadenie_3.
                                                        vNP3 = vPozicIgrok15(m4, 1)
                                                        vNZ3 = vPozicIgrok15(m4, 2)
                                                        ' Columns 6 and 7 of the m4 row are tested on the
                                                        ' next line, in the same way as the m3 row.
                                                        vCA2 = vPozicIgrok15(m4, 6)
                                                        vCAF2 = vPozicIgrok15(m4, 7)
                                                        vSt3 = vPozicIgrok15(m4, 3)

                                                        ' A failure here only moves on to the next m4 row;
                                                        ' the current m3 row and its values stay in place.
                                                        If Not f2.fAdvantage_loss(vCA2) And Not f2.fAdvantage_loss(vCAF2) Then
                                                            ' Table15 row for the cell in column 1 of row m, not
                                                            ' of row m2. Its column 0 (vNC4) therefore equals
                                                            ' vStartCagePadaiet and is matched against the m2
                                                            ' antipod pair at the end.
                                                            For m5 = 0 To vNumPozicIgrok15 - 1
                                                                ' The key here is column 1 of row m. The two earlier
                                                                ' table15 scans were keyed by the starting cell.
                                                                vG1 = vPozicIgrok15(m5, 0)
                                                                If vG1 = vStartCagePadaiet Then
                                                                    ' vNC4 equals vStartCagePadaiet here. It is later
                                                                    ' looked up in row m2's antipod pair to find vCAF10.
                                                                    vNC4 = vPozicIgrok15(m5, 0)
                                                                    ' Both ends of the m5 row go through fAdvantage_loss
                                                                    ' in the next test. Unlike the m3 and m4 rows, they
                                                                    ' are not used to key any later scan.
                                                                    vNP4 = vPozicIgrok15(m5, 1)
                                                                    vNZ4 = vPozicIgrok15(m5, 2)
                                                                    ' Columns 6 and 7 of the m5 row are the only cells
                                                                    ' in this method tested with fAdvantage_loss_2.
                                                                    vCA3 = vPozicIgrok15(m5, 6)
                                                                    vCAF3 = vPozicIgrok15(m5, 7)
                                                                    vSt4 = vPozicIgrok15(m5, 3)

                                                                    ' This row checks columns 2 and 1 with
                                                                    ' fAdvantage_loss but columns 6 and 7 with
                                                                    ' fAdvantage_loss_2. All four calls run because And
                                                                    ' does not short-circuit.
                                                                    If Not f2.fAdvantage_loss(vNZ4) And Not f2.fAdvantage_loss(vNP4) And Not f2.fAdvantage_loss_2(vCA3) And Not f2.fAdvantage_loss_2(vCAF3) Then
                                                                        ' Table27 rows keyed by column 1 of row m2. Table27
                                                                        ' is read at columns 0 to 4, so it needs at least
                                                                        ' five columns.
                                                                        For m6 = 0 To vNumPozicIgrok27 - 1
                                                                            ' vNumPozicIgrok27 must not exceed the rows of
                                                                            ' vPozicIgrok27. Every row keyed by vNC1 is tried,
                                                                            ' and each one gives its own vNP5 and vNZ5.
                                                                            vG1 = vPozicIgrok27(m6, 0)
                                                                            ' vNC1 comes from row m2, so the m6 rows follow row
                                                                            ' m2's column 1 cell, while the m5 rows followed row
                                                                            ' m's.
                                                                            If vG1 = vNC1 Then
                                                                                ' vNC5 equals vNC1 here. It is later looked up in
                                                                                ' row m's antipod pair.
                                                                                vNC5 = vPozicIgrok27(m6, 0)
                                                                                ' The two end cells of the m6 row. At the end, the
                                                                                ' m8 row must share one of them.
                                                                                vNP5 = vPozicIgrok27(m6, 1)
                                                                                vNZ5 = vPozicIgrok27(m6, 2)
                                                                                ' Columns 3 and 4 of the m6 row.
                                                                                vCA4 = vPozicIgrok27(m6, 3)
                                                                                vCAF4 = vPozicIgrok27(m6, 4)

                                                                                If True Then
                                                                                    ' Table27 rows keyed by either end cell of the m3
                                                                                    ' row.
                                                                                    For m7 = 0 To vNumPozicIgrok27 - 1
                                                                                        ' This scan is nested inside the m6 scan, so it is
                                                                                        ' repeated for every m6 row, even though its key
                                                                                        ' does not depend on the m6 row.
                                                                                        vG1 = vPozicIgrok27(m7, 0)
                                                                                        ' vG1 holds the key of the table27 row that matched,
                                                                                        ' and the next steps use it to tell which end was
                                                                                        ' hit.
                                                                                        If vG1 = vNP2 Or vG1 = vNZ2 Then
                                                                                            ' vNC6 equals vG1, which is either vNP2 or vNZ2.
                                                                                            vNC6 = vPozicIgrok27(m7, 0)
                                                                                            ' The two end cells of the m7 row, both tested on
                                                                                            ' the next condition line.
                                                                                            vNP6 = vPozicIgrok27(m7, 1)
                                                                                            vNZ6 = vPozicIgrok27(m7, 2)
                                                                                            ' Columns 3 and 4 of the m7 row.
                                                                                            vCA5 = vPozicIgrok27(m7, 3)
                                                                                            vCAF5 = vPozicIgrok27(m7, 4)

                                                                                            ' Both end cells of the matched table27 row must
                                                                                            ' pass before the far end of the m3 row is checked.
                                                                                            If Not f2.fAdvantage_loss(vNZ6) And Not f2.fAdvantage_loss(vNP6) Then
                                                                                                ' The flag is reset on every row, so a vPadenie
                                                                                                ' value left from an earlier row is never checked.
                                                                                                ' Of the two tests below, the first that matches
                                                                                                ' wins.
                                                                                                vPadenie_1 = 0
                                                                                                ' If vG1 matched vNP2, the cell to check is the
                                                                                                ' other end, vNZ2. If vNP2 and vNZ2 are equal, this
                                                                                                ' branch takes it and gives the same cell.
                                                                                                If vPadenie_1 = 0 Then
                                                                                                    ' Example: the m3 row has ends 14 and 22, and the m7
                                                                                                    ' row has key 14. The first test matches and
                                                                                                    ' vPadenie becomes 22.
                                                                                                    If vG1 = vNP2 Then
                                                                                                        vPadenie = vNZ2
                                                                                                        ' Setting the flag here stops the second test from
                                                                                                        ' also running for this row.
                                                                                                        vPadenie_1 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' Otherwise vG1 matched vNZ2, and the other end is
                                                                                                ' vNP2.
                                                                                                If vPadenie_1 = 0 Then
                                                                                                    ' Example: the m3 row has ends 14 and 22, and the m7
                                                                                                    ' row has key 22. The first test fails, this one
                                                                                                    ' matches, and vPadenie becomes 14.
                                                                                                    If vG1 = vNZ2 Then
                                                                                                        vPadenie = vNP2
                                                                                                        vPadenie_1 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' The m8 scan runs only when one of the two tests
                                                                                                ' above found the far end of the m3 row.
                                                                                                If vPadenie_1 = 1 Then
                                                                                                    ' If the far end of the m3 row fails this test, the
                                                                                                    ' search moves to the next m7 row and the m8 scan
                                                                                                    ' for this row is skipped.
                                                                                                    If Not f2.fAdvantage_loss(vPadenie) Then
                                                                                                        ' Table15 rows keyed by either end cell of the m4
                                                                                                        ' row. vNP7 and vNZ7 from this row are matched
                                                                                                        ' against the m6 table27 row below.
                                                                                                        For m8 = 0 To vNumPozicIgrok15 - 1
                                                                                                            ' vNumPozicIgrok15 bounds this scan, as it does the
                                                                                                            ' m3, m4 and m5 scans. Every table15 row keyed by
                                                                                                            ' either end of the m4 row is tried.
                                                                                                            vG1 = vPozicIgrok15(m8, 0)
                                                                                                            ' Or does not short-circuit, but both sides are
                                                                                                            ' plain comparisons, so evaluating both changes
                                                                                                            ' nothing.
                                                                                                            If vG1 = vNP3 Or vG1 = vNZ3 Then
                                                                                                                ' vNC7 equals either vNP3 or vNZ3 here.
                                                                                                                vNC7 = vPozicIgrok15(m8, 0)
                                                                                                                ' The two end cells of the m8 row. The four-way test
                                                                                                                ' below compares them with vNP5 and vNZ5 from the m6
                                                                                                                ' row.
                                                                                                                vNP7 = vPozicIgrok15(m8, 1)
                                                                                                                vNZ7 = vPozicIgrok15(m8, 2)
                                                                                                                ' Columns 6 and 7 of the m8 row are tested on the
                                                                                                                ' next line.
                                                                                                                vCA6 = vPozicIgrok15(m8, 6)
                                                                                                                vCAF6 = vPozicIgrok15(m8, 7)
                                                                                                                vSt7 = vPozicIgrok15(m8, 3)

                                                                                                                ' When this fails, only this m8 row is skipped; the
                                                                                                                ' m8 scan goes on with the next row.
                                                                                                                If Not f2.fAdvantage_loss(vCA6) And Not f2.fAdvantage_loss(vCAF6) Then
                                                                                                                    ' The same other-end rule as for vPadenie: hitting
                                                                                                                    ' vNP3 gives vNZ3, hitting vNZ3 gives vNP3. The
                                                                                                                    ' first match wins and the flag is reset per row.
                                                                                                                    vPadenie_2 = 0
                                                                                                                    ' Example: the m4 row has ends 5 and 17, and the m8
                                                                                                                    ' row has key 5. This test matches and vPadenie_3
                                                                                                                    ' becomes 17.
                                                                                                                    If vPadenie_2 = 0 Then
                                                                                                                        If vG1 = vNP3 Then
                                                                                                                            vPadenie_3 = vNZ3
                                                                                                                            vPadenie_2 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Example: the m4 row has ends 5 and 17, and the m8
                                                                                                                    ' row has key 17. The first test fails and this one
                                                                                                                    ' sets vPadenie_3 to 5.
                                                                                                                    If vPadenie_2 = 0 Then
                                                                                                                        If vG1 = vNZ3 Then
                                                                                                                            vPadenie_3 = vNP3
                                                                                                                            vPadenie_2 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Without the flag, vPadenie_3 could still hold the
                                                                                                                    ' far end found for an earlier m8 row.
                                                                                                                    If vPadenie_2 = 1 Then
                                                                                                                        ' vPadenie_3 is the end of the m4 row that this m8
                                                                                                                        ' row did not hit. It must pass before the
                                                                                                                        ' shared-cell tests run.
                                                                                                                        If Not f2.fAdvantage_loss(vPadenie_3) Then
                                                                                                                            ' Looks for a cell shared by the m8 row (vNP7, vNZ7)
                                                                                                                            ' and the m6 row (vNP5, vNZ5), testing in the fixed
                                                                                                                            ' order NP7=NP5, NP7=NZ5, NZ7=NP5, NZ7=NZ5. vCA7
                                                                                                                            ' becomes the m6 row's other cell and vCAF7 the m8
                                                                                                                            ' row's other cell. Example: m6 row 10/20 and m8 row
                                                                                                                            ' 20/30. The second test hits (20 = 20), giving vCA7
                                                                                                                            ' = 10 and vCAF7 = 30.
                                                                                                                            vPadenie_4 = 0
                                                                                                                            ' The four tests below stop at the first match. A
                                                                                                                            ' later test can only run when every earlier one has
                                                                                                                            ' failed.
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                ' Column 1 of both rows is shared. Example: m6 row
                                                                                                                                ' 20/10 and m8 row 20/30 give vCA7 = 10 and vCAF7 =
                                                                                                                                ' 30.
                                                                                                                                If vNP7 = vNP5 Then
                                                                                                                                    vCA7 = vNZ5
                                                                                                                                    vCAF7 = vNZ7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                ' Column 1 of the m8 row equals column 2 of the m6
                                                                                                                                ' row. When the rows hold the same two cells in
                                                                                                                                ' swapped order, such as 10/20 and 20/10, the first
                                                                                                                                ' test fails and this one gives vCA7 = 10 and vCAF7
                                                                                                                                ' = 10.
                                                                                                                                If vNP7 = vNZ5 Then
                                                                                                                                    vCA7 = vNP5
                                                                                                                                    vCAF7 = vNZ7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                ' Column 2 of the m8 row equals column 1 of the m6
                                                                                                                                ' row. Example: m6 row 20/10 and m8 row 30/20 give
                                                                                                                                ' vCA7 = 10 and vCAF7 = 30.
                                                                                                                                If vNZ7 = vNP5 Then
                                                                                                                                    vCA7 = vNZ5
                                                                                                                                    vCAF7 = vNP7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                ' Column 2 of both rows is shared. Example: m6 row
                                                                                                                                ' 10/20 and m8 row 30/20 give vCA7 = 10 and vCAF7 =
                                                                                                                                ' 30. Identical rows such as 10/20 and 10/20 never
                                                                                                                                ' get here; the first test takes them, giving vCA7 =
                                                                                                                                ' 20 and vCAF7 = 20.
                                                                                                                                If vNZ7 = vNZ5 Then
                                                                                                                                    vCA7 = vNP5
                                                                                                                                    vCAF7 = vNP7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' When the two rows share no cell, the flag stays 0
                                                                                                                            ' and this m8 row is skipped. The reset above keeps
                                                                                                                            ' vCA7 and vCAF7 from an earlier row from being
                                                                                                                            ' checked.
                                                                                                                            If vPadenie_4 = 1 Then
                                                                                                                                ' Both other cells must pass. If either fails, the
                                                                                                                                ' search continues with the next m8 row.
                                                                                                                                If Not f2.fAdvantage_loss(vCA7) And Not f2.fAdvantage_loss(vCAF7) Then
                                                                                                                                    ' vNC5 equals vNC1 here. If it is one of row m's
                                                                                                                                    ' antipod cells, vCAF9 becomes the other one.
                                                                                                                                    ' Example: antipods 5/9 with vNC5 = 9 gives vCAF9 =
                                                                                                                                    ' 5. If it is neither, the row is skipped.
                                                                                                                                    vPadenie_6 = 0
                                                                                                                                    ' Together with the vPadenie_7 block below, this
                                                                                                                                    ' forms a cross link: column 1 of row m2 must be an
                                                                                                                                    ' antipod cell of row m, and column 1 of row m must
                                                                                                                                    ' be an antipod cell of row m2.
                                                                                                                                    If vPadenie_6 = 0 Then
                                                                                                                                        If vStartCageAntipod = vNC5 Then
                                                                                                                                            vCAF9 = vFinishCageAntipod
                                                                                                                                            ' If both of row m's antipod cells equal vNC5, this
                                                                                                                                            ' first test wins. vCAF9 then equals vNC5 anyway,
                                                                                                                                            ' since both cells hold the same value.
                                                                                                                                            vPadenie_6 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' This test is reached only when vStartCageAntipod
                                                                                                                                    ' differs from vNC5.
                                                                                                                                    If vPadenie_6 = 0 Then
                                                                                                                                        If vFinishCageAntipod = vNC5 Then
                                                                                                                                            vCAF9 = vStartCageAntipod
                                                                                                                                            vPadenie_6 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' A flag of 0 means vNC5 is neither antipod cell of
                                                                                                                                    ' row m. The m8 row is then dropped without a call
                                                                                                                                    ' to fAdvantage_loss.
                                                                                                                                    If vPadenie_6 = 1 Then
                                                                                                                                        ' vCAF9 is the antipod cell of row m that is not
                                                                                                                                        ' vNC5. It must pass before row m2's antipods are
                                                                                                                                        ' looked at.
                                                                                                                                        If Not f2.fAdvantage_loss(vCAF9) Then
                                                                                                                                            ' vNC4 equals vStartCagePadaiet. If it is one of row
                                                                                                                                            ' m2's antipod cells, vCAF10 becomes the other.
                                                                                                                                            ' Example: antipods 12/2 with vNC4 = 2 gives vCAF10
                                                                                                                                            ' = 12. If it is neither, the row is skipped.
                                                                                                                                            vPadenie_7 = 0
                                                                                                                                            ' The flag is cleared for every m8 row that gets
                                                                                                                                            ' this far, so a vCAF10 left from an earlier row is
                                                                                                                                            ' never tested.
                                                                                                                                            If vPadenie_7 = 0 Then
                                                                                                                                                If vNCA1 = vNC4 Then
                                                                                                                                                    ' vNC4 was taken at m5 and is not changed by the m6,
                                                                                                                                                    ' m7 or m8 scans, so it still holds column 1 of row
                                                                                                                                                    ' m here.
                                                                                                                                                    vCAF10 = vNCAF1
                                                                                                                                                    vPadenie_7 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            If vPadenie_7 = 0 Then
                                                                                                                                                ' This test is reached only when vNCA1 differs from
                                                                                                                                                ' vNC4. If both antipod cells of row m2 equal vNC4,
                                                                                                                                                ' the first test has already set vCAF10.
                                                                                                                                                If vNCAF1 = vNC4 Then
                                                                                                                                                    vCAF10 = vNCA1
                                                                                                                                                    vPadenie_7 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' If vNC4 is neither antipod cell of row m2, this m8
                                                                                                                                            ' row fails. The search moves on without calling any
                                                                                                                                            ' checks.
                                                                                                                                            If vPadenie_7 = 1 Then
                                                                                                                                                ' This is the last cell check before the final
                                                                                                                                                ' condition. vCAF10 is the antipod of row m2 that is
                                                                                                                                                ' not row m's column 1 cell.
                                                                                                                                                If Not f2.fAdvantage_loss(vCAF10) Then
                                                                                                                                                    ' Reads as fCourseIsResolved_2 And ((Igrok = "+" And
                                                                                                                                                    ' not dangerous) Or Igrok = "0"). And and Or do not
                                                                                                                                                    ' short-circuit, so fCheck_DangerousCagesAtDagger is
                                                                                                                                                    ' called even when Igrok is "0".
                                                                                                                                                    If f2.fCourseIsResolved_2(vStartCager, n) And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vStartCager) = False Or Igrok = "0") Then
                                                                                                                                                        ' Механизм перезаписи
                                                                                                                                                        vPozicIgrok = vStartCager

                                                                                                                                                        ' Only reached after every check above has passed
                                                                                                                                                        ' for this starting cell. The cell has already been
                                                                                                                                                        ' written to vPozicIgrok.
                                                                                                                                                        vFlag3 = 1

                                                                                                                                                        ' The first passing combination ends the search, so
                                                                                                                                                        ' the row order of the tables decides which cell is
                                                                                                                                                        ' picked when several would pass.
                                                                                                                                                        Exit Sub
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next m8
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next m7
                                                                                End If
                                                                            End If
                                                                        Next m6
                                                                    End If
                                                                End If
                                                            Next m5
                                                        End If
                                                    End If
                                                Next m4
                                            End If
                                        End If
                                    Next m3
                                End If
                            End If
                        Next m2
                    End If
                Next m
            End If
        End If

        ' Opponent branch. It has the same structure and columns as the player branch, but
        ' reads the Protivnik tables and calls fAdvantage_prize_4Z where the player branch
        ' calls fAdvantage_loss.
        If n = 1 Then
            ' The search runs only when Protivnik is "0".
            If Protivnik = "0" Then
                ' vNumPozicProtivnik24 must not exceed the rows of vPozicProtivnik24, or the read
                ' raises IndexOutOfRangeException. A count of zero or less means no search at all.
                For m = 0 To vNumPozicProtivnik24 - 1
                    ' The columns mean the same as in the player branch: 1 is the cell keying the
                    ' m5 scan, 4 and 5 the antipod pair, 2 and 3 the dagger pair, and 0 the
                    ' starting cell.
                    vStartCagePadaiet = vPozicProtivnik24(m, 1)
                    vStartCageAntipod = vPozicProtivnik24(m, 4)
                    vFinishCageAntipod = vPozicProtivnik24(m, 5)
                    vDagger_1 = vPozicProtivnik24(m, 2)
                    vDagger_2 = vPozicProtivnik24(m, 3)
                    ' vStartCager keys the m2, m3 and m4 scans, and is the cell passed to
                    ' fCourseIsResolved_2 and written to vPozicIgrok when everything passes.
                    vStartCager = vPozicProtivnik24(m, 0)

                    If True Then
                        ' Every row of vPozicProtivnik24 is scanned again, row m included, to pair
                        ' row m with other rows that have the same starting cell.
                        For m2 = 0 To vNumPozicProtivnik24 - 1
                            ' vG1 is reused as the key holder here, as in every scan of this
                            ' branch.
                            vG1 = vPozicProtivnik24(m2, 0)
                            If vG1 = vStartCager Then
                                ' vNC1 keys the vPozicProtivnik27 scan at m6 and is later looked
                                ' up in row m's antipod pair.
                                vNC1 = vPozicProtivnik24(m2, 1)
                                ' Row m2's antipod pair rejects repeats of row m's pair and later
                                ' gives vCAF10 from vNC4.
                                vNCA1 = vPozicProtivnik24(m2, 4)
                                vNCAF1 = vPozicProtivnik24(m2, 5)
                                ' Row m2's dagger pair must equal row m's in either order.
                                vD11 = vPozicProtivnik24(m2, 2)
                                vD21 = vPozicProtivnik24(m2, 3)
                                ' The If above guarantees that vStC1 equals vStartCager.
                                vStC1 = vPozicProtivnik24(m2, 0)

                                ' Same grouping as in the player branch: (A And B) Or (C And
                                ' D). Row m itself, and any row equal to it, always lands in
                                ' the empty first branch.
                                If vNCA1 = vStartCageAntipod And vNCAF1 = vFinishCageAntipod Or vNCA1 = vFinishCageAntipod And vNCAF1 = vStartCageAntipod Then
                                ElseIf vD11 = vDagger_1 And vD21 = vDagger_2 Or vD11 = vDagger_2 And vD21 = vDagger_1 Then
                                    ' vNumPozicProtivnik15 must not exceed the rows of
                                    ' vPozicProtivnik15. Every row for the starting cell is tried
                                    ' as the m3 row.
                                    For m3 = 0 To vNumPozicProtivnik15 - 1
                                        vG1 = vPozicProtivnik15(m3, 0)
                                        If vG1 = vStartCager Then
                                            ' vNC2 equals vStartCager. vNP2 and vNZ2 below key the
                                            ' m7 scan and give vPadenie.
                                            vNC2 = vPozicProtivnik15(m3, 0)
                                            vNP2 = vPozicProtivnik15(m3, 1)
                                            vNZ2 = vPozicProtivnik15(m3, 2)
                                            ' Columns 6 and 7 of the m3 row are the first cells
                                            ' checked with fAdvantage_prize_4Z.
                                            vCA1 = vPozicProtivnik15(m3, 6)
                                            vCAF1 = vPozicProtivnik15(m3, 7)
                                            vSt2 = vPozicProtivnik15(m3, 3)

                                            ' All the cell checks in this branch go through
                                            ' fAdvantage_prize_4Z, and through
                                            ' fAdvantage_prize_4Z_2 for columns 6 and 7 of the
                                            ' m5 row.
                                            If Not f2.fAdvantage_prize_4Z(vCA1) And Not f2.fAdvantage_prize_4Z(vCAF1) Then
                                                ' Runs once for each m3 row that passed, and can
                                                ' select that same row again as the m4 row.
                                                For m4 = 0 To vNumPozicProtivnik15 - 1
                                                    vG1 = vPozicProtivnik15(m4, 0)
                                                    If vG1 = vStartCager Then
                                                        vNC3 = vPozicProtivnik15(m4, 0)
                                                        ' vNP3 and vNZ3 key the m8 scan and give vPadenie_3.
                                                        vNP3 = vPozicProtivnik15(m4, 1)
                                                        vNZ3 = vPozicProtivnik15(m4, 2)
                                                        vCA2 = vPozicProtivnik15(m4, 6)
                                                        vCAF2 = vPozicProtivnik15(m4, 7)
                                                        vSt3 = vPozicProtivnik15(m4, 3)

                                                        ' A failure only skips this m4 row. Neither call is
                                                        ' skipped, because And does not short-circuit.
                                                        If Not f2.fAdvantage_prize_4Z(vCA2) And Not f2.fAdvantage_prize_4Z(vCAF2) Then
                                                            ' Keyed by column 1 of row m, not by the starting
                                                            ' cell, as in the player branch.
                                                            For m5 = 0 To vNumPozicProtivnik15 - 1
                                                                vG1 = vPozicProtivnik15(m5, 0)
                                                                If vG1 = vStartCagePadaiet Then
                                                                    ' vNC4 equals vStartCagePadaiet and is later looked
                                                                    ' up in row m2's antipod pair.
                                                                    vNC4 = vPozicProtivnik15(m5, 0)
                                                                    ' Both ends of the m5 row are only tested, not used
                                                                    ' as keys later.
                                                                    vNP4 = vPozicProtivnik15(m5, 1)
                                                                    vNZ4 = vPozicProtivnik15(m5, 2)
                                                                    vCA3 = vPozicProtivnik15(m5, 6)
                                                                    vCAF3 = vPozicProtivnik15(m5, 7)
                                                                    vSt4 = vPozicProtivnik15(m5, 3)

                                                                    ' Columns 2 and 1 use fAdvantage_prize_4Z and
                                                                    ' columns 6 and 7 use fAdvantage_prize_4Z_2. All
                                                                    ' four calls run.
                                                                    If Not f2.fAdvantage_prize_4Z(vNZ4) And Not f2.fAdvantage_prize_4Z(vNP4) And Not f2.fAdvantage_prize_4Z_2(vCA3) And Not f2.fAdvantage_prize_4Z_2(vCAF3) Then
                                                                        ' vNumPozicProtivnik27 must not exceed the rows of
                                                                        ' vPozicProtivnik27. The key vNC1 comes from row m2.
                                                                        For m6 = 0 To vNumPozicProtivnik27 - 1
                                                                            vG1 = vPozicProtivnik27(m6, 0)
                                                                            If vG1 = vNC1 Then
                                                                                ' vNC5 equals vNC1 here.
                                                                                vNC5 = vPozicProtivnik27(m6, 0)
                                                                                ' These ends must share a cell with the m8 row at
                                                                                ' the end.
                                                                                vNP5 = vPozicProtivnik27(m6, 1)
                                                                                vNZ5 = vPozicProtivnik27(m6, 2)
                                                                                vCA4 = vPozicProtivnik27(m6, 3)
                                                                                vCAF4 = vPozicProtivnik27(m6, 4)

                                                                                If True Then
                                                                                    ' Repeated for every m6 row, keyed by either end of
                                                                                    ' the m3 row.
                                                                                    For m7 = 0 To vNumPozicProtivnik27 - 1
                                                                                        vG1 = vPozicProtivnik27(m7, 0)
                                                                                        ' vG1 keeps this row's key, which is later used to
                                                                                        ' pick the far end of the m3 row.
                                                                                        If vG1 = vNP2 Or vG1 = vNZ2 Then
                                                                                            ' vNC6 equals vG1, which is either vNP2 or vNZ2.
                                                                                            vNC6 = vPozicProtivnik27(m7, 0)
                                                                                            vNP6 = vPozicProtivnik27(m7, 1)
                                                                                            vNZ6 = vPozicProtivnik27(m7, 2)
                                                                                            vCA5 = vPozicProtivnik27(m7, 3)
                                                                                            vCAF5 = vPozicProtivnik27(m7, 4)

                                                                                            ' Both ends of the m7 row must pass
                                                                                            ' fAdvantage_prize_4Z before the m3 row's far end is
                                                                                            ' found.
                                                                                            If Not f2.fAdvantage_prize_4Z(vNZ6) And Not f2.fAdvantage_prize_4Z(vNP6) Then
                                                                                                ' Cleared for each m7 row so that a vPadenie left
                                                                                                ' from an earlier row is never tested.
                                                                                                vPadenie_1 = 0
                                                                                                If vPadenie_1 = 0 Then
                                                                                                    ' Example: the m3 row has ends 14 and 22, and the
                                                                                                    ' key is 14, so vPadenie becomes 22. If vNP2 equals
                                                                                                    ' vNZ2, this test takes the row.
                                                                                                    If vG1 = vNP2 Then
                                                                                                        vPadenie = vNZ2
                                                                                                        vPadenie_1 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vPadenie_1 = 0 Then
                                                                                                    ' Example: the m3 row has ends 14 and 22, and the
                                                                                                    ' key is 22. The first test fails and vPadenie
                                                                                                    ' becomes 14.
                                                                                                    If vG1 = vNZ2 Then
                                                                                                        vPadenie = vNP2
                                                                                                        vPadenie_1 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' The m8 scan runs only after the far end of the m3
                                                                                                ' row has been found.
                                                                                                If vPadenie_1 = 1 Then
                                                                                                    ' A failing far end moves the search to the next m7
                                                                                                    ' row.
                                                                                                    If Not f2.fAdvantage_prize_4Z(vPadenie) Then
                                                                                                        ' Every vPozicProtivnik15 row keyed by either end of
                                                                                                        ' the m4 row is tried.
                                                                                                        For m8 = 0 To vNumPozicProtivnik15 - 1
                                                                                                            vG1 = vPozicProtivnik15(m8, 0)
                                                                                                            If vG1 = vNP3 Or vG1 = vNZ3 Then
                                                                                                                ' vNC7 equals vNP3 or vNZ3. vNP7 and vNZ7 are
                                                                                                                ' compared with the m6 row's ends below.
                                                                                                                vNC7 = vPozicProtivnik15(m8, 0)
                                                                                                                vNP7 = vPozicProtivnik15(m8, 1)
                                                                                                                vNZ7 = vPozicProtivnik15(m8, 2)
                                                                                                                ' Columns 6 and 7 of the m8 row are tested next.
                                                                                                                vCA6 = vPozicProtivnik15(m8, 6)
                                                                                                                vCAF6 = vPozicProtivnik15(m8, 7)
                                                                                                                vSt7 = vPozicProtivnik15(m8, 3)

                                                                                                                ' A failure drops only this m8 row.
                                                                                                                If Not f2.fAdvantage_prize_4Z(vCA6) And Not f2.fAdvantage_prize_4Z(vCAF6) Then
                                                                                                                    ' Same far-end rule as for vPadenie, applied to the
                                                                                                                    ' m4 row: the end that vG1 did not hit.
                                                                                                                    vPadenie_2 = 0
                                                                                                                    If vPadenie_2 = 0 Then
                                                                                                                        ' Example: the m4 row has ends 5 and 17, and the key
                                                                                                                        ' is 5, so vPadenie_3 becomes 17.
                                                                                                                        If vG1 = vNP3 Then
                                                                                                                            vPadenie_3 = vNZ3
                                                                                                                            vPadenie_2 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If vPadenie_2 = 0 Then
                                                                                                                        ' Example: the m4 row has ends 5 and 17, and the key
                                                                                                                        ' is 17, so vPadenie_3 becomes 5.
                                                                                                                        If vG1 = vNZ3 Then
                                                                                                                            vPadenie_3 = vNP3
                                                                                                                            vPadenie_2 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Both far ends, of the m3 row and of the m4 row,
                                                                                                                    ' must pass before the shared-cell tests run.
                                                                                                                    If vPadenie_2 = 1 Then
                                                                                                                        ' If vPadenie_3 fails, the shared-cell tests are
                                                                                                                        ' skipped for this m8 row.
                                                                                                                        If Not f2.fAdvantage_prize_4Z(vPadenie_3) Then
                                                                                                                            ' Same shared-cell rule and test order as in the
                                                                                                                            ' player branch. Example: 10/20 and 20/30 give vCA7
                                                                                                                            ' = 10 and vCAF7 = 30.
                                                                                                                            vPadenie_4 = 0
                                                                                                                            ' Column 1 of both rows is shared. Example: 20/10
                                                                                                                            ' and 20/30 give vCA7 = 10 and vCAF7 = 30.
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                If vNP7 = vNP5 Then
                                                                                                                                    vCA7 = vNZ5
                                                                                                                                    vCAF7 = vNZ7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' Reached only if the first test failed. Swapped
                                                                                                                            ' rows such as 10/20 and 20/10 match here, giving
                                                                                                                            ' vCA7 = 10 and vCAF7 = 10.
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                If vNP7 = vNZ5 Then
                                                                                                                                    vCA7 = vNP5
                                                                                                                                    vCAF7 = vNZ7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' Column 2 of the m8 row equals column 1 of the m6
                                                                                                                            ' row. Example: 20/10 and 30/20 give vCA7 = 10 and
                                                                                                                            ' vCAF7 = 30.
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                If vNZ7 = vNP5 Then
                                                                                                                                    vCA7 = vNZ5
                                                                                                                                    vCAF7 = vNP7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' Column 2 of both rows is shared. Example: 10/20
                                                                                                                            ' and 30/20 give vCA7 = 10 and vCAF7 = 30.
                                                                                                                            If vPadenie_4 = 0 Then
                                                                                                                                If vNZ7 = vNZ5 Then
                                                                                                                                    vCA7 = vNP5
                                                                                                                                    vCAF7 = vNP7
                                                                                                                                    vPadenie_4 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' When no cell is shared, the flag stays 0 and
                                                                                                                            ' nothing more is checked for this m8 row.
                                                                                                                            If vPadenie_4 = 1 Then
                                                                                                                                ' The two cells that are not shared must both pass.
                                                                                                                                If Not f2.fAdvantage_prize_4Z(vCA7) And Not f2.fAdvantage_prize_4Z(vCAF7) Then
                                                                                                                                    ' vNC5 equals vNC1, and the other antipod cell of
                                                                                                                                    ' row m goes to vCAF9.
                                                                                                                                    vPadenie_6 = 0
                                                                                                                                    ' Cleared for each row, so a vCAF9 left from an
                                                                                                                                    ' earlier row is never tested.
                                                                                                                                    If vPadenie_6 = 0 Then
                                                                                                                                        ' Example: row m antipods 5/9 with vNC5 = 5 give
                                                                                                                                        ' vCAF9 = 9.
                                                                                                                                        If vStartCageAntipod = vNC5 Then
                                                                                                                                            vCAF9 = vFinishCageAntipod
                                                                                                                                            vPadenie_6 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vPadenie_6 = 0 Then
                                                                                                                                        ' Reached only when vStartCageAntipod differs from
                                                                                                                                        ' vNC5. Example: antipods 5/9 with vNC5 = 9 give
                                                                                                                                        ' vCAF9 = 5.
                                                                                                                                        If vFinishCageAntipod = vNC5 Then
                                                                                                                                            vCAF9 = vStartCageAntipod
                                                                                                                                            vPadenie_6 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' If vNC5 is neither antipod cell of row m, this m8
                                                                                                                                    ' row is dropped.
                                                                                                                                    If vPadenie_6 = 1 Then
                                                                                                                                        ' vCAF9 must pass before row m2's antipods are
                                                                                                                                        ' checked.
                                                                                                                                        If Not f2.fAdvantage_prize_4Z(vCAF9) Then
                                                                                                                                            ' vNC4 equals vStartCagePadaiet, and the other
                                                                                                                                            ' antipod cell of row m2 goes to vCAF10.
                                                                                                                                            vPadenie_7 = 0
                                                                                                                                            ' vNC4 still holds column 1 of row m, since no scan
                                                                                                                                            ' after m5 writes it.
                                                                                                                                            If vPadenie_7 = 0 Then
                                                                                                                                                ' Example: row m2 antipods 12/2 with vNC4 = 12 give
                                                                                                                                                ' vCAF10 = 2.
                                                                                                                                                If vNCA1 = vNC4 Then
                                                                                                                                                    vCAF10 = vNCAF1
                                                                                                                                                    vPadenie_7 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            If vPadenie_7 = 0 Then
                                                                                                                                                ' Reached only if vNCA1 differs from vNC4. Example:
                                                                                                                                                ' antipods 12/2 with vNC4 = 2 give vCAF10 = 12.
                                                                                                                                                If vNCAF1 = vNC4 Then
                                                                                                                                                    vCAF10 = vNCA1
                                                                                                                                                    vPadenie_7 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' A flag of 0 means vNC4 is neither antipod cell of
                                                                                                                                            ' row m2, and the row is dropped.
                                                                                                                                            If vPadenie_7 = 1 Then
                                                                                                                                                ' This is the last cell check in this branch before
                                                                                                                                                ' the final condition on the starting cell.
                                                                                                                                                If Not f2.fAdvantage_prize_4Z(vCAF10) Then
                                                                                                                                                    ' Unlike the player branch, fCourseIsResolved_2 must
                                                                                                                                                    ' hold for both n (here 1) and 2. The danger test
                                                                                                                                                    ' reads Igrok, not Protivnik. No call is skipped,
                                                                                                                                                    ' because And and Or do not short-circuit.
                                                                                                                                                    If f2.fCourseIsResolved_2(vStartCager, n) And f2.fCourseIsResolved_2(vStartCager, 2) And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vStartCager) = False Or Igrok = "0") Then
                                                                                                                                                        ' Механизм перезаписи
                                                                                                                                                        vPozicIgrok = vStartCager

                                                                                                                                                        ' On this side the chosen cell also goes to
                                                                                                                                                        ' vPozicIgrok, and the same vFlag3 is set.
                                                                                                                                                        vFlag3 = 1

                                                                                                                                                        ' Leaving here also ends every enclosing scan from m
                                                                                                                                                        ' to m8 at once, so the first passing combination in
                                                                                                                                                        ' table row order is the one kept.
                                                                                                                                                        Exit Sub
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next m8
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next m7
                                                                                End If
                                                                            End If
                                                                        Next m6
                                                                    End If
                                                                End If
                                                            Next m5
                                                        End If
                                                    End If
                                                Next m4
                                            End If
                                        End If
                                    Next m3
                                End If
                            End If
                        Next m2
                    End If
                Next m
            End If
        End If

    End Sub


End Class
