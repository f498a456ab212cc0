Option Strict Off
Option Explicit On

Partial Public Class myPriv1

    ''' <summary>
    ''' Searches for a chain of linked table rows that starts at one row of the 24 table. With n = 2
    ''' it reads vPozicIgrok24, vPozicIgrok15, vPozicIgrok27 and vPozicIgrok12, and tests values
    ''' with f2.fAdvantage_loss. With n = 1 it reads the vPozicProtivnik tables of the same suffixes
    ''' and tests with f2.fAdvantage_prize_4Z. Any other n returns without doing anything. A tested
    ''' value is accepted only when the test function returns False for it. When the first complete
    ''' chain is found, column 0 of the starting row goes into vPozicIgrok, vFlag3 becomes 1 and the
    ''' routine returns at once; both values of n write vPozicIgrok. When no chain exists, neither
    ''' field is touched. A caller that reads vFlag3 has to clear it before the call to tell a miss
    ''' from an earlier hit.
    ''' </summary>
    Private Sub fCombo63(ByVal n As Integer)

        ' Every local is declared once for the whole routine, not inside the loops. A value
        ' therefore survives from one loop pass into the next, and one that is not reassigned in a
        ' pass still holds the previous pass's value. That is why each flag is set to 0 right
        ' before the tests that may raise it.
        Dim vZ29 As Integer
        ' Flag set to 1 when the key of the current vPozicIgrok12 or vPozicProtivnik12 row is
        ' found in column 1 or column 2 of the first 15 row. Setting it also fixes vZ32. It is
        ' reset to 0 for each such row before its two tests, so a match recorded for one row never
        ' carries into the next.
        Dim vZ30 As Integer

        ' Holds the column 1 or column 2 value of the second 15 row that did not lead to the third
        ' row. Each branch reads it in exactly one place: the single test function call that
        ' decides whether the 27 table is searched for the current third row.
        Dim vZ31 As Integer
        ' Holds the column 1 or column 2 value of the first 15 row that the 12 row was not keyed
        ' by. It is read only in the check that gates the two closing patterns, together with
        ' vZ36.
        Dim vZ32 As Integer

        ' Flag of the six-way search for a value shared by the 12 row and the third 15 row. While
        ' it is 0, the remaining tests still run. Once one test sets it to 1, every later test is
        ' skipped, which is what makes the first hit in the fixed order win.
        Dim vZ33 As Integer
        ' First of the two 12 row values left after the shared value is removed. Patterns A and B
        ' both test it before vZ35. So when both values could match, vZ34 decides which leftovers
        ' are recorded.
        Dim vZ34 As Integer

        ' Second leftover 12 row value. Its source column depends on which of the six tests hit.
        ' It is column 3 (vZ123) when the shared value came from column 1 or 2, and column 1
        ' (vZ103) when the shared value came from column 3.
        Dim vZ35 As Integer
        ' Holds the column 1 or column 2 value of the third 15 row that was not the shared one.
        ' The only reader is the test function check that gates the closing patterns.
        Dim vZ36 As Integer
        ' Result of the closing patterns for the current 12 row: 1 when pattern A or pattern B
        ' held. It is read only on the line after the metka labels, where it decides whether the
        ' second half of the chain is searched.
        Dim vZ37 As Integer

        ' Flag of pattern A's first half. It is set by the first of four ordered comparisons
        ' between vZ34/vZ35 and columns 1 and 2 of the 27 row.
        Dim vZ38 As Integer
        ' The column 1 or column 2 value of the 27 row that pattern A did not match. Like the
        ' other leftovers, it may still hold a value from an earlier candidate. It is read only
        ' after vZ38 shows it was set on the current pass.
        Dim vZ39 As Integer
        ' Flag of pattern A's second half, which ties column 4 or column 5 of the 12 row to column
        ' 1 of the start row (vZ90).
        Dim vZ40 As Integer
        ' The value shared by the 12 row and the third 15 row. It is fixed once per 12 row, and
        ' none of the second 24 row, fourth 15 row or last 15 row stages change it. So every
        ' last-row check under one 12 row looks for the same value in columns 6 and 7.
        Dim vZ41 As Integer

        ' The unshared 12 row value that pattern A did not match to the 27 row. Example: vZ34 = 5,
        ' vZ35 = 9 and vZ102 = 5 hit the first test of pattern A, giving vZ42 = 9 and vZ39 =
        ' vZ109.
        Dim vZ42 As Integer
        ' The column 4 or column 5 value of the 12 row that pattern A did not match to vZ90. It is
        ' the third value pattern A sends to the test function.
        Dim vZ43 As Integer
        ' Flag of pattern B's first half: 1 when vZ34 or vZ35 equals column 1 of the start row
        ' (vZ90).
        Dim vZ44 As Integer
        ' The partner of whichever unshared 12 row value pattern B matched to vZ90. It is the
        ' first of pattern B's three leftovers sent to the test function.
        Dim vZ45 As Integer
        ' Flag of pattern B's second half. It is set by the first of four comparisons between
        ' columns 4/5 of the 12 row and columns 1/2 of the 27 row.
        Dim vZ46 As Integer
        ' The column 4 or column 5 value of the 12 row that pattern B left unmatched.
        Dim vZ47 As Integer
        ' The column 1 or column 2 value of the 27 row that pattern B left unmatched. In each of
        ' the four tests it is assigned together with vZ47, so the two always come from the same
        ' comparison.
        Dim vZ48 As Integer

        '------------------------------------------------------------

        Dim vZ49 As Integer
        ' These hold cells of the second vPozicIgrok24 or vPozicProtivnik24 row and of the last
        ' two 15 rows, together with the match flags of that half.
        Dim vZ50 As Integer
        ' Column 4 of the second 24 row. This column and vZ57 (column 5) are the two places where
        ' vZ90 must reappear. Whichever of them holds another value becomes vZ58.
        Dim vZ51 As Integer
        ' Set when the second 24 row's key is found to be column 4 or column 5 of the start row.
        ' It is reset for every admitted row.
        Dim vZ52 As Integer
        ' Set when vZ90 is found in column 4 or column 5 of the second 24 row. It is reset for
        ' every admitted row.
        Dim vZ53 As Integer
        ' Set when vZ41 is found in column 6 or column 7 of the last 15 row. It is reset for every
        ' last-row candidate.
        Dim vZ54 As Integer
        ' The start row's column 4 or column 5 value that did not lead to the second 24 row.
        ' Example: vZ97 = 3, vZ104 = 8 and a second row keyed 3 give vZ55 = 8, which must then
        ' pass the test function.
        Dim vZ55 As Integer
        Dim vZ56 As Integer
        Dim vZ57 As Integer
        ' The other of columns 4 and 5 of the second 24 row, once vZ90 has been found in one of
        ' them. It must pass the test function together with vZ55.
        Dim vZ58 As Integer
        ' The other of columns 6 and 7 of the last 15 row, once vZ41 has been found in one of
        ' them. It is the first of the three values in the final gate.
        Dim vZ59 As Integer
        ' Set when the last 15 row's column 3 equals vZ116. This is the condition that closes the
        ' chain.
        Dim vZ60 As Integer
        ' Columns 2 and 3 of the second 24 row (vZ61 and vZ63). Taken together, they must equal
        ' the start row's pair as an unordered pair.
        Dim vZ61 As Integer
        Dim vZ62 As Integer

        Dim vZ63 As Integer
        Dim vZ64 As Integer
        Dim vZ65 As Integer
        Dim vZ66 As Integer
        ' Key of the second 24 row. The Case that admits the row makes it equal to vZ97 or vZ104.
        ' It is also the key that every fourth 15 row must carry.
        Dim vZ67 As Integer
        Dim vZ68 As Integer
        Dim vZ69 As Integer
        Dim vZ70 As Integer
        Dim vZ71 As Integer
        Dim vZ72 As Integer
        Dim vZ73 As Integer
        ' Columns 1 and 2 of the last 15 row (vZ74 and vZ78). They are the last two values sent to
        ' the test function before success is recorded.
        Dim vZ74 As Integer
        Dim vZ75 As Integer
        Dim vZ76 As Integer

        Dim vZ77 As Integer
        Dim vZ78 As Integer
        Dim vZ79 As Integer
        ' Column 3 of the last 15 row. It is compared with the three earlier column 3 values it
        ' must avoid and with vZ116, which it must equal.
        Dim vZ80 As Integer
        Dim vZ81 As Integer
        Dim vZ82 As Integer
        ' Columns 6 and 7 of the fourth 15 row (vZ83 and vZ86). Both must pass the test function
        ' before the last 15 row is sought.
        Dim vZ83 As Integer
        Dim vZ84 As Integer
        ' Columns 6 and 7 of the last 15 row (vZ85 and vZ88). One of them must equal vZ41, and the
        ' other becomes vZ59.
        Dim vZ85 As Integer
        Dim vZ86 As Integer
        Dim vZ87 As Integer
        Dim vZ88 As Integer
        ' Column 3 of the fourth 15 row. It must differ from vZ124, vZ125 and vZ116 when the row
        ' is taken. Later, the last row's column 3 must differ from it.
        Dim vZ89 As Integer

        '------------------------------------------------------------

        Dim vZ90 As Integer
        Dim vZ91 As Integer
        Dim vZ92 As Integer
        ' These hold cells read in the first six stages. Each one is overwritten by the next
        ' matching row, so only the values on the current path are meaningful.
        Dim vZ93 As Integer
        ' Key of the third 15 row. Every 27 row must carry it as its key. Comparing it with vZ100
        ' and vZ107 tells which endpoint of the second row led to it.
        Dim vZ94 As Integer
        Dim vZ95 As Integer
        Dim vZ96 As Integer
        Dim vZ97 As Integer
        Dim vZ98 As Integer
        ' Columns 1 and 2 of the first 15 row (vZ99 and vZ106). Either may be the key of the 12
        ' row, and the other one becomes vZ32.
        Dim vZ99 As Integer
        ' Columns 1 and 2 of the second 15 row (vZ100 and vZ107). Either may be the key of the
        ' third row, and the other one becomes vZ31.
        Dim vZ100 As Integer
        ' Columns 1 and 2 of the third 15 row (vZ101 and vZ108). The search for a value shared
        ' with the 12 row compares these two.
        Dim vZ101 As Integer
        ' Columns 1 and 2 of the 27 row (vZ102 and vZ109). These are the values both closing
        ' patterns match against.
        Dim vZ102 As Integer
        ' Columns 1, 2 and 3 of the 12 row are vZ103, vZ110 and vZ123. One of them must equal
        ' vZ101 or vZ108, or the row is dropped.
        Dim vZ103 As Integer

        Dim vZ104 As Integer
        Dim vZ105 As Integer
        Dim vZ106 As Integer
        Dim vZ107 As Integer
        Dim vZ108 As Integer
        Dim vZ109 As Integer
        Dim vZ110 As Integer
        Dim vZ111 As Integer
        Dim vZ112 As Integer
        ' Columns 6 and 7 of the second 15 row (vZ113 and vZ122). Both are sent to the test
        ' function before the third row is sought.
        Dim vZ113 As Integer
        Dim vZ114 As Integer
        Dim vZ115 As Integer
        ' Column 3 of the third 15 row. It must differ from vZ124 and vZ125 when the row is taken,
        ' and later from vZ89. It must be repeated exactly in column 3 of the last row.
        Dim vZ116 As Integer
        Dim vZ117 As Integer

        Dim vZ118 As Integer
        ' Columns 6 and 7 of the third 15 row (vZ119 and vZ126). No test function is applied to
        ' them. They serve only as the keys by which the last 15 row is found.
        Dim vZ119 As Integer
        Dim vZ120 As Integer
        Dim vZ121 As Integer
        Dim vZ122 As Integer
        Dim vZ123 As Integer
        ' Column 3 of the first 15 row. Each later column 3 value (vZ125, vZ116, vZ89 and vZ80) is
        ' checked against it.
        Dim vZ124 As Integer
        ' Column 3 of the second 15 row. When the row is taken, it is checked against the start
        ' pair and vZ124. Later it is checked against vZ116, vZ89 and vZ80.
        Dim vZ125 As Integer
        Dim vZ126 As Integer
        ' Columns 4 and 5 of the 12 row (vZ127 and vZ112). Pattern A matches one of them to vZ90.
        ' Pattern B matches one of them to column 1 or column 2 of the 27 row.
        Dim vZ127 As Integer

        '-----------------------------------------------------------

        Dim Z28 As Integer
        ' These are the loop counters, outermost first. Z28 and Z22 index the 24 table, Z27, Z26,
        ' Z25, Z21 and Z20 the 15 table, Z24 the 27 table and Z23 the 12 table.
        Dim Z27 As Integer
        ' Both branches use the same nine counters for the same stages. Only one branch runs per
        ' call, so no counter value passes from one branch to the other.
        Dim Z26 As Integer
        Dim Z25 As Integer
        Dim Z24 As Integer
        Dim Z23 As Integer
        Dim Z22 As Integer
        Dim Z21 As Integer
        Dim Z20 As Integer

        '---------------------------------------------------------------------------------------------------------------------------------------------

        If (n = 2) Then '1
            ' Outer scan: every vPozicIgrok24 row is a candidate start. Its columns stay fixed for
            ' the whole chain. Column 0 (vZ115) is the key that is finally returned. Column 1
            ' (vZ90) is matched again at the vPozicIgrok12 stage and at the second vPozicIgrok24
            ' row. Columns 2 and 3 (vZ111, vZ114) form the pair that the second vPozicIgrok24 row
            ' must repeat. Columns 4 and 5 (vZ97, vZ104) are the keys by which that second row is
            ' found. Rows are tried in table order, so the earliest row that completes any chain
            ' wins. A count of 0 makes the For run no passes. The count must not exceed the rows
            ' of the array.
            For Z28 = 0 To (vNumPozicIgrok24 - 1)
                ' The start row's six columns are copied once per pass of Z28. No inner stage
                ' overwrites these copies. So they stay fixed while every deeper loop for this
                ' start row runs, and each comparison with the start row reads them rather than
                ' the table.
                vZ90 = vPozicIgrok24(Z28, 1)
                vZ97 = vPozicIgrok24(Z28, 4)
                vZ104 = vPozicIgrok24(Z28, 5)
                vZ111 = vPozicIgrok24(Z28, 2)
                vZ114 = vPozicIgrok24(Z28, 3)
                vZ115 = vPozicIgrok24(Z28, 0)
                ' The condition is the constant True, so this block always runs. It adds no filter
                ' on the start row.
                If (True) Then '2
                    ' Each stage rescans its whole table and keeps only the rows whose column 0
                    ' matches, so the work grows with the product of the table lengths along nine
                    ' nested loops. With 10 rows in every table that is up to 10^9 row visits in
                    ' the worst case. Only the key filters and the checks before each inner loop
                    ' keep it lower.
                    For Z27 = 0 To (vNumPozicIgrok15 - 1)
                        ' Select Case reads the key cell once per row and compares it by value
                        ' with vZ115. Rows with another key pass through the Select without
                        ' effect. The loop still visits every row but does work only for the
                        ' matching ones.
                        Select Case vPozicIgrok15(Z27, 0)
                            Case vZ115
                                ' The Case makes vZ92 equal to vZ115 here. The other reads
                                ' overwrite the previous first row's values, so from this point on
                                ' every deeper stage sees only this row's columns.
                                vZ92 = vPozicIgrok15(Z27, 0)
                                vZ99 = vPozicIgrok15(Z27, 1)
                                vZ106 = vPozicIgrok15(Z27, 2)
                                vZ118 = vPozicIgrok15(Z27, 6)
                                vZ121 = vPozicIgrok15(Z27, 7)
                                vZ124 = vPozicIgrok15(Z27, 3)
                                ' The first vPozicIgrok15 row must carry the start key. Its
                                ' columns 1 and 2 (vZ99, vZ106) are the keys for the vPozicIgrok12
                                ' lookup. Its column 3 (vZ124) may equal neither value of the
                                ' start row's pair.
                                If (vZ111 <> vZ124) And (vZ114 <> vZ124) Then '3
                                    ' Z26 starts again at row 0. So for two rows i and j that both
                                    ' carry the start key, the pair is tried in both orders: i as
                                    ' first row and j as second, then the reverse. The first row
                                    ' feeds the 12 lookup and the second feeds the third-row
                                    ' lookup, so the two orders are distinct candidates.
                                    For Z26 = 0 To (vNumPozicIgrok15 - 1)
                                        Select Case vPozicIgrok15(Z26, 0)
                                            Case vZ115
                                                ' The second row's values go into vZ93 to vZ125. The
                                                ' first row's values in vZ92 to vZ124 stay
                                                ' untouched, so both rows' columns are available to
                                                ' the stages below.
                                                vZ93 = vPozicIgrok15(Z26, 0)
                                                vZ100 = vPozicIgrok15(Z26, 1)
                                                vZ107 = vPozicIgrok15(Z26, 2)
                                                vZ113 = vPozicIgrok15(Z26, 6)
                                                vZ122 = vPozicIgrok15(Z26, 7)
                                                vZ125 = vPozicIgrok15(Z26, 3)
                                                ' The second vPozicIgrok15 row also carries the
                                                ' start key. Requiring vZ125 to differ from vZ124
                                                ' rules out taking the same row as the loop above,
                                                ' since that row would give vZ125 = vZ124. Its
                                                ' column 3 must also avoid both values of the start
                                                ' row's pair. Its columns 6 and 7 must pass the test
                                                ' function before its columns 1 and 2 (vZ100, vZ107)
                                                ' are followed any further.
                                                If (vZ111 <> vZ125) And (vZ114 <> vZ125) And (vZ124 <> vZ125) And (Not (f2.fAdvantage_loss(vZ113))) And (Not (f2.fAdvantage_loss(vZ122))) Then '4
                                                    ' The If above joins its five conditions with And,
                                                    ' which evaluates every operand. Both test function
                                                    ' calls therefore run for this row even when a
                                                    ' column 3 comparison has already failed. This loop
                                                    ' starts only when all five hold. Example: start
                                                    ' pair 3, 7 with vZ124 = 2 and vZ125 = 5 passes the
                                                    ' three comparisons, which leaves the outcome to the
                                                    ' two calls.
                                                    For Z25 = 0 To (vNumPozicIgrok15 - 1)
                                                        ' For each second row this scan restarts at row 0.
                                                        ' So within one pass, a third row may be found
                                                        ' through vZ100 and another through vZ107, taken in
                                                        ' table order.
                                                        Select Case vPozicIgrok15(Z25, 0)
                                                            ' The third vPozicIgrok15 row is keyed by column 1
                                                            ' or column 2 of the second row. When vZ100 and
                                                            ' vZ107 are equal, a row keyed by that value is
                                                            ' still visited only once per pass.
                                                            Case vZ100, vZ107
                                                                ' The Case makes vZ94 equal to vZ100 or vZ107. These
                                                                ' reads overwrite the previous third row's values,
                                                                ' including vZ116 and the keys vZ119 and vZ126 that
                                                                ' the last stage uses.
                                                                vZ94 = vPozicIgrok15(Z25, 0)
                                                                vZ101 = vPozicIgrok15(Z25, 1)
                                                                vZ108 = vPozicIgrok15(Z25, 2)
                                                                vZ119 = vPozicIgrok15(Z25, 6)
                                                                vZ126 = vPozicIgrok15(Z25, 7)
                                                                vZ116 = vPozicIgrok15(Z25, 3)
                                                                ' Its column 3 (vZ116) must differ from column 3 of
                                                                ' the first two rows. vZ116 is also the value the
                                                                ' last vPozicIgrok15 row has to reproduce to close
                                                                ' the chain.
                                                                If (vZ124 <> vZ116) And (vZ125 <> vZ116) Then '5
                                                                    ' vZ31 becomes the endpoint of the second row that
                                                                    ' this third row was not reached by. Example: vZ100
                                                                    ' = 4, vZ107 = 9 and a row keyed 9 give vZ31 = 4. If
                                                                    ' both endpoints are equal, the first test wins and
                                                                    ' vZ31 holds that same value.
                                                                    vZ29 = 0
                                                                    ' Because vZ116 must differ from vZ124 and vZ125, a
                                                                    ' row already used as first or second row can never
                                                                    ' be taken as the third row. Its column 3 would
                                                                    ' equal one of those two values.
                                                                    If (vZ29 = 0) Then
                                                                        If (vZ94 = vZ100) Then
                                                                            vZ31 = vZ107
                                                                            vZ29 = 1
                                                                        End If
                                                                    End If

                                                                    If (vZ29 = 0) Then
                                                                        If (vZ94 = vZ107) Then
                                                                            vZ31 = vZ100
                                                                            vZ29 = 1
                                                                        End If
                                                                    End If

                                                                    ' The Case above admits only rows keyed by vZ100 or
                                                                    ' vZ107, so one of the two tests before this line
                                                                    ' always matches and vZ29 is always 1 here. The real
                                                                    ' filter on this line is the check of vZ31.
                                                                    If (vZ29 = 1) Then
                                                                        ' Example: vZ100 = 4, vZ107 = 9 and a third row
                                                                        ' keyed 4 give vZ31 = 9. The 27 table is searched
                                                                        ' for this third row only if 9 passes the test
                                                                        ' function. Otherwise the scan goes on to the next
                                                                        ' third row.
                                                                        If (Not (f2.fAdvantage_loss(vZ31))) Then
                                                                            ' The vPozicIgrok27 rows are keyed by the third
                                                                            ' row's key. Only their columns 1 and 2 (vZ102,
                                                                            ' vZ109) take part in the later matching.
                                                                            For Z24 = 0 To (vNumPozicIgrok27 - 1)
                                                                                ' The 27 table is scanned in full for each third row
                                                                                ' that passes. Rows keyed by vZ94 are taken in table
                                                                                ' order, and each one starts its own scan of the 12
                                                                                ' table.
                                                                                Select Case vPozicIgrok27(Z24, 0)
                                                                                    Case vZ94
                                                                                        ' The Case makes vZ95 equal to vZ94. vZ102 and vZ109
                                                                                        ' are overwritten for each 27 row, so patterns A and
                                                                                        ' B below always compare with the 27 row of the
                                                                                        ' current pass.
                                                                                        vZ95 = vPozicIgrok27(Z24, 0)
                                                                                        vZ102 = vPozicIgrok27(Z24, 1)
                                                                                        vZ109 = vPozicIgrok27(Z24, 2)
                                                                                        vZ117 = vPozicIgrok27(Z24, 3)
                                                                                        vZ120 = vPozicIgrok27(Z24, 4)
                                                                                        ' The constant True means every 27 row keyed by vZ94
                                                                                        ' goes on to the 12 stage with no further test.
                                                                                        If (True) Then '6
                                                                                            ' The vPozicIgrok12 rows are keyed by column 1 or 2
                                                                                            ' of the first vPozicIgrok15 row. Columns 1 to 3 of
                                                                                            ' such a row are matched against the third
                                                                                            ' vPozicIgrok15 row. Columns 4 and 5 (vZ127, vZ112)
                                                                                            ' are matched against the start row and the
                                                                                            ' vPozicIgrok27 row.
                                                                                            For Z23 = 0 To (vNumPozicIgrok12 - 1)
                                                                                                ' The 12 rows are keyed by the first 15 row, not by
                                                                                                ' the third row or the 27 row. So the same 12 rows
                                                                                                ' are examined again for every third row and every
                                                                                                ' 27 row under one first row.
                                                                                                Select Case vPozicIgrok12(Z23, 0)
                                                                                                    Case vZ99, vZ106
                                                                                                        ' The Case makes vZ96 equal to vZ99 or vZ106. Six
                                                                                                        ' cells of the row are read. Columns 1 to 3 feed the
                                                                                                        ' shared-value search, and columns 4 and 5 feed the
                                                                                                        ' closing patterns.
                                                                                                        vZ96 = vPozicIgrok12(Z23, 0)
                                                                                                        vZ103 = vPozicIgrok12(Z23, 1)
                                                                                                        vZ110 = vPozicIgrok12(Z23, 2)
                                                                                                        vZ123 = vPozicIgrok12(Z23, 3)
                                                                                                        vZ127 = vPozicIgrok12(Z23, 4)
                                                                                                        vZ112 = vPozicIgrok12(Z23, 5)
                                                                                                        ' This is the same selection as vZ29/vZ31. vZ32 is
                                                                                                        ' the endpoint of the first vPozicIgrok15 row that
                                                                                                        ' this row is not keyed by. vZ30 is always 1 after
                                                                                                        ' the two tests because of the Case.
                                                                                                        vZ30 = 0
                                                                                                        ' Example: vZ99 = 6, vZ106 = 2 and a 12 row keyed 2
                                                                                                        ' miss this first test and hit the second, giving
                                                                                                        ' vZ32 = 6.
                                                                                                        If (vZ30 = 0) Then
                                                                                                            If (vZ96 = vZ99) Then
                                                                                                                vZ32 = vZ106
                                                                                                                vZ30 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If (vZ30 = 0) Then
                                                                                                            If (vZ96 = vZ106) Then
                                                                                                                vZ32 = vZ99
                                                                                                                vZ30 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Looks for a value shared between columns 1 to 3 of
                                                                                                        ' the vPozicIgrok12 row (vZ103, vZ110, vZ123) and
                                                                                                        ' columns 1 and 2 of the third vPozicIgrok15 row
                                                                                                        ' (vZ101, vZ108). The six tests run in a fixed order
                                                                                                        ' and the first hit wins. vZ34 and vZ35 receive the
                                                                                                        ' two vPozicIgrok12 values that are not shared, and
                                                                                                        ' vZ36 the vPozicIgrok15 value that is not shared.
                                                                                                        ' Example: vZ103 = 5, vZ110 = 8, vZ123 = 9, vZ101 =
                                                                                                        ' 8 and vZ108 = 3 miss the first two tests and hit
                                                                                                        ' the third, giving vZ34 = 5, vZ35 = 9, vZ36 = 3 and
                                                                                                        ' vZ41 = 8.
                                                                                                        vZ33 = 0
                                                                                                        ' When nothing is shared, all six tests miss. For
                                                                                                        ' example, 12 row values 1, 2 and 3 against
                                                                                                        ' third-row values 4 and 5. vZ33 then stays 0 and
                                                                                                        ' the gate below drops this 12 row. vZ34, vZ35, vZ36
                                                                                                        ' and vZ41 keep an earlier row's values, but nothing
                                                                                                        ' reads them, since they are used only behind that
                                                                                                        ' gate.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            ' Shared through vZ103. This case and the other five
                                                                                                            ' also keep the shared value in vZ41, which the last
                                                                                                            ' stage looks for in columns 6 and 7 of the final
                                                                                                            ' vPozicIgrok15 row.
                                                                                                            If (vZ103 = vZ101) Then
                                                                                                                ' If several columns are shared, only the first
                                                                                                                ' listed match counts. Example: vZ103 = 4, vZ110 =
                                                                                                                ' 7, vZ101 = 4 and vZ108 = 7 hit here, so vZ41 = 4
                                                                                                                ' and vZ36 = 7. The match of vZ110 with vZ108 is
                                                                                                                ' never used.
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ108
                                                                                                                vZ41 = vZ101
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' The second test also takes the shared value from
                                                                                                        ' vZ103, but pairs it with column 2 of the third
                                                                                                        ' row. Example: vZ103 = 3, vZ101 = 5 and vZ108 = 3
                                                                                                        ' give vZ41 = 3 and vZ36 = 5.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ103 = vZ108) Then
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ101
                                                                                                                vZ41 = vZ108
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' The third and fourth tests take the shared value
                                                                                                        ' from vZ110, column 2 of the 12 row. vZ34 then
                                                                                                        ' takes column 1 (vZ103), so vZ34 and vZ35 still
                                                                                                        ' exclude the shared value.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ110 = vZ101) Then
                                                                                                                vZ34 = vZ103
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ108
                                                                                                                vZ41 = vZ101
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Example: vZ103 = 1, vZ110 = 6, vZ101 = 2 and vZ108
                                                                                                        ' = 6 fail the first three tests and hit this one.
                                                                                                        ' This gives vZ34 = 1, vZ36 = 2 and vZ41 = 6, with
                                                                                                        ' vZ35 taking column 3.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ110 = vZ108) Then
                                                                                                                vZ34 = vZ103
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ101
                                                                                                                vZ41 = vZ108
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Shared through vZ123. vZ34 takes vZ110 and vZ35
                                                                                                        ' takes vZ103, so the two still hold the unshared
                                                                                                        ' vPozicIgrok12 values.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ123 = vZ101) Then
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ103
                                                                                                                vZ36 = vZ108
                                                                                                                vZ41 = vZ101
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' This is the last test, vZ123 against vZ108. A row
                                                                                                        ' that misses here too leaves vZ33 at 0 and is
                                                                                                        ' dropped by the gate below.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ123 = vZ108) Then
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ103
                                                                                                                vZ36 = vZ101
                                                                                                                vZ41 = vZ108
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Both selections must have succeeded. The two
                                                                                                        ' leftovers, the other endpoint of the first
                                                                                                        ' vPozicIgrok15 row and the unshared value of the
                                                                                                        ' third, must pass the test function before either
                                                                                                        ' closing pattern is tried.
                                                                                                        If (vZ30 = 1) And (vZ33 = 1) Then
                                                                                                            ' Example: vZ32 = 6 and vZ36 = 2 are sent to the
                                                                                                            ' test function, and the closing patterns are tried
                                                                                                            ' only if both pass. And evaluates both operands, so
                                                                                                            ' both calls run even when the first value is
                                                                                                            ' already rejected. The 27 row plays no part in this
                                                                                                            ' gate.
                                                                                                            If (Not (f2.fAdvantage_loss(vZ32))) And (Not (f2.fAdvantage_loss(vZ36))) Then
                                                                                                                ' vZ37 records whether either closing pattern, A or
                                                                                                                ' B, holds for the current vPozicIgrok12 row. It
                                                                                                                ' must be cleared on every pass, otherwise a success
                                                                                                                ' from an earlier row would carry over and open the
                                                                                                                ' second half of the chain for a row that matched
                                                                                                                ' nothing.
                                                                                                                vZ37 = 0
                                                                                                                ' vZ38 starts at 0 so the four ordered tests below
                                                                                                                ' act as a first-hit search. Once one test sets it,
                                                                                                                ' the rest are skipped.
                                                                                                                vZ38 = 0
                                                                                                                ' Pattern A, first half: one of the two unshared
                                                                                                                ' vPozicIgrok12 values, vZ34 tried before vZ35, must
                                                                                                                ' equal column 1 or 2 of the vPozicIgrok27 row. vZ39
                                                                                                                ' becomes the vPozicIgrok27 value that was not
                                                                                                                ' matched, and vZ42 the vPozicIgrok12 value that was
                                                                                                                ' not used. Example: vZ34 = 5, vZ35 = 9, vZ102 = 7
                                                                                                                ' and vZ109 = 9 miss the first three tests and match
                                                                                                                ' the fourth, giving vZ39 = 7 and vZ42 = 5.
                                                                                                                If (vZ38 = 0) Then
                                                                                                                    ' When vZ34 and vZ35 both match the 27 row, the vZ34
                                                                                                                    ' tests win. Example: vZ34 = 5, vZ35 = 7, vZ102 = 7
                                                                                                                    ' and vZ109 = 5 miss this test and hit the next one.
                                                                                                                    ' This gives vZ39 = 7 and vZ42 = 7.
                                                                                                                    If (vZ34 = vZ102) Then
                                                                                                                        vZ39 = vZ109
                                                                                                                        vZ42 = vZ35
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ38 = 0) Then
                                                                                                                    If (vZ34 = vZ109) Then
                                                                                                                        vZ39 = vZ102
                                                                                                                        vZ42 = vZ35
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' The last two tests run only if vZ34 matched
                                                                                                                ' neither column of the 27 row. They fall back to
                                                                                                                ' vZ35, and vZ42 then takes vZ34.
                                                                                                                If (vZ38 = 0) Then
                                                                                                                    If (vZ35 = vZ102) Then
                                                                                                                        vZ39 = vZ109
                                                                                                                        vZ42 = vZ34
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ38 = 0) Then
                                                                                                                    If (vZ35 = vZ109) Then
                                                                                                                        vZ39 = vZ102
                                                                                                                        vZ42 = vZ34
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Pattern A, second half: column 4 or 5 of the
                                                                                                                ' vPozicIgrok12 row must equal column 1 of the start
                                                                                                                ' row (vZ90). vZ43 takes the other of the two
                                                                                                                ' columns.
                                                                                                                vZ40 = 0
                                                                                                                ' Example: vZ90 = 6, vZ127 = 2 and vZ112 = 6 miss
                                                                                                                ' here and hit the next test, giving vZ43 = 2. If
                                                                                                                ' both columns equal vZ90, this first test wins and
                                                                                                                ' vZ43 also equals vZ90.
                                                                                                                If (vZ40 = 0) Then
                                                                                                                    If (vZ127 = vZ90) Then
                                                                                                                        vZ43 = vZ112
                                                                                                                        vZ40 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ40 = 0) Then
                                                                                                                    If (vZ112 = vZ90) Then
                                                                                                                        vZ43 = vZ127
                                                                                                                        vZ40 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Pattern A holds only when both halves matched and
                                                                                                                ' all three leftovers vZ39, vZ42 and vZ43 pass the
                                                                                                                ' test function.
                                                                                                                If (vZ38 = 1) And (vZ40 = 1) Then
                                                                                                                    ' Example: vZ39 = 7, vZ42 = 5 and vZ43 = 2 are all
                                                                                                                    ' sent to the test function, since And evaluates
                                                                                                                    ' each operand. Pattern A succeeds only if none of
                                                                                                                    ' the three is rejected.
                                                                                                                    If (Not (f2.fAdvantage_loss(vZ39))) And (Not (f2.fAdvantage_loss(vZ42))) And (Not (f2.fAdvantage_loss(vZ43))) Then
                                                                                                                        vZ37 = 1
                                                                                                                        ' Pattern B below can only set vZ37 to 1, so jumping
                                                                                                                        ' past it once A has succeeded changes nothing but
                                                                                                                        ' the work done. Both the passing and the failing
                                                                                                                        ' paths of B fall through to metka1 as well, so the
                                                                                                                        ' label is reached on every path out of the pattern
                                                                                                                        ' tests.
                                                                                                                        GoTo metka1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Pattern B crosses the links of A. One unshared
                                                                                                                ' vPozicIgrok12 value must now equal vZ90, leaving
                                                                                                                ' its partner in vZ45. Column 4 or 5 of the
                                                                                                                ' vPozicIgrok12 row must equal column 1 or 2 of the
                                                                                                                ' vPozicIgrok27 row, leaving the other vPozicIgrok12
                                                                                                                ' value in vZ47 and the other vPozicIgrok27 value in
                                                                                                                ' vZ48.
                                                                                                                vZ44 = 0
                                                                                                                ' Pattern B is tried whenever pattern A did not
                                                                                                                ' succeed. That covers both a failed match and a
                                                                                                                ' leftover rejected by the test function, so one 12
                                                                                                                ' row can still pass through B. Example: vZ90 = 5,
                                                                                                                ' vZ34 = 5 and vZ35 = 9 hit this test, giving vZ45 =
                                                                                                                ' 9.
                                                                                                                If (vZ44 = 0) Then
                                                                                                                    If (vZ34 = vZ90) Then
                                                                                                                        vZ45 = vZ35
                                                                                                                        vZ44 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' If vZ34 and vZ35 both equal vZ90, the test above
                                                                                                                ' wins and vZ45 takes vZ35, which then equals vZ90
                                                                                                                ' too.
                                                                                                                If (vZ44 = 0) Then
                                                                                                                    If (vZ35 = vZ90) Then
                                                                                                                        vZ45 = vZ34
                                                                                                                        vZ44 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Column 4 is tried before column 5, and within
                                                                                                                ' each, vZ102 before vZ109; the first hit decides
                                                                                                                ' vZ47 and vZ48. Example: vZ127 = 6, vZ112 = 2,
                                                                                                                ' vZ102 = 2 and vZ109 = 11 miss the first two tests
                                                                                                                ' and match the third, giving vZ47 = 6 and vZ48 =
                                                                                                                ' 11.
                                                                                                                vZ46 = 0
                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ127 = vZ102) Then
                                                                                                                        vZ47 = vZ112
                                                                                                                        vZ48 = vZ109
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ127 = vZ109) Then
                                                                                                                        vZ47 = vZ112
                                                                                                                        vZ48 = vZ102
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' The third and fourth tests fall back to column 5
                                                                                                                ' (vZ112), and vZ47 then takes column 4 (vZ127). So
                                                                                                                ' vZ47 is always the 12 column that was not matched.
                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ112 = vZ102) Then
                                                                                                                        vZ47 = vZ127
                                                                                                                        vZ48 = vZ109
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ112 = vZ109) Then
                                                                                                                        vZ47 = vZ127
                                                                                                                        vZ48 = vZ102
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Like A, pattern B needs both halves and three
                                                                                                                ' leftovers that pass the test function.
                                                                                                                If (vZ44 = 1) And (vZ46 = 1) Then
                                                                                                                    ' The three leftovers go to the test function in one
                                                                                                                    ' And, so all three calls run. Example: vZ45 = 9,
                                                                                                                    ' vZ47 = 6 and vZ48 = 11 must all pass for vZ37 to
                                                                                                                    ' become 1.
                                                                                                                    If (Not (f2.fAdvantage_loss(vZ45))) And (Not (f2.fAdvantage_loss(vZ47))) And (Not (f2.fAdvantage_loss(vZ48))) Then
                                                                                                                        ' This is the only assignment to vZ37 in pattern B.
                                                                                                                        ' The empty Else branches leave vZ37 at the 0 set
                                                                                                                        ' before pattern A.
                                                                                                                        vZ37 = 1
                                                                                                                    Else
                                                                                                                    End If

                                                                                                                Else
                                                                                                                End If

' The label lies inside the block guarded by the vZ32 and vZ36 check. So only a 12 row that passed
' that check can reach it, whether through the GoTo or by falling through pattern B.
metka1:
                                                                                                                ' The second half of the chain is reached only when
                                                                                                                ' pattern A or B held for this vPozicIgrok12 row.
                                                                                                                If (vZ37 = 1) Then
                                                                                                                    ' The second vPozicIgrok24 row is keyed by column 4
                                                                                                                    ' or 5 of the start row. It may be the start row
                                                                                                                    ' itself if that row's key is also one of those two
                                                                                                                    ' columns.
                                                                                                                    For Z22 = 0 To (vNumPozicIgrok24 - 1)
                                                                                                                        ' The second 24 row is sought in the same table as
                                                                                                                        ' the start row. The scan starts from row 0 for
                                                                                                                        ' every 12 row that passed a closing pattern, so the
                                                                                                                        ' same second rows are checked again under each 27
                                                                                                                        ' row and 12 row of one start row.
                                                                                                                        Select Case vPozicIgrok24(Z22, 0)
                                                                                                                            Case vZ97, vZ104
                                                                                                                                ' From here on, the chain uses only start-row
                                                                                                                                ' values, the column 3 values vZ124, vZ125 and
                                                                                                                                ' vZ116, the third row's columns 6 and 7, and vZ41.
                                                                                                                                ' The 27 row contributes nothing further, and the 12
                                                                                                                                ' row contributes only vZ41 and the gate that opened
                                                                                                                                ' this loop.
                                                                                                                                vZ49 = vPozicIgrok24(Z22, 1)
                                                                                                                                vZ51 = vPozicIgrok24(Z22, 4)
                                                                                                                                vZ57 = vPozicIgrok24(Z22, 5)
                                                                                                                                vZ61 = vPozicIgrok24(Z22, 2)
                                                                                                                                vZ63 = vPozicIgrok24(Z22, 3)
                                                                                                                                vZ67 = vPozicIgrok24(Z22, 0)
                                                                                                                                ' The constant True leaves the checks below to
                                                                                                                                ' decide alone.
                                                                                                                                If (True) Then '7
                                                                                                                                    ' vZ55 is the start-row column 4/5 value that this
                                                                                                                                    ' row was not reached by. vZ52 is always 1 because
                                                                                                                                    ' of the Case.
                                                                                                                                    vZ52 = 0
                                                                                                                                    ' Example: vZ97 = 3, vZ104 = 3 and a row keyed 3 hit
                                                                                                                                    ' this first test, so vZ55 = 3.
                                                                                                                                    If (vZ52 = 0) Then
                                                                                                                                        If (vZ67 = vZ97) Then
                                                                                                                                            vZ55 = vZ104
                                                                                                                                            vZ52 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    If (vZ52 = 0) Then
                                                                                                                                        If (vZ67 = vZ104) Then
                                                                                                                                            vZ55 = vZ97
                                                                                                                                            vZ52 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' This row must repeat the start row's pair in
                                                                                                                                    ' columns 2 and 3, in either order. Example: a start
                                                                                                                                    ' pair 3, 7 accepts 7, 3 but rejects 3, 8.
                                                                                                                                    vZ50 = 0
                                                                                                                                    ' When the start pair holds one value twice, for
                                                                                                                                    ' example 3 and 3, only a row with 3 in both columns
                                                                                                                                    ' 2 and 3 passes. A start row that is its own second
                                                                                                                                    ' row always passes this check, since it is compared
                                                                                                                                    ' with itself.
                                                                                                                                    If (vZ50 = 0) Then
                                                                                                                                        If (vZ61 = vZ111 And vZ63 = vZ114) Or (vZ63 = vZ111 And vZ61 = vZ114) Then
                                                                                                                                            vZ50 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' Column 4 or 5 of this row must equal vZ90; vZ58
                                                                                                                                    ' takes the other column.
                                                                                                                                    vZ53 = 0
                                                                                                                                    ' Example: vZ90 = 12, vZ51 = 4 and vZ57 = 12 miss
                                                                                                                                    ' this test and hit the next, giving vZ58 = 4. A
                                                                                                                                    ' start row that is its own second row passes only
                                                                                                                                    ' if its column 1 value also sits in its column 4 or
                                                                                                                                    ' 5.
                                                                                                                                    If (vZ53 = 0) Then
                                                                                                                                        If (vZ90 = vZ51) Then
                                                                                                                                            vZ58 = vZ57
                                                                                                                                            vZ53 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    If (vZ53 = 0) Then
                                                                                                                                        If (vZ90 = vZ57) Then
                                                                                                                                            vZ58 = vZ51
                                                                                                                                            vZ53 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' All three matches are required, and the two
                                                                                                                                    ' leftovers vZ55 and vZ58 must pass the test
                                                                                                                                    ' function.
                                                                                                                                    If (vZ52 = 1) And (vZ50 = 1) And (vZ53 = 1) Then
                                                                                                                                        ' Both calls run whenever the three flags are 1,
                                                                                                                                        ' since And evaluates both operands. Example: vZ55 =
                                                                                                                                        ' 8 and vZ58 = 4 must both pass before the fourth 15
                                                                                                                                        ' row is sought.
                                                                                                                                        If (Not (f2.fAdvantage_loss(vZ55))) And (Not (f2.fAdvantage_loss(vZ58))) Then
                                                                                                                                            ' The fourth vPozicIgrok15 row is keyed by the
                                                                                                                                            ' second vPozicIgrok24 row. Its column 3 (vZ89) must
                                                                                                                                            ' differ from the three column 3 values already used
                                                                                                                                            ' (vZ124, vZ125, vZ116), and its columns 6 and 7
                                                                                                                                            ' must pass.
                                                                                                                                            For Z21 = 0 To (vNumPozicIgrok15 - 1)
                                                                                                                                                ' vZ67 equals vZ115 when the second 24 row's key is
                                                                                                                                                ' the start key. The fourth 15 row is then sought
                                                                                                                                                ' among the same rows as the first two. The column 3
                                                                                                                                                ' check below keeps those two rows out.
                                                                                                                                                Select Case vPozicIgrok15(Z21, 0)
                                                                                                                                                    Case vZ67
                                                                                                                                                        ' The Case makes vZ69 equal to vZ67. vZ89 is the
                                                                                                                                                        ' only value of this row that reaches the last
                                                                                                                                                        ' stage. vZ83 and vZ86 serve only in the check that
                                                                                                                                                        ' admits the row.
                                                                                                                                                        vZ69 = vPozicIgrok15(Z21, 0)
                                                                                                                                                        vZ73 = vPozicIgrok15(Z21, 1)
                                                                                                                                                        vZ77 = vPozicIgrok15(Z21, 2)
                                                                                                                                                        vZ83 = vPozicIgrok15(Z21, 6)
                                                                                                                                                        vZ86 = vPozicIgrok15(Z21, 7)
                                                                                                                                                        vZ89 = vPozicIgrok15(Z21, 3)
                                                                                                                                                        ' Example: vZ124 = 1, vZ125 = 2, vZ116 = 3 and vZ89
                                                                                                                                                        ' = 2 fail the second comparison, so this row is
                                                                                                                                                        ' skipped. And still sends vZ83 and vZ86 to the test
                                                                                                                                                        ' function.
                                                                                                                                                        If (vZ124 <> vZ89) And (vZ125 <> vZ89) And (vZ116 <> vZ89) And (Not (f2.fAdvantage_loss(vZ83))) And (Not (f2.fAdvantage_loss(vZ86))) Then
                                                                                                                                                            ' The last vPozicIgrok15 row is keyed by column 6 or
                                                                                                                                                            ' 7 of the third vPozicIgrok15 row.
                                                                                                                                                            For Z20 = 0 To (vNumPozicIgrok15 - 1)
                                                                                                                                                                ' The last 15 row is found through the third row,
                                                                                                                                                                ' not the fourth. So each fourth row that passes
                                                                                                                                                                ' leads to the same set of last-row candidates. The
                                                                                                                                                                ' fourth row affects this stage only through vZ89.
                                                                                                                                                                Select Case vPozicIgrok15(Z20, 0)
                                                                                                                                                                    Case vZ119, vZ126
                                                                                                                                                                        ' The Case makes vZ70 equal to vZ119 or vZ126. The
                                                                                                                                                                        ' last row may be the third row itself, when that
                                                                                                                                                                        ' row's key also sits in its own column 6 or 7. Its
                                                                                                                                                                        ' column 3 then equals vZ116 as required.
                                                                                                                                                                        vZ70 = vPozicIgrok15(Z20, 0)
                                                                                                                                                                        vZ74 = vPozicIgrok15(Z20, 1)
                                                                                                                                                                        vZ78 = vPozicIgrok15(Z20, 2)
                                                                                                                                                                        vZ85 = vPozicIgrok15(Z20, 6)
                                                                                                                                                                        vZ88 = vPozicIgrok15(Z20, 7)
                                                                                                                                                                        vZ80 = vPozicIgrok15(Z20, 3)
                                                                                                                                                                        ' As long as vZ60 below requires vZ80 = vZ116, every
                                                                                                                                                                        ' row that passes vZ60 also passes this check. The
                                                                                                                                                                        ' check before the third row already made vZ116
                                                                                                                                                                        ' differ from vZ124 and vZ125, and the check before
                                                                                                                                                                        ' the fourth row made vZ89 differ from vZ116. This
                                                                                                                                                                        ' test therefore only rejects rows before the
                                                                                                                                                                        ' matching work. It starts to decide the outcome
                                                                                                                                                                        ' only if the vZ60 requirement is changed.
                                                                                                                                                                        If (vZ124 <> vZ80) And (vZ125 <> vZ80) And (vZ89 <> vZ80) Then
                                                                                                                                                                            ' vZ41, the value found shared at the vPozicIgrok12
                                                                                                                                                                            ' stage, must appear in column 6 or 7 of this row;
                                                                                                                                                                            ' vZ59 takes the other column.
                                                                                                                                                                            vZ54 = 0
                                                                                                                                                                            ' Example: vZ41 = 8, vZ85 = 5 and vZ88 = 8 miss this
                                                                                                                                                                            ' test and hit the next, giving vZ59 = 5. If neither
                                                                                                                                                                            ' column holds vZ41, vZ54 stays 0 and the row fails
                                                                                                                                                                            ' the final gate.
                                                                                                                                                                            If (vZ54 = 0) Then
                                                                                                                                                                                If (vZ41 = vZ85) Then
                                                                                                                                                                                    vZ59 = vZ88
                                                                                                                                                                                    vZ54 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            If (vZ54 = 0) Then
                                                                                                                                                                                If (vZ41 = vZ88) Then
                                                                                                                                                                                    vZ59 = vZ85
                                                                                                                                                                                    vZ54 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            ' This row must carry the same column 3 value as the
                                                                                                                                                                            ' third vPozicIgrok15 row, which closes the chain.
                                                                                                                                                                            vZ60 = 0
                                                                                                                                                                            ' Example: vZ116 = 3 with vZ80 = 3 sets vZ60. vZ80 =
                                                                                                                                                                            ' 4 leaves it at 0, and the row is skipped whatever
                                                                                                                                                                            ' vZ54 holds.
                                                                                                                                                                            If (vZ60 = 0) Then
                                                                                                                                                                                If (vZ80 = vZ116) Then
                                                                                                                                                                                    vZ60 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            ' Final gate: the leftover vZ59 and columns 1 and 2
                                                                                                                                                                            ' of the last row must pass. The first chain that
                                                                                                                                                                            ' reaches this line decides the move. The start key
                                                                                                                                                                            ' is stored, vFlag3 is set, and Exit Sub leaves
                                                                                                                                                                            ' every loop, so later start rows are never
                                                                                                                                                                            ' examined.
                                                                                                                                                                            If (vZ54 = 1) And (vZ60 = 1) Then
                                                                                                                                                                                ' The three calls run together, since And evaluates
                                                                                                                                                                                ' every operand. Example: vZ59 = 5 and last-row
                                                                                                                                                                                ' columns 1 and 2 of 2 and 9 give three calls. The
                                                                                                                                                                                ' chain completes only if all three pass.
                                                                                                                                                                                If (Not (f2.fAdvantage_loss(vZ59))) And (Not (f2.fAdvantage_loss(vZ74))) And (Not (f2.fAdvantage_loss(vZ78))) Then
                                                                                                                                                                                    ' Only the start key leaves the routine. Z28 and
                                                                                                                                                                                    ' every other matched value are locals and are lost
                                                                                                                                                                                    ' when Exit Sub runs.
                                                                                                                                                                                    vPozicIgrok = vZ115
                                                                                                                                                                                    ' No path in this routine sets vFlag3 to 0. After a
                                                                                                                                                                                    ' miss, it keeps whatever value it had before the
                                                                                                                                                                                    ' call.
                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                    ' Exit Sub leaves all nine loops at once and skips
                                                                                                                                                                                    ' the n = 1 block, which a call with n = 2 would not
                                                                                                                                                                                    ' enter anyway.
                                                                                                                                                                                    Exit Sub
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

                                                                                                                                End If

                                                                                                                        End Select

                                                                                                                    Next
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

        '--------------------------------------------------------------------

        If (n = 1) Then '1
            ' This branch builds the same chain from the vPozicProtivnik tables, which use the
            ' same column layout. Every test uses f2.fAdvantage_prize_4Z, and a value is accepted
            ' only when it returns False. Only one branch runs per call, since n cannot be both 1
            ' and 2.
            For Z28 = 0 To (vNumPozicProtivnik24 - 1)
                ' Only one branch runs per call. These locals therefore start at their default 0
                ' here and take no values from the n = 2 block.
                vZ90 = vPozicProtivnik24(Z28, 1)
                vZ97 = vPozicProtivnik24(Z28, 4)
                vZ104 = vPozicProtivnik24(Z28, 5)
                vZ111 = vPozicProtivnik24(Z28, 2)
                vZ114 = vPozicProtivnik24(Z28, 3)
                ' As in the other branch, vZ115 is both the key returned on success and the key
                ' that the first two 15 rows must carry.
                vZ115 = vPozicProtivnik24(Z28, 0)

                ' The constant True means every start row in vPozicProtivnik24 is examined.
                If (True) Then '2
                    ' The first vPozicProtivnik15 row must carry the start key. Its column 3 may
                    ' equal neither value of the start pair.
                    For Z27 = 0 To (vNumPozicProtivnik15 - 1)
                        ' Select Case compares each row's key with vZ115 by value. Rows with
                        ' another key are passed over without effect.
                        Select Case vPozicProtivnik15(Z27, 0)
                            Case vZ115
                                ' The Case makes vZ92 equal to vZ115. These reads replace the
                                ' previous first row's values for every deeper stage.
                                vZ92 = vPozicProtivnik15(Z27, 0)
                                vZ99 = vPozicProtivnik15(Z27, 1)
                                vZ106 = vPozicProtivnik15(Z27, 2)
                                vZ118 = vPozicProtivnik15(Z27, 6)
                                vZ121 = vPozicProtivnik15(Z27, 7)
                                vZ124 = vPozicProtivnik15(Z27, 3)

                                ' Example: start pair 3, 7 rejects a first row whose column 3 is 7
                                ' and accepts one whose column 3 is 4.
                                If (vZ111 <> vZ124) And (vZ114 <> vZ124) Then '3
                                    ' The second row is sought from row 0 again. Two rows with the
                                    ' start key are therefore tried in both orders, each serving
                                    ' once as first row and once as second row.
                                    For Z26 = 0 To (vNumPozicProtivnik15 - 1)
                                        Select Case vPozicProtivnik15(Z26, 0)
                                            Case vZ115
                                                ' The second row's values go into vZ93 to vZ125. The
                                                ' first row's vZ92 to vZ124 stay unchanged.
                                                vZ93 = vPozicProtivnik15(Z26, 0)
                                                vZ100 = vPozicProtivnik15(Z26, 1)
                                                vZ107 = vPozicProtivnik15(Z26, 2)
                                                vZ113 = vPozicProtivnik15(Z26, 6)
                                                vZ122 = vPozicProtivnik15(Z26, 7)
                                                vZ125 = vPozicProtivnik15(Z26, 3)

                                                ' As in the player branch, vZ124 <> vZ125 keeps the
                                                ' second row from being the first one again. Columns
                                                ' 6 and 7 of this row must pass before its columns 1
                                                ' and 2 are followed.
                                                If (vZ111 <> vZ125) And (vZ114 <> vZ125) And (vZ124 <> vZ125) And (Not (f2.fAdvantage_prize_4Z(vZ113))) And (Not (f2.fAdvantage_prize_4Z(vZ122))) Then '4
                                                    ' The five conditions above are joined with And,
                                                    ' which evaluates each one. Both
                                                    ' f2.fAdvantage_prize_4Z calls therefore ran for the
                                                    ' second row even if a comparison had failed.
                                                    For Z25 = 0 To (vNumPozicProtivnik15 - 1)
                                                        ' A third row keyed by either column 1 or column 2
                                                        ' of the second row is admitted here.
                                                        Select Case vPozicProtivnik15(Z25, 0)
                                                            Case vZ100, vZ107
                                                                ' The Case makes vZ94 equal to vZ100 or vZ107. vZ119
                                                                ' and vZ126, read here, are the keys of the last
                                                                ' stage.
                                                                vZ94 = vPozicProtivnik15(Z25, 0)
                                                                vZ101 = vPozicProtivnik15(Z25, 1)
                                                                vZ108 = vPozicProtivnik15(Z25, 2)
                                                                vZ119 = vPozicProtivnik15(Z25, 6)
                                                                vZ126 = vPozicProtivnik15(Z25, 7)
                                                                vZ116 = vPozicProtivnik15(Z25, 3)
                                                                ' vZ116 must differ from both earlier column 3
                                                                ' values. It is the value the last row must end on.
                                                                If (vZ124 <> vZ116) And (vZ125 <> vZ116) Then '5
                                                                    ' Because vZ116 must differ from vZ124 and vZ125,
                                                                    ' neither of the first two rows can be taken again
                                                                    ' as the third row.
                                                                    vZ29 = 0
                                                                    ' Example: vZ100 = 6, vZ107 = 1 and a third row
                                                                    ' keyed 6 hit this test, giving vZ31 = 1. When vZ100
                                                                    ' equals vZ107, this test wins.
                                                                    If (vZ29 = 0) Then
                                                                        If (vZ94 = vZ100) Then
                                                                            vZ31 = vZ107
                                                                            vZ29 = 1
                                                                        End If
                                                                    End If

                                                                    If (vZ29 = 0) Then
                                                                        If (vZ94 = vZ107) Then
                                                                            vZ31 = vZ100
                                                                            vZ29 = 1
                                                                        End If
                                                                    End If

                                                                    ' Because of the Case, vZ29 is always 1 at this
                                                                    ' line; only the vZ31 check filters.
                                                                    If (vZ29 = 1) Then '4
                                                                        ' The 27 stage runs for this third row only when
                                                                        ' vZ31 passes f2.fAdvantage_prize_4Z. Otherwise the
                                                                        ' scan moves on to the next third row.
                                                                        If (Not (f2.fAdvantage_prize_4Z(vZ31))) Then
                                                                            ' The vPozicProtivnik27 table is scanned in full for
                                                                            ' each third row that passes.
                                                                            For Z24 = 0 To (vNumPozicProtivnik27 - 1)
                                                                                ' Rows keyed by the third row's key vZ94 are taken
                                                                                ' in table order, and each one starts its own 12
                                                                                ' scan.
                                                                                Select Case vPozicProtivnik27(Z24, 0)
                                                                                    Case vZ94
                                                                                        ' The Case makes vZ95 equal to vZ94. vZ102 and vZ109
                                                                                        ' are the two values the closing patterns compare
                                                                                        ' with.
                                                                                        vZ95 = vPozicProtivnik27(Z24, 0)
                                                                                        vZ102 = vPozicProtivnik27(Z24, 1)
                                                                                        vZ109 = vPozicProtivnik27(Z24, 2)
                                                                                        vZ117 = vPozicProtivnik27(Z24, 3)
                                                                                        vZ120 = vPozicProtivnik27(Z24, 4)
                                                                                        ' The constant True sends each matching 27 row on to
                                                                                        ' the 12 stage.
                                                                                        If (True) Then '5
                                                                                            ' The 12 rows are keyed by the first 15 row. So the
                                                                                            ' same 12 rows are examined again for every third
                                                                                            ' row and every 27 row under one first row.
                                                                                            For Z23 = 0 To (vNumPozicProtivnik12 - 1)
                                                                                                ' A row whose key equals vZ99 or vZ106 is handled
                                                                                                ' once per pass.
                                                                                                Select Case vPozicProtivnik12(Z23, 0)
                                                                                                    Case vZ99, vZ106
                                                                                                        ' The Case makes vZ96 equal to vZ99 or vZ106.
                                                                                                        ' Columns 1 to 3 go to the shared-value search, and
                                                                                                        ' columns 4 and 5 go to the closing patterns.
                                                                                                        vZ96 = vPozicProtivnik12(Z23, 0)
                                                                                                        vZ103 = vPozicProtivnik12(Z23, 1)
                                                                                                        vZ110 = vPozicProtivnik12(Z23, 2)
                                                                                                        vZ123 = vPozicProtivnik12(Z23, 3)
                                                                                                        vZ127 = vPozicProtivnik12(Z23, 4)
                                                                                                        vZ112 = vPozicProtivnik12(Z23, 5)
                                                                                                        ' vZ30 is always 1 after these tests. vZ32 is the
                                                                                                        ' endpoint of the first row not used as the key.
                                                                                                        vZ30 = 0

                                                                                                        ' Example: vZ99 = 4, vZ106 = 10 and a 12 row keyed 4
                                                                                                        ' hit this first test, giving vZ32 = 10.
                                                                                                        If (vZ30 = 0) Then
                                                                                                            If (vZ96 = vZ99) Then
                                                                                                                vZ32 = vZ106
                                                                                                                vZ30 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' This test is reached only when vZ96 is not vZ99,
                                                                                                        ' that is, when the row came in through vZ106.
                                                                                                        If (vZ30 = 0) Then
                                                                                                            If (vZ96 = vZ106) Then
                                                                                                                vZ32 = vZ99
                                                                                                                vZ30 = 1
                                                                                                            End If
                                                                                                        End If


                                                                                                        ' This is the same ordered search for a value shared
                                                                                                        ' between the vPozicProtivnik12 row and the third
                                                                                                        ' row. The first of the six tests that matches fixes
                                                                                                        ' vZ34, vZ35 and vZ36.
                                                                                                        vZ33 = 0
                                                                                                        ' The order of the six tests matters when more than
                                                                                                        ' one value is shared. Example: vZ103 = 2, vZ110 =
                                                                                                        ' 5, vZ123 = 9, vZ101 = 9 and vZ108 = 5 miss the
                                                                                                        ' first three tests and hit the fourth (vZ110 =
                                                                                                        ' vZ108). This gives vZ34 = 2, vZ35 = 9, vZ36 = 9
                                                                                                        ' and vZ41 = 5, even though vZ123 also matches
                                                                                                        ' vZ101.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            ' This case and the other five also keep the shared
                                                                                                            ' value in vZ41 for the final stage.
                                                                                                            If (vZ103 = vZ101) Then
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ108
                                                                                                                vZ41 = vZ101
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' The first two tests take the shared value from
                                                                                                        ' column 1 of the 12 row (vZ103). vZ34 and vZ35 then
                                                                                                        ' hold columns 2 and 3.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ103 = vZ108) Then
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ101
                                                                                                                vZ41 = vZ108
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' These two tests take the shared value from column
                                                                                                        ' 2 (vZ110). vZ34 and vZ35 then hold columns 1 and
                                                                                                        ' 3.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ110 = vZ101) Then
                                                                                                                vZ34 = vZ103
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ108
                                                                                                                vZ41 = vZ101
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ110 = vZ108) Then
                                                                                                                vZ34 = vZ103
                                                                                                                vZ35 = vZ123
                                                                                                                vZ36 = vZ101
                                                                                                                vZ41 = vZ108
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' These last two tests take the shared value from
                                                                                                        ' column 3 (vZ123). vZ34 and vZ35 then hold columns
                                                                                                        ' 2 and 1.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ123 = vZ101) Then
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ103
                                                                                                                vZ36 = vZ108
                                                                                                                vZ41 = vZ101
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' If this test also misses, vZ33 stays 0 and the row
                                                                                                        ' is dropped at the gate below. The leftover
                                                                                                        ' variables keep an earlier row's values but are not
                                                                                                        ' read.
                                                                                                        If (vZ33 = 0) Then
                                                                                                            If (vZ123 = vZ108) Then
                                                                                                                vZ34 = vZ110
                                                                                                                vZ35 = vZ103
                                                                                                                vZ36 = vZ101
                                                                                                                vZ41 = vZ108
                                                                                                                vZ33 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' This gate, not the closing patterns, is where a 12
                                                                                                        ' row with no shared value is dropped. A row that
                                                                                                        ' passes goes on to have vZ32 and vZ36 tested.
                                                                                                        If (vZ30 = 1) And (vZ33 = 1) Then
                                                                                                            ' Both operands of And are evaluated, so vZ32 and
                                                                                                            ' vZ36 each go to f2.fAdvantage_prize_4Z even when
                                                                                                            ' the first is rejected. Example: vZ32 = 10 and vZ36
                                                                                                            ' = 9 must both pass.
                                                                                                            If (Not (f2.fAdvantage_prize_4Z(vZ32))) And (Not (f2.fAdvantage_prize_4Z(vZ36))) Then
                                                                                                                ' Cleared per candidate, since the flag lives for
                                                                                                                ' the whole routine.
                                                                                                                vZ37 = 0
                                                                                                                ' vZ38 here, and vZ40, vZ44 and vZ46 further down,
                                                                                                                ' are each reset before their tests. Otherwise
                                                                                                                ' values from an earlier 12 row would decide the
                                                                                                                ' first-hit searches.
                                                                                                                vZ38 = 0

                                                                                                                ' Example: vZ34 = 2, vZ35 = 9, vZ102 = 2 and vZ109 =
                                                                                                                ' 7 hit this first test, giving vZ39 = 7 and vZ42 =
                                                                                                                ' 9.
                                                                                                                If (vZ38 = 0) Then
                                                                                                                    If (vZ34 = vZ102) Then
                                                                                                                        vZ39 = vZ109
                                                                                                                        vZ42 = vZ35
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ38 = 0) Then
                                                                                                                    If (vZ34 = vZ109) Then
                                                                                                                        vZ39 = vZ102
                                                                                                                        vZ42 = vZ35
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ38 = 0) Then
                                                                                                                    If (vZ35 = vZ102) Then
                                                                                                                        vZ39 = vZ109
                                                                                                                        vZ42 = vZ34
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ38 = 0) Then
                                                                                                                    If (vZ35 = vZ109) Then
                                                                                                                        vZ39 = vZ102
                                                                                                                        vZ42 = vZ34
                                                                                                                        vZ38 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Pattern A's second half, as in the other branch,
                                                                                                                ' needs vZ90 in column 4 or column 5 of the 12 row.
                                                                                                                ' Example: vZ90 = 3, vZ127 = 3 and vZ112 = 8 give
                                                                                                                ' vZ43 = 8.
                                                                                                                vZ40 = 0
                                                                                                                If (vZ40 = 0) Then
                                                                                                                    If (vZ127 = vZ90) Then
                                                                                                                        vZ43 = vZ112
                                                                                                                        vZ40 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ40 = 0) Then
                                                                                                                    If (vZ112 = vZ90) Then
                                                                                                                        vZ43 = vZ127
                                                                                                                        vZ40 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Pattern A holds only if both halves matched and
                                                                                                                ' vZ39, vZ42 and vZ43 all pass.
                                                                                                                If (vZ38 = 1) And (vZ40 = 1) Then
                                                                                                                    ' All three leftovers go to f2.fAdvantage_prize_4Z,
                                                                                                                    ' and pattern A succeeds only if none is rejected.
                                                                                                                    ' If any is rejected, control falls through to
                                                                                                                    ' pattern B.
                                                                                                                    If (Not (f2.fAdvantage_prize_4Z(vZ39))) And (Not (f2.fAdvantage_prize_4Z(vZ42))) And (Not (f2.fAdvantage_prize_4Z(vZ43))) Then
                                                                                                                        vZ37 = 1
                                                                                                                        ' Pattern B can only set vZ37 to 1, so skipping it
                                                                                                                        ' after A succeeded leaves the outcome unchanged.
                                                                                                                        GoTo metka2
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Pattern B swaps the links: vZ34 or vZ35 must equal
                                                                                                                ' vZ90. Column 4 or 5 of the vPozicProtivnik12 row
                                                                                                                ' must equal column 1 or 2 of the vPozicProtivnik27
                                                                                                                ' row.
                                                                                                                vZ44 = 0
                                                                                                                ' Example: vZ90 = 9, vZ34 = 2 and vZ35 = 9 miss this
                                                                                                                ' test and hit the next, giving vZ45 = 2.
                                                                                                                If (vZ44 = 0) Then
                                                                                                                    If (vZ34 = vZ90) Then
                                                                                                                        vZ45 = vZ35
                                                                                                                        vZ44 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ44 = 0) Then
                                                                                                                    If (vZ35 = vZ90) Then
                                                                                                                        vZ45 = vZ34
                                                                                                                        vZ44 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Example: vZ127 = 4, vZ112 = 7, vZ102 = 1 and vZ109
                                                                                                                ' = 4 miss the first test and hit the second. This
                                                                                                                ' gives vZ47 = 7 and vZ48 = 1.
                                                                                                                vZ46 = 0
                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ127 = vZ102) Then
                                                                                                                        vZ47 = vZ112
                                                                                                                        vZ48 = vZ109
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ127 = vZ109) Then
                                                                                                                        vZ47 = vZ112
                                                                                                                        vZ48 = vZ102
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ112 = vZ102) Then
                                                                                                                        vZ47 = vZ127
                                                                                                                        vZ48 = vZ109
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If (vZ46 = 0) Then
                                                                                                                    If (vZ112 = vZ109) Then
                                                                                                                        vZ47 = vZ127
                                                                                                                        vZ48 = vZ102
                                                                                                                        vZ46 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Pattern B needs both halves. Its three leftovers
                                                                                                                ' vZ45, vZ47 and vZ48 must then all pass.
                                                                                                                If (vZ44 = 1) And (vZ46 = 1) Then
                                                                                                                    ' All three calls run because And evaluates every
                                                                                                                    ' operand. vZ37 is set only if none of them rejects
                                                                                                                    ' its value.
                                                                                                                    If (Not (f2.fAdvantage_prize_4Z(vZ45))) And (Not (f2.fAdvantage_prize_4Z(vZ47))) And (Not (f2.fAdvantage_prize_4Z(vZ48))) Then
                                                                                                                        vZ37 = 1
                                                                                                                    Else
                                                                                                                    End If

                                                                                                                Else
                                                                                                                End If

' This label is reached either by the GoTo after pattern A or by falling through pattern B. Only
' 12 rows that passed the vZ32 and vZ36 check get here.
metka2:
                                                                                                                ' When neither pattern held, vZ37 is still 0 from
                                                                                                                ' its reset, and the scan moves on to the next 12
                                                                                                                ' row.
                                                                                                                If (vZ37 = 1) Then '8
                                                                                                                    ' The second vPozicProtivnik24 row is keyed by
                                                                                                                    ' column 4 or 5 of the start row.
                                                                                                                    For Z22 = 0 To (vNumPozicProtivnik24 - 1)
                                                                                                                        ' Each row keyed by column 4 or column 5 of the
                                                                                                                        ' start row is tried in table order. This includes
                                                                                                                        ' the start row itself when its key is one of those
                                                                                                                        ' values.
                                                                                                                        Select Case vPozicProtivnik24(Z22, 0)
                                                                                                                            Case vZ97, vZ104
                                                                                                                                ' The second row's columns land in vZ49 to vZ67. Its
                                                                                                                                ' key, vZ67, is also the key that every fourth
                                                                                                                                ' vPozicProtivnik15 row must carry.
                                                                                                                                vZ49 = vPozicProtivnik24(Z22, 1)
                                                                                                                                vZ51 = vPozicProtivnik24(Z22, 4)
                                                                                                                                vZ57 = vPozicProtivnik24(Z22, 5)
                                                                                                                                vZ61 = vPozicProtivnik24(Z22, 2)
                                                                                                                                vZ63 = vPozicProtivnik24(Z22, 3)
                                                                                                                                vZ67 = vPozicProtivnik24(Z22, 0)
                                                                                                                                If (True) Then '9
                                                                                                                                    ' Example: vZ97 = 5, vZ104 = 12 and a row keyed 12
                                                                                                                                    ' miss the first test and hit the second, giving
                                                                                                                                    ' vZ55 = 5.
                                                                                                                                    vZ52 = 0
                                                                                                                                    If (vZ52 = 0) Then
                                                                                                                                        If (vZ67 = vZ97) Then
                                                                                                                                            vZ55 = vZ104
                                                                                                                                            vZ52 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    If (vZ52 = 0) Then
                                                                                                                                        If (vZ67 = vZ104) Then
                                                                                                                                            vZ55 = vZ97
                                                                                                                                            vZ52 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' The start pair must be repeated in columns 2 and
                                                                                                                                    ' 3, in either order.
                                                                                                                                    vZ50 = 0
                                                                                                                                    ' Example: start pair 4, 6 accepts a row holding 6,
                                                                                                                                    ' 4 or 4, 6 and rejects one holding 4, 4.
                                                                                                                                    If (vZ50 = 0) Then
                                                                                                                                        If (vZ61 = vZ111 And vZ63 = vZ114) Or (vZ63 = vZ111 And vZ61 = vZ114) Then
                                                                                                                                            vZ50 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' vZ90 must appear in column 4 or column 5 of this
                                                                                                                                    ' row, and vZ58 takes the other column. Example:
                                                                                                                                    ' vZ90 = 2, vZ51 = 2 and vZ57 = 11 give vZ58 = 11.
                                                                                                                                    vZ53 = 0
                                                                                                                                    If (vZ53 = 0) Then
                                                                                                                                        If (vZ90 = vZ51) Then
                                                                                                                                            vZ58 = vZ57
                                                                                                                                            vZ53 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    If (vZ53 = 0) Then
                                                                                                                                        If (vZ90 = vZ57) Then
                                                                                                                                            vZ58 = vZ51
                                                                                                                                            vZ53 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' As in the other branch, vZ52 cannot be 0 here. The
                                                                                                                                    ' gate therefore turns on the pair check (vZ50) and
                                                                                                                                    ' the vZ90 check (vZ53).
                                                                                                                                    If (vZ52 = 1) And (vZ50 = 1) And (vZ53 = 1) Then
                                                                                                                                        ' Example: vZ55 = 5 and vZ58 = 11 must both pass
                                                                                                                                        ' f2.fAdvantage_prize_4Z before the fourth row is
                                                                                                                                        ' sought.
                                                                                                                                        If (Not (f2.fAdvantage_prize_4Z(vZ55))) And (Not (f2.fAdvantage_prize_4Z(vZ58))) Then
                                                                                                                                            ' The fourth row's column 3 must differ from all
                                                                                                                                            ' three column 3 values used so far.
                                                                                                                                            For Z21 = 0 To (vNumPozicProtivnik15 - 1)
                                                                                                                                                ' If vZ67 equals vZ115, the rows searched here
                                                                                                                                                ' include the first two 15 rows. The column 3 check
                                                                                                                                                ' below keeps them out.
                                                                                                                                                Select Case vPozicProtivnik15(Z21, 0)
                                                                                                                                                    Case vZ67
                                                                                                                                                        ' The Case makes vZ69 equal to vZ67. Of this row,
                                                                                                                                                        ' only vZ89 reaches the last stage, and only after
                                                                                                                                                        ' vZ83 and vZ86 pass.
                                                                                                                                                        vZ69 = vPozicProtivnik15(Z21, 0)
                                                                                                                                                        vZ73 = vPozicProtivnik15(Z21, 1)
                                                                                                                                                        vZ77 = vPozicProtivnik15(Z21, 2)
                                                                                                                                                        vZ83 = vPozicProtivnik15(Z21, 6)
                                                                                                                                                        vZ86 = vPozicProtivnik15(Z21, 7)
                                                                                                                                                        vZ89 = vPozicProtivnik15(Z21, 3)
                                                                                                                                                        ' Example: vZ124 = 2, vZ125 = 6, vZ116 = 9 and vZ89
                                                                                                                                                        ' = 4 pass all three comparisons. The row is then
                                                                                                                                                        ' taken if vZ83 and vZ86 pass too.
                                                                                                                                                        If (vZ124 <> vZ89) And (vZ125 <> vZ89) And (vZ116 <> vZ89) And (Not (f2.fAdvantage_prize_4Z(vZ83))) And (Not (f2.fAdvantage_prize_4Z(vZ86))) Then
                                                                                                                                                            ' The last row is found through the third row's
                                                                                                                                                            ' columns 6 and 7, so every admitted fourth row
                                                                                                                                                            ' leads to the same candidates. This loop starts
                                                                                                                                                            ' again from row 0 for each of them.
                                                                                                                                                            For Z20 = 0 To (vNumPozicProtivnik15 - 1)
                                                                                                                                                                Select Case vPozicProtivnik15(Z20, 0)
                                                                                                                                                                    Case vZ119, vZ126
                                                                                                                                                                        ' The Case makes vZ70 equal to vZ119 or vZ126.
                                                                                                                                                                        ' Column 3 is read into vZ80 for the closing
                                                                                                                                                                        ' comparison.
                                                                                                                                                                        vZ70 = vPozicProtivnik15(Z20, 0)
                                                                                                                                                                        vZ74 = vPozicProtivnik15(Z20, 1)
                                                                                                                                                                        vZ78 = vPozicProtivnik15(Z20, 2)
                                                                                                                                                                        vZ85 = vPozicProtivnik15(Z20, 6)
                                                                                                                                                                        vZ88 = vPozicProtivnik15(Z20, 7)
                                                                                                                                                                        vZ80 = vPozicProtivnik15(Z20, 3)
                                                                                                                                                                        ' While vZ60 requires vZ80 = vZ116, every row that
                                                                                                                                                                        ' passes vZ60 also satisfies this check.
                                                                                                                                                                        If (vZ124 <> vZ80) And (vZ125 <> vZ80) And (vZ89 <> vZ80) Then
                                                                                                                                                                            ' Example: vZ41 = 5, vZ85 = 5 and vZ88 = 13 hit the
                                                                                                                                                                            ' first test, giving vZ59 = 13.
                                                                                                                                                                            vZ54 = 0
                                                                                                                                                                            If (vZ54 = 0) Then
                                                                                                                                                                                If (vZ41 = vZ85) Then
                                                                                                                                                                                    vZ59 = vZ88
                                                                                                                                                                                    vZ54 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            If (vZ54 = 0) Then
                                                                                                                                                                                If (vZ41 = vZ88) Then
                                                                                                                                                                                    vZ59 = vZ85
                                                                                                                                                                                    vZ54 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            ' The chain closes only when this row ends on the
                                                                                                                                                                            ' third row's column 3 value.
                                                                                                                                                                            vZ60 = 0
                                                                                                                                                                            ' Example: vZ116 = 9 with vZ80 = 9 sets vZ60. Any
                                                                                                                                                                            ' other vZ80 leaves it at 0.
                                                                                                                                                                            If (vZ60 = 0) Then
                                                                                                                                                                                If (vZ80 = vZ116) Then
                                                                                                                                                                                    vZ60 = 1
                                                                                                                                                                                End If
                                                                                                                                                                            End If

                                                                                                                                                                            ' In this branch too the result goes into
                                                                                                                                                                            ' vPozicIgrok and vFlag3, and Exit Sub ends the
                                                                                                                                                                            ' search at the first complete chain.
                                                                                                                                                                            If (vZ54 = 1) And (vZ60 = 1) Then
                                                                                                                                                                                ' vZ59 and the last row's columns 1 and 2 all go to
                                                                                                                                                                                ' f2.fAdvantage_prize_4Z. The chain completes only
                                                                                                                                                                                ' if all three pass.
                                                                                                                                                                                If (Not (f2.fAdvantage_prize_4Z(vZ59))) And (Not (f2.fAdvantage_prize_4Z(vZ74))) And (Not (f2.fAdvantage_prize_4Z(vZ78))) Then
                                                                                                                                                                                    ' Both branches write the found key into
                                                                                                                                                                                    ' vPozicIgrok, even though here it comes from
                                                                                                                                                                                    ' vPozicProtivnik24.
                                                                                                                                                                                    vPozicIgrok = vZ115
                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                    ' Exit Sub ends every loop of this branch and
                                                                                                                                                                                    ' returns to the caller at once.
                                                                                                                                                                                    Exit Sub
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

                                                                                                                                End If

                                                                                                                        End Select

                                                                                                                    Next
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

End Class
