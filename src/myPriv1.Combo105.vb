' Searches precomputed position tables for a chain of rows linked by shared values and, on the
' first chain that passes every check, stores the chain's starting key in vPozicIgrok, sets vFlag3
' to 1 and returns at once. fCombo105 goes from a 24-table row to its 12-table partner, to a
' 24-table row keyed by one of three 12-table values, to a 24-table row keyed by that row's column
' 1, to a 24-table row holding one of the two leftover values, and ends on a 20-table row.
' fProtection_4_14Z_13_K23_Plus_23_13_24Z builds a similar chain over the opponent's 20, 30 and 24
' tables. Both only read the shared tables and their count fields. Neither resets vPozicIgrok or
' vFlag3 when nothing qualifies, so a caller that must tell a new hit from an older value has to
' clear vFlag3 before the call.
Partial Public Class myPriv1

#Region "Процедура комбо бьет три козыря -> 4 козыря"

    ''' <summary>
    ''' n chooses the side: 2 uses the Igrok tables with fAdvantage_loss, 1 uses the Protivnik
    ''' tables with fAdvantage_prize_4Z, and any other value returns without doing anything. The
    ''' loops nest six deep (k00, k20, k60, k30, k40, k50), so the work grows with the product of
    ''' the table sizes. The first chain found wins, so the order of rows in the tables decides
    ''' which start key is reported.
    ''' </summary>
    Private Sub fCombo105(ByVal n As Integer)
        '26/02/2012
        'Комбо. Избавляется от трех козырей
        Dim k00, k20, k30, k40, k50, k60 As Integer
        ' The c variables are scratch slots shared by all loop levels. c01 is rewritten at the top
        ' of every loop, so each test reads the value from the loop entered most recently. c04 is
        ' written only by the outermost loop and becomes the reported result, so inner code must
        ' not assign it.
        Dim c00, c01, c02, c03, c04, c05, c06, c07, c08, c09, c10, c11, c12, c13, c14, c15, c16, c17, c18, c19 As Integer
        Dim c20, c21, c22, c23, c24, c25, c26 As Integer
        Dim c98, c99, c101 As Integer
        ' The whole chain below runs only when Igrok is "+". Otherwise control falls through to
        ' the n = 1 test, which then fails, and the sub ends.
        If n = 2 Then
            If Igrok = "+" Then
                ' Each 24-table row is a candidate start. Its column 0 is kept in c04 for the
                ' result, and its columns 1, 4 and 5 must all give False from fAdvantage_loss
                ' before the 12-table is searched.
                For k00 = 0 To vNumPozicIgrok24 - 1
                    c00 = vPozicIgrok24(k00, 1)
                    c05 = vPozicIgrok24(k00, 4)
                    c10 = vPozicIgrok24(k00, 5)
                    c06 = vPozicIgrok24(k00, 2)
                    c08 = vPozicIgrok24(k00, 3)
                    c04 = vPozicIgrok24(k00, 0)
                    If f2.fAdvantage_loss(c00) = False And f2.fAdvantage_loss(c05) = False And f2.fAdvantage_loss(c10) = False Then
                        'Проверка кончилась: козыря нет.
                        For k20 = 0 To vNumPozicIgrok12 - 1
                            c01 = vPozicIgrok12(k20, 0)
                            c99 = c01
                            If c99 = c04 Then
                                c02 = vPozicIgrok12(k20, 0)
                                ' Columns 1 to 3 of the 12-table row (c07, c11, c09) are the three
                                ' keys for the next level. Columns 4 and 5 (c03, c24) only gate
                                ' the step and must both test False.
                                c07 = vPozicIgrok12(k20, 1)
                                c11 = vPozicIgrok12(k20, 2)
                                c09 = vPozicIgrok12(k20, 3)
                                c03 = vPozicIgrok12(k20, 4)
                                c24 = vPozicIgrok12(k20, 5)
                                If f2.fAdvantage_loss(c03) = False And f2.fAdvantage_loss(c24) = False Then
                                    'Проверка кончилась: козыря нет.
                                    If True Then
                                        ' Scans the whole 24-table for rows whose column 0 equals
                                        ' any of the three keys. From a matching row, column 1
                                        ' (c15) is the key for the k30 level, and columns 4 and 5
                                        ' (read into c06 and c08) must test False.
                                        For k60 = 0 To vNumPozicIgrok24 - 1
                                            c01 = vPozicIgrok24(k60, 0)
                                            c98 = c01
                                            'Сделано (!!!)
                                            If c98 = c07 OrElse c98 = c11 OrElse c98 = c09 Then
                                                c15 = vPozicIgrok24(k60, 1)
                                                c06 = vPozicIgrok24(k60, 4)
                                                c08 = vPozicIgrok24(k60, 5)
                                                c20 = vPozicIgrok24(k60, 2)
                                                c10 = vPozicIgrok24(k60, 3)
                                                c00 = vPozicIgrok24(k60, 0)
                                                If f2.fAdvantage_loss(c06) = False And f2.fAdvantage_loss(c08) = False Then
                                                    'Проверка кончилась: козыря нет.
                                                    If True Then
                                                        ' Works out which of the three keys this row matched
                                                        ' and puts the other two in c13 and c14, keeping the
                                                        ' order c07, c11, c09. Example: c07 = 5, c11 = 8,
                                                        ' c09 = 12 and c01 = 8 gives c13 = 5, c14 = 12. With
                                                        ' equal keys the first test wins, so c07 = c11 = 8
                                                        ' and c01 = 8 gives c13 = 8, c14 = 12.
                                                        c101 = 0
                                                        If c101 = 0 Then
                                                            If c01 = c07 Then
                                                                c13 = c11
                                                                c14 = c09
                                                                c101 = 1
                                                            End If
                                                        End If
                                                        If c101 = 0 Then
                                                            If c01 = c11 Then
                                                                c13 = c07
                                                                c14 = c09
                                                                c101 = 1
                                                            End If
                                                        End If
                                                        If c101 = 0 Then
                                                            If c01 = c09 Then
                                                                c13 = c07
                                                                c14 = c11
                                                                c101 = 1
                                                            End If
                                                        End If
                                                        ' c101 is always 1 at this point, because c01 passed
                                                        ' the OrElse test on the three keys, so one of the
                                                        ' three branches above always fires.
                                                        If c101 = 1 Then
                                                            If True Then
                                                                ' Follows the chain from c15 to 24-table rows whose
                                                                ' column 0 equals it. Such a row goes on only if
                                                                ' fCourseIsResolved_2 returns False for that key
                                                                ' with the current n, and its columns 1, 4 and 5 all
                                                                ' test False.
                                                                For k30 = 0 To vNumPozicIgrok24 - 1
                                                                    c01 = vPozicIgrok24(k30, 0)
                                                                    c98 = c01
                                                                    If c98 = c15 Then
                                                                        c12 = vPozicIgrok24(k30, 1)
                                                                        c05 = vPozicIgrok24(k30, 4)
                                                                        c10 = vPozicIgrok24(k30, 5)
                                                                        c06 = vPozicIgrok24(k30, 2)
                                                                        c08 = vPozicIgrok24(k30, 3)
                                                                        c21 = vPozicIgrok24(k30, 0)
                                                                        ' At this point c01 holds the k30 row's column 0,
                                                                        ' which equals c15, so the key passed to
                                                                        ' fCourseIsResolved_2 is the chain key and not a
                                                                        ' column of an earlier row.
                                                                        If f2.fCourseIsResolved_2(c01, n) = False And f2.fAdvantage_loss(c12) = False And f2.fAdvantage_loss(c05) = False And f2.fAdvantage_loss(c10) = False Then
                                                                            If True Then
                                                                                ' Scans every 24-table row again, looking for one
                                                                                ' whose column 4 or column 5 holds one of the
                                                                                ' leftover keys c13 or c14. No column-0 link to the
                                                                                ' k30 row is required here.
                                                                                For k40 = 0 To vNumPozicIgrok24 - 1
                                                                                    c01 = vPozicIgrok24(k40, 4)
                                                                                    c17 = vPozicIgrok24(k40, 5)
                                                                                    ' The four tests run in a fixed order: column 4
                                                                                    ' against c13, column 4 against c14, column 5
                                                                                    ' against c13, column 5 against c14. c18 gets the
                                                                                    ' row's other column and c19 the other leftover key.
                                                                                    ' Example: c13 = 5, c14 = 12, column 4 = 12, column
                                                                                    ' 5 = 30 gives c18 = 30, c19 = 5. Column 4 = 5 with
                                                                                    ' column 5 = 12 stops at the first test and gives
                                                                                    ' c18 = 12, c19 = 12.
                                                                                    c16 = 0
                                                                                    If c16 = 0 Then
                                                                                        If c01 = c13 Then
                                                                                            c18 = c17
                                                                                            c19 = c14
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If c16 = 0 Then
                                                                                        If c01 = c14 Then
                                                                                            c18 = c17
                                                                                            c19 = c13
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If c16 = 0 Then
                                                                                        If c17 = c13 Then
                                                                                            c18 = c01
                                                                                            c19 = c14
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If c16 = 0 Then
                                                                                        If c17 = c14 Then
                                                                                            c18 = c01
                                                                                            c19 = c13
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    ' On a hit, c22 (column 0) becomes the join key for
                                                                                    ' the 20-table and c23 (column 1) is gated. The
                                                                                    ' row's column 1, the unmatched column c18 and the
                                                                                    ' leftover key c19 must all test False.
                                                                                    If c16 = 1 Then
                                                                                        c23 = vPozicIgrok24(k40, 1)
                                                                                        c05 = vPozicIgrok24(k40, 4)
                                                                                        c10 = vPozicIgrok24(k40, 5)
                                                                                        c06 = vPozicIgrok24(k40, 2)
                                                                                        c08 = vPozicIgrok24(k40, 3)
                                                                                        c22 = vPozicIgrok24(k40, 0)
                                                                                        If f2.fAdvantage_loss(c23) = False And f2.fAdvantage_loss(c18) = False And f2.fAdvantage_loss(c19) = False Then
                                                                                            'Проверка кончилась: козыря нет.
                                                                                            If True Then
                                                                                                If True Then
                                                                                                    If True Then
                                                                                                        ' Final link: a 20-table row whose column 0 equals
                                                                                                        ' c22 and whose column 1 equals c18 completes the
                                                                                                        ' chain. Rows with the right key but a different
                                                                                                        ' column 1 are passed over.
                                                                                                        For k50 = 0 To vNumPozicIgrok20 - 1
                                                                                                            c01 = vPozicIgrok20(k50, 0)
                                                                                                            c99 = c01
                                                                                                            If c99 = c22 Then
                                                                                                                c02 = vPozicIgrok20(k50, 0)
                                                                                                                c25 = vPozicIgrok20(k50, 1)
                                                                                                                c26 = vPozicIgrok20(k50, 3)
                                                                                                                c03 = vPozicIgrok20(k50, 4)
                                                                                                                c24 = vPozicIgrok20(k50, 5)
                                                                                                                If c18 = c25 Then
                                                                                                                    ' Reports the start key from the outermost row, not
                                                                                                                    ' any value from the inner rows. Exit Sub abandons
                                                                                                                    ' all the enclosing loops, so no later candidate can
                                                                                                                    ' overwrite the result.
                                                                                                                    vPozicIgrok = c04
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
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
                            End If
                        Next
                    End If
                Next
            End If
        End If
        ' Mirrors the n = 2 chain step for step, but over the Protivnik tables and their counts,
        ' and every gate uses fAdvantage_prize_4Z instead of fAdvantage_loss. It runs only when
        ' Protivnik is "+". The result still goes into vPozicIgrok.
        If n = 1 Then
            If Protivnik = "+" Then
                ' The outer Protivnik 24-table row supplies c04, the value reported on success.
                ' Columns 1, 4 and 5 must all give False from fAdvantage_prize_4Z.
                For k00 = 0 To vNumPozicProtivnik24 - 1
                    c00 = vPozicProtivnik24(k00, 1)
                    c05 = vPozicProtivnik24(k00, 4)
                    c10 = vPozicProtivnik24(k00, 5)
                    c06 = vPozicProtivnik24(k00, 2)
                    c08 = vPozicProtivnik24(k00, 3)
                    c04 = vPozicProtivnik24(k00, 0)
                    If f2.fAdvantage_prize_4Z(c00) = False And f2.fAdvantage_prize_4Z(c05) = False And f2.fAdvantage_prize_4Z(c10) = False Then
                        'Проверка кончилась: козырей ровно НЕТ
                        For k20 = 0 To vNumPozicProtivnik12 - 1
                            c01 = vPozicProtivnik12(k20, 0)
                            c99 = c01
                            If c99 = c04 Then
                                c02 = vPozicProtivnik12(k20, 0)
                                c07 = vPozicProtivnik12(k20, 1)
                                c11 = vPozicProtivnik12(k20, 2)
                                c09 = vPozicProtivnik12(k20, 3)
                                c03 = vPozicProtivnik12(k20, 4)
                                c24 = vPozicProtivnik12(k20, 5)
                                If f2.fAdvantage_prize_4Z(c03) = False And f2.fAdvantage_prize_4Z(c24) = False Then
                                    'Проверка кончилась: козырей ровно НЕТ
                                    If True Then
                                        ' Accepts any Protivnik 24-table row keyed by one of c07,
                                        ' c11 or c09. Its column 1 (c15) leads the next step, and
                                        ' its columns 4 and 5 must test False.
                                        For k60 = 0 To vNumPozicProtivnik24 - 1
                                            c01 = vPozicProtivnik24(k60, 0)
                                            c98 = c01
                                            'Сделано (!!!)
                                            If c98 = c07 OrElse c98 = c11 OrElse c98 = c09 Then
                                                c15 = vPozicProtivnik24(k60, 1)
                                                c06 = vPozicProtivnik24(k60, 4)
                                                c08 = vPozicProtivnik24(k60, 5)
                                                c20 = vPozicProtivnik24(k60, 2)
                                                c10 = vPozicProtivnik24(k60, 3)
                                                c00 = vPozicProtivnik24(k60, 0)
                                                If f2.fAdvantage_prize_4Z(c06) = False And f2.fAdvantage_prize_4Z(c08) = False Then
                                                    'Проверка кончилась: козырей ровно НЕТ
                                                    If True Then
                                                        ' Same selection as in the n = 2 chain: the key that
                                                        ' c01 matched is dropped and the other two go to c13
                                                        ' and c14, with the earliest of c07, c11, c09 taking
                                                        ' priority when keys repeat.
                                                        c101 = 0
                                                        If c101 = 0 Then
                                                            If c01 = c07 Then
                                                                c13 = c11
                                                                c14 = c09
                                                                c101 = 1
                                                            End If
                                                        End If
                                                        If c101 = 0 Then
                                                            If c01 = c11 Then
                                                                c13 = c07
                                                                c14 = c09
                                                                c101 = 1
                                                            End If
                                                        End If
                                                        If c101 = 0 Then
                                                            If c01 = c09 Then
                                                                c13 = c07
                                                                c14 = c11
                                                                c101 = 1
                                                            End If
                                                        End If
                                                        If c101 = 1 Then
                                                            If True Then
                                                                ' Rows keyed by c15 go on only when
                                                                ' fCourseIsResolved_2(c15, 1) is False and columns
                                                                ' 1, 4 and 5 test False. Here too c01 equals c15
                                                                ' when the call is made.
                                                                For k30 = 0 To vNumPozicProtivnik24 - 1
                                                                    c01 = vPozicProtivnik24(k30, 0)
                                                                    c98 = c01
                                                                    If c98 = c15 Then
                                                                        c12 = vPozicProtivnik24(k30, 1)
                                                                        c05 = vPozicProtivnik24(k30, 4)
                                                                        c10 = vPozicProtivnik24(k30, 5)
                                                                        c06 = vPozicProtivnik24(k30, 2)
                                                                        c08 = vPozicProtivnik24(k30, 3)
                                                                        c21 = vPozicProtivnik24(k30, 0)
                                                                        If f2.fCourseIsResolved_2(c01, n) = False And f2.fAdvantage_prize_4Z(c12) = False And f2.fAdvantage_prize_4Z(c05) = False And f2.fAdvantage_prize_4Z(c10) = False Then
                                                                            'Проверка кончилась
                                                                            If True Then
                                                                                ' Any Protivnik 24-table row with c13 or c14 in
                                                                                ' column 4 or 5 qualifies, whatever its column 0.
                                                                                For k40 = 0 To vNumPozicProtivnik24 - 1
                                                                                    c01 = vPozicProtivnik24(k40, 4)
                                                                                    c17 = vPozicProtivnik24(k40, 5)
                                                                                    ' Example: c13 = 7, c14 = 3, column 4 = 9, column 5
                                                                                    ' = 3. The first three tests fail and the fourth
                                                                                    ' sets c18 = 9 and c19 = 7.
                                                                                    c16 = 0
                                                                                    If c16 = 0 Then
                                                                                        If c01 = c13 Then
                                                                                            c18 = c17
                                                                                            c19 = c14
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If c16 = 0 Then
                                                                                        If c01 = c14 Then
                                                                                            c18 = c17
                                                                                            c19 = c13
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If c16 = 0 Then
                                                                                        If c17 = c13 Then
                                                                                            c18 = c01
                                                                                            c19 = c14
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If c16 = 0 Then
                                                                                        If c17 = c14 Then
                                                                                            c18 = c01
                                                                                            c19 = c13
                                                                                            c16 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If c16 = 1 Then
                                                                                        c23 = vPozicProtivnik24(k40, 1)
                                                                                        c05 = vPozicProtivnik24(k40, 4)
                                                                                        c10 = vPozicProtivnik24(k40, 5)
                                                                                        c06 = vPozicProtivnik24(k40, 2)
                                                                                        c08 = vPozicProtivnik24(k40, 3)
                                                                                        c22 = vPozicProtivnik24(k40, 0)
                                                                                        ' The row's column 1, its unmatched column c18 and
                                                                                        ' the leftover key c19 must all give False from
                                                                                        ' fAdvantage_prize_4Z before the Protivnik 20-table
                                                                                        ' is checked.
                                                                                        If f2.fAdvantage_prize_4Z(c23) = False And f2.fAdvantage_prize_4Z(c18) = False And f2.fAdvantage_prize_4Z(c19) = False Then
                                                                                            'Проверка кончилась: козырей ровно НЕТ
                                                                                            If True Then
                                                                                                If True Then
                                                                                                    If True Then
                                                                                                        ' The chain is complete when a Protivnik 20-table
                                                                                                        ' row has column 0 equal to c22, the k40 row's
                                                                                                        ' column 0, and column 1 equal to c18.
                                                                                                        For k50 = 0 To vNumPozicProtivnik20 - 1
                                                                                                            c01 = vPozicProtivnik20(k50, 0)
                                                                                                            c99 = c01
                                                                                                            If c99 = c22 Then
                                                                                                                c02 = vPozicProtivnik20(k50, 0)
                                                                                                                c25 = vPozicProtivnik20(k50, 1)
                                                                                                                c26 = vPozicProtivnik20(k50, 3)
                                                                                                                c03 = vPozicProtivnik20(k50, 4)
                                                                                                                c24 = vPozicProtivnik20(k50, 5)
                                                                                                                If c18 = c25 Then
                                                                                                                    ' Stores the outer Protivnik start key c04 in
                                                                                                                    ' vPozicIgrok, the same field the n = 2 branch
                                                                                                                    ' fills, sets vFlag3 and stops the search at once.
                                                                                                                    vPozicIgrok = c04
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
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
                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub

#End Region

#Region "Процедура - защита от кустарника -> 4-10-6 или 4-11-6 (4-Х-13)"

    ''' <summary>
    ''' Takes no parameters and reads only the Protivnik 20, 30 and 24 tables. On the first
    ''' qualifying chain it writes the 20-table key c00 into vPozicIgrok, sets vFlag3 to 1 and
    ''' returns. Otherwise both fields keep their previous values. The loops nest five deep, so the
    ''' cost grows with the product of the table sizes.
    ''' </summary>
    Private Sub fProtection_4_14Z_13_K23_Plus_23_13_24Z()
        'Защита от кустарника -> 4-10-6 или 4-11-6 (4-Х-13)
        'Попадает на кустарник ЧЕРВЫ (небольшое козырное или игрушечное)
        'Защита: 4-10-6 или 4-11-6 (4-А-Q и 4-А-K)
        Dim k00, k20, k97, k98, k99 As Integer
        Dim c00, c01, c02, c03, c04, c05, c06, c07, c08, c09, c10, c11, c12, c13, c14, c15, c16, c17, c18, c19 As Integer
        Dim c20, c21, c22, c23, c24, c25 As Integer
        ' Each Protivnik 20-table row is a candidate start. fPosRoundPos must be True for its
        ' columns 0 and 1, and fAdvantage_prize_4Z must be False for column 1. Column 0 (c00) is
        ' the value reported on success.
        For k20 = 0 To vNumPozicProtivnik20 - 1
            c00 = vPozicProtivnik20(k20, 0)
            c01 = vPozicProtivnik20(k20, 1)
            c03 = vPozicProtivnik20(k20, 3)
            c04 = vPozicProtivnik20(k20, 4)
            c24 = vPozicProtivnik20(k20, 5)
            If f2.fPosRoundPos(c00, c01) = True And f2.fAdvantage_prize_4Z(c01) = False Then
                If True Then
                    ' This loop only checks that the 30-table has a row whose column 0 equals c00;
                    ' nothing else is read from it. If several rows share that key, the whole
                    ' inner search repeats once for each of them.
                    For k00 = 0 To vNumPozicProtivnik30 - 1
                        c02 = vPozicProtivnik30(k00, 0)
                        If c02 = c00 Then
                            ' Picks Protivnik 24-table rows keyed by c00. Column 1 (c07) is the
                            ' key for the next row and must test False. Columns 2 and 3 (c06, c08)
                            ' are a pair that the next row must repeat. Columns 4 and 5 (c05, c10)
                            ' are kept for the c25 step. c04 is overwritten here with column 0,
                            ' which equals c00.
                            For k98 = 0 To vNumPozicProtivnik24 - 1
                                c02 = vPozicProtivnik24(k98, 0)
                                If c02 = c00 Then
                                    c07 = vPozicProtivnik24(k98, 1)
                                    c05 = vPozicProtivnik24(k98, 4)
                                    c10 = vPozicProtivnik24(k98, 5)
                                    c06 = vPozicProtivnik24(k98, 2)
                                    c08 = vPozicProtivnik24(k98, 3)
                                    c04 = vPozicProtivnik24(k98, 0)
                                    If f2.fAdvantage_prize_4Z(c07) = False Then
                                        If True Then
                                            ' Follows c07 to 24-table rows keyed by it. From such
                                            ' a row, column 1 (c09) leads to the 20-table, and
                                            ' columns 4 and 5 (c19, c20) are kept for the c13
                                            ' step.
                                            For k99 = 0 To vNumPozicProtivnik24 - 1
                                                c02 = vPozicProtivnik24(k99, 0)
                                                If c02 = c07 Then
                                                    c09 = vPozicProtivnik24(k99, 1)
                                                    c19 = vPozicProtivnik24(k99, 4)
                                                    c20 = vPozicProtivnik24(k99, 5)
                                                    c21 = vPozicProtivnik24(k99, 2)
                                                    c22 = vPozicProtivnik24(k99, 3)
                                                    c23 = vPozicProtivnik24(k99, 0)
                                                    ' Columns 2 and 3 of both rows must hold the same
                                                    ' pair of values in either order. Example: c06 = 3,
                                                    ' c08 = 7 accepts 3, 7 or 7, 3 but rejects 3, 3.
                                                    If (c21 = c06 And c22 = c08) Or (c22 = c06 And c21 = c08) Then
                                                        If True Then
                                                            ' The chain needs a 20-table row keyed by c09, the
                                                            ' k99 row's column 1. Its column 1 (c12) must test
                                                            ' False. Several such rows are each tried.
                                                            For k97 = 0 To vNumPozicProtivnik20 - 1
                                                                c02 = vPozicProtivnik20(k97, 0)
                                                                If c02 = c09 Then
                                                                    c11 = vPozicProtivnik20(k97, 0)
                                                                    c12 = vPozicProtivnik20(k97, 1)
                                                                    c16 = vPozicProtivnik20(k97, 3)
                                                                    c17 = vPozicProtivnik20(k97, 4)
                                                                    c18 = vPozicProtivnik20(k97, 5)
                                                                    If f2.fAdvantage_prize_4Z(c12) = False Then
                                                                        If True Then
                                                                            ' c13 takes whichever of the k99 row's columns 4 and
                                                                            ' 5 is not c00, and c14 records whether c00 appeared
                                                                            ' in either one. Example: c00 = 4, c19 = 4, c20 = 9
                                                                            ' gives c13 = 9. If both columns equal c00, the
                                                                            ' first test wins and c13 = c00.
                                                                            c14 = 0
                                                                            If c14 = 0 Then
                                                                                If c00 = c19 Then
                                                                                    c13 = c20
                                                                                    c14 = 1
                                                                                End If
                                                                            End If
                                                                            If c14 = 0 Then
                                                                                If c00 = c20 Then
                                                                                    c13 = c19
                                                                                    c14 = 1
                                                                                End If
                                                                            End If
                                                                            ' Does the same for the k98 row: c25 takes whichever
                                                                            ' of its columns 4 and 5 is not c09, and c15 records
                                                                            ' the hit. Example: c05 = 11, c10 = 9, c09 = 9 gives
                                                                            ' c25 = 11.
                                                                            c15 = 0
                                                                            If c15 = 0 Then
                                                                                If c09 = c05 Then
                                                                                    c25 = c10
                                                                                    c15 = 1
                                                                                End If
                                                                            End If
                                                                            If c15 = 0 Then
                                                                                If c09 = c10 Then
                                                                                    c25 = c05
                                                                                    c15 = 1
                                                                                End If
                                                                            End If
                                                                            ' Both links must exist before c13 and c25 are
                                                                            ' tested. Their values can be left over from an
                                                                            ' earlier row only when a flag is 0, and in that
                                                                            ' case they are never read, so stale values cannot
                                                                            ' pass the test.
                                                                            If c14 = 1 And c15 = 1 Then
                                                                                If f2.fAdvantage_prize_4Z(c13) = False And f2.fAdvantage_prize_4Z(c25) = False Then
                                                                                    ' Reports the outer 20-table key c00 and exits at
                                                                                    ' once, so the first qualifying chain in table order
                                                                                    ' decides the result.
                                                                                    vPozicIgrok = c00
                                                                                    vFlag3 = 1
                                                                                    Exit Sub
                                                                                End If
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
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        Next
    End Sub

#End Region

End Class
