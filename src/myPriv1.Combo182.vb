Partial Public Class myPriv1
    ''' <summary>
    ''' Searches the stored line tables for one combination built around a single anchor cell. On
    ''' the first full match, it writes that cell to vPozicIgrok, sets vFlag3 to 1 and returns. n =
    ''' 2 scans the vPozicIgrok* tables and n = 1 the vPozicProtivnik* tables; any other n does
    ''' nothing. The method never sets vFlag3 to 0, so a 1 left from an earlier call stays. The
    ''' first match in row order wins, so the order of rows in the tables decides which move is
    ''' picked.
    ''' </summary>
    Private Sub fCombo182(ByVal n As Integer)
        ' The two branches use separate If tests rather than ElseIf. n is passed ByVal and is
        ' never assigned in this method, so at most one of the two branches runs per call.
        If n = 2 Then
            ' Each row of table 24 seeds one candidate, and its column 0 (a45) is the cell that
            ' may be played. With a count of 0 the loop does not run and nothing is chosen. The
            ' count must not exceed the row count of the array, or the access throws
            ' IndexOutOfRangeException. The same holds for every count used below. There are seven
            ' nested loops: table 24, table 12 and table 15 are each scanned twice and table 31
            ' once. In the worst case, with 10 rows per table and every filter passing, that is
            ' 10^7 innermost passes.
            For a = 0 To vNumPozicIgrok24 - 1
                ' Columns are read in the order 1, 4, 5, 2, 3, 0; the order does not matter
                ' because each assignment stands alone. Columns 1, 4 and 5 are tested with
                ' fAdvantage_loss. Columns 2 and 3 are only compared for equality with cells from
                ' later rows.
                Dim a12, a25, a36, a13, a23, a45 As Integer
                ' a12, a25 and a36 are read only by the fAdvantage_loss test below. Once a seed
                ' row passes, none of them is compared with any later cell.
                a12 = vPozicIgrok24(a, 1)
                a25 = vPozicIgrok24(a, 4)
                a36 = vPozicIgrok24(a, 5)
                ' a13 and a23 form the seed's exclusion pair. k5 of the table-31 row, the column-3
                ' cell _61 of the first table-15 row, the column-3 cell a5 of the second table-15
                ' row, and columns 2 and 3 of the second table-24 row (taken as a pair) are all
                ' checked against them further down.
                a13 = vPozicIgrok24(a, 2)
                a23 = vPozicIgrok24(a, 3)
                ' a45 is never passed to fAdvantage_loss. It is the key that table-31 rows, the
                ' first table-15 row and the first table-12 row must start with. At the end it
                ' alone goes to fCourseIsResolved_2 and fCheck_DangerousCagesAtDagger before it is
                ' written to vPozicIgrok.
                a45 = vPozicIgrok24(a, 0)
                ' VB's And does not short-circuit, so all three fAdvantage_loss calls run even
                ' when the first already returns True. The same holds for every And and Or in this
                ' method.
                If Not f2.fAdvantage_loss(a12) And Not f2.fAdvantage_loss(a25) And Not f2.fAdvantage_loss(a36) Then '3 + 4 + Z
                    ' Table 31 is read up to column 4, so it needs at least 5 columns. It is
                    ' entered only for seed rows whose three tested cells all pass, so one failing
                    ' cell in the seed prunes every deeper loop for that row at once.
                    For b = 0 To vNumPozicIgrok31 - 1
                        ' These Dim lines sit inside the loop, so k1 to k5 keep their values from
                        ' the previous pass when the Case a45 arm is skipped. Every read of them
                        ' is nested inside that arm, after they are set in the same pass, so an
                        ' old value never reaches a test.
                        Dim k1, k2, k3, k4, k5 As Integer
                        ' Only rows of table 31 whose column 0 is the anchor a45 take part; all
                        ' other rows fall through to the empty Case Else.
                        Select Case vPozicIgrok31(b, 0)
                            ' VB allows a variable as a Case expression. a45 is compared with = at
                            ' run time, and vPozicIgrok31(b, 0) is read only once for the whole
                            ' Select.
                            Case a45
                                k1 = vPozicIgrok31(b, 0)
                                k2 = vPozicIgrok31(b, 1)
                                k3 = vPozicIgrok31(b, 2)
                                k4 = vPozicIgrok31(b, 3)
                                ' Besides the seed test just below, k5 must also differ from _61,
                                ' from both a11 and a14 of the second table-24 row, and from a5 of
                                ' the second table-15 row. Example: with a13, a23 = 40, 41, a
                                ' table-31 row whose column 4 is 41 is rejected at once, before
                                ' any table-15 row is read.
                                k5 = vPozicIgrok31(b, 4)
                                ' k5 (column 4) must be a different cell from a13 and a23 of the
                                ' seed row. k2, k3 and k4 (columns 1 to 3) are kept as the allowed
                                ' starting cells for the second table-15 row.
                                If (Not k5 = a13) And (Not k5 = a23) Then
                                    ' For each table-31 row that passes, the whole of table 15 is
                                    ' scanned again from row 0. The first table-15 row is chosen
                                    ' without reference to k2, k3 or k4; those only limit the
                                    ' second table-15 row much further in.
                                    For c = 0 To vNumPozicIgrok15 - 1
                                        Dim _11, _21, _31, _41, _51, _61 As Integer
                                        ' Table 15 must have at least 8 columns, because columns 6
                                        ' and 7 are read; columns 4 and 5 are not read anywhere in
                                        ' this method. Only rows starting at the anchor a45 take
                                        ' part.
                                        Select Case vPozicIgrok15(c, 0)
                                            Case a45
                                                _11 = vPozicIgrok15(c, 0)
                                                ' _21 and _31 are not tested on their own here. In
                                                ' the p3 step, one of s7 and s6 must equal one of
                                                ' them, and whichever of the two is left over
                                                ' becomes s2, which must then pass fAdvantage_loss.
                                                _21 = vPozicIgrok15(c, 1)
                                                _31 = vPozicIgrok15(c, 2)
                                                _41 = vPozicIgrok15(c, 6)
                                                _51 = vPozicIgrok15(c, 7)
                                                ' _61 must avoid a13, a23 and k5 here, and the
                                                ' second table-15 row must later hold exactly this
                                                ' cell in its column 3. Once a5 = _61 holds, the
                                                ' later tests of a5 against a13, a23 and k5 give the
                                                ' same results that _61 gets here. Example: _61 = 33
                                                ' keeps only second table-15 rows whose column 3 is
                                                ' 33.
                                                _61 = vPozicIgrok15(c, 3)
                                                ' The column-3 cell _61 must differ from a13, a23
                                                ' and k5, and the column-6 and column-7 cells must
                                                ' pass fAdvantage_loss. _21 and _31 are kept for the
                                                ' p3 step, and _41, _51 and _61 for the second
                                                ' table-15 row.
                                                If (Not _61 = a13) And (Not _61 = a23) And (Not _61 = k5) And Not f2.fAdvantage_loss(_41) And Not f2.fAdvantage_loss(_51) Then
                                                    ' For each table-15 row that passes, all of table 12
                                                    ' is scanned from row 0. The first table-12 row
                                                    ' shares only the anchor with the table-31 and
                                                    ' table-15 rows; its columns 1 to 3 limit the second
                                                    ' table-24 row and later supply p7 and p8.
                                                    For d = 0 To vNumPozicIgrok12 - 1
                                                        Dim x1, x2, x3, x4, x5, x6 As Integer
                                                        ' This is the third row that shares the anchor: a
                                                        ' table-12 row with column 0 equal to a45. Table 12
                                                        ' must have at least 6 columns.
                                                        Select Case vPozicIgrok12(d, 0)
                                                            ' Rows whose column 0 is not a45 go to the Case Else
                                                            ' at the end of this loop body, and the next d is
                                                            ' tried.
                                                            Case a45
                                                                x1 = vPozicIgrok12(d, 0)
                                                                ' x2, x3 and x4 play two roles. Any of them may
                                                                ' start the second table-24 row, and the two not
                                                                ' used as that start become p7 and p8, one of which
                                                                ' must reappear in column 1 or 2 of the second
                                                                ' table-15 row.
                                                                x2 = vPozicIgrok12(d, 1)
                                                                x3 = vPozicIgrok12(d, 2)
                                                                x4 = vPozicIgrok12(d, 3)
                                                                ' x2 to x4 are not passed to fAdvantage_loss here.
                                                                ' Only the one that later becomes s8 reaches
                                                                ' fAdvantage_loss, in the last per-cell test.
                                                                x5 = vPozicIgrok12(d, 4)
                                                                x6 = vPozicIgrok12(d, 5)
                                                                ' x5 and x6 (columns 4 and 5) must pass. x2, x3 and
                                                                ' x4 (columns 1 to 3) are the allowed starting cells
                                                                ' of the second table-24 row.
                                                                If Not f2.fAdvantage_loss(x5) And Not f2.fAdvantage_loss(x6) Then
                                                                    ' The second scan of table 24 can return to the seed
                                                                    ' row itself when a45 is among x2, x3, x4. That row
                                                                    ' is then always skipped by the pair test below,
                                                                    ' because its columns 2 and 3 are a13 and a23 in the
                                                                    ' same order.
                                                                    For e = 0 To vNumPozicIgrok24 - 1
                                                                        Dim a10, a2, a3, a11, a14, a15 As Integer
                                                                        ' The second table-24 row starts at one of x2, x3,
                                                                        ' x4, not at the anchor. Its column 1 (a10) is not
                                                                        ' tested with fAdvantage_loss here; it becomes the
                                                                        ' anchor of the second table-12 row.
                                                                        Select Case vPozicIgrok24(e, 0)
                                                                            ' A Case with a list matches when the tested value
                                                                            ' equals any item. Example: x2, x3, x4 = 10, 11, 12
                                                                            ' admits rows starting at 10, 11 or 12 and passes
                                                                            ' over a row starting at 13.
                                                                            Case x2, x3, x4
                                                                                a10 = vPozicIgrok24(e, 1)
                                                                                a2 = vPozicIgrok24(e, 4)
                                                                                a3 = vPozicIgrok24(e, 5)
                                                                                a11 = vPozicIgrok24(e, 2)
                                                                                ' The seed pair a13, a23 is compared with this row
                                                                                ' only as a pair, but k5 is checked against columns
                                                                                ' 2 and 3 one by one. Example: with k5 = 44, a row
                                                                                ' whose columns 2, 3 are 44, 50 is dropped even
                                                                                ' though it passes the pair test.
                                                                                a14 = vPozicIgrok24(e, 3)
                                                                                ' a15 equals whichever of x2, x3, x4 let this row
                                                                                ' through the Case list. The p9 step below uses that
                                                                                ' to split off the other two as p7 and p8.
                                                                                a15 = vPozicIgrok24(e, 0)
                                                                                ' And binds tighter than Or, so this reads (a11 =
                                                                                ' a13 And a14 = a23) Or (a11 = a23 And a14 = a13).
                                                                                ' The row is skipped when its columns 2 and 3 hold
                                                                                ' the same two cells as columns 2 and 3 of the seed
                                                                                ' row, in either order. Example: if the seed has 40,
                                                                                ' 41, then a row with 41, 40 is skipped, while a row
                                                                                ' with 40, 42 goes on.
                                                                                If (a11 = a13) And (a14 = a23) Or (a11 = a23) And (a14 = a13) Then

                                                                                Else
                                                                                    ' Columns 2 and 3 of this row must also differ from
                                                                                    ' k5, and columns 4 and 5 must pass fAdvantage_loss.
                                                                                    If (Not a11 = k5) And (Not a14 = k5) And Not f2.fAdvantage_loss(a2) And Not f2.fAdvantage_loss(a3) Then
                                                                                        ' The "= 0" initializer is required. In VB, a Dim
                                                                                        ' without an initializer inside a loop keeps its
                                                                                        ' value from the previous pass, so without it p9
                                                                                        ' could still be 1 from an earlier row. p7 and p8
                                                                                        ' have no initializer and may hold old values, but
                                                                                        ' they are only read after p9 is set to 1 in this
                                                                                        ' same pass.
                                                                                        Dim p9 As Integer = 0
                                                                                        Dim p7, p8 As Integer
                                                                                        ' p7 and p8 become the two of x2, x3, x4 other than
                                                                                        ' a15. a15 matched one of them in the Select above,
                                                                                        ' so one of the three blocks always fires and p9
                                                                                        ' always ends as 1. The blocks run in the order x2,
                                                                                        ' x3, x4, so if two of those cells are equal, the
                                                                                        ' first block wins. Example: x2, x3, x4 = 10, 11, 12
                                                                                        ' and a15 = 11 gives p7 = 10 and p8 = 12.
                                                                                        If p9 = 0 Then
                                                                                            ' Each of the three blocks compares a15 with one
                                                                                            ' candidate and is skipped once p9 is 1, so at most
                                                                                            ' one block assigns p7 and p8.
                                                                                            Select Case a15
                                                                                                Case x2
                                                                                                    p7 = x3
                                                                                                    p8 = x4
                                                                                                    p9 = 1
                                                                                            End Select
                                                                                        End If

                                                                                        ' With duplicates, the first match decides. Example:
                                                                                        ' x2, x3, x4 = 10, 10, 12 and a15 = 10 stop at the
                                                                                        ' first block and give p7 = 10 and p8 = 12, so p7
                                                                                        ' then equals a15.
                                                                                        If p9 = 0 Then
                                                                                            Select Case a15
                                                                                                Case x3
                                                                                                    p7 = x2
                                                                                                    p8 = x4
                                                                                                    p9 = 1
                                                                                            End Select
                                                                                        End If

                                                                                        ' This block runs only when a15 differs from both x2
                                                                                        ' and x3, which, given the Case list above, means
                                                                                        ' a15 = x4. Example: x2, x3, x4 = 10, 11, 12 and a15
                                                                                        ' = 12 give p7 = 10 and p8 = 11.
                                                                                        If p9 = 0 Then
                                                                                            Select Case a15
                                                                                                Case x4
                                                                                                    p7 = x2
                                                                                                    p8 = x3
                                                                                                    p9 = 1
                                                                                            End Select
                                                                                        End If

                                                                                        ' At this point p9 is always 1, and Select Case True
                                                                                        ' always takes Case True, so this body always runs.
                                                                                        If p9 = 1 Then
                                                                                            ' From here, three pairing steps tie the remaining
                                                                                            ' rows back to earlier ones. In p2, the second
                                                                                            ' table-12 row must share a cell with s1 or s4 from
                                                                                            ' the table-31 row. In p3, its leftover cells must
                                                                                            ' meet _21 or _31 of the first table-15 row. In p5,
                                                                                            ' the second table-15 row must share a cell with p7
                                                                                            ' or p8 from the first table-12 row. Only rows that
                                                                                            ' pass all three reach the final tests on a45.
                                                                                            Select Case True
                                                                                                Case True
                                                                                                    ' Example chain: seed 50 with columns 2, 3 = 40, 41;
                                                                                                    ' table-31 row 50, 5, 6, 7, 44; first table-15 row
                                                                                                    ' 50, 20, 21, 33, with columns 6, 7 = 60, 61; first
                                                                                                    ' table-12 row 50, 10, 11, 12; second table-24 row
                                                                                                    ' 11, 70, 40, 42, giving p7, p8 = 10, 12; second
                                                                                                    ' table-12 row 70, 9, 7, 21; second table-15 row 6,
                                                                                                    ' 12, 30, 33, with columns 6, 7 = 60, 62. This gives
                                                                                                    ' s1, s4 = 5, 7; s7, s6 = 9, 21; s2, s3 = 20, 9; s8,
                                                                                                    ' s9 = 10, 30.
                                                                                                    For f As Integer = 0 To vNumPozicIgrok12 - 1
                                                                                                        Dim a22, a26, a32, a42, a52, a62 As Integer
                                                                                                        ' The second table-12 row is anchored at a10, column
                                                                                                        ' 1 of the second table-24 row. Its columns 1 to 3
                                                                                                        ' (a26, a32, a42) are matched against s1 and s4 in
                                                                                                        ' the p2 step.
                                                                                                        Select Case vPozicIgrok12(f, 0)
                                                                                                            ' Nothing compares f with d. When a10 equals a45,
                                                                                                            ' the same table-12 row that d picked can serve
                                                                                                            ' again as the second table-12 row.
                                                                                                            Case a10
                                                                                                                a22 = vPozicIgrok12(f, 0)
                                                                                                                a26 = vPozicIgrok12(f, 1)
                                                                                                                a32 = vPozicIgrok12(f, 2)
                                                                                                                a42 = vPozicIgrok12(f, 3)
                                                                                                                a52 = vPozicIgrok12(f, 4)
                                                                                                                a62 = vPozicIgrok12(f, 5)
                                                                                                                ' Columns 4 and 5 of the second table-12 row must
                                                                                                                ' pass before any table-15 row is tried.
                                                                                                                If Not f2.fAdvantage_loss(a52) And Not f2.fAdvantage_loss(a62) Then
                                                                                                                    ' For each second table-12 row that passes, all of
                                                                                                                    ' table 15 is scanned again from row 0. This is the
                                                                                                                    ' innermost loop, so the pairing steps below run
                                                                                                                    ' once for every row that reaches this point.
                                                                                                                    For g = 0 To vNumPozicIgrok15 - 1
                                                                                                                        Dim a7, a17, a27, a37, a41, a5 As Integer
                                                                                                                        ' The second table-15 row must start at one of k2,
                                                                                                                        ' k3, k4 from the table-31 row.
                                                                                                                        Select Case vPozicIgrok15(g, 0)
                                                                                                                            ' When a45 is among k2, k3, k4, the first table-15
                                                                                                                            ' row can be met again here. It is then always
                                                                                                                            ' skipped by the pair test on columns 6 and 7, since
                                                                                                                            ' those columns hold _41 and _51 in the same order.
                                                                                                                            Case k2, k3, k4
                                                                                                                                a7 = vPozicIgrok15(g, 0)
                                                                                                                                ' a17 and a27 (columns 1 and 2) are used only in the
                                                                                                                                ' p5 step. The one that does not match p7 or p8
                                                                                                                                ' becomes s9.
                                                                                                                                a17 = vPozicIgrok15(g, 1)
                                                                                                                                a27 = vPozicIgrok15(g, 2)
                                                                                                                                a37 = vPozicIgrok15(g, 6)
                                                                                                                                ' Example for the pair test below: with _41, _51 =
                                                                                                                                ' 60, 61, a row whose columns 6, 7 are 61, 60 is
                                                                                                                                ' skipped, while 60, 62 goes on to the next test.
                                                                                                                                a41 = vPozicIgrok15(g, 7)
                                                                                                                                ' a5 is the column-3 cell and must equal _61
                                                                                                                                ' exactly. A row with any other column-3 cell fails
                                                                                                                                ' the next test no matter how its other cells look.
                                                                                                                                a5 = vPozicIgrok15(g, 3)
                                                                                                                                ' The row is skipped when its columns 6 and 7 hold
                                                                                                                                ' the same two cells as _41 and _51 of the first
                                                                                                                                ' table-15 row, in either order.
                                                                                                                                If (a37 = _41 And a41 = _51) Or (a37 = _51 And a41 = _41) Then
                                                                                                                                Else
                                                                                                                                    ' Both table-15 rows must share the same column-3
                                                                                                                                    ' cell (a5 = _61). That cell must also be apart from
                                                                                                                                    ' a13, a23 and k5, and columns 6 and 7 of this row
                                                                                                                                    ' must pass fAdvantage_loss.
                                                                                                                                    If (a5 = _61) And (Not a5 = a13) And (Not (a5 = a23)) And Not (a5 = k5) And Not f2.fAdvantage_loss(a37) And Not f2.fAdvantage_loss(a41) Then
                                                                                                                                        ' p1 is reset to 0 each time this Dim runs, like p9,
                                                                                                                                        ' p2, p3 and p5. s1 and s4 become the two of k2, k3,
                                                                                                                                        ' k4 other than a7. Since a7 matched one of them in
                                                                                                                                        ' the Select above, p1 always ends as 1. Example:
                                                                                                                                        ' k2, k3, k4 = 5, 6, 7 and a7 = 6 gives s1 = 5 and
                                                                                                                                        ' s4 = 7.
                                                                                                                                        Dim p1 As Integer = 0
                                                                                                                                        ' s1 and s4 are assigned only in the p1 blocks just
                                                                                                                                        ' below, and one of those always fires, so the p2
                                                                                                                                        ' step never sees values from an earlier pass.
                                                                                                                                        Dim s1, s4 As Integer

                                                                                                                                        If p1 = 0 Then
                                                                                                                                            Select Case a7
                                                                                                                                                Case k2
                                                                                                                                                    s1 = k3
                                                                                                                                                    s4 = k4
                                                                                                                                                    p1 = 1
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If

                                                                                                                                        ' Example: k2, k3, k4 = 5, 5, 7 and a7 = 5 make the
                                                                                                                                        ' first block fire with s1 = 5 and s4 = 7, so this
                                                                                                                                        ' block and the next are skipped.
                                                                                                                                        If p1 = 0 Then
                                                                                                                                            Select Case a7
                                                                                                                                                Case k3
                                                                                                                                                    s1 = k2
                                                                                                                                                    s4 = k4
                                                                                                                                                    p1 = 1
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If

                                                                                                                                        ' This block is reached only when a7 equals neither
                                                                                                                                        ' k2 nor k3. By the Case list above, a7 = k4, so s1,
                                                                                                                                        ' s4 = k2, k3.
                                                                                                                                        If p1 = 0 Then
                                                                                                                                            Select Case a7
                                                                                                                                                Case k4
                                                                                                                                                    s1 = k2
                                                                                                                                                    s4 = k3
                                                                                                                                                    p1 = 1
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If

                                                                                                                                        ' p1 is always 1 here, and Select Case True always
                                                                                                                                        ' takes Case True, so this body always runs.
                                                                                                                                        If p1 = 1 Then
                                                                                                                                            Select Case True
                                                                                                                                                Case True
                                                                                                                                                    ' This looks for a cell of the second table-12 row
                                                                                                                                                    ' that equals s1 or s4, testing a26, then a32, then
                                                                                                                                                    ' a42. The first hit sets p2, and s7 and s6 become
                                                                                                                                                    ' the other two of a26, a32, a42 in column order.
                                                                                                                                                    ' Unlike p9 and p1, p2 can stay 0, and then this
                                                                                                                                                    ' table-15 row is dropped. Example: s1 = 5, s4 = 7
                                                                                                                                                    ' and a26, a32, a42 = 9, 7, 3 matches at a32 and
                                                                                                                                                    ' gives s7 = 9, s6 = 3.
                                                                                                                                                    Dim p2 As Integer = 0
                                                                                                                                                    ' s7 and s6 are set in the same block that sets p2
                                                                                                                                                    ' to 1 and are read only under p2 = 1. If no block
                                                                                                                                                    ' fires, their old values are never used.
                                                                                                                                                    Dim p4, s7, s6 As Integer
                                                                                                                                                    ' Six tests follow: a26, then a32, then a42, each
                                                                                                                                                    ' compared with s1 before s4. The first hit skips
                                                                                                                                                    ' all the rest.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a26
                                                                                                                                                            Case s1
                                                                                                                                                                p4 = s4
                                                                                                                                                                s7 = a32
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' This block can fire only when a26 = s4 and s4
                                                                                                                                                    ' differs from s1. If s1 and s4 were equal, the
                                                                                                                                                    ' block above would already have matched.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a26
                                                                                                                                                            Case s4
                                                                                                                                                                p4 = s1
                                                                                                                                                                s7 = a32
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' a32 is tried only after a26 matched neither s1 nor
                                                                                                                                                    ' s4. Example: s1, s4 = 5, 7 and a26, a32, a42 = 5,
                                                                                                                                                    ' 7, 3 stop at a26 and give s7 = 7 and s6 = 3, even
                                                                                                                                                    ' though a32 also matches.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a32
                                                                                                                                                            Case s1
                                                                                                                                                                p4 = s4
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a32
                                                                                                                                                            Case s4
                                                                                                                                                                p4 = s1
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' Reaching here means neither a26 nor a32 matched.
                                                                                                                                                    ' Example: s1, s4 = 5, 7 and a26, a32, a42 = 9, 8, 5
                                                                                                                                                    ' give s7 = 9 and s6 = 8.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a42
                                                                                                                                                            Case s1
                                                                                                                                                                p4 = s4
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a32
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' This is the last of the six tests. If a42 differs
                                                                                                                                                    ' from s4 as well, p2 stays 0.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a42
                                                                                                                                                            Case s4
                                                                                                                                                                p4 = s1
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a32
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' The body runs only when one of a26, a32, a42 met
                                                                                                                                                    ' s1 or s4. Otherwise control passes on to the next
                                                                                                                                                    ' g.
                                                                                                                                                    If p2 = 1 Then
                                                                                                                                                        ' The two cells of the second table-12 row left over
                                                                                                                                                        ' from the p2 match must pass fAdvantage_loss before
                                                                                                                                                        ' the p3 step.
                                                                                                                                                        If (Not f2.fAdvantage_loss(s7)) And (Not f2.fAdvantage_loss(s6)) Then
                                                                                                                                                            ' This looks for s7 or s6 equal to _21 or _31 of the
                                                                                                                                                            ' first table-15 row. The tests run in the order s7
                                                                                                                                                            ' = _21, s7 = _31, s6 = _21, s6 = _31, and the first
                                                                                                                                                            ' hit wins. s2 becomes the other of _21 and _31, and
                                                                                                                                                            ' s3 the other of s7 and s6. With no hit, p3 stays 0
                                                                                                                                                            ' and the row is dropped. Example: _21, _31 = 20, 21
                                                                                                                                                            ' and s7, s6 = 9, 21 matches at s6 = _31 and gives
                                                                                                                                                            ' s2 = 20, s3 = 9.
                                                                                                                                                            Dim p3 As Integer = 0
                                                                                                                                                            ' s2 and s3 are assigned only in the p3 blocks and
                                                                                                                                                            ' read only under p3 = 1, so a pass in which no
                                                                                                                                                            ' block fires leaves them unread.
                                                                                                                                                            Dim s2, s3 As Integer

                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s7
                                                                                                                                                                    Case _21
                                                                                                                                                                        s2 = _31
                                                                                                                                                                        s3 = s6
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            ' This block is reached only when s7 differs from
                                                                                                                                                            ' _21. If _21 and _31 are equal and s7 matches them,
                                                                                                                                                            ' the block above has already fired with s2 = _31.
                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s7
                                                                                                                                                                    Case _31
                                                                                                                                                                        s2 = _21
                                                                                                                                                                        s3 = s6
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            ' s6 is tried only when s7 matched neither _21 nor
                                                                                                                                                            ' _31, so a hit on s7 always takes priority.
                                                                                                                                                            ' Example: _21, _31 = 20, 21 and s7, s6 = 21, 20
                                                                                                                                                            ' stop at s7 = _31 and give s2 = 20 and s3 = 20.
                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s6
                                                                                                                                                                    Case _21
                                                                                                                                                                        s2 = _31
                                                                                                                                                                        s3 = s7
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            ' This is the last of the four tests. With no hit up
                                                                                                                                                            ' to here, p3 stays 0.
                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s6
                                                                                                                                                                    Case _31
                                                                                                                                                                        s2 = _21
                                                                                                                                                                        s3 = s7
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            ' When p3 is 0 this table-15 row is dropped, and the
                                                                                                                                                            ' g loop moves on.
                                                                                                                                                            If p3 = 1 Then
                                                                                                                                                                ' s2 and s3, the cells left over from the p3 match,
                                                                                                                                                                ' must pass fAdvantage_loss.
                                                                                                                                                                If (Not f2.fAdvantage_loss(s2)) And (Not f2.fAdvantage_loss(s3)) Then
                                                                                                                                                                    ' This ties the second table-15 row to the second
                                                                                                                                                                    ' table-24 row. One of a17 and a27 (columns 1 and 2)
                                                                                                                                                                    ' must equal p7 or p8. s8 becomes the other of p7
                                                                                                                                                                    ' and p8, and s9 the other of a17 and a27. The tests
                                                                                                                                                                    ' run a17 = p7, a17 = p8, a27 = p7, a27 = p8. With
                                                                                                                                                                    ' no hit, p5 stays 0 and the row is dropped.
                                                                                                                                                                    ' Example: p7, p8 = 10, 12 and a17, a27 = 12, 30
                                                                                                                                                                    ' gives s8 = 10, s9 = 30.
                                                                                                                                                                    Dim p5 As Integer = 0
                                                                                                                                                                    ' s8 and s9 are assigned only in the p5 blocks and
                                                                                                                                                                    ' read only under p5 = 1.
                                                                                                                                                                    Dim s8, s9 As Integer

                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        ' a17 is tried against p7 and then p8 before a27 is
                                                                                                                                                                        ' tried at all.
                                                                                                                                                                        Select Case a17
                                                                                                                                                                            Case p7
                                                                                                                                                                                s8 = p8
                                                                                                                                                                                s9 = a27
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    ' Example: p7, p8 = 10, 12 and a17, a27 = 12, 10
                                                                                                                                                                    ' miss the first block and stop here at a17 = p8,
                                                                                                                                                                    ' which gives s8 = 10 and s9 = 10.
                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        Select Case a17
                                                                                                                                                                            Case p8
                                                                                                                                                                                s8 = p7
                                                                                                                                                                                s9 = a27
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    ' a27 is tried only after a17 matched neither p7 nor
                                                                                                                                                                    ' p8. Example: p7, p8 = 10, 12 and a17, a27 = 30, 10
                                                                                                                                                                    ' give s8 = 12 and s9 = 30.
                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        Select Case a27
                                                                                                                                                                            Case p7
                                                                                                                                                                                s8 = p8
                                                                                                                                                                                s9 = a17
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    ' This is the last of the four tests. If a27 differs
                                                                                                                                                                    ' from p8 too, p5 stays 0.
                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        Select Case a27
                                                                                                                                                                            Case p8
                                                                                                                                                                                s8 = p7
                                                                                                                                                                                s9 = a17
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    ' p5 is 1 only when the second table-15 row shares a
                                                                                                                                                                    ' cell with p7 or p8. Otherwise this row is dropped,
                                                                                                                                                                    ' and the g loop goes on.
                                                                                                                                                                    If p5 = 1 Then
                                                                                                                                                                        ' These are the last per-cell tests; only after s8
                                                                                                                                                                        ' and s9 pass is the anchor itself checked.
                                                                                                                                                                        If (Not f2.fAdvantage_loss(s8)) And (Not f2.fAdvantage_loss(s9)) Then
                                                                                                                                                                            ' Or binds looser than And, so the Igrok test reads
                                                                                                                                                                            ' (Igrok = "+" And Not
                                                                                                                                                                            ' fCheck_DangerousCagesAtDagger(a45)) Or Igrok =
                                                                                                                                                                            ' "0". The dagger test decides only for "+"; any
                                                                                                                                                                            ' Igrok other than "+" or "0" fails.
                                                                                                                                                                            ' fCourseIsResolved_2 is asked with n, which is 2
                                                                                                                                                                            ' here. And and Or do not short-circuit, so every
                                                                                                                                                                            ' call in this condition runs even when the outcome
                                                                                                                                                                            ' is already fixed.
                                                                                                                                                                            If (f2.fCourseIsResolved_2(a45, n)) _
                                                                                                                                                                               And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(a45) Or Igrok = "0") Then
                                                                                                                                                                                ' The cell played is always the anchor a45 shared by
                                                                                                                                                                                ' the first rows of tables 31, 15 and 12, never one
                                                                                                                                                                                ' of the other cells tested on the way.
                                                                                                                                                                                vPozicIgrok = a45

                                                                                                                                                                                ' Exit Sub leaves all seven loops at once, so no
                                                                                                                                                                                ' later row is looked at after a move is found.
                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                ' In this method, vPozicIgrok is assigned only here
                                                                                                                                                                                ' and in the n = 1 branch, each time just before
                                                                                                                                                                                ' vFlag3 and Exit Sub. A call that finds no match
                                                                                                                                                                                ' therefore writes neither field.
                                                                                                                                                                                Exit Sub
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                ' The Select Case True above always takes Case True,
                                                                                                                                                ' so this Case Else is never taken.
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            ' A table-15 row whose column 0 is none of k2, k3,
                                                                                                                            ' k4 lands here, and the g loop goes on to its next
                                                                                                                            ' row.
                                                                                                                            Case Else
                                                                                                                        End Select
                                                                                                                    Next
                                                                                                                End If
                                                                                                            ' A table-12 row that does not start at a10 lands
                                                                                                            ' here, and the f loop moves to its next row.
                                                                                                            Case Else
                                                                                                        End Select
                                                                                                    Next
                                                                                            End Select
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            ' A table-24 row that does not start at x2, x3 or x4
                                                                            ' lands here, and the e loop goes on.
                                                                            Case Else
                                                                        End Select
                                                                    Next
                                                                End If
                                                            ' A table-12 row whose column 0 differs from a45
                                                            ' lands here, and the d loop tries the next one.
                                                            Case Else
                                                        End Select
                                                    Next
                                                Else
                                                End If
                                            ' A table-15 row whose column 0 differs from a45 lands
                                            ' here, and the c loop tries the next one.
                                            Case Else
                                        End Select
                                    Next
                                End If
                            Case Else
                        End Select
                    Next
                End If
            Next
        End If
        ' This test is also reached when the n = 2 branch ends without a match. n is still 2 then,
        ' so the test fails and the method ends without writing vPozicIgrok or vFlag3.
        If n = 1 Then
            ' This is the same search over the vPozicProtivnik* tables, with fAdvantage_prize_4Z
            ' in place of fAdvantage_loss for every per-cell test. The column layout and the
            ' pairing steps are the same. Only the tables, the per-cell test and the final
            ' fCourseIsResolved_2 check differ from the n = 2 branch.
            For a = 0 To vNumPozicProtivnik24 - 1
                ' vPozicProtivnik24 is read up to column 5, so it needs at least 6 columns. The e
                ' loop scans this same table a second time.
                Dim a12, a25, a36, a13, a23, a45 As Integer
                a12 = vPozicProtivnik24(a, 1)
                a25 = vPozicProtivnik24(a, 4)
                a36 = vPozicProtivnik24(a, 5)
                ' Example: with a13, a23 = 40, 41 in this table, a vPozicProtivnik31 row whose
                ' column 4 is 40 fails the k5 test below.
                a13 = vPozicProtivnik24(a, 2)
                a23 = vPozicProtivnik24(a, 3)
                a45 = vPozicProtivnik24(a, 0)
                ' All three cells must give False from fAdvantage_prize_4Z; one True rejects this
                ' seed row. All three calls run because And does not short-circuit.
                If Not f2.fAdvantage_prize_4Z(a12) And Not f2.fAdvantage_prize_4Z(a25) And Not f2.fAdvantage_prize_4Z(a36) Then '3 + 4 + Z
                    ' vPozicProtivnik31 is read up to column 4 and needs at least 5 columns. Only
                    ' rows whose column 0 equals a45 are used; the rest fall through to the Case
                    ' Else near the end of this loop.
                    For b = 0 To vNumPozicProtivnik31 - 1
                        Dim k1, k2, k3, k4, k5 As Integer
                        Select Case vPozicProtivnik31(b, 0)
                            Case a45
                                k1 = vPozicProtivnik31(b, 0)
                                k2 = vPozicProtivnik31(b, 1)
                                k3 = vPozicProtivnik31(b, 2)
                                k4 = vPozicProtivnik31(b, 3)
                                k5 = vPozicProtivnik31(b, 4)
                                ' One equal cell is enough to reject here. Unlike the pair test on
                                ' the second vPozicProtivnik24 row, k5 must differ from a13 and
                                ' from a23 separately.
                                If (Not k5 = a13) And (Not k5 = a23) Then
                                    ' vPozicProtivnik15 is read at columns 0 to 3, 6 and 7, so it
                                    ' needs at least 8 columns.
                                    For c = 0 To vNumPozicProtivnik15 - 1
                                        Dim _11, _21, _31, _41, _51, _61 As Integer
                                        Select Case vPozicProtivnik15(c, 0)
                                            Case a45
                                                _11 = vPozicProtivnik15(c, 0)
                                                _21 = vPozicProtivnik15(c, 1)
                                                _31 = vPozicProtivnik15(c, 2)
                                                _41 = vPozicProtivnik15(c, 6)
                                                _51 = vPozicProtivnik15(c, 7)
                                                _61 = vPozicProtivnik15(c, 3)
                                                ' Example: with a13, a23, k5 = 40, 41, 44, a row
                                                ' whose column 3 is 44 fails here, although all five
                                                ' parts of the condition still run, including both
                                                ' fAdvantage_prize_4Z calls.
                                                If (Not _61 = a13) And (Not _61 = a23) And (Not _61 = k5) And Not f2.fAdvantage_prize_4Z(_41) And Not f2.fAdvantage_prize_4Z(_51) Then
                                                    ' vPozicProtivnik12 needs at least 6 columns, since
                                                    ' column 5 is read.
                                                    For d = 0 To vNumPozicProtivnik12 - 1
                                                        Dim x1, x2, x3, x4, x5, x6 As Integer
                                                        Select Case vPozicProtivnik12(d, 0)
                                                            Case a45
                                                                x1 = vPozicProtivnik12(d, 0)
                                                                ' x2, x3 and x4 admit the second vPozicProtivnik24
                                                                ' row in the e loop. The two of them not used as its
                                                                ' start later become p7 and p8.
                                                                x2 = vPozicProtivnik12(d, 1)
                                                                x3 = vPozicProtivnik12(d, 2)
                                                                x4 = vPozicProtivnik12(d, 3)
                                                                x5 = vPozicProtivnik12(d, 4)
                                                                x6 = vPozicProtivnik12(d, 5)
                                                                ' x5 and x6 must both give False from
                                                                ' fAdvantage_prize_4Z before vPozicProtivnik24 is
                                                                ' scanned again.
                                                                If Not f2.fAdvantage_prize_4Z(x5) And Not f2.fAdvantage_prize_4Z(x6) Then
                                                                    ' The seed row can be met again here when a45 is
                                                                    ' among x2, x3, x4. The pair test below then always
                                                                    ' skips it, since its columns 2 and 3 are a13 and
                                                                    ' a23 in the same order.
                                                                    For e = 0 To vNumPozicProtivnik24 - 1
                                                                        Dim a10, a2, a3, a11, a14, a15 As Integer
                                                                        Select Case vPozicProtivnik24(e, 0)
                                                                            ' Example: x2, x3, x4 = 10, 11, 12 admits only rows
                                                                            ' of vPozicProtivnik24 that start at 10, 11 or 12.
                                                                            Case x2, x3, x4
                                                                                ' a10 (column 1) is not tested; it anchors the
                                                                                ' second vPozicProtivnik12 row in the f loop.
                                                                                a10 = vPozicProtivnik24(e, 1)
                                                                                a2 = vPozicProtivnik24(e, 4)
                                                                                a3 = vPozicProtivnik24(e, 5)
                                                                                a11 = vPozicProtivnik24(e, 2)
                                                                                a14 = vPozicProtivnik24(e, 3)
                                                                                a15 = vPozicProtivnik24(e, 0)
                                                                                ' As in the n = 2 branch, And binds tighter than Or.
                                                                                ' The row is skipped when columns 2 and 3 repeat a13
                                                                                ' and a23 in either order.
                                                                                If (a11 = a13) And (a14 = a23) Or (a11 = a23) And (a14 = a13) Then

                                                                                Else
                                                                                    ' k5 must be absent from both column 2 and column 3
                                                                                    ' of this row, and columns 4 and 5 must both give
                                                                                    ' False from fAdvantage_prize_4Z.
                                                                                    If (Not a11 = k5) And (Not a14 = k5) And Not f2.fAdvantage_prize_4Z(a2) And Not f2.fAdvantage_prize_4Z(a3) Then
                                                                                        ' The "= 0" initializer resets p9 on every pass;
                                                                                        ' without it the value from an earlier row would
                                                                                        ' carry over.
                                                                                        Dim p9 As Integer = 0
                                                                                        Dim p7, p8 As Integer
                                                                                        ' p7 and p8 become the two of x2, x3, x4 other than
                                                                                        ' a15, and p9 always ends as 1 here.
                                                                                        If p9 = 0 Then
                                                                                            ' a15 is compared with x2, x3, x4 in that order, and
                                                                                            ' the first equal one decides p7 and p8. Example:
                                                                                            ' x2, x3, x4 = 10, 11, 12 and a15 = 10 give p7 = 11
                                                                                            ' and p8 = 12.
                                                                                            Select Case a15
                                                                                                Case x2
                                                                                                    p7 = x3
                                                                                                    p8 = x4
                                                                                                    p9 = 1
                                                                                            End Select
                                                                                        End If

                                                                                        ' Example: with the same x2, x3, x4 = 10, 11, 12,
                                                                                        ' a15 = 11 gives p7 = 10 and p8 = 12.
                                                                                        If p9 = 0 Then
                                                                                            Select Case a15
                                                                                                Case x3
                                                                                                    p7 = x2
                                                                                                    p8 = x4
                                                                                                    p9 = 1
                                                                                            End Select
                                                                                        End If

                                                                                        ' This block is reached only when a15 matched
                                                                                        ' neither x2 nor x3, so here a15 = x4.
                                                                                        If p9 = 0 Then
                                                                                            Select Case a15
                                                                                                Case x4
                                                                                                    p7 = x2
                                                                                                    p8 = x3
                                                                                                    p9 = 1
                                                                                            End Select
                                                                                        End If

                                                                                        ' As in the n = 2 branch, p9 is always 1 here, and
                                                                                        ' Select Case True always takes Case True.
                                                                                        If p9 = 1 Then
                                                                                            Select Case True
                                                                                                Case True
                                                                                                    ' The second vPozicProtivnik12 row is anchored at
                                                                                                    ' a10. Nothing compares f with d, so the first
                                                                                                    ' vPozicProtivnik12 row can serve again when a10
                                                                                                    ' equals a45.
                                                                                                    For f As Integer = 0 To vNumPozicProtivnik12 - 1
                                                                                                        Dim a22, a26, a32, a42, a52, a62 As Integer
                                                                                                        Select Case vPozicProtivnik12(f, 0)
                                                                                                            Case a10
                                                                                                                a22 = vPozicProtivnik12(f, 0)
                                                                                                                a26 = vPozicProtivnik12(f, 1)
                                                                                                                a32 = vPozicProtivnik12(f, 2)
                                                                                                                a42 = vPozicProtivnik12(f, 3)
                                                                                                                a52 = vPozicProtivnik12(f, 4)
                                                                                                                a62 = vPozicProtivnik12(f, 5)
                                                                                                                ' a52 and a62 (columns 4 and 5) must both give False
                                                                                                                ' from fAdvantage_prize_4Z before vPozicProtivnik15
                                                                                                                ' is scanned a second time.
                                                                                                                If Not f2.fAdvantage_prize_4Z(a52) And Not f2.fAdvantage_prize_4Z(a62) Then
                                                                                                                    For g = 0 To vNumPozicProtivnik15 - 1
                                                                                                                        Dim a7, a17, a27, a37, a41, a5 As Integer
                                                                                                                        Select Case vPozicProtivnik15(g, 0)
                                                                                                                            ' When a45 is among k2, k3, k4, the first
                                                                                                                            ' vPozicProtivnik15 row can come back here. It is
                                                                                                                            ' then always skipped by the pair test on columns 6
                                                                                                                            ' and 7.
                                                                                                                            Case k2, k3, k4
                                                                                                                                a7 = vPozicProtivnik15(g, 0)
                                                                                                                                a17 = vPozicProtivnik15(g, 1)
                                                                                                                                a27 = vPozicProtivnik15(g, 2)
                                                                                                                                a37 = vPozicProtivnik15(g, 6)
                                                                                                                                a41 = vPozicProtivnik15(g, 7)
                                                                                                                                a5 = vPozicProtivnik15(g, 3)
                                                                                                                                ' Example: _41, _51 = 60, 61 and a37, a41 = 61, 60
                                                                                                                                ' skip the row, while 60, 62 goes on to the shared
                                                                                                                                ' column-3 test.
                                                                                                                                If (a37 = _41 And a41 = _51) Or (a37 = _51 And a41 = _41) Then
                                                                                                                                Else
                                                                                                                                    ' The shared column-3 cell rule is the same as in
                                                                                                                                    ' the n = 2 branch, with fAdvantage_prize_4Z testing
                                                                                                                                    ' columns 6 and 7.
                                                                                                                                    If (a5 = _61) And (Not a5 = a13) And (Not (a5 = a23)) And Not (a5 = k5) And Not f2.fAdvantage_prize_4Z(a37) And Not f2.fAdvantage_prize_4Z(a41) Then
                                                                                                                                        ' p1 always ends as 1 below, because a7 matched one
                                                                                                                                        ' of k2, k3, k4 in the Case list. s1 and s4 become
                                                                                                                                        ' the other two.
                                                                                                                                        Dim p1 As Integer = 0
                                                                                                                                        Dim s1, s4 As Integer

                                                                                                                                        ' Example: k2, k3, k4 = 5, 6, 7 and a7 = 5 give s1 =
                                                                                                                                        ' 6 and s4 = 7.
                                                                                                                                        If p1 = 0 Then
                                                                                                                                            Select Case a7
                                                                                                                                                Case k2
                                                                                                                                                    s1 = k3
                                                                                                                                                    s4 = k4
                                                                                                                                                    p1 = 1
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If

                                                                                                                                        ' Example: with k2, k3, k4 = 5, 6, 7, a7 = 6 gives
                                                                                                                                        ' s1 = 5 and s4 = 7.
                                                                                                                                        If p1 = 0 Then
                                                                                                                                            Select Case a7
                                                                                                                                                Case k3
                                                                                                                                                    s1 = k2
                                                                                                                                                    s4 = k4
                                                                                                                                                    p1 = 1
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If

                                                                                                                                        ' This block is reached only when a7 is neither k2
                                                                                                                                        ' nor k3, so a7 = k4 and s1, s4 = k2, k3.
                                                                                                                                        If p1 = 0 Then
                                                                                                                                            Select Case a7
                                                                                                                                                Case k4
                                                                                                                                                    s1 = k2
                                                                                                                                                    s4 = k3
                                                                                                                                                    p1 = 1
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If

                                                                                                                                        ' p1 is always 1 here, so the Select Case True body
                                                                                                                                        ' below always runs.
                                                                                                                                        If p1 = 1 Then
                                                                                                                                            Select Case True
                                                                                                                                                Case True
                                                                                                                                                    ' If none of a26, a32, a42 equals s1 or s4, p2 stays
                                                                                                                                                    ' 0 and this table-15 row is dropped.
                                                                                                                                                    Dim p2 As Integer = 0
                                                                                                                                                    ' s7 and s6 are set together with p2 and read only
                                                                                                                                                    ' under p2 = 1.
                                                                                                                                                    Dim p4, s7, s6 As Integer
                                                                                                                                                    ' The tests take a26, then a32, then a42, each
                                                                                                                                                    ' compared with s1 before s4, and the first hit
                                                                                                                                                    ' wins. Example: s1, s4 = 5, 7 and a26, a32, a42 =
                                                                                                                                                    ' 7, 9, 3 match at a26 = s4 and give s7 = 9 and s6 =
                                                                                                                                                    ' 3.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a26
                                                                                                                                                            Case s1
                                                                                                                                                                p4 = s4
                                                                                                                                                                s7 = a32
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a26
                                                                                                                                                            Case s4
                                                                                                                                                                p4 = s1
                                                                                                                                                                s7 = a32
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' a32 is tried only after a26 matched neither s1 nor
                                                                                                                                                    ' s4. Example: a26, a32, a42 = 9, 5, 3 with s1, s4 =
                                                                                                                                                    ' 5, 7 give s7 = 9 and s6 = 3.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a32
                                                                                                                                                            Case s1
                                                                                                                                                                p4 = s4
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a32
                                                                                                                                                            Case s4
                                                                                                                                                                p4 = s1
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a42
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' a42 is the last candidate. Example: a26, a32, a42
                                                                                                                                                    ' = 9, 8, 5 with s1, s4 = 5, 7 give s7 = 9 and s6 =
                                                                                                                                                    ' 8.
                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a42
                                                                                                                                                            Case s1
                                                                                                                                                                p4 = s4
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a32
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    If p2 = 0 Then
                                                                                                                                                        Select Case a42
                                                                                                                                                            Case s4
                                                                                                                                                                p4 = s1
                                                                                                                                                                s7 = a26
                                                                                                                                                                s6 = a32
                                                                                                                                                                p2 = 1
                                                                                                                                                            Case Else
                                                                                                                                                        End Select
                                                                                                                                                    End If

                                                                                                                                                    ' When p2 is 0 this vPozicProtivnik15 row is
                                                                                                                                                    ' dropped, and the g loop moves on.
                                                                                                                                                    If p2 = 1 Then
                                                                                                                                                        ' s7 and s6, the two cells of the second
                                                                                                                                                        ' vPozicProtivnik12 row not matched in the p2 step,
                                                                                                                                                        ' must both give False from fAdvantage_prize_4Z.
                                                                                                                                                        If (Not f2.fAdvantage_prize_4Z(s7)) And (Not f2.fAdvantage_prize_4Z(s6)) Then
                                                                                                                                                            ' If neither s7 nor s6 equals _21 or _31, p3 stays 0
                                                                                                                                                            ' and the row is dropped.
                                                                                                                                                            Dim p3 As Integer = 0
                                                                                                                                                            Dim s2, s3 As Integer

                                                                                                                                                            ' Example: _21, _31 = 20, 21 and s7, s6 = 20, 9
                                                                                                                                                            ' match here and give s2 = 21 and s3 = 9.
                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s7
                                                                                                                                                                    Case _21
                                                                                                                                                                        s2 = _31
                                                                                                                                                                        s3 = s6
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s7
                                                                                                                                                                    Case _31
                                                                                                                                                                        s2 = _21
                                                                                                                                                                        s3 = s6
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            ' s6 is tried only when s7 matched neither _21 nor
                                                                                                                                                            ' _31, so a hit on s7 always takes priority.
                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s6
                                                                                                                                                                    Case _21
                                                                                                                                                                        s2 = _31
                                                                                                                                                                        s3 = s7
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            If p3 = 0 Then
                                                                                                                                                                Select Case s6
                                                                                                                                                                    Case _31
                                                                                                                                                                        s2 = _21
                                                                                                                                                                        s3 = s7
                                                                                                                                                                        p3 = 1
                                                                                                                                                                    Case Else
                                                                                                                                                                End Select
                                                                                                                                                            End If

                                                                                                                                                            ' When p3 is 0 this row is dropped, and the g loop
                                                                                                                                                            ' moves on.
                                                                                                                                                            If p3 = 1 Then
                                                                                                                                                                ' s2 and s3, the cells left over from the p3 match,
                                                                                                                                                                ' must both give False from fAdvantage_prize_4Z.
                                                                                                                                                                If (Not f2.fAdvantage_prize_4Z(s2)) And (Not f2.fAdvantage_prize_4Z(s3)) Then
                                                                                                                                                                    ' If neither a17 nor a27 equals p7 or p8, p5 stays 0
                                                                                                                                                                    ' and the row is dropped.
                                                                                                                                                                    Dim p5 As Integer = 0
                                                                                                                                                                    Dim s8, s9 As Integer

                                                                                                                                                                    ' a17 is tried against p7 and then p8 before a27 is
                                                                                                                                                                    ' tried. Example: p7, p8 = 10, 12 and a17, a27 = 10,
                                                                                                                                                                    ' 30 give s8 = 12 and s9 = 30.
                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        Select Case a17
                                                                                                                                                                            Case p7
                                                                                                                                                                                s8 = p8
                                                                                                                                                                                s9 = a27
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        Select Case a17
                                                                                                                                                                            Case p8
                                                                                                                                                                                s8 = p7
                                                                                                                                                                                s9 = a27
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    ' Example: p7, p8 = 10, 12 and a17, a27 = 30, 10
                                                                                                                                                                    ' miss both a17 tests and match here, giving s8 = 12
                                                                                                                                                                    ' and s9 = 30.
                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        Select Case a27
                                                                                                                                                                            Case p7
                                                                                                                                                                                s8 = p8
                                                                                                                                                                                s9 = a17
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    If p5 = 0 Then
                                                                                                                                                                        Select Case a27
                                                                                                                                                                            Case p8
                                                                                                                                                                                s8 = p7
                                                                                                                                                                                s9 = a17
                                                                                                                                                                                p5 = 1
                                                                                                                                                                            Case Else
                                                                                                                                                                        End Select
                                                                                                                                                                    End If

                                                                                                                                                                    ' p5 is 1 only when the second vPozicProtivnik15 row
                                                                                                                                                                    ' shares a cell with p7 or p8. Otherwise the row is
                                                                                                                                                                    ' dropped.
                                                                                                                                                                    If p5 = 1 Then
                                                                                                                                                                        ' These are the last per-cell tests of this branch.
                                                                                                                                                                        ' Only after s8 and s9 pass is the anchor a45 put to
                                                                                                                                                                        ' fCourseIsResolved_2 and the Igrok test.
                                                                                                                                                                        If (Not f2.fAdvantage_prize_4Z(s8)) And (Not f2.fAdvantage_prize_4Z(s9)) Then
                                                                                                                                                                            ' Here the anchor must pass fCourseIsResolved_2 with
                                                                                                                                                                            ' both 1 (n) and 2, while the n = 2 branch asks only
                                                                                                                                                                            ' with 2. The result still goes into vPozicIgrok, as
                                                                                                                                                                            ' it does in the n = 2 branch.
                                                                                                                                                                            If (f2.fCourseIsResolved_2(a45, n) And f2.fCourseIsResolved_2(a45, 2)) _
                                                                                                                                                                               And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(a45) Or Igrok = "0") Then
                                                                                                                                                                                ' Both branches write vPozicIgrok and set vFlag3 to
                                                                                                                                                                                ' 1 in the same way. These two fields alone do not
                                                                                                                                                                                ' show which branch found the move; only the n the
                                                                                                                                                                                ' caller passed does.
                                                                                                                                                                                vPozicIgrok = a45

                                                                                                                                                                                ' Exit Sub leaves all loops, so the first row order
                                                                                                                                                                                ' match decides the move.
                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                ' Nothing follows this If in the method, so leaving
                                                                                                                                                                                ' here and falling out at End Sub differ only in
                                                                                                                                                                                ' which loops are abandoned.
                                                                                                                                                                                Exit Sub
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                ' The Select Case True above always takes Case True,
                                                                                                                                                ' so this Case Else is never taken.
                                                                                                                                                Case Else
                                                                                                                                            End Select
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            ' A vPozicProtivnik15 row whose column 0 is none of
                                                                                                                            ' k2, k3, k4 lands here and is skipped.
                                                                                                                            Case Else
                                                                                                                        End Select
                                                                                                                    Next
                                                                                                                End If
                                                                                                            ' A vPozicProtivnik12 row that does not start at a10
                                                                                                            ' lands here, and the f loop moves on.
                                                                                                            Case Else
                                                                                                        End Select
                                                                                                    Next
                                                                                            End Select
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            ' A vPozicProtivnik24 row that does not start at x2,
                                                                            ' x3 or x4 lands here, and the e loop moves on.
                                                                            Case Else
                                                                        End Select
                                                                    Next
                                                                End If
                                                            ' A vPozicProtivnik12 row whose column 0 differs
                                                            ' from a45 lands here, and the d loop moves on.
                                                            Case Else
                                                        End Select
                                                    Next
                                                Else
                                                End If
                                            ' A vPozicProtivnik15 row whose column 0 differs from
                                            ' a45 lands here, and the c loop moves on.
                                            Case Else
                                        End Select
                                    Next
                                End If
                            ' A vPozicProtivnik31 row whose column 0 differs from a45 lands here,
                            ' and the b loop moves on.
                            Case Else
                        End Select
                    Next
                End If
            Next
        End If
    End Sub
End Class
