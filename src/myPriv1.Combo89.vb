' Two private searches over position tables held in class fields, each ending, on success, by
' writing a cell value into vPozicIgrok and setting vFlag3 to 1. fCombo89 uses n to pick the Igrok
' tables (n = 2) or the Protivnik tables (n = 1). It chains lookups from the tables ending in 20
' to 15, to 13, and back to 20 twice, passing every linked cell through the checks on f2, and
' returns at the first chain that passes. The second method runs only when Igrok is "+": it joins
' the Protivnik tables ending in 37 and 24 and tests membership in the one-dimensional Protivnik4
' list, in a strict pass and then a relaxed pass. Neither method writes vFlag3 when nothing
' matches, so it then keeps whatever value it held before the call.
Partial Public Class myPriv1

    ''' <summary>
    ''' Searches five nested levels, joined on column 0 of each table, for a chain whose linked
    ''' cells all fail the check for the chosen side, and stops at the first complete chain with
    ''' Exit Sub. The row order of the tables therefore decides which answer wins. When n is 2, the
    ''' Igrok tables are used with fAdvantage_loss; when n is 1, the Protivnik tables are used with
    ''' fAdvantage_prize_4Z. Any other n leaves every field untouched. Locals are not cleared
    ''' between rows, so each one holds whatever the most recent row at any level wrote into it.
    ''' </summary>
    Private Sub fCombo89(ByVal n As Integer)
        'завершение в 3ф - 3х ходов
        '20-15-13-20
        'Item  -- Defensive
        Dim qCheck1 As Integer
        Dim qCheck2 As Integer
        Dim qCheck3 As Integer
        Dim qCheck4 As Integer
        Dim qCheck5 As Integer
        Dim qCheck6 As Integer
        Dim qCheck7 As Integer
        'Item -- Defensive
        Dim qDefensive1 As Integer
        Dim qDefensive2 As Integer
        Dim qDefensive3 As Integer
        Dim qDefensive4 As Integer
        Dim qDefensive5 As Integer
        Dim qDefensive6 As Integer
        Dim qDefensive7 As Integer
        Dim qDefensive8 As Integer
        Dim qDefensive9 As Integer
        ' Key of the matching row of the 15 table, which by the join always equals qCheck2.
        Dim qItem_1 As Integer
        ' Status column read first from the 15 table (column 8) and then overwritten from the 13
        ' table (column 9); each level tests its own copy.
        Dim vCheck1 As Integer
        ' vContour2 and vContour1 receive the two cells of the 13-table triple (qDefensive5,
        ' qDefensive6, qDefensive7) that were not matched at the first return to the 20 table,
        ' kept in their original order.
        Dim vContour1 As Integer
        Dim vContour2 As Integer
        ' One-shot selector reused at three levels: it is reset to 0 before each group of mutually
        ' exclusive tests and set to 1 by the first test that hits, so later tests in the same
        ' group are skipped.
        Dim flag1 As Integer
        ' The last cell of the triple that was not matched at either return to the 20 table; it
        ' must pass the side check before a result is written.
        Dim vContour44 As Integer
        ' The partner of the matched cell in the pair (qDefensive1, qDefensive3) from the 15
        ' table.
        Dim vContour11 As Integer
        '______________________________
        If n = 2 Then
            ' Outer scan over the first vNumPozicIgrok20 rows; a count of zero means no
            ' iterations. Column 0 (qCheck2) is the key used to join the 15 table and is also the
            ' value finally written to vPozicIgrok. Column 1 (qDefensive2) is carried down to
            ' exclude swapped rows and to feed fCheck_3Z.
            For q = 0 To vNumPozicIgrok20 - 1
                qCheck2 = vPozicIgrok20(q, 0)
                'Защита от Курса4
                qDefensive2 = vPozicIgrok20(q, 1)
                'выигрыш
                qCheck5 = vPozicIgrok20(q, 3)
                'Защита от Курса5
                qDefensive5 = vPozicIgrok20(q, 4)
                'Защита от Курса6
                qDefensive6 = vPozicIgrok20(q, 5)

                ' The outer row qualifies only if its column 1 cell fails fAdvantage_loss;
                ' otherwise none of its inner levels are searched.
                If f2.fAdvantage_loss(qDefensive2) = False Then
                    'Защита от Курса4 Check4 не должен вливаться в выигрыш
                    For w = 0 To vNumPozicIgrok15 - 1
                        ' Joins on column 0. If more than one row of the 15 table has this key,
                        ' each one is tried in turn.
                        If vPozicIgrok15(w, 0) = qCheck2 Then
                            'Item -- Defensive
                            qItem_1 = vPozicIgrok15(w, 0)
                            'защита от ХОДА 1
                            qDefensive1 = vPozicIgrok15(w, 1)
                            'защита от Курса3
                            qDefensive3 = vPozicIgrok15(w, 2)
                            'защита от Курса6
                            qDefensive6 = vPozicIgrok15(w, 6)
                            'защита от Курса7
                            qDefensive7 = vPozicIgrok15(w, 7)
                            'выигрыш
                            qCheck3 = vPozicIgrok15(w, 3)
                            'Институт проверки
                            vCheck1 = vPozicIgrok15(w, 8)

                            ' And binds tighter than Or in VB, so this reads Igrok = "0" Or (Igrok
                            ' = "+" And vCheck1 = 0). With "0" the status column is ignored, with
                            ' "+" it must be 0, and any other value fails. Or and And do not
                            ' short-circuit, so fAdvantage_loss is called for both columns 6 and 7
                            ' even when the first part is false. qDefensive6 here comes from the
                            ' 15 table and replaces the value read from the 20 table.
                            If (Igrok = "0" Or Igrok = "+" And vCheck1 = 0) And (f2.fAdvantage_loss(qDefensive6) = False) And (f2.fAdvantage_loss(qDefensive7) = False) Then
                                '"0"
                                'проверка
                                'защита от ХОДА 1 и Защита от Курса3 не должены вливаться в выигрыш
                                For q1 = 0 To vNumPozicIgrok13 - 1
                                    ' Accepts rows of the 13 table keyed by either cell of the
                                    ' pair. For example, with qDefensive1 = 7 and qDefensive3 =
                                    ' 12, rows keyed 7 and rows keyed 12 are both tried. Columns 3
                                    ' to 5 of the accepted row become the triple searched for
                                    ' next.
                                    If (vPozicIgrok13(q1, 0) = qDefensive1) Or (vPozicIgrok13(q1, 0) = qDefensive3) Then
                                        'Item -- Defensive
                                        qCheck1 = vPozicIgrok13(q1, 0)
                                        'защита от Курса5
                                        qDefensive5 = vPozicIgrok13(q1, 3)
                                        'Защита от Курса6
                                        qDefensive6 = vPozicIgrok13(q1, 4)
                                        'Защита от Курса7
                                        qDefensive7 = vPozicIgrok13(q1, 5)
                                        'выигрыш
                                        qCheck4 = vPozicIgrok13(q1, 8)
                                        'Институт проверки
                                        vCheck1 = vPozicIgrok13(q1, 9)
                                        ' Both column 8 and column 9 of the 13-table row must fail
                                        ' fAdvantage_loss; non-short-circuit And calls the check
                                        ' for both.
                                        If (f2.fAdvantage_loss(qCheck4) = False) And (f2.fAdvantage_loss(vCheck1) = False) Then
                                            ' Because the row filter guarantees that the key
                                            ' equals one cell of the pair, exactly one of these
                                            ' tests sets flag1 to 1. Keyed 7 with pair (7, 12),
                                            ' vContour11 becomes 12; keyed 12, it becomes 7. If
                                            ' both cells are equal, the first test wins.
                                            flag1 = 0
                                            If flag1 = 0 Then
                                                If qCheck1 = qDefensive1 Then
                                                    vContour11 = qDefensive3
                                                    flag1 = 1
                                                End If

                                            End If
                                            If flag1 = 0 Then
                                                If qCheck1 = qDefensive3 Then
                                                    vContour11 = qDefensive1
                                                    flag1 = 1
                                                End If
                                            End If
                                            '____________________________________________

                                            If flag1 = 1 Then
                                                ' The matched cell was vetted through its own row,
                                                ' and here the unmatched partner must also fail
                                                ' fAdvantage_loss, so both cells of the pair get
                                                ' checked.
                                                If (f2.fAdvantage_loss(vContour11) = False) Then
                                                    '=============================
                                                    For e = 0 To vNumPozicIgrok20 - 1
                                                        ' Returns to the 20 table for rows keyed by any cell
                                                        ' of the triple. A row equal to the outer row, or
                                                        ' its swap, falls into the empty Then branch and is
                                                        ' skipped: with outer key 5 and column 1 set to 9,
                                                        ' rows (5, 9) and (9, 5) are ignored. Only column 1
                                                        ' (qDefensive4) feeds the checks that follow.
                                                        If (vPozicIgrok20(e, 0) = qDefensive5) Or (vPozicIgrok20(e, 0) = qDefensive6) Or (vPozicIgrok20(e, 0) = qDefensive7) Then
                                                            'Item  -- Defensive
                                                            qCheck3 = vPozicIgrok20(e, 0)
                                                            'защита от Курса4
                                                            qDefensive4 = vPozicIgrok20(e, 1)
                                                            'защита от Курса6
                                                            qDefensive8 = vPozicIgrok20(e, 3)
                                                            'защита от Курса7
                                                            qDefensive9 = vPozicIgrok20(e, 4)
                                                            'выигрыш
                                                            qCheck7 = vPozicIgrok20(e, 5)
                                                            '1
                                                            'The same Item & Defensive
                                                            '2
                                                            'Zgonka
                                                            If (((qCheck3 = qCheck2) And (qDefensive4 = qDefensive2)) Or (qDefensive4 = qCheck2) And (qCheck3 = qDefensive2)) Then
                                                            Else
                                                                'The same Item & Defensive
                                                                '3
                                                                'Zgonka
                                                                '4
                                                                'Высчитать QFK
                                                                If (f2.fCheck_3Z(qDefensive4, qDefensive2, n) = False) And (f2.fAdvantage_loss_2(qDefensive4) = False) Then
                                                                    ' Reached only when fCheck_3Z(qDefensive4,
                                                                    ' qDefensive2, n) and fAdvantage_loss_2(qDefensive4)
                                                                    ' are both False; the same fAdvantage_loss_2 call is
                                                                    ' used for both sides. The selector then removes the
                                                                    ' matched key from the triple. With triple (4, 8,
                                                                    ' 11) and key 8, vContour2 becomes 4 and vContour1
                                                                    ' becomes 11. If the triple holds duplicates, the
                                                                    ' first equal position is the one removed.
                                                                    flag1 = 0
                                                                    If flag1 = 0 Then
                                                                        If qCheck3 = qDefensive5 Then
                                                                            vContour2 = qDefensive6
                                                                            vContour1 = qDefensive7
                                                                            flag1 = 1
                                                                        End If
                                                                    End If
                                                                    If flag1 = 0 Then
                                                                        If qCheck3 = qDefensive6 Then
                                                                            vContour2 = qDefensive5
                                                                            vContour1 = qDefensive7
                                                                            flag1 = 1
                                                                        End If
                                                                    End If
                                                                    If flag1 = 0 Then
                                                                        If qCheck3 = qDefensive7 Then
                                                                            vContour2 = qDefensive5
                                                                            vContour1 = qDefensive6
                                                                            flag1 = 1
                                                                        End If
                                                                    End If
                                                                    '____________________________________________
                                                                    If flag1 = 1 Then

                                                                        'VUVOD 89  == qDefensive2
                                                                        If True Then
                                                                            '=============================
                                                                            For r = 0 To vNumPozicIgrok20 - 1
                                                                                ' Second return to the 20 table, for rows keyed by
                                                                                ' either remaining cell, with the same skip of the
                                                                                ' outer row or its swap and the same fCheck_3Z and
                                                                                ' fAdvantage_loss_2 gate on column 1.
                                                                                If (vPozicIgrok20(r, 0) = vContour2) Or (vPozicIgrok20(r, 0) = vContour1) Then
                                                                                    'Item  -- Defensive
                                                                                    qCheck6 = vPozicIgrok20(r, 0)
                                                                                    'защита от Курса4
                                                                                    qDefensive4 = vPozicIgrok20(r, 1)
                                                                                    'защита от Курса6
                                                                                    qDefensive8 = vPozicIgrok20(r, 4)
                                                                                    'защита от Курса7
                                                                                    qDefensive9 = vPozicIgrok20(r, 5)
                                                                                    'выигрыш
                                                                                    qCheck7 = vPozicIgrok20(r, 5)
                                                                                    '1
                                                                                    'The same Item & Defensive
                                                                                    '2
                                                                                    'Zgonka
                                                                                    If ((qCheck6 = qCheck2) And (qDefensive4 = qDefensive2)) Or (qDefensive4 = qCheck2) And (qCheck6 = qDefensive2) Then
                                                                                    Else
                                                                                        'The same Item & Defensive
                                                                                        '3
                                                                                        'Zgonka
                                                                                        '4
                                                                                        'Высчитать QFK
                                                                                        If (f2.fCheck_3Z(qDefensive4, qDefensive2, n) = False) And (f2.fAdvantage_loss_2(qDefensive4) = False) Then
                                                                                            ' Selects the cell of the remaining pair that this
                                                                                            ' row did not match. Continuing the example,
                                                                                            ' remaining pair (4, 11) with key 11 gives
                                                                                            ' vContour44 = 4.
                                                                                            flag1 = 0
                                                                                            If flag1 = 0 Then
                                                                                                If qCheck6 = vContour2 Then
                                                                                                    vContour44 = vContour1
                                                                                                    flag1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If flag1 = 0 Then
                                                                                                If qCheck6 = vContour1 Then
                                                                                                    vContour44 = vContour2
                                                                                                    flag1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If flag1 = 1 Then
                                                                                                ' When the last cell of the triple fails
                                                                                                ' fAdvantage_loss, the outer key qCheck2 is written
                                                                                                ' to vPozicIgrok and vFlag3 is set to 1. Exit Sub
                                                                                                ' then leaves all five loops at once, so later rows
                                                                                                ' are never examined.
                                                                                                If (f2.fAdvantage_loss(vContour44) = False) Then
                                                                                                    vPozicIgrok = qCheck2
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
                                                            End If

                                                        End If
                                                    Next
                                                    '=============================
                                                End If
                                                '____________________________________________
                                            End If

                                        End If
                                    End If

                                Next
                                'проверка
                            End If
                        End If
                    Next
                End If

            Next
        End If
        ' Mirror of the n = 2 search over the Protivnik tables and the Protivnik string, using
        ' fAdvantage_prize_4Z wherever the Igrok branch uses fAdvantage_loss. fCheck_3Z and
        ' fAdvantage_loss_2 are unchanged, and the result still goes to vPozicIgrok.
        If n = 1 Then
            For q = 0 To vNumPozicProtivnik20 - 1
                ' Same column roles as the Igrok 20 table: column 0 is the join key and the
                ' result, and column 1 is carried down for the swap exclusion and fCheck_3Z.
                qCheck2 = vPozicProtivnik20(q, 0)
                'Защита от Курса4
                qDefensive2 = vPozicProtivnik20(q, 1)
                'выигрыш
                qCheck5 = vPozicProtivnik20(q, 3)
                'Защита от Курса5
                qDefensive5 = vPozicProtivnik20(q, 4)
                'Защита от Курса6
                qDefensive6 = vPozicProtivnik20(q, 5)

                ' The outer row is pruned unless its column 1 cell fails fAdvantage_prize_4Z.
                If f2.fAdvantage_prize_4Z(qDefensive2) = False Then
                    'Защита от Курса4 Check4 не должен вливаться в выигрыш
                    For w = 0 To vNumPozicProtivnik15 - 1
                        ' Each row of the Protivnik 15 table with the same key is tried in turn.
                        If vPozicProtivnik15(w, 0) = qCheck2 Then
                            'Item -- Defensive
                            qItem_1 = vPozicProtivnik15(w, 0)
                            'защита от ХОДА 1
                            qDefensive1 = vPozicProtivnik15(w, 1)
                            'защита от Курса3
                            qDefensive3 = vPozicProtivnik15(w, 2)
                            'защита от Курса6
                            qDefensive6 = vPozicProtivnik15(w, 6)
                            'защита от Курса7
                            qDefensive7 = vPozicProtivnik15(w, 7)
                            'выигрыш
                            qCheck3 = vPozicProtivnik15(w, 3)
                            'Институт проверки
                            vCheck1 = vPozicProtivnik15(w, 8)

                            ' Same precedence as the Igrok branch: Protivnik = "0" Or (Protivnik =
                            ' "+" And vCheck1 = 0), with both fAdvantage_prize_4Z calls always
                            ' evaluated.
                            If (Protivnik = "0" Or Protivnik = "+" And vCheck1 = 0) And (f2.fAdvantage_prize_4Z(qDefensive6) = False) And (f2.fAdvantage_prize_4Z(qDefensive7) = False) Then
                                '"0"
                                'проверка
                                'защита от ХОДА 1 и Защита от Курса3 не должены вливаться в выигрыш
                                For q1 = 0 To vNumPozicProtivnik13 - 1
                                    ' Accepts rows of the 13 table keyed by either qDefensive1 or
                                    ' qDefensive3; columns 3 to 5 form the triple searched for
                                    ' next.
                                    If (vPozicProtivnik13(q1, 0) = qDefensive1) Or (vPozicProtivnik13(q1, 0) = qDefensive3) Then
                                        'Item -- Defensive
                                        qCheck1 = vPozicProtivnik13(q1, 0)
                                        'защита от Курса5
                                        qDefensive5 = vPozicProtivnik13(q1, 3)
                                        'Защита от Курса6
                                        qDefensive6 = vPozicProtivnik13(q1, 4)
                                        'Защита от Курса7
                                        qDefensive7 = vPozicProtivnik13(q1, 5)
                                        'выигрыш
                                        qCheck4 = vPozicProtivnik13(q1, 8)
                                        'Институт проверки
                                        vCheck1 = vPozicProtivnik13(q1, 9)
                                        ' Columns 8 and 9 of the 13-table row must both fail
                                        ' fAdvantage_prize_4Z.
                                        If (f2.fAdvantage_prize_4Z(qCheck4) = False) And (f2.fAdvantage_prize_4Z(vCheck1) = False) Then
                                            ' Exactly one test hits, because the row filter
                                            ' guarantees the key matches one cell of the pair;
                                            ' vContour11 gets the other cell.
                                            flag1 = 0
                                            If flag1 = 0 Then
                                                If qCheck1 = qDefensive1 Then
                                                    vContour11 = qDefensive3
                                                    flag1 = 1
                                                End If

                                            End If
                                            If flag1 = 0 Then
                                                If qCheck1 = qDefensive3 Then
                                                    vContour11 = qDefensive1
                                                    flag1 = 1
                                                End If
                                            End If
                                            '____________________________________________

                                            If flag1 = 1 Then
                                                ' The unmatched partner must also fail
                                                ' fAdvantage_prize_4Z before the triple is followed.
                                                If (f2.fAdvantage_prize_4Z(vContour11) = False) Then
                                                    '=============================
                                                    For e = 0 To vNumPozicProtivnik20 - 1
                                                        ' Rows keyed by any cell of the triple; the outer
                                                        ' row or its swap is skipped by the empty Then
                                                        ' branch below.
                                                        If (vPozicProtivnik20(e, 0) = qDefensive5) Or (vPozicProtivnik20(e, 0) = qDefensive6) Or (vPozicProtivnik20(e, 0) = qDefensive7) Then
                                                            'Item  -- Defensive
                                                            qCheck3 = vPozicProtivnik20(e, 0)
                                                            'защита от Курса4
                                                            qDefensive4 = vPozicProtivnik20(e, 1)
                                                            'защита от Курса6
                                                            qDefensive8 = vPozicProtivnik20(e, 3)
                                                            'защита от Курса7
                                                            qDefensive9 = vPozicProtivnik20(e, 4)
                                                            'выигрыш
                                                            qCheck7 = vPozicProtivnik20(e, 5)
                                                            '1
                                                            'The same Item & Defensive
                                                            '2
                                                            'Zgonka
                                                            If ((qCheck3 = qCheck2) And (qDefensive4 = qDefensive2)) Or (qDefensive4 = qCheck2) And (qCheck3 = qDefensive2) Then
                                                            Else
                                                                'The same Item & Defensive
                                                                '3
                                                                'Zgonka
                                                                '4
                                                                'Высчитать QFK
                                                                If (f2.fCheck_3Z(qDefensive4, qDefensive2, n) = False) And (f2.fAdvantage_loss_2(qDefensive4) = False) Then
                                                                    ' After the fCheck_3Z and fAdvantage_loss_2 gate,
                                                                    ' the same three-way selector as the Igrok branch
                                                                    ' leaves the two unmatched cells of the triple in
                                                                    ' vContour2 and vContour1.
                                                                    flag1 = 0
                                                                    If flag1 = 0 Then
                                                                        If qCheck3 = qDefensive5 Then
                                                                            vContour2 = qDefensive6
                                                                            vContour1 = qDefensive7
                                                                            flag1 = 1
                                                                        End If
                                                                    End If
                                                                    If flag1 = 0 Then
                                                                        If qCheck3 = qDefensive6 Then
                                                                            vContour2 = qDefensive5
                                                                            vContour1 = qDefensive7
                                                                            flag1 = 1
                                                                        End If
                                                                    End If
                                                                    If flag1 = 0 Then
                                                                        If qCheck3 = qDefensive7 Then
                                                                            vContour2 = qDefensive5
                                                                            vContour1 = qDefensive6
                                                                            flag1 = 1
                                                                        End If
                                                                    End If
                                                                    '____________________________________________
                                                                    If flag1 = 1 Then

                                                                        'VUVOD 89  == qDefensive2
                                                                        If True Then
                                                                            '=============================
                                                                            For r = 0 To vNumPozicProtivnik20 - 1
                                                                                ' Rows keyed by either remaining cell, with the same
                                                                                ' skip and gate applied to column 1.
                                                                                If (vPozicProtivnik20(r, 0) = vContour2) Or (vPozicProtivnik20(r, 0) = vContour1) Then
                                                                                    'Item  -- Defensive
                                                                                    qCheck6 = vPozicProtivnik20(r, 0)
                                                                                    'защита от Курса4
                                                                                    qDefensive4 = vPozicProtivnik20(r, 1)
                                                                                    'защита от Курса6
                                                                                    qDefensive8 = vPozicProtivnik20(r, 3)
                                                                                    'защита от Курса7
                                                                                    qDefensive9 = vPozicProtivnik20(r, 4)
                                                                                    'выигрыш
                                                                                    qCheck7 = vPozicProtivnik20(r, 5)
                                                                                    '1
                                                                                    'The same Item & Defensive
                                                                                    '2
                                                                                    'Zgonka
                                                                                    If ((qCheck6 = qCheck2) And (qDefensive4 = qDefensive2)) Or (qDefensive4 = qCheck2) And (qCheck6 = qDefensive2) Then
                                                                                    Else
                                                                                        'The same Item & Defensive
                                                                                        '3
                                                                                        'Zgonka
                                                                                        '4
                                                                                        'Высчитать QFK
                                                                                        If (f2.fCheck_3Z(qDefensive4, qDefensive2, n) = False) And (f2.fAdvantage_loss_2(qDefensive4) = False) Then
                                                                                            ' vContour44 becomes whichever of the remaining pair
                                                                                            ' this row did not match.
                                                                                            flag1 = 0
                                                                                            If flag1 = 0 Then
                                                                                                If qCheck6 = vContour2 Then
                                                                                                    vContour44 = vContour1
                                                                                                    flag1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If flag1 = 0 Then
                                                                                                If qCheck6 = vContour1 Then
                                                                                                    vContour44 = vContour2
                                                                                                    flag1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If flag1 = 1 Then
                                                                                                ' When the last cell fails fAdvantage_prize_4Z, the
                                                                                                ' outer Protivnik key is written to vPozicIgrok and
                                                                                                ' vFlag3 to 1, and Exit Sub ends the whole search.
                                                                                                If (f2.fAdvantage_prize_4Z(vContour44) = False) Then
                                                                                                    vPozicIgrok = qCheck2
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
                                                            End If

                                                        End If
                                                    Next
                                                    '=============================
                                                End If
                                                '____________________________________________
                                            End If

                                        End If
                                    End If

                                Next
                                'проверка
                            End If
                        End If
                    Next
                End If

            Next
        End If

    End Sub
    ''' <summary>
    ''' Runs only when Igrok is "+" and makes at most two passes over the Protivnik 37 table. A
    ''' candidate is a row whose column 1 is 2, whose key passes fCourseIsResolved and fails
    ''' fCheck_DangerousCagesAtDagger, and whose joined row in the 24 table has both columns 4 and 5
    ''' present in the Protivnik4 list. The first pass also requires fCheck_FineTuning2; the second
    ''' accepts the first candidate found.
    ''' </summary>
    Private Sub fProtection_Mass37_Type2_Mass26_Type_C_F4_C_F5_Or_3KKProtection()
        'ЗАЩИТА от Курс3 Курс5
        Dim qCheck3 As Integer
        Dim qItem_4 As Integer
        Dim qDefensive1 As Integer
        Dim qDefensive2 As Integer
        Dim qDefensive3 As Integer
        Dim qDefensive4 As Integer
        Dim qDefensive5 As Integer
        Dim vFlag1 As Integer
        Dim qCheck4 As Integer
        ' Pass marker: 0 during the strict pass, 1 during the relaxed pass.
        Dim vvSETUP As Integer
        Dim vFlag2 As Integer
        ' Any other value of Igrok leaves vPozicIgrok and vFlag3 untouched.
        If Igrok = "+" Then
            'проверяем только ход соперника отвечать на ход игрока не надо!!!!!!!!
            vvSETUP = 0
            ' The loop cannot spin forever: the end of each pass either raises vvSETUP from 0 to 1
            ' or exits, so the body runs at most twice.
            While (True)
                'Защита от ХОдов 02 и 20
                For q = 0 To vNumPozicProtivnik37 - 1
                    ' Column 0 is the key that joins the 24 table and the value written to
                    ' vPozicIgrok on success.
                    qCheck3 = vPozicProtivnik37(q, 0)
                    'Защита от 2-го хода
                    qDefensive1 = vPozicProtivnik37(q, 1)
                    ' Only rows whose column 1 equals 2 are considered; the same 2 is passed to
                    ' fCourseIsResolved and fCheck_FineTuning2.
                    If qDefensive1 = 2 Then
                        ' And does not short-circuit here, so fCheck_DangerousCagesAtDagger is
                        ' called even when fCourseIsResolved returns False.
                        If (f2.fCourseIsResolved(qCheck3, 2) = True) And (f2.fCheck_DangerousCagesAtDagger(qCheck3) = False) Then
                            For w = 0 To vNumPozicProtivnik24 - 1
                                ' Every row of the 24 table keyed by the same value is tried, not
                                ' just the first.
                                If (vPozicProtivnik24(w, 0) = qCheck3) Then
                                    qItem_4 = vPozicProtivnik24(w, 1)
                                    ' Columns 4 and 5 are the cells tested for membership below.
                                    qDefensive4 = vPozicProtivnik24(w, 4)
                                    qDefensive5 = vPozicProtivnik24(w, 5)
                                    qDefensive2 = vPozicProtivnik24(w, 2)
                                    qDefensive3 = vPozicProtivnik24(w, 3)
                                    qCheck4 = vPozicProtivnik24(w, 0)
                                    ' Linear search of the first vNumPozicProtivnik4 entries of
                                    ' the list. Exit For stops at the first hit, so duplicates in
                                    ' the list change nothing.
                                    vFlag1 = 0
                                    For q1 = 0 To vNumPozicProtivnik4 - 1
                                        If vPozicProtivnik4(q1) = qDefensive4 Then
                                            vFlag1 = 1
                                            Exit For
                                        End If
                                    Next
                                    ' Same membership test for column 5; a row needs both cells
                                    ' found.
                                    vFlag2 = 0
                                    For q2 = 0 To vNumPozicProtivnik4 - 1
                                        If vPozicProtivnik4(q2) = qDefensive5 Then
                                            vFlag2 = 1
                                            Exit For
                                        End If
                                    Next
                                    ' With list (3, 6, 9), a row whose columns 4 and 5 are 6 and 9
                                    ' passes, while 6 and 10 fails.
                                    If (vFlag1 = 1 And vFlag2 = 1) Then
                                        If vvSETUP = 0 Then
                                            'SETUP = 89
                                            If f2.fCheck_FineTuning2(qCheck3, 2) Then
                                                vPozicIgrok = qCheck3
                                                vFlag3 = 1
                                                Exit While
                                            End If
                                        End If
                                        ' Relaxed pass: the first candidate in row order is taken
                                        ' without fCheck_FineTuning2.
                                        If vvSETUP = 1 Then
                                            vPozicIgrok = qCheck3
                                            vFlag3 = 1
                                            Exit While
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                ' Reached only after a full pass with no result. For example, if candidates A and
                ' B both fail fCheck_FineTuning2 in the first pass, the second pass returns A
                ' because it comes first.
                If vvSETUP = 0 Then
                    vvSETUP = 1
                Else

                    ' After the relaxed pass, the search ends without touching vPozicIgrok or
                    ' vFlag3.
                    Exit While
                End If
            End While
        End If
    End Sub
    '************************************************
End Class
