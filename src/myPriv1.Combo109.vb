' Searches shared position tables for one value that completes a chain of six linked table rows,
' then records that value as the chosen move. The only method, fCombo109, reads its data from
' myGlobalData and tests values through calls on f2. With n = 2 it walks the vPozicIgrok20, 13, 27
' and 15 tables and rejects values for which fAdvantage_loss returns true. With n = 1 it walks the
' vPozicProtivnik tables of the same numbers and uses fAdvantage_prize_4Z instead. Each loop level
' narrows a set of leftover values produced by the level above, so the nesting order carries the
' logic. On the first full match it writes myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns;
' otherwise neither is changed.
Partial Public Class myPriv1
#Region "Помощники"

#Region "По уровням Запасные варианты проходки"

#Region "Комбинация 4"

    ''' <summary>
    ''' Only n = 1 and n = 2 do anything; any other n falls through both If blocks and returns with
    ''' no writes. Each branch nests six loops (one table 20 row, one table 13 row, one table 27
    ''' row, one table 15 row and two further table 27 rows), so the work grows with the product of
    ''' the row counts. Exit Sub stops at the first combination that passes every test, so when
    ''' several rows qualify, the one reached first in table order decides the result.
    ''' </summary>
    Private Sub fCombo109(ByVal n As Integer)
        'Если у соперника=proid-ка на 20+ пробиваем соперника, то 
        'Если у нашей пешки на 20 нет проходки, то
        'Если соперник связан (есть еще 2 пешки)
        Dim x15, x16, x18, x19, x18_, x181 As Integer
        ' These variables hold Integer column values copied from table rows; each stays meaningful
        ' only at and below the loop level that fills it.
        Dim a20, r20, r34, a34, p20 As Integer
        ' a16 is reused as a scratch key by every inner loop (table 27, table 15, table 27 again,
        ' then table 27 a third time), so after the first table 27 loop starts it no longer holds
        ' the table 13 value; the leftover values are copied into p16_ and related variables
        ' before that happens.
        Dim a16, r16, r34i, p16, a15, p15 As Integer
        ' Each flag guards a chain of single-line Ifs: it is reset to 0 before the chain, and the
        ' first branch whose test holds sets it to 1 so later branches in the chain are skipped,
        ' giving first-match-wins behaviour when several tests would hold.
        Dim flag1, flag2, flag3, flag4, flag6, flag7 As Integer
        ' The three values of a table 13 row's four-value group (columns 0, 3, 4 and 5) that
        ' remain after removing the one equal to a20.
        Dim p16_, p16_16, p16_15 As Integer
        Dim a18, r18, q18, p18, p_18 As Integer
        Dim a19, r19, q19, p19, p_19, r19p As Integer
        ' p16__16 and p16__15 are the two values left after the table 15 row claims one of the
        ' three above; p16__1618 is the single value left after the second table 27 row claims one
        ' of those two.
        Dim p16__16, p16__15, p16__1618 As Integer
        Dim a18_, r18_, q18_, p18_, p_18_ As Integer
        ' p_1818_1 is the member of the r18_/q18_ pair that the third table 27 row did not match.
        Dim a18_1, r18_1, q18_1, p18_1, p_18_1, p_1818_1 As Integer
        ' p20_, q20_ and r20_ are built from the value shared by the table 15 pair (r19, q19) and
        ' the first table 27 pair (r18, q18); r21 is the partner of r20_ in the third table 27
        ' row.
        Dim p20_, q20_, r20_, r21 As Integer
        ' This branch reads only the vPozicIgrok tables, and every derived value is judged by
        ' fAdvantage_loss: a true result rejects the current row and the loop moves on to the next
        ' one.
        If n = 2 Then
            'перебираем пешки на 15 линии у нас и x15
            For x15 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Column 0 gives a20, the value that is reported as the move if the whole chain
                ' succeeds; column 1 gives r20, which is tested immediately below.
                a20 = myGlobalData.vPozicIgrok20(x15, 0)
                r20 = myGlobalData.vPozicIgrok20(x15, 1)
                r34 = myGlobalData.vPozicIgrok20(x15, 3)
                a34 = myGlobalData.vPozicIgrok20(x15, 4)
                p20 = myGlobalData.vPozicIgrok20(x15, 5)
                ' VB's And does not short-circuit, so both calls always run; the row continues
                ' only if fPosRoundPos(a20, r20) is true and fAdvantage_loss(r20) is false.
                If myGlobalData.f2.fPosRoundPos(a20, r20) And Not myGlobalData.f2.fAdvantage_loss(r20) Then 'пешка на 4 или Dна 20
                    'перебираем пешки на 16 линии у противника и x16
                    For x16 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                        a16 = myGlobalData.vPozicIgrok13(x16, 0)
                        r16 = myGlobalData.vPozicIgrok13(x16, 3)
                        r34i = myGlobalData.vPozicIgrok13(x16, 4)
                        p16 = myGlobalData.vPozicIgrok13(x16, 5)
                        ' A table 13 row is used only when a20 equals one of its columns 0, 3, 4
                        ' or 5; for example, with those columns holding 7, 12, 18 and 23 and a20 =
                        ' 18, the match is on column 4.
                        If a20 = a16 Or a20 = r16 Or a20 = r34i Or a20 = p16 Then
                            a16 = myGlobalData.vPozicIgrok13(x16, 0)
                            r16 = myGlobalData.vPozicIgrok13(x16, 3)
                            r34i = myGlobalData.vPozicIgrok13(x16, 4)
                            p16 = myGlobalData.vPozicIgrok13(x16, 5)
                            ' Columns 8 and 9 are read only for the test below; the row is dropped
                            ' if fAdvantage_loss returns true for either of them.
                            a15 = myGlobalData.vPozicIgrok13(x16, 8)
                            p15 = myGlobalData.vPozicIgrok13(x16, 9)
                            'если противник не связан
                            If Not myGlobalData.f2.fAdvantage_loss(a15) And Not myGlobalData.f2.fAdvantage_loss(p15) Then
                                ' The chain removes a20 from the four-value group and keeps the
                                ' other three in order. Continuing the example (7, 12, 18, 23 with
                                ' a20 = 18): the tests on a16 and r16 fail, the r34i test holds,
                                ' so p16_ = 7, p16_16 = 12, p16_15 = 23. If a20 appeared twice in
                                ' the group, only the first matching column is removed.
                                flag2 = 0
                                'определяем пешку, кроме пешки на x34, которую будем брать (это пешка на r34)
                                If flag2 = 0 Then If a20 = a16 Then p16_ = r16 : p16_16 = r34i : p16_15 = p16 : flag2 = 1
                                If flag2 = 0 Then If a20 = r16 Then p16_ = a16 : p16_16 = r34i : p16_15 = p16 : flag2 = 1
                                If flag2 = 0 Then If a20 = r34i Then p16_ = a16 : p16_16 = r16 : p16_15 = p16 : flag2 = 1
                                If flag2 = 0 Then If a20 = p16 Then p16_ = a16 : p16_16 = r16 : p16_15 = r34i : flag2 = 1
                                If flag2 = 1 Then
                                    'перебираем пешки на 18 линии у противника и x18
                                    If True Then '1-й вариант
                                        ' Scans table 27 for rows whose column 0 equals a20;
                                        ' columns 1 and 2 give the pair r18, q18 used later for
                                        ' the shared-value test, and columns 3 and 4 give p18,
                                        ' p_18 used in the exclusion tests.
                                        For x18 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                            a16 = myGlobalData.vPozicIgrok27(x18, 0)
                                            If a16 = a20 Then
                                                a18 = myGlobalData.vPozicIgrok27(x18, 0)
                                                r18 = myGlobalData.vPozicIgrok27(x18, 1)
                                                q18 = myGlobalData.vPozicIgrok27(x18, 2)
                                                p18 = myGlobalData.vPozicIgrok27(x18, 3)
                                                p_18 = myGlobalData.vPozicIgrok27(x18, 4)
                                                'перебираем пешки на 19 линии у нас и x19 - take
                                                If True Then
                                                    ' Scans table 15 for rows keyed by any of the three
                                                    ' leftovers; the matching row's key is then removed
                                                    ' from the set by the flag1 chain below.
                                                    For x19 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                        a16 = myGlobalData.vPozicIgrok15(x19, 0)
                                                        If a16 = p16_ Or a16 = p16_16 Or a16 = p16_15 Then
                                                            a19 = myGlobalData.vPozicIgrok15(x19, 0)
                                                            r19 = myGlobalData.vPozicIgrok15(x19, 1)
                                                            q19 = myGlobalData.vPozicIgrok15(x19, 2)
                                                            ' Columns 6 and 7 are only passed to
                                                            ' fAdvantage_loss; column 3 (r19p) is compared
                                                            ' against the p columns of every table 27 row used
                                                            ' deeper down.
                                                            p19 = myGlobalData.vPozicIgrok15(x19, 6)
                                                            p_19 = myGlobalData.vPozicIgrok15(x19, 7)
                                                            r19p = myGlobalData.vPozicIgrok15(x19, 3)

                                                            'если пешка по которой будем проходить была на 18 линии ходила с r19 на r18,
                                                            'пешка на 18 линии  не могла стоять на r18 и линии 19 наше пешка не стояла на a19
                                                            If r19p <> p18 And r19p <> p_18 And Not myGlobalData.f2.fAdvantage_loss(p19) And Not myGlobalData.f2.fAdvantage_loss(p_19) Then
                                                                ' Removes the table 15 key from the three leftovers.
                                                                ' With leftovers 7, 12, 23 and a key of 12, the
                                                                ' first test fails and the second holds, so p16__16
                                                                ' = 7 and p16__15 = 23.
                                                                flag1 = 0
                                                                'определяем пешку, которую будем брать (это пешка на r34)
                                                                If flag1 = 0 Then If a16 = p16_ Then p16__16 = p16_16 : p16__15 = p16_15 : flag1 = 1
                                                                If flag1 = 0 Then If a16 = p16_16 Then p16__16 = p16_ : p16__15 = p16_15 : flag1 = 1
                                                                If flag1 = 0 Then If a16 = p16_15 Then p16__16 = p16_ : p16__15 = p16_16 : flag1 = 1
                                                                If flag1 = 1 Then
                                                                    'перебираем пешки на 18 линии у противника и x18_
                                                                    If True Then
                                                                        ' Scans table 27 again, this time for rows keyed by
                                                                        ' either of the two remaining leftovers.
                                                                        For x18_ = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                            a16 = myGlobalData.vPozicIgrok27(x18_, 0)
                                                                            If a16 = p16__16 Or a16 = p16__15 Then
                                                                                a18_ = myGlobalData.vPozicIgrok27(x18_, 0)
                                                                                r18_ = myGlobalData.vPozicIgrok27(x18_, 1)
                                                                                q18_ = myGlobalData.vPozicIgrok27(x18_, 2)
                                                                                p18_ = myGlobalData.vPozicIgrok27(x18_, 3)
                                                                                ' The row is skipped when its (p18_, p_18_) pair
                                                                                ' equals the first table 27 row's (p18, p_18) pair
                                                                                ' in either order, since And binds tighter than Or;
                                                                                ' for example p18 = 3, p_18 = 8 and p18_ = 8, p_18_
                                                                                ' = 3 is skipped. The following test also requires
                                                                                ' r19p to differ from both p18_ and p_18_.
                                                                                p_18_ = myGlobalData.vPozicIgrok27(x18_, 4)
                                                                                'если пешки на 18 линии одновременно находились на a18  и a_18, то пропускаем
                                                                                If p18_ = p18 And p_18_ = p_18 Or p18_ = p_18 And p_18_ = p18 Then Continue For
                                                                                'пешки на 18 линии  не могла стоять на p18_ и p_18_
                                                                                'пешки на 18 линии  могла не стоять на p18_ и p_18_
                                                                                If p18_ <> r19p And p_18_ <> r19p Then

                                                                                    ' Keeps the leftover this row did not claim. With
                                                                                    ' p16__16 = 7, p16__15 = 23 and a key of 23, the
                                                                                    ' first test fails and the second holds, giving
                                                                                    ' p16__1618 = 7.
                                                                                    flag3 = 0
                                                                                    If flag3 = 0 Then If a16 = p16__16 Then p16__1618 = p16__15 : flag3 = 1
                                                                                    If flag3 = 0 Then If a16 = p16__15 Then p16__1618 = p16__16 : flag3 = 1
                                                                                    If flag3 = 1 Then
                                                                                        ' The last leftover value must not make
                                                                                        ' fAdvantage_loss return true, or the search moves
                                                                                        ' to the next table 27 row.
                                                                                        If Not myGlobalData.f2.fAdvantage_loss(p16__1618) Then
                                                                                            'перебираем пешки на 18 линии у противника и x181 и x181_
                                                                                            'проверка того, что наша пешка могла пробивать не дальние пешки а 19 или 20 линии
                                                                                            For x181 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                                                ' A third pass over table 27, now for rows keyed by
                                                                                                ' r18_ or q18_ of the second table 27 row.
                                                                                                a16 = myGlobalData.vPozicIgrok27(x181, 0)
                                                                                                If a16 = r18_ Or a16 = q18_ Then
                                                                                                    ' After reading, the row is skipped when its (p18_1,
                                                                                                    ' p_18_1) pair equals, in either order, the pair of
                                                                                                    ' the first or the second table 27 row; it must also
                                                                                                    ' differ from r19p in both columns.
                                                                                                    a18_1 = myGlobalData.vPozicIgrok27(x181, 0)
                                                                                                    r18_1 = myGlobalData.vPozicIgrok27(x181, 1)
                                                                                                    q18_1 = myGlobalData.vPozicIgrok27(x181, 2)
                                                                                                    p18_1 = myGlobalData.vPozicIgrok27(x181, 3)
                                                                                                    p_18_1 = myGlobalData.vPozicIgrok27(x181, 4)
                                                                                                    'если пешки на 18 линии одновременно находились на p18_1  и p_18_1, то пропускаем
                                                                                                    If p18_1 = p18 And p_18_1 = p_18 _
                                                                                                       Or p18_1 = p_18 And p_18_1 = p18 _
                                                                                                       Or p18_1 = p18_ And p_18_1 = p_18_ _
                                                                                                       Or p18_1 = p_18_ And p_18_1 = p18_ _
                                                                                                       Or p18_1 = p18_ And p_18_1 = p_18_ _
                                                                                                       Or p18_1 = p_18_ And p_18_1 = p18_ Then Continue For
                                                                                                    'пешки на 18 линии  не могла стоять на p18_1 и p_18_1
                                                                                                    'пешки на 18 линии  могла не стоять на p18_1 и p_18_1
                                                                                                    If p18_1 <> r19p And p_18_1 <> r19p Then

                                                                                                        ' Keeps the member of the r18_/q18_ pair that this
                                                                                                        ' row did not match; for r18_ = 30, q18_ = 31 and a
                                                                                                        ' key of 31, the first test fails and p_1818_1
                                                                                                        ' becomes 30.
                                                                                                        flag4 = 0
                                                                                                        If flag4 = 0 Then If a16 = r18_ Then p_1818_1 = q18_ : flag4 = 1
                                                                                                        If flag4 = 0 Then If a16 = q18_ Then p_1818_1 = r18_ : flag4 = 1
                                                                                                        If flag4 = 1 Then
                                                                                                            ' That unmatched partner must not make
                                                                                                            ' fAdvantage_loss return true.
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(p_1818_1) Then
                                                                                                                'линия 20
                                                                                                                flag6 = 0
                                                                                                                ' Finds a value shared by (r19, q19) and (r18, q18).
                                                                                                                ' r20_ takes the shared value, p20_ the other table
                                                                                                                ' 27 value and q20_ the other table 15 value.
                                                                                                                ' Example: r19 = 5, q19 = 9, r18 = 9, q18 = 14; the
                                                                                                                ' first two tests fail, q19 = r18 holds, so p20_ =
                                                                                                                ' 14, q20_ = 5, r20_ = 9. With no shared value flag6
                                                                                                                ' stays 0 and the row yields nothing.
                                                                                                                If flag6 = 0 Then If r19 = r18 Then p20_ = q18 : q20_ = q19 : r20_ = r18 : flag6 = 1
                                                                                                                If flag6 = 0 Then If r19 = q18 Then p20_ = r18 : q20_ = q19 : r20_ = q18 : flag6 = 1
                                                                                                                If flag6 = 0 Then If q19 = r18 Then p20_ = q18 : q20_ = r19 : r20_ = r18 : flag6 = 1
                                                                                                                If flag6 = 0 Then If q19 = q18 Then p20_ = r18 : q20_ = r19 : r20_ = q18 : flag6 = 1
                                                                                                                If flag6 = 1 Then
                                                                                                                    ' Both non-shared values must not make
                                                                                                                    ' fAdvantage_loss return true.
                                                                                                                    If Not myGlobalData.f2.fAdvantage_loss(p20_) And Not myGlobalData.f2.fAdvantage_loss(q20_) Then
                                                                                                                        'линия 21
                                                                                                                        flag7 = 0
                                                                                                                        ' The third table 27 row must contain r20_ in column
                                                                                                                        ' 1 or 2, and r21 becomes its other column. With
                                                                                                                        ' r20_ = 9, r18_1 = 11 and q18_1 = 9, the second
                                                                                                                        ' test holds and r21 = 11.
                                                                                                                        If flag7 = 0 Then If r18_1 = r20_ Then r21 = q18_1 : flag7 = 1
                                                                                                                        If flag7 = 0 Then If q18_1 = r20_ Then r21 = r18_1 : flag7 = 1
                                                                                                                        If flag7 = 1 Then
                                                                                                                            ' This is the last value test in the chain; only the
                                                                                                                            ' final gate on a20 remains.
                                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(r21) Then
                                                                                                                                ' Because And binds tighter than Or, the condition
                                                                                                                                ' reads: fCourseIsResolved_2(a20, n) is true and
                                                                                                                                ' either (Igrok is "+" and
                                                                                                                                ' fCheck_DangerousCagesAtDagger(a20) is false) or
                                                                                                                                ' Igrok is "0". Any other Igrok value fails. And
                                                                                                                                ' does not short-circuit, so every call here runs
                                                                                                                                ' regardless of Igrok.
                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(a20, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(a20) Or myGlobalData.Igrok = "0") Then
                                                                                                                                    ' The result goes into the shared
                                                                                                                                    ' myGlobalData.vPozicIgrok, and vFlag3 = 1 tells the
                                                                                                                                    ' caller that a move was found.
                                                                                                                                    myGlobalData.vPozicIgrok = a20
                                                                                                                                    vFlag3 = 1
                                                                                                                                    ' Leaves all six loops at once, so no later
                                                                                                                                    ' combination can overwrite the result.
                                                                                                                                    Exit Sub
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        '<--in 21
                                                                                                                    End If
                                                                                                                End If
                                                                                                                '<--<-in 20
                                                                                                            End If
                                                                                                            '<--in 18_
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            Next
                                                                                            '<--in 18_
                                                                                        End If
                                                                                    End If
                                                                                    '<--in 18_
                                                                                End If
                                                                            End If
                                                                        Next
                                                                        '<--in 18_
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                    '<--in 18
                                                End If
                                            End If
                                        Next
                                        '<--in 18

                                    End If
                                End If
                            End If
                        End If
                    Next
                    '<--in 13
                End If
            Next
            '<--in 20
        End If
        'если n=1 (это необходимо, чтобы не теряться при проходках, прдходов много, но паасхоодка для 4Z должна быть каждая отедльно

        If n = 1 Then
            'перебираем пешки на 15 линии у нас и x15
            For x15 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' Same search as the n = 2 branch, but over the vPozicProtivnik tables with the
                ' same column positions. Every rejection test uses fAdvantage_prize_4Z in place of
                ' fAdvantage_loss.
                a20 = myGlobalData.vPozicProtivnik20(x15, 0)
                r20 = myGlobalData.vPozicProtivnik20(x15, 1)
                r34 = myGlobalData.vPozicProtivnik20(x15, 3)
                a34 = myGlobalData.vPozicProtivnik20(x15, 4)
                p20 = myGlobalData.vPozicProtivnik20(x15, 5)
                ' As above, both calls run; the row continues only if fPosRoundPos(a20, r20) is
                ' true and fAdvantage_prize_4Z(r20) is false.
                If myGlobalData.f2.fPosRoundPos(a20, r20) And Not myGlobalData.f2.fAdvantage_prize_4Z(r20) Then 'пешка на 4 или Dна 20
                    'перебираем пешки на 16 линии у противника и x16
                    For x16 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                        a16 = myGlobalData.vPozicProtivnik13(x16, 0)
                        r16 = myGlobalData.vPozicProtivnik13(x16, 3)
                        r34i = myGlobalData.vPozicProtivnik13(x16, 4)
                        p16 = myGlobalData.vPozicProtivnik13(x16, 5)
                        ' Keeps only table 13 rows where a20 equals column 0, 3, 4 or 5.
                        If a20 = a16 Or a20 = r16 Or a20 = r34i Or a20 = p16 Then
                            a16 = myGlobalData.vPozicProtivnik13(x16, 0)
                            r16 = myGlobalData.vPozicProtivnik13(x16, 3)
                            r34i = myGlobalData.vPozicProtivnik13(x16, 4)
                            p16 = myGlobalData.vPozicProtivnik13(x16, 5)
                            a15 = myGlobalData.vPozicProtivnik13(x16, 8)
                            ' Columns 8 and 9 feed only the fAdvantage_prize_4Z test below.
                            p15 = myGlobalData.vPozicProtivnik13(x16, 9)
                            'если противник не связан
                            If Not myGlobalData.f2.fAdvantage_prize_4Z(a15) And Not myGlobalData.f2.fAdvantage_prize_4Z(p15) Then
                                ' Removes a20 from the four-value group and keeps the other three,
                                ' with the first matching column winning exactly as in the n = 2
                                ' branch.
                                flag2 = 0
                                'определяем пешку, кроме пешки на x34, которую будем брать (это пешка на r34)
                                If flag2 = 0 Then If a20 = a16 Then p16_ = r16 : p16_16 = r34i : p16_15 = p16 : flag2 = 1
                                If flag2 = 0 Then If a20 = r16 Then p16_ = a16 : p16_16 = r34i : p16_15 = p16 : flag2 = 1
                                If flag2 = 0 Then If a20 = r34i Then p16_ = a16 : p16_16 = r16 : p16_15 = p16 : flag2 = 1
                                If flag2 = 0 Then If a20 = p16 Then p16_ = a16 : p16_16 = r16 : p16_15 = r34i : flag2 = 1
                                If flag2 = 1 Then
                                    'перебираем пешки на 18 линии у противника и x18
                                    If True Then '1-й вариант
                                        ' First pass over table 27: rows keyed by a20, giving the
                                        ' pair r18/q18 and the exclusion values p18/p_18.
                                        For x18 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                            a16 = myGlobalData.vPozicProtivnik27(x18, 0)
                                            If a16 = a20 Then
                                                a18 = myGlobalData.vPozicProtivnik27(x18, 0)
                                                r18 = myGlobalData.vPozicProtivnik27(x18, 1)
                                                q18 = myGlobalData.vPozicProtivnik27(x18, 2)
                                                p18 = myGlobalData.vPozicProtivnik27(x18, 3)
                                                p_18 = myGlobalData.vPozicProtivnik27(x18, 4)
                                                'перебираем пешки на 19 линии у нас и x19 - take
                                                If True Then
                                                    ' Table 15 rows keyed by one of the three leftovers;
                                                    ' a16 now holds that key for the flag1 chain.
                                                    For x19 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                        a16 = myGlobalData.vPozicProtivnik15(x19, 0)
                                                        If a16 = p16_ Or a16 = p16_16 Or a16 = p16_15 Then
                                                            a19 = myGlobalData.vPozicProtivnik15(x19, 0)
                                                            r19 = myGlobalData.vPozicProtivnik15(x19, 1)
                                                            q19 = myGlobalData.vPozicProtivnik15(x19, 2)
                                                            p19 = myGlobalData.vPozicProtivnik15(x19, 6)
                                                            p_19 = myGlobalData.vPozicProtivnik15(x19, 7)
                                                            r19p = myGlobalData.vPozicProtivnik15(x19, 3)

                                                            'если пешка по которой будем проходить была на 18 линии ходила с r19 на r18,
                                                            'пешка на 18 линии  не могла стоять на r18 и линии 19 наше пешка не стояла на a19
                                                            If r19p <> p18 And r19p <> p_18 And Not myGlobalData.f2.fAdvantage_prize_4Z(p19) And Not myGlobalData.f2.fAdvantage_prize_4Z(p_19) Then
                                                                ' Removes the table 15 key from the leftovers,
                                                                ' keeping the remaining two in p16__16 and p16__15.
                                                                flag1 = 0
                                                                'определяем пешку, которую будем брать (это пешка на r34)
                                                                If flag1 = 0 Then If a16 = p16_ Then p16__16 = p16_16 : p16__15 = p16_15 : flag1 = 1
                                                                If flag1 = 0 Then If a16 = p16_16 Then p16__16 = p16_ : p16__15 = p16_15 : flag1 = 1
                                                                If flag1 = 0 Then If a16 = p16_15 Then p16__16 = p16_ : p16__15 = p16_16 : flag1 = 1
                                                                If flag1 = 1 Then
                                                                    'перебираем пешки на 18 линии у противника и x18_
                                                                    If True Then
                                                                        ' Second pass over table 27, for rows keyed by one
                                                                        ' of the two remaining leftovers.
                                                                        For x18_ = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                            a16 = myGlobalData.vPozicProtivnik27(x18_, 0)
                                                                            If a16 = p16__16 Or a16 = p16__15 Then
                                                                                a18_ = myGlobalData.vPozicProtivnik27(x18_, 0)
                                                                                r18_ = myGlobalData.vPozicProtivnik27(x18_, 1)
                                                                                q18_ = myGlobalData.vPozicProtivnik27(x18_, 2)
                                                                                p18_ = myGlobalData.vPozicProtivnik27(x18_, 3)
                                                                                ' The test that follows skips a row whose p pair
                                                                                ' repeats the first table 27 row's pair in either
                                                                                ' order; the next test requires r19p to differ from
                                                                                ' both p18_ and p_18_.
                                                                                p_18_ = myGlobalData.vPozicProtivnik27(x18_, 4)
                                                                                'если пешки на 18 линии одновременно находились на a18  и a_18, то пропускаем
                                                                                If p18_ = p18 And p_18_ = p_18 Or p18_ = p_18 And p_18_ = p18 Then Continue For
                                                                                'пешки на 18 линии  не могла стоять на p18_ и p_18_
                                                                                'пешки на 18 линии  могла не стоять на p18_ и p_18_
                                                                                If p18_ <> r19p And p_18_ <> r19p Then

                                                                                    ' Keeps the single leftover not claimed by this
                                                                                    ' table 27 row.
                                                                                    flag3 = 0
                                                                                    If flag3 = 0 Then If a16 = p16__16 Then p16__1618 = p16__15 : flag3 = 1
                                                                                    If flag3 = 0 Then If a16 = p16__15 Then p16__1618 = p16__16 : flag3 = 1
                                                                                    If flag3 = 1 Then
                                                                                        ' The last leftover must not make
                                                                                        ' fAdvantage_prize_4Z return true.
                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(p16__1618) Then
                                                                                            'перебираем пешки на 18 линии у противника и x181 и x181_
                                                                                            'проверка того, что наша пешка могла пробивать не дальние пешки а 19 или 20 линии
                                                                                            For x181 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                                                ' Third pass over table 27, for rows keyed by r18_
                                                                                                ' or q18_.
                                                                                                a16 = myGlobalData.vPozicProtivnik27(x181, 0)
                                                                                                If a16 = r18_ Or a16 = q18_ Then
                                                                                                    a18_1 = myGlobalData.vPozicProtivnik27(x181, 0)
                                                                                                    r18_1 = myGlobalData.vPozicProtivnik27(x181, 1)
                                                                                                    q18_1 = myGlobalData.vPozicProtivnik27(x181, 2)
                                                                                                    p18_1 = myGlobalData.vPozicProtivnik27(x181, 3)
                                                                                                    ' The test that follows drops the row when its p
                                                                                                    ' pair equals either earlier table 27 pair in either
                                                                                                    ' order; the next test requires both p values to
                                                                                                    ' differ from r19p.
                                                                                                    p_18_1 = myGlobalData.vPozicProtivnik27(x181, 4)
                                                                                                    'если пешки на 18 линии одновременно находились на p18_1  и p_18_1, то пропускаем
                                                                                                    If p18_1 = p18 And p_18_1 = p_18 _
                                                                                                       Or p18_1 = p_18 And p_18_1 = p18 _
                                                                                                       Or p18_1 = p18_ And p_18_1 = p_18_ _
                                                                                                       Or p18_1 = p_18_ And p_18_1 = p18_ _
                                                                                                       Or p18_1 = p18_ And p_18_1 = p_18_ _
                                                                                                       Or p18_1 = p_18_ And p_18_1 = p18_ Then Continue For
                                                                                                    'пешки на 18 линии  не могла стоять на p18_1 и p_18_1
                                                                                                    'пешки на 18 линии  могла не стоять на p18_1 и p_18_1
                                                                                                    If p18_1 <> r19p And p_18_1 <> r19p Then

                                                                                                        ' p_1818_1 receives the member of the r18_/q18_ pair
                                                                                                        ' other than this row's key.
                                                                                                        flag4 = 0
                                                                                                        If flag4 = 0 Then If a16 = r18_ Then p_1818_1 = q18_ : flag4 = 1
                                                                                                        If flag4 = 0 Then If a16 = q18_ Then p_1818_1 = r18_ : flag4 = 1
                                                                                                        If flag4 = 1 Then
                                                                                                            ' That partner must not make fAdvantage_prize_4Z
                                                                                                            ' return true.
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(p_1818_1) Then
                                                                                                                'линия 20
                                                                                                                flag6 = 0
                                                                                                                ' Same shared-value selection between (r19, q19) and
                                                                                                                ' (r18, q18): r20_ is the shared value, p20_ and
                                                                                                                ' q20_ the two non-shared ones; no shared value
                                                                                                                ' leaves flag6 at 0.
                                                                                                                If flag6 = 0 Then If r19 = r18 Then p20_ = q18 : q20_ = q19 : r20_ = r18 : flag6 = 1
                                                                                                                If flag6 = 0 Then If r19 = q18 Then p20_ = r18 : q20_ = q19 : r20_ = q18 : flag6 = 1
                                                                                                                If flag6 = 0 Then If q19 = r18 Then p20_ = q18 : q20_ = r19 : r20_ = r18 : flag6 = 1
                                                                                                                If flag6 = 0 Then If q19 = q18 Then p20_ = r18 : q20_ = r19 : r20_ = q18 : flag6 = 1
                                                                                                                If flag6 = 1 Then
                                                                                                                    ' Both non-shared values must not make
                                                                                                                    ' fAdvantage_prize_4Z return true.
                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(p20_) And Not myGlobalData.f2.fAdvantage_prize_4Z(q20_) Then
                                                                                                                        'линия 21
                                                                                                                        flag7 = 0
                                                                                                                        ' r21 is the partner of r20_ in the third table 27
                                                                                                                        ' row; if neither column equals r20_, the row yields
                                                                                                                        ' nothing.
                                                                                                                        If flag7 = 0 Then If r18_1 = r20_ Then r21 = q18_1 : flag7 = 1
                                                                                                                        If flag7 = 0 Then If q18_1 = r20_ Then r21 = r18_1 : flag7 = 1
                                                                                                                        If flag7 = 1 Then
                                                                                                                            ' The final value test in this branch.
                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(r21) Then
                                                                                                                                ' Unlike the n = 2 branch, fCourseIsResolved_2 must
                                                                                                                                ' hold for a20 with both n (here 1) and 2. The Igrok
                                                                                                                                ' part groups as in the other branch: "+" requires
                                                                                                                                ' fCheck_DangerousCagesAtDagger(a20) to be false,
                                                                                                                                ' "0" passes on its own, and any other value fails.
                                                                                                                                If (myGlobalData.f2.fCourseIsResolved_2(a20, n)) And myGlobalData.f2.fCourseIsResolved_2(a20, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(a20) Or myGlobalData.Igrok = "0") Then
                                                                                                                                    ' This branch reads the vPozicProtivnik tables, yet
                                                                                                                                    ' its result is written to the same
                                                                                                                                    ' myGlobalData.vPozicIgrok field as the n = 2
                                                                                                                                    ' branch, and vFlag3 is set to 1 in the same way.
                                                                                                                                    myGlobalData.vPozicIgrok = a20
                                                                                                                                    vFlag3 = 1
                                                                                                                                    ' Returns at the first success, so the result
                                                                                                                                    ' depends on the order of rows in the
                                                                                                                                    ' vPozicProtivnik tables.
                                                                                                                                    Exit Sub
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        'проверка проходки на 21-ой позиции
                                                                                                                        '<--in 21
                                                                                                                    End If
                                                                                                                End If
                                                                                                                '<--<-in 20
                                                                                                            End If
                                                                                                            '<--in 18_
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            Next
                                                                                            '<--in 18_
                                                                                        End If
                                                                                    End If
                                                                                    '<--in 18_
                                                                                End If
                                                                            End If
                                                                        Next
                                                                        '<--in 18_
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                    '<--in 18
                                                End If
                                            End If
                                        Next
                                        '<--in 18

                                    End If
                                End If
                            End If
                        End If
                    Next
                    '<--in 13
                End If
            Next
            '<--in 20
        End If
    End Sub
#End Region
#End Region
#End Region

End Class
