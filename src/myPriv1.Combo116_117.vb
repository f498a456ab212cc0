Partial Public Class myPriv1

    ''' <summary>
    ''' fCombo117 searches for a chain of rows. It starts with a table-20 row, then a table-24 row
    ''' with the same key whose columns 2 and 3 come from table-20 columns 3, 4 and 5. Next is a
    ''' table-15 row keyed on table-24 column 1, then a table-27 row keyed on table-15 column 1 or
    ''' 2. Last is a second table-24 row keyed on table-27 column 1 or 2. Every derived square is
    ''' screened through f2. The first chain that passes sets vPozicIgrok and vFlag3 = 1; if none
    ''' passes, both are left unchanged.
    ''' </summary>
    Private Sub fCombo117(ByVal n As Integer)
        ' vNewPozic, vNewPozic2 and vNewPozic3 hold the partner squares found at the three Flag
        ' steps. None of them is stored: the square written to vPozicIgrok is always rPozic101.
        Dim vNewPozic As Integer
        Dim vNewPozic2 As Integer
        Dim vNewPozic3 As Integer
        ' The rPozic locals hold copies of cells from the current row of each table being scanned.
        ' As non-Static locals they start at 0 on every call. A value written in an outer loop
        ' stays in place while the inner loops run, which is how an inner test can compare against
        ' a column read several levels up.
        Dim rPozic101 As Integer
        Dim rPozic102 As Integer
        Dim rPozic103 As Integer
        Dim rPozic104 As Integer
        Dim rPozic105 As Integer
        Dim rPozic106 As Integer
        Dim rPozic107 As Integer
        Dim rPozic201 As Integer
        Dim rPozic202 As Integer
        Dim rPozic203 As Integer
        Dim rPozic204 As Integer
        Dim rPozic205 As Integer
        Dim rPozic301 As Integer
        Dim rPozic302 As Integer
        Dim rPozic303 As Integer
        Dim rPozic304 As Integer
        Dim rPozic401 As Integer
        Dim rPozic402 As Integer
        Dim rPozic403 As Integer
        Dim rPozic404 As Integer
        Dim rPozic405 As Integer
        Dim rPozic406 As Integer
        Dim rPozic501 As Integer
        Dim rPozic502 As Integer
        Dim rPozic503 As Integer
        Dim rPozic504 As Integer
        Dim rPozic505 As Integer
        Dim rPozic506 As Integer
        Dim rPozic507 As Integer

        ' Table 24 is scanned twice, and the second scan is nested inside the first, so each scan
        ' needs its own index (i24a8 and i24k8). With one shared index the inner scan would move
        ' the outer scan's position.
        Dim i20 As Integer
        Dim i15a As Integer
        Dim i27a8 As Integer
        Dim i24a8 As Integer
        Dim i24k8 As Integer

        ' Flag1, Flag2 and Flag3 each record whether one step found its partner square, with 1
        ' meaning found and 0 meaning not found.
        Dim Flag1 As Integer
        Dim Flag2 As Integer
        Dim Flag3 As Integer

        ' n = 2 scans the Igrok tables and screens with fAdvantage_loss. n = 1 scans the Protivnik
        ' tables and screens with fAdvantage_prize_4Z. Any other value of n does nothing. Both
        ' branches write the result to vPozicIgrok.
        If n = 2 Then
            ' A count of zero makes the loop run 0 To -1, so no rows are read and nothing is set.
            ' Each count must not exceed the first dimension of its table. Column indices read
            ' reach 5 in tables 20 and 24, 7 in table 15 and 4 in table 27, so narrower tables
            ' throw IndexOutOfRangeException.
            For i20 = 0 To vNumPozicIgrok20 - 1
                ' Columns 0, 1, 3, 4 and 5 of the table-20 row are copied. Column 0 links to table
                ' 24 and is also the square stored on success. Column 1 goes to the first screen,
                ' and columns 3 to 5 are the three values the table-24 pair is matched against.
                rPozic101 = vPozicIgrok20(i20, 0)
                rPozic102 = vPozicIgrok20(i20, 1)
                rPozic104 = vPozicIgrok20(i20, 3)
                rPozic201 = vPozicIgrok20(i20, 4)
                rPozic301 = vPozicIgrok20(i20, 5)
                ' A table-20 row whose column 1 is flagged is dropped before any of the nested
                ' scans run.
                If Not (f2.fAdvantage_loss(rPozic102)) Then
                    ' Every row of table 24 is walked for each table-20 row that survives the
                    ' screen. In the worst case the work grows with the product of the counts of
                    ' all five nested loops.
                    For i24a8 = 0 To vNumPozicIgrok24 - 1
                        ' Only rows whose column 0 equals the table-20 key go further. A table-24
                        ' row can match several table-20 rows and is then revisited each time.
                        rPozic103 = vPozicIgrok24(i24a8, 0)
                        If rPozic103 = rPozic101 Then
                            ' From the matched table-24 row: column 1 keys the table-15 scan,
                            ' columns 2 and 3 are the pair tested below, and columns 4 and 5 are
                            ' kept for the vNewPozic3 step at the deepest level.
                            rPozic105 = vPozicIgrok24(i24a8, 1)
                            rPozic202 = vPozicIgrok24(i24a8, 4)
                            rPozic302 = vPozicIgrok24(i24a8, 5)
                            rPozic204 = vPozicIgrok24(i24a8, 2)
                            rPozic401 = vPozicIgrok24(i24a8, 3)
                            rPozic505 = vPozicIgrok24(i24a8, 0)
                            ' The six clauses accept the row when its columns 2 and 3 are two of
                            ' {rPozic104, rPozic201, rPozic301}, in either order. Example: with
                            ' 104 = 7, 201 = 9 and 301 = 15, a row holding 15 and 7 passes, but 7
                            ' and 7 fails unless two of the three values are equal.
                            If (rPozic204 = rPozic104 And rPozic401 = rPozic201) Or _
                               (rPozic204 = rPozic201 And rPozic401 = rPozic104) Or _
                               (rPozic204 = rPozic104 And rPozic401 = rPozic301) Or _
                               (rPozic204 = rPozic301 And rPozic401 = rPozic104) Or _
                               (rPozic204 = rPozic201 And rPozic401 = rPozic301) Or _
                               (rPozic204 = rPozic301 And rPozic401 = rPozic201) Then
                                ' This scan looks for table-15 rows whose column 0 equals table-24
                                ' column 1 (rPozic105). Several rows may match, and each is tried
                                ' in row order.
                                For i15a = 0 To vNumPozicIgrok15 - 1
                                    rPozic103 = vPozicIgrok15(i15a, 0)
                                    If rPozic103 = rPozic105 Then
                                        rPozic106 = vPozicIgrok15(i15a, 0)
                                        ' Columns 1 and 2 are the two squares, one of which must
                                        ' be the table-27 key. Column 3 becomes rPozic404, and
                                        ' columns 6 and 7 are screened.
                                        rPozic203 = vPozicIgrok15(i15a, 1)
                                        rPozic303 = vPozicIgrok15(i15a, 2)
                                        rPozic402 = vPozicIgrok15(i15a, 6)
                                        rPozic502 = vPozicIgrok15(i15a, 7)
                                        ' Example: with table-20 values 4, 9 and 13 and a table-24
                                        ' pair of 9 and 13, a column 3 of 9 or 13 passes the next
                                        ' test. A column 3 of 4 fails, because 4 is not in the
                                        ' pair.
                                        rPozic404 = vPozicIgrok15(i15a, 3)
                                        ' rPozic404 (table-15 column 3) must be one of the three
                                        ' table-20 values and also one of the two values just
                                        ' matched in table 24. Columns 6 and 7 of the row must not
                                        ' be flagged by fAdvantage_loss.
                                        If (rPozic404 = rPozic104 Or rPozic404 = rPozic201 Or rPozic404 = rPozic301) And _
                                           (rPozic404 = rPozic204 Or rPozic404 = rPozic401) And _
                                           Not (f2.fAdvantage_loss(rPozic402)) And _
                                           Not (f2.fAdvantage_loss(rPozic502)) Then
                                            ' Table 27 is scanned only for table-15 rows that
                                            ' passed. A row qualifies when its key equals table-15
                                            ' column 1 or column 2, so one table-27 row can pair
                                            ' with either side.
                                            For i27a8 = 0 To vNumPozicIgrok27 - 1
                                                ' rPozic103 is a shared scratch key: each nested
                                                ' loop overwrites it with column 0 of its current
                                                ' row. The Flag1 tests below therefore see this
                                                ' table-27 key, not the table-15 key read earlier.
                                                ' Moving a test outside its own loop would make it
                                                ' read a stale key.
                                                rPozic103 = vPozicIgrok27(i27a8, 0)
                                                ' Example: table-15 columns 1 and 2 hold 6 and 18.
                                                ' Table-27 rows keyed 6 or 18 pass, and any other
                                                ' key is skipped.
                                                If rPozic103 = rPozic203 Or rPozic103 = rPozic303 Then
                                                    ' rPozic107 keeps the table-27 key because rPozic103
                                                    ' is overwritten by the second table-24 scan. The
                                                    ' Flag3 step compares against rPozic107, not
                                                    ' rPozic103.
                                                    rPozic107 = vPozicIgrok27(i27a8, 0)
                                                    ' Table-27 columns 1 and 2 key the second table-24
                                                    ' scan. Columns 3 and 4 form a pair that must not
                                                    ' repeat the first table-24 pair and must avoid
                                                    ' rPozic404.
                                                    rPozic205 = vPozicIgrok27(i27a8, 1)
                                                    rPozic304 = vPozicIgrok27(i27a8, 2)
                                                    rPozic403 = vPozicIgrok27(i27a8, 3)
                                                    rPozic503 = vPozicIgrok27(i27a8, 4)
                                                    ' The Then part is empty on purpose. A table-27 row
                                                    ' whose columns 3 and 4 repeat the first table-24
                                                    ' pair, in either order, is skipped, and all further
                                                    ' work sits in the Else.
                                                    If (rPozic403 = rPozic204 And rPozic503 = rPozic401) Or _
                                                       (rPozic403 = rPozic401 And rPozic503 = rPozic204) Then
                                                    Else
                                                        ' Neither column 3 nor column 4 of the table-27 row
                                                        ' may equal rPozic404.
                                                        If (Not (rPozic403 = rPozic404) And Not (rPozic503 = rPozic404)) Then
                                                            ' Flag1 picks the partner square. The key matched
                                                            ' table-15 column 1 or column 2, and vNewPozic
                                                            ' becomes the other one. Example: columns 1 and 2
                                                            ' hold 12 and 30, key 30 gives vNewPozic = 12. If
                                                            ' both columns are equal the first test wins, with
                                                            ' the same value. Flag1 is reset for every
                                                            ' candidate, so an earlier row's result cannot carry
                                                            ' over.
                                                            Flag1 = 0
                                                            If Flag1 = 0 Then
                                                                If rPozic103 = rPozic203 Then
                                                                    vNewPozic = rPozic303
                                                                    Flag1 = 1
                                                                End If
                                                            End If
                                                            If Flag1 = 0 Then
                                                                If rPozic103 = rPozic303 Then
                                                                    vNewPozic = rPozic203
                                                                    Flag1 = 1
                                                                End If
                                                            End If
                                                            ' This test always passes. The table-27 row was
                                                            ' accepted only because rPozic103 equalled table-15
                                                            ' column 1 or 2, and rPozic103 does not change
                                                            ' between that test and the Flag1 steps, so one of
                                                            ' the two assignments always runs.
                                                            If Flag1 = 1 Then
                                                                ' The first derived square must also not be flagged
                                                                ' before the second table-24 scan starts.
                                                                If Not (f2.fAdvantage_loss(vNewPozic)) Then
                                                                    ' This scan restarts from row 0 for each table-27
                                                                    ' candidate. When a key coincides with rPozic101 it
                                                                    ' can reach the same row as the first scan; that
                                                                    ' row's columns 2 and 3 equal rPozic204 and
                                                                    ' rPozic401, so the skip test below always drops it.
                                                                    For i24k8 = 0 To vNumPozicIgrok24 - 1
                                                                        rPozic103 = vPozicIgrok24(i24k8, 0)
                                                                        ' This second scan of table 24 is keyed on table-27
                                                                        ' column 1 or 2, not on rPozic101. rPozic103 now
                                                                        ' holds the table-24 key, and the Flag2 tests below
                                                                        ' rely on that.
                                                                        If rPozic103 = rPozic205 Or rPozic103 = rPozic304 Then
                                                                            ' Columns 1, 4 and 5 of this second table-24 row are
                                                                            ' screened, and columns 2 and 3 form the pair
                                                                            ' compared against the two earlier pairs. Column 0
                                                                            ' stays in rPozic103 as the key used by the Flag2
                                                                            ' step.
                                                                            rPozic405 = vPozicIgrok24(i24k8, 1)
                                                                            rPozic406 = vPozicIgrok24(i24k8, 4)
                                                                            rPozic504 = vPozicIgrok24(i24k8, 5)
                                                                            rPozic501 = vPozicIgrok24(i24k8, 2)
                                                                            rPozic506 = vPozicIgrok24(i24k8, 3)
                                                                            rPozic507 = vPozicIgrok24(i24k8, 0)
                                                                            ' The Then part is empty on purpose. The row is
                                                                            ' skipped when its columns 2 and 3 repeat either the
                                                                            ' first table-24 pair or the table-27 pair, in
                                                                            ' either order.
                                                                            If (rPozic501 = rPozic204 And rPozic506 = rPozic401) Or _
                                                                               (rPozic501 = rPozic401 And rPozic506 = rPozic204) Or _
                                                                               (rPozic501 = rPozic403 And rPozic506 = rPozic503) Or _
                                                                               (rPozic501 = rPozic503 And rPozic506 = rPozic403) Or _
                                                                               (rPozic501 = rPozic403 And rPozic506 = rPozic503) Or _
                                                                               (rPozic501 = rPozic503 And rPozic506 = rPozic403) Then
                                                                            Else
                                                                                ' Each of the three fAdvantage_loss calls runs for
                                                                                ' every row that reaches this test, even when an
                                                                                ' earlier one already returned True.
                                                                                If Not (f2.fAdvantage_loss(rPozic405)) And _
                                                                                   Not (f2.fAdvantage_loss(rPozic406)) And _
                                                                                   Not (f2.fAdvantage_loss(rPozic504)) Then
                                                                                    ' This uses the same partner rule as Flag1.
                                                                                    ' vNewPozic2 is whichever of table-27 columns 1 and
                                                                                    ' 2 the table-24 key did not match.
                                                                                    Flag2 = 0
                                                                                    ' Example: table-27 columns 1 and 2 hold 14 and 22,
                                                                                    ' and the second table-24 key is 22. The first test
                                                                                    ' fails, so vNewPozic2 = 14.
                                                                                    If Flag2 = 0 Then
                                                                                        If rPozic103 = rPozic205 Then
                                                                                            vNewPozic2 = rPozic304
                                                                                            Flag2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If Flag2 = 0 Then
                                                                                        If rPozic103 = rPozic304 Then
                                                                                            vNewPozic2 = rPozic205
                                                                                            Flag2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    ' Like Flag1, this always passes. The second
                                                                                    ' table-24 row was accepted only because rPozic103
                                                                                    ' equalled rPozic205 or rPozic304, and rPozic103 has
                                                                                    ' not changed since.
                                                                                    If Flag2 = 1 Then
                                                                                        ' A flagged vNewPozic2 drops only this second
                                                                                        ' table-24 row, and the scan moves on to its next
                                                                                        ' row.
                                                                                        If Not (f2.fAdvantage_loss(vNewPozic2)) Then
                                                                                            ' vNewPozic3 comes from the first table-24 row. If
                                                                                            ' its column 4 equals the table-27 key rPozic107,
                                                                                            ' column 5 is taken; otherwise, if column 5 equals
                                                                                            ' it, column 4 is taken. If neither matches, Flag3
                                                                                            ' stays 0 and the candidate is dropped. Example:
                                                                                            ' columns 4 and 5 hold 20 and 26 and rPozic107 = 26,
                                                                                            ' so vNewPozic3 = 20.
                                                                                            Flag3 = 0
                                                                                            If Flag3 = 0 Then
                                                                                                If rPozic202 = rPozic107 Then
                                                                                                    vNewPozic3 = rPozic302
                                                                                                    Flag3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If Flag3 = 0 Then
                                                                                                If rPozic302 = rPozic107 Then
                                                                                                    vNewPozic3 = rPozic202
                                                                                                    Flag3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This is the only Flag test in the routine that can
                                                                                            ' fail. Nothing earlier ties the first table-24
                                                                                            ' row's columns 4 and 5 to the table-27 key.
                                                                                            If Flag3 = 1 Then
                                                                                                ' vNewPozic3 is the last derived square screened.
                                                                                                ' Passing it leads to the final acceptance test on
                                                                                                ' rPozic101 itself.
                                                                                                If Not (f2.fAdvantage_loss(vNewPozic3)) Then
                                                                                                    ' VB gives And priority over Or, so this reads
                                                                                                    ' (Igrok = "+" And Not danger) Or Igrok = "0". The
                                                                                                    ' danger check applies only when Igrok is "+", and
                                                                                                    ' any Igrok other than "+" or "0" always fails. And
                                                                                                    ' and Or do not short-circuit, so
                                                                                                    ' fCourseIsResolved_2 and
                                                                                                    ' fCheck_DangerousCagesAtDagger are both called
                                                                                                    ' every time this line runs.
                                                                                                    If f2.fCourseIsResolved_2(rPozic101, n) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(rPozic101)) Or Igrok = "0") Then
                                                                                                        ' Exit Sub leaves every loop at once, so the first
                                                                                                        ' combination that passes in row order wins and
                                                                                                        ' later rows are never examined. Reordering rows in
                                                                                                        ' any of the tables can change which move is chosen.
                                                                                                        vPozicIgrok = rPozic101
                                                                                                        ' vFlag3 is only ever set to 1 in these routines,
                                                                                                        ' never cleared. A caller must reset it before the
                                                                                                        ' call to tell a new success from an old one.
                                                                                                        vFlag3 = 1
                                                                                                        ' Without this Exit Sub the loops would continue,
                                                                                                        ' and a later passing chain would overwrite
                                                                                                        ' vPozicIgrok, so the last match would win instead
                                                                                                        ' of the first.
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' The same chain is run over the Protivnik tables, with fAdvantage_prize_4Z in place of
        ' fAdvantage_loss. The acceptance test at the end differs from the n = 2 branch.
        If n = 1 Then
            ' Both blocks write the same locals, but n cannot be 1 and 2 at once. Only one block
            ' runs per call, so no value leaks in from the other.
            For i20 = 0 To vNumPozicProtivnik20 - 1
                rPozic101 = vPozicProtivnik20(i20, 0)
                rPozic102 = vPozicProtivnik20(i20, 1)
                rPozic104 = vPozicProtivnik20(i20, 3)
                rPozic201 = vPozicProtivnik20(i20, 4)
                rPozic301 = vPozicProtivnik20(i20, 5)
                ' The first screen here uses fAdvantage_prize_4Z on table-20 column 1.
                If Not (f2.fAdvantage_prize_4Z(rPozic102)) Then
                    ' Rows of the Protivnik table 24 are matched on column 0 against rPozic101,
                    ' just like the first Igrok scan.
                    For i24a8 = 0 To vNumPozicProtivnik24 - 1
                        rPozic103 = vPozicProtivnik24(i24a8, 0)
                        If rPozic103 = rPozic101 Then
                            rPozic105 = vPozicProtivnik24(i24a8, 1)
                            rPozic202 = vPozicProtivnik24(i24a8, 4)
                            rPozic302 = vPozicProtivnik24(i24a8, 5)
                            rPozic204 = vPozicProtivnik24(i24a8, 2)
                            rPozic401 = vPozicProtivnik24(i24a8, 3)
                            rPozic505 = vPozicProtivnik24(i24a8, 0)
                            ' Example: table-20 values 3, 8 and 11 accept a table-24 pair of 11
                            ' and 3, or of 8 and 11. They reject 3 and 5, because 5 is none of the
                            ' three.
                            If (rPozic204 = rPozic104 And rPozic401 = rPozic201) Or _
                               (rPozic204 = rPozic201 And rPozic401 = rPozic104) Or _
                               (rPozic204 = rPozic104 And rPozic401 = rPozic301) Or _
                               (rPozic204 = rPozic301 And rPozic401 = rPozic104) Or _
                               (rPozic204 = rPozic201 And rPozic401 = rPozic301) Or _
                               (rPozic204 = rPozic301 And rPozic401 = rPozic201) Then
                                ' The Protivnik table-15 scan is keyed on rPozic105, which is
                                ' table-24 column 1.
                                For i15a = 0 To vNumPozicProtivnik15 - 1
                                    rPozic103 = vPozicProtivnik15(i15a, 0)
                                    If rPozic103 = rPozic105 Then
                                        rPozic106 = vPozicProtivnik15(i15a, 0)
                                        rPozic203 = vPozicProtivnik15(i15a, 1)
                                        rPozic303 = vPozicProtivnik15(i15a, 2)
                                        rPozic402 = vPozicProtivnik15(i15a, 6)
                                        rPozic502 = vPozicProtivnik15(i15a, 7)
                                        rPozic404 = vPozicProtivnik15(i15a, 3)
                                        ' Example: take table-20 values 3, 8 and 11 and a table-24
                                        ' pair of 8 and 11. rPozic404 = 8 passes the first two
                                        ' parts, rPozic404 = 3 fails the second part, and
                                        ' rPozic404 = 5 fails the first.
                                        If (rPozic404 = rPozic104 Or rPozic404 = rPozic201 Or rPozic404 = rPozic301) And _
                                           (rPozic404 = rPozic204 Or rPozic404 = rPozic401) And _
                                           Not (f2.fAdvantage_prize_4Z(rPozic402)) And _
                                           Not (f2.fAdvantage_prize_4Z(rPozic502)) Then
                                            ' The whole table 27 is scanned again for every
                                            ' accepted table-15 row. A row whose key is shared by
                                            ' several table-15 rows is therefore tried once per
                                            ' such row.
                                            For i27a8 = 0 To vNumPozicProtivnik27 - 1
                                                rPozic103 = vPozicProtivnik27(i27a8, 0)
                                                If rPozic103 = rPozic203 Or rPozic103 = rPozic303 Then
                                                    ' rPozic107 holds the table-27 key for the later
                                                    ' Flag3 step, because rPozic103 is replaced during
                                                    ' the second table-24 scan.
                                                    rPozic107 = vPozicProtivnik27(i27a8, 0)
                                                    rPozic205 = vPozicProtivnik27(i27a8, 1)
                                                    rPozic304 = vPozicProtivnik27(i27a8, 2)
                                                    rPozic403 = vPozicProtivnik27(i27a8, 3)
                                                    rPozic503 = vPozicProtivnik27(i27a8, 4)
                                                    ' Example: with a table-24 pair of 8 and 11, a
                                                    ' table-27 row whose columns 3 and 4 are 11 and 8 is
                                                    ' skipped. A row with 11 and 9 goes on to the
                                                    ' rPozic404 test.
                                                    If (rPozic403 = rPozic204 And rPozic503 = rPozic401) Or _
                                                       (rPozic403 = rPozic401 And rPozic503 = rPozic204) Then
                                                    Else
                                                        ' Example: rPozic404 = 8 rejects a table-27 pair of
                                                        ' 8 and 2, or of 2 and 8, and accepts 2 and 9.
                                                        If (Not (rPozic403 = rPozic404) And Not (rPozic503 = rPozic404)) Then
                                                            Flag1 = 0
                                                            ' The key already matched table-15 column 1 or 2, so
                                                            ' one of these two assignments always runs and Flag1
                                                            ' ends at 1.
                                                            If Flag1 = 0 Then
                                                                If rPozic103 = rPozic203 Then
                                                                    vNewPozic = rPozic303
                                                                    Flag1 = 1
                                                                End If
                                                            End If
                                                            If Flag1 = 0 Then
                                                                If rPozic103 = rPozic303 Then
                                                                    vNewPozic = rPozic203
                                                                    Flag1 = 1
                                                                End If
                                                            End If
                                                            If Flag1 = 1 Then
                                                                ' The derived partner square is screened with
                                                                ' fAdvantage_prize_4Z. A True result drops this
                                                                ' table-27 row before table 24 is scanned again.
                                                                If Not (f2.fAdvantage_prize_4Z(vNewPozic)) Then
                                                                    ' The second Protivnik table-24 scan is keyed on
                                                                    ' table-27 column 1 or 2 (rPozic205 or rPozic304),
                                                                    ' not on the table-20 key.
                                                                    For i24k8 = 0 To vNumPozicProtivnik24 - 1
                                                                        rPozic103 = vPozicProtivnik24(i24k8, 0)
                                                                        If rPozic103 = rPozic205 Or rPozic103 = rPozic304 Then
                                                                            rPozic405 = vPozicProtivnik24(i24k8, 1)
                                                                            rPozic406 = vPozicProtivnik24(i24k8, 4)
                                                                            rPozic504 = vPozicProtivnik24(i24k8, 5)
                                                                            rPozic501 = vPozicProtivnik24(i24k8, 2)
                                                                            rPozic506 = vPozicProtivnik24(i24k8, 3)
                                                                            rPozic507 = vPozicProtivnik24(i24k8, 0)
                                                                            ' Example: take a first pair of 8 and 11 and a
                                                                            ' table-27 pair of 2 and 9. Second-scan rows whose
                                                                            ' columns 2 and 3 are 11 and 8, or 9 and 2, are
                                                                            ' skipped, while 8 and 9 goes on to the screens.
                                                                            If (rPozic501 = rPozic204 And rPozic506 = rPozic401) Or _
                                                                               (rPozic501 = rPozic401 And rPozic506 = rPozic204) Or _
                                                                               (rPozic501 = rPozic403 And rPozic506 = rPozic503) Or _
                                                                               (rPozic501 = rPozic503 And rPozic506 = rPozic403) Or _
                                                                               (rPozic501 = rPozic403 And rPozic506 = rPozic503) Or _
                                                                               (rPozic501 = rPozic503 And rPozic506 = rPozic403) Then
                                                                            Else
                                                                                ' Columns 1, 4 and 5 of the second table-24 row are
                                                                                ' screened, and all three calls run because And
                                                                                ' evaluates both sides.
                                                                                If Not (f2.fAdvantage_prize_4Z(rPozic405)) And _
                                                                                   Not (f2.fAdvantage_prize_4Z(rPozic406)) And _
                                                                                   Not (f2.fAdvantage_prize_4Z(rPozic504)) Then
                                                                                    ' The key matched rPozic205 or rPozic304 in the scan
                                                                                    ' test, so Flag2 always ends as 1 here. When the two
                                                                                    ' columns are equal, vNewPozic2 takes that shared
                                                                                    ' value.
                                                                                    Flag2 = 0
                                                                                    If Flag2 = 0 Then
                                                                                        If rPozic103 = rPozic205 Then
                                                                                            vNewPozic2 = rPozic304
                                                                                            Flag2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If Flag2 = 0 Then
                                                                                        If rPozic103 = rPozic304 Then
                                                                                            vNewPozic2 = rPozic205
                                                                                            Flag2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If Flag2 = 1 Then
                                                                                        ' The condition here is the constant True, so
                                                                                        ' vNewPozic2 is not screened before the Flag3 step.
                                                                                        ' The n = 2 branch tests it with fAdvantage_loss at
                                                                                        ' this point.
                                                                                        If True Then
                                                                                            Flag3 = 0
                                                                                            ' Example: the first table-24 row holds 31 and 17 in
                                                                                            ' columns 4 and 5, and rPozic107 = 31, so vNewPozic3
                                                                                            ' = 17. With rPozic107 = 40 neither test matches and
                                                                                            ' Flag3 stays 0.
                                                                                            If Flag3 = 0 Then
                                                                                                If rPozic202 = rPozic107 Then
                                                                                                    vNewPozic3 = rPozic302
                                                                                                    Flag3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If Flag3 = 0 Then
                                                                                                If rPozic302 = rPozic107 Then
                                                                                                    vNewPozic3 = rPozic202
                                                                                                    Flag3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If Flag3 = 1 Then
                                                                                                ' A True result from fAdvantage_prize_4Z on
                                                                                                ' vNewPozic3 drops the candidate, and the second
                                                                                                ' table-24 scan continues with its next row.
                                                                                                If Not (f2.fAdvantage_prize_4Z(vNewPozic3)) Then
                                                                                                    ' Same precedence rule as the n = 2 branch. Here
                                                                                                    ' fCourseIsResolved_2 must pass with both n (always
                                                                                                    ' 1 in this branch) and 2. The square tested and
                                                                                                    ' stored is the table-20 key rPozic101, as in the
                                                                                                    ' n = 2 branch.
                                                                                                    If f2.fCourseIsResolved_2(rPozic101, n) And f2.fCourseIsResolved_2(rPozic101, 2) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(rPozic101)) Or Igrok = "0") Then
                                                                                                        ' Even in this Protivnik branch the result goes to
                                                                                                        ' vPozicIgrok, so a caller reads the same field
                                                                                                        ' whichever n it passed.
                                                                                                        vPozicIgrok = rPozic101
                                                                                                        vFlag3 = 1
                                                                                                        ' Leaving here keeps the first passing chain, as in
                                                                                                        ' the n = 2 branch. If no chain passes, every loop
                                                                                                        ' runs out and the Sub ends with vPozicIgrok and
                                                                                                        ' vFlag3 untouched.
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' fCombo116 searches a shorter chain. It starts with a table-20 row accepted by fPosRoundPos
    ''' on its columns 0 and 1, then a table-27 row with the same key. Next is a table-15 row keyed
    ''' on table-27 column 1 or 2, then a table-24 row keyed on table-15 column 1 or 2. Result and
    ''' exit rules are the same as in fCombo117: the first passing chain stores rPozic101 and sets
    ''' vFlag3 = 1.
    ''' </summary>
    Private Sub fCombo116(ByVal n As Integer)
        ' vNewPozic and vNewPozic2 hold the partner squares from the two Flag steps. Neither is
        ' stored, because the result is always rPozic101.
        Dim vNewPozic As Integer
        Dim vNewPozic2 As Integer
        ' The rPozic locals copy cells from the current rows of tables 20, 27, 15 and 24, and all
        ' start at 0 on each call. Values from outer rows stay set while the inner loops run, so
        ' inner tests can compare against them.
        Dim rPozic101 As Integer
        Dim rPozic102 As Integer
        Dim rPozic103 As Integer
        Dim rPozic104 As Integer
        Dim rPozic105 As Integer
        Dim rPozic106 As Integer
        Dim rPozic201 As Integer
        Dim rPozic202 As Integer
        Dim rPozic203 As Integer
        Dim rPozic204 As Integer
        Dim rPozic205 As Integer
        Dim rPozic301 As Integer
        Dim rPozic302 As Integer
        Dim rPozic303 As Integer
        Dim rPozic304 As Integer
        Dim rPozic305 As Integer

        Dim rPozic402 As Integer
        Dim rPozic403 As Integer
        Dim rPozic404 As Integer
        Dim rPozic405 As Integer

        Dim rPozic501 As Integer
        Dim rPozic502 As Integer
        Dim rPozic505 As Integer

        ' There is one index per table scan. Table 24 is scanned only once in this routine, so
        ' i24k8 is its only index.
        Dim i20 As Integer
        Dim i15a As Integer
        Dim i27a8 As Integer
        Dim i24k8 As Integer

        ' Flag1 and Flag2 record whether each step found its partner square, with 1 meaning found.
        Dim Flag1 As Integer
        Dim Flag2 As Integer

        If n = 2 Then
            For i20 = 0 To vNumPozicIgrok20 - 1
                ' rPozic101 and rPozic102 (table-20 columns 0 and 1) are passed together to
                ' fPosRoundPos. rPozic101 also keys the table-27 scan and is the square stored on
                ' success.
                rPozic101 = vPozicIgrok20(i20, 0)
                rPozic102 = vPozicIgrok20(i20, 1)
                rPozic104 = vPozicIgrok20(i20, 3)
                rPozic201 = vPozicIgrok20(i20, 4)
                rPozic301 = vPozicIgrok20(i20, 5)
                ' Both f2 calls run on every row, because And does not short-circuit.
                If (f2.fPosRoundPos(rPozic101, rPozic102)) And Not (f2.fAdvantage_loss(rPozic102)) Then
                    ' Here table 27 is scanned directly on the table-20 key, whereas fCombo117
                    ' reaches table 27 through tables 24 and 15.
                    For i27a8 = 0 To vNumPozicIgrok27 - 1
                        ' rPozic103 is reused as the key of whichever scan is innermost: table 27
                        ' here, then table 15, then table 24. Each Flag test reads the key of the
                        ' loop it sits in.
                        rPozic103 = vPozicIgrok27(i27a8, 0)
                        If rPozic103 = rPozic101 Then
                            rPozic105 = vPozicIgrok27(i27a8, 0)
                            ' Table-27 columns 1 and 2 key the table-15 scan. Columns 3 and 4
                            ' (rPozic403 and rPozic501) are the pair that table-15 column 3 must
                            ' avoid and that the table-24 pair must not repeat.
                            rPozic202 = vPozicIgrok27(i27a8, 1)
                            rPozic302 = vPozicIgrok27(i27a8, 2)
                            rPozic403 = vPozicIgrok27(i27a8, 3)
                            rPozic501 = vPozicIgrok27(i27a8, 4)
                            ' The condition is the constant True, so every table-27 row with the
                            ' matching key goes straight to the table-15 scan.
                            If (True) Then
                                ' Example: table-27 columns 1 and 2 hold 6 and 19. Table-15 rows
                                ' keyed 6 or 19 are tried, in row order.
                                For i15a = 0 To vNumPozicIgrok15 - 1
                                    rPozic103 = vPozicIgrok15(i15a, 0)
                                    If rPozic103 = rPozic202 Or rPozic103 = rPozic302 Then
                                        ' rPozic106 is the table-15 key. The test below rejects
                                        ' the row when it equals table-20 column 1.
                                        rPozic106 = vPozicIgrok15(i15a, 0)
                                        rPozic203 = vPozicIgrok15(i15a, 1)
                                        rPozic303 = vPozicIgrok15(i15a, 2)
                                        rPozic402 = vPozicIgrok15(i15a, 6)
                                        rPozic502 = vPozicIgrok15(i15a, 7)
                                        rPozic404 = vPozicIgrok15(i15a, 3)
                                        ' The table-15 row is rejected if its key equals table-20
                                        ' column 1, or if its column 3 equals table-27 column 3 or
                                        ' 4. It is also rejected if fAdvantage_loss flags its
                                        ' column 6 or 7.
                                        If (Not (rPozic106 = rPozic102)) And _
                                           (Not (rPozic404 = rPozic403)) And _
                                           (Not (rPozic404 = rPozic501)) And _
                                           Not (f2.fAdvantage_loss(rPozic402)) And _
                                           Not (f2.fAdvantage_loss(rPozic502)) Then
                                            ' The table-15 key matched rPozic202 or rPozic302 in
                                            ' the scan test, and rPozic103 has not changed since,
                                            ' so Flag1 always ends as 1. Example: columns 1 and 2
                                            ' hold 6 and 19 and the key is 19, so vNewPozic = 6.
                                            Flag1 = 0
                                            If Flag1 = 0 Then
                                                If rPozic103 = rPozic202 Then
                                                    vNewPozic = rPozic302
                                                    Flag1 = 1
                                                End If
                                            End If
                                            If Flag1 = 0 Then
                                                If rPozic103 = rPozic302 Then
                                                    vNewPozic = rPozic202
                                                    Flag1 = 1
                                                End If
                                            End If
                                            If Flag1 = 1 Then
                                                ' The condition is constant, so the table-24 scan
                                                ' always starts once Flag1 is 1. vNewPozic is not
                                                ' screened in this routine.
                                                If True Then
                                                    ' The table-24 scan is keyed on table-15 column 1 or
                                                    ' 2 and runs in full for each accepted table-15 row.
                                                    For i24k8 = 0 To vNumPozicIgrok24 - 1
                                                        rPozic103 = vPozicIgrok24(i24k8, 0)
                                                        If rPozic103 = rPozic203 Or rPozic103 = rPozic303 Then
                                                            ' Columns 1, 4 and 5 are screened. Columns 2 and 3
                                                            ' form the pair compared with the table-27 pair and
                                                            ' with rPozic404, and column 0 stays in rPozic103
                                                            ' for the Flag2 step.
                                                            rPozic204 = vPozicIgrok24(i24k8, 1)
                                                            rPozic304 = vPozicIgrok24(i24k8, 4)
                                                            rPozic405 = vPozicIgrok24(i24k8, 5)
                                                            rPozic205 = vPozicIgrok24(i24k8, 2)
                                                            rPozic505 = vPozicIgrok24(i24k8, 3)
                                                            rPozic305 = vPozicIgrok24(i24k8, 0)
                                                            ' The Then part is empty on purpose. The table-24
                                                            ' row is skipped when its columns 2 and 3 repeat the
                                                            ' table-27 pair, in either order.
                                                            If (rPozic205 = rPozic403 And rPozic505 = rPozic501) Or _
                                                               (rPozic205 = rPozic501 And rPozic505 = rPozic403) Then
                                                            Else
                                                                ' Neither column 2 nor column 3 may equal rPozic404,
                                                                ' and columns 1, 4 and 5 must not be flagged by
                                                                ' fAdvantage_loss.
                                                                If (Not (rPozic205 = rPozic404)) And _
                                                                   (Not (rPozic505 = rPozic404)) And _
                                                                   Not (f2.fAdvantage_loss(rPozic204)) And _
                                                                   Not (f2.fAdvantage_loss(rPozic304)) And _
                                                                   Not (f2.fAdvantage_loss(rPozic405)) Then
                                                                    ' vNewPozic2 is whichever of table-15 columns 1 and
                                                                    ' 2 the table-24 key did not match. Example: columns
                                                                    ' 1 and 2 hold 5 and 41 and the key is 5, so
                                                                    ' vNewPozic2 = 41.
                                                                    Flag2 = 0
                                                                    ' The table-24 key matched rPozic203 or rPozic303 in
                                                                    ' the scan test, so one of these two branches always
                                                                    ' sets Flag2 to 1.
                                                                    If Flag2 = 0 Then
                                                                        If rPozic103 = rPozic203 Then
                                                                            vNewPozic2 = rPozic303
                                                                            Flag2 = 1
                                                                        End If
                                                                    End If
                                                                    If Flag2 = 0 Then
                                                                        If rPozic103 = rPozic303 Then
                                                                            vNewPozic2 = rPozic203
                                                                            Flag2 = 1
                                                                        End If
                                                                    End If
                                                                    If Flag2 = 1 Then
                                                                        ' A flagged vNewPozic2 drops only this table-24 row,
                                                                        ' and the scan goes on to the next one.
                                                                        If Not (f2.fAdvantage_loss(vNewPozic2)) Then
                                                                            ' Same precedence as in fCombo117: the danger check
                                                                            ' applies only when Igrok is "+", and only "+" or
                                                                            ' "0" can pass.
                                                                            If f2.fCourseIsResolved_2(rPozic101, n) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(rPozic101)) Or Igrok = "0") Then
                                                                                ' The stored square is the table-20 key, not any
                                                                                ' square derived along the chain.
                                                                                vPozicIgrok = rPozic101
                                                                                vFlag3 = 1
                                                                                ' Returning here makes the first passing chain in
                                                                                ' row order the result, so a later chain cannot
                                                                                ' overwrite it.
                                                                                Exit Sub
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' This runs the same chain over the Protivnik tables with fAdvantage_prize_4Z. Only the
        ' acceptance test at the end differs from the n = 2 branch.
        If n = 1 Then
            ' A zero vNumPozicProtivnik20 leaves this loop empty, so the call ends with
            ' vPozicIgrok and vFlag3 unchanged.
            For i20 = 0 To vNumPozicProtivnik20 - 1
                rPozic101 = vPozicProtivnik20(i20, 0)
                rPozic102 = vPozicProtivnik20(i20, 1)
                rPozic104 = vPozicProtivnik20(i20, 3)
                rPozic201 = vPozicProtivnik20(i20, 4)
                rPozic301 = vPozicProtivnik20(i20, 5)
                ' fPosRoundPos and fAdvantage_prize_4Z both run on every row. The row passes only
                ' when the first returns True and the second returns False.
                If (f2.fPosRoundPos(rPozic101, rPozic102)) And Not (f2.fAdvantage_prize_4Z(rPozic102)) Then
                    ' Rows of the Protivnik table 27 are matched on column 0 against the table-20
                    ' key.
                    For i27a8 = 0 To vNumPozicProtivnik27 - 1
                        rPozic103 = vPozicProtivnik27(i27a8, 0)
                        If rPozic103 = rPozic101 Then
                            rPozic105 = vPozicProtivnik27(i27a8, 0)
                            rPozic202 = vPozicProtivnik27(i27a8, 1)
                            rPozic302 = vPozicProtivnik27(i27a8, 2)
                            rPozic403 = vPozicProtivnik27(i27a8, 3)
                            rPozic501 = vPozicProtivnik27(i27a8, 4)
                            If (True) Then
                                For i15a = 0 To vNumPozicProtivnik15 - 1
                                    rPozic103 = vPozicProtivnik15(i15a, 0)
                                    ' Example: table-27 columns 1 and 2 hold 23 and 40. Table-15
                                    ' rows keyed 23 or 40 are tried.
                                    If rPozic103 = rPozic202 Or rPozic103 = rPozic302 Then
                                        rPozic106 = vPozicProtivnik15(i15a, 0)
                                        rPozic203 = vPozicProtivnik15(i15a, 1)
                                        rPozic303 = vPozicProtivnik15(i15a, 2)
                                        rPozic402 = vPozicProtivnik15(i15a, 6)
                                        rPozic502 = vPozicProtivnik15(i15a, 7)
                                        rPozic404 = vPozicProtivnik15(i15a, 3)
                                        ' Example: a table-20 column 1 of 7 rejects a table-15 row
                                        ' keyed 7. With a table-27 pair of 12 and 28, a column 3
                                        ' of 12 or 28 is also rejected.
                                        If (Not (rPozic106 = rPozic102)) And _
                                           (Not (rPozic404 = rPozic403)) And _
                                           (Not (rPozic404 = rPozic501)) And _
                                           Not (f2.fAdvantage_prize_4Z(rPozic402)) And _
                                           Not (f2.fAdvantage_prize_4Z(rPozic502)) Then
                                            ' As in the Igrok branch, the key already matched
                                            ' table-27 column 1 or 2, so Flag1 always ends as 1.
                                            Flag1 = 0
                                            If Flag1 = 0 Then
                                                If rPozic103 = rPozic202 Then
                                                    vNewPozic = rPozic302
                                                    Flag1 = 1
                                                End If
                                            End If
                                            If Flag1 = 0 Then
                                                If rPozic103 = rPozic302 Then
                                                    vNewPozic = rPozic202
                                                    Flag1 = 1
                                                End If
                                            End If
                                            If Flag1 = 1 Then
                                                If True Then
                                                    ' Protivnik table-24 rows must have column 0 equal
                                                    ' to table-15 column 1 or 2.
                                                    For i24k8 = 0 To vNumPozicProtivnik24 - 1
                                                        rPozic103 = vPozicProtivnik24(i24k8, 0)
                                                        If rPozic103 = rPozic203 Or rPozic103 = rPozic303 Then
                                                            rPozic204 = vPozicProtivnik24(i24k8, 1)
                                                            rPozic304 = vPozicProtivnik24(i24k8, 4)
                                                            rPozic405 = vPozicProtivnik24(i24k8, 5)
                                                            rPozic205 = vPozicProtivnik24(i24k8, 2)
                                                            rPozic505 = vPozicProtivnik24(i24k8, 3)
                                                            rPozic305 = vPozicProtivnik24(i24k8, 0)
                                                            ' Example: with a table-27 pair of 12 and 28, a
                                                            ' table-24 row whose columns 2 and 3 are 28 and 12
                                                            ' is skipped. A row with 28 and 15 goes on.
                                                            If (rPozic205 = rPozic403 And rPozic505 = rPozic501) Or _
                                                               (rPozic205 = rPozic501 And rPozic505 = rPozic403) Then
                                                            Else
                                                                ' With rPozic404 = 15, the row holding 28 and 15
                                                                ' from that example is rejected here, because its
                                                                ' column 3 equals rPozic404.
                                                                If (Not (rPozic205 = rPozic404)) And _
                                                                   (Not (rPozic505 = rPozic404)) And _
                                                                   Not (f2.fAdvantage_prize_4Z(rPozic204)) And _
                                                                   Not (f2.fAdvantage_prize_4Z(rPozic304)) And _
                                                                   Not (f2.fAdvantage_prize_4Z(rPozic405)) Then
                                                                    ' The table-24 key matched rPozic203 or rPozic303,
                                                                    ' so Flag2 always ends as 1 here.
                                                                    Flag2 = 0
                                                                    If Flag2 = 0 Then
                                                                        If rPozic103 = rPozic203 Then
                                                                            vNewPozic2 = rPozic303
                                                                            Flag2 = 1
                                                                        End If
                                                                    End If
                                                                    If Flag2 = 0 Then
                                                                        If rPozic103 = rPozic303 Then
                                                                            vNewPozic2 = rPozic203
                                                                            Flag2 = 1
                                                                        End If
                                                                    End If
                                                                    If Flag2 = 1 Then
                                                                        ' This fAdvantage_prize_4Z call on vNewPozic2 is the
                                                                        ' last square screen before the acceptance test.
                                                                        If Not (f2.fAdvantage_prize_4Z(vNewPozic2)) Then
                                                                            ' Unlike the n = 2 branch, fCourseIsResolved_2 must
                                                                            ' pass with both n and 2, still on rPozic101.
                                                                            If f2.fCourseIsResolved_2(rPozic101, n) And f2.fCourseIsResolved_2(rPozic101, 2) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(rPozic101)) Or Igrok = "0") Then
                                                                                ' The result goes to vPozicIgrok even though the
                                                                                ' Protivnik tables were scanned.
                                                                                vPozicIgrok = rPozic101
                                                                                vFlag3 = 1
                                                                                ' Leaving at once keeps the first chain that passes
                                                                                ' in row order.
                                                                                Exit Sub
                                                                            End If

                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub

End Class
