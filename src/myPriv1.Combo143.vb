' Searches four linked position tables in myGlobalData for a chain of entries that passes a series
' of checks, and on the first chain that does, stores the chain's key in myGlobalData.vPozicIgrok,
' sets vFlag3 to 1 and returns at once. The argument n chooses the table family and the test. With
' 2 it reads the vPozicIgrok24/15/27 tables and rejects values flagged by f2.fAdvantage_loss. With
' 1 it reads the vPozicProtivnik24/15/27 tables and rejects values flagged by
' f2.fAdvantage_prize_4Z. The tables and their vNum counts must be filled before the call; the
' routine only reads them. When no chain qualifies, or n is neither 1 nor 2, neither vPozicIgrok
' nor vFlag3 is touched.
Partial Public Class myPriv1

    ''' <summary>
    ''' Scans are nested four deep: a table-24 row, then table-15 rows keyed on that row's column 0,
    ''' then table-27 rows keyed on the same value, then table-15 rows again keyed on column 1 or 2
    ''' of the first table-15 hit. Because the first full match exits the sub, loop order decides
    ''' which key wins when several would qualify.
    ''' </summary>
    Private Sub fCombo143(ByVal n As Integer)
        'Search strings 23, 32, 34
        Dim vSolver001 As Boolean

        ' Shared scratch holding column 0 of the row currently being scanned, reused by every
        ' loop; after the innermost key test it still holds that row's key, and the q3 choice
        ' further down depends on it.
        Dim f As Integer
        ' Indexes for, in order, the table-24 scan, the first table-15 scan, the table-27 scan and
        ' the second table-15 scan.
        Dim ij34, ij34_1, ij34_2, ij34_3 As Integer


        'Находим позицию с 4 клетками при условии, что одной из
        'клеток соседствует поз.с 3 клетками и противоположной ей
        If n = 2 Then    'Иначе начнет искать игрок
            ' Only the first vNumPozicIgrok24 rows are read; a count of 0 skips the whole branch.
            ' Columns used per row: 0 is the key matched in the other tables, 1, 4 and 5 are
            ' tested for loss, 2 and 3 are values that later entries must not repeat, and 6
            ' (vStep) gates the "+" case.
            For ij34 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                Dim ij24 As Integer = myGlobalData.vPozicIgrok24(ij34, 1) 'Получим номер пятерки
                Dim ij32_, ij32__ As Integer
                ij32_ = myGlobalData.vPozicIgrok24(ij34, 4)    'Получим 1-ю сторону тройки
                ij32__ = myGlobalData.vPozicIgrok24(ij34, 5)     'Получим 2-ю сторону тройки
                Dim ij23_, ij23__ As Integer
                ij23_ = myGlobalData.vPozicIgrok24(ij34, 2)
                ij23__ = myGlobalData.vPozicIgrok24(ij34, 3) 'Получим 2-ю сторону двойки

                Dim ij44 As Integer = myGlobalData.vPozicIgrok24(ij34, 0) 'Получим номер четверки
                Dim vStep As Integer = myGlobalData.vPozicIgrok24(ij34, 6)

                ' The Igrok clause accepts "0" for any row but "+" only when column 6 is 0; any
                ' other Igrok value rejects every row. VB's And does not short-circuit, so all
                ' three fAdvantage_loss calls run even after one returns True.
                If Not (myGlobalData.f2.fAdvantage_loss(ij24)) And Not (myGlobalData.f2.fAdvantage_loss(ij32_)) And Not (myGlobalData.f2.fAdvantage_loss(ij32__)) And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And vStep = 0)) Then  'Пятерка и одна из прилежащих троек не проигрышные
                    ' More than one table-15 row can carry the same key, and each one is tried in
                    ' turn until a chain succeeds.
                    For ij34_1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        f = myGlobalData.vPozicIgrok15(ij34_1, 0)
                        If f = ij44 Then   'Нашли 4 при условии, что рядом одна
                            Dim ij15 As Integer = myGlobalData.vPozicIgrok15(ij34_1, 0)
                            Dim ij15_1 As Integer = myGlobalData.vPozicIgrok15(ij34_1, 1)
                            Dim ij15_2 As Integer = myGlobalData.vPozicIgrok15(ij34_1, 2)

                            Dim ij23 As Integer = myGlobalData.vPozicIgrok15(ij34_1, 3)
                            Dim ij15_6 As Integer = myGlobalData.vPozicIgrok15(ij34_1, 6)
                            Dim ij15_7 As Integer = myGlobalData.vPozicIgrok15(ij34_1, 7)

                            Dim ij15_3 As Integer = myGlobalData.vPozicIgrok15(ij34_1, 8)
                            ' The row must not reuse either table-24 column 2 or 3 value in its
                            ' own column 3, its columns 6 and 7 must not be losing, and for "+"
                            ' its column 8 must be 0. Example: with ij23_=5 and ij23__=8, a row
                            ' whose column 3 is 8 is skipped.
                            If Not (ij23 = ij23_) And Not (ij23 = ij23__) And Not (myGlobalData.f2.fAdvantage_loss(ij15_6)) And Not (myGlobalData.f2.fAdvantage_loss(ij15_7)) And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And ij15_3 = 0)) Then 'Пятерка и четверка не проигрышные
                                ' Table 27 is keyed on the same value ij44, so the table-24 row,
                                ' the first table-15 row and the table-27 row all share one key.
                                For ij34_2 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                    f = myGlobalData.vPozicIgrok27(ij34_2, 0)
                                    If f = ij44 Then
                                        Dim ij27 As Integer = myGlobalData.vPozicIgrok27(ij34_2, 0) '1-й элемент шестерки
                                        Dim ij27_1 As Integer = myGlobalData.vPozicIgrok27(ij34_2, 1) '2-й элемент шестерки
                                        Dim ij27_2 As Integer = myGlobalData.vPozicIgrok27(ij34_2, 2) 'Третий элемент шестерки
                                        Dim ij27_3 As Integer = myGlobalData.vPozicIgrok27(ij34_2, 3) 'Четвертый элемент шестерки
                                        Dim ij27_4 As Integer = myGlobalData.vPozicIgrok27(ij34_2, 4) 'Пятый элемент шестерки
                                        ' The row is dropped only when columns 3 and 4 hold
                                        ' exactly the pair ij23_ and ij23__, in either order. With
                                        ' ij23_=5 and ij23__=8, columns (8,5) are dropped, while
                                        ' (5,9) passes this test.
                                        If Not (ij27_3 = ij23_ And ij27_4 = ij23__) And Not (ij27_3 = ij23__ And ij27_4 = ij23_) Then 'Тройка и двойка входят в шестерку
                                            ' Then dropped if either of those two columns equals
                                            ' ij23, the column-3 value of the first table-15 row.
                                            If Not (ij27_3 = ij23) And Not (ij27_4 = ij23) Then 'В шестерке нет той, которую мы присоединяем
                                                ' Second pass over table 15: this time a row
                                                ' qualifies when its key equals ij15_1 or ij15_2 of
                                                ' the first hit, not ij44, linking a neighbouring
                                                ' entry into the chain.
                                                For ij34_3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                    f = myGlobalData.vPozicIgrok15(ij34_3, 0)
                                                    If f = ij15_1 Or f = ij15_2 Then   'Нашли 5 при условии, что рядом одна
                                                        Dim ij15_4 As Integer = myGlobalData.vPozicIgrok15(ij34_3, 0)
                                                        Dim ij15_4_1 As Integer = myGlobalData.vPozicIgrok15(ij34_3, 1)
                                                        Dim ij15_4_2 As Integer = myGlobalData.vPozicIgrok15(ij34_3, 2)
                                                        Dim ij23_7 As Integer = myGlobalData.vPozicIgrok15(ij34_3, 3)
                                                        Dim ij15_7_6 As Integer = myGlobalData.vPozicIgrok15(ij34_3, 6)
                                                        Dim ij15_7_7 As Integer = myGlobalData.vPozicIgrok15(ij34_3, 7)
                                                        ' The neighbour's column 3 must differ from ij23 and
                                                        ' from both table-27 columns 3 and 4, and its
                                                        ' columns 6 and 7 must not be losing. Unlike the
                                                        ' first table-15 hit, there is no column-8 or Igrok
                                                        ' gate here.
                                                        If Not (ij23_7 = ij23) And Not (ij23_7 = ij27_3) And Not (ij23_7 = ij27_4) And Not (myGlobalData.f2.fAdvantage_loss(ij15_7_6)) And Not (myGlobalData.f2.fAdvantage_loss(ij15_7_7)) Then    'Пятерка и четверка не проигрышные
                                                            Dim vFlag02 As Integer
                                                            Dim q1, q3, o11 As Integer
                                                            ' The enclosing test guarantees that f equals ij15_1
                                                            ' or ij15_2, so vFlag02 always ends at 1 and q3
                                                            ' becomes the other of the two. If ij15_1 and ij15_2
                                                            ' are equal, the first check wins and q3 is that
                                                            ' same value.
                                                            vFlag02 = 0
                                                            If vFlag02 = 0 Then
                                                                If f = ij15_1 Then
                                                                    q3 = ij15_2
                                                                    vFlag02 = 1
                                                                End If
                                                            End If
                                                            If vFlag02 = 0 Then
                                                                If f = ij15_2 Then
                                                                    q3 = ij15_1
                                                                    vFlag02 = 1
                                                                End If
                                                            End If
                                                            If vFlag02 = 1 Then
                                                                ' The remaining side of the first table-15 row must
                                                                ' pass the same loss test as every other value in
                                                                ' the chain.
                                                                If Not (myGlobalData.f2.fAdvantage_loss(q3)) Then
                                                                    Dim vFlag01 As Integer
                                                                    vFlag01 = 0
                                                                    ' Looks for a value shared by the neighbour's
                                                                    ' columns 1-2 and the table-27 row's columns 1-2. q1
                                                                    ' takes the unshared table-27 value and o11 the
                                                                    ' unshared neighbour value. Checks run in a fixed
                                                                    ' order and stop at the first hit. Example:
                                                                    ' ij15_4_1=7, ij15_4_2=9, ij27_1=9, ij27_2=4; 7≠9
                                                                    ' and 7≠4 fail, then 9=9 matches, giving q1=4 and
                                                                    ' o11=7.
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_1 = ij27_1 Then
                                                                            q1 = ij27_2
                                                                            o11 = ij15_4_2
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_1 = ij27_2 Then
                                                                            q1 = ij27_1
                                                                            o11 = ij15_4_2
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_2 = ij27_1 Then
                                                                            q1 = ij27_2
                                                                            o11 = ij15_4_1
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_2 = ij27_2 Then
                                                                            q1 = ij27_1
                                                                            o11 = ij15_4_1
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    ' With no shared value, vFlag01 stays 0, this
                                                                    ' neighbour is dropped and the inner scan moves on.
                                                                    If vFlag01 = 1 Then
                                                                        If Not (myGlobalData.f2.fAdvantage_loss(q1)) And Not (myGlobalData.f2.fAdvantage_loss(o11)) Then
                                                                            ' And binds tighter than Or, so this reads
                                                                            ' fCourseIsResolved_2(ij44, n) And ((Igrok = "+" And
                                                                            ' Not fCheck_DangerousCagesAtDagger(ij44)) Or Igrok
                                                                            ' = "0"). With Igrok "0" the danger call still runs,
                                                                            ' but its result cannot change the outcome.
                                                                            vSolver001 = myGlobalData.f2.fCourseIsResolved_2(ij44, n) And (myGlobalData.Igrok = "+" And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(ij44)) Or myGlobalData.Igrok = "0")
                                                                            If vSolver001 = True Then
                                                                                ' Later candidates are never examined, so the stored
                                                                                ' key is the first one in loop order that passes
                                                                                ' every check.
                                                                                myGlobalData.vPozicIgrok = ij44 'Присоединять 4-ку
                                                                                vFlag3 = 1
                                                                                Exit Sub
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
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If 'Иначе начнет искать игрок

        ' Mirrors the n = 2 branch over the vPozicProtivnik tables, using fAdvantage_prize_4Z in
        ' place of fAdvantage_loss and Protivnik in place of Igrok in the row filters. Column
        ' meanings and nesting are the same. Since n holds one value per call, at most one of the
        ' two branches runs.
        If n = 1 Then    'Иначе начнет искать игрок
            For ij34 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                Dim ij24 As Integer = myGlobalData.vPozicProtivnik24(ij34, 1) 'Получим номер пятерки
                Dim ij32_, ij32__ As Integer
                ij32_ = myGlobalData.vPozicProtivnik24(ij34, 4)    'Получим 1-ю сторону тройки
                ij32__ = myGlobalData.vPozicProtivnik24(ij34, 5)     'Получим 2-ю сторону тройки
                Dim ij23_, ij23__ As Integer
                ij23_ = myGlobalData.vPozicProtivnik24(ij34, 2)
                ij23__ = myGlobalData.vPozicProtivnik24(ij34, 3) 'Получим 2-ю сторону двойки

                Dim ij44 As Integer = myGlobalData.vPozicProtivnik24(ij34, 0) 'Получим номер четверки
                Dim vStep As Integer = myGlobalData.vPozicProtivnik24(ij34, 6)

                ' Protivnik "0" accepts any row, and "+" only when column 6 is 0; every
                ' fAdvantage_prize_4Z call is evaluated because And does not short-circuit.
                If Not (myGlobalData.f2.fAdvantage_prize_4Z(ij24)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(ij32_)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(ij32__)) And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And vStep = 0)) Then  'Пятерка и одна из прилежащих троек не проигрышные
                    For ij34_1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        f = myGlobalData.vPozicProtivnik15(ij34_1, 0)
                        If f = ij44 Then   'Нашли 4 при условии, что рядом одна
                            Dim ij15 As Integer = myGlobalData.vPozicProtivnik15(ij34_1, 0)
                            Dim ij15_1 As Integer = myGlobalData.vPozicProtivnik15(ij34_1, 1)
                            Dim ij15_2 As Integer = myGlobalData.vPozicProtivnik15(ij34_1, 2)

                            Dim ij23 As Integer = myGlobalData.vPozicProtivnik15(ij34_1, 3)
                            Dim ij15_6 As Integer = myGlobalData.vPozicProtivnik15(ij34_1, 6)
                            Dim ij15_7 As Integer = myGlobalData.vPozicProtivnik15(ij34_1, 7)

                            Dim ij15_3 As Integer = myGlobalData.vPozicProtivnik15(ij34_1, 8)
                            ' Same tests as the first table-15 hit above: column 3 unlike both
                            ' table-24 values, columns 6 and 7 not flagged, and for Protivnik "+"
                            ' column 8 equal to 0.
                            If Not (ij23 = ij23_) And Not (ij23 = ij23__) And Not (myGlobalData.f2.fAdvantage_prize_4Z(ij15_6)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(ij15_7)) And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And ij15_3 = 0)) Then 'Пятерка и четверка не проигрышные
                                For ij34_2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                    f = myGlobalData.vPozicProtivnik27(ij34_2, 0)
                                    If f = ij44 Then
                                        Dim ij27 As Integer = myGlobalData.vPozicProtivnik27(ij34_2, 0) '1-й элемент шестерки
                                        Dim ij27_1 As Integer = myGlobalData.vPozicProtivnik27(ij34_2, 1) '2-й элемент шестерки
                                        Dim ij27_2 As Integer = myGlobalData.vPozicProtivnik27(ij34_2, 2) 'Третий элемент шестерки
                                        Dim ij27_3 As Integer = myGlobalData.vPozicProtivnik27(ij34_2, 3) 'Четвертый элемент шестерки
                                        Dim ij27_4 As Integer = myGlobalData.vPozicProtivnik27(ij34_2, 4) 'Пятый элемент шестерки
                                        ' Rejects the row only when columns 3 and 4 are the same
                                        ' pair as ij23_ and ij23__, in either order.
                                        If Not (ij27_3 = ij23_ And ij27_4 = ij23__) And Not (ij27_3 = ij23__ And ij27_4 = ij23_) Then 'Тройка и двойка входят в шестерку
                                            If Not (ij27_3 = ij23) And Not (ij27_4 = ij23) Then 'В шестерке нет той, которую мы присоединяем
                                                ' Neighbour scan keyed on ij15_1 or ij15_2 of the
                                                ' first table-15 hit, as in the other branch.
                                                For ij34_3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                    f = myGlobalData.vPozicProtivnik15(ij34_3, 0)
                                                    If f = ij15_1 Or f = ij15_2 Then   'Нашли 5 при условии, что рядом одна
                                                        Dim ij15_4 As Integer = myGlobalData.vPozicProtivnik15(ij34_3, 0)
                                                        Dim ij15_4_1 As Integer = myGlobalData.vPozicProtivnik15(ij34_3, 1)
                                                        Dim ij15_4_2 As Integer = myGlobalData.vPozicProtivnik15(ij34_3, 2)
                                                        Dim ij23_7 As Integer = myGlobalData.vPozicProtivnik15(ij34_3, 3)
                                                        Dim ij15_7_6 As Integer = myGlobalData.vPozicProtivnik15(ij34_3, 6)
                                                        Dim ij15_7_7 As Integer = myGlobalData.vPozicProtivnik15(ij34_3, 7)
                                                        ' There is no Protivnik or column-8 gate on the
                                                        ' neighbour, only the column-3 distinctness and the
                                                        ' two fAdvantage_prize_4Z checks.
                                                        If Not (ij23_7 = ij23) And Not (ij23_7 = ij27_3) And Not (ij23_7 = ij27_4) And Not (myGlobalData.f2.fAdvantage_prize_4Z(ij15_7_6)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(ij15_7_7)) Then    'Пятерка и четверка не проигрышные
                                                            Dim vFlag02 As Integer
                                                            Dim q1, q3, o11 As Integer
                                                            ' f is ij15_1 or ij15_2 here, so q3 is always set to
                                                            ' the other side, or to the same value when both
                                                            ' sides are equal.
                                                            vFlag02 = 0
                                                            If vFlag02 = 0 Then
                                                                If f = ij15_1 Then
                                                                    q3 = ij15_2
                                                                    vFlag02 = 1
                                                                End If
                                                            End If
                                                            If vFlag02 = 0 Then
                                                                If f = ij15_2 Then
                                                                    q3 = ij15_1
                                                                    vFlag02 = 1
                                                                End If
                                                            End If
                                                            If vFlag02 = 1 Then
                                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(q3)) Then
                                                                    Dim vFlag01 As Integer
                                                                    vFlag01 = 0
                                                                    ' Same shared-value search: q1 is the table-27 side
                                                                    ' not shared with the neighbour and o11 is the
                                                                    ' neighbour side not shared, tried in the same fixed
                                                                    ' order.
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_1 = ij27_1 Then
                                                                            q1 = ij27_2
                                                                            o11 = ij15_4_2
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_1 = ij27_2 Then
                                                                            q1 = ij27_1
                                                                            o11 = ij15_4_2
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_2 = ij27_1 Then
                                                                            q1 = ij27_2
                                                                            o11 = ij15_4_1
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag01 = 0 Then
                                                                        If ij15_4_2 = ij27_2 Then
                                                                            q1 = ij27_1
                                                                            o11 = ij15_4_1
                                                                            vFlag01 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag01 = 1 Then
                                                                        If Not (myGlobalData.f2.fAdvantage_prize_4Z(q1)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(o11)) Then
                                                                            ' This test is stricter than in the n = 2 branch:
                                                                            ' the key must pass fCourseIsResolved_2 for both n
                                                                            ' (here 1) and 2. The danger clause here reads
                                                                            ' Igrok, not Protivnik, and groups the same way as
                                                                            ' before, with And before Or.
                                                                            vSolver001 = myGlobalData.f2.fCourseIsResolved_2(ij44, n) And myGlobalData.f2.fCourseIsResolved_2(ij44, 2) And (myGlobalData.Igrok = "+" And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(ij44)) Or myGlobalData.Igrok = "0")
                                                                            If vSolver001 = True Then
                                                                                ' This branch also writes vPozicIgrok and vFlag3, so
                                                                                ' the caller reads the result from the same fields
                                                                                ' whichever n it passed.
                                                                                myGlobalData.vPozicIgrok = ij44 'Присоединять 4-ку
                                                                                vFlag3 = 1
                                                                                Exit Sub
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
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
End Class
