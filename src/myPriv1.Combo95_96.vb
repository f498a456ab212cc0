Partial Public Class myPriv1

#Region "Combo96"
    'сравнение второго игрока с первым направления 0 и получение 2-го и 3-го номеров игроков
    Private Sub fCombo96(ByVal n As Integer)
        'если провеяем на выигрыш игрок 2 номер n=2
        If n = 2 Then
            ' Only the first vNumPozicIgrok13 rows are read, not the full array. A count of 0 or
            ' less skips the branch and leaves vFlag3 and vPozicIgrok untouched.
            For i1 As Integer = 0 To myGlobalData.vNumPozicIgrok13 - 1

                ' Columns 0, 3, 4 and 5 hold the four numbers that a table-20 row may match.
                ' Columns 8 and 9 are only tested, before any inner search starts.
                Dim vNom1 As Integer = myGlobalData.vPozicIgrok13(i1, 0)
                ' vN1 is the second of the four candidate numbers. Like vNom1, vNom1_3 and
                ' vNom1_4, it is read once per outer row and then reused by every inner level, so
                ' the inner loops never read table 13 again.
                Dim vN1 As Integer = myGlobalData.vPozicIgrok13(i1, 3)
                Dim vNom1_3 As Integer = myGlobalData.vPozicIgrok13(i1, 4)
                Dim vNom1_4 As Integer = myGlobalData.vPozicIgrok13(i1, 5)
                ' Columns 8 and 9 act as a gate for the whole row. If fAdvantage_loss is True for
                ' either of them, none of tables 20, 27 or 15 is scanned for this row, and i1
                ' moves on.
                Dim vNom1_5 As Integer = myGlobalData.vPozicIgrok13(i1, 8)
                Dim vNom1_6 As Integer = myGlobalData.vPozicIgrok13(i1, 9)

                ' VB And does not short-circuit, so both fAdvantage_loss calls always run, even
                ' when the first one already rejects the row.
                If Not myGlobalData.f2.fAdvantage_loss(vNom1_5) And Not myGlobalData.f2.fAdvantage_loss(vNom1_6) Then
                    ' Each level rescans its whole table from row 0, so the work grows with the
                    ' product of the table sizes.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1

                        ' Only column 0 decides whether this table-20 row takes part. A row whose
                        ' column 0 equals none of the four numbers is skipped before any of its
                        ' other columns are read.
                        Dim vNom2 As Integer = myGlobalData.vPozicIgrok20(i2, 0)

                        ' A Case list matches when vNom2 equals any of the four numbers taken from
                        ' the outer row.
                        Select Case vNom2
                            Case vNom1, vN1, vNom1_3, vNom1_4
                                ' vvNom2 is the same column 0 value as vNom2. It is the value
                                ' stored as the result when the whole chain passes.
                                Dim vvNom2 As Integer = myGlobalData.vPozicIgrok20(i2, 0)
                                ' Column 1 is the value passed to fAdvantage_loss just below. With
                                ' the example row keyed 12, that test must give False before the
                                ' leftovers 10, 11 and 13 are worked out.
                                Dim vNom2_1 As Integer = myGlobalData.vPozicIgrok20(i2, 1)
                                Dim vNom2_3 As Integer = myGlobalData.vPozicIgrok20(i2, 3)
                                Dim vNom2_4 As Integer = myGlobalData.vPozicIgrok20(i2, 4)
                                Dim vNom2_5 As Integer = myGlobalData.vPozicIgrok20(i2, 5)

                                ' A row is followed further only when fAdvantage_loss is False for
                                ' its column 1.
                                If Not myGlobalData.f2.fAdvantage_loss(vNom2_1) Then

                                    ' Picks the three numbers of the outer row that vNom2 did not
                                    ' match. Example: with columns 0, 3, 4, 5 holding 10, 11, 12,
                                    ' 13 and vNom2 = 12, vvNom1, vN1_1 and vN1_2 become 10, 11 and
                                    ' 13. The tests run in column order and stop at the first hit,
                                    ' so if the row repeats a value, the earliest column counts as
                                    ' the matched one.
                                    Dim vvNom1, vN1_1, vN1_2 As Integer
                                    ' The "= 0" initializer matters. VB keeps a local declared
                                    ' inside a loop body from one iteration to the next unless the
                                    ' declaration has an initializer, so without it a 1 left over
                                    ' from an earlier table-20 row would skip the leftover
                                    ' selection for this row.
                                    Dim vFlag As Integer = 0
                                    'основные номера людей получение 2-2-3-4
                                    If vFlag = 0 Then
                                        ' This is the first of four tests, run in column order 0,
                                        ' 3, 4, 5. Each test sets vFlag to 1, which turns every
                                        ' later test into a no-op, so exactly one assignment block
                                        ' runs for each admitted row.
                                        If vNom2 = vNom1 Then
                                            vvNom1 = vN1
                                            vN1_1 = vNom1_3
                                            vN1_2 = vNom1_4
                                            vFlag = 1
                                        End If
                                    End If
                                    ' This test is reached only when vNom2 differs from column 0.
                                    ' With the outer row 10, 11, 12, 13 and vNom2 = 11, this block
                                    ' sets vvNom1 = 10, vN1_1 = 12 and vN1_2 = 13.
                                    If vFlag = 0 Then
                                        If vNom2 = vN1 Then
                                            vvNom1 = vNom1
                                            vN1_1 = vNom1_3
                                            vN1_2 = vNom1_4
                                            vFlag = 1
                                        End If
                                    End If
                                    ' The leftovers always keep their column order. Here columns
                                    ' 0, 3 and 5 go to vvNom1, vN1_1 and vN1_2 in that order, so
                                    ' vvNom1 holds column 0 in every case except when column 0
                                    ' itself was the match.
                                    If vFlag = 0 Then
                                        If vNom2 = vNom1_3 Then
                                            vvNom1 = vNom1
                                            vN1_1 = vN1
                                            vN1_2 = vNom1_4
                                            vFlag = 1
                                        End If
                                    End If
                                    ' If this last test is reached with vFlag still 0, vNom2 must
                                    ' equal column 5, because the Case list above only admits rows
                                    ' that match one of the four columns.
                                    If vFlag = 0 Then
                                        If vNom2 = vNom1_4 Then
                                            vvNom1 = vNom1
                                            vN1_1 = vN1
                                            vN1_2 = vNom1_3
                                            vFlag = 1
                                        End If
                                    End If
                                    ' vFlag is always 1 at this point, because the Case list on
                                    ' vNom2 only lets in rows equal to one of the four values
                                    ' tested above.
                                    If vFlag = 1 Then
                                        ' Second pass over table 20, keyed by one of the three
                                        ' leftover numbers. It does not land back on vNom2's row
                                        ' unless the outer row repeats a value.
                                        For k As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                            ' Column 0 is compared here with three values, one
                                            ' fewer than in the first pass. With leftovers 10, 11
                                            ' and 13, a row keyed 11 is admitted and a row keyed
                                            ' 12 is not.
                                            Dim vNom4 As Integer = myGlobalData.vPozicIgrok20(k, 0)
                                            Select Case vNom4
                                                Case vvNom1, vN1_1, vN1_2
                                                    Dim vvNom3 As Integer = myGlobalData.vPozicIgrok20(k, 0)
                                                    Dim vNom3_1 As Integer = myGlobalData.vPozicIgrok20(k, 1)
                                                    Dim vNom3_2 As Integer = myGlobalData.vPozicIgrok20(k, 3)
                                                    Dim vNom3_3 As Integer = myGlobalData.vPozicIgrok20(k, 4)
                                                    Dim vNom3_4 As Integer = myGlobalData.vPozicIgrok20(k, 5)
                                                    ' This second table-20 row must pass the same
                                                    ' column-1 test as the first one. Both table-20 rows
                                                    ' reached from the outer row therefore need
                                                    ' fAdvantage_loss to be False on their column 1.
                                                    If Not myGlobalData.f2.fAdvantage_loss(vNom3_1) Then

                                                        ' Same removal one level down: of the three numbers
                                                        ' left, drop the one this row matched and keep the
                                                        ' other two. Continuing the example, leftovers 10,
                                                        ' 11, 13 with vNom4 = 11 give vNom2_2 = 10 and vM1_1
                                                        ' = 13.
                                                        Dim vNom2_2, vM1_1 As Integer
                                                        ' vFlag2 is initialized to 0 for the same reason as
                                                        ' vFlag: without the initializer, this loop-scoped
                                                        ' local would keep its value from the previous k
                                                        ' iteration.
                                                        Dim vFlag2 As Integer = 0
                                                        'номера людей в карты получение 5-6-7
                                                        If vFlag2 = 0 Then
                                                            ' The tests run in the order vvNom1, vN1_1, vN1_2,
                                                            ' so the two kept numbers stay in their original
                                                            ' order. vNom2_2 always receives the earlier of the
                                                            ' two and vM1_1 the later.
                                                            If vNom4 = vvNom1 Then
                                                                vNom2_2 = vN1_1
                                                                vM1_1 = vN1_2
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vNom4 = vN1_1 Then
                                                                vNom2_2 = vvNom1
                                                                vM1_1 = vN1_2
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vNom4 = vN1_2 Then
                                                                vNom2_2 = vvNom1
                                                                vM1_1 = vN1_1
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        ' vFlag2 is always 1 here, since vNom4 was admitted
                                                        ' only when it equals one of the three values just
                                                        ' tested.
                                                        If vFlag2 = 1 Then
                                                            ' This condition is a constant True, so table 27 is
                                                            ' searched for every second-level row that passed
                                                            ' the column-1 test.
                                                            If True Then
                                                                ' Table 27 is searched for a row keyed by one of the
                                                                ' last two numbers. Columns 1 and 2 of that row then
                                                                ' lead into table 15.
                                                                For k1 As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                    ' Column 0 is compared with the last two numbers
                                                                    ' only. With vNom2_2 = 10 and vM1_1 = 13, a table-27
                                                                    ' row keyed 13 qualifies, and so does a row keyed
                                                                    ' 10; each such row starts its own attempt.
                                                                    Dim vNom5 As Integer = myGlobalData.vPozicIgrok27(k1, 0)
                                                                    Select Case vNom5
                                                                        Case vNom2_2, vM1_1
                                                                            Dim vvNom5 As Integer = myGlobalData.vPozicIgrok27(k1, 0)
                                                                            ' Columns 1 and 2 are the two values used to look up
                                                                            ' table-15 rows below. The example carries them on
                                                                            ' as 20 and 21.
                                                                            Dim vNom5_1 As Integer = myGlobalData.vPozicIgrok27(k1, 1)
                                                                            Dim vNom5_2 As Integer = myGlobalData.vPozicIgrok27(k1, 2)
                                                                            Dim vNom5_3 As Integer = myGlobalData.vPozicIgrok27(k1, 3)
                                                                            Dim vNom5_4 As Integer = myGlobalData.vPozicIgrok27(k1, 4)
                                                                            ' This is also a constant True, so the leftover step
                                                                            ' below runs for every table-27 row that the Case
                                                                            ' list admits.
                                                                            If True Then
                                                                                ' vM2_1 is whichever of the last two numbers this
                                                                                ' row did not match. It must pass fAdvantage_loss
                                                                                ' before table 15 is searched.
                                                                                Dim vM2_1 As Integer
                                                                                ' vFlag4 always reaches 1, because vNom5 was
                                                                                ' admitted only by equaling vNom2_2 or vM1_1. With
                                                                                ' vNom5 = 13 from the example, vM2_1 becomes 10.
                                                                                Dim vFlag4 As Integer = 0
                                                                                If vFlag4 = 0 Then
                                                                                    ' This test runs first. If vNom2_2 and vM1_1 are
                                                                                    ' equal, the row counts as matching vNom2_2, and
                                                                                    ' vM2_1 takes that same value.
                                                                                    If vNom5 = vNom2_2 Then
                                                                                        vM2_1 = vM1_1
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag4 = 0 Then
                                                                                    If vNom5 = vM1_1 Then
                                                                                        vM2_1 = vNom2_2
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag4 = 1 Then
                                                                                    ' The number that was not used as the table-27 key
                                                                                    ' is checked here. In the example,
                                                                                    ' fAdvantage_loss(10) must be False; otherwise this
                                                                                    ' table-27 row is dropped and k1 moves on.
                                                                                    If Not myGlobalData.f2.fAdvantage_loss(vM2_1) Then
                                                                                        ' Table-15 rows are picked by matching their column
                                                                                        ' 0 against column 1 or column 2 of the table-27
                                                                                        ' row.
                                                                                        For k2 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                            ' Continuing the example with table-27 columns 1 and
                                                                                            ' 2 equal to 20 and 21, any table-15 row keyed 20 or
                                                                                            ' 21 is tried.
                                                                                            Dim vNom6 As Integer = myGlobalData.vPozicIgrok15(k2, 0)
                                                                                            Select Case vNom6
                                                                                                Case vNom5_1, vNom5_2
                                                                                                    Dim vvNom6 As Integer = myGlobalData.vPozicIgrok15(k2, 0)
                                                                                                    ' Columns 1 and 2 of the table-15 row are compared
                                                                                                    ' below with vvNom2, the key of the first table-20
                                                                                                    ' row. Columns 6 and 7 feed the fAdvantage_loss test
                                                                                                    ' that follows.
                                                                                                    Dim vNom6_1 As Integer = myGlobalData.vPozicIgrok15(k2, 1)
                                                                                                    Dim vNom6_2 As Integer = myGlobalData.vPozicIgrok15(k2, 2)
                                                                                                    Dim vNom6_6 As Integer = myGlobalData.vPozicIgrok15(k2, 6)
                                                                                                    Dim vNom6_7 As Integer = myGlobalData.vPozicIgrok15(k2, 7)
                                                                                                    Dim vNom6_3 As Integer = myGlobalData.vPozicIgrok15(k2, 3)
                                                                                                    ' Columns 6 and 7 act as a row gate, like columns 8
                                                                                                    ' and 9 of table 13. Either one giving True drops
                                                                                                    ' this table-15 row before the leftover numbers are
                                                                                                    ' worked out.
                                                                                                    If Not myGlobalData.f2.fAdvantage_loss(vNom6_6) And Not myGlobalData.f2.fAdvantage_loss(vNom6_7) Then
                                                                                                        ' vM3_1 is whichever of columns 1 and 2 of the
                                                                                                        ' table-27 row this table-15 row did not match.
                                                                                                        Dim vM3_1, vM3_2 As Integer
                                                                                                        ' With a table-15 row keyed 21 and table-27 columns
                                                                                                        ' 20 and 21, the first test below fails and the
                                                                                                        ' second sets vM3_1 = 20. A row keyed 20 gives vM3_1
                                                                                                        ' = 21 instead.
                                                                                                        Dim vFlag5 As Integer = 0
                                                                                                        If vFlag5 = 0 Then
                                                                                                            If vNom6 = vNom5_1 Then
                                                                                                                vM3_1 = vNom5_2
                                                                                                                vFlag5 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFlag5 = 0 Then
                                                                                                            If vNom6 = vNom5_2 Then
                                                                                                                vM3_1 = vNom5_1
                                                                                                                vFlag5 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        ' vFlag6 is the only flag in this chain that can
                                                                                                        ' stay 0. vNom6 was already matched against vNom5_1
                                                                                                        ' or vNom5_2, so vFlag5 always ends at 1 here.
                                                                                                        ' Nothing selected this table-15 row by vvNom2,
                                                                                                        ' though, so the row must also hold vvNom2 in column
                                                                                                        ' 1 or 2, and vM3_2 becomes the other of those two
                                                                                                        ' columns.
                                                                                                        Dim vFlag6 As Integer = 0
                                                                                                        If vFlag6 = 0 Then
                                                                                                            ' Example: with vvNom2 = 12 and table-15 columns 1
                                                                                                            ' and 2 holding 12 and 30, vM3_2 becomes 30. Columns
                                                                                                            ' holding 30 and 12 give the same result through the
                                                                                                            ' second test. Columns 30 and 31 leave vFlag6 at 0,
                                                                                                            ' and the row is dropped.
                                                                                                            If vvNom2 = vNom6_1 Then
                                                                                                                vM3_2 = vNom6_2
                                                                                                                vFlag6 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFlag6 = 0 Then
                                                                                                            If vvNom2 = vNom6_2 Then
                                                                                                                vM3_2 = vNom6_1
                                                                                                                vFlag6 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        ' A chain is accepted only when both leftovers,
                                                                                                        ' vM3_1 and vM3_2, pass fAdvantage_loss. Both calls
                                                                                                        ' run, because And does not short-circuit.
                                                                                                        If vFlag5 = 1 And vFlag6 = 1 Then
                                                                                                            ' In the example, the final step calls
                                                                                                            ' fAdvantage_loss(20) and fAdvantage_loss(30). When
                                                                                                            ' both are False, 12 is written to vPozicIgrok.
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(vM3_1) And Not myGlobalData.f2.fAdvantage_loss(vM3_2) Then
                                                                                                                ' Exit Sub returns on the first chain that passes
                                                                                                                ' every check, so the row order in the tables
                                                                                                                ' decides which position is chosen and later
                                                                                                                ' candidates are never looked at. The result always
                                                                                                                ' goes into vPozicIgrok, whichever value n has.
                                                                                                                myGlobalData.vPozicIgrok = vvNom2
                                                                                                                ' vFlag3 is not declared in this method. The method
                                                                                                                ' only ever sets it to 1 and never clears it, so
                                                                                                                ' after a call that finds nothing it still holds
                                                                                                                ' whatever value it had before.
                                                                                                                vFlag3 = 1
                                                                                                                ' Exit Sub leaves all five nested loops at once. An
                                                                                                                ' Exit For here would end only the k2 loop and let
                                                                                                                ' the outer loops keep searching.
                                                                                                                Exit Sub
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
                                                        End If

                                                    End If
                                            End Select
                                        Next
                                    End If


                                End If
                        End Select
                    Next
                End If

            Next
        End If

        'если проверяем на выигрыш игрок 1 номер n=1
        If n = 1 Then
            ' Mirror of the n = 2 branch. It walks the Protivnik tables with fAdvantage_prize_4Z
            ' in place of fAdvantage_loss. Any n other than 1 or 2 makes the method do nothing.
            For i1 As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1

                ' The same columns 0, 3, 4 and 5 are read as in the n = 2 branch, but from
                ' vPozicProtivnik13. The loop bound is vNumPozicProtivnik13, so the two sides'
                ' tables may hold different numbers of rows.
                Dim vNom1 As Integer = myGlobalData.vPozicProtivnik13(i1, 0)
                Dim vN1 As Integer = myGlobalData.vPozicProtivnik13(i1, 3)
                Dim vNom1_3 As Integer = myGlobalData.vPozicProtivnik13(i1, 4)
                Dim vNom1_4 As Integer = myGlobalData.vPozicProtivnik13(i1, 5)
                Dim vNom1_5 As Integer = myGlobalData.vPozicProtivnik13(i1, 8)
                Dim vNom1_6 As Integer = myGlobalData.vPozicProtivnik13(i1, 9)

                ' Same column rule as the n = 2 branch, tested with fAdvantage_prize_4Z. Both
                ' calls always run.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(vNom1_5) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNom1_6) Then
                    ' This scan runs only for Protivnik13 rows whose columns 8 and 9 both give
                    ' fAdvantage_prize_4Z False. Each such row causes a full pass over
                    ' vPozicProtivnik20.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                        ' This branch has its own worked example. An outer row holding 4, 7, 9 and
                        ' 2 in columns 0, 3, 4 and 5 admits table-20 rows keyed 4, 7, 9 or 2.
                        Dim vNom2 As Integer = myGlobalData.vPozicProtivnik20(i2, 0)

                        Select Case vNom2
                            ' Duplicates in the Case list do no harm. If the outer row holds 4, 4,
                            ' 9, 2, a row keyed 4 is still admitted only once, because Select Case
                            ' picks a single branch per row.
                            Case vNom1, vN1, vNom1_3, vNom1_4
                                Dim vvNom2 As Integer = myGlobalData.vPozicProtivnik20(i2, 0)
                                ' Column 1 of this row is the value tested with
                                ' fAdvantage_prize_4Z just below.
                                Dim vNom2_1 As Integer = myGlobalData.vPozicProtivnik20(i2, 1)
                                Dim vNom2_3 As Integer = myGlobalData.vPozicProtivnik20(i2, 3)
                                Dim vNom2_4 As Integer = myGlobalData.vPozicProtivnik20(i2, 4)
                                Dim vNom2_5 As Integer = myGlobalData.vPozicProtivnik20(i2, 5)

                                ' In this branch, fAdvantage_prize_4Z replaces fAdvantage_loss at
                                ' every test: the gate on columns 8 and 9, column 1 of both
                                ' table-20 rows, vM2_1, columns 6 and 7 of table 15, and vM3_1
                                ' together with vM3_2.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vNom2_1) Then

                                    ' With the outer row 4, 7, 9, 2 and vNom2 = 4, the first block
                                    ' below sets vvNom1 = 7, vN1_1 = 9 and vN1_2 = 2.
                                    Dim vvNom1, vN1_1, vN1_2 As Integer
                                    Dim vFlag As Integer = 0
                                    'основные номера людей получение 2-2-3-4
                                    If vFlag = 0 Then
                                        ' Column 0 matched, so the other three columns, 3, 4 and
                                        ' 5, become the leftovers in that order.
                                        If vNom2 = vNom1 Then
                                            vvNom1 = vN1
                                            vN1_1 = vNom1_3
                                            vN1_2 = vNom1_4
                                            vFlag = 1
                                        End If
                                    End If
                                    ' This test is skipped whenever column 0 already matched. With
                                    ' the row 4, 7, 4, 2 and vNom2 = 4, only the column-0 block
                                    ' runs. The value 4 then stays among the leftovers 7, 4, 2,
                                    ' and the second pass may admit a row keyed 4.
                                    If vFlag = 0 Then
                                        If vNom2 = vN1 Then
                                            vvNom1 = vNom1
                                            vN1_1 = vNom1_3
                                            vN1_2 = vNom1_4
                                            vFlag = 1
                                        End If
                                    End If
                                    If vFlag = 0 Then
                                        If vNom2 = vNom1_3 Then
                                            vvNom1 = vNom1
                                            vN1_1 = vN1
                                            vN1_2 = vNom1_4
                                            vFlag = 1
                                        End If
                                    End If
                                    If vFlag = 0 Then
                                        If vNom2 = vNom1_4 Then
                                            vvNom1 = vNom1
                                            vN1_1 = vN1
                                            vN1_2 = vNom1_3
                                            vFlag = 1
                                        End If
                                    End If
                                    ' This check always holds, for the same reason as in the n = 2
                                    ' branch: the Case list above already proved that vNom2 equals
                                    ' one of the four columns.
                                    If vFlag = 1 Then
                                        ' The second pass scans vPozicProtivnik20 again from row
                                        ' 0. It may revisit rows that the outer i2 loop has
                                        ' already passed, or reach rows it has not yet reached.
                                        For k As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                            Dim vNom4 As Integer = myGlobalData.vPozicProtivnik20(k, 0)
                                            Select Case vNom4
                                                ' With leftovers 7, 9 and 2, a row keyed 2 qualifies
                                                ' here. Its column 1 must then give
                                                ' fAdvantage_prize_4Z False.
                                                Case vvNom1, vN1_1, vN1_2
                                                    Dim vvNom3 As Integer = myGlobalData.vPozicProtivnik20(k, 0)
                                                    Dim vNom3_1 As Integer = myGlobalData.vPozicProtivnik20(k, 1)
                                                    Dim vNom3_2 As Integer = myGlobalData.vPozicProtivnik20(k, 3)
                                                    Dim vNom3_3 As Integer = myGlobalData.vPozicProtivnik20(k, 4)
                                                    Dim vNom3_4 As Integer = myGlobalData.vPozicProtivnik20(k, 5)
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vNom3_1) Then
                                                        ' Continuing with vNom4 = 2, the third block below
                                                        ' sets vNom2_2 = 7 and vM1_1 = 9.
                                                        Dim vNom2_2, vM1_1 As Integer
                                                        Dim vFlag2 As Integer = 0
                                                        'номера людей в карты получение 5-6-7
                                                        If vFlag2 = 0 Then
                                                            ' As in the other branch, the kept pair preserves
                                                            ' column order, so vNom2_2 is always the earlier of
                                                            ' the two remaining numbers.
                                                            If vNom4 = vvNom1 Then
                                                                vNom2_2 = vN1_1
                                                                vM1_1 = vN1_2
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vNom4 = vN1_1 Then
                                                                vNom2_2 = vvNom1
                                                                vM1_1 = vN1_2
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vNom4 = vN1_2 Then
                                                                vNom2_2 = vvNom1
                                                                vM1_1 = vN1_1
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        ' vFlag2 is always 1 here, because vNom4 was
                                                        ' admitted only as one of vvNom1, vN1_1 and vN1_2.
                                                        If vFlag2 = 1 Then
                                                            If True Then
                                                                ' vPozicProtivnik27 is scanned in full for each
                                                                ' second-level row. In this branch's example, a
                                                                ' row's key must be 7 or 9 to be admitted.
                                                                For k1 As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                    Dim vNom5 As Integer = myGlobalData.vPozicProtivnik27(k1, 0)
                                                                    Select Case vNom5
                                                                        ' A table-27 row keyed 7 gives vM2_1 = 9 below, and
                                                                        ' a row keyed 9 gives vM2_1 = 7.
                                                                        Case vNom2_2, vM1_1
                                                                            Dim vvNom5 As Integer = myGlobalData.vPozicProtivnik27(k1, 0)
                                                                            Dim vNom5_1 As Integer = myGlobalData.vPozicProtivnik27(k1, 1)
                                                                            Dim vNom5_2 As Integer = myGlobalData.vPozicProtivnik27(k1, 2)
                                                                            Dim vNom5_3 As Integer = myGlobalData.vPozicProtivnik27(k1, 3)
                                                                            Dim vNom5_4 As Integer = myGlobalData.vPozicProtivnik27(k1, 4)
                                                                            If True Then
                                                                                ' vM2_1 is declared without an initializer, but one
                                                                                ' of the two blocks below always assigns it before
                                                                                ' it is read, since vFlag4 always ends at 1.
                                                                                Dim vM2_1 As Integer
                                                                                Dim vFlag4 As Integer = 0
                                                                                If vFlag4 = 0 Then
                                                                                    If vNom5 = vNom2_2 Then
                                                                                        vM2_1 = vM1_1
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag4 = 0 Then
                                                                                    If vNom5 = vM1_1 Then
                                                                                        vM2_1 = vNom2_2
                                                                                        vFlag4 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag4 = 1 Then
                                                                                    ' The unmatched number, 9 when the key was 7, must
                                                                                    ' give fAdvantage_prize_4Z False before any table-15
                                                                                    ' row is tried.
                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vM2_1) Then
                                                                                        ' vPozicProtivnik15 gets one full pass for each
                                                                                        ' admitted table-27 row. The first chain that passes
                                                                                        ' every test ends the whole method.
                                                                                        For k2 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                            Dim vNom6 As Integer = myGlobalData.vPozicProtivnik15(k2, 0)
                                                                                            Select Case vNom6
                                                                                                ' Rows are keyed by column 1 or 2 of the table-27
                                                                                                ' row. For example, a row keyed 15 or 16 is admitted
                                                                                                ' when those columns hold 15 and 16.
                                                                                                Case vNom5_1, vNom5_2
                                                                                                    Dim vvNom6 As Integer = myGlobalData.vPozicProtivnik15(k2, 0)
                                                                                                    Dim vNom6_1 As Integer = myGlobalData.vPozicProtivnik15(k2, 1)
                                                                                                    Dim vNom6_2 As Integer = myGlobalData.vPozicProtivnik15(k2, 2)
                                                                                                    Dim vNom6_6 As Integer = myGlobalData.vPozicProtivnik15(k2, 6)
                                                                                                    Dim vNom6_7 As Integer = myGlobalData.vPozicProtivnik15(k2, 7)
                                                                                                    Dim vNom6_3 As Integer = myGlobalData.vPozicProtivnik15(k2, 3)
                                                                                                    ' Columns 6 and 7 both need fAdvantage_prize_4Z to
                                                                                                    ' be False. If either one is True, this table-15 row
                                                                                                    ' is dropped before the vvNom2 lookup is reached.
                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vNom6_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNom6_7) Then
                                                                                                        ' With table-27 columns 15 and 16 and vNom6 = 16,
                                                                                                        ' vM3_1 becomes 15.
                                                                                                        Dim vM3_1, vM3_2 As Integer
                                                                                                        Dim vFlag5 As Integer = 0
                                                                                                        If vFlag5 = 0 Then
                                                                                                            If vNom6 = vNom5_1 Then
                                                                                                                vM3_1 = vNom5_2
                                                                                                                vFlag5 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFlag5 = 0 Then
                                                                                                            If vNom6 = vNom5_2 Then
                                                                                                                vM3_1 = vNom5_1
                                                                                                                vFlag5 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        ' The table-15 row must list vvNom2, here 4, in
                                                                                                        ' column 1 or 2. With columns 4 and 30, vM3_2
                                                                                                        ' becomes 30; with columns 30 and 31, the row fails.
                                                                                                        Dim vFlag6 As Integer = 0
                                                                                                        If vFlag6 = 0 Then
                                                                                                            ' Column 1 is tested first, so if both columns equal
                                                                                                            ' vvNom2, vM3_2 also equals vvNom2.
                                                                                                            If vvNom2 = vNom6_1 Then
                                                                                                                vM3_2 = vNom6_2
                                                                                                                vFlag6 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFlag6 = 0 Then
                                                                                                            If vvNom2 = vNom6_2 Then
                                                                                                                vM3_2 = vNom6_1
                                                                                                                vFlag6 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        ' vFlag5 is always 1 here, so this condition turns
                                                                                                        ' on vFlag6 alone.
                                                                                                        If vFlag5 = 1 And vFlag6 = 1 Then
                                                                                                            ' In the example, fAdvantage_prize_4Z(15) and
                                                                                                            ' fAdvantage_prize_4Z(30) must both be False for 4
                                                                                                            ' to be stored.
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(vM3_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(vM3_2) Then
                                                                                                                ' This branch also writes the found position into
                                                                                                                ' vPozicIgrok, the same field the n = 2 branch uses.
                                                                                                                myGlobalData.vPozicIgrok = vvNom2
                                                                                                                ' Setting vFlag3 to 1 is this branch's only signal
                                                                                                                ' of success as well. A run that finds no chain
                                                                                                                ' leaves both vPozicIgrok and vFlag3 as they were.
                                                                                                                vFlag3 = 1
                                                                                                                ' Returns straight from the innermost loop, skipping
                                                                                                                ' every remaining row of all five nested scans.
                                                                                                                Exit Sub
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
                                                        End If

                                                    End If
                                            End Select
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If

            Next
        End If



    End Sub
#End Region

#Region "Combo95"
    'сравнение первого игрока с первым игроком
    Private Sub fCombo95(ByVal n As Integer)
        'если провеяем на выигрыш игрок 2 номер n=2
        If n = 2 Then
            ' Walks chains inside table 24 only. Column 0 of a row is its key, column 1 gives the
            ' key of the next row, and columns 2 and 3 form a pair that is compared between rows.
            For i1 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1

                Dim vN1 As Integer = myGlobalData.vPozicIgrok24(i1, 1)
                Dim vNom1_3 As Integer = myGlobalData.vPozicIgrok24(i1, 4)
                Dim vNom1_4 As Integer = myGlobalData.vPozicIgrok24(i1, 5)
                Dim vNom1_1 As Integer = myGlobalData.vPozicIgrok24(i1, 2)
                Dim vNom1_2 As Integer = myGlobalData.vPozicIgrok24(i1, 3)
                ' For the outer row, column 0 selects the i2 rows, and columns 2 and 3 form the
                ' pair those rows must avoid. The chain then follows column 1 of the i2 row, not
                ' column 1 of this row.
                Dim vNom1_0 As Integer = myGlobalData.vPozicIgrok24(i1, 0)

                If True Then
                    ' Table 24 is scanned against itself, so each pair of rows that share a key is
                    ' visited in both orders. Only the i2 row's columns 4 and 5 are tested, so a
                    ' pair of rows may pass in one order and fail in the other.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        ' The example used below: two rows keyed 5, with pairs (1, 2) and (3, 4).
                        ' The second row links through its column 1 to key 8.
                        Dim vvNom2 As Integer = myGlobalData.vPozicIgrok24(i2, 0)

                        ' Keeps rows that share the outer row's key. The outer row itself also
                        ' passes this test, but it is then rejected by the pair check below,
                        ' because its pair cannot be disjoint from itself.
                        If vvNom2 = vNom1_0 Then
                            ' vN2 is the link that the i3 loop follows; in the example it is 8.
                            Dim vN2 As Integer = myGlobalData.vPozicIgrok24(i2, 1)
                            Dim vNom2_3 As Integer = myGlobalData.vPozicIgrok24(i2, 4)
                            Dim vNom2_4 As Integer = myGlobalData.vPozicIgrok24(i2, 5)
                            Dim vNom2_1 As Integer = myGlobalData.vPozicIgrok24(i2, 2)
                            Dim vNom2_2 As Integer = myGlobalData.vPozicIgrok24(i2, 3)
                            Dim vNom2_0 As Integer = myGlobalData.vPozicIgrok24(i2, 0)

                            ' The i2 pair (columns 2 and 3) must share no value with the i1 pair,
                            ' and columns 4 and 5 must not give fAdvantage_loss. Example: pairs
                            ' (5, 6) and (7, 8) pass; (5, 6) and (6, 9) fail.
                            If (vNom2_1 <> vNom1_1 And vNom2_2 <> vNom1_1 And vNom2_1 <> vNom1_2 And vNom2_2 <> vNom1_2) And Not myGlobalData.f2.fAdvantage_loss(vNom2_3) And Not myGlobalData.f2.fAdvantage_loss(vNom2_4) Then 'не идет 4z

                                ' This condition is a constant True, so the i3 scan runs for every
                                ' i2 row that passed the pair and column tests.
                                If True Then
                                    ' Another full scan of table 24. Several rows keyed vN2 can
                                    ' each start their own attempt.
                                    For i3 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        Dim vvNom3 As Integer = myGlobalData.vPozicIgrok24(i3, 0)
                                        ' Follows the link to a row keyed by column 1 of the i2
                                        ' row, so vNom3_0 always equals vN2.
                                        If vvNom3 = vN2 Then
                                            ' vN3 is the next link, used by the i4 loop. In the
                                            ' example, a row keyed 8 with pair (4, 3) and column 1
                                            ' equal to 9 qualifies.
                                            Dim vN3 As Integer = myGlobalData.vPozicIgrok24(i3, 1)
                                            Dim vNom3_3 As Integer = myGlobalData.vPozicIgrok24(i3, 4)
                                            Dim vNom3_4 As Integer = myGlobalData.vPozicIgrok24(i3, 5)
                                            Dim vNom3_1 As Integer = myGlobalData.vPozicIgrok24(i3, 2)
                                            Dim vNom3_2 As Integer = myGlobalData.vPozicIgrok24(i3, 3)
                                            Dim vNom3_0 As Integer = myGlobalData.vPozicIgrok24(i3, 0)

                                            ' And binds tighter than Or in VB, so this reads (a
                                            ' And b) Or (c And d). The i3 pair must equal the i2
                                            ' pair in either order, e.g. (7, 8) matches (8, 7).
                                            If vNom3_1 = vNom2_1 And vNom3_2 = vNom2_2 Or vNom3_2 = vNom2_1 And vNom3_1 = vNom2_2 Then
                                                ' The chain must close back on itself: the outer
                                                ' row's key has to appear in column 4 or 5 of the i3
                                                ' row.
                                                If vNom1_0 = vNom3_3 Or vNom1_0 = vNom3_4 Then 'идет 4z

                                                    ' By the previous test, one of columns 4 and 5
                                                    ' equals vNom1_0, so this check also requires
                                                    ' fAdvantage_loss(vNom1_0) to be False. Example:
                                                    ' with columns 4 and 5 holding 5 and 6, both
                                                    ' fAdvantage_loss(5) and fAdvantage_loss(6) must be
                                                    ' False.
                                                    If Not myGlobalData.f2.fAdvantage_loss(vNom3_3) And Not myGlobalData.f2.fAdvantage_loss(vNom3_4) Then
                                                        ' This is the fourth nested pass over the same
                                                        ' table, so in the worst case the work grows with
                                                        ' the fourth power of vNumPozicIgrok24.
                                                        For i4 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                            Dim vvNom4 As Integer = myGlobalData.vPozicIgrok24(i4, 0)
                                                            ' One more link, to a row keyed by column 1 of the
                                                            ' i3 row. That row's pair must be disjoint from the
                                                            ' i3 pair.
                                                            If vvNom4 = vN3 Then
                                                                ' In the example, a row keyed 9 with pair (6, 7)
                                                                ' passes the next test, because 6 and 7 differ from
                                                                ' both 4 and 3. A pair (3, 6) would fail.
                                                                Dim vN4 As Integer = myGlobalData.vPozicIgrok24(i4, 1)
                                                                Dim vNom4_3 As Integer = myGlobalData.vPozicIgrok24(i4, 4)
                                                                Dim vNom4_4 As Integer = myGlobalData.vPozicIgrok24(i4, 5)
                                                                Dim vNom4_1 As Integer = myGlobalData.vPozicIgrok24(i4, 2)
                                                                Dim vNom4_2 As Integer = myGlobalData.vPozicIgrok24(i4, 3)
                                                                Dim vNom4_0 As Integer = myGlobalData.vPozicIgrok24(i4, 0)

                                                                ' For the i4 row, only its pair is checked; its
                                                                ' columns 4 and 5 are not tested. vNom3_0 and n do
                                                                ' not change inside the i4 loop, so
                                                                ' fCourseIsResolved_2 receives the same arguments
                                                                ' for each i4 row that passes this test, until one
                                                                ' call returns True.
                                                                If (vNom4_1 <> vNom3_1 And vNom4_2 <> vNom3_1 And vNom4_1 <> vNom3_2 And vNom4_2 <> vNom3_2) Then 'не идет 4z
                                                                    ' fCourseIsResolved_2 is the last gate, called with
                                                                    ' the middle row's key and the same n. Only when it
                                                                    ' returns True is a position stored.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(vNom3_0, n) Then
                                                                        ' The stored value is vNom3_0, which equals vN2, the
                                                                        ' key reached by the first link, not the key of the
                                                                        ' outer row.
                                                                        myGlobalData.vPozicIgrok = vNom3_0
                                                                        ' With the example chain, fCourseIsResolved_2(8, 2)
                                                                        ' returning True stores 8 and sets vFlag3 to 1.
                                                                        vFlag3 = 1
                                                                        ' Ends all four loops at once, so rows later in
                                                                        ' table 24 are never considered once a chain is
                                                                        ' accepted.
                                                                        Exit Sub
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
                        End If
                    Next
                End If

            Next
        End If

        'если проверяем на выигрыш игрок 1 номер n=1
        If n = 1 Then
            ' Mirror of the n = 2 branch. It walks table 24 of the Protivnik side and uses
            ' fAdvantage_prize_4Z for the column checks.
            For i1 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                ' This branch reads vPozicProtivnik24 and bounds every loop by
                ' vNumPozicProtivnik24. When n = 1, the Igrok-side table 24 is not touched.
                Dim vN1 As Integer = myGlobalData.vPozicProtivnik24(i1, 1)
                Dim vNom1_3 As Integer = myGlobalData.vPozicProtivnik24(i1, 4)
                Dim vNom1_4 As Integer = myGlobalData.vPozicProtivnik24(i1, 5)
                Dim vNom1_1 As Integer = myGlobalData.vPozicProtivnik24(i1, 2)
                Dim vNom1_2 As Integer = myGlobalData.vPozicProtivnik24(i1, 3)
                Dim vNom1_0 As Integer = myGlobalData.vPozicProtivnik24(i1, 0)

                If True Then
                    ' This branch's example: Protivnik rows keyed 3 with pairs (10, 11) and (12,
                    ' 13). The second row's column 1, say 6, becomes the link.
                    For i2 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        Dim vvNom2 As Integer = myGlobalData.vPozicProtivnik24(i2, 0)

                        If vvNom2 = vNom1_0 Then
                            Dim vN2 As Integer = myGlobalData.vPozicProtivnik24(i2, 1)
                            Dim vNom2_3 As Integer = myGlobalData.vPozicProtivnik24(i2, 4)
                            Dim vNom2_4 As Integer = myGlobalData.vPozicProtivnik24(i2, 5)
                            Dim vNom2_1 As Integer = myGlobalData.vPozicProtivnik24(i2, 2)
                            Dim vNom2_2 As Integer = myGlobalData.vPozicProtivnik24(i2, 3)
                            Dim vNom2_0 As Integer = myGlobalData.vPozicProtivnik24(i2, 0)

                            ' Same disjoint-pair rule as the n = 2 branch. Columns 4 and 5 are
                            ' tested with fAdvantage_prize_4Z.
                            If (vNom2_1 <> vNom1_1 And vNom2_2 <> vNom1_1 And vNom2_1 <> vNom1_2 And vNom2_2 <> vNom1_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNom2_3) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNom2_4) Then 'не идет 4z

                                If True Then
                                    ' Each row keyed vN2, which is 6 in the example, starts its
                                    ' own attempt.
                                    For i3 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        Dim vvNom3 As Integer = myGlobalData.vPozicProtivnik24(i3, 0)
                                        If vvNom3 = vN2 Then
                                            Dim vN3 As Integer = myGlobalData.vPozicProtivnik24(i3, 1)
                                            Dim vNom3_3 As Integer = myGlobalData.vPozicProtivnik24(i3, 4)
                                            Dim vNom3_4 As Integer = myGlobalData.vPozicProtivnik24(i3, 5)
                                            Dim vNom3_1 As Integer = myGlobalData.vPozicProtivnik24(i3, 2)
                                            Dim vNom3_2 As Integer = myGlobalData.vPozicProtivnik24(i3, 3)
                                            Dim vNom3_0 As Integer = myGlobalData.vPozicProtivnik24(i3, 0)

                                            ' The pair must be the i2 pair in some order: (13, 12)
                                            ' qualifies, and (12, 14) does not.
                                            If vNom3_1 = vNom2_1 And vNom3_2 = vNom2_2 Or vNom3_2 = vNom2_1 And vNom3_1 = vNom2_2 Then
                                                ' The closing check ties the third row back to the
                                                ' first. The key 3 must appear in column 4 or 5, for
                                                ' example with columns 3 and 20.
                                                If vNom1_0 = vNom3_3 Or vNom1_0 = vNom3_4 Then 'идет 4z

                                                    ' Since one of those columns is 3,
                                                    ' fAdvantage_prize_4Z(3) must be False here. In the
                                                    ' example, fAdvantage_prize_4Z(20) must be False as
                                                    ' well.
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vNom3_3) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNom3_4) Then
                                                        For i4 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                            Dim vvNom4 As Integer = myGlobalData.vPozicProtivnik24(i4, 0)
                                                            ' This row is keyed by the i3 row's column-1 link.
                                                            ' Its pair must share no value with (13, 12), so
                                                            ' (14, 15) passes and (12, 15) fails.
                                                            If vvNom4 = vN3 Then
                                                                Dim vN4 As Integer = myGlobalData.vPozicProtivnik24(i4, 1)
                                                                Dim vNom4_3 As Integer = myGlobalData.vPozicProtivnik24(i4, 4)
                                                                Dim vNom4_4 As Integer = myGlobalData.vPozicProtivnik24(i4, 5)
                                                                Dim vNom4_1 As Integer = myGlobalData.vPozicProtivnik24(i4, 2)
                                                                Dim vNom4_2 As Integer = myGlobalData.vPozicProtivnik24(i4, 3)
                                                                Dim vNom4_0 As Integer = myGlobalData.vPozicProtivnik24(i4, 0)

                                                                If (vNom4_1 <> vNom3_1 And vNom4_2 <> vNom3_1 And vNom4_1 <> vNom3_2 And vNom4_2 <> vNom3_2) Then ' не идет 4z
                                                                    ' n is 1 here, so in the example the call is
                                                                    ' fCourseIsResolved_2(6, 1). It repeats for each i4
                                                                    ' row that passes the pair test.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(vNom3_0, n) Then
                                                                        ' Stored in vPozicIgrok, the same field the n = 2
                                                                        ' branch uses, whichever side was checked.
                                                                        myGlobalData.vPozicIgrok = vNom3_0
                                                                        ' As in the n = 2 branch, the stored value is the i3
                                                                        ' row's key, 6 in the example, not the outer row's
                                                                        ' key 3.
                                                                        vFlag3 = 1
                                                                        ' Leaves the four nested loops at once; any later
                                                                        ' rows of vPozicProtivnik24 are never examined.
                                                                        Exit Sub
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
                        End If
                    Next
                End If

            Next
        End If

    End Sub
#End Region


End Class
