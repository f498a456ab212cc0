' Searches lookup tables for one value to store in vPozicIgrok, by chaining matches across three
' families of two-dimensional integer tables. When n = 2 it reads vPozicIgrok15, vPozicIgrok20 and
' vPozicIgrok13 and screens values with f2.fAdvantage_loss. When n = 1 it runs the same steps over
' the vPozicProtivnik tables and screens with f2.fAdvantage_prize_4Z. Any other n does nothing.
' Each nested loop narrows the candidates: a 15-table row, a 20-table row whose column 0 is in
' that row's triple, a second 15-table row from the same triple, a 20-table row matching two keys,
' and then two passes over the 13 table. The first full match writes vPozicIgrok and sets vFlag3
' to 1, then returns at once; with no match neither is written.
Partial Public Class myPriv1
    Private Sub fCombo9(ByVal n As Integer)
        ' These locals start at zero on each call. The method also uses vPos1_1, vPos2_1, vPos3_1
        ' and vCountS, which are not declared here. It assigns each of them from a table before
        ' comparing it, so the search never depends on values left from an earlier call.
        Dim vPos1, vPos2, i, ii, vPos4_1, vPos5_1 As Integer
        ' vA2 and vA1 are 0/1 found flags for the key-pair search and the partner-column search.
        ' vA3 and vA4 hold the two accepted keys taken from columns 0 and 1 of a 20-table row.
        Dim vA1, vA2, vA3, vA4 As Integer

        'объявим переменные
        Dim j, iii, jj As Integer
        ' Several of these are reused for different columns at different depths. For example,
        ' vPos11 holds column 5 of a 13-table row in the middle stage and is overwritten in the
        ' innermost loop. The order of the copies below therefore matters when they are edited.
        Dim vSuma, vSuma2, vSuma3 _
        , vPos3, vPos4, vPos5, vPos6, vPos7, vPos8, vPos9, vPos10, vPost1, vPostY _
        , vPos11, vPos12, vPos13, vPos14, vPos15, vPos16, vPos17 _
                  As Integer

        'Стратегия при игре на авторыже
        If n = 2 Then

            'если у меня комбинация из пяти карт
            'Дважды 3 к + 2 к

            'Ищем дваждыТРОЙКА + РОЙКА у меня
            'Ищем все.......трёхки
            For i = 0 To vNumPozicIgrok15 - 1


                'сначала определяем что не набрали 5 или 3 очка, а 0.5 очка или 2 очка
                vPos1 = vPozicIgrok15(i, 0) 'в этом цикле это две ПЕРВЫЕ карты трёхки
                ' Only n = 2 reaches this loop. Columns 0 to 2 of row i form the triple that later
                ' stages must hit. Columns 6 and 7 are only screened, and column 3 (vSuma) becomes
                ' the first key for the column 3 to 5 test.
                vPos2 = vPozicIgrok15(i, 1) 'в этом цикле это две ПЕРВЫЕ карты трёхки
                vPos3 = vPozicIgrok15(i, 2) 'в этом цикле это две ПЕРВЫЕ карты трёхки
                vPos4 = vPozicIgrok15(i, 6) 'в этом цикле это две ПЕРВЫЕ карты ПЯТЁРКИ
                vPos5 = vPozicIgrok15(i, 7) 'в этом цикле это две ПЕРВЫЕ карты ПЯТЁРКИ
                vSuma = vPozicIgrok15(i, 3) 'в этом цикле сумма трёхки

                ' The row is skipped when any of the five calls returns True. VB's Or does not
                ' short-circuit, so all five fAdvantage_loss calls run even when the first one is
                ' already True.
                If Not _
                (f2.fAdvantage_loss(vPos1) Or _
                f2.fAdvantage_loss(vPos2) Or _
                f2.fAdvantage_loss(vPos3) Or _
                f2.fAdvantage_loss(vPos4) Or _
                f2.fAdvantage_loss(vPos5)) Then

                    'теперь в цикле  мы выбираем ВСЕ возможные мои ПЯТЁРКИ
                    For j = 0 To vNumPozicIgrok20 - 1
                        ' vPos2_1 starts at -1 for every row j and gets a real value only when
                        ' that row passes both checks below. The ii loop is entered only after
                        ' that assignment.
                        vPos2_1 = -1
                        ' Column 0 of a 20-table row is the candidate result of the whole search.
                        ' Column 1 is the only other column of that row that is tested.
                        vPos1_1 = vPozicIgrok20(j, 0) 'в этом цикле это МОЯ ПЯТЁРКА

                        ' Row j qualifies only if its column 0 equals one of the triple's three
                        ' values. With triple 7, 12, 20, a row whose column 0 is 12 passes and one
                        ' with 15 does not.
                        If vPos1_1 = vPos1 Or vPos1_1 = vPos2 Or vPos1_1 = vPos3 Then
                            'Тогда лишняя карта =
                            vPos6 = vPozicIgrok20(j, 1)

                            'проверяем вдруг выигрывает лишняя карта
                            If Not _
                                (f2.fAdvantage_loss(vPos6)) Then

                                'если не выигрывает то запишем её для того что бы сравнить с другими мойми картами
                                vPos2_1 = vPos1_1

                                'А тперь выберем ещё мою ДВОЙКУ
                                For ii = 0 To vNumPozicIgrok15 - 1
                                    ' The same 15 table is scanned a second time for a partner
                                    ' row. Row i itself can be chosen here whenever its own column
                                    ' 0 differs from vPos2_1.
                                    vPos1_1 = vPozicIgrok15(ii, 0) 'в этом цикле это ДВЕ вторая карта трёхки
                                    ' Two conditions apply: column 0 must differ from the value
                                    ' taken from row j, yet still lie in row i's triple. With
                                    ' triple 7, 12, 20 and vPos2_1 = 12, a second row starting
                                    ' with 7 or 20 passes; one starting with 12 or 9 does not.
                                    If vPos1_1 <> vPos2_1 Then
                                        'проверим эти карты что бы не попадал в этот список трёкх  но с одной из карт этой ДВОЙКИ
                                        If vPos1_1 = vPos1 Or vPos1_1 = vPos2 Or vPos1_1 = vPos3 Then

                                            ' vPos7 and vPos4_1 (columns 1 and 2 of the second
                                            ' row) survive to the innermost pairing test. vPos5_1
                                            ' and vPost1 are only screened here and are
                                            ' overwritten in the 13-table stage.
                                            vPos7 = vPozicIgrok15(ii, 1) 'в этом цикле это первая и вторая карта ДВОЙКИ
                                            vPos4_1 = vPozicIgrok15(ii, 2) 'в этом цикле это первая и вторая карта ДВОЙКИ
                                            vPos5_1 = vPozicIgrok15(ii, 6) 'в этом цикле это первая и вторая карта ПЯТЁРКИ
                                            vPost1 = vPozicIgrok15(ii, 7) 'в этом цикле это первая и вторая карта ПЯТЁРКИ
                                            ' vSuma2 is the second key for the column 3 to 5 test,
                                            ' and vSuma from row i is the first key. The two may
                                            ' be equal, which changes nothing in the count because
                                            ' matches are counted per column.
                                            vSuma2 = vPozicIgrok15(ii, 3)
                                            '***************************************************************************************************

                                            'проверяем вдруг выигрывает одна из карт ДВОЙКИ
                                            If Not ( _
                                                f2.fAdvantage_loss(vPos7) Or _
                                                f2.fAdvantage_loss(vPos4_1) Or _
                                                f2.fAdvantage_loss(vPos5_1) Or _
                                                f2.fAdvantage_loss(vPost1)) Then

                                                'если не выигрывает то запишем её для того что бы сравнить с другими мойми картами
                                                vPos3_1 = vPos1_1
                                                'Проверка на масти
                                                vA2 = 0

                                                'Проверяем совершенно одинаковые ли масти
                                                For iii = 0 To vNumPozicIgrok20 - 1
                                                    ' vCountS counts columns, not keys: each of columns
                                                    ' 3, 4 and 5 adds at most 1 when it equals vSuma or
                                                    ' vSuma2. The count therefore ranges from 0 to 3.
                                                    vCountS = 0

                                                    'ПЕРВАЯ КАРТА
                                                    vPos1_1 = vPozicIgrok20(iii, 3) 'номер МОЕЙ карты
                                                    ' Example: with vSuma = 3 and vSuma2 = 1, a row
                                                    ' whose columns 3, 4, 5 are 3, 0, 1 reaches 2 and is
                                                    ' accepted. A row of 3, 3, 1 reaches 3 and is passed
                                                    ' over.
                                                    If vPos1_1 = vSuma Or vPos1_1 = vSuma2 Then vCountS += 1

                                                    'ВТОРАЯ КАРТА
                                                    vPos1_1 = vPozicIgrok20(iii, 4) 'номер МОЕЙ карты
                                                    If vPos1_1 = vSuma Or vPos1_1 = vSuma2 Then vCountS += 1

                                                    'ТРЕТЬЯ КАРТА
                                                    vPos1_1 = vPozicIgrok20(iii, 5) 'номер МОЕЙ карты
                                                    If vPos1_1 = vSuma Or vPos1_1 = vSuma2 Then vCountS += 1

                                                    ' Exactly two matching columns are required, neither
                                                    ' one nor three. Because of Exit For, only the first
                                                    ' such row in table order is used, and its columns 0
                                                    ' and 1 become vA3 and vA4.
                                                    If vCountS = 2 Then
                                                        vA2 = 1
                                                        vA3 = vPozicIgrok20(iii, 0)
                                                        vA4 = vPozicIgrok20(iii, 1)
                                                        Exit For
                                                    End If
                                                Next iii

                                                'Если нашли трёхку закрой для ДВУХ НУЖНЫХ мастей
                                                If vA2 = 1 Then

                                                    ' Reached only when vA2 = 1; otherwise the ii loop
                                                    ' moves to its next row. This loop scans the 13
                                                    ' table for rows whose column 0 equals vPos3_1, the
                                                    ' second 15-table row's column 0. Every row sharing
                                                    ' that value is tried in turn.
                                                    For iii = 0 To vNumPozicIgrok13 - 1
                                                        vPos1_1 = vPozicIgrok13(iii, 0)

                                                        'Если новая сильная карта та же что и у МЕНЯ
                                                        If vPos1_1 = vPos3_1 Then
                                                            ' Columns 0, 3, 4, 5, 8 and 9 are screened together.
                                                            ' vPos5_1 and vPost1 can be reused because their
                                                            ' values from the second 15-table row were screened
                                                            ' above and are not read again.
                                                            vPos8 = vPozicIgrok13(iii, 0) 'Сама новая сильная карта которая предложена
                                                            vPos5_1 = vPozicIgrok13(iii, 3)
                                                            vPost1 = vPozicIgrok13(iii, 4)
                                                            vPos11 = vPozicIgrok13(iii, 5)
                                                            vPos12 = vPozicIgrok13(iii, 8)
                                                            vPos13 = vPozicIgrok13(iii, 9)

                                                            '**************************************************************
                                                            'если не выигрывает одна из тех ток которая участвует в 100% третьей карте
                                                            If Not ( _
                                                                f2.fAdvantage_loss(vPos8) Or _
                                                                f2.fAdvantage_loss(vPos5_1) Or _
                                                                f2.fAdvantage_loss(vPost1) Or _
                                                                f2.fAdvantage_loss(vPos11) Or _
                                                                f2.fAdvantage_loss(vPos12) Or _
                                                                f2.fAdvantage_loss(vPos13)) Then

                                                                '******************************************************************************************
                                                                '******************************************************************************************

                                                                'Ищем определённую пару карт вдумател 2-ая карта этой пятёрки сильная по этому её
                                                                'ручками вписываем
                                                                'НАКОНЕЦ-ТО ОН ПРОВЕРИЛСЯ И СОВПАДАЕТ С ТАБЛИЦЕЙ
                                                                'НАКОНЕЦ-ТО
                                                                'Проблема была в то что не на все масти
                                                                'ЭТОТ КОД РАБОТАЕТ ТОЧНО И НЕ ТРОГАТЬ******************************************************************

                                                                '1***********************************************************************************
                                                                vPos9 = vPos1_1
                                                                ' vPos9 is this row's column 0, which equals vPos3_1
                                                                ' here, so a column equal to it is ignored below.
                                                                ' The three blocks try columns 3, 4 and 5 in order.
                                                                ' The first column that differs from vPos9 and
                                                                ' equals vA3 or vA4 wins, and vA1 = 1 skips the
                                                                ' remaining blocks.
                                                                vA1 = 0
                                                                If vA1 = 0 Then
                                                                    vPos1_1 = vPozicIgrok13(iii, 3)
                                                                    If Not (vPos1_1 = vPos9) Then

                                                                        ' When column 3 matches, the partner pair is the
                                                                        ' other two columns: column 4 (held in vPost1) and
                                                                        ' column 5 (held in vPos11).
                                                                        If (vPos1_1 = vA3 Or vPos1_1 = vA4) Then
                                                                            vA1 = 1
                                                                            vPos14 = vPos1_1
                                                                            vPos15 = vPost1
                                                                            vPos16 = vPos11
                                                                        End If

                                                                    End If
                                                                End If
                                                                If vA1 = 0 Then
                                                                    vPos1_1 = vPozicIgrok13(iii, 4)
                                                                    If Not (vPos1_1 = vPos9) Then

                                                                        ' When column 4 matches, the partners are column 3
                                                                        ' (vPos5_1) and column 5 (vPos11). Example: columns
                                                                        ' 3, 4, 5 = 9, 4, 11 with vPos9 = 9 and vA3 = 4.
                                                                        ' Column 3 is skipped as equal to vPos9, column 4
                                                                        ' matches, and the result is vPos15 = 9, vPos16 =
                                                                        ' 11.
                                                                        If (vPos1_1 = vA3 Or vPos1_1 = vA4) Then
                                                                            vA1 = 1
                                                                            vPos14 = vPos1_1
                                                                            vPos15 = vPos5_1
                                                                            vPos16 = vPos11
                                                                        End If

                                                                    End If
                                                                End If
                                                                If vA1 = 0 Then
                                                                    vPos1_1 = vPozicIgrok13(iii, 5)
                                                                    If Not (vPos1_1 = vPos9) Then

                                                                        ' When column 5 matches, the partners are columns 3
                                                                        ' and 4. If no column matches, vA1 stays 0 and the
                                                                        ' next 13-table row is tried.
                                                                        If (vPos1_1 = vA3 Or vPos1_1 = vA4) Then
                                                                            vA1 = 1
                                                                            vPos14 = vPos1_1
                                                                            vPos15 = vPos5_1
                                                                            vPos16 = vPost1
                                                                        End If

                                                                    End If
                                                                End If
                                                                '****************************************************************

                                                                'если нашли лид, то находим лишнюю карту традиционо из 0.5 очканых
                                                                If vA1 = 1 Then

                                                                    ' Reached only when vA1 = 1. It searches the 13
                                                                    ' table again for rows whose column 0 is either
                                                                    ' partner value. vPos15 and vPos16 are copies, so
                                                                    ' overwriting vPos11 inside this loop does not
                                                                    ' change which rows match.
                                                                    For jj = 0 To vNumPozicIgrok13 - 1
                                                                        vPos1_1 = vPozicIgrok13(jj, 0)
                                                                        If vPos1_1 = vPos15 Or vPos1_1 = vPos16 Then
                                                                            vPos17 = vPozicIgrok13(jj, 0)
                                                                            vPos11 = vPozicIgrok13(jj, 3)
                                                                            vPos12 = vPozicIgrok13(jj, 4)
                                                                            vPos13 = vPozicIgrok13(jj, 5)
                                                                            vPostY = vPozicIgrok13(jj, 8)
                                                                            vSuma3 = vPozicIgrok13(jj, 9)

                                                                            ' This is the same six-column screen as before, now
                                                                            ' on the partner row. Any True from fAdvantage_loss
                                                                            ' rejects this jj row and the loop tries the next
                                                                            ' one.
                                                                            If Not _
                                                                                (f2.fAdvantage_loss(vPos17) Or _
                                                                                f2.fAdvantage_loss(vPos11) Or _
                                                                                f2.fAdvantage_loss(vPos12) Or _
                                                                                f2.fAdvantage_loss(vPos13) Or _
                                                                                f2.fAdvantage_loss(vPostY) Or _
                                                                                f2.fAdvantage_loss(vSuma3)) Then

                                                                                'Проверяем количество совпадений масти
                                                                                vCountS = 0
                                                                                ' First count: how many of columns 3, 4 and 5 equal
                                                                                ' vPos2_1, the value taken from the 20 table. vPos10
                                                                                ' records the matched value and stays -1 when
                                                                                ' nothing matches.
                                                                                vPos10 = -1
                                                                                vPos1_1 = vPozicIgrok13(jj, 3)
                                                                                If vPos1_1 = vPos2_1 Then
                                                                                    vCountS += 1
                                                                                    vPos10 = vPos1_1
                                                                                End If
                                                                                vPos1_1 = vPozicIgrok13(jj, 4)
                                                                                If vPos1_1 = vPos2_1 Then
                                                                                    vCountS += 1
                                                                                    vPos10 = vPos1_1
                                                                                End If
                                                                                vPos1_1 = vPozicIgrok13(jj, 5)
                                                                                If vPos1_1 = vPos2_1 Then
                                                                                    vCountS += 1
                                                                                    vPos10 = vPos1_1
                                                                                End If
                                                                                'Выясняем какая из трёх дважды повторяется (и ЧТО в базе масти есть повторяющиеся)
                                                                                If vCountS = 1 Then

                                                                                    'Нужно проверить что бы другие пары входили в наш МОЙ список
                                                                                    vCountS = 0
                                                                                    ' Reached only with exactly one match, so vPos10
                                                                                    ' equals vPos2_1 here. The "<> vPos10" tests skip
                                                                                    ' that column and count the other two against vPos7
                                                                                    ' and vPos4_1, columns 1 and 2 of the second
                                                                                    ' 15-table row.
                                                                                    vPos1_1 = vPozicIgrok13(jj, 3)
                                                                                    If vPos1_1 <> vPos10 Then
                                                                                        If vPos1_1 = vPos7 Or vPos1_1 = vPos4_1 Then vCountS += 1
                                                                                    End If
                                                                                    vPos1_1 = vPozicIgrok13(jj, 4)
                                                                                    If vPos1_1 <> vPos10 Then
                                                                                        If vPos1_1 = vPos7 Or vPos1_1 = vPos4_1 Then vCountS += 1
                                                                                    End If
                                                                                    vPos1_1 = vPozicIgrok13(jj, 5)
                                                                                    If vPos1_1 <> vPos10 Then
                                                                                        If vPos1_1 = vPos7 Or vPos1_1 = vPos4_1 Then vCountS += 1
                                                                                    End If
                                                                                    ' Both counts must be exactly 1. Example: vPos2_1 =
                                                                                    ' 12, vPos7 = 7, vPos4_1 = 30 and partner columns
                                                                                    ' 12, 7, 5 give 1 then 1, so the row succeeds.
                                                                                    ' Partner columns 12, 7, 30 give a second count of 2
                                                                                    ' and the row is rejected.
                                                                                    If vCountS = 1 Then
                                                                                        'Если все совпадения найдены то сохраняем номер карты и выходим
                                                                                        'найденный номер вставляется в  финал
                                                                                        vPozicIgrok = vPos2_1
                                                                                        ' The stored result is column 0 of the accepted
                                                                                        ' 20-table row, and vFlag3 = 1 marks that a result
                                                                                        ' was written. When the search ends without a match,
                                                                                        ' neither variable is touched.
                                                                                        vFlag3 = 1

                                                                                        ' Exit Sub leaves every loop at once. The first hit
                                                                                        ' in i, j, ii, iii, jj order therefore wins, and
                                                                                        ' later combinations are never examined.
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next jj
                                                                End If
                                                                '***********************************************************************************
                                                                '***********************************************************************************
                                                            End If
                                                        End If
                                                    Next iii
                                                End If
                                            End If
                                        End If
                                    End If
                                Next ii
                            End If
                        End If
                    Next j
                End If
            Next i
        End If

        'Стратегия при игре на понижение стоимости
        If n = 1 Then

            'если у меня комбинация из пяти карт
            'Дважды 3 к + 2 к

            'Ищем дваждыТРОЙКА + РОЙКА у меня
            'Ищем все.......трёхки
            For i = 0 To vNumPozicProtivnik15 - 1


                'сначала определяем что не набрали 5 или 3 очка, а 0.5 очка или 2 очка
                vPos1 = vPozicProtivnik15(i, 0) 'в этом цикле это две ПЕРВЫЕ карты трёхки
                ' Only n = 1 reaches this branch. It repeats the n = 2 steps one for one, reading
                ' vPozicProtivnik15, 20 and 13 with the same column roles. Screening uses
                ' fAdvantage_prize_4Z instead of fAdvantage_loss.
                vPos2 = vPozicProtivnik15(i, 1) 'в этом цикле это две ПЕРВЫЕ карты трёхки
                vPos3 = vPozicProtivnik15(i, 2) 'в этом цикле это две ПЕРВЫЕ карты трёхки
                vPos4 = vPozicProtivnik15(i, 6) 'в этом цикле это две ПЕРВЫЕ карты ПЯТЁРКИ
                vPos5 = vPozicProtivnik15(i, 7) 'в этом цикле это две ПЕРВЫЕ карты ПЯТЁРКИ
                vSuma = vPozicProtivnik15(i, 3) 'в этом цикле сумма трёхки

                ' The row is rejected if any of the five calls returns True. All five calls run,
                ' because Or does not short-circuit.
                If Not _
                (f2.fAdvantage_prize_4Z(vPos1) Or _
                f2.fAdvantage_prize_4Z(vPos2) Or _
                f2.fAdvantage_prize_4Z(vPos3) Or _
                f2.fAdvantage_prize_4Z(vPos4) Or _
                f2.fAdvantage_prize_4Z(vPos5)) Then

                    'теперь в цикле  мы выбираем ВСЕ возможные мои ПЯТЁРКИ
                    For j = 0 To vNumPozicProtivnik20 - 1
                        ' As above, vPos2_1 gets a real value only after row j passes the column 0
                        ' and column 1 checks.
                        vPos2_1 = -1
                        vPos1_1 = vPozicProtivnik20(j, 0) 'в этом цикле это МОЯ ПЯТЁРКА

                        ' Column 0 of the 20-table row must be one of the triple's three values in
                        ' vPos1 to vPos3.
                        If vPos1_1 = vPos1 Or vPos1_1 = vPos2 Or vPos1_1 = vPos3 Then
                            'Тогда лишняя карта =
                            vPos6 = vPozicProtivnik20(j, 1)

                            'проверяем вдруг выигрывает лишняя карта
                            If Not _
                                (f2.fAdvantage_prize_4Z(vPos6)) Then

                                'если не выигрывает то запишем её для того что бы сравнить с другими мойми картами
                                vPos2_1 = vPos1_1

                                'А тперь выберем ещё мою ДВОЙКУ
                                For ii = 0 To vNumPozicProtivnik15 - 1
                                    vPos1_1 = vPozicProtivnik15(ii, 0) 'в этом цикле это ДВЕ вторая карта трёхки
                                    ' The partner row from the same 15 table must start with a
                                    ' different triple member than vPos2_1. Row i itself may
                                    ' qualify here.
                                    If vPos1_1 <> vPos2_1 Then
                                        'проверим эти карты что бы не попадал в этот список трёкх  но с одной из карт этой ДВОЙКИ
                                        If vPos1_1 = vPos1 Or vPos1_1 = vPos2 Or vPos1_1 = vPos3 Then

                                            ' vPos7 and vPos4_1 are kept for the final pairing
                                            ' test. vPos5_1 and vPost1 are overwritten in the
                                            ' 13-table stage.
                                            vPos7 = vPozicProtivnik15(ii, 1) 'в этом цикле это первая и вторая карта ДВОЙКИ
                                            vPos4_1 = vPozicProtivnik15(ii, 2) 'в этом цикле это первая и вторая карта ДВОЙКИ
                                            vPos5_1 = vPozicProtivnik15(ii, 6) 'в этом цикле это первая и вторая карта ПЯТЁРКИ
                                            vPost1 = vPozicProtivnik15(ii, 7) 'в этом цикле это первая и вторая карта ПЯТЁРКИ
                                            vSuma2 = vPozicProtivnik15(ii, 3)
                                            '***************************************************************************************************

                                            'проверяем вдруг выигрывает одна из карт ДВОЙКИ
                                            If Not ( _
                                                f2.fAdvantage_prize_4Z(vPos7) Or _
                                                f2.fAdvantage_prize_4Z(vPos4_1) Or _
                                                f2.fAdvantage_prize_4Z(vPos5_1) Or _
                                                f2.fAdvantage_prize_4Z(vPost1)) Then

                                                'если не выигрывает то запишем её для того что бы сравнить с другими мойми картами
                                                vPos3_1 = vPos1_1
                                                'Проверка на масти
                                                vA2 = 0

                                                'Проверяем совершенно одинаковые ли масти
                                                For iii = 0 To vNumPozicProtivnik20 - 1
                                                    ' Per-column count from 0 to 3 of columns 3 to 5
                                                    ' equal to vSuma or vSuma2. A column matching both
                                                    ' keys still adds only 1.
                                                    vCountS = 0

                                                    'ПЕРВАЯ КАРТА
                                                    vPos1_1 = vPozicProtivnik20(iii, 3) 'номер МОЕЙ карты
                                                    If vPos1_1 = vSuma Or vPos1_1 = vSuma2 Then vCountS += 1

                                                    'ВТОРАЯ КАРТА
                                                    vPos1_1 = vPozicProtivnik20(iii, 4) 'номер МОЕЙ карты
                                                    If vPos1_1 = vSuma Or vPos1_1 = vSuma2 Then vCountS += 1

                                                    'ТРЕТЬЯ КАРТА
                                                    vPos1_1 = vPozicProtivnik20(iii, 5) 'номер МОЕЙ карты
                                                    If vPos1_1 = vSuma Or vPos1_1 = vSuma2 Then vCountS += 1

                                                    ' Exactly two matches are required, and only the
                                                    ' first such row is taken because of Exit For.
                                                    If vCountS = 2 Then
                                                        vA2 = 1
                                                        vA3 = vPozicProtivnik20(iii, 0)
                                                        vA4 = vPozicProtivnik20(iii, 1)
                                                        Exit For
                                                    End If
                                                Next iii

                                                'Если нашли трёхку закрой для ДВУХ НУЖНЫХ мастей
                                                If vA2 = 1 Then

                                                    ' Entered only when vA2 = 1. It scans the 13 table
                                                    ' for rows whose column 0 equals vPos3_1.
                                                    For iii = 0 To vNumPozicProtivnik13 - 1
                                                        vPos1_1 = vPozicProtivnik13(iii, 0)

                                                        'Если новая сильная карта та же что и у МЕНЯ
                                                        If vPos1_1 = vPos3_1 Then
                                                            ' Six columns are screened with fAdvantage_prize_4Z,
                                                            ' reusing vPos5_1 and vPost1, which are no longer
                                                            ' needed.
                                                            vPos8 = vPozicProtivnik13(iii, 0) 'Сама новая сильная карта которая предложена
                                                            vPos5_1 = vPozicProtivnik13(iii, 3)
                                                            vPost1 = vPozicProtivnik13(iii, 4)
                                                            vPos11 = vPozicProtivnik13(iii, 5)
                                                            vPos12 = vPozicProtivnik13(iii, 8)
                                                            vPos13 = vPozicProtivnik13(iii, 9)

                                                            '**************************************************************
                                                            'если не выигрывает одна из тех ток которая участвует в 100% третьей карте
                                                            If Not ( _
                                                                f2.fAdvantage_prize_4Z(vPos8) Or _
                                                                f2.fAdvantage_prize_4Z(vPos5_1) Or _
                                                                f2.fAdvantage_prize_4Z(vPost1) Or _
                                                                f2.fAdvantage_prize_4Z(vPos11) Or _
                                                                f2.fAdvantage_prize_4Z(vPos12) Or _
                                                                f2.fAdvantage_prize_4Z(vPos13)) Then

                                                                '******************************************************************************************
                                                                '******************************************************************************************

                                                                'Ищем определённую пару карт вдумател 2-ая карта этой пятёрки сильная по этому её
                                                                'ручками вписываем
                                                                'НАКОНЕЦ-ТО ОН ПРОВЕРИЛСЯ И СОВПАДАЕТ С ТАБЛИЦЕЙ
                                                                'НАКОНЕЦ-ТО
                                                                'Проблема была в то что не на все масти
                                                                'ЭТОТ КОД РАБОТАЕТ ТОЧНО И НЕ ТРОГАТЬ******************************************************************

                                                                '1***********************************************************************************
                                                                vPos9 = vPos1_1
                                                                ' Columns 3, 4 and 5 are tried in order, skipping
                                                                ' any equal to vPos9. The first that equals vA3 or
                                                                ' vA4 sets vA1 = 1, and the other two columns become
                                                                ' vPos15 and vPos16.
                                                                vA1 = 0
                                                                If vA1 = 0 Then
                                                                    vPos1_1 = vPozicProtivnik13(iii, 3)
                                                                    If Not (vPos1_1 = vPos9) Then

                                                                        If (vPos1_1 = vA3 Or vPos1_1 = vA4) Then
                                                                            vA1 = 1
                                                                            vPos14 = vPos1_1
                                                                            vPos15 = vPost1
                                                                            vPos16 = vPos11
                                                                        End If

                                                                    End If
                                                                End If
                                                                If vA1 = 0 Then
                                                                    vPos1_1 = vPozicProtivnik13(iii, 4)
                                                                    If Not (vPos1_1 = vPos9) Then

                                                                        If (vPos1_1 = vA3 Or vPos1_1 = vA4) Then
                                                                            vA1 = 1
                                                                            vPos14 = vPos1_1
                                                                            vPos15 = vPos5_1
                                                                            vPos16 = vPos11
                                                                        End If

                                                                    End If
                                                                End If
                                                                If vA1 = 0 Then
                                                                    vPos1_1 = vPozicProtivnik13(iii, 5)
                                                                    If Not (vPos1_1 = vPos9) Then

                                                                        If (vPos1_1 = vA3 Or vPos1_1 = vA4) Then
                                                                            vA1 = 1
                                                                            vPos14 = vPos1_1
                                                                            vPos15 = vPos5_1
                                                                            vPos16 = vPost1
                                                                        End If

                                                                    End If
                                                                End If
                                                                '****************************************************************

                                                                'если нашли лид, то находим лишнюю карту традиционо из 0.5 очканых
                                                                If vA1 = 1 Then

                                                                    ' Reached only when vA1 = 1. It searches for
                                                                    ' 13-table rows whose column 0 equals vPos15 or
                                                                    ' vPos16, which are unaffected by the overwrite of
                                                                    ' vPos11 below.
                                                                    For jj = 0 To vNumPozicProtivnik13 - 1
                                                                        vPos1_1 = vPozicProtivnik13(jj, 0)
                                                                        If vPos1_1 = vPos15 Or vPos1_1 = vPos16 Then
                                                                            vPos17 = vPozicProtivnik13(jj, 0)
                                                                            vPos11 = vPozicProtivnik13(jj, 3)
                                                                            vPos12 = vPozicProtivnik13(jj, 4)
                                                                            vPos13 = vPozicProtivnik13(jj, 5)
                                                                            vPostY = vPozicProtivnik13(jj, 8)
                                                                            vSuma3 = vPozicProtivnik13(jj, 9)

                                                                            ' The partner row is rejected when any of its six
                                                                            ' screened columns makes fAdvantage_prize_4Z return
                                                                            ' True.
                                                                            If Not _
                                                                                (f2.fAdvantage_prize_4Z(vPos17) Or _
                                                                                f2.fAdvantage_prize_4Z(vPos11) Or _
                                                                                f2.fAdvantage_prize_4Z(vPos12) Or _
                                                                                f2.fAdvantage_prize_4Z(vPos13) Or _
                                                                                f2.fAdvantage_prize_4Z(vPostY) Or _
                                                                                f2.fAdvantage_prize_4Z(vSuma3)) Then

                                                                                'Проверяем количество совпадений масти
                                                                                vCountS = 0
                                                                                ' Counts columns 3 to 5 equal to vPos2_1; vPos10
                                                                                ' remains -1 if none match.
                                                                                vPos10 = -1
                                                                                vPos1_1 = vPozicProtivnik13(jj, 3)
                                                                                If vPos1_1 = vPos2_1 Then
                                                                                    vCountS += 1
                                                                                    vPos10 = vPos1_1
                                                                                End If
                                                                                vPos1_1 = vPozicProtivnik13(jj, 4)
                                                                                If vPos1_1 = vPos2_1 Then
                                                                                    vCountS += 1
                                                                                    vPos10 = vPos1_1
                                                                                End If
                                                                                vPos1_1 = vPozicProtivnik13(jj, 5)
                                                                                If vPos1_1 = vPos2_1 Then
                                                                                    vCountS += 1
                                                                                    vPos10 = vPos1_1
                                                                                End If
                                                                                'Выясняем какая из трёх дважды повторяется (и ЧТО в базе масти есть повторяющиеся)
                                                                                If vCountS = 1 Then

                                                                                    'Нужно проверить что бы другие пары входили в наш МОЙ список
                                                                                    vCountS = 0
                                                                                    ' With exactly one match, the matched column is
                                                                                    ' skipped, and the other two are counted against
                                                                                    ' vPos7 and vPos4_1.
                                                                                    vPos1_1 = vPozicProtivnik13(jj, 3)
                                                                                    If vPos1_1 <> vPos10 Then
                                                                                        If vPos1_1 = vPos7 Or vPos1_1 = vPos4_1 Then vCountS += 1
                                                                                    End If
                                                                                    vPos1_1 = vPozicProtivnik13(jj, 4)
                                                                                    If vPos1_1 <> vPos10 Then
                                                                                        If vPos1_1 = vPos7 Or vPos1_1 = vPos4_1 Then vCountS += 1
                                                                                    End If
                                                                                    vPos1_1 = vPozicProtivnik13(jj, 5)
                                                                                    If vPos1_1 <> vPos10 Then
                                                                                        If vPos1_1 = vPos7 Or vPos1_1 = vPos4_1 Then vCountS += 1
                                                                                    End If
                                                                                    ' Both counts must be exactly 1 for the partner row
                                                                                    ' to be accepted.
                                                                                    If vCountS = 1 Then
                                                                                        'Если все совпадения найдены то сохраняем номер карты и выходим
                                                                                        'найденный номер вставляется в  финал
                                                                                        vPozicIgrok = vPos2_1
                                                                                        ' This branch also stores vPos2_1 into vPozicIgrok
                                                                                        ' and sets vFlag3 = 1, the same outputs the n = 2
                                                                                        ' branch writes.
                                                                                        vFlag3 = 1

                                                                                        ' The first hit ends the method, so later rows in
                                                                                        ' any of the nested tables are never examined.
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next jj
                                                                End If
                                                                '***********************************************************************************
                                                                '***********************************************************************************
                                                            End If
                                                        End If
                                                    Next iii
                                                End If
                                            End If
                                        End If
                                    End If
                                Next ii
                            End If
                        End If
                    Next j
                End If
            Next i
        End If
    End Sub
End Class
