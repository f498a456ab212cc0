Imports s0001.myGlobalData

Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for a reply move using table 13 and table 24 rows. n = 2 reads the vPozicIgrok* tables
    ''' and judges by Igrok. n = 1 reads the vPozicProtivnik* tables and judges by Protivnik. Any
    ''' other n does nothing. On success the move goes into vPozicIgrok for both values of n, vFlag3
    ''' becomes 1 and the method returns at once. So the first matching row wins, and table order
    ''' decides the move. If nothing matches, vPozicIgrok is left unchanged.
    ''' </summary>
    Private Sub f1B_2_3(ByVal n%)                           'стремится не пропустить выигрыш 
        Dim i%, i1%, i2%, i3%, i4%, i5%, i6%, i7%, i8%, i9%, i10%, i11%
        Dim vPos5%, vPos6%, vPos8%, vPos9%, vPos9_2%, vPos11%, vPos11_2%, vPos11_3%, vPos12%
        Dim vPos13%, vPos14%, vPos14_2%, vPos15%, vPos15_2%, vPos16%, vPos16_2%, vPos17%
        Dim vPos18%, vPos19%, vPos19_1%, vPos19_2%, vPos19_3%, vPos19_4%, vPos19_5%, vPos19_6%, vPos19_7%, vPos19_8%, vPos19_9%, vPos19_10%, vPos19_11%, vPos19_12%, vPos20%, vPos20_1%, vPos20_2%, vPos20_3%
        Dim vPos4_2%, vPos14_4_2%, vPos15_4_2%, vPos16_4_2%, vPos9_4_2%, vPos11_4_2%
        Dim vFlag5 As Integer, vFlag5_4_2 As Integer
        Dim vFlag14 As Integer, vFlag15 As Integer, vFlag16 As Integer, vFlag17 As Integer, vFlag18 As Integer, vFlag19 As Integer, vFlag20 As Integer, vFlag21 As Integer, vFlag27 As Integer

        ' Both branches have the same shape, so a change to one needs the mirrored change in the
        ' other. In the mirror, fAdvantage_loss becomes fAdvantage_prize_4Z,
        ' fNotToLoseAdvantage(...) = True becomes fAdvantage_prize(...) = False, and the fCheck_3Z
        ' mode is 1 instead of 2.
        If n% = 2 Then
            '-----------------------------------------------------------------------
            For i% = 0 To vNumPozicIgrok13 - 1 '13
                ' vPos1_1..vPos4_1 are not declared in this method, and the loops below reuse
                ' them. The values read here hold only until the table 20 loop starts.
                vPos1_1 = vPozicIgrok13(i%, 3) 'находить расстановку ( один знак одного цвета, два -другого)
                vPos2_1 = vPozicIgrok13(i%, 4) 'здесь попарно
                vPos3_1 = vPozicIgrok13(i%, 5)
                vPos4_1 = vPozicIgrok13(i%, 1)
                ' Column 1 must equal one of columns 3-5, and the other two become vPos9 and
                ' vPos17. For columns 3-5 = 12, 7, 30 and column 1 = 7, vPos9 = 12 and vPos17 =
                ' 30. A row where column 1 matches none of them is skipped. If it matches two, the
                ' first Case wins.
                Select Case vPos4_1 'здесь 3 пары игрока белые знаки одного цвета, черный - другого
                    Case vPos1_1
                        vPos9 = vPos2_1
                        vPos17 = vPos3_1
                    Case vPos2_1
                        vPos9 = vPos1_1
                        vPos17 = vPos3_1
                    Case vPos3_1
                        vPos9 = vPos1_1
                        vPos17 = vPos2_1
                    Case Else
                        GoTo m132
                End Select
                vPos11 = vPozicIgrok13(i%, 0) 'определили, какого цвета белые знаки(vPos11),
                vPos15 = vPozicIgrok13(i%, 8) 'знаки соратника (vPos15)
                vPos16 = vPozicIgrok13(i%, 9)
                vFlag14 = 0 'есть преимущество у нас
                vFlag15 = 0 'преимущества нет и тормозить угрозой не надо, но у нас нет преимущества (сработают  у противника только в текущей ситуации из таблицы check_3Z)
                ' Only rows whose column 0 equals vPos4_1 are checked. Setting vFlag14 does not
                ' stop the loop, because the row is skipped in either case. The loop stops early
                ' only on vFlag15.
                For i1% = 0 To vNumPozicIgrok20 - 1 '20 ищем вариант, где можно угрожать
                    vPos1_1 = vPozicIgrok20(i1%, 0)
                    Select Case vPos1_1 'в ориентацию позиции упирается камень с vPos4
                        Case vPos4_1
                            vPos4_2 = vPozicIgrok20(i1%, 1) 'знак, которым упираемся
                            If f2.fCheck_3Z(vPos15, vPos4_2, 2) = True Or f2.fCheck_3Z(vPos16, vPos4_2, 2) = True Then vFlag14 = 1 'есть преимущество у нас
                            If f2.fAdvantage_loss(vPos4_2) Then 'возможно, вся останавливающая нас комбинация не работает (значит, сработало бы check_3Z)
                                vFlag15 = 1
                                Exit For
                            End If
                    End Select 'vPos1_1 = vPos4_1
                Next i1% 'цикл проверки комбинации
                ' Either flag means this table 13 row needs no threat answer, so the whole table
                ' 24 search is skipped for it.
                If vFlag15 = 1 Or vFlag14 = 1 Then GoTo m132
                '-----------------------
                For i2% = 0 To vNumPozicIgrok24 - 1 'проверить, не опасны ли для нас угрозы
                    vPos1_1 = vPozicIgrok24(i2%, 0)
                    Select Case vPos1_1
                        Case vPos9, vPos17 'знаки, которыми угрожаем
                            vFlag18 = 1
                        Case vPos11
                            vFlag18 = 1
                        Case Else : vFlag18 = 0
                    End Select
                    If vFlag18 = 1 Then 'угроза исходит от одного из вражеских камней
                        vPos14_2 = vPozicIgrok24(i2%, 1) 'камень, стоящий на позиции
                        vPos15_2 = vPozicIgrok24(i2%, 4)
                        vPos16_2 = vPozicIgrok24(i2%, 5)
                        vPos9_2 = vPozicIgrok24(i2%, 2)
                        vPos11_2 = vPozicIgrok24(i2%, 3)
                        vFlag5 = vPozicIgrok24(i2%, 6)
                        ' The pairing loop is entered only if the stone in column 1 keeps the
                        ' advantage against column 2 of the same row.
                        If f2.fNotToLoseAdvantage(vPos14_2, vPos9_2, -1, 2) = True Then 'если преимущество можно оставить за собой
                            ' vPos2_1 is reused to hold the outer row's position. Its table 13
                            ' value is no longer needed, since vPos9 and vPos17 were already taken
                            ' from it.
                            vPos2_1 = vPos1_1
                            For i4% = 0 To vNumPozicIgrok24 - 1
                                vPos1_1 = vPozicIgrok24(i4%, 0)
                                ' This compares positions, not row indices. Every row with the
                                ' same column 0 as the outer row, including the outer row itself,
                                ' is left out of the pairing.
                                If vPos2_1 <> vPos1_1 Then
                                    Select Case vPos1_1
                                        Case vPos9, vPos17 'знаки, которыми угрожаем
                                            vFlag17 = 1
                                        Case vPos11
                                            vFlag17 = 1
                                        Case Else : vFlag17 = 0
                                    End Select
                                    If vFlag17 = 1 Then 'угроза исходит от одного из вражеских камней
                                        vPos14_4_2 = vPozicIgrok24(i4%, 1) 'камень, стоящий на позиции
                                        vPos15_4_2 = vPozicIgrok24(i4%, 4)
                                        vPos16_4_2 = vPozicIgrok24(i4%, 5)
                                        vPos9_4_2 = vPozicIgrok24(i4%, 2)
                                        vPos11_4_2 = vPozicIgrok24(i4%, 3)
                                        vFlag5_4_2 = vPozicIgrok24(i4%, 6)
                                        If f2.fNotToLoseAdvantage(vPos14_4_2, vPos9_4_2, -1, 2) = True Then
                                            ' Visual Basic And/Or do not short-circuit, so every
                                            ' f2 call in these conditions runs even when the side
                                            ' test already fails. Switching to AndAlso/OrElse
                                            ' changes which calls are made. For "+", both partner
                                            ' stones (columns 4 and 5) must keep the advantage and
                                            ' fCourseIsResolved_2 must hold. For "0", each partner
                                            ' may pass fCheck_DangerousCagesAtDagger instead. A
                                            ' side other than "+" or "0" never passes.
                                            If (myGlobalData.Igrok = "+" And _
                                            f2.fNotToLoseAdvantage(vPos15_2, vPos9_2, -1, 2) = True And _
                                            f2.fNotToLoseAdvantage(vPos16_2, vPos9_2, -1, 2) = True _
                                            And f2.fCourseIsResolved_2(vPos2_1, n) = True) Or _
                                            (myGlobalData.Igrok = "0" And _
                                            (f2.fNotToLoseAdvantage(vPos15_2, vPos9_2, -1, 2) = True Or f2.fCheck_DangerousCagesAtDagger(vPos15_2) = True) And _
                                            (f2.fNotToLoseAdvantage(vPos16_2, vPos9_2, -1, 2) = True Or f2.fCheck_DangerousCagesAtDagger(vPos16_2) = True)) Then
                                                vPozicIgrok = vPos2_1 'возможно также, что сработают bad cages
                                                vFlag3 = 1 'действие не надо, но для модификатора Combo16 не выходить за основные границы в цикле проверки тупиков
                                                Exit Sub
                                            End If
                                            ' This is the same test for the inner row. It is tried
                                            ' only after the outer row's test fails, so the outer
                                            ' row's position is preferred.
                                            If (myGlobalData.Igrok = "+" And _
                                             f2.fNotToLoseAdvantage(vPos15_4_2, vPos9_4_2, -1, 2) = True And _
                                             f2.fNotToLoseAdvantage(vPos16_4_2, vPos9_4_2, -1, 2) = True And _
                                           f2.fCourseIsResolved_2(vPos1_1, n) = True) Or _
                                            (myGlobalData.Igrok = "0" And _
                                            (f2.fNotToLoseAdvantage(vPos15_4_2, vPos9_4_2, -1, 2) = True Or f2.fCheck_DangerousCagesAtDagger(vPos15_4_2) = True) And _
                                            (f2.fNotToLoseAdvantage(vPos16_4_2, vPos9_4_2, -1, 2) = True Or f2.fCheck_DangerousCagesAtDagger(vPos16_4_2) = True)) Then
                                                vPozicIgrok = vPos1_1 'возможно, сработают bad cages
                                                vFlag3 = 1 'действие не надо, но для модификатора Combo16 не выходить за основные границы в цикле проверки тупиков
                                                Exit Sub
                                            End If
                                            ' This falls back to the dead-end move from table 13
                                            ' column 1 when all four partner stones keep the
                                            ' advantage. For "+", column 6 must also be 1 in at
                                            ' least one of the two rows. For "0", column 6 is
                                            ' ignored.
                                            If (f2.fNotToLoseAdvantage(vPos15_2, vPos9_2, -1, 2) = True And f2.fNotToLoseAdvantage(vPos16_2, vPos9_2, -1, 2) = True And _
                                                f2.fNotToLoseAdvantage(vPos15_4_2, vPos9_4_2, -1, 2) = True And f2.fNotToLoseAdvantage(vPos16_4_2, vPos9_4_2, -1, 2) = True) _
                                                 And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (vFlag5 = 1 Or vFlag5_4_2 = 1))) Then  'самостоятельно можем приостановить угрозу
                                                vPozicIgrok = vPozicIgrok13(i%, 1) 'отвечаем на угрозу тупиком
                                                vFlag3 = 1 'действие не надо, но для модификатора Combo16 не выходить за основные границы в цикле проверки тупиков
                                                Exit Sub
                                            End If
                                        End If
                                    End If 'угроза исходит от одного из вражеских камней
                                End If
                            Next i4% 'здесь 3 внутренних цикла проверки тупиков
                        End If
                    End If 'угроза исходит от одного из вражеских камней
                Next i2% 'цикл проверки тупиков
m132:
            Next i% 'объявлен на самом верху
        End If
        '-------------------------------------------------------------------------
        If n% = 1 Then
            '---------------
            For i% = 0 To vNumPozicProtivnik13 - 1 '13
                vPos1_1 = vPozicProtivnik13(i%, 3) 'находить расстановку ( один знак одного цвета, два -другого)
                vPos2_1 = vPozicProtivnik13(i%, 4) 'здесь попарно
                vPos3_1 = vPozicProtivnik13(i%, 5)
                vPos4_1 = vPozicProtivnik13(i%, 1)
                Select Case vPos4_1 'здесь 3 пары игрока белые знаки одного цвета, черный - другого
                    Case vPos1_1
                        vPos9 = vPos2_1
                        vPos17 = vPos3_1
                    Case vPos2_1
                        vPos9 = vPos1_1
                        vPos17 = vPos3_1
                    Case vPos3_1
                        vPos9 = vPos1_1
                        vPos17 = vPos2_1
                    Case Else
                        GoTo m131
                End Select
                vPos11 = vPozicProtivnik13(i%, 0) 'определили, какого цвета белые знаки(vPos11),
                vPos15 = vPozicProtivnik13(i%, 8) 'знаки соратника (vPos15)
                vPos16 = vPozicProtivnik13(i%, 9)
                vFlag14 = 0 'есть преимущество у нас
                vFlag15 = 0 'преимущества нет и тормозить угрозой не надо, но у нас нет преимущества (сработают  у противника только в текущей ситуации из таблицы check_3Z)
                For i1% = 0 To vNumPozicProtivnik20 - 1 '20 ищем вариант, где можно угрожать
                    vPos1_1 = vPozicProtivnik20(i1%, 0)
                    Select Case vPos1_1 'в ориентацию позиции упирается камень с vPos4
                        Case vPos4_1
                            vPos4_2 = vPozicProtivnik20(i1%, 1) 'знак, которым упираемся
                            If f2.fCheck_3Z(vPos15, vPos4_2, 1) = True Or f2.fCheck_3Z(vPos16, vPos4_2, 1) = True Then vFlag14 = 1 'есть преимущество у нас
                            If f2.fAdvantage_prize_4Z(vPos4_2) Then 'возможно, вся останавливающая нас комбинация не работает (значит, сработало бы check_3Z)
                                vFlag15 = 1
                                Exit For
                            End If
                    End Select 'vPos1_1 = vPos4_1
                Next i1% 'цикл проверки комбинации
                If vFlag15 = 1 Or vFlag14 = 1 Then GoTo m131
                '-----------------------
                For i2% = 0 To vNumPozicProtivnik24 - 1 'проверить, не опасны ли для нас угрозы
                    vPos1_1 = vPozicProtivnik24(i2%, 0)
                    Select Case vPos1_1
                        Case vPos9, vPos17 'знаки, которыми угрожаем
                            vFlag18 = 1
                        Case vPos11
                            vFlag18 = 1
                        Case Else : vFlag18 = 0
                    End Select
                    If vFlag18 = 1 Then 'угроза исходит от одного из вражеских камней
                        vPos14_2 = vPozicProtivnik24(i2%, 1) 'камень, стоящий на позиции
                        vPos15_2 = vPozicProtivnik24(i2%, 4)
                        vPos16_2 = vPozicProtivnik24(i2%, 5)
                        vPos9_2 = vPozicProtivnik24(i2%, 2)
                        vPos11_2 = vPozicProtivnik24(i2%, 3)
                        vFlag5 = vPozicProtivnik24(i2%, 6)
                        ' This mirrors the check in the n = 2 branch with the condition inverted:
                        ' the row is used only when fAdvantage_prize returns False.
                        If f2.fAdvantage_prize(vPos14_2, vPos9_2, -1, 2) = False Then 'если кормить противнику преимущество не надо
                            vPos2_1 = vPos1_1
                            For i4% = 0 To vNumPozicProtivnik24 - 1
                                vPos1_1 = vPozicProtivnik24(i4%, 0)
                                If vPos2_1 <> vPos1_1 Then
                                    Select Case vPos1_1
                                        Case vPos9, vPos17 'знаки, которыми угрожаем
                                            vFlag17 = 1
                                        Case vPos11
                                            vFlag17 = 1
                                        Case Else : vFlag17 = 0
                                    End Select
                                    If vFlag17 = 1 Then 'угроза исходит от одного из вражеских камней
                                        vPos14_4_2 = vPozicProtivnik24(i4%, 1) 'камень, стоящий на позиции
                                        vPos15_4_2 = vPozicProtivnik24(i4%, 4)
                                        vPos16_4_2 = vPozicProtivnik24(i4%, 5)
                                        vPos9_4_2 = vPozicProtivnik24(i4%, 2)
                                        vPos11_4_2 = vPozicProtivnik24(i4%, 3)
                                        vFlag5_4_2 = vPozicProtivnik24(i4%, 6)
                                        If f2.fAdvantage_prize(vPos14_4_2, vPos9_4_2, -1, 2) = False Then
                                            If (myGlobalData.Protivnik = "+" And _
                                            f2.fAdvantage_prize(vPos15_2, vPos9_2, -1, 2) = False And _
                                            f2.fAdvantage_prize(vPos16_2, vPos9_2, -1, 2) = False _
                                            And f2.fCourseIsResolved_2(vPos2_1, n) = True) Or _
                                            (myGlobalData.Protivnik = "0" And _
                                            (f2.fAdvantage_prize(vPos15_2, vPos9_2, -1, 2) = False Or f2.fCheck_DangerousCagesAtDagger(vPos15_2) = True) And _
                                            (f2.fAdvantage_prize(vPos16_2, vPos9_2, -1, 2) = False Or f2.fCheck_DangerousCagesAtDagger(vPos16_2) = True)) Then 'можем сделать ход, не опасаясь, что враг остановит нашу угрозу (как-то, кратко грозим первым камнем)
                                                ' The move is stored in vPozicIgrok here as well,
                                                ' not in an opponent field.
                                                vPozicIgrok = vPos2_1 'возможно, сработают bad cages
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                            If (myGlobalData.Protivnik = "+" And _
                                            f2.fAdvantage_prize(vPos15_4_2, vPos9_4_2, -1, 2) = False And _
                                             f2.fAdvantage_prize(vPos16_4_2, vPos9_4_2, -1, 2) = False _
                                            And f2.fCourseIsResolved_2(vPos1_1, n) = True) Or _
                                            (myGlobalData.Protivnik = "0" And _
                                            (f2.fAdvantage_prize(vPos15_4_2, vPos9_4_2, -1, 2) = False Or f2.fCheck_DangerousCagesAtDagger(vPos15_4_2) = True) And _
                                            (f2.fAdvantage_prize(vPos16_4_2, vPos9_4_2, -1, 2) = False Or f2.fCheck_DangerousCagesAtDagger(vPos16_4_2) = True)) Then
                                                vPozicIgrok = vPos1_1 'возможно, сработают bad cages
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                            If f2.fAdvantage_prize(vPos15_2, vPos9_2, -1, 2) = False And f2.fAdvantage_prize(vPos16_2, vPos9_2, -1, 2) = False And _
                                                f2.fAdvantage_prize(vPos15_4_2, vPos9_4_2, -1, 2) = False And f2.fAdvantage_prize(vPos16_4_2, vPos9_4_2, -1, 2) = False _
                                                And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (vFlag5 = 1 Or vFlag5_4_2 = 1))) Then  'самостоятельно можем приостановить угрозу
                                                vPozicIgrok = vPozicProtivnik13(i%, 1) 'отвечаем на угрозу тупиком
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                    End If 'угроза исходит от одного из вражеских камней
                                End If
                            Next i4% 'здесь 3 внутренних цикла проверки тупиков
                        End If 'если кормить противнику преимущество не надо
                    End If 'угроза исходит от одного из вражеских камней
                Next i2% 'цикл проверки тупиков
m131:
            Next i% 'объявлен на самом верху
        End If
    End Sub
    ''' <summary>
    ''' Searches for a move for our dead end by chaining tables. It starts from an Igrok24 row (i27)
    ''' and adds an Igrok15 row on one of its partner stones. Then come an Igrok24 row on the same
    ''' partner and an Igrok20 row that touches both. Last is another Igrok24 row with the same
    ''' position. The move is accepted only if the resulting stone also starts a row of
    ''' vPozicProtivnik30. The loops nest six deep, so the cost grows with the product of the table
    ''' sizes. The method returns at the first match with vPozicIgrok set and vFlag3 = 1. Otherwise
    ''' it changes neither.
    ''' </summary>
    Private Sub fProtection_Combo16()                               'наш тупик 13.1.2 порождает тупик 30
        Dim i27%, i14%, i22%, i20%, i24%, i21%
        Dim vPos1%, vPos9%, vPos10%, vPos11%, vPos15%, vPos16%, vPos17%
        Dim vPosA1%, vPosA2%, vPosA3%, vPosA4%, vPosA5%, vPosA6%
        Dim vPosA7%, vPosA8%, vPosA9%, vPosA10%, vPosA11%, vPosA12%
        Dim vPosA13%, vPosA14%, vPosA16%, vPosA17%, vPosA18%, vPosA19%, vPosA20%, vPosA21%
        Dim vPosA23%, vPosA24%, vPosA25%, vPosA26%, vPosA27%, vPosA28%
        Dim vFlag1%, vFlag2%, vFlag4%, vFlag5%, vFlag6%, vFlag7%, vFlag8%, vFlag9%, vFlag10%, vFlag11%, vFlag12%, vFlag13%, vFlag14%, vFlag15%, vFlag16%, vFlag17%, vFlag18%, vFlag19%, vFlag20%
        For i27% = 0 To vNumPozicIgrok24 - 1 '24 есть тупик 
            vPos1 = vPozicIgrok24(i27%, 0)
            vPos9 = vPozicIgrok24(i27%, 1) 'знак, который стоит на позиции
            vPos15 = vPozicIgrok24(i27%, 4)
            vPos16 = vPozicIgrok24(i27%, 5)
            ' The column mapping differs from f1B_2_3: here vPos11 is column 2 and vPos17 is
            ' column 3 of table 24.
            vPos11 = vPozicIgrok24(i27%, 2)
            vPos17 = vPozicIgrok24(i27%, 3)
            ' Every stone the chain depends on must give fAdvantage_loss = False. One failing
            ' stone drops that whole branch of the search.
            If f2.fAdvantage_loss(vPos15) = False And f2.fAdvantage_loss(vPos16) = False Then '1
                For i14% = 0 To vNumPozicIgrok15 - 1 '15
                    vPos1_1 = vPozicIgrok15(i14%, 0)
                    Select Case vPos1_1 'один из наших знаков стоит на позиции
                        Case vPos15, vPos16
                            vFlag1 = 1
                        Case Else
                            vFlag1 = 0
                    End Select
                    If vFlag1 = 1 Then 'если на позиции стоит один из наших знаков
                        vPosA1 = vPozicIgrok15(i14%, 3) 'знак (либо vPos15, либо vPos16), который должен остаться после разрешения
                        vPosA8 = vPozicIgrok15(i14%, 1) 'второй знак, который захватывается
                        vPosA9 = vPozicIgrok15(i14%, 2) 'тупиковая координата
                        vPosA13 = vPozicIgrok15(i14%, 6)
                        vPosA16 = vPozicIgrok15(i14%, 7) 'код применения схемы (одной из шести)
                        vPosA21 = vPozicIgrok15(i14%, 0)
                        If f2.fAdvantage_loss(vPosA13) = False And f2.fAdvantage_loss(vPosA16) = False Then 'три камня вражеской пары не попадут в вилку во всех вариантах
                            For i22% = 0 To vNumPozicIgrok24 - 1 '24
                                vPos1_1 = vPozicIgrok24(i22%, 0)
                                Select Case vPos1_1 'один из наших знаков стоит на позиции
                                    Case vPos15, vPos16
                                        vFlag7 = 1
                                    Case Else
                                        vFlag7 = 0
                                End Select
                                If vFlag7 = 1 Then 'если на позиции стоит один из наших знаков
                                    vPosA3 = vPozicIgrok24(i22%, 1) 'знак (либо vPos15, либо vPos16), который должен остаться после разрешения
                                    vPosA10 = vPozicIgrok24(i22%, 4) 'камень-партнер
                                    vPosA11 = vPozicIgrok24(i22%, 5) 'третий камень пары
                                    vPosA14 = vPozicIgrok24(i22%, 2) 'тупиковая координата
                                    vPosA17 = vPozicIgrok24(i22%, 3) 'парная координата для vPosA14
                                    vPosA2 = vPozicIgrok24(i22%, 0)
                                    If f2.fAdvantage_loss(vPosA3) = False And f2.fAdvantage_loss(vPosA10) = False And f2.fAdvantage_loss(vPosA11) = False Then
                                        For i20% = 0 To vNumPozicIgrok20 - 1 '20
                                            vPosA4 = vPozicIgrok20(i20%, 3)
                                            vPosA7 = vPozicIgrok20(i20%, 4)
                                            vPosA12 = vPozicIgrok20(i20%, 5)
                                            vPosA18 = vPozicIgrok20(i20%, 0)
                                            vPosA19 = vPozicIgrok20(i20%, 1)
                                            ' vPosA5 becomes 1 when either dead-end coordinate of
                                            ' the i22 row (vPosA14 or vPosA17) equals one of
                                            ' columns 3-5 of this table 20 row.
                                            vPosA5 = 0 'приделываем часть связки
                                            If vPosA5 = 0 Then
                                                Select Case vPosA14
                                                    Case vPosA4, vPosA7
                                                        vFlag8 = 1
                                                    Case vPosA12
                                                        vFlag8 = 1
                                                    Case Else
                                                        vFlag8 = 0
                                                End Select
                                                If vFlag8 = 1 Then vPosA5 = 1
                                            End If
                                            If vPosA5 = 0 Then
                                                Select Case vPosA17
                                                    Case vPosA4, vPosA7
                                                        vFlag9 = 1
                                                    Case vPosA12
                                                        vFlag9 = 1
                                                    Case Else
                                                        vFlag9 = 0
                                                End Select
                                                If vFlag9 = 1 Then vPosA5 = 1
                                            End If
                                            ' vPosA6 becomes 1 when column 0 or 1 of this table 20
                                            ' row is vPosA8 or vPosA9 from the table 15 row. Both
                                            ' vPosA5 and vPosA6 are required, so the table 20 row
                                            ' must link both earlier rows.
                                            vPosA6 = 0
                                            If vPosA6 = 0 Then
                                                Select Case vPosA18
                                                    Case vPosA8, vPosA9
                                                        vFlag10 = 1
                                                    Case Else
                                                        vFlag10 = 0
                                                End Select
                                                If vFlag10 = 1 Then vPosA6 = 1
                                            End If
                                            If vPosA6 = 0 Then
                                                Select Case vPosA19
                                                    Case vPosA8, vPosA9
                                                        vFlag11 = 1
                                                    Case Else
                                                        vFlag11 = 0
                                                End Select
                                                If vFlag11 = 1 Then vPosA6 = 1
                                            End If
                                            If vPosA5 = 1 And vPosA6 = 1 Then 'часть 1
                                                If f2.fAdvantage_loss(vPosA18) = False And f2.fAdvantage_loss(vPosA19) = False Then
                                                    For i24% = 0 To vNumPozicIgrok24 - 1 '24
                                                        vPos1_1 = vPozicIgrok24(i24%, 0)
                                                        ' Only rows with the same position as the i22 row
                                                        ' (vPosA2) are used, and the i22 row itself can
                                                        ' match here.
                                                        Select Case vPos1_1
                                                            Case vPosA2
                                                                vPosA20 = vPozicIgrok24(i24%, 2)
                                                                vPosA23 = vPozicIgrok24(i24%, 3)
                                                                vPosA24 = vPozicIgrok24(i24%, 1)
                                                                vPosA25 = vPozicIgrok24(i24%, 4)
                                                                vPosA26 = vPozicIgrok24(i24%, 5)
                                                                ' vFlag2 and vFlag4 require both coordinates of this
                                                                ' row (columns 2 and 3) to be among vPos11 and
                                                                ' vPos17 of the outer i27 row.
                                                                vFlag2 = 0
                                                                If vFlag2 = 0 Then
                                                                    Select Case vPosA20
                                                                        Case vPos11, vPos17
                                                                            vFlag12 = 1
                                                                        Case Else
                                                                            vFlag12 = 0
                                                                    End Select
                                                                    If vFlag12 = 1 Then vFlag2 = 1
                                                                End If
                                                                vFlag4 = 0
                                                                If vFlag4 = 0 Then
                                                                    Select Case vPosA23
                                                                        Case vPos11, vPos17
                                                                            vFlag13 = 1
                                                                        Case Else
                                                                            vFlag13 = 0
                                                                    End Select
                                                                    If vFlag13 = 1 Then vFlag4 = 1
                                                                End If
                                                                ' This finds which of vPos1 and vPos9 equals column
                                                                ' 1 of this row. vPosA27 gets that one and vPosA28
                                                                ' gets the other. If both are equal to it, vPos1 is
                                                                ' taken. When neither matches, vPosA27 and vPosA28
                                                                ' keep values from an earlier row, but they are read
                                                                ' only when vFlag5 = 1.
                                                                vFlag5 = 0
                                                                If vFlag5 = 0 Then
                                                                    Select Case vPos1
                                                                        Case vPosA24
                                                                            vFlag5 = 1
                                                                            vPosA27 = vPos1
                                                                            vPosA28 = vPos9
                                                                    End Select
                                                                End If
                                                                If vFlag5 = 0 Then
                                                                    Select Case vPos9
                                                                        Case vPosA24
                                                                            vFlag5 = 1
                                                                            vPosA27 = vPos9
                                                                            vPosA28 = vPos1
                                                                    End Select
                                                                End If
                                                                If vFlag2 = 1 And vFlag4 = 1 And vFlag5 = 1 Then
                                                                    If f2.fAdvantage_loss(vPosA25) = False And f2.fAdvantage_loss(vPosA26) = False And f2.fAdvantage_loss(vPosA28) = False Then 'можем защититься
                                                                        ' vPosA27 is played only if it also appears in
                                                                        ' column 0 of the opponent's table 30.
                                                                        For i21% = 0 To vNumPozicProtivnik30 - 1
                                                                            vPos1_1 = vPozicProtivnik30(i21%, 0)
                                                                            Select Case vPos1_1
                                                                                Case vPosA27 'в результате защиты нашего камня находим ход для нашего тупика
                                                                                    vPozicIgrok = vPosA27
                                                                                    vFlag3 = 1
                                                                                    Exit Sub
                                                                            End Select
                                                                        Next i21% 'цикл проверки результата нашей защиты
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next i24%
                                                End If
                                            End If 'часть 1
                                        Next i20%
                                    End If
                                End If 'если на позиции стоит один из наших знаков
                            Next i22% 'цикл проверки тупиков
                        End If 'три камня вражеской пары не попадут в вилку во всех вариантах
                    End If 'если на позиции стоит один из наших знаков
                Next i14% 'цикл проверки тупиков
            End If '1
        Next i27% 'цикл проверки тупиков
    End Sub
End Class
