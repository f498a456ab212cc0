' Scans the position tables in myGlobalData by chaining rows. These tables are two-dimensional
' arrays, and each row count sits in the matching vNum field. A value read from one table becomes
' the key looked up in the next, and predicates on myGlobalData.f2 reject rows column by column.
' Three of the four methods stop at the first complete chain, store one value from it in
' myGlobalData.vPozicIgrok, set vFlag3 to 1 and leave with Exit Sub. When no chain completes,
' neither is touched, so a caller can only tell a new hit from an old value by clearing vFlag3
' first. fCombo71 picks player tables with fAdvantage_loss (n = 2) or opponent tables with
' fAdvantage_prize_4Z (n = 1), while the others take no argument and read fixed tables.
Partial Public Class myPriv1

#Region "1 КУБ. "

#Region "1.1 ТРИ СВОИХ ПУНКТА и Дубль ОБОРОНЯЕТСЯ, пункт ПАДЕНИЯ, на угловом поле, 12-22-32 / 12-4z-22 4Z[24] ВЗЯТИЕ и ЗАКРЫТИЕ (32-6 / 31-6; 22-24 / 21-24)"

    ''' <summary>
    ''' Looks for a chain table15 → table24 → table20 → table13 → table24 within one side's tables.
    ''' n = 2 reads the vPozicIgrok tables and rejects with fAdvantage_loss, n = 1 reads the
    ''' vPozicProtivnik tables and rejects with fAdvantage_prize_4Z, and any other n does nothing.
    ''' Both branches write their hit into myGlobalData.vPozicIgrok. Every loop runs from 0 to its
    ''' count minus 1, so a count of 0 skips that table and nothing is written.
    ''' </summary>
    Private Sub fCombo71(ByVal n As Int32)
        ' tPos holds column 6 and vPos3_1 column 7 of the current table15 row; besides the first
        ' gate, both are values the second table24 row may not carry in columns 1, 4 or 5.
        Dim vPos1_1, vPos1_2, vPos1_3, tPos As Integer
        ' vPos2_1 always holds the value the current row is matched on. vPos2_2 and vPos2_3 are
        ' first set from the table24 row and then overwritten by the table20 row, so after that
        ' match they describe the table20 row. tPos2 and tPos3 hold the two keys left over after
        ' the second table24 match.
        Dim vPos2_1, vPos2_2, vPos2_3, vPos2_4, vPos2_5, tPos2 As Integer
        ' vPos3_3 and vPos3_4 keep columns 2 and 3 of the first table24 row, vPos3_8 is the
        ' partner square from table15, vPos3_7 and vPos3_11 are columns 8 and 9 of the table13
        ' row, and vPos3_9/vPos3_10 are the two table13 squares left after the key is found.
        Dim vPos3_1, vPos3_2, vPos3_3, vPos3_4, vPos3_5, vPos3_6, vPos3_7, vPos3_8, vPos3_9, vPos3_10, vPos3_11, tPos3 As Integer
        ' vPos4_1 is column 0 of the table13 row and vPos4_2 to vPos4_4 are its columns 3 to 5;
        ' one of those three must equal the table13 match value for the chain to go on.
        Dim vPos4_1, vPos4_2, vPos4_3, vPos4_4 As Integer
        ' Columns of the second table24 row: vPos5_1 to vPos5_3 are columns 1, 4 and 5, and
        ' vPos5_4/vPos5_5 are columns 2 and 3.
        Dim vPos5_1, vPos5_2, vPos5_3, vPos5_4, vPos5_5, vPos5_6 As Integer
        ' vPos6_1 and vPos6_2 are the two values left unpaired when the first table24 row's
        ' columns 4 and 5 are matched against tPos2/tPos3; both must pass the final test.
        Dim vPos6_1, vPos6_2 As Integer
        ' vFlag2, vFlag4, vFlag5 and vFlag6 are each reset to 0 before their If chain and set to 1
        ' by the first branch that matches, so at most one branch of a chain runs even when
        ' several comparisons hold.
        Dim vFlag1, vFlag2, vFlag4, vFlag5, vFlag6 As Int32

        '****************************************
        'Одна из ваших шашек стоит на 24 против двух неприятельских на 22/20 и неприятельская шашка на 32/13 Ваш ход. 
        ' на единичных С (22-4z-12) и Д (22-32-24) 

        'Всегда нужно добиваться размена, так как размен или устранение лишней шашки дает вам преимущество в несколько очков. 

        '(32-6 / 31-6; 22-24 / 21-24)


        'Позиция ИГРОКа, поэтому передаём на обработку ПРОТИВНИКа
        If n = 2 Then

            'перебираем таблицу, смотрим расположение (22-12), (22-5z) и (22-32), 
            'для позиции 1-6, 1-11 и 3-8, 3-11
            For vRazdel1 As Int32 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                'заполняем ППП
                vPos1_1 = myGlobalData.vPozicIgrok15(vRazdel1, 0) 'indx
                ' Columns 1 and 2 act as a pair: a table20 row keyed by either one continues the
                ' chain, and the other becomes vPos3_8.
                vPos1_2 = myGlobalData.vPozicIgrok15(vRazdel1, 1) 'sq 0
                vPos1_3 = myGlobalData.vPozicIgrok15(vRazdel1, 2) 'sq 1
                ' Columns 6 and 7 are gated right below and later excluded from the second table24
                ' row.
                tPos = myGlobalData.vPozicIgrok15(vRazdel1, 6) 'sq 6
                vPos3_1 = myGlobalData.vPozicIgrok15(vRazdel1, 7) 'sq 7
                ' Column 3 is compared with columns 2 and 3 of the matching table24 row, and both
                ' must differ from it.
                vPos3_2 = myGlobalData.vPozicIgrok15(vRazdel1, 3) 'indx 3z

                '1 этап.
                'проверяем 6 и 7 клетки, если свободны, выполняем ниже
                '1-6 / 1-11 = (22-4z-12) / (22-32-12) (2-4Z-1 / 2-3-1)
                If (Not myGlobalData.f2.fAdvantage_loss(tPos)) And (Not myGlobalData.f2.fAdvantage_loss(vPos3_1)) Then

                    'обходим таблицу 2-24, проверяем врага на 20,24 если стоит, и позицию В М А Т("простая позиция", одиноко), выполняем ниже
                    For vRazdel2 As Int32 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        'проверяем Шапку таблицы, в ведомость ложим рекомендации
                        vPos2_1 = myGlobalData.vPozicIgrok24(vRazdel2, 0)

                        ' A Select Case with a single Case works as an equality filter: only
                        ' table24 rows whose column 0 equals this table15 key go on.
                        Select Case vPos2_1
                            Case vPos1_1
                                ' The key is kept here, but vPos2_2 is replaced by the table20 key
                                ' before it is written as the result.
                                vPos2_2 = vPos2_1
                                vPos2_3 = myGlobalData.vPozicIgrok24(vRazdel2, 1)
                                ' Columns 4 and 5 stay unchanged through the deeper loops and are
                                ' paired with tPos2/tPos3 at the end.
                                vPos2_4 = myGlobalData.vPozicIgrok24(vRazdel2, 4)
                                vPos2_5 = myGlobalData.vPozicIgrok24(vRazdel2, 5)
                                ' Columns 2 and 3 serve twice: here they are tested against
                                ' vPos3_2, and later the second table24 row's columns 2 and 3 must
                                ' not equal either of them.
                                vPos3_3 = myGlobalData.vPozicIgrok24(vRazdel2, 2)
                                vPos3_4 = myGlobalData.vPozicIgrok24(vRazdel2, 3)
                                vPos3_5 = myGlobalData.vPozicIgrok24(vRazdel2, 0)

                                '2 этап. проверяем позицию жеребьевки, 1-6 / 1-11 (2-4Z-1 / 2-3-1)
                                If vPos3_3 <> vPos3_2 And vPos3_4 <> vPos3_2 And Not myGlobalData.f2.fAdvantage_loss(vPos2_3) Then

                                    'обходим таблицу 4-20, проверяем грань входную соперника на 12, 5z, выполняем ниже
                                    For vRazdel3 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                        ' Key of the table20 row; it must equal one of the two
                                        ' table15 squares.
                                        vPos2_1 = myGlobalData.vPozicIgrok20(vRazdel3, 0)

                                        ' A Case list matches any listed value, so table20 rows
                                        ' keyed by column 1 or by column 2 of the table15 row both
                                        ' qualify.
                                        Select Case vPos2_1
                                            Case vPos1_2, vPos1_3
                                                ' From here on, vPos2_2 holds the table20 key. It is
                                                ' the value finally stored in vPozicIgrok and the
                                                ' value searched for in column 1 of table13.
                                                vPos2_2 = vPos2_1
                                                vPos2_3 = myGlobalData.vPozicIgrok20(vRazdel3, 1)

                                                ' Column 1 of the table20 row must pass
                                                ' fAdvantage_loss before the pair is examined.
                                                If Not myGlobalData.f2.fAdvantage_loss(vPos2_3) Then

                                                    '1 проверка. Поля "МАТ" / "Одиноко", проверяем выпадет, нет ли там ТРЕХ ШАШЕК НАШИХ.
                                                    vFlag2 = 0

                                                    '1-1. "мат"
                                                    If vFlag2 = 0 Then
                                                        ' Picks the partner square: a key in column 1 gives
                                                        ' column 2 as partner, and the next test handles the
                                                        ' reverse. E.g. vPos1_2 = 5, vPos1_3 = 9 and key 9:
                                                        ' this test fails, the next sets vPos3_8 = 5.
                                                        If vPos2_1 = vPos1_2 Then
                                                            vPos3_8 = vPos1_3
                                                            vFlag2 = 1
                                                        End If
                                                    End If

                                                    '1-2. одно поле свободно
                                                    If vFlag2 = 0 Then
                                                        ' Reached only when the first test failed; if both
                                                        ' table15 squares are equal, the first test wins and
                                                        ' vPos3_8 equals the key itself.
                                                        If vPos2_1 = vPos1_3 Then
                                                            vPos3_8 = vPos1_2
                                                            vFlag2 = 1
                                                        End If
                                                    End If

                                                    '3. есть пара свободных полей
                                                    If vFlag2 = 1 Then
                                                        ' The partner square must also pass fAdvantage_loss;
                                                        ' it is later kept out of columns 1, 4 and 5 of the
                                                        ' second table24 row.
                                                        If Not myGlobalData.f2.fAdvantage_loss(vPos3_8) Then
                                                            'проверяем 12, 5 и 5z соперника, если никого нет, то выполняем ниже

                                                            'обходим таблицу.
                                                            For vRazdel4 As Int32 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                                                                'проверяем Шапку таблицы, в ведомость ложим рекомендации
                                                                vPos2_1 = myGlobalData.vPozicIgrok13(vRazdel4, 1)

                                                                ' table13 is matched on column 1, not column 0, so
                                                                ' vPos2_1 here is that column-1 value and equals
                                                                ' vPos2_2 inside the Case.
                                                                Select Case vPos2_1
                                                                    Case vPos2_2
                                                                        ' Column 0 of the table13 row becomes one of the
                                                                        ' three keys searched in table24 by the last loop.
                                                                        vPos4_1 = myGlobalData.vPozicIgrok13(vRazdel4, 0)
                                                                        vPos4_2 = myGlobalData.vPozicIgrok13(vRazdel4, 3)
                                                                        vPos4_3 = myGlobalData.vPozicIgrok13(vRazdel4, 4)
                                                                        vPos4_4 = myGlobalData.vPozicIgrok13(vRazdel4, 5)
                                                                        ' Columns 8 and 9 must both pass fAdvantage_loss;
                                                                        ' Visual Basic's And does not short-circuit, so both
                                                                        ' calls run even when the first already fails.
                                                                        vPos3_7 = myGlobalData.vPozicIgrok13(vRazdel4, 8)
                                                                        vPos3_11 = myGlobalData.vPozicIgrok13(vRazdel4, 9)

                                                                        '4 если засада
                                                                        If (Not myGlobalData.f2.fAdvantage_loss(vPos3_7)) And (Not myGlobalData.f2.fAdvantage_loss(vPos3_11)) Then

                                                                            '2-1. додумываем ход дальнейший: "засада 5", для таблицы 2-1 поле П М А Т, проверяем кого туда не пускать (22-24)
                                                                            'Сопернику не дать стать на побитие / Простой (4). Нужно сразу выбрать грань данной шашки!
                                                                            vFlag4 = 0

                                                                            '2-1.1 свободно только ОДНО ПОЛЕ (выходим при этом условии)
                                                                            If vFlag4 = 0 Then
                                                                                ' Finds the table13 match value among columns 3 to 5
                                                                                ' and keeps the other two in vPos3_9 and vPos3_10.
                                                                                ' E.g. columns 7, 8, 9 and value 8: this test fails,
                                                                                ' the next gives vPos3_9 = 7 and vPos3_10 = 9.
                                                                                If vPos2_1 = vPos4_2 Then
                                                                                    vPos3_9 = vPos4_3
                                                                                    vPos3_10 = vPos4_4
                                                                                    vFlag4 = 1
                                                                                End If
                                                                            End If

                                                                            '2-1.2 свободно только ОДНО ПОЛЕ
                                                                            If vFlag4 = 0 Then
                                                                                ' Runs only when column 3 did not hold the value.
                                                                                If vPos2_1 = vPos4_3 Then
                                                                                    vPos3_9 = vPos4_2
                                                                                    vPos3_10 = vPos4_4
                                                                                    vFlag4 = 1
                                                                                End If
                                                                            End If

                                                                            '2-1.3 свободно только ОДНО ПОЛЕ
                                                                            If vFlag4 = 0 Then
                                                                                ' If none of the three columns holds the value,
                                                                                ' vFlag4 stays 0 and this table13 row ends the
                                                                                ' chain.
                                                                                If vPos2_1 = vPos4_4 Then
                                                                                    vPos3_9 = vPos4_2
                                                                                    vPos3_10 = vPos4_3
                                                                                    vFlag4 = 1
                                                                                End If
                                                                            End If

                                                                            '2-1.4. нет свободных полей
                                                                            If vFlag4 = 1 Then

                                                                                'обходим таблицу 2-24 ещё раз, ищем грани 13
                                                                                For vRazdel5 As Int32 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                    ' A second pass over the same table24, independent
                                                                                    ' of the outer vRazdel2 loop, looking for rows keyed
                                                                                    ' by any of the three table13 values.
                                                                                    vPos2_1 = myGlobalData.vPozicIgrok24(vRazdel5, 0)

                                                                                    Select Case vPos2_1
                                                                                        ' A key equal to any of the three values is enough,
                                                                                        ' and every such row is tried in table order.
                                                                                        Case vPos4_1, vPos3_9, vPos3_10
                                                                                            vPos5_1 = myGlobalData.vPozicIgrok24(vRazdel5, 1)
                                                                                            vPos5_2 = myGlobalData.vPozicIgrok24(vRazdel5, 4)
                                                                                            vPos5_3 = myGlobalData.vPozicIgrok24(vRazdel5, 5)
                                                                                            vPos5_4 = myGlobalData.vPozicIgrok24(vRazdel5, 2)
                                                                                            vPos5_5 = myGlobalData.vPozicIgrok24(vRazdel5, 3)
                                                                                            vPos5_6 = myGlobalData.vPozicIgrok24(vRazdel5, 0)

                                                                                            ' The second table24 row must meet three conditions.
                                                                                            ' Its columns 2 and 3 must differ from the first
                                                                                            ' row's columns 2 and 3. Its columns 1, 4 and 5 must
                                                                                            ' avoid tPos, vPos3_1 and vPos3_8. All three of
                                                                                            ' those columns must pass fAdvantage_loss. Every
                                                                                            ' comparison and call here is evaluated because And
                                                                                            ' does not short-circuit.
                                                                                            If vPos5_4 <> vPos3_3 And vPos5_4 <> vPos3_4 And vPos5_5 <> vPos3_3 And vPos5_5 <> vPos3_4 And
                                                                                               vPos5_1 <> tPos And vPos5_2 <> tPos And vPos5_3 <> tPos And
                                                                                               vPos5_1 <> vPos3_1 And vPos5_2 <> vPos3_1 And vPos5_3 <> vPos3_1 And
                                                                                               vPos5_1 <> vPos3_8 And vPos5_2 <> vPos3_8 And vPos5_3 <> vPos3_8 And
                                                                                               Not myGlobalData.f2.fAdvantage_loss(vPos5_1) And Not myGlobalData.f2.fAdvantage_loss(vPos5_2) And Not myGlobalData.f2.fAdvantage_loss(vPos5_3) Then

                                                                                                ' Works out which of the three keys this row matched
                                                                                                ' and keeps the other two in tPos2 and tPos3, in the
                                                                                                ' order vPos4_1, vPos3_9, vPos3_10.
                                                                                                vFlag5 = 0

                                                                                                If vFlag5 = 0 Then
                                                                                                    ' E.g. vPos4_1 = 4, vPos3_9 = 7, vPos3_10 = 9 and
                                                                                                    ' row key 7: this test fails, the next gives tPos2 =
                                                                                                    ' 4 and tPos3 = 9.
                                                                                                    If vPos2_1 = vPos4_1 Then
                                                                                                        tPos2 = vPos3_9
                                                                                                        tPos3 = vPos3_10
                                                                                                        vFlag5 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If vFlag5 = 0 Then
                                                                                                    If vPos2_1 = vPos3_9 Then
                                                                                                        tPos2 = vPos4_1
                                                                                                        tPos3 = vPos3_10
                                                                                                        vFlag5 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' If two keys are equal, the earlier test wins, so
                                                                                                ' tPos2 or tPos3 may equal the matched key.
                                                                                                If vFlag5 = 0 Then
                                                                                                    If vPos2_1 = vPos3_10 Then
                                                                                                        tPos2 = vPos4_1
                                                                                                        tPos3 = vPos3_9
                                                                                                        vFlag5 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Pairs the first table24 row's columns 4 and 5 with
                                                                                                ' the two leftover keys: one value from each side
                                                                                                ' must coincide, and the two that remain become
                                                                                                ' vPos6_1 and vPos6_2.
                                                                                                If vFlag5 = 1 Then
                                                                                                    vFlag6 = 0

                                                                                                    If vFlag6 = 0 Then
                                                                                                        ' The order of the four tests decides when several
                                                                                                        ' values coincide: vPos2_4 is checked against tPos2
                                                                                                        ' and then tPos3, and only after that vPos2_5. E.g.
                                                                                                        ' vPos2_4 = 3, vPos2_5 = 4, tPos2 = 4, tPos3 = 6:
                                                                                                        ' the first two tests fail, and the third gives
                                                                                                        ' vPos6_1 = 6 and vPos6_2 = 3.
                                                                                                        If vPos2_4 = tPos2 Then
                                                                                                            vPos6_1 = tPos3
                                                                                                            vPos6_2 = vPos2_5
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    If vFlag6 = 0 Then
                                                                                                        If vPos2_4 = tPos3 Then
                                                                                                            vPos6_1 = tPos2
                                                                                                            vPos6_2 = vPos2_5
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    If vFlag6 = 0 Then
                                                                                                        If vPos2_5 = tPos2 Then
                                                                                                            vPos6_1 = tPos3
                                                                                                            vPos6_2 = vPos2_4
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    If vFlag6 = 0 Then
                                                                                                        If vPos2_5 = tPos3 Then
                                                                                                            vPos6_1 = tPos2
                                                                                                            vPos6_2 = vPos2_4
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' When nothing coincides, vFlag6 stays 0 and the
                                                                                                    ' search continues with the next table24 row.
                                                                                                    If vFlag6 = 1 Then
                                                                                                        'ПРОВЕРКА, 32-22 / 13-22; Попадание под удар / Себя притопить
                                                                                                        If (Not myGlobalData.f2.fAdvantage_loss(vPos6_1)) And (Not myGlobalData.f2.fAdvantage_loss(vPos6_2)) Then

                                                                                                            'Присваиваем значения, выходим
                                                                                                            myGlobalData.vPozicIgrok = vPos2_2
                                                                                                            ' vFlag3 is not declared in this method, so the 1
                                                                                                            ' set here outlives the call and tells code outside
                                                                                                            ' it that vPozicIgrok holds a fresh result.
                                                                                                            vFlag3 = 1
                                                                                                            ' Exit Sub leaves all five nested loops at once; the
                                                                                                            ' first chain in table order wins and later rows are
                                                                                                            ' never examined.
                                                                                                            Exit Sub
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                    End Select

                                                                                Next

                                                                            End If
                                                                            '****************
                                                                        End If
                                                                End Select

                                                            Next

                                                        End If
                                                    End If
                                                End If
                                        End Select

                                    Next

                                End If
                        End Select

                    Next

                    '****************
                End If
            Next
        End If

        'Позиция ПРОТИВНИКа, поэтому передаём на обработку ИГРОКу
        If n = 1 Then

            'перебираем таблицу, смотрим расположение (22-12), (22-5z) и (22-32), 
            'для позиции 1-6, 1-11 и 3-8, 3-11
            For vRazdel1 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                'заполняем ППП
                vPos1_1 = myGlobalData.vPozicProtivnik15(vRazdel1, 0) 'indx
                ' Same column layout as the player table15: columns 1 and 2 are the pair, and
                ' columns 6 and 7 are the squares gated next.
                vPos1_2 = myGlobalData.vPozicProtivnik15(vRazdel1, 1) 'sq 0
                vPos1_3 = myGlobalData.vPozicProtivnik15(vRazdel1, 2) 'sq 1
                tPos = myGlobalData.vPozicProtivnik15(vRazdel1, 6) 'sq 6
                vPos3_1 = myGlobalData.vPozicProtivnik15(vRazdel1, 7) 'sq 7
                ' Column 3 is kept for the comparison with the table24 row below.
                vPos3_2 = myGlobalData.vPozicProtivnik15(vRazdel1, 3) 'indx 3z

                '1 этап.
                'проверяем 6 и 7 клетки, если свободны, выполняем ниже
                '1-6 / 1-11 = (22-4z-12) / (22-32-12) (2-4Z-1 / 2-3-1)
                If (Not myGlobalData.f2.fAdvantage_prize_4Z(tPos)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(vPos3_1)) Then

                    'обходим таблицу 2-24, проверяем врага на 20,24 если стоит, и позицию В М А Т("простая позиция", одиноко), выполняем ниже
                    For vRazdel2 As Int32 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        'проверяем Шапку таблицы, в ведомость ложим рекомендации
                        vPos2_1 = myGlobalData.vPozicProtivnik24(vRazdel2, 0)

                        ' Equality filter on column 0, as in the n = 2 branch, but over
                        ' vPozicProtivnik24.
                        Select Case vPos2_1
                            Case vPos1_1
                                ' Temporary; replaced by the table20 key before the result is
                                ' written.
                                vPos2_2 = vPos2_1
                                vPos2_3 = myGlobalData.vPozicProtivnik24(vRazdel2, 1)
                                ' Columns 4 and 5 are kept for the final pairing with tPos2 and
                                ' tPos3.
                                vPos2_4 = myGlobalData.vPozicProtivnik24(vRazdel2, 4)
                                vPos2_5 = myGlobalData.vPozicProtivnik24(vRazdel2, 5)
                                ' Columns 2 and 3 must differ from vPos3_2 now and from the second
                                ' table24 row's columns 2 and 3 later.
                                vPos3_3 = myGlobalData.vPozicProtivnik24(vRazdel2, 2)
                                vPos3_4 = myGlobalData.vPozicProtivnik24(vRazdel2, 3)
                                vPos3_5 = myGlobalData.vPozicProtivnik24(vRazdel2, 0)

                                'позиция 1-6, вычисляем, для позиции 1-11
                                'проверяем, стоит ли враг на 20 или на 24 и 3Z. Стоит, выходим.
                                If vPos3_3 <> vPos3_2 And vPos3_4 <> vPos3_2 And Not myGlobalData.f2.fAdvantage_prize_4Z(vPos2_3) Then

                                    'обходим таблицу 4-20, проверяем грань входную игрока на 13, 5z, выполняем ниже
                                    For vRazdel3 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                        ' Key of the vPozicProtivnik20 row, tested against the two
                                        ' table15 squares.
                                        vPos2_1 = myGlobalData.vPozicProtivnik20(vRazdel3, 0)

                                        ' Either table15 square may key this row.
                                        Select Case vPos2_1
                                            Case vPos1_2, vPos1_3
                                                ' This key is what ends up in
                                                ' myGlobalData.vPozicIgrok, even though this branch
                                                ' reads opponent tables.
                                                vPos2_2 = vPos2_1
                                                vPos2_3 = myGlobalData.vPozicProtivnik20(vRazdel3, 1)

                                                ' The rejecting test here is fAdvantage_prize_4Z
                                                ' instead of fAdvantage_loss, and every gate in this
                                                ' branch uses it.
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vPos2_3) Then
                                                    '***********************************
                                                    '1 проверка. Поля "МАТ" / "Одиноко", проверяем выпадет, нет ли там ТРЕХ ШАШЕК НАШИХ.
                                                    vFlag2 = 0

                                                    '1-1. "мат"
                                                    If vFlag2 = 0 Then
                                                        ' Same partner choice as in the n = 2 branch: a key
                                                        ' in column 1 gives column 2 as partner.
                                                        If vPos2_1 = vPos1_2 Then
                                                            vPos3_8 = vPos1_3
                                                            vFlag2 = 1
                                                        End If
                                                    End If

                                                    '1-2. одно поле свободно
                                                    If vFlag2 = 0 Then
                                                        ' Reverse case, tried only when the first test
                                                        ' failed.
                                                        If vPos2_1 = vPos1_3 Then
                                                            vPos3_8 = vPos1_2
                                                            vFlag2 = 1
                                                        End If
                                                    End If

                                                    '3. есть пара свободных полей
                                                    If vFlag2 = 1 Then
                                                        ' The partner must pass fAdvantage_prize_4Z and is
                                                        ' later excluded from the second table24 row.
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(vPos3_8) Then
                                                            'проверяем 12, 5 и 5z соперника, если никого нет, то выполняем ниже

                                                            'обходим таблицу.
                                                            For vRazdel4 As Int32 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                                                                'проверяем Шапку таблицы, в ведомость ложим рекомендации
                                                                vPos2_1 = myGlobalData.vPozicProtivnik13(vRazdel4, 1)

                                                                ' vPozicProtivnik13 is matched on column 1 against
                                                                ' the table20 key.
                                                                Select Case vPos2_1
                                                                    Case vPos2_2
                                                                        ' Column 0 joins the two leftover squares from
                                                                        ' columns 3 to 5 as keys for the last table24
                                                                        ' search.
                                                                        vPos4_1 = myGlobalData.vPozicProtivnik13(vRazdel4, 0)
                                                                        vPos4_2 = myGlobalData.vPozicProtivnik13(vRazdel4, 3)
                                                                        vPos4_3 = myGlobalData.vPozicProtivnik13(vRazdel4, 4)
                                                                        vPos4_4 = myGlobalData.vPozicProtivnik13(vRazdel4, 5)
                                                                        ' Columns 8 and 9 are both gated with
                                                                        ' fAdvantage_prize_4Z, and both calls run because
                                                                        ' And does not short-circuit.
                                                                        vPos3_7 = myGlobalData.vPozicProtivnik13(vRazdel4, 8)
                                                                        vPos3_11 = myGlobalData.vPozicProtivnik13(vRazdel4, 9)

                                                                        '4 если засада
                                                                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(vPos3_7)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(vPos3_11)) Then

                                                                            '2-1. додумываем ход дальнейший: "засада 5", для таблицы 2-1 поле П М А Т, проверяем кого туда не пускать (22-24)
                                                                            'Сопернику не дать стать на побитие / Простой (4). Нужно сразу выбрать грань данной шашки!
                                                                            vFlag4 = 0

                                                                            '2-1.1 свободно только ОДНО ПОЛЕ (выходим при этом условии)
                                                                            If vFlag4 = 0 Then
                                                                                ' Finds which of columns 3 to 5 holds the match
                                                                                ' value and keeps the other two.
                                                                                If vPos2_1 = vPos4_2 Then
                                                                                    vPos3_9 = vPos4_3
                                                                                    vPos3_10 = vPos4_4
                                                                                    vFlag4 = 1
                                                                                End If
                                                                            End If

                                                                            '2-1.2 свободно только ОДНО ПОЛЕ
                                                                            If vFlag4 = 0 Then
                                                                                ' Checked only when column 3 did not hold the value.
                                                                                If vPos2_1 = vPos4_3 Then
                                                                                    vPos3_9 = vPos4_2
                                                                                    vPos3_10 = vPos4_4
                                                                                    vFlag4 = 1
                                                                                End If
                                                                            End If

                                                                            '2-1.3 свободно только ОДНО ПОЛЕ
                                                                            If vFlag4 = 0 Then
                                                                                ' When no column holds the value, vFlag4 stays 0 and
                                                                                ' this table13 row is dropped.
                                                                                If vPos2_1 = vPos4_4 Then
                                                                                    vPos3_9 = vPos4_2
                                                                                    vPos3_10 = vPos4_3
                                                                                    vFlag4 = 1
                                                                                End If
                                                                            End If

                                                                            '2-1.4. нет свободных полей
                                                                            If vFlag4 = 1 Then

                                                                                'обходим таблицу 2-24 ещё раз, ищем грани 13
                                                                                For vRazdel5 As Int32 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                    ' A fresh pass over vPozicProtivnik24 for rows keyed
                                                                                    ' by the table13 column 0 or by one of the two
                                                                                    ' leftover squares.
                                                                                    vPos2_1 = myGlobalData.vPozicProtivnik24(vRazdel5, 0)

                                                                                    Select Case vPos2_1
                                                                                        ' Matching any one of the three keys is enough.
                                                                                        Case vPos4_1, vPos3_9, vPos3_10
                                                                                            vPos5_1 = myGlobalData.vPozicProtivnik24(vRazdel5, 1)
                                                                                            vPos5_2 = myGlobalData.vPozicProtivnik24(vRazdel5, 4)
                                                                                            vPos5_3 = myGlobalData.vPozicProtivnik24(vRazdel5, 5)
                                                                                            vPos5_4 = myGlobalData.vPozicProtivnik24(vRazdel5, 2)
                                                                                            vPos5_5 = myGlobalData.vPozicProtivnik24(vRazdel5, 3)
                                                                                            vPos5_6 = myGlobalData.vPozicProtivnik24(vRazdel5, 0)

                                                                                            ' Same exclusions as in the n = 2 branch, with
                                                                                            ' fAdvantage_prize_4Z as the test on columns 1, 4
                                                                                            ' and 5.
                                                                                            If vPos5_4 <> vPos3_3 And vPos5_4 <> vPos3_4 And vPos5_5 <> vPos3_3 And vPos5_5 <> vPos3_4 And
                                                                                               vPos5_1 <> tPos And vPos5_2 <> tPos And vPos5_3 <> tPos And
                                                                                               vPos5_1 <> vPos3_1 And vPos5_2 <> vPos3_1 And vPos5_3 <> vPos3_1 And
                                                                                               vPos5_1 <> vPos3_8 And vPos5_2 <> vPos3_8 And vPos5_3 <> vPos3_8 And
                                                                                               Not myGlobalData.f2.fAdvantage_prize_4Z(vPos5_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPos5_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPos5_3) Then

                                                                                                ' Determines which key matched; the other two go to
                                                                                                ' tPos2 and tPos3.
                                                                                                vFlag5 = 0

                                                                                                If vFlag5 = 0 Then
                                                                                                    ' Column 0 of the table13 row matched, so the two
                                                                                                    ' leftover squares remain.
                                                                                                    If vPos2_1 = vPos4_1 Then
                                                                                                        tPos2 = vPos3_9
                                                                                                        tPos3 = vPos3_10
                                                                                                        vFlag5 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If vFlag5 = 0 Then
                                                                                                    ' The first leftover square matched, so column 0 and
                                                                                                    ' the other square remain.
                                                                                                    If vPos2_1 = vPos3_9 Then
                                                                                                        tPos2 = vPos4_1
                                                                                                        tPos3 = vPos3_10
                                                                                                        vFlag5 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If vFlag5 = 0 Then
                                                                                                    ' The last square matched, so column 0 and the first
                                                                                                    ' square remain.
                                                                                                    If vPos2_1 = vPos3_10 Then
                                                                                                        tPos2 = vPos4_1
                                                                                                        tPos3 = vPos3_9
                                                                                                        vFlag5 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Only a row whose key was identified reaches the
                                                                                                ' pairing step.
                                                                                                If vFlag5 = 1 Then
                                                                                                    vFlag6 = 0

                                                                                                    ' First pairing tried: column 4 with tPos2, leaving
                                                                                                    ' tPos3 and column 5.
                                                                                                    If vFlag6 = 0 Then
                                                                                                        If vPos2_4 = tPos2 Then
                                                                                                            vPos6_1 = tPos3
                                                                                                            vPos6_2 = vPos2_5
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Column 4 with tPos3, leaving tPos2 and column 5.
                                                                                                    If vFlag6 = 0 Then
                                                                                                        If vPos2_4 = tPos3 Then
                                                                                                            vPos6_1 = tPos2
                                                                                                            vPos6_2 = vPos2_5
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Column 5 with tPos2, leaving tPos3 and column 4.
                                                                                                    If vFlag6 = 0 Then
                                                                                                        If vPos2_5 = tPos2 Then
                                                                                                            vPos6_1 = tPos3
                                                                                                            vPos6_2 = vPos2_4
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Column 5 with tPos3, leaving tPos2 and column 4.
                                                                                                    If vFlag6 = 0 Then
                                                                                                        If vPos2_5 = tPos3 Then
                                                                                                            vPos6_1 = tPos2
                                                                                                            vPos6_2 = vPos2_4
                                                                                                            vFlag6 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Both leftovers must pass fAdvantage_prize_4Z for
                                                                                                    ' the chain to finish.
                                                                                                    If vFlag6 = 1 Then
                                                                                                        'ПРОВЕРКА, 32-22 / 13-22; Попадание под удар / Себя притопить
                                                                                                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(vPos6_1)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(vPos6_2)) Then

                                                                                                            'Присваиваем значения, выходим
                                                                                                            myGlobalData.vPozicIgrok = vPos2_2
                                                                                                            ' Same exit protocol as the n = 2 branch: the flag
                                                                                                            ' is set and the result sits in vPozicIgrok.
                                                                                                            vFlag3 = 1
                                                                                                            ' The first match in table order wins.
                                                                                                            Exit Sub
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                    End Select

                                                                                Next

                                                                            End If
                                                                            '****************
                                                                        End If
                                                                End Select

                                                            Next

                                                        End If
                                                    End If
                                                    '***********************************
                                                End If
                                        End Select

                                    Next


                                End If
                        End Select

                    Next

                End If
            Next
        End If
    End Sub
#End Region

#Region "* (17-10) 13-17-12-6 / 4-5z-12-6 / БЛИЗНЕЦ. Тесное столкновение 'случайный', 32-12 и 22-12"

    ''' <summary>
    ''' Looks in vPozicProtivnik15 for three rows that share one column-0 key and have pairwise
    ''' different column-3 values. The second and third rows must each have column 1 or column 2
    ''' passing fAdvantage_loss_2. The first such key goes to myGlobalData.vPozicIgrok, and the
    ''' outer row itself is not tested with fAdvantage_loss_2. E.g. rows (key 4, col3 1), (4, 2) and
    ''' (4, 3), with the test passing on the last two, give vPozicIgrok = 4.
    ''' </summary>
    Private Sub f12_22_32_Plus_12_4Z_Plus_22_4Z_CrossingClosing()
        'Позиция:
        'У нас (17-10-7) на 12,4,5z, а у соперника (13-17-12-6) и 4-5z-12-6.
        'Спаривание: ваши 17 7 на 12,4

        'Тактика: (22-32 13-22) и (22-32)

        'Тактика: (22-32 13-22) и (22-32), (22-32).  

        'Первый ход 22-32 необходим, открыть дорогу для перебежки 17 (17-13). 
        'Затем побить вражескую шашку 13. Сопернику не деказть угрожающего стояния на 22 шашек 12,5. 
        'Далее 22-32: продолжать побои 12, которые уменьшают неприятельский губительный запасо шашек. 
        'В случае если сопернику удается поставить одну свою шашку на угрюмство, отвечать 22-32.

        'ПЕРВЫЙ ЭТАП ВЫБЕРАЕМ ПЕРЕЧЕНЬ РЫВКОВ -----------------------------------------------------

        Dim vPos1_1, vPos1_2, vPos1_3, vPos1_4, vPos1_5, vPos1_6, vPos1_7, vPos1_8, vPos1_9, vPos1_10, vPos1_11, tPos2, tPos3 As Integer
        ' tPos3 keeps the second row's column 3 and tPos2 the third row's, so the third row can be
        ' compared with both earlier rows.
        Dim vPos1_12, vPos1_13, vPos1_14, vPos1_15, vPos1_16 As Integer

        'ИГРОК. Игрок ставит шашку в свой провод. Тесное столкновение, туда вывоз(дама)/туда выскок(шашка). 
        'Ставит шашку, чтобы хватать ответно исходя из двойных ударов. 
        'Делаем все рывки.

        'Для ИГРОКа
        For vRazdel14 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
            ' Key of the outer row; the two inner loops only look at rows carrying the same key.
            vPos1_1 = myGlobalData.vPozicProtivnik15(vRazdel14, 0) 'indx
            vPos1_2 = myGlobalData.vPozicProtivnik15(vRazdel14, 1) 'sq 0
            vPos1_3 = myGlobalData.vPozicProtivnik15(vRazdel14, 2) 'sq 1
            vPos1_4 = myGlobalData.vPozicProtivnik15(vRazdel14, 6) 'sq 6
            vPos1_5 = myGlobalData.vPozicProtivnik15(vRazdel14, 7) 'sq 7
            ' Column 3 of the outer row; both inner rows must have a different column 3.
            vPos1_6 = myGlobalData.vPozicProtivnik15(vRazdel14, 3) 'indx 3z

            'ИГРОК. Проверка напрасного стояния 17-10-7 на 12(19-25), 5(11-16), 5манеж(103)
            For vRazdel15 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                ' The comparison key is written to the shared field myGlobalData.vPos1_1, not a
                ' local, so after the method returns that field holds the key of the last row read
                ' by either inner loop.
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(vRazdel15, 0) 'indx

                ' This also matches the outer row itself, which the column-3 test below then
                ' rejects because its column 3 equals vPos1_6.
                If myGlobalData.vPos1_1 = vPos1_1 Then
                    vPos1_7 = myGlobalData.vPozicProtivnik15(vRazdel15, 0) 'indx
                    vPos1_8 = myGlobalData.vPozicProtivnik15(vRazdel15, 1) 'sq 0
                    vPos1_9 = myGlobalData.vPozicProtivnik15(vRazdel15, 2) 'sq 1
                    vPos1_10 = myGlobalData.vPozicProtivnik15(vRazdel15, 6) 'sq 6
                    vPos1_11 = myGlobalData.vPozicProtivnik15(vRazdel15, 7) 'sq 7
                    ' tPos3 records the second row's column 3 for the distinctness tests at both
                    ' levels.
                    tPos3 = myGlobalData.vPozicProtivnik15(vRazdel15, 3) 'indx 3z

                    'Если у соперник дуб., нет напрасного стояния, то выполняем ниже
                    If (tPos3 <> vPos1_6) And (myGlobalData.f2.fAdvantage_loss_2(vPos1_8) Or myGlobalData.f2.fAdvantage_loss_2(vPos1_9)) Then

                        'Проверяем дуб. (17-10-7) и(4-5z-12-6), если нет напрасного стояния 5z на 103, не дуб!, то выполняем ниже
                        For vRazdel16 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            ' Third scan over the same table, again writing the shared
                            ' myGlobalData.vPos1_1.
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(vRazdel16, 0) 'indx

                            If myGlobalData.vPos1_1 = vPos1_1 Then
                                vPos1_12 = myGlobalData.vPozicProtivnik15(vRazdel16, 0) 'indx
                                vPos1_13 = myGlobalData.vPozicProtivnik15(vRazdel16, 1) 'sq 0
                                vPos1_14 = myGlobalData.vPozicProtivnik15(vRazdel16, 2) 'sq 1
                                vPos1_15 = myGlobalData.vPozicProtivnik15(vRazdel16, 6) 'sq 6
                                vPos1_16 = myGlobalData.vPozicProtivnik15(vRazdel16, 7) 'sq 7
                                tPos2 = myGlobalData.vPozicProtivnik15(vRazdel16, 3) 'indx 3z

                                ' The third row's column 3 must differ from both earlier rows, and
                                ' its column 1 or 2 must pass fAdvantage_loss_2; Or evaluates both
                                ' calls.
                                If (tPos2 <> tPos3) And (tPos2 <> vPos1_6) And (myGlobalData.f2.fAdvantage_loss_2(vPos1_13) Or myGlobalData.f2.fAdvantage_loss_2(vPos1_14)) Then

                                    ' The stored value is the shared key, identical for all three
                                    ' rows.
                                    myGlobalData.vPozicIgrok = vPos1_1
                                    vFlag3 = 1
                                    ' The first qualifying key in outer-loop order is kept, and
                                    ' vFlag3 = 1 marks the hit as in the other methods.
                                    Exit Sub
                                End If
                            End If
                        Next

                    End If
                End If
            Next
        Next

    End Sub

