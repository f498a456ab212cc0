Partial Public Class myPriv1

    ''' <summary>
    ''' n selects the side. 2 searches the Igrok tables and judges landings with
    ''' fAdvantage_loss; 1 searches the Protivnik tables and uses fAdvantage_prize_4Z; any other
    ''' value does nothing. The first chain that passes every check sets vPozicIgrok (in both
    ''' branches), sets vFlag3 to 1 and returns at once. When no chain passes, neither field is
    ''' written, so vFlag3 keeps its earlier value. Rows are tried in index order at every
    ''' level, so earlier rows win. The work can grow with the product of the sizes of the
    ''' tables at each level.
    ''' </summary>
    Private Sub fCombo192(ByVal n As Integer)
        '///Додаткове узгодження
        '///Local vars
        Dim i1, i2, i3, iI1, iI2, iI3, iI4, iI5, i4, i5, i6 As Integer
        ' All of these locals are declared once for the whole Sub, so a value written in one loop
        ' pass is still there in the next pass and in the next row of any outer loop. Integer
        ' locals start at 0 on each call. The flags i15, i16, p7, p9, p11, p12 and p13 are
        ' therefore zeroed by hand before each use. The other values are always written by a fresh
        ' table read or a pairing block before they are compared. i21, i27 and i33 hold the gap
        ' triple, i22 and i28 the remainder pair, and i39 to i70 are loop indices.
        Dim i15, i16, i21, i22, i27, i28, i33, i39, i44, i51, i58, i65, i70 As Integer
        ' j21 is the outermost index in both branches and walks the starting 20 table. j1 to j6
        ' hold cells of the matched 13 row. Of these, only j5 and j6 (columns 8 and 9) go to the
        ' landing test.
        Dim j1, j2, j3, j4, j5, j6, j21 As Integer
        ' n1 to n6 hold cells of the first 15 row that starts at i2, and they keep those values
        ' for the whole depth below it. n2 and n3 pick the starts of the second 15 lookup, and n6
        ' is the value that p4, p5, q4, q5, q26 and q36 must avoid. n14 indexes the 24 table.
        Dim n1, n2, n3, n4, n5, n6, n14 As Integer
        ' p1 to p6 hold cells of the 24 row, with p6 its start. The rest are derived. p7, p9, p11,
        ' p12 and p13 are 0/1 flags for the small pairing blocks. p8 is the remainder position the
        ' second 27 row does not start from. p10 is whichever of n2 and n3 the second 15 row did
        ' not start from.
        Dim p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12, p13 As Integer
        ' q1 to q5 come from the first 27 row, q21 to q26 from the second 15 row and q31 to q36
        ' from the third. q10, q29, q30 and q37 are set by pairing blocks: the leftover of
        ' q22/q23, the leftover of q32/q33, and the two ends left after the shared value of (q2,
        ' q3) and (r2, r3) is removed.
        Dim q1, q2, q3, q4, q5, q10, q21, q22, q23, q24, q25, q26, q29, q30, q31, q32, q33, q34, q35, q36, q37 As Integer
        ' q41 to q45 are the cells of the closing 20 row. q41 is its start and q42 is the landing
        ' judged before the last pairing.
        Dim q41, q42, q43, q44, q45 As Integer
        ' r1 to r5 are the cells of the second 27 row, the one that starts at a remainder position
        ' i22 or i28. r4 and r5 form the pair that must differ from the other two pairs. r2 and r3
        ' are matched against q2 and q3 at the end.
        Dim r1, r2, r3, r4, r5 As Integer

        ' The search is depth first. A row at one level is expanded fully, through every deeper
        ' table, before the next row at that level is read. The only early way out is the Exit Sub
        ' after a complete chain. Otherwise every loop runs to its end, and control falls through
        ' to the n = 1 test, which is then False.
        If n = 2 Then
            '///Алгоритм останов на 20 (13)

            '//Проверка за менее 20 (13)
            For j21 = 0 To vNumPozicIgrok20 - 1
                ' Each row of the 20 table is a starting candidate. vNumPozicIgrok20 must not
                ' exceed the array's first dimension, or the read throws
                ' IndexOutOfRangeException. When it is 0 the loop does not run and nothing is
                ' set. Columns up to 5 are read, so the table needs at least six columns.
                i2 = vPozicIgrok20(j21, 0)
                ' i3 is used twice: as the landing judged right below, and at the end of the chain
                ' as the second half of the starting pair (i2, i3) that the closing 20 row may not
                ' repeat. i2 is written only by this outermost loop, so it stays the start of the
                ' current 20 row at every depth below.
                i3 = vPozicIgrok20(j21, 1)
                ' Column 2 of the 20 row is not read in this branch. The reads go from column 1
                ' straight to column 3.
                i4 = vPozicIgrok20(j21, 3)
                i5 = vPozicIgrok20(j21, 4)
                i6 = vPozicIgrok20(j21, 5)

                ' Only column 1 of the starting row is judged before the deeper search. A row
                ' that fails here is never expanded.
                If f2.fAdvantage_loss(i3) = False Then '///Проверка выгодности прихода

                    '//Потом проверяем попадание хода ЭП13 в пробел менее 20 (13)
                    For iI1 = 0 To vNumPozicIgrok13 - 1
                        ' A 13 row matches when i2 appears in column 0, 3, 4 or 5. Several
                        ' rows can match, and each is tried in turn.
                        iI2 = vPozicIgrok13(iI1, 0)
                        ' The four cells compared with i2 are columns 0, 3, 4 and 5 of the 13 row.
                        ' Columns 1, 2, 6 and 7 of that row are never read.
                        iI3 = vPozicIgrok13(iI1, 3)
                        iI4 = vPozicIgrok13(iI1, 4)
                        iI5 = vPozicIgrok13(iI1, 5)

                        ' A comma list in a Case matches when i2 equals any one of the four
                        ' values. Example: i2 = 5 against a row 3, 8, 5, 12 enters the block.
                        ' Against 3, 8, 9, 12 the row is passed over without any call to
                        ' fAdvantage_loss.
                        Select Case i2
                            Case iI2, iI3, iI4, iI5

                                ' j1 to j4 read the same four cells as iI2 to iI5. The gap built
                                ' below uses the iI values, so changing only these j reads would
                                ' not change which positions form the gap.
                                j1 = vPozicIgrok13(iI1, 0)
                                j2 = vPozicIgrok13(iI1, 3)
                                j3 = vPozicIgrok13(iI1, 4)
                                j4 = vPozicIgrok13(iI1, 5)
                                j5 = vPozicIgrok13(iI1, 8)
                                j6 = vPozicIgrok13(iI1, 9)

                                ' These are columns 8 and 9 of the 13 row, not the columns
                                ' matched against i2. The table therefore needs at least ten
                                ' columns.
                                If f2.fAdvantage_loss(j5) = False And f2.fAdvantage_loss(j6) = False Then '///Проверка выгодности прихода

                                    '///Составление пробела
                                    i15 = 0

                                    ' i15 is reset for every 13 row so that the triple is
                                    ' rebuilt from this row and not kept from an earlier one.
                                    ' The Case above guarantees that one of the four tests
                                    ' matches. The first match in the order iI2, iI3, iI4, iI5
                                    ' wins, and the other three keep their order in i21, i27,
                                    ' i33. Example: iI2 = 3, iI3 = 8, iI4 = 5, iI5 = 12 and i2
                                    ' = 5 give i21 = 3, i27 = 8, i33 = 12. If i2 sits in more
                                    ' than one column, only the first occurrence is taken out.
                                    If i15 = 0 Then
                                        ' Column 0 is tested first, so when i2 also sits in a
                                        ' later column, column 0 is the one removed and the
                                        ' duplicate stays in the triple. Example: iI2 = 5, iI3 =
                                        ' 7, iI4 = 5, iI5 = 9 with i2 = 5 gives i21 = 7, i27 = 5,
                                        ' i33 = 9.
                                        If i2 = iI2 Then
                                            i21 = iI3
                                            i27 = iI4
                                            i33 = iI5
                                            i15 = 1
                                        End If
                                    End If
                                    ' This test is reached only when column 0 did not match.
                                    ' Example: iI2 = 4, iI3 = 6, iI4 = 10, iI5 = 2 with i2 = 6
                                    ' gives i21 = 4, i27 = 10, i33 = 2.
                                    If i15 = 0 Then
                                        If i2 = iI3 Then
                                            i21 = iI2
                                            i27 = iI4
                                            i33 = iI5
                                            i15 = 1
                                        End If
                                    End If
                                    ' This test runs only when neither column 0 nor column 3 held
                                    ' i2. Example: iI2 = 1, iI3 = 2, iI4 = 6, iI5 = 9 with i2 = 6
                                    ' gives i21 = 1, i27 = 2, i33 = 9.
                                    If i15 = 0 Then
                                        If i2 = iI4 Then
                                            i21 = iI2
                                            i27 = iI3
                                            i33 = iI5
                                            i15 = 1
                                        End If
                                    End If
                                    ' This last test matches when i2 appears only in column 5.
                                    ' Example: iI2 = 1, iI3 = 2, iI4 = 3, iI5 = 6 with i2 = 6
                                    ' gives i21 = 1, i27 = 2, i33 = 3.
                                    If i15 = 0 Then
                                        If i2 = iI5 Then
                                            i21 = iI2
                                            i27 = iI3
                                            i33 = iI4
                                            i15 = 1
                                        End If
                                    End If

                                    ' The Case above admitted the row only when i2 equals one of
                                    ' the four cells. One of the four tests has therefore set i15
                                    ' to 1, and this condition always holds here.
                                    If i15 = 1 Then

                                        ' The condition 1 = 1 is constant, so the 15 search below
                                        ' runs every time this point is reached.
                                        If 1 = 1 Then
                                            '//Ищим ходы сокращающие пробел (5) i27
                                            For i39 = 0 To vNumPozicIgrok15 - 1
                                                ' 15 rows are taken only when they start at i2
                                                ' itself. Columns 1 and 2 (n2, n3) seed the later
                                                ' remainder lookups. Column 3 (n6) becomes a value
                                                ' the later pairs must avoid. At least eight columns
                                                ' are read.
                                                i1 = vPozicIgrok15(i39, 0)

                                                ' i1 is shared by every level of the search. Each
                                                ' level reads it from its own table and uses it
                                                ' before descending, and the deeper loops then
                                                ' overwrite it. Code added after a nested loop
                                                ' cannot rely on i1 still holding that level's row
                                                ' start.
                                                Select Case i1
                                                    ' The 13 gap and the 15 rows are linked only through
                                                    ' i2, since both must start from it. When no 15 row
                                                    ' starts at i2, the current 13 row yields nothing
                                                    ' and the next 13 row is tried.
                                                    Case i2

                                                        ' n1 equals i2 here, because the Case admitted only
                                                        ' rows whose column 0 is i2.
                                                        n1 = vPozicIgrok15(i39, 0)
                                                        ' n2 and n3 stay untouched until the second 15
                                                        ' lookup several levels deeper, where they decide
                                                        ' which 15 rows are followed from this one.
                                                        n2 = vPozicIgrok15(i39, 1)
                                                        n3 = vPozicIgrok15(i39, 2)
                                                        ' Columns 6 and 7 of the 15 row are the two landings
                                                        ' judged next. Columns 4 and 5 are not read here or
                                                        ' in either later 15 lookup.
                                                        n4 = vPozicIgrok15(i39, 6)
                                                        n5 = vPozicIgrok15(i39, 7)
                                                        n6 = vPozicIgrok15(i39, 3)

                                                        ' Both fAdvantage_loss calls run for every 15 row
                                                        ' that starts at i2, because And evaluates both
                                                        ' sides. Only when both return False does the search
                                                        ' go on to the 24 table.
                                                        If f2.fAdvantage_loss(n4) = False And f2.fAdvantage_loss(n5) = False Then '///Проверка выгодности прихода

                                                            '///Поиск хода дающего большее передвижение в пробел
                                                            '//Ищим ходы сокращающие пробел (5) сокращение пробела i27
                                                            For n14 = 0 To vNumPozicIgrok24 - 1
                                                                ' Only 24 rows starting at one of the gap positions
                                                                ' i21, i27, i33 are taken. p6 keeps that start and
                                                                ' is the position stored on success in this branch.
                                                                ' Columns 2 and 3 (p4, p5) form the pair the 27 rows
                                                                ' are compared with.
                                                                i1 = vPozicIgrok24(n14, 0)

                                                                ' Each 24 row is compared with the three gap
                                                                ' positions built from the 13 row, not with i2. The
                                                                ' 24 move therefore starts at one of the three cells
                                                                ' left after i2 was taken out.
                                                                Select Case i1
                                                                    ' If two gap positions are equal, a row starting at
                                                                    ' that value is still taken once in this pass, not
                                                                    ' twice. Example: i21 = 4, i27 = 4, i33 = 9 admits
                                                                    ' rows starting at 4 or 9 only.
                                                                    Case i21, i27, i33

                                                                        ' p1, p2 and p3 (columns 1, 4 and 5) are the three
                                                                        ' landings judged next. p4 and p5 (columns 2 and 3)
                                                                        ' are kept as a pair for the later comparisons with
                                                                        ' the 27 rows and with q36.
                                                                        p1 = vPozicIgrok24(n14, 1)
                                                                        p2 = vPozicIgrok24(n14, 4)
                                                                        p3 = vPozicIgrok24(n14, 5)
                                                                        p4 = vPozicIgrok24(n14, 2)
                                                                        p5 = vPozicIgrok24(n14, 3)
                                                                        ' p6 equals i1 at this point, since both read column
                                                                        ' 0 of this row. p6 is not written at any deeper
                                                                        ' level, so it still holds this row's start when the
                                                                        ' chain is accepted.
                                                                        p6 = vPozicIgrok24(n14, 0)

                                                                        ' p4 and p5 may not equal n6. With And rather than
                                                                        ' AndAlso, all three fAdvantage_loss calls still run
                                                                        ' when a p4 or p5 test has already failed.
                                                                        If p4 <> n6 And p5 <> n6 And f2.fAdvantage_loss(p1) = False And f2.fAdvantage_loss(p2) = False And f2.fAdvantage_loss(p3) = False Then '///Проверка выгодности прихода

                                                                            '///Блок составления остатка
                                                                            i16 = 0

                                                                            ' i1 is already one of i21, i27, i33. It is taken
                                                                            ' out here, and the other two go to i22 and i28 in
                                                                            ' their original order. Example: i21 = 3, i27 = 8,
                                                                            ' i33 = 12 and i1 = 8 give i22 = 3 and i28 = 12. The
                                                                            ' reset of i16 keeps a value from an earlier 24 row
                                                                            ' from skipping these tests.
                                                                            If i16 = 0 Then
                                                                                ' When gap positions repeat, the earliest one equal
                                                                                ' to i1 is removed. Example: i21 = 8, i27 = 8, i33 =
                                                                                ' 12 and i1 = 8 give i22 = 8 and i28 = 12, so 8 is
                                                                                ' still in the remainder.
                                                                                If i1 = i21 Then
                                                                                    i22 = i27
                                                                                    i28 = i33
                                                                                    i16 = 1
                                                                                End If
                                                                            End If
                                                                            If i16 = 0 Then
                                                                                If i1 = i27 Then
                                                                                    i22 = i21
                                                                                    i28 = i33
                                                                                    i16 = 1
                                                                                End If
                                                                            End If
                                                                            ' Example: i21 = 3, i27 = 8, i33 = 12 and i1 = 12
                                                                            ' fail the first two tests and give i22 = 3 and i28
                                                                            ' = 8.
                                                                            If i16 = 0 Then
                                                                                If i1 = i33 Then
                                                                                    i22 = i21
                                                                                    i28 = i27
                                                                                    i16 = 1
                                                                                End If
                                                                            End If

                                                                            ' Case i21, i27, i33 admitted this row only when i1
                                                                            ' equals one of them. One of the three tests has
                                                                            ' therefore set i16 to 1, and this condition always
                                                                            ' holds here.
                                                                            If i16 = 1 Then

                                                                                ' This is another constant condition. The 27 search
                                                                                ' below always runs once the remainder pair is
                                                                                ' built.
                                                                                If 1 = 1 Then
                                                                                    '//Проверяем хвостовики под ударом (4) менее 9 в остатке
                                                                                    For i44 = 0 To vNumPozicIgrok27 - 1
                                                                                        ' 27 rows must start at p6, the same position as the
                                                                                        ' 24 move. Five columns are read.
                                                                                        i1 = vPozicIgrok27(i44, 0)

                                                                                        ' 27 rows are matched on p6, so every chain pairs a
                                                                                        ' 24 row and a 27 row that start at the same
                                                                                        ' position.
                                                                                        Select Case i1
                                                                                            Case p6

                                                                                                ' q1 equals p6 because of the Case. q2 and q3
                                                                                                ' (columns 1 and 2) are held for the final pairing
                                                                                                ' with r2 and r3. q4 and q5 (columns 3 and 4) form
                                                                                                ' the pair tested against (p4, p5) and n6.
                                                                                                q1 = vPozicIgrok27(i44, 0)
                                                                                                q2 = vPozicIgrok27(i44, 1)
                                                                                                q3 = vPozicIgrok27(i44, 2)
                                                                                                q4 = vPozicIgrok27(i44, 3)
                                                                                                q5 = vPozicIgrok27(i44, 4)

                                                                                                ' A 27 row whose (q4, q5) equals the 24 move's (p4,
                                                                                                ' p5), in either order, is skipped. Only a different
                                                                                                ' pair goes on to the n6 test.
                                                                                                If (q4 = p4 And q5 = p5) Or (q4 = p5 And q5 = p4) Then

                                                                                                Else
                                                                                                    ' There is no Case False, so the row is dropped when
                                                                                                    ' either q4 or q5 equals n6, column 3 of the matched
                                                                                                    ' 15 row.
                                                                                                    Select Case (q4 <> n6) And (q5 <> n6)
                                                                                                        ' Case True is the only arm, so the block runs only
                                                                                                        ' when both q4 and q5 differ from n6. Example: n6 =
                                                                                                        ' 10 with q4 = 3, q5 = 10 gives False and the row is
                                                                                                        ' dropped. q4 = 3, q5 = 7 goes on.
                                                                                                        Case True

                                                                                                            ' The inner scan restarts at index 0 for each first
                                                                                                            ' 27 row that passed. Every pairing of a first and a
                                                                                                            ' second 27 row is therefore checked, and nothing
                                                                                                            ' from an earlier pass is kept.
                                                                                                            For i51 = 0 To vNumPozicIgrok27 - 1
                                                                                                                ' The 27 table is scanned a second time, now for
                                                                                                                ' rows starting at i22 or i28. r2 and r3 from the
                                                                                                                ' matching row are used at the end to pair with q2
                                                                                                                ' and q3.
                                                                                                                i1 = vPozicIgrok27(i51, 0)

                                                                                                                Select Case i1
                                                                                                                    ' The start must be one of the two remainder
                                                                                                                    ' positions. With i22 = 3 and i28 = 12, rows
                                                                                                                    ' starting at 3 or 12 are taken.
                                                                                                                    Case i22, i28
                                                                                                                        ' r1 equals i1 by the Case. r4 and r5 are compared
                                                                                                                        ' at once with the earlier pairs and are later
                                                                                                                        ' avoided by q26 and q36. r2 and r3 wait for the
                                                                                                                        ' final pairing.
                                                                                                                        r1 = vPozicIgrok27(i51, 0)
                                                                                                                        r2 = vPozicIgrok27(i51, 1)
                                                                                                                        r3 = vPozicIgrok27(i51, 2)
                                                                                                                        r4 = vPozicIgrok27(i51, 3)
                                                                                                                        r5 = vPozicIgrok27(i51, 4)

                                                                                                                        ' Each pair is compared in both orders. The row is
                                                                                                                        ' skipped when (r4, r5) equals (p4, p5) or (q4, q5)
                                                                                                                        ' either way round.
                                                                                                                        If (r4 = p4 And r5 = p5) Or (r4 = p5 And r5 = p4) Or (r4 = q4 And r5 = q5) Or (r4 = q5 And r5 = q4) Or (r4 = q4 And r5 = q5) Or (r4 = q5 And r5 = q4) Then

                                                                                                                        Else

                                                                                                                            '//Блок опасных кур и пешек
                                                                                                                            Select Case True
                                                                                                                                ' Select Case True with a single Case True always
                                                                                                                                ' runs its block, so nothing is filtered at this
                                                                                                                                ' step.
                                                                                                                                Case True

                                                                                                                                    '///Блок составления двух одинаковых остатков
                                                                                                                                    p7 = 0

                                                                                                                                    ' p8 is the remainder position this 27 row does not
                                                                                                                                    ' start from, so both i22 and i28 take part in the
                                                                                                                                    ' chain. If i22 equals i28, the first test matches
                                                                                                                                    ' and p8 holds the same value as i1.
                                                                                                                                    If p7 = 0 Then
                                                                                                                                        ' Example: i22 = 3, i28 = 12 and a 27 row starting
                                                                                                                                        ' at 12 give p8 = 3. A row starting at 3 gives p8 =
                                                                                                                                        ' 12.
                                                                                                                                        If i1 = i22 Then
                                                                                                                                            p8 = i28
                                                                                                                                            p7 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If p7 = 0 Then
                                                                                                                                        If i1 = i28 Then
                                                                                                                                            p8 = i22
                                                                                                                                            p7 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' i1 is one of i22 and i28 here, so p7 is always 1
                                                                                                                                    ' and the landing test on p8 always runs.
                                                                                                                                    If p7 = 1 Then
                                                                                                                                        ' The remainder position not covered by the second
                                                                                                                                        ' 27 row must itself pass fAdvantage_loss. A True
                                                                                                                                        ' here drops this second 27 row, and the scan moves
                                                                                                                                        ' to the next one.
                                                                                                                                        If f2.fAdvantage_loss(p8) = False Then '///Проверка выгодности прихода

                                                                                                                                            '///Проверка остатка
                                                                                                                                            For i58 = 0 To vNumPozicIgrok15 - 1
                                                                                                                                                ' The 15 table is searched again, from n2 and from
                                                                                                                                                ' n3 of the first 15 row, so both of its values get
                                                                                                                                                ' followed.
                                                                                                                                                i1 = vPozicIgrok15(i58, 0)

                                                                                                                                                Select Case i1
                                                                                                                                                    ' Rows starting at n2 and rows starting at n3 are
                                                                                                                                                    ' both taken in the same pass. When n2 equals n3, a
                                                                                                                                                    ' row starting there is taken once.
                                                                                                                                                    Case n2, n3
                                                                                                                                                        ' q21 equals i1 by the Case. q22 and q23 (columns 1
                                                                                                                                                        ' and 2) choose the starts of the third 15 lookup,
                                                                                                                                                        ' just as n2 and n3 chose this one.
                                                                                                                                                        q21 = vPozicIgrok15(i58, 0)
                                                                                                                                                        q22 = vPozicIgrok15(i58, 1)
                                                                                                                                                        q23 = vPozicIgrok15(i58, 2)
                                                                                                                                                        q24 = vPozicIgrok15(i58, 6)
                                                                                                                                                        q25 = vPozicIgrok15(i58, 7)
                                                                                                                                                        ' q26 is column 3 of this row. Besides being tested
                                                                                                                                                        ' below, it becomes one of the values q36 must avoid
                                                                                                                                                        ' in the third lookup.
                                                                                                                                                        q26 = vPozicIgrok15(i58, 3)

                                                                                                                                                        ' q26 (column 3) must differ from n6 and from q4,
                                                                                                                                                        ' q5, r4 and r5. Columns 6 and 7 are the landings
                                                                                                                                                        ' checked, as in the first 15 lookup.
                                                                                                                                                        If q26 <> n6 And q26 <> q4 And q26 <> q5 And q26 <> r4 And q26 <> r5 And f2.fAdvantage_loss(q24) = False And f2.fAdvantage_loss(q25) = False Then '///Проверка выгодности прихода

                                                                                                                                                            'Начальная установка
                                                                                                                                                            p9 = 0

                                                                                                                                                            ' p10 is whichever of n2 and n3 this row does not
                                                                                                                                                            ' start from. When n2 = n3, the first test wins.
                                                                                                                                                            If p9 = 0 Then
                                                                                                                                                                ' Example: n2 = 6, n3 = 9 and a row starting at 6
                                                                                                                                                                ' give p10 = 9 here, so the next test is skipped.
                                                                                                                                                                If i1 = n2 Then
                                                                                                                                                                    p10 = n3
                                                                                                                                                                    p9 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            ' Example: n2 = 6, n3 = 9 and a row starting at 9
                                                                                                                                                            ' fail the first test and reach this one, giving p10
                                                                                                                                                            ' = 6.
                                                                                                                                                            If p9 = 0 Then
                                                                                                                                                                If i1 = n3 Then
                                                                                                                                                                    p10 = n2
                                                                                                                                                                    p9 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            ' The Case admitted only rows starting at n2 or n3,
                                                                                                                                                            ' so p9 is always 1 here.
                                                                                                                                                            If p9 = 1 Then

                                                                                                                                                                ' p10, the 15 start this row did not use, must pass
                                                                                                                                                                ' fAdvantage_loss. Otherwise the row is dropped
                                                                                                                                                                ' before the third 15 lookup begins.
                                                                                                                                                                If f2.fAdvantage_loss(p10) = False Then '///Проверка выгодности прихода

                                                                                                                                                                    '///Проверка остатка
                                                                                                                                                                    For i65 = 0 To vNumPozicIgrok15 - 1
                                                                                                                                                                        ' The third 15 lookup starts from q22 or q23 of the
                                                                                                                                                                        ' previous 15 row.
                                                                                                                                                                        i1 = vPozicIgrok15(i65, 0)

                                                                                                                                                                        Select Case i1
                                                                                                                                                                            ' The three 15 lookups form a chain of starts: i2
                                                                                                                                                                            ' first, then n2 or n3, then q22 or q23 here.
                                                                                                                                                                            Case q22, q23
                                                                                                                                                                                ' q31 equals i1 by the Case. q32 and q33 decide
                                                                                                                                                                                ' which 20 rows can close the chain. q34 and q35 are
                                                                                                                                                                                ' the landings, and q36 is the column-3 value tested
                                                                                                                                                                                ' below.
                                                                                                                                                                                q31 = vPozicIgrok15(i65, 0)
                                                                                                                                                                                q32 = vPozicIgrok15(i65, 1)
                                                                                                                                                                                q33 = vPozicIgrok15(i65, 2)
                                                                                                                                                                                q34 = vPozicIgrok15(i65, 6)
                                                                                                                                                                                q35 = vPozicIgrok15(i65, 7)
                                                                                                                                                                                q36 = vPozicIgrok15(i65, 3)

                                                                                                                                                                                ' q36 must differ from every value collected so far.
                                                                                                                                                                                ' These are n6, the pairs p4/p5, q4/q5 and r4/r5,
                                                                                                                                                                                ' and q26 from the previous 15 row. The two landing
                                                                                                                                                                                ' checks use columns 6 and 7 of this row.
                                                                                                                                                                                If q36 <> n6 And q36 <> p4 And q36 <> p5 And q36 <> q4 And q36 <> q5 And q36 <> r4 And q36 <> r5 And q36 <> q26 And f2.fAdvantage_loss(q34) = False And f2.fAdvantage_loss(q35) = False Then '///Проверка выгодности прихода

                                                                                                                                                                                    'Начальная установка
                                                                                                                                                                                    p11 = 0

                                                                                                                                                                                    ' q10 is whichever of q22 and q23 this row does not
                                                                                                                                                                                    ' start from. When they are equal, the first test
                                                                                                                                                                                    ' wins.
                                                                                                                                                                                    If p11 = 0 Then
                                                                                                                                                                                        ' Example: q22 = 5, q23 = 14 and a row starting at 5
                                                                                                                                                                                        ' give q10 = 14.
                                                                                                                                                                                        If i1 = q22 Then
                                                                                                                                                                                            q10 = q23
                                                                                                                                                                                            p11 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If p11 = 0 Then
                                                                                                                                                                                        If i1 = q23 Then
                                                                                                                                                                                            q10 = q22
                                                                                                                                                                                            p11 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' p11 is always 1 here, since this row starts at q22
                                                                                                                                                                                    ' or q23.
                                                                                                                                                                                    If p11 = 1 Then

                                                                                                                                                                                        ' q10 must pass fAdvantage_loss before any 20 row is
                                                                                                                                                                                        ' searched. When it fails, this third 15 row ends
                                                                                                                                                                                        ' without a result.
                                                                                                                                                                                        If f2.fAdvantage_loss(q10) = False Then '///Проверка выгодности прихода

                                                                                                                                                                                            '///Проверка остатка
                                                                                                                                                                                            For i70 = 0 To vNumPozicIgrok20 - 1
                                                                                                                                                                                                ' The chain ends back in the 20 table, from q32 or
                                                                                                                                                                                                ' q33 of the last 15 row.
                                                                                                                                                                                                i1 = vPozicIgrok20(i70, 0)

                                                                                                                                                                                                Select Case i1
                                                                                                                                                                                                    Case q32, q33
                                                                                                                                                                                                        ' q41 equals i1 by the Case. q42 (column 1) is the
                                                                                                                                                                                                        ' only cell of this row judged by fAdvantage_loss.
                                                                                                                                                                                                        q41 = vPozicIgrok20(i70, 0)
                                                                                                                                                                                                        q42 = vPozicIgrok20(i70, 1)
                                                                                                                                                                                                        q43 = vPozicIgrok20(i70, 3)
                                                                                                                                                                                                        q44 = vPozicIgrok20(i70, 4)
                                                                                                                                                                                                        q45 = vPozicIgrok20(i70, 5)

                                                                                                                                                                                                        ' A 20 row whose first two columns are the starting
                                                                                                                                                                                                        ' pair (i2, i3), in either order, is skipped. This
                                                                                                                                                                                                        ' keeps the chain from closing on its own starting
                                                                                                                                                                                                        ' pair.
                                                                                                                                                                                                        If (q41 = i2 And q42 = i3) Or (q41 = i3 And q42 = i2) Then

                                                                                                                                                                                                        Else

                                                                                                                                                                                                            ' The landing q42 is judged only after the
                                                                                                                                                                                                            ' starting-pair test. Example: i2 = 5, i3 = 14 with
                                                                                                                                                                                                            ' q41 = 14, q42 = 5 is skipped, while q41 = 14, q42
                                                                                                                                                                                                            ' = 6 is judged here.
                                                                                                                                                                                                            If f2.fAdvantage_loss(q42) = False Then '///Проверка выгодности прихода

                                                                                                                                                                                                                'Начальная установка
                                                                                                                                                                                                                p12 = 0

                                                                                                                                                                                                                ' q29 is whichever of q32 and q33 this row does not
                                                                                                                                                                                                                ' start from. When they are equal, the first test
                                                                                                                                                                                                                ' wins.
                                                                                                                                                                                                                If p12 = 0 Then
                                                                                                                                                                                                                    ' Example: q32 = 2, q33 = 11 and a 20 row starting
                                                                                                                                                                                                                    ' at 11 give q29 = 2.
                                                                                                                                                                                                                    If i1 = q32 Then
                                                                                                                                                                                                                        q29 = q33
                                                                                                                                                                                                                        p12 = 1
                                                                                                                                                                                                                    End If
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                If p12 = 0 Then
                                                                                                                                                                                                                    If i1 = q33 Then
                                                                                                                                                                                                                        q29 = q32
                                                                                                                                                                                                                        p12 = 1
                                                                                                                                                                                                                    End If
                                                                                                                                                                                                                End If

                                                                                                                                                                                                                ' p12 is always 1 here, because the Case admitted
                                                                                                                                                                                                                ' only rows starting at q32 or q33.
                                                                                                                                                                                                                If p12 = 1 Then

                                                                                                                                                                                                                    ' q29 must pass fAdvantage_loss as well, like the
                                                                                                                                                                                                                    ' leftovers p8, p10 and q10 before it.
                                                                                                                                                                                                                    If f2.fAdvantage_loss(q29) = False Then '///Проверка выгодности прихода

                                                                                                                                                                                                                        'Начальная установка
                                                                                                                                                                                                                        p13 = 0

                                                                                                                                                                                                                        ' p13 must be reset here because it can legitimately
                                                                                                                                                                                                                        ' stay 0. When r2 and r3 share no value with q2 and
                                                                                                                                                                                                                        ' q3, the candidate is dropped; without the reset,
                                                                                                                                                                                                                        ' q30 and q37 from an earlier row would be checked
                                                                                                                                                                                                                        ' instead. The tests run in the order r2 = q2, r2 =
                                                                                                                                                                                                                        ' q3, r3 = q2, r3 = q3, and the first shared value
                                                                                                                                                                                                                        ' wins. q30 gets the other q value and q37 the other
                                                                                                                                                                                                                        ' r value. Example: q2 = 7, q3 = 11, r2 = 11, r3 = 4
                                                                                                                                                                                                                        ' gives q30 = 7 and q37 = 4.
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            If r2 = q2 Then
                                                                                                                                                                                                                                q30 = q3
                                                                                                                                                                                                                                q37 = r3
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            If r2 = q3 Then
                                                                                                                                                                                                                                q30 = q2
                                                                                                                                                                                                                                q37 = r3
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        ' Example for the third test: q2 = 7, q3 = 11, r2 =
                                                                                                                                                                                                                        ' 4, r3 = 7 miss the first two tests, and then r3 =
                                                                                                                                                                                                                        ' q2 gives q30 = 11 and q37 = 4.
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            If r3 = q2 Then
                                                                                                                                                                                                                                q30 = q3
                                                                                                                                                                                                                                q37 = r2
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        ' Example for the last test: q2 = 7, q3 = 11, r2 =
                                                                                                                                                                                                                        ' 4, r3 = 11 give q30 = 7 and q37 = 4.
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            If r3 = q3 Then
                                                                                                                                                                                                                                q30 = q2
                                                                                                                                                                                                                                q37 = r2
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If

                                                                                                                                                                                                                        ' p13 stays 0 when (r2, r3) and (q2, q3) share no
                                                                                                                                                                                                                        ' value. The candidate is then passed over without
                                                                                                                                                                                                                        ' any further call.
                                                                                                                                                                                                                        If p13 = 1 Then

                                                                                                                                                                                                                            ' q30 and q37 are the two ends left once the shared
                                                                                                                                                                                                                            ' value is removed. Both must pass fAdvantage_loss,
                                                                                                                                                                                                                            ' and both calls run even when the first returns
                                                                                                                                                                                                                            ' True.
                                                                                                                                                                                                                            If f2.fAdvantage_loss(q30) = False And f2.fAdvantage_loss(q37) = False Then '///Проверка выгодности прихода

                                                                                                                                                                                                                                ' Both conditions use the non-short-circuit And and
                                                                                                                                                                                                                                ' Or, so fCourseIsResolved_2 and
                                                                                                                                                                                                                                ' fCheck_DangerousCagesAtDagger are called for every
                                                                                                                                                                                                                                ' candidate that gets this far, even when Igrok is
                                                                                                                                                                                                                                ' "0". And binds tighter than Or, so the test reads
                                                                                                                                                                                                                                ' (Igrok = "+" And not dangerous) Or Igrok = "0".
                                                                                                                                                                                                                                ' Any other Igrok value rejects every candidate. The
                                                                                                                                                                                                                                ' position stored here is p6, the start of the 24
                                                                                                                                                                                                                                ' move.
                                                                                                                                                                                                                                If f2.fCourseIsResolved_2(p6, n) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p6) = False Or Igrok = "0") Then
                                                                                                                                                                                                                                    ' In this branch the stored position is p6, the
                                                                                                                                                                                                                                    ' start of the 24 row, not i2. It is written before
                                                                                                                                                                                                                                    ' vFlag3, so by the time vFlag3 becomes 1 the
                                                                                                                                                                                                                                    ' position is already in place.
                                                                                                                                                                                                                                    vPozicIgrok = p6
                                                                                                                                                                                                                                    ' This Sub only ever writes 1 here. A 1 read after
                                                                                                                                                                                                                                    ' the call marks a new result only if vFlag3 was not
                                                                                                                                                                                                                                    ' already 1 before the call.
                                                                                                                                                                                                                                    Me.vFlag3 = 1
                                                                                                                                                                                                                                    ' Exit Sub leaves every nested loop at once. No
                                                                                                                                                                                                                                    ' later row at any level is looked at, and the n = 1
                                                                                                                                                                                                                                    ' block is not reached.
                                                                                                                                                                                                                                    Exit Sub
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                            End If

                                                                                                                                                                                                                        End If

                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                End If

                                                                                                                                                                                                            End If

                                                                                                                                                                                                        End If

                                                                                                                                                                                                End Select

                                                                                                                                                                                            Next i70
                                                                                                                                                                                        End If

                                                                                                                                                                                    End If

                                                                                                                                                                                End If

                                                                                                                                                                        End Select

                                                                                                                                                                    Next i65
                                                                                                                                                                End If

                                                                                                                                                            End If

                                                                                                                                                        End If

                                                                                                                                                End Select

                                                                                                                                            Next i58
                                                                                                                                        End If

                                                                                                                                    End If

                                                                                                                            End Select

                                                                                                                        End If

                                                                                                                End Select

                                                                                                            Next i51
                                                                                                    End Select

                                                                                                End If

                                                                                        End Select

                                                                                    Next i44
                                                                                End If

                                                                            End If

                                                                        End If

                                                                End Select

                                                            Next n14
                                                        End If

                                                End Select

                                            Next i39
                                        End If

                                    End If

                                End If

                        End Select

                    Next iI1
                End If

            Next j21

        End If

        ' This block mirrors the n = 2 search over the Protivnik tables, with
        ' fAdvantage_prize_4Z as the landing test. Only the final acceptance and the stored
        ' position differ. The two blocks exclude each other because n is only compared and
        ' never changed.
        If n = 1 Then
            '///Алгоритм останов на 20 (13)

            '//Проверка за 20 (13)
            For j21 = 0 To vNumPozicProtivnik20 - 1
                ' The n = 1 search starts from the Protivnik 20 table under the same bounds:
                ' the count must not exceed the first dimension, a count of 0 means no result,
                ' and at least six columns are needed.
                i2 = vPozicProtivnik20(j21, 0)
                ' As in the other branch, i3 is both the first landing judged and the second half
                ' of the starting pair excluded at the end. i2 is written only by this outermost
                ' loop, and here it is also the position stored on success.
                i3 = vPozicProtivnik20(j21, 1)
                ' Column 2 of the Protivnik 20 row is not read either.
                i4 = vPozicProtivnik20(j21, 3)
                i5 = vPozicProtivnik20(j21, 4)
                i6 = vPozicProtivnik20(j21, 5)

                ' The starting landing i3 is judged by fAdvantage_prize_4Z. A True return drops
                ' the whole 20 row before any 13 row is read.
                If f2.fAdvantage_prize_4Z(i3) = False Then '///Проверка признака выгодности прихода 4z

                    '//Потом проверяем попадание хода ЭП13 в пробел на 20 (13)
                    For iI1 = 0 To vNumPozicProtivnik13 - 1
                        ' Columns 0, 3, 4 and 5 of the Protivnik 13 row are compared with i2. This
                        ' table needs the same layout as the Igrok 13 table, with at least ten
                        ' columns for the reads below.
                        iI2 = vPozicProtivnik13(iI1, 0)
                        iI3 = vPozicProtivnik13(iI1, 3)
                        iI4 = vPozicProtivnik13(iI1, 4)
                        iI5 = vPozicProtivnik13(iI1, 5)

                        ' Example: i2 = 5 against a row 5, 8, 3, 12 matches on column 0. Against
                        ' 1, 2, 3, 4 it is skipped.
                        Select Case i2
                            Case iI2, iI3, iI4, iI5

                                ' The j reads repeat the iI cells. The gap below is built from iI2
                                ' to iI5, and only j5 and j6 are judged.
                                j1 = vPozicProtivnik13(iI1, 0)
                                j2 = vPozicProtivnik13(iI1, 3)
                                j3 = vPozicProtivnik13(iI1, 4)
                                j4 = vPozicProtivnik13(iI1, 5)
                                j5 = vPozicProtivnik13(iI1, 8)
                                j6 = vPozicProtivnik13(iI1, 9)

                                ' Both landing calls run for each matching row, because And does
                                ' not short-circuit. The row goes on only when both return False.
                                If f2.fAdvantage_prize_4Z(j5) = False And f2.fAdvantage_prize_4Z(j6) = False Then '///Проверка признака выгодности прихода 4z

                                    '///Составление пробела
                                    i15 = 0

                                    ' i15 is reset per row, and the first of iI2, iI3, iI4,
                                    ' iI5 equal to i2 is taken out, as in the n = 2 branch.
                                    If i15 = 0 Then
                                        ' Example: iI2 = 5, iI3 = 8, iI4 = 3, iI5 = 12 with i2 = 5
                                        ' gives i21 = 8, i27 = 3, i33 = 12.
                                        If i2 = iI2 Then
                                            i21 = iI3
                                            i27 = iI4
                                            i33 = iI5
                                            i15 = 1
                                        End If
                                    End If
                                    ' Example: iI2 = 4, iI3 = 5, iI4 = 10, iI5 = 2 with i2 = 5
                                    ' gives i21 = 4, i27 = 10, i33 = 2.
                                    If i15 = 0 Then
                                        If i2 = iI3 Then
                                            i21 = iI2
                                            i27 = iI4
                                            i33 = iI5
                                            i15 = 1
                                        End If
                                    End If
                                    If i15 = 0 Then
                                        If i2 = iI4 Then
                                            i21 = iI2
                                            i27 = iI3
                                            i33 = iI5
                                            i15 = 1
                                        End If
                                    End If
                                    ' Example: iI2 = 7, iI3 = 1, iI4 = 4, iI5 = 9 with i2 = 9
                                    ' reaches only this test and gives i21 = 7, i27 = 1, i33 = 4.
                                    If i15 = 0 Then
                                        If i2 = iI5 Then
                                            i21 = iI2
                                            i27 = iI3
                                            i33 = iI4
                                            i15 = 1
                                        End If
                                    End If

                                    ' The Case guarantees that one column matched i2, so i15 is 1
                                    ' whenever this point is reached.
                                    If i15 = 1 Then

                                        ' This is a constant condition, so the Protivnik 15 search
                                        ' always runs from here.
                                        If 1 = 1 Then
                                            '//Ищим ходы сокращающие пробел (5) i27
                                            For i39 = 0 To vNumPozicProtivnik15 - 1
                                                ' i1 holds this 15 row's start only until the 24
                                                ' search begins, which overwrites it.
                                                i1 = vPozicProtivnik15(i39, 0)

                                                ' Only Protivnik 15 rows starting at i2 are taken.
                                                ' n2, n3 and n6 read from such a row stay fixed for
                                                ' every deeper level.
                                                Select Case i1
                                                    Case i2

                                                        ' Columns 1, 2 and 3 give n2, n3 and n6, and columns
                                                        ' 6 and 7 give the landings n4 and n5. This table
                                                        ' needs at least eight columns.
                                                        n1 = vPozicProtivnik15(i39, 0)
                                                        n2 = vPozicProtivnik15(i39, 1)
                                                        n3 = vPozicProtivnik15(i39, 2)
                                                        n4 = vPozicProtivnik15(i39, 6)
                                                        n5 = vPozicProtivnik15(i39, 7)
                                                        n6 = vPozicProtivnik15(i39, 3)

                                                        ' Both fAdvantage_prize_4Z calls run for each row. A
                                                        ' True from either drops this 15 row, and the search
                                                        ' moves to the next.
                                                        If f2.fAdvantage_prize_4Z(n4) = False And f2.fAdvantage_prize_4Z(n5) = False Then '///Проверка признака выгодности прихода 4z

                                                            '///Поиск хода дающего большее передвижение в пробел
                                                            '//Ищим ходы сокращающие пробел (5) сокращение пробела i27
                                                            For n14 = 0 To vNumPozicProtivnik24 - 1
                                                                ' i1 is read here and used in the Case and the
                                                                ' remainder block before the 27 search overwrites
                                                                ' it.
                                                                i1 = vPozicProtivnik24(n14, 0)

                                                                Select Case i1
                                                                    ' Example: a gap of i21 = 3, i27 = 8, i33 = 12
                                                                    ' admits Protivnik 24 rows starting at 3, 8 or 12
                                                                    ' and no others.
                                                                    Case i21, i27, i33

                                                                        ' p1, p2 and p3 (columns 1, 4, 5) are the landings,
                                                                        ' and p4 and p5 (columns 2, 3) are the pair. p6
                                                                        ' (column 0) is used in this branch only to select
                                                                        ' the 27 rows, because success stores i2.
                                                                        p1 = vPozicProtivnik24(n14, 1)
                                                                        p2 = vPozicProtivnik24(n14, 4)
                                                                        p3 = vPozicProtivnik24(n14, 5)
                                                                        p4 = vPozicProtivnik24(n14, 2)
                                                                        p5 = vPozicProtivnik24(n14, 3)
                                                                        p6 = vPozicProtivnik24(n14, 0)

                                                                        ' This is the same rule as in the n = 2 branch, with
                                                                        ' fAdvantage_prize_4Z as the landing test. All three
                                                                        ' calls run regardless of the n6 comparisons.
                                                                        If p4 <> n6 And p5 <> n6 And f2.fAdvantage_prize_4Z(p1) = False And f2.fAdvantage_prize_4Z(p2) = False And f2.fAdvantage_prize_4Z(p3) = False Then '///Проверка признака выгодности прихода 4z

                                                                            '///Блок составления остатка
                                                                            i16 = 0

                                                                            ' This removes i1 from the gap triple the same way
                                                                            ' as in the n = 2 branch, keeping the other two in
                                                                            ' order.
                                                                            If i16 = 0 Then
                                                                                ' Example: i21 = 3, i27 = 8, i33 = 12 and a 24 row
                                                                                ' starting at 3 give i22 = 8 and i28 = 12.
                                                                                If i1 = i21 Then
                                                                                    i22 = i27
                                                                                    i28 = i33
                                                                                    i16 = 1
                                                                                End If
                                                                            End If
                                                                            If i16 = 0 Then
                                                                                If i1 = i27 Then
                                                                                    i22 = i21
                                                                                    i28 = i33
                                                                                    i16 = 1
                                                                                End If
                                                                            End If
                                                                            ' Example: with the same gap, i1 = 12 reaches only
                                                                            ' this test and gives i22 = 3 and i28 = 8.
                                                                            If i16 = 0 Then
                                                                                If i1 = i33 Then
                                                                                    i22 = i21
                                                                                    i28 = i27
                                                                                    i16 = 1
                                                                                End If
                                                                            End If

                                                                            ' The 24 row was admitted only if its start is in
                                                                            ' the gap triple, so i16 is always 1 here.
                                                                            If i16 = 1 Then

                                                                                ' This is a constant condition, so the first
                                                                                ' Protivnik 27 search always runs once the remainder
                                                                                ' is built.
                                                                                If 1 = 1 Then

                                                                                    '//Проверяем хвостовики под ударом (4) менее 9 в остатке
                                                                                    For i44 = 0 To vNumPozicProtivnik27 - 1
                                                                                        ' Each Protivnik 27 row is read, and only those
                                                                                        ' starting at p6 go further. The table needs at
                                                                                        ' least five columns.
                                                                                        i1 = vPozicProtivnik27(i44, 0)

                                                                                        Select Case i1
                                                                                            ' Only rows with the same start as the 24 row are
                                                                                            ' taken, so the 24 and 27 rows of a chain share
                                                                                            ' their start.
                                                                                            Case p6

                                                                                                ' q2 and q3 wait for the final pairing with r2 and
                                                                                                ' r3. q4 and q5 are checked at once against (p4, p5)
                                                                                                ' and n6.
                                                                                                q1 = vPozicProtivnik27(i44, 0)
                                                                                                q2 = vPozicProtivnik27(i44, 1)
                                                                                                q3 = vPozicProtivnik27(i44, 2)
                                                                                                q4 = vPozicProtivnik27(i44, 3)
                                                                                                q5 = vPozicProtivnik27(i44, 4)

                                                                                                ' A pair equal to (p4, p5) in either order is
                                                                                                ' skipped, as in the n = 2 branch.
                                                                                                If (q4 = p4 And q5 = p5) Or (q4 = p5 And q5 = p4) Then

                                                                                                Else

                                                                                                    ' Example: n6 = 4 with q4 = 4 and any q5 makes the
                                                                                                    ' expression False. With no Case False, the row
                                                                                                    ' simply ends here.
                                                                                                    Select Case (q4 <> n6) And (q5 <> n6)
                                                                                                        Case True

                                                                                                            ' The inner scan restarts at index 0 for each first
                                                                                                            ' 27 row that passed. The same rows are read again
                                                                                                            ' for every such row, and nothing from an earlier
                                                                                                            ' pass is kept.
                                                                                                            For i51 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                i1 = vPozicProtivnik27(i51, 0)

                                                                                                                Select Case i1
                                                                                                                    ' Rows starting at either remainder position are
                                                                                                                    ' taken. If p6 equals one of them, the first 27 row
                                                                                                                    ' itself is met here, but its (r4, r5) then equals
                                                                                                                    ' (q4, q5) and the pair test below skips it.
                                                                                                                    Case i22, i28
                                                                                                                        ' r2 and r3 are kept for the shared-value pairing.
                                                                                                                        ' r4 and r5 are compared with (p4, p5) and (q4, q5),
                                                                                                                        ' and are later avoided by q26 and q36.
                                                                                                                        r1 = vPozicProtivnik27(i51, 0)
                                                                                                                        r2 = vPozicProtivnik27(i51, 1)
                                                                                                                        r3 = vPozicProtivnik27(i51, 2)
                                                                                                                        r4 = vPozicProtivnik27(i51, 3)
                                                                                                                        r5 = vPozicProtivnik27(i51, 4)

                                                                                                                        ' The row is skipped when (r4, r5) matches (p4, p5)
                                                                                                                        ' or (q4, q5) in either order.
                                                                                                                        If (r4 = p4 And r5 = p5) Or (r4 = p5 And r5 = p4) Or (r4 = q4 And r5 = q5) Or (r4 = q5 And r5 = q4) Or (r4 = q4 And r5 = q5) Or (r4 = q5 And r5 = q4) Then

                                                                                                                        Else

                                                                                                                            '//Блок опасных кур и пешек

                                                                                                                            Select Case True
                                                                                                                                ' The single Case True always matches, so this step
                                                                                                                                ' filters nothing and goes straight to building p8.
                                                                                                                                Case True

                                                                                                                                    '///Блок составления двух одинаковых остатков
                                                                                                                                    p7 = 0

                                                                                                                                    ' p8 is the other remainder position. If i22 equals
                                                                                                                                    ' i28, the first test wins.
                                                                                                                                    If p7 = 0 Then
                                                                                                                                        ' Example: i22 = 8, i28 = 12 and a row starting at 8
                                                                                                                                        ' give p8 = 12.
                                                                                                                                        If i1 = i22 Then
                                                                                                                                            p8 = i28
                                                                                                                                            p7 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If p7 = 0 Then
                                                                                                                                        If i1 = i28 Then
                                                                                                                                            p8 = i22
                                                                                                                                            p7 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' p7 is always 1 here, because the Case admitted
                                                                                                                                    ' only rows starting at i22 or i28.
                                                                                                                                    If p7 = 1 Then
                                                                                                                                        ' p8 is judged with fAdvantage_prize_4Z. If it
                                                                                                                                        ' returns True, this second 27 row is dropped and
                                                                                                                                        ' the scan moves on.
                                                                                                                                        If f2.fAdvantage_prize_4Z(p8) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                            '///Проверка остатка
                                                                                                                                            For i58 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                ' The second Protivnik 15 lookup again reuses i1 and
                                                                                                                                                ' reads column 0 first.
                                                                                                                                                i1 = vPozicProtivnik15(i58, 0)

                                                                                                                                                Select Case i1
                                                                                                                                                    ' Rows starting at n2 or n3 of the first Protivnik
                                                                                                                                                    ' 15 row are taken. When n2 equals n3, such a row is
                                                                                                                                                    ' taken once.
                                                                                                                                                    Case n2, n3
                                                                                                                                                        ' q22 and q23 seed the third lookup, and q24 and q25
                                                                                                                                                        ' (columns 6 and 7) are the landings. q26 (column 3)
                                                                                                                                                        ' is checked against the earlier values.
                                                                                                                                                        q21 = vPozicProtivnik15(i58, 0)
                                                                                                                                                        q22 = vPozicProtivnik15(i58, 1)
                                                                                                                                                        q23 = vPozicProtivnik15(i58, 2)
                                                                                                                                                        q24 = vPozicProtivnik15(i58, 6)
                                                                                                                                                        q25 = vPozicProtivnik15(i58, 7)
                                                                                                                                                        q26 = vPozicProtivnik15(i58, 3)

                                                                                                                                                        ' Every comparison and both landing calls are
                                                                                                                                                        ' evaluated each time, because And does not
                                                                                                                                                        ' short-circuit. Example: n6 = 4, q4 = 9, q5 = 2, r4
                                                                                                                                                        ' = 6, r5 = 1 reject q26 = 6 but accept q26 = 3 when
                                                                                                                                                        ' both landings return False.
                                                                                                                                                        If q26 <> n6 And q26 <> q4 And q26 <> q5 And q26 <> r4 And q26 <> r5 And f2.fAdvantage_prize_4Z(q24) = False And f2.fAdvantage_prize_4Z(q25) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                                            'Начальная установка
                                                                                                                                                            p9 = 0

                                                                                                                                                            ' Example: n2 = 6, n3 = 9 and a row starting at 6
                                                                                                                                                            ' give p10 = 9. When n2 = n3 = 6, this first test
                                                                                                                                                            ' wins and p10 = 6.
                                                                                                                                                            If p9 = 0 Then
                                                                                                                                                                If i1 = n2 Then
                                                                                                                                                                    p10 = n3
                                                                                                                                                                    p9 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            If p9 = 0 Then
                                                                                                                                                                If i1 = n3 Then
                                                                                                                                                                    p10 = n2
                                                                                                                                                                    p9 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            ' The Case admitted only rows starting at n2 or n3,
                                                                                                                                                            ' so p9 is always 1 here.
                                                                                                                                                            If p9 = 1 Then

                                                                                                                                                                ' p10 must pass fAdvantage_prize_4Z before the third
                                                                                                                                                                ' lookup starts.
                                                                                                                                                                If f2.fAdvantage_prize_4Z(p10) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                                                    '///Проверка остатка
                                                                                                                                                                    For i65 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                                        ' The third Protivnik 15 lookup starts from q22 or
                                                                                                                                                                        ' q23 of the second row.
                                                                                                                                                                        i1 = vPozicProtivnik15(i65, 0)

                                                                                                                                                                        Select Case i1
                                                                                                                                                                            Case q22, q23
                                                                                                                                                                                ' q32 and q33 select the closing Protivnik 20 rows.
                                                                                                                                                                                ' q36 is tested against every value collected so
                                                                                                                                                                                ' far.
                                                                                                                                                                                q31 = vPozicProtivnik15(i65, 0)
                                                                                                                                                                                q32 = vPozicProtivnik15(i65, 1)
                                                                                                                                                                                q33 = vPozicProtivnik15(i65, 2)
                                                                                                                                                                                q34 = vPozicProtivnik15(i65, 6)
                                                                                                                                                                                q35 = vPozicProtivnik15(i65, 7)
                                                                                                                                                                                q36 = vPozicProtivnik15(i65, 3)

                                                                                                                                                                                ' q36 is compared with n6, p4, p5, q4, q5, r4, r5
                                                                                                                                                                                ' and q26. Example: p4 = 2, p5 = 7 and q36 = 7
                                                                                                                                                                                ' reject the row at the p5 test, even if both
                                                                                                                                                                                ' landings pass.
                                                                                                                                                                                If q36 <> n6 And q36 <> p4 And q36 <> p5 And q36 <> q4 And q36 <> q5 And q36 <> r4 And q36 <> r5 And q36 <> q26 And f2.fAdvantage_prize_4Z(q34) = False And f2.fAdvantage_prize_4Z(q35) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                                                                    'Начальная установка
                                                                                                                                                                                    p11 = 0

                                                                                                                                                                                    ' Example: q22 = 5, q23 = 14 and a row starting at
                                                                                                                                                                                    ' 14 skip this test, and the next one gives q10 = 5.
                                                                                                                                                                                    If p11 = 0 Then
                                                                                                                                                                                        If i1 = q22 Then
                                                                                                                                                                                            q10 = q23
                                                                                                                                                                                            p11 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                    If p11 = 0 Then
                                                                                                                                                                                        If i1 = q23 Then
                                                                                                                                                                                            q10 = q22
                                                                                                                                                                                            p11 = 1
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If

                                                                                                                                                                                    ' p11 is always 1 here, because this row starts at
                                                                                                                                                                                    ' q22 or q23.
                                                                                                                                                                                    If p11 = 1 Then

                                                                                                                                                                                        ' q10 is judged with fAdvantage_prize_4Z before any
                                                                                                                                                                                        ' closing 20 row is searched.
                                                                                                                                                                                        If f2.fAdvantage_prize_4Z(q10) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                                                                            '///Проверка остатка
                                                                                                                                                                                            For i70 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                                                                                ' The chain closes in the same Protivnik 20 table
                                                                                                                                                                                                ' that started it, scanned again from index 0.
                                                                                                                                                                                                i1 = vPozicProtivnik20(i70, 0)

                                                                                                                                                                                                ' Only rows starting at q32 or q33 can close the
                                                                                                                                                                                                ' chain. When none exists, this third 15 row
                                                                                                                                                                                                ' produces nothing.
                                                                                                                                                                                                Select Case i1
                                                                                                                                                                                                    Case q32, q33
                                                                                                                                                                                                        ' q41 equals i1 by the Case. q42 (column 1) is the
                                                                                                                                                                                                        ' only cell of the closing row judged below.
                                                                                                                                                                                                        q41 = vPozicProtivnik20(i70, 0)
                                                                                                                                                                                                        q42 = vPozicProtivnik20(i70, 1)
                                                                                                                                                                                                        q43 = vPozicProtivnik20(i70, 3)
                                                                                                                                                                                                        q44 = vPozicProtivnik20(i70, 4)
                                                                                                                                                                                                        q45 = vPozicProtivnik20(i70, 5)

                                                                                                                                                                                                        ' The starting pair (i2, i3) or its reverse is
                                                                                                                                                                                                        ' skipped here too.
                                                                                                                                                                                                        If (q41 = i2 And q42 = i3) Or (q41 = i3 And q42 = i2) Then

                                                                                                                                                                                                        Else

                                                                                                                                                                                                            ' Example: i2 = 5, i3 = 14 and a closing row 14, 5
                                                                                                                                                                                                            ' never reach this call. A row 14, 6 has q42 = 6
                                                                                                                                                                                                            ' judged here.
                                                                                                                                                                                                            If f2.fAdvantage_prize_4Z(q42) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                                                                                                'Начальная установка
                                                                                                                                                                                                                p12 = 0

                                                                                                                                                                                                                ' Example: q32 = 2, q33 = 11 and a row starting at 2
                                                                                                                                                                                                                ' give q29 = 11.
                                                                                                                                                                                                                If p12 = 0 Then
                                                                                                                                                                                                                    If i1 = q32 Then
                                                                                                                                                                                                                        q29 = q33
                                                                                                                                                                                                                        p12 = 1
                                                                                                                                                                                                                    End If
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                If p12 = 0 Then
                                                                                                                                                                                                                    If i1 = q33 Then
                                                                                                                                                                                                                        q29 = q32
                                                                                                                                                                                                                        p12 = 1
                                                                                                                                                                                                                    End If
                                                                                                                                                                                                                End If

                                                                                                                                                                                                                ' The Case admitted only rows starting at q32 or
                                                                                                                                                                                                                ' q33, so p12 is always 1 here.
                                                                                                                                                                                                                If p12 = 1 Then

                                                                                                                                                                                                                    ' q29, the leftover of the last pairing block, must
                                                                                                                                                                                                                    ' pass fAdvantage_prize_4Z too.
                                                                                                                                                                                                                    If f2.fAdvantage_prize_4Z(q29) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                                                                                                        'Начальная установка
                                                                                                                                                                                                                        p13 = 0

                                                                                                                                                                                                                        ' This is the same shared-value pairing as in the n
                                                                                                                                                                                                                        ' = 2 branch. With no common value between (r2, r3)
                                                                                                                                                                                                                        ' and (q2, q3), p13 stays 0 and this candidate is
                                                                                                                                                                                                                        ' dropped.
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            ' Example: q2 = 7, q3 = 11, r2 = 7, r3 = 4 match at
                                                                                                                                                                                                                            ' once, giving q30 = 11 and q37 = 4.
                                                                                                                                                                                                                            If r2 = q2 Then
                                                                                                                                                                                                                                q30 = q3
                                                                                                                                                                                                                                q37 = r3
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            If r2 = q3 Then
                                                                                                                                                                                                                                q30 = q2
                                                                                                                                                                                                                                q37 = r3
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            If r3 = q2 Then
                                                                                                                                                                                                                                q30 = q3
                                                                                                                                                                                                                                q37 = r2
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        If p13 = 0 Then
                                                                                                                                                                                                                            If r3 = q3 Then
                                                                                                                                                                                                                                q30 = q2
                                                                                                                                                                                                                                q37 = r2
                                                                                                                                                                                                                                p13 = 1
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If

                                                                                                                                                                                                                        ' When p13 is still 0, no final check runs, and the
                                                                                                                                                                                                                        ' loop goes on with the next closing row.
                                                                                                                                                                                                                        If p13 = 1 Then

                                                                                                                                                                                                                            ' Both leftover ends are judged with
                                                                                                                                                                                                                            ' fAdvantage_prize_4Z, and both calls run even if
                                                                                                                                                                                                                            ' the first returns True.
                                                                                                                                                                                                                            If f2.fAdvantage_prize_4Z(q30) = False And f2.fAdvantage_prize_4Z(q37) = False Then '///Проверка признака выгодности прихода 4z

                                                                                                                                                                                                                                ' Unlike the n = 2 branch, the stored position is
                                                                                                                                                                                                                                ' i2, the start of the 20 row. It must pass
                                                                                                                                                                                                                                ' fCourseIsResolved_2 both for n and for 2. All
                                                                                                                                                                                                                                ' three calls run every time because And and Or do
                                                                                                                                                                                                                                ' not short-circuit. The Igrok rule groups the same
                                                                                                                                                                                                                                ' way as in the other branch: (Igrok = "+" And not
                                                                                                                                                                                                                                ' dangerous) Or Igrok = "0".
                                                                                                                                                                                                                                If f2.fCourseIsResolved_2(i2, n) = True And f2.fCourseIsResolved_2(i2, 2) = True And _
                                                                                                                                                                                                                                 (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(i2) = False Or Igrok = "0") Then
                                                                                                                                                                                                                                    ' i2 is still the start of the outer Protivnik 20
                                                                                                                                                                                                                                    ' row, since only the outermost loop writes it. It
                                                                                                                                                                                                                                    ' goes into vPozicIgrok, the same field the n = 2
                                                                                                                                                                                                                                    ' branch writes.
                                                                                                                                                                                                                                    vPozicIgrok = i2
                                                                                                                                                                                                                                    ' vFlag3 is set only after vPozicIgrok, in the same
                                                                                                                                                                                                                                    ' order as in the other branch.
                                                                                                                                                                                                                                    Me.vFlag3 = 1
                                                                                                                                                                                                                                    ' Exit Sub ends the search at the first chain that
                                                                                                                                                                                                                                    ' passes, so later rows at every level are never
                                                                                                                                                                                                                                    ' read.
                                                                                                                                                                                                                                    Exit Sub
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                            End If

                                                                                                                                                                                                                        End If

                                                                                                                                                                                                                    End If

                                                                                                                                                                                                                End If

                                                                                                                                                                                                            End If

                                                                                                                                                                                                        End If

                                                                                                                                                                                                End Select

                                                                                                                                                                                            Next i70
                                                                                                                                                                                        End If

                                                                                                                                                                                    End If

                                                                                                                                                                                End If

                                                                                                                                                                        End Select

                                                                                                                                                                    Next i65
                                                                                                                                                                End If

                                                                                                                                                            End If

                                                                                                                                                        End If

                                                                                                                                                End Select

                                                                                                                                            Next i58
                                                                                                                                        End If

                                                                                                                                    End If

                                                                                                                            End Select

                                                                                                                        End If

                                                                                                                End Select

                                                                                                            Next i51
                                                                                                    End Select

                                                                                                End If

                                                                                        End Select

                                                                                    Next i44
                                                                                End If

                                                                            End If

                                                                        End If

                                                                End Select

                                                            Next n14
                                                        End If

                                                End Select

                                            Next i39
                                        End If

                                    End If

                                End If

                        End Select

                    Next iI1
                End If

            Next j21
        End If

    End Sub

End Class
