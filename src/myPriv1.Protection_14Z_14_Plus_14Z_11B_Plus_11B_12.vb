Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for one chain that runs from a table-20 row through table 30, table 13, three rows of
    ''' table 15, table 24, table 12 and a second table-20 row. The cells collected along the way
    ''' must not make f2.fAdvantage_prize_4Z return True. The first chain whose start cell also
    ''' passes f2.fCourseIsResolved_2 stores that cell in vPozicIgrok and sets vFlag3 to 1. If no
    ''' chain qualifies, neither field is touched. A row count of 0 in any table makes its loop run
    ''' zero times.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_11B_Plus_11B_12_Plus_11B_22_Plus_12_22_Plus_12_32_13_Plus_32_11_Plus_11_24Z_Plus_13_24Z()

        ' jj and jjb carry the start row's columns 0 and 1 through every nested level. The start
        ' row is never reread after they are loaded, so the innermost gate still sees this
        ' iteration's jj even though j is overwritten by every inner table.
        Dim jj, jjb, vPrize, vPrizeReturn, vPrizeNext As Integer
        ' j is reused as the current key at each nesting level. j3, j4 and j5 are filled only from
        ' table 13 and keep those values through the deeper loops, since no inner table writes
        ' them.
        Dim j, j3, j4, j5 As Integer
        ' Each table visit has its own loop index. Table 15 is scanned three times
        ' (iPozicProtivnik15, 15b, 15c) and table 20 twice (20 for the start row, 20b for the
        ' closing row), so an inner pass never disturbs an outer one. The scans multiply: one
        ' start row can drive up to N30·N13·N15·N15·N15·N24·N12·N20 inner iterations, where each N
        ' is that table's vNum count.
        Dim iPozicProtivnik20, iPozicProtivnik30, iPozicProtivnik13, iPozicProtivnik15, iPozicProtivnik15b, iPozicProtivnik15c, iPozicProtivnik24, iPozicProtivnik12, iPozicProtivnik20b As Integer
        ' These flags and the vPrize variables are declared once for the whole method, so they
        ' keep their values between loop iterations. Each path assigns what it reads before
        ' reading it, which is why every cascade starts by clearing its flag.
        Dim flPassed, flPassed2, flPassed3, flPassed4, flPassed5, flPassed6, flPassed7, flPassed8, flPassed9 As Integer
        ' Holds the table-13 row's cells. Columns 8 and 9 (vPrizeFx_13_3 and vPrizeFx_13_4) are
        ' the two that decide whether the row is used at all.
        Dim vPrize_13, vPrizeReturn_13, vPrizeFx_13_1, vPrizeNext_13, vPrizeFx_13_3, vPrizeFx_13_4 As Integer
        ' The leftover cells shrink step by step. Three remain after the table-13 link (vPrize_2,
        ' vPrizeReturn_2, vPrizeFx_2_1), two after the first table-15 row (vPrize_3,
        ' vPrizeReturn_3) and one after the second (vPrize_4). vPrize_5 is a separate leftover
        ' taken from the first table-15 row's columns 1 and 2.
        Dim vPrize_2, vPrizeReturn_2, vPrizeFx_2_1, vPrize_3, vPrizeReturn_3, vPrize_4, vPrize_5 As Integer
        ' There is one set of six cells per table-15 pass, named with no suffix, b and c, so the
        ' later cross-checks can compare all three rows at once. Each set keeps the values of the
        ' last row that reached its assignments.
        Dim vPrize_15, vPrizePos_15, vPrize_15_21, vPrizeFx_15_1, vPrizeFx_15_2, vPrize_15_20 As Integer
        ' The second pass's cells. Its column 3 (vPrize_15b_20) must differ from the other rows'
        ' column 3, and its columns 1 and 2 are matched against vPrize_5 near the end.
        Dim vPrize_15b, vPrizePos_15b, vPrize_15b_21, vPrizeFx_15b_1, vPrizeFx_15b_2, vPrize_15b_20 As Integer
        ' The third pass's cells. Its columns 6 and 7 must contain the first row's key, and its
        ' columns 1 and 2 are the keys allowed for the table-12 search.
        Dim vPrize_15c, vPrizePos_15c, vPrize_15c_21, vPrizeFx_15c_1, vPrizeFx_15c_2, vPrize_15c_20 As Integer
        ' vPrize_24 comes from column 1 of the table-24 row and is matched at the end against the
        ' table-12 leftovers. vPrize_24_33 and vPrize_24_31 are columns 2 and 3, compared with
        ' every table-15 row's column 3.
        Dim vPrize_24, vPrizeFx_24_1, vPrizeFx_24_2, vPrize_24_33, vPrize_24_31, vPrize_24_00 As Integer
        ' Table-12 cells, plus vReturnPrize. vReturnPrize is whichever of the third table-15 row's
        ' columns 1 and 2 did not key the table-12 row.
        Dim vPrize_12, vPrizePos_12, vPrizeFx_12, vPrize_12_20, vPrize_12_33, vPrize_12_32, vReturnPrize As Integer
        ' Cells of the closing table-20 row, overwritten for each row whose key equals one of the
        ' table-12 row's columns 1, 2 or 3.
        Dim vPrize_20, vPrize_20_21, vPrize_20_33, vPrizeFx_20_1, vPrizeFx_20_2 As Integer
        ' Late leftovers: vPrize_26_1 and vPrize_26_2 come from the table-12 row, vPrize_27_32
        ' from the second table-15 row, vPrize_25_1 from the table-24 match and vPrize_25_2 from
        ' the third table-15 row's columns 6 and 7.
        Dim vPrize_26_1, vPrize_26_2, vPrize_27_32, vPrize_25_1, vPrize_25_2 As Integer

        ' With vNumPozicProtivnik20 at 0, the range 0 To -1 is empty and the method ends with
        ' nothing stored.
        For iPozicProtivnik20 = 0 To vNumPozicProtivnik20 - 1
            ' Column 0 of the start row is both the key looked up in table 30 and the value stored
            ' in vPozicIgrok if a chain qualifies. Table 20 is read up to column 5 here and in the
            ' closing scan. A narrower array, or a vNum count above the array's row count, raises
            ' IndexOutOfRangeException.
            jj = vPozicProtivnik20(iPozicProtivnik20, 0)
            ' jjb is compared against four cells of each table-13 row, not only its key.
            jjb = vPozicProtivnik20(iPozicProtivnik20, 1)
            vPrize = vPozicProtivnik20(iPozicProtivnik20, 3)
            vPrizeReturn = vPozicProtivnik20(iPozicProtivnik20, 4)
            vPrizeNext = vPozicProtivnik20(iPozicProtivnik20, 5)

            ' Each table-20 row whose columns 0 and 1 pass f2.fPosRoundPos starts a search. Column
            ' 0 (jj) is the cell finally recorded, and column 1 (jjb) is the link into table 13.
            If f2.fPosRoundPos(jj, jjb) Then
                ' Nothing below reads the table-30 row beyond its key, so this loop only tests
                ' that jj appears in column 0 of vPozicProtivnik30. If jj appears in several rows,
                ' the whole inner search repeats with the same inputs.
                For iPozicProtivnik30 = 0 To vNumPozicProtivnik30 - 1
                    j = vPozicProtivnik30(iPozicProtivnik30, 0)
                    Select Case j
                        Case jj
                            ' Every table-13 row is tried for each table-30 match. The table-13
                            ' scan is not tied to the table-30 row index, only to jjb.
                            For iPozicProtivnik13 = 0 To vNumPozicProtivnik13 - 1
                                ' j holds the current row's key at every nesting level. Each
                                ' Select Case reads it right after it is loaded. Once an inner
                                ' loop has run, j holds that inner table's last key, so nothing
                                ' placed after an inner loop may rely on it.
                                j = vPozicProtivnik13(iPozicProtivnik13, 0) : j3 = vPozicProtivnik13(iPozicProtivnik13, 3) : j4 = vPozicProtivnik13(iPozicProtivnik13, 4) : j5 = vPozicProtivnik13(iPozicProtivnik13, 5)
                                ' The test runs the other way from the other Select Case blocks.
                                ' The fixed value jjb is compared against four cells of the row,
                                ' so a row qualifies wherever jjb sits among columns 0, 3, 4 and
                                ' 5, not only when it is the key.
                                Select Case jjb
                                    Case j, j3, j4, j5

                                        ' vPrize_13 through vPrizeNext_13 hold the same four cells
                                        ' as j, j3, j4 and j5 from the combined line above. The
                                        ' link cascade below works on the j variables.
                                        vPrize_13 = vPozicProtivnik13(iPozicProtivnik13, 0)
                                        vPrizeReturn_13 = vPozicProtivnik13(iPozicProtivnik13, 3)
                                        vPrizeFx_13_1 = vPozicProtivnik13(iPozicProtivnik13, 4)
                                        vPrizeNext_13 = vPozicProtivnik13(iPozicProtivnik13, 5)
                                        ' Columns 8 and 9 are read here to gate the row, so table
                                        ' 13 must have at least ten columns.
                                        vPrizeFx_13_3 = vPozicProtivnik13(iPozicProtivnik13, 8)
                                        vPrizeFx_13_4 = vPozicProtivnik13(iPozicProtivnik13, 9)

                                        ' And evaluates both sides, so fAdvantage_prize_4Z runs
                                        ' for column 9 even when column 8 already returns True.
                                        ' The row is used only when both calls return False.
                                        If Not f2.fAdvantage_prize_4Z(vPrizeFx_13_3) And Not f2.fAdvantage_prize_4Z(vPrizeFx_13_4) Then

                                            ' The flag is reset here because it keeps its value
                                            ' from the previous row. Without the reset, a stale 1
                                            ' would skip all four tests and carry the last row's
                                            ' cells into this one.
                                            flPassed = 0

                                            '-------------------------------------------------------------------------------------------------------------------------------------
                                            If flPassed = 0 Then
                                                ' The four tests run in column order 0, 3, 4, 5, and
                                                ' the first one equal to jjb wins. If jjb appears
                                                ' twice in the row, the earlier column is taken as
                                                ' the link. The other three columns keep their order
                                                ' in vPrize_2, vPrizeReturn_2 and vPrizeFx_2_1.
                                                ' Example: columns 0, 3, 4, 5 holding 5, 7, 9, 11
                                                ' with jjb = 9 give 5, 7 and 11. The enclosing Case
                                                ' guarantees one test matches, so flPassed is always
                                                ' 1 after this block.
                                                If jjb = j Then vPrize_2 = j3 : vPrizeReturn_2 = j4 : vPrizeFx_2_1 = j5 : flPassed = 1
                                            End If
                                            ' This test is reached only when jjb differed from
                                            ' column 0. In a row 6, 9, 9, 2 with jjb = 9, this
                                            ' column-3 test claims the link and the column-4 test
                                            ' is skipped. The leftovers are then 6, 9 and 2, so
                                            ' the duplicate 9 stays among them.
                                            If flPassed = 0 Then
                                                If jjb = j3 Then vPrize_2 = j : vPrizeReturn_2 = j4 : vPrizeFx_2_1 = j5 : flPassed = 1
                                            End If
                                            ' This test is reached only when jjb matched neither
                                            ' column 0 nor column 3. The leftovers keep columns 0,
                                            ' 3 and 5, in that order.
                                            If flPassed = 0 Then
                                                If jjb = j4 Then vPrize_2 = j : vPrizeReturn_2 = j3 : vPrizeFx_2_1 = j5 : flPassed = 1
                                            End If
                                            If flPassed = 0 Then
                                                ' With the row 5, 7, 9, 11 and jjb = 11, this last
                                                ' test fires and leaves 5, 7 and 9.
                                                If jjb = j5 Then vPrize_2 = j : vPrizeReturn_2 = j3 : vPrizeFx_2_1 = j4 : flPassed = 1
                                            End If
                                            '-------------------------------------------------------------------------------------------------------------------------------------

                                            If flPassed = 1 Then

                                                If True Then

                                                    ' The first table-15 row is keyed by one of the
                                                    ' three table-13 cells left after the link. Its
                                                    ' columns 1, 2 and 3 steer the later table-15 and
                                                    ' table-12 searches. Its key must later reappear in
                                                    ' column 6 or 7 of the third table-15 row.
                                                    For iPozicProtivnik15 = 0 To vNumPozicProtivnik15 - 1
                                                        ' j now holds the table-15 key. j3, j4 and j5 are
                                                        ' untouched by this loop, and jj stays as loaded for
                                                        ' the final gate.
                                                        j = vPozicProtivnik15(iPozicProtivnik15, 0)
                                                        Select Case j
                                                            ' A row qualifies if its key equals any of the three
                                                            ' leftovers. With leftovers 5, 7 and 11, rows keyed
                                                            ' 5, 7 or 11 each start their own branch, one after
                                                            ' another in table order.
                                                            Case vPrize_2, vPrizeReturn_2, vPrizeFx_2_1

                                                                ' Columns 0, 1, 2, 3, 6 and 7 are read, so table 15
                                                                ' needs at least eight columns.
                                                                vPrize_15 = vPozicProtivnik15(iPozicProtivnik15, 0)
                                                                ' Columns 1 and 2 of this first row (vPrizePos_15
                                                                ' and vPrize_15_21) later decide which rows the
                                                                ' third table-15 pass accepts, and which value
                                                                ' vPrize_5 takes.
                                                                vPrizePos_15 = vPozicProtivnik15(iPozicProtivnik15, 1)
                                                                vPrize_15_21 = vPozicProtivnik15(iPozicProtivnik15, 2)
                                                                ' Columns 6 and 7 are gated just below. They also
                                                                ' form the pair that the third table-15 row may not
                                                                ' repeat.
                                                                vPrizeFx_15_1 = vPozicProtivnik15(iPozicProtivnik15, 6)
                                                                vPrizeFx_15_2 = vPozicProtivnik15(iPozicProtivnik15, 7)
                                                                ' Column 3 is the value the second row must avoid
                                                                ' and the third row must repeat. The table-24 row's
                                                                ' columns 2 and 3 must also differ from it.
                                                                vPrize_15_20 = vPozicProtivnik15(iPozicProtivnik15, 3)

                                                                ' All three table-15 passes apply this same gate on
                                                                ' columns 6 and 7. Here a True from either call
                                                                ' drops this first row, and the scan moves to the
                                                                ' next table-15 row.
                                                                If Not f2.fAdvantage_prize_4Z(vPrizeFx_15_1) And Not f2.fAdvantage_prize_4Z(vPrizeFx_15_2) Then

                                                                    ' Reset per row for the same reason as flPassed. The
                                                                    ' enclosing Case ensures one of the three tests
                                                                    ' matches. The cell that keyed this row drops out,
                                                                    ' and the other two move into vPrize_3 and
                                                                    ' vPrizeReturn_3 in their original order.
                                                                    flPassed2 = 0

                                                                    '-------------------------------------------------------------------------------------------------------------------------------------
                                                                    If flPassed2 = 0 Then
                                                                        ' Example with leftovers 5, 7 and 11: a key of 5
                                                                        ' leaves 7 and 11, a key of 7 leaves 5 and 11, and a
                                                                        ' key of 11 leaves 5 and 7.
                                                                        If j = vPrize_2 Then vPrize_3 = vPrizeReturn_2 : vPrizeReturn_3 = vPrizeFx_2_1 : flPassed2 = 1
                                                                    End If
                                                                    ' This test is reached only when j differs from
                                                                    ' vPrize_2. With equal leftovers such as 5, 5, 11
                                                                    ' and a key of 5, the first test claims it and the
                                                                    ' duplicate 5 stays in vPrize_3.
                                                                    If flPassed2 = 0 Then
                                                                        If j = vPrizeReturn_2 Then vPrize_3 = vPrize_2 : vPrizeReturn_3 = vPrizeFx_2_1 : flPassed2 = 1
                                                                    End If
                                                                    If flPassed2 = 0 Then
                                                                        If j = vPrizeFx_2_1 Then vPrize_3 = vPrize_2 : vPrizeReturn_3 = vPrizeReturn_2 : flPassed2 = 1
                                                                    End If
                                                                    '-------------------------------------------------------------------------------------------------------------------------------------

                                                                    If flPassed2 = 1 Then

                                                                        If True Then

                                                                            ' The second pass over table 15 is keyed by either
                                                                            ' of the two table-13 cells still unused. The
                                                                            ' column-3 test below keeps it from being the same
                                                                            ' row as the first one.
                                                                            For iPozicProtivnik15b = 0 To vNumPozicProtivnik15 - 1
                                                                                ' This pass restarts table 15 from row 0,
                                                                                ' independent of the first pass. The first pass
                                                                                ' resumes from its own index once this one ends.
                                                                                j = vPozicProtivnik15(iPozicProtivnik15b, 0)
                                                                                Select Case j
                                                                                    ' With leftovers 7 and 11 from the example, rows
                                                                                    ' keyed 7 or 11 qualify. The cell 5 that keyed the
                                                                                    ' first row can no longer key this one, unless it
                                                                                    ' also sits among these two.
                                                                                    Case vPrize_3, vPrizeReturn_3

                                                                                        ' These assignments overwrite only the b set. The
                                                                                        ' first pass's set still holds its current row, so
                                                                                        ' the checks below compare the current rows of both
                                                                                        ' passes.
                                                                                        vPrize_15b = vPozicProtivnik15(iPozicProtivnik15b, 0)
                                                                                        vPrizePos_15b = vPozicProtivnik15(iPozicProtivnik15b, 1)
                                                                                        vPrize_15b_21 = vPozicProtivnik15(iPozicProtivnik15b, 2)
                                                                                        vPrizeFx_15b_1 = vPozicProtivnik15(iPozicProtivnik15b, 6)
                                                                                        vPrizeFx_15b_2 = vPozicProtivnik15(iPozicProtivnik15b, 7)
                                                                                        vPrize_15b_20 = vPozicProtivnik15(iPozicProtivnik15b, 3)

                                                                                        ' Column 3 must differ from the first table-15 row's
                                                                                        ' column 3. The third row must later equal the first
                                                                                        ' row's column 3 and differ from this one's.
                                                                                        If vPrize_15b_20 <> vPrize_15_20 And Not f2.fAdvantage_prize_4Z(vPrizeFx_15b_1) And Not f2.fAdvantage_prize_4Z(vPrizeFx_15b_2) Then

                                                                                            ' Reset per row, as in the earlier cascades. The
                                                                                            ' Case above ensures one of the two tests matches.
                                                                                            flPassed3 = 0

                                                                                            '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                            If flPassed3 = 0 Then
                                                                                                ' Whichever of the two cells keyed this row, the
                                                                                                ' other lands in vPrize_4. All three leftover
                                                                                                ' table-13 cells get used this way: one keys the
                                                                                                ' first table-15 row, one keys this row, and the
                                                                                                ' last one is checked next.
                                                                                                If j = vPrize_3 Then vPrize_4 = vPrizeReturn_3 : flPassed3 = 1
                                                                                            End If
                                                                                            ' Example: leftovers 7 and 11 with a key of 11 put 7
                                                                                            ' into vPrize_4, and a key of 7 puts 11 there.
                                                                                            If flPassed3 = 0 Then
                                                                                                If j = vPrizeReturn_3 Then vPrize_4 = vPrize_3 : flPassed3 = 1
                                                                                            End If
                                                                                            '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                            If flPassed3 = 1 Then

                                                                                                ' The last table-13 leftover gets its own
                                                                                                ' fAdvantage_prize_4Z check. A True here skips the
                                                                                                ' whole third table-15 pass for this second row.
                                                                                                If Not f2.fAdvantage_prize_4Z(vPrize_4) Then

                                                                                                    ' The third pass over table 15 is keyed by column 1
                                                                                                    ' or 2 of the first table-15 row, not by a table-13
                                                                                                    ' cell.
                                                                                                    For iPozicProtivnik15c = 0 To vNumPozicProtivnik15 - 1
                                                                                                        ' This is the third full scan of table 15, nested
                                                                                                        ' inside the other two. Each qualifying second row
                                                                                                        ' triggers a complete pass here.
                                                                                                        j = vPozicProtivnik15(iPozicProtivnik15c, 0)
                                                                                                        Select Case j
                                                                                                            ' Unlike the first two passes, the allowed keys come
                                                                                                            ' from the first row's columns 1 and 2. The third
                                                                                                            ' row is therefore linked to the first row, not to
                                                                                                            ' table 13.
                                                                                                            Case vPrizePos_15, vPrize_15_21

                                                                                                                vPrize_15c = vPozicProtivnik15(iPozicProtivnik15c, 0)
                                                                                                                vPrizePos_15c = vPozicProtivnik15(iPozicProtivnik15c, 1)
                                                                                                                vPrize_15c_21 = vPozicProtivnik15(iPozicProtivnik15c, 2)
                                                                                                                ' The first row's own columns 6 and 7 always equal
                                                                                                                ' themselves, so the pair test below always skips
                                                                                                                ' the first row. A third row that goes further is
                                                                                                                ' therefore a different table-15 row.
                                                                                                                vPrizeFx_15c_1 = vPozicProtivnik15(iPozicProtivnik15c, 6)
                                                                                                                vPrizeFx_15c_2 = vPozicProtivnik15(iPozicProtivnik15c, 7)
                                                                                                                ' Column 3 of this row is compared with both earlier
                                                                                                                ' rows' column 3 just below.
                                                                                                                vPrize_15c_20 = vPozicProtivnik15(iPozicProtivnik15c, 3)

                                                                                                                ' VB's And binds tighter than Or, so this reads as
                                                                                                                ' (pair equal) Or (pair swapped). A row whose
                                                                                                                ' columns 6 and 7 hold the same two cells as the
                                                                                                                ' first table-15 row's columns 6 and 7, in either
                                                                                                                ' order, falls into the empty Then branch and is
                                                                                                                ' skipped.
                                                                                                                If vPrizeFx_15c_1 = vPrizeFx_15_1 And vPrizeFx_15c_2 = vPrizeFx_15_2 Or vPrizeFx_15c_1 = vPrizeFx_15_2 And vPrizeFx_15c_2 = vPrizeFx_15_1 Then
                                                                                                                Else
                                                                                                                    ' The third row's column 3 must equal the first
                                                                                                                    ' row's column 3 and differ from the second row's.
                                                                                                                    If vPrize_15c_20 = vPrize_15_20 And vPrize_15c_20 <> vPrize_15b_20 And 1 Then

                                                                                                                        ' Reset before the two-way cascade, and the Case on
                                                                                                                        ' vPrizePos_15 and vPrize_15_21 ensures one test
                                                                                                                        ' matches. If columns 1 and 2 are equal, the first
                                                                                                                        ' test wins and vPrize_5 takes the same value as the
                                                                                                                        ' key.
                                                                                                                        flPassed4 = 0

                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                                                        If flPassed4 = 0 Then
                                                                                                                            ' vPrize_5 becomes whichever of the first row's
                                                                                                                            ' columns 1 and 2 did not key the third row. It must
                                                                                                                            ' later equal column 1 or 2 of the second table-15
                                                                                                                            ' row.
                                                                                                                            If j = vPrizePos_15 Then vPrize_5 = vPrize_15_21 : flPassed4 = 1
                                                                                                                        End If
                                                                                                                        ' Example: first-row columns 1 and 2 holding 20 and
                                                                                                                        ' 22 with a third-row key of 22 make vPrize_5 equal
                                                                                                                        ' 20. A key of 20 makes it 22.
                                                                                                                        If flPassed4 = 0 Then
                                                                                                                            If j = vPrize_15_21 Then vPrize_5 = vPrizePos_15 : flPassed4 = 1
                                                                                                                        End If
                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                                                        If flPassed4 = 1 Then

                                                                                                                            ' vPrize_5 is checked here. After the table-24 and
                                                                                                                            ' table-12 matches it is compared again with the
                                                                                                                            ' second table-15 row's columns 1 and 2. A True here
                                                                                                                            ' skips everything below for this third row.
                                                                                                                            If Not f2.fAdvantage_prize_4Z(vPrize_5) Then

                                                                                                                                ' The table-24 row is keyed by the third table-15
                                                                                                                                ' row's key. vPrize_24 comes from column 1 of that
                                                                                                                                ' row, and columns 2 and 3 are tested next.
                                                                                                                                For iPozicProtivnik24 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                                    ' Table 24 is keyed only by the third table-15 row's
                                                                                                                                    ' key vPrize_15c. No other collected cell selects
                                                                                                                                    ' the row.
                                                                                                                                    j = vPozicProtivnik24(iPozicProtivnik24, 0)
                                                                                                                                    Select Case j
                                                                                                                                        Case vPrize_15c

                                                                                                                                            ' Column 1 is kept for the closing match against the
                                                                                                                                            ' table-12 leftovers vPrize_26_1 and vPrize_26_2.
                                                                                                                                            ' Columns 0 through 5 are read, so table 24 needs at
                                                                                                                                            ' least six columns.
                                                                                                                                            vPrize_24 = vPozicProtivnik24(iPozicProtivnik24, 1)
                                                                                                                                            vPrizeFx_24_1 = vPozicProtivnik24(iPozicProtivnik24, 4)
                                                                                                                                            vPrizeFx_24_2 = vPozicProtivnik24(iPozicProtivnik24, 5)
                                                                                                                                            vPrize_24_33 = vPozicProtivnik24(iPozicProtivnik24, 2)
                                                                                                                                            vPrize_24_31 = vPozicProtivnik24(iPozicProtivnik24, 3)
                                                                                                                                            vPrize_24_00 = vPozicProtivnik24(iPozicProtivnik24, 0)

                                                                                                                                            ' Neither column 2 nor column 3 of the table-24 row
                                                                                                                                            ' may equal column 3 of any of the three table-15
                                                                                                                                            ' rows.
                                                                                                                                            If vPrize_24_33 <> vPrize_15_20 And vPrize_24_31 <> vPrize_15_20 And vPrize_24_33 <> vPrize_15b_20 And vPrize_24_31 <> vPrize_15b_20 And vPrize_24_33 <> vPrize_15c_20 And vPrize_24_31 <> vPrize_15c_20 Then

                                                                                                                                                ' The table-12 row is keyed by column 1 or 2 of the
                                                                                                                                                ' third table-15 row. The other of the two goes to
                                                                                                                                                ' vReturnPrize and gets its own check.
                                                                                                                                                For iPozicProtivnik12 = 0 To vNumPozicProtivnik12 - 1
                                                                                                                                                    ' j now holds the table-12 key. The third-pass cells
                                                                                                                                                    ' such as vPrizePos_15c remain from the enclosing
                                                                                                                                                    ' table-15 row.
                                                                                                                                                    j = vPozicProtivnik12(iPozicProtivnik12, 0)
                                                                                                                                                    Select Case j
                                                                                                                                                        ' With third-row columns 1 and 2 holding 30 and 32,
                                                                                                                                                        ' a table-12 row keyed 30 or 32 qualifies, and each
                                                                                                                                                        ' such row starts its own closing scan.
                                                                                                                                                        Case vPrizePos_15c, vPrize_15c_21

                                                                                                                                                            ' Columns 0 through 5 are read, so table 12 needs at
                                                                                                                                                            ' least six columns. Columns 1, 2 and 3 are the keys
                                                                                                                                                            ' allowed for the closing table-20 row.
                                                                                                                                                            vPrize_12 = vPozicProtivnik12(iPozicProtivnik12, 0)
                                                                                                                                                            vPrizePos_12 = vPozicProtivnik12(iPozicProtivnik12, 1)
                                                                                                                                                            vPrizeFx_12 = vPozicProtivnik12(iPozicProtivnik12, 2)
                                                                                                                                                            vPrize_12_20 = vPozicProtivnik12(iPozicProtivnik12, 3)
                                                                                                                                                            ' Columns 4 and 5 are the pair gated just below.
                                                                                                                                                            vPrize_12_33 = vPozicProtivnik12(iPozicProtivnik12, 4)
                                                                                                                                                            vPrize_12_32 = vPozicProtivnik12(iPozicProtivnik12, 5)

                                                                                                                                                            ' Only columns 4 and 5 of the table-12 row are
                                                                                                                                                            ' checked here. Columns 1, 2 and 3 are used to find
                                                                                                                                                            ' the closing table-20 row.
                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(vPrize_12_33) And Not f2.fAdvantage_prize_4Z(vPrize_12_32) Then

                                                                                                                                                                ' Reset per table-12 row. The Case above ensures one
                                                                                                                                                                ' of the two tests matches.
                                                                                                                                                                flPassed5 = 0

                                                                                                                                                                '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                                                                                                If flPassed5 = 0 Then
                                                                                                                                                                    ' Example: 30 and 32 in the third row's columns 1
                                                                                                                                                                    ' and 2 with a table-12 key of 30 give vReturnPrize
                                                                                                                                                                    ' = 32, and a key of 32 gives 30.
                                                                                                                                                                    If j = vPrizePos_15c Then vReturnPrize = vPrize_15c_21 : flPassed5 = 1
                                                                                                                                                                End If
                                                                                                                                                                ' If the third row's columns 1 and 2 are equal, the
                                                                                                                                                                ' first test wins and vReturnPrize equals the key
                                                                                                                                                                ' itself.
                                                                                                                                                                If flPassed5 = 0 Then
                                                                                                                                                                    If j = vPrize_15c_21 Then vReturnPrize = vPrizePos_15c : flPassed5 = 1
                                                                                                                                                                End If
                                                                                                                                                                '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                                                                                                If flPassed5 = 1 Then

                                                                                                                                                                    ' vReturnPrize, the third row's other column, must
                                                                                                                                                                    ' make fAdvantage_prize_4Z return False. A True
                                                                                                                                                                    ' skips the closing table-20 scan for this table-12
                                                                                                                                                                    ' row.
                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(vReturnPrize) Then

                                                                                                                                                                        ' The second pass over table 20 is keyed by table-12
                                                                                                                                                                        ' column 1, 2 or 3. The two columns that did not
                                                                                                                                                                        ' match go to vPrize_26_1 and vPrize_26_2 in column
                                                                                                                                                                        ' order. Example: columns 1, 2, 3 holding 14, 16, 18
                                                                                                                                                                        ' with a table-20 key of 16 give 14 and 18.
                                                                                                                                                                        For iPozicProtivnik20b = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                                                            ' Table 20 is scanned again from row 0 with its own
                                                                                                                                                                            ' index, so the outer start-row index is unaffected.
                                                                                                                                                                            ' The start row itself may match here if its key
                                                                                                                                                                            ' equals one of the table-12 row's columns 1, 2 or
                                                                                                                                                                            ' 3.
                                                                                                                                                                            j = vPozicProtivnik20(iPozicProtivnik20b, 0)
                                                                                                                                                                            Select Case j
                                                                                                                                                                                Case vPrizePos_12, vPrizeFx_12, vPrize_12_20

                                                                                                                                                                                    ' The closing row's cells are loaded before any
                                                                                                                                                                                    ' check. The key j, not these cells, decides which
                                                                                                                                                                                    ' table-12 cells become vPrize_26_1 and vPrize_26_2.
                                                                                                                                                                                    vPrize_20 = vPozicProtivnik20(iPozicProtivnik20b, 0)
                                                                                                                                                                                    vPrize_20_21 = vPozicProtivnik20(iPozicProtivnik20b, 1)
                                                                                                                                                                                    vPrize_20_33 = vPozicProtivnik20(iPozicProtivnik20b, 3)
                                                                                                                                                                                    vPrizeFx_20_1 = vPozicProtivnik20(iPozicProtivnik20b, 4)
                                                                                                                                                                                    vPrizeFx_20_2 = vPozicProtivnik20(iPozicProtivnik20b, 5)

                                                                                                                                                                                    ' Only column 1 of the closing table-20 row is
                                                                                                                                                                                    ' checked.
                                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(vPrize_20_21) Then

                                                                                                                                                                                        ' Reset per closing row. The Case above ensures one
                                                                                                                                                                                        ' of the three tests matches, and the earlier column
                                                                                                                                                                                        ' wins on duplicates.
                                                                                                                                                                                        flPassed6 = 0

                                                                                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                                                                                                                        If flPassed6 = 0 Then
                                                                                                                                                                                            ' If columns 1 and 2 both equal the key, this first
                                                                                                                                                                                            ' test wins and vPrize_26_1 keeps the duplicate
                                                                                                                                                                                            ' value.
                                                                                                                                                                                            If j = vPrizePos_12 Then vPrize_26_1 = vPrizeFx_12 : vPrize_26_2 = vPrize_12_20 : flPassed6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                        If flPassed6 = 0 Then
                                                                                                                                                                                            ' This test is reached only when the key differs
                                                                                                                                                                                            ' from column 1. Columns 1 and 3 remain, in that
                                                                                                                                                                                            ' order.
                                                                                                                                                                                            If j = vPrizeFx_12 Then vPrize_26_1 = vPrizePos_12 : vPrize_26_2 = vPrize_12_20 : flPassed6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                        If flPassed6 = 0 Then
                                                                                                                                                                                            ' This test is reached only when the key matched
                                                                                                                                                                                            ' column 3 alone. Columns 1 and 2 remain.
                                                                                                                                                                                            If j = vPrize_12_20 Then vPrize_26_1 = vPrizePos_12 : vPrize_26_2 = vPrizeFx_12 : flPassed6 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                                                                                                                        If flPassed6 = 1 Then

                                                                                                                                                                                            If True Then

                                                                                                                                                                                                ' From here on no new table row is read; only cells
                                                                                                                                                                                                ' already collected are compared. Any failure drops
                                                                                                                                                                                                ' just the current closing table-20 row, and the
                                                                                                                                                                                                ' loop moves to the next one.
                                                                                                                                                                                                flPassed7 = 0

                                                                                                                                                                                                '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                                                                                                                                If flPassed7 = 0 Then
                                                                                                                                                                                                    ' Unlike the earlier cascades, nothing here
                                                                                                                                                                                                    ' guarantees a match. vPrize_5 must equal column 1
                                                                                                                                                                                                    ' or column 2 of the second table-15 row, or the
                                                                                                                                                                                                    ' chain is dropped. The other of those two columns
                                                                                                                                                                                                    ' goes to vPrize_27_32.
                                                                                                                                                                                                    If vPrizePos_15b = vPrize_5 Then vPrize_27_32 = vPrize_15b_21 : flPassed7 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                                ' Example: second-row columns 1 and 2 holding 40 and
                                                                                                                                                                                                ' 20 with vPrize_5 = 20 pass this test and set
                                                                                                                                                                                                ' vPrize_27_32 to 40.
                                                                                                                                                                                                If flPassed7 = 0 Then
                                                                                                                                                                                                    If vPrize_15b_21 = vPrize_5 Then vPrize_27_32 = vPrizePos_15b : flPassed7 = 1
                                                                                                                                                                                                End If
                                                                                                                                                                                                '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                                                                                                                                If flPassed7 = 1 Then

                                                                                                                                                                                                    ' vPrize_27_32 is the second table-15 row's column 1
                                                                                                                                                                                                    ' or 2 that did not match vPrize_5. It is the only
                                                                                                                                                                                                    ' one of those two cells checked here.
                                                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(vPrize_27_32) Then

                                                                                                                                                                                                        ' Reset per closing row. As with flPassed7, either
                                                                                                                                                                                                        ' test can fail here, so flPassed8 may stay 0 and
                                                                                                                                                                                                        ' end this closing row.
                                                                                                                                                                                                        flPassed8 = 0

                                                                                                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                                                                                                                                        If flPassed8 = 0 Then
                                                                                                                                                                                                            ' Table-24 column 1 must equal one of the two
                                                                                                                                                                                                            ' table-12 cells left over from the closing table-20
                                                                                                                                                                                                            ' match. The remaining one goes to vPrize_25_1.
                                                                                                                                                                                                            If vPrize_24 = vPrize_26_1 Then vPrize_25_1 = vPrize_26_2 : flPassed8 = 1
                                                                                                                                                                                                        End If
                                                                                                                                                                                                        ' Example: vPrize_26_1 = 14 and vPrize_26_2 = 18
                                                                                                                                                                                                        ' with table-24 column 1 = 18 give vPrize_25_1 = 14.
                                                                                                                                                                                                        ' A column-1 value matching neither cell drops the
                                                                                                                                                                                                        ' closing row.
                                                                                                                                                                                                        If flPassed8 = 0 Then
                                                                                                                                                                                                            If vPrize_24 = vPrize_26_2 Then vPrize_25_1 = vPrize_26_1 : flPassed8 = 1
                                                                                                                                                                                                        End If
                                                                                                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                                                                                                                                        If flPassed8 = 1 Then

                                                                                                                                                                                                            ' vPrize_25_1 is the table-12 cell matched by
                                                                                                                                                                                                            ' neither the closing table-20 key nor table-24
                                                                                                                                                                                                            ' column 1.
                                                                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(vPrize_25_1) Then

                                                                                                                                                                                                                ' Reset per closing row. If vPrize_15 sits in
                                                                                                                                                                                                                ' neither column 6 nor column 7 of the third row,
                                                                                                                                                                                                                ' the flag stays 0 and the chain ends here.
                                                                                                                                                                                                                flPassed9 = 0

                                                                                                                                                                                                                '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                                                                                                                                                If flPassed9 = 0 Then
                                                                                                                                                                                                                    ' The first table-15 row's key must appear in column
                                                                                                                                                                                                                    ' 6 or 7 of the third table-15 row. The other of
                                                                                                                                                                                                                    ' those two cells goes to vPrize_25_2.
                                                                                                                                                                                                                    If vPrizeFx_15c_1 = vPrize_15 Then vPrize_25_2 = vPrizeFx_15c_2 : flPassed9 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                ' Example: third-row columns 6 and 7 holding 50 and
                                                                                                                                                                                                                ' 5 with a first-row key of 5 give vPrize_25_2 = 50.
                                                                                                                                                                                                                If flPassed9 = 0 Then
                                                                                                                                                                                                                    If vPrizeFx_15c_2 = vPrize_15 Then vPrize_25_2 = vPrizeFx_15c_1 : flPassed9 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                                                                                                                                                If flPassed9 = 1 Then
                                                                                                                                                                                                                    ' This is the last fAdvantage_prize_4Z check in the
                                                                                                                                                                                                                    ' chain. Only after it returns False does the start
                                                                                                                                                                                                                    ' cell reach fCourseIsResolved_2.
                                                                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(vPrize_25_2) Then
                                                                                                                                                                                                                        ' The last gate is on the start cell jj itself, with
                                                                                                                                                                                                                        ' 2 as the second argument. jj is recorded only when
                                                                                                                                                                                                                        ' this returns True.
                                                                                                                                                                                                                        If f2.fCourseIsResolved_2(jj, 2) Then
                                                                                                                                                                                                                            ' Return leaves every loop at once, so the first
                                                                                                                                                                                                                            ' chain found in table order wins. The outer
                                                                                                                                                                                                                            ' table-20 row order takes precedence over all inner
                                                                                                                                                                                                                            ' orders, and rows scanned later are never
                                                                                                                                                                                                                            ' considered even if they would also qualify.
                                                                                                                                                                                                                            vPozicIgrok = jj : vFlag3 = 1
                                                                                                                                                                                                                            Return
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

                                                                                                                                                                            End Select
                                                                                                                                                                        Next iPozicProtivnik20b

                                                                                                                                                                    End If
                                                                                                                                                                End If

                                                                                                                                                            End If

                                                                                                                                                    End Select
                                                                                                                                                Next iPozicProtivnik12

                                                                                                                                            End If

                                                                                                                                    End Select
                                                                                                                                Next iPozicProtivnik24

                                                                                                                            End If
                                                                                                                        End If

                                                                                                                    End If
                                                                                                                End If

                                                                                                        End Select
                                                                                                    Next iPozicProtivnik15c

                                                                                                End If
                                                                                            End If

                                                                                        End If

                                                                                End Select
                                                                            Next iPozicProtivnik15b

                                                                        End If
                                                                    End If

                                                                End If

                                                        End Select
                                                    Next iPozicProtivnik15

                                                End If
                                            End If

                                        End If

                                End Select
                            Next iPozicProtivnik13

                    End Select
                Next iPozicProtivnik30

            End If

        Next iPozicProtivnik20
    End Sub

    ''' <summary>
    ''' A shorter chain than the first method: a table-20 start row, its key in table 30, a table-13
    ''' row containing that key, a second table-20 row, a table-27 row and a table-24 row. The cells
    ''' collected must not make f2.fAdvantage_prize_4Z return True. On the first chain whose start
    ''' cell also passes f2.fCourseIsResolved_2, that cell goes to vPozicIgrok and vFlag3 becomes 1.
    ''' Otherwise both fields are left as they were.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_13Z_Plus_13Z_13()

        ' vPrize and vPrize_2 take the start row's columns 0 and 1. vPrize is the value stored on
        ' success, and no statement inside the nested loops reassigns it.
        Dim vPrize, vPrize_2, vPrize_20_33, vPrizeReturn_20, vPrizeNext_20 As Integer
        ' As in the first method, j is reused as each table's key, while j3, j4 and j5 are loaded
        ' only from table 13.
        Dim j, j3, j4, j5 As Integer
        ' Table 20 is scanned twice here. Tables 30, 13, 27 and 24 are scanned once per enclosing
        ' row, and tables 15 and 12 are not read by this method.
        Dim iPozicProtivnik20, iPozicProtivnik30, iPozicProtivnik13, iPozicProtivnik20b, iPozicProtivnik27, iPozicProtivnik24 As Integer
        ' Each cascade resets its own flag before its tests. These flags are locals of this
        ' method, separate from the first method's.
        Dim flPassed, flPassed18, flPassed19, flPassed20 As Integer
        Dim vPrize_13, vPrizeReturn_13, vPrizeFx_13_1, vPrizeNext_13, vPrizeFx_13_3, vPrizeFx_13_4 As Integer
        ' The three table-13 cells left after the start cell is matched. Any one of them may key
        ' the second table-20 row.
        Dim vPrize_13_1, vPrize_13_2, vPrize_13_3 As Integer
        ' vPrize_20_1 and vPrize_20_2 are the two table-13 leftovers not used as the second
        ' table-20 key. vPrizePos_20 is that row's column 1, gated like the start row's column 1.
        Dim vPrize_20, vPrizePos_20, vPrize_20_21, vPrizeFx_20_1, vPrizeFx_20_2, vPrize_20_1, vPrize_20_2 As Integer
        ' vPrize_12 here holds the last table-13 leftover, not a table-12 cell. vPrizePos_27 and
        ' vPrize_27_21 key table 24, and vPrize_27_20 and vPrize_27_31 form the pair the table-24
        ' row may not repeat.
        Dim vPrize_27, vPrizePos_27, vPrize_27_21, vPrize_27_20, vPrize_27_31, vPrize_12 As Integer
        ' vPrize_24_1 is whichever of the table-27 row's columns 1 and 2 did not key the table-24
        ' row.
        Dim vPrize_24, vPrizeFx_24_1, vPrizeFx_24_2, vPrizePos_24_1, vPrizePos_24_2, vPrize_24_00, vPrize_24_1 As Integer

        ' The scan order matches the first method: table-20 rows in index order, and the first
        ' qualifying chain returns.
        For iPozicProtivnik20 = 0 To vNumPozicProtivnik20 - 1
            ' Table 20 is read up to column 5, so each row needs at least six entries. A vNum
            ' count above the array's row count raises IndexOutOfRangeException.
            vPrize = vPozicProtivnik20(iPozicProtivnik20, 0)
            ' Column 1 of the start row is passed both to fPosRoundPos and to fAdvantage_prize_4Z.
            vPrize_2 = vPozicProtivnik20(iPozicProtivnik20, 1)
            vPrize_20_33 = vPozicProtivnik20(iPozicProtivnik20, 3)
            vPrizeReturn_20 = vPozicProtivnik20(iPozicProtivnik20, 4)
            vPrizeNext_20 = vPozicProtivnik20(iPozicProtivnik20, 5)

            ' And evaluates both sides, so fAdvantage_prize_4Z(vPrize_2) is called even when
            ' fPosRoundPos already fails. Unlike the first method, column 1 of the start row is
            ' also checked here.
            If f2.fPosRoundPos(vPrize, vPrize_2) And Not f2.fAdvantage_prize_4Z(vPrize_2) Then
                ' As in the first method, only the table-30 row's key is read. This loop is a
                ' membership test on vPrize, and duplicate keys repeat the same inner search.
                For iPozicProtivnik30 = 0 To vNumPozicProtivnik30 - 1
                    j = vPozicProtivnik30(iPozicProtivnik30, 0)
                    Select Case j
                        Case vPrize
                            ' Each table-30 match runs a full table-13 scan. With k table-30 keys
                            ' equal to vPrize, the same search runs k times, and because success
                            ' returns at once only the first run can store a result.
                            For iPozicProtivnik13 = 0 To vNumPozicProtivnik13 - 1
                                ' The key and columns 3, 4 and 5 are loaded together so the Select
                                ' Case below can test all four cells.
                                j = vPozicProtivnik13(iPozicProtivnik13, 0) : j3 = vPozicProtivnik13(iPozicProtivnik13, 3) : j4 = vPozicProtivnik13(iPozicProtivnik13, 4) : j5 = vPozicProtivnik13(iPozicProtivnik13, 5)
                                ' The table-13 row is chosen by where the start cell appears among
                                ' columns 0, 3, 4 and 5, not by the row's key alone.
                                Select Case vPrize
                                    Case j, j3, j4, j5

                                        ' vPrize_13 through vPrizeNext_13 repeat j, j3, j4 and j5.
                                        ' The cascade below works on the j variables.
                                        vPrize_13 = vPozicProtivnik13(iPozicProtivnik13, 0)
                                        vPrizeReturn_13 = vPozicProtivnik13(iPozicProtivnik13, 3)
                                        vPrizeFx_13_1 = vPozicProtivnik13(iPozicProtivnik13, 4)
                                        vPrizeNext_13 = vPozicProtivnik13(iPozicProtivnik13, 5)
                                        ' Columns 8 and 9 are gated just below, so table 13 needs
                                        ' at least ten columns.
                                        vPrizeFx_13_3 = vPozicProtivnik13(iPozicProtivnik13, 8)
                                        vPrizeFx_13_4 = vPozicProtivnik13(iPozicProtivnik13, 9)
                                        ' This is the same column-8 and column-9 gate as in the
                                        ' first method. A True from either call skips this
                                        ' table-13 row.
                                        If Not f2.fAdvantage_prize_4Z(vPrizeFx_13_3) And Not f2.fAdvantage_prize_4Z(vPrizeFx_13_4) Then

                                            ' Reset per row; the enclosing Case ensures one of the
                                            ' four tests matches, and the earlier column wins on
                                            ' duplicates. Example: columns 0, 3, 4, 5 holding 4,
                                            ' 6, 8, 10 with vPrize = 6 give 4, 8 and 10 in
                                            ' vPrize_13_1, vPrize_13_2 and vPrize_13_3.
                                            flPassed = 0

                                            '-------------------------------------------------------------------------------------------------------------------------------------
                                            If flPassed = 0 Then
                                                ' With vPrize = 4 in that example, column 0 matches
                                                ' and 6, 8 and 10 remain.
                                                If vPrize = j Then vPrize_13_1 = j3 : vPrize_13_2 = j4 : vPrize_13_3 = j5 : flPassed = 1
                                            End If
                                            ' This test is reached only if column 0 differed. A
                                            ' row 6, 6, 8, 10 with vPrize = 6 is claimed by column
                                            ' 0 first, so the duplicate 6 stays among the
                                            ' leftovers.
                                            If flPassed = 0 Then
                                                If vPrize = j3 Then vPrize_13_1 = j : vPrize_13_2 = j4 : vPrize_13_3 = j5 : flPassed = 1
                                            End If
                                            If flPassed = 0 Then
                                                ' With vPrize = 8, the cells 4, 6 and 10 remain.
                                                If vPrize = j4 Then vPrize_13_1 = j : vPrize_13_2 = j3 : vPrize_13_3 = j5 : flPassed = 1
                                            End If
                                            If flPassed = 0 Then
                                                ' With vPrize = 10, the cells 4, 6 and 8 remain.
                                                If vPrize = j5 Then vPrize_13_1 = j : vPrize_13_2 = j3 : vPrize_13_3 = j4 : flPassed = 1
                                            End If
                                            '-------------------------------------------------------------------------------------------------------------------------------------

                                            If flPassed = 1 Then

                                                If True Then

                                                    ' The second table-20 row is keyed by one of the
                                                    ' three leftover cells. It must pass the same two
                                                    ' start checks as the first row.
                                                    For iPozicProtivnik20b = 0 To vNumPozicProtivnik20 - 1
                                                        ' This is a second scan of table 20 with its own
                                                        ' index. A row keyed by the start cell can match
                                                        ' here only if the table-13 row held that cell
                                                        ' twice, leaving a copy among the leftovers.
                                                        j = vPozicProtivnik20(iPozicProtivnik20b, 0)
                                                        Select Case j
                                                            ' Continuing the example with leftovers 4, 8 and 10,
                                                            ' table-20 rows keyed 4, 8 or 10 qualify.
                                                            Case vPrize_13_1, vPrize_13_2, vPrize_13_3

                                                                ' Only columns 0 and 1 of this second table-20 row
                                                                ' feed the checks below.
                                                                vPrize_20 = vPozicProtivnik20(iPozicProtivnik20b, 0)
                                                                vPrizePos_20 = vPozicProtivnik20(iPozicProtivnik20b, 1)
                                                                vPrize_20_21 = vPozicProtivnik20(iPozicProtivnik20b, 3)
                                                                vPrizeFx_20_1 = vPozicProtivnik20(iPozicProtivnik20b, 4)
                                                                vPrizeFx_20_2 = vPozicProtivnik20(iPozicProtivnik20b, 5)

                                                                ' Both calls run because And does not short-circuit.
                                                                ' fAdvantage_prize_4Z therefore sees vPrizePos_20
                                                                ' even when fPosRoundPos returns False.
                                                                If f2.fPosRoundPos(vPrize_20, vPrizePos_20) And Not f2.fAdvantage_prize_4Z(vPrizePos_20) Then

                                                                    ' The cell that keyed the second table-20 row drops
                                                                    ' out. Continuing the example, a key of 8 leaves 4
                                                                    ' and 10 in vPrize_20_1 and vPrize_20_2.
                                                                    flPassed18 = 0

                                                                    '-------------------------------------------------------------------------------------------------------------------------------------
                                                                    If flPassed18 = 0 Then
                                                                        ' With leftovers 4, 8 and 10, a key of 4 leaves 8
                                                                        ' and 10.
                                                                        If j = vPrize_13_1 Then vPrize_20_1 = vPrize_13_2 : vPrize_20_2 = vPrize_13_3 : flPassed18 = 1
                                                                    End If
                                                                    ' On duplicate leftovers the earlier test wins, and
                                                                    ' the duplicate value stays in vPrize_20_1 or
                                                                    ' vPrize_20_2.
                                                                    If flPassed18 = 0 Then
                                                                        If j = vPrize_13_2 Then vPrize_20_1 = vPrize_13_1 : vPrize_20_2 = vPrize_13_3 : flPassed18 = 1
                                                                    End If
                                                                    If flPassed18 = 0 Then
                                                                        ' A key of 10 leaves 4 and 8.
                                                                        If j = vPrize_13_3 Then vPrize_20_1 = vPrize_13_1 : vPrize_20_2 = vPrize_13_2 : flPassed18 = 1
                                                                    End If
                                                                    '-------------------------------------------------------------------------------------------------------------------------------------

                                                                    If flPassed18 = 1 Then

                                                                        If True Then

                                                                            ' The table-27 row is keyed by one of those two
                                                                            ' cells, and the last one becomes vPrize_12. With a
                                                                            ' key of 10, the cell 4 is the one checked below.
                                                                            For iPozicProtivnik27 = 0 To vNumPozicProtivnik27 - 1
                                                                                ' Table 27 is keyed by one of the two remaining
                                                                                ' table-13 cells. Columns 0 to 4 are read, so each
                                                                                ' row needs at least five entries.
                                                                                j = vPozicProtivnik27(iPozicProtivnik27, 0)
                                                                                Select Case j
                                                                                    Case vPrize_20_1, vPrize_20_2

                                                                                        vPrize_27 = vPozicProtivnik27(iPozicProtivnik27, 0)
                                                                                        ' Columns 1 and 2 of the table-27 row key the
                                                                                        ' table-24 search. Columns 3 and 4 form the pair the
                                                                                        ' table-24 row may not repeat.
                                                                                        vPrizePos_27 = vPozicProtivnik27(iPozicProtivnik27, 1)
                                                                                        vPrize_27_21 = vPozicProtivnik27(iPozicProtivnik27, 2)
                                                                                        vPrize_27_20 = vPozicProtivnik27(iPozicProtivnik27, 3)
                                                                                        vPrize_27_31 = vPozicProtivnik27(iPozicProtivnik27, 4)

                                                                                        If True Then

                                                                                            ' Reset per table-27 row. The Case above ensures one
                                                                                            ' of the two tests matches.
                                                                                            flPassed19 = 0

                                                                                            '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                            If flPassed19 = 0 Then
                                                                                                ' Example: leftovers 4 and 10 with a table-27 key of
                                                                                                ' 4 give vPrize_12 = 10.
                                                                                                If j = vPrize_20_1 Then vPrize_12 = vPrize_20_2 : flPassed19 = 1
                                                                                            End If
                                                                                            If flPassed19 = 0 Then
                                                                                                If j = vPrize_20_2 Then vPrize_12 = vPrize_20_1 : flPassed19 = 1
                                                                                            End If
                                                                                            '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                            If flPassed19 = 1 Then

                                                                                                ' A True here skips the table-24 scan for this
                                                                                                ' table-27 row. No table-27 cell itself is passed to
                                                                                                ' fAdvantage_prize_4Z.
                                                                                                If Not f2.fAdvantage_prize_4Z(vPrize_12) Then

                                                                                                    ' The table-24 row is keyed by column 1 or 2 of the
                                                                                                    ' table-27 row. The other of these two columns goes
                                                                                                    ' to vPrize_24_1.
                                                                                                    For iPozicProtivnik24 = 0 To vNumPozicProtivnik24 - 1
                                                                                                        ' Table 24 is scanned in full for each qualifying
                                                                                                        ' table-27 row. Columns 0 to 5 are read, so each row
                                                                                                        ' needs at least six entries.
                                                                                                        j = vPozicProtivnik24(iPozicProtivnik24, 0)
                                                                                                        Select Case j
                                                                                                            ' Example: table-27 columns 1 and 2 holding 60 and
                                                                                                            ' 62 let a table-24 row keyed 60 or 62 through.
                                                                                                            Case vPrizePos_27, vPrize_27_21

                                                                                                                ' Column 1 of the table-24 row is gated below
                                                                                                                ' together with columns 4 and 5. Columns 2 and 3 go
                                                                                                                ' to the pair test.
                                                                                                                vPrize_24 = vPozicProtivnik24(iPozicProtivnik24, 1)
                                                                                                                vPrizeFx_24_1 = vPozicProtivnik24(iPozicProtivnik24, 4)
                                                                                                                vPrizeFx_24_2 = vPozicProtivnik24(iPozicProtivnik24, 5)
                                                                                                                vPrizePos_24_1 = vPozicProtivnik24(iPozicProtivnik24, 2)
                                                                                                                vPrizePos_24_2 = vPozicProtivnik24(iPozicProtivnik24, 3)
                                                                                                                vPrize_24_00 = vPozicProtivnik24(iPozicProtivnik24, 0)

                                                                                                                ' VB's And binds tighter than Or. A table-24 row
                                                                                                                ' whose columns 2 and 3 equal the table-27 row's
                                                                                                                ' columns 3 and 4 as a pair, in either order, falls
                                                                                                                ' into the empty Then branch and is skipped.
                                                                                                                If vPrizePos_24_1 = vPrize_27_20 And vPrizePos_24_2 = vPrize_27_31 Or vPrizePos_24_1 = vPrize_27_31 And vPrizePos_24_2 = vPrize_27_20 Then
                                                                                                                Else

                                                                                                                    ' Columns 1, 4 and 5 of the table-24 row must all
                                                                                                                    ' make fAdvantage_prize_4Z return False. All three
                                                                                                                    ' calls run, because And does not short-circuit.
                                                                                                                    If Not f2.fAdvantage_prize_4Z(vPrize_24) And Not f2.fAdvantage_prize_4Z(vPrizeFx_24_1) And Not f2.fAdvantage_prize_4Z(vPrizeFx_24_2) Then

                                                                                                                        ' Reset per table-24 row. The Case above ensures one
                                                                                                                        ' of the two tests matches.
                                                                                                                        flPassed20 = 0

                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------
                                                                                                                        If flPassed20 = 0 Then
                                                                                                                            ' Continuing with 60 and 62: a key of 60 gives
                                                                                                                            ' vPrize_24_1 = 62, and a key of 62 gives 60.
                                                                                                                            If j = vPrizePos_27 Then vPrize_24_1 = vPrize_27_21 : flPassed20 = 1
                                                                                                                        End If
                                                                                                                        ' If the table-27 row's columns 1 and 2 are equal,
                                                                                                                        ' the first test wins and vPrize_24_1 equals the
                                                                                                                        ' key.
                                                                                                                        If flPassed20 = 0 Then
                                                                                                                            If j = vPrize_27_21 Then vPrize_24_1 = vPrizePos_27 : flPassed20 = 1
                                                                                                                        End If
                                                                                                                        '-------------------------------------------------------------------------------------------------------------------------------------

                                                                                                                        If flPassed20 = 1 Then
                                                                                                                            ' This is the last fAdvantage_prize_4Z check in the
                                                                                                                            ' chain. Only after it returns False does the start
                                                                                                                            ' cell reach fCourseIsResolved_2.
                                                                                                                            If Not f2.fAdvantage_prize_4Z(vPrize_24_1) Then
                                                                                                                                ' This is the same final gate as in the first
                                                                                                                                ' method, applied to the start cell vPrize.
                                                                                                                                ' Returning here means the first qualifying chain in
                                                                                                                                ' table order wins.
                                                                                                                                If f2.fCourseIsResolved_2(vPrize, 2) Then
                                                                                                                                    ' vPrize is the start row's column 0, unchanged
                                                                                                                                    ' since the outer loop loaded it, so the stored cell
                                                                                                                                    ' is the one that began this chain.
                                                                                                                                    vPozicIgrok = vPrize : vFlag3 = 1
                                                                                                                                    Return
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                    End If

                                                                                                                End If

                                                                                                        End Select
                                                                                                    Next iPozicProtivnik24

                                                                                                End If

                                                                                            End If

                                                                                        End If

                                                                                End Select
                                                                            Next iPozicProtivnik27

                                                                        End If

                                                                    End If

                                                                End If

                                                        End Select
                                                    Next iPozicProtivnik20b

                                                End If

                                            End If

                                        End If

                                End Select
                            Next iPozicProtivnik13

                    End Select
                Next iPozicProtivnik30

            End If

        Next iPozicProtivnik20
    End Sub

End Class