#End Region

#Region "* 6-24 4-24 / (3-3z = 3-2=) На 17-10-7 один свой 3z стоит и 5z три 3-2 стоит на 06/24, ход соперника. 'случайный'"

    ''' <summary>
    ''' Chains three opponent tables. First it finds a vPozicProtivnik24 row whose column 2 or 3
    ''' passes fPosRoundPos together with the row key. Next comes a vPozicProtivnik27 row with the
    ''' same key whose columns 3 and 4 avoid the table24 row's columns 2 and 3. Last comes a
    ''' vPozicProtivnik15 row, keyed by column 1 or 2 of the table27 row, that holds the table24
    ''' row's column 1 in its column 1 or 2. The table24 key then goes to vPozicIgrok and vFlag3 is
    ''' set to 1.
    ''' </summary>
    Private Sub f3_3Z_Plus_3Z_2_Plus_3_2_Closing()
        'Дерево с обрывом. Позиция у вас (17-10-7) Соперник стоит три 3 и 1 3Z. Ваш ход. 

        'Итак у вас три шашки на 17(3z) 10(5) 7(12) и кнюпеля 17 в провод в камин прорван. s2=5 r1=η 2=2 Δ 1=2 ηR=1-2=3-7 ηR=2=3-8

        '2. (6-24) (3-3z = 3-2=) Если вами стоит только один 3z, и пять 3(3 есть и на 2, три на 2) стоят на 06/24, ваш ход соперника.
        Dim vPos1_1, vPos1_2, vPos1_3, vPos1_4, vPos1_5, vPos1_6, vPos1_7, vPos1_8, vPos1_9, vPos1_10, vPos1_11 As Integer
        ' vPos2_1 to vPos2_6 copy the table15 row that is keyed by a square of the table27 row.
        Dim vPos2_1, vPos2_2, vPos2_3, vPos2_4, vPos2_5, vPos2_6, vPos2_7 As Integer

        'ИГРОК. Проверка напрасного стояния 17-10-7 на 12(19-25), 5(11-16), 5(03)
        For vRazdel20 As Int32 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

            ' Column 1 is the square that must appear among the table15 row's columns 1 and 2 at
            ' the end.
            vPos1_2 = myGlobalData.vPozicProtivnik24(vRazdel20, 1) 'sq 1
            vPos1_3 = myGlobalData.vPozicProtivnik24(vRazdel20, 4) 'sq 4
            vPos1_4 = myGlobalData.vPozicProtivnik24(vRazdel20, 5) 'sq 5
            ' Columns 2 and 3 are each passed to fPosRoundPos with the key and must then be absent
            ' from columns 3 and 4 of the table27 row.
            vPos1_5 = myGlobalData.vPozicProtivnik24(vRazdel20, 2) 'sq 2
            vPos1_6 = myGlobalData.vPozicProtivnik24(vRazdel20, 3) 'sq 3
            ' Column 0 is the key shared with table27 and is the value finally written to
            ' vPozicIgrok.
            vPos1_7 = myGlobalData.vPozicProtivnik24(vRazdel20, 0) 'indx

            'Проверяем круг входной 5 и 5z, нет 3 и 3-2 там, то выполняем ниже
            If (myGlobalData.f2.fPosRoundPos(vPos1_6, vPos1_7) Or myGlobalData.f2.fPosRoundPos(vPos1_5, vPos1_7)) Then

                'Проверяем 5z, а также позицию 3-3, где индекс=3, то выполняем ниже
                For vRazdel21 As Int32 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                    ' vPos1_1 is reused three ways: here it is the table27 key, then column 4 of
                    ' the same row, and in the innermost loop the table15 key.
                    vPos1_1 = myGlobalData.vPozicProtivnik27(vRazdel21, 0) 'indx

                    ' Only table27 rows with the table24 key continue.
                    If vPos1_1 = vPos1_7 Then
                        vPos1_8 = myGlobalData.vPozicProtivnik27(vRazdel21, 0) 'sq 0
                        vPos1_9 = myGlobalData.vPozicProtivnik27(vRazdel21, 1) 'sq 1
                        vPos1_10 = myGlobalData.vPozicProtivnik27(vRazdel21, 2) 'sq 2
                        vPos1_11 = myGlobalData.vPozicProtivnik27(vRazdel21, 3) 'sq 3
                        ' Column 4 overwrites the key in vPos1_1; this is harmless because the
                        ' loop reads the key again at the start of each pass.
                        vPos1_1 = myGlobalData.vPozicProtivnik27(vRazdel21, 4) 'sq 4

                        'проверяем можно ли отходы сделать, ПОЗИЦИИ УГРОЗЫ противника отходами выяснить перед ходом,
                        'если ходы есть, то выполняем ниже
                        If (vPos1_11 <> vPos1_5 And vPos1_11 <> vPos1_6) And (vPos1_1 <> vPos1_5 And vPos1_1 <> vPos1_6) Then

                            'проверяем 12, 5, если они есть, то выполняем ниже
                            For vRazdel22 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                ' Overwrites vPos1_1 again, now with the table15 key; the column-4
                                ' test for this table27 row has already been done.
                                vPos1_1 = myGlobalData.vPozicProtivnik15(vRazdel22, 0) 'indx

                                ' Columns 1 and 2 of the table27 row both act as keys into
                                ' table15.
                                If (vPos1_1 = vPos1_9 Or vPos1_1 = vPos1_10) Then
                                    vPos2_1 = myGlobalData.vPozicProtivnik15(vRazdel22, 0) 'indx
                                    vPos2_2 = myGlobalData.vPozicProtivnik15(vRazdel22, 1) 'sq 0
                                    vPos2_3 = myGlobalData.vPozicProtivnik15(vRazdel22, 2) 'sq 1
                                    vPos2_4 = myGlobalData.vPozicProtivnik15(vRazdel22, 6) 'sq 6
                                    vPos2_5 = myGlobalData.vPozicProtivnik15(vRazdel22, 7) 'sq 7
                                    ' Column 3 of the table15 row.
                                    vPos2_6 = myGlobalData.vPozicProtivnik15(vRazdel22, 3) 'indx 3z

                                    'Проверяем 5и5z рядом стоят, а также, что у(12,5) сопреника 1 шашка стоит, то выполняем ниже
                                    'проверяем пары ходов в позиции (17-10-7)
                                    'проверяем и удаляем позиции, когда наша 3 уже стоит на 12
                                    'проверяем 12 и 5, стоит 1 шашка или 2, для 1 шашки, ход существует, выполняем ниже
                                    'если двух шашек, то хода не существует
                                    Dim vFlag1 As Int32 = 0

                                    ' vFlag1 is declared with an initializer inside the loop body,
                                    ' so it is reset to 0 for every table15 row instead of
                                    ' carrying over.
                                    If vFlag1 = 0 Then
                                        ' Checks whether the table24 column 1 sits in column 1 of
                                        ' the table15 row; if so, the other column goes to
                                        ' vPos2_7.
                                        If vPos1_2 = vPos2_2 Then
                                            vPos2_7 = vPos2_3
                                            vFlag1 = 1
                                        End If
                                    End If

                                    If vFlag1 = 0 Then
                                        ' Otherwise checks column 2. E.g. table24 column 1 = 6 and
                                        ' table15 columns 3 and 6: the first test fails, this one
                                        ' matches and vPos2_7 = 3.
                                        If vPos1_2 = vPos2_3 Then
                                            vPos2_7 = vPos2_2
                                            vFlag1 = 1
                                        End If
                                    End If

                                    'ходы есть, выполняем ниже
                                    If vFlag1 = 1 Then

                                        'Присваиваем значения, выходим
                                        myGlobalData.vPozicIgrok = vPos1_7
                                        ' The result is the table24 key, not the table15 or
                                        ' table27 key.
                                        vFlag3 = 1
                                        ' The first hit in table order ends all three loops.
                                        Exit Sub
                                    End If
                                End If
                            Next

                        End If
                    End If
                Next

            End If
        Next

    End Sub

#End Region

#Region "* 'случайный' (24-20 и 24-20) -------------------- (на захватывающие расстояния)"

    ''' <summary>
    ''' Runs only when the string myGlobalData.Igrok equals "0". For each vPozicIgrok20 row it finds
    ''' vPozicIgrok15 rows with the same column-0 key and requires their columns 6 and 7 to pass
    ''' fAdvantage_loss. It then looks up vPozicProtivnik59 rows keyed by the table20 row's column 1
    ''' and compares their column 2 with the table15 row's columns 1 and 2.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger9()
        'Позиция:


        '    У нас 16-10 и 16-9, неприятельская шашка стоит на 18 за вашими 16 и 10. Ваш ход

        'Тактика

        'Здесь очень опасная клетка 12. Вам важно, чтобы соперник не хватал 16 12. В данном случае 16 это кинжал под бедро сопернику. 

        'Итак, ваша тактика: 16-11 / рабство (10-14 / 9-14).

        'Начинаем с хода 16-11. Если не защитить 11 то соперник бьет ее 18-11, а вы отвечаете 9-14, в результате вы потеряли одного человека.

        Dim Planka11, Planka12, Planka13, Planka14, Planka15 As Int32
        ' Planka22 to Planka27 copy the table15 row, while Planka21 serves as the loop key, first
        ' for table15 and then for table59.
        Dim Planka21, Planka22, Planka23, Planka24, Planka25, Planka26, Planka27 As Int32
        ' Planka31 to Planka33 are columns 0 to 2 of the table59 row.
        Dim Planka31, Planka32, Planka33 As Int32

        'ИГРОК
        If myGlobalData.Igrok = "0" Then

            'ОБХОДИМ в таблице, где позиция NN-XX
            For R20 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Column 0 of the table20 row is matched against the table15 key.
                Planka11 = myGlobalData.vPozicIgrok20(R20, 0)
                ' Column 1 is the key searched in table59.
                Planka12 = myGlobalData.vPozicIgrok20(R20, 1)
                Planka13 = myGlobalData.vPozicIgrok20(R20, 3)
                Planka14 = myGlobalData.vPozicIgrok20(R20, 4)
                Planka15 = myGlobalData.vPozicIgrok20(R20, 5)

                'Заполняем 2ой этап, ВЕРХНЮЮ Шапку таблицы, выполняем ниже
                Select Case True

                    'ОБХОДИМ в таблице, где позиция NN-XX / ВНИЗУ ТАБЛИЦЫ
                    Case True

                        ' Case True always matches Select Case True, so this loop runs for every
                        ' table20 row.
                        For R15 As Int32 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                            ' Planka21 holds the key of the current table15 row.
                            Planka21 = myGlobalData.vPozicIgrok15(R15, 0)

                            'проверяем Шапку таблицы, в ведомость 'МЕНЯЕМ НОМЕРА
                            Select Case Planka21

                                ' Only table15 rows with the table20 key proceed.
                                Case Planka11
                                    Planka22 = myGlobalData.vPozicIgrok15(R15, 0)
                                    Planka23 = myGlobalData.vPozicIgrok15(R15, 1)
                                    Planka24 = myGlobalData.vPozicIgrok15(R15, 2)
                                    ' Columns 6 and 7 are the two values gated by fAdvantage_loss
                                    ' just below.
                                    Planka25 = myGlobalData.vPozicIgrok15(R15, 6)
                                    Planka26 = myGlobalData.vPozicIgrok15(R15, 7)
                                    Planka27 = myGlobalData.vPozicIgrok15(R15, 3)

                                    '1 ХОД на 11 (1-1)
                                    If (Not myGlobalData.f2.fAdvantage_loss(Planka25)) And (Not myGlobalData.f2.fAdvantage_loss(Planka26)) Then

                                        'ОБХОДИМ таблицу 2-XX / ИГРОК
                                        For R59 As Int32 = 0 To myGlobalData.vNumPozicProtivnik59 - 1
                                            ' Planka21 is overwritten with the table59 key; the
                                            ' table15 loop reads its own key again on the next
                                            ' pass, so its filter is not affected.
                                            Planka21 = myGlobalData.vPozicProtivnik59(R59, 0)

                                            'Ищем клетку врга в таблице, стоит ли она там
                                            Select Case Planka21

                                                'проверяем шапку таблицы, в ведомость 'МЕНЯЕМ НОМЕРА, выполняем ниже
                                                Case Planka12

                                                    ' Column 2 is the value compared with both squares
                                                    ' of the table15 row.
                                                    Planka31 = myGlobalData.vPozicProtivnik59(R59, 0)
                                                    Planka32 = myGlobalData.vPozicProtivnik59(R59, 1)
                                                    Planka33 = myGlobalData.vPozicProtivnik59(R59, 2)

                                                    'проверяем входные грани, выполняем ниже
                                                    If Planka23 = Planka33 Then
                                                        If (Not myGlobalData.f2.fAdvantage_loss(Planka24)) = True Then

                                                        End If
                                                    End If

                                                    If Planka24 = Planka33 Then
                                                        If (Not myGlobalData.f2.fAdvantage_loss(Planka23)) = True Then

                                                        End If
                                                    End If
                                            End Select
                                        Next

                                    End If

                            End Select
                        Next

                End Select
            Next

        End If

        'ПРОТИВНИК
        If myGlobalData.Protivnik = "0" Then

        End If
    End Sub

#End Region

#End Region

End Class
