' Picks a position for the player by joining rows of the shared neighbourhood tables (the
' vPozicIgrok15/24/27 and vPozicProtivnik15/19/20/24/27/30 arrays, each read up to its vNum count)
' on equal position values and testing candidates with f2 helpers. Each routine runs nested loops,
' and at the first candidate that passes it writes that position to vPozicIgrok, sets vFlag3 to 1
' and leaves with Exit Sub. If nothing passes, both fields keep their old values, and vFlag3 is
' never cleared here. The conditions use VB And/Or, which do not short-circuit, so every f2 call
' in a condition runs even when the outcome is already known.
Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a 24-row centre to occupy. The 24-row must pass the f2 checks on its own columns.
    ''' A 15-row sharing its centre must not reuse the 24-row's column 4/5 positions. A 27-row must
    ''' contain one of that 15-row's two prize positions. The centre of the first chain that passes
    ''' is returned.
    ''' </summary>
    Private Sub f3_Advantage_prize_16()
        ' VB.NET gives every name in a Dim list the trailing As type, so all of these are Integer.
        Dim vPos1, vPos1_1, vPos2_1, vPos3_1 As Integer
        Dim vFlag1 As Integer
        Dim vPos1_2, vPos2_2, vPos3_2, vPos4_2 As Integer
        Dim vPos1_3 As Integer
        Dim vPos1_4, vPos2_4, vPos3_4, vPos4_4, vPos5_4 As Integer
        Dim vPos1_5 As Integer
        Dim vPos1_6 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim vPos5, vPos6, vPos7, vPos8, vPos9 As Integer

        ' Column map of vPozicIgrok24, as read below: 0 is the centre, 1 the landing position, 2
        ' and 3 are X and Y, 4 and 5 are prize positions, and 6 is a flag that must be 0 when
        ' Igrok is "+".
        For i = 0 To vNumPozicIgrok24 - 1 'i - счетчик 24-ек приза
            vPos1 = vPozicIgrok24(i, 1)  'позиция приземления 2F
            vPos1_3 = vPozicIgrok24(i, 4)  'позиция приза 2-ой 4Z
            vPos1_5 = vPozicIgrok24(i, 5)  'позиция приза 3-ей 4Z
            vPos1_2 = vPozicIgrok24(i, 2)  'X
            vPos2_2 = vPozicIgrok24(i, 3)  'Y
            vPos3_2 = vPozicIgrok24(i, 0) 'X,Y (центр 24-ки)
            vPos4_2 = vPozicIgrok24(i, 6)

            ' And binds tighter than Or, so the Igrok test means Igrok = "0" Or (Igrok = "+" And
            ' no danger And vPos4_2 = 0). With "0", the danger check and the column 6 flag are
            ' ignored. The three fNotToLoseAdvantage calls share X (vPos1_2) as the second
            ' argument.
            If f2.fCourseIsResolved(vPos3_2, 2) _
               And (Igrok = "0" Or Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPos3_2) = False And vPos4_2 = 0) _
               And f2.fNotToLoseAdvantage(vPos1, vPos1_2, -1, 1) _
               And f2.fNotToLoseAdvantage(vPos1_3, vPos1_2, -1, 1) _
               And f2.fNotToLoseAdvantage(vPos1_5, vPos1_2, -1, 1) Then
                'f2.fCourseIsResolved(vPos3_2, 2) - приземление 24-ки возможно целенаправленно
                'fCheck_DangerousCagesAtDagger(vPos3_2), vPos4_2 = 0 - условия применения отбора
                'Если при заселении этой 24-ки не теряется преимущество в приз для любого из
                'игроков двойки
                For j = 0 To vNumPozicIgrok15 - 1 'j - счетчик 15-ок (15-ки соседство с 24-ой приза).
                    ' The 15-table is scanned in full for every qualifying 24-row. Only rows whose
                    ' column 0 equals the current 24 centre take part.
                    vPos1_1 = vPozicIgrok15(j, 0)   'X,Y - уточнаем, что 15-ка соседство именно с той 
                    'фиксированной 24-кой, по которой организовали перебор
                    If vPos1_1 = vPos3_2 Then
                        ' vPos1_4 equals vPos1_1 here and is not read again in this routine.
                        vPos1_4 = vPozicIgrok15(j, 0)  'X,Y - 15-я, с которой соседствует приз
                        vPos2_1 = vPozicIgrok15(j, 1)  'позиция приза 2-ой 4Z
                        vPos3_1 = vPozicIgrok15(j, 2)  'позиция приза 3-ей 4Z
                        vPos7 = vPozicIgrok15(j, 6)
                        vPos8 = vPozicIgrok15(j, 7)
                        vPos6 = vPozicIgrok15(j, 3)
                        vPos9 = vPozicIgrok15(j, 8)

                        ' Both 24-prize positions (columns 4 and 5) must differ from both 15-prize
                        ' positions (columns 1 and 2). Column 3 of the 15-row must differ from the
                        ' 24-row's X and Y. The 15-row's columns 6 and 7 go to
                        ' fNotToLoseAdvantage, and column 8 must be 0 when Igrok is "+", using the
                        ' same precedence as above.
                        If vPos1_5 <> vPos2_1 _
                           And vPos1_5 <> vPos3_1 _
                           And vPos1_3 <> vPos2_1 _
                           And vPos1_3 <> vPos3_1 _
                           And vPos6 <> vPos1_2 _
                           And vPos6 <> vPos2_2 _
                           And f2.fNotToLoseAdvantage(vPos7, -1, -1, 0) _
                           And f2.fNotToLoseAdvantage(vPos8, -1, -1, 0) _
                           And (Igrok = "0" Or Igrok = "+" And vPos9 = 0) Then
                            'vPos1_5 <> vPos2_1 And vPos1_5 <> vPos3_1 And vPos1_3 <> vPos2_1 And vPos1_3 <> vPos3_1 - Неравенство позиций до приземления
                            'и после приземления в дальнейшем (первый уровень)
                            'vPos6 <> vPos1_2 And vPos6 <> vPos2_2 - пустая позиция до Y
                            For k = 0 To vNumPozicIgrok27 - 1 'k - счетчик соседних с 15-кой 27-ек 
                                ' vPos1_1 is reused here as the 27-row key, replacing the 15 key
                                ' read above.
                                vPos1_1 = vPozicIgrok27(k, 0)   'X,Y
                                ' A 27-row qualifies when its centre equals either prize position
                                ' of the 15-row.
                                If vPos1_1 = vPos2_1 Or vPos1_1 = vPos3_1 Then
                                    vPos1_6 = vPozicIgrok27(k, 0)   'X,Y
                                    vPos2_4 = vPozicIgrok27(k, 1)
                                    vPos3_4 = vPozicIgrok27(k, 2)
                                    vPos4_4 = vPozicIgrok27(k, 3)
                                    vPos5_4 = vPozicIgrok27(k, 4)

                                    ' vFlag1 records which prize matched, and vPos5 becomes the
                                    ' other one. For example, with vPos2_1 = 12, vPos3_1 = 30 and
                                    ' a 27 centre of 30, the first test fails, the second sets
                                    ' vPos5 = 12, and 12 is then checked with columns 1 and 2 of
                                    ' the 27-row.
                                    vFlag1 = 0
                                    If vFlag1 = 0 Then
                                        If vPos1_1 = vPos2_1 Then
                                            vPos5 = vPos3_1
                                            vFlag1 = 1
                                        End If
                                    End If

                                    If vFlag1 = 0 Then
                                        If vPos1_1 = vPos3_1 Then
                                            vPos5 = vPos2_1
                                            vFlag1 = 1
                                        End If
                                    End If


                                    ' The result is written only if fNotToLoseAdvantage also holds
                                    ' for the 27-row's columns 1 and 2 and for the other prize
                                    ' position.
                                    If vFlag1 = 1 Then
                                        If f2.fNotToLoseAdvantage(vPos2_4, -1, -1, 0) _
                                               And f2.fNotToLoseAdvantage(vPos3_4, -1, -1, 0) _
                                               And f2.fNotToLoseAdvantage(vPos5, -1, -1, 0) Then
                                            ' The result is the 24 centre from the outer loop, not
                                            ' the 27 or 15 position that completed the chain.
                                            vPozicIgrok = vPos3_2   '<-----------2D3
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If

                Next

            End If
        Next
    End Sub

    ''' <summary>
    ''' For each opponent 19-row, the routine takes up to three landing positions (columns 0–2) and
    ''' looks for a pair of them that still has no prize. It then returns the first
    ''' vPozicProtivnik30 entry that coincides with either position of the pair, or with a 15
    ''' position remembered for them.
    ''' </summary>
    Private Sub fProtection_4_2BBPlusB()
        Dim fBBPos_1, fBBPos_2, fBBPos_3, fBBPos_4 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim vFlag5 As Integer
        Dim vFlag1 As Integer
        Dim vFlag2 As Integer
        'i - WolfType 2BB+B (счетчик позиций хищной) все позиции с каждой позицией

        For i = 0 To vNumPozicProtivnik19 - 1

            ' The flags and remembered positions are reset for each 19-row. vFlag1, vFlag2 and
            ' vFlag5 mark columns 0, 1 and 2 whose neighbouring 15 passed fAdvantage_prize_4Z. A
            ' value of -1 in fBBPos_1..3 means nothing was remembered for that column.
            vFlag1 = 0
            vFlag2 = 0
            vFlag5 = 0

            ' fBBPos_4 is not reset and only carries a value within a single k iteration.
            fBBPos_1 = -1 'позиция X одинарной хищной в первой-второй двойке
            fBBPos_2 = -1 'позиция Y одинарной хищной в первой-второй двойке
            fBBPos_3 = -1 'для случая с веером в двойке - хищной
            'j - счетчик позиций девиаций
            For j = 0 To 2
                ' vPos1 is not declared in this routine; it is shared state and is overwritten
                ' here. A negative entry means that column has no landing position and is skipped.
                vPos1 = vPozicProtivnik19(i, j) 'vPos1 - позиция приземления хищной
                If vPos1 >= 0 Then
                    'k - счетчик проверок на acceptability для случая, когда в WolfType 2BB+B одна из дагер
                    'находится не на непосредственной кормушке одной из игроков группы, а на первый обратный roundpos
                    'от позиции кормушки.
                    For k = 0 To vNumPozicProtivnik20 - 1 'Позиции 24-еки, соседнией с хищной.
                        ' Only vPozicProtivnik20 rows whose column 0 equals the landing position
                        ' are used, and column 1 of such a row is taken as the neighbouring 15.
                        vPos1_1 = vPozicProtivnik20(k, 0)
                        ' The first neighbour that passes fAdvantage_prize_4Z sets the column's
                        ' flag and ends the k scan. A neighbour that only passes fPosRoundPos is
                        ' remembered, and a later one replaces it, so the last such match before
                        ' any prize match is kept.
                        If vPos1_1 = vPos1 Then 'Устанавливаем, что 24-ка хищной,
                            'рассматраваемая в цикле, соседствует с позицией приземления хищной, по которой
                            'в данный момент организовали перебор.
                            fBBPos_4 = vPozicProtivnik20(k, 1) 'Запоминаем в fBBPos_4 15-ку, с которой соседствует
                            'позиция приземления хищной.
                            If f2.fAdvantage_prize_4Z(fBBPos_4) Then
                                'При условии, что 15-ка - приз.
                                If j = 0 Then
                                    vFlag1 = 1
                                ElseIf j = 1 Then
                                    vFlag2 = 1
                                ElseIf j = 2 Then
                                    vFlag5 = 1
                                End If
                                ' Exit For leaves only the k loop, so the j loop goes on to the
                                ' next column.
                                Exit For
                            Else
                                ' This branch is reached only when the neighbour is not a prize,
                                ' so a column can carry a flag and still keep a remembered
                                ' position from an earlier k.
                                If f2.fPosRoundPos(vPos1, fBBPos_4) Then
                                    'При условии, что 15-ка - первая позиция обратной комбинации от позиции приземления хищной.
                                    If j = 0 Then
                                        fBBPos_1 = fBBPos_4
                                    ElseIf j = 1 Then
                                        fBBPos_2 = fBBPos_4
                                    ElseIf j = 2 Then
                                        fBBPos_3 = fBBPos_4
                                    End If
                                End If
                            End If

                        End If
                    Next
                End If
            Next

            ' The three columns are read again into the shared vPos1..vPos3 for the pair tests
            ' that follow.
            vPos1 = vPozicProtivnik19(i, 0)
            vPos2 = vPozicProtivnik19(i, 1)
            vPos3 = vPozicProtivnik19(i, 2)
            ' Pair (column 0, column 1): both must be present and neither flagged. For example,
            ' with the row (5, 9, -1), only this case can run, because column 2 is negative.
            If vPos1 >= 0 And vPos2 >= 0 And vFlag1 = 0 And vFlag2 = 0 Then
                'При этом приз ещё не заселен (т.к. vFlag1 = 0 And vFlag2 = 0)
                For j = 0 To vNumPozicProtivnik30 - 1 'цикл по всем j-позициям с условием, что значение j-позиции совпадает
                    'с одной из позиций (X,  Y, fBBPos_1,  fBBPos_2) двойки хищной.
                    vPos1_1 = vPozicProtivnik30(j, 0)
                    ' The match set is the two landing positions plus any remembered 15 positions.
                    ' Entries left at -1 take part in the comparison as well.
                    If vPos1_1 = vPos1 _
                       Or vPos1_1 = vPos2 _
                       Or vPos1_1 = fBBPos_1 _
                       Or vPos1_1 = fBBPos_2 _
                       Then
                        ' The first vPozicProtivnik30 row in table order wins, and the pair cases
                        ' are tried in the order (0,1), (1,2), (0,2).
                        vPozicIgrok = vPos1_1
                        '<------------------------------------ VP27:VozmKroptivnikMinusVozmIgrokVhod
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next
            End If


            ' Pair (column 1, column 2) uses fBBPos_2 and fBBPos_3. It runs only if the first case
            ' returned nothing for this row.
            If vPos2 >= 0 And vPos3 >= 0 And vFlag2 = 0 And vFlag5 = 0 Then
                For j = 0 To vNumPozicProtivnik30 - 1  '2-ой случай
                    vPos1_1 = vPozicProtivnik30(j, 0)
                    If vPos1_1 = vPos2 _
                       Or vPos1_1 = vPos3 _
                       Or vPos1_1 = fBBPos_2 _
                       Or vPos1_1 = fBBPos_3 _
                       Then
                        vPozicIgrok = vPos1_1
                        '<------------------------------------ VP27:VozmKroptivnikMinusVozmIgrokVhod
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next
            End If

            ' Pair (column 0, column 2) uses fBBPos_1 and fBBPos_3. If none of the three cases
            ' finds a match, the next 19-row is tried.
            If vPos1 >= 0 And vPos3 >= 0 And vFlag1 = 0 And vFlag5 = 0 Then
                'При этом приз ещё не заселен (т.к. vFlag1 = 0 And vFlag5 = 0)

                For j = 0 To vNumPozicProtivnik30 - 1  '3-ий случай
                    vPos1_1 = vPozicProtivnik30(j, 0)
                    If vPos1_1 = vPos1 _
                       Or vPos1_1 = vPos3 _
                       Or vPos1_1 = fBBPos_1 _
                       Or vPos1_1 = fBBPos_3 _
                       Then
                        ' Whichever pair matched, the chosen position is a value from column 0 of
                        ' vPozicProtivnik30.
                        vPozicIgrok = vPos1_1 '<--------------------------------1Z4
                        '<------------------------------------ VP27:VozmKroptivnikMinusVozmIgrokVhod
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' p chooses the side whose tables are searched: 2 uses the vPozicIgrok arrays and the Igrok
    ''' field, 1 uses the vPozicProtivnik arrays and the Protivnik field. Any other value does
    ''' nothing. In both cases the chosen value is the 27 centre, and it is written to vPozicIgrok.
    ''' </summary>
    Private Sub fCombo53(ByVal p As Integer)
        Dim vFlag1 As Integer
        Dim vPos0_3, vPos1_3, vPos2_3, vPos3_3, vPos4_3 As Integer
        Dim vPos0_4, vPos1_4, vPos2_4, vPos3_4, vPos4_4, vPos5_4, vPos6_4, vPosCenter_4 As Integer
        Dim vPos1_4_2, vPos2_4_2, vPos3_4_2, vPos4_4_2, vPos5_4_2, vPosCenter_4_2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ii As Integer
        Dim vPos1_30 As Integer

        ' The chain for one 27-row is: a first 24-row centred on the 27's centre, then a second
        ' 24-row centred on the 27's column 1 or 2 position, then prize checks on both 24-rows.
        If p = 2 Then 'фильтрация на тот случай, если происходит поиск позиции двойки-одиночки игрока
            'для получения приза.
            'Поиск 27-ки для возможного заселения другого игрока двойки под приз, чтобы не потерять
            'преимущество в приз.
            For j = 0 To vNumPozicIgrok27 - 1 'j - счетчик позиций 27-ек

                'Определяем заселённую 27-ку, с которой попытаемся получить приз:
                vPos0_3 = vPozicIgrok27(j, 0)
                ' Column map of the 27-row as used here: 0 is the centre, 1 and 2 are the
                ' positions where a second 24 may sit, and 3 and 4 must avoid the X/Y (columns 2
                ' and 3) of both 24-rows.
                vPos1_3 = vPozicIgrok27(j, 1)
                vPos2_3 = vPozicIgrok27(j, 2)
                vPos3_3 = vPozicIgrok27(j, 3)
                vPos4_3 = vPozicIgrok27(j, 4)

                'Проверяем, есть ли приз с какой-либо 24еки двойки на 27 только что взятой. Определяем 24-ку, с
                'которой установится приз на только что взятую 27-ку.
                Dim n0, n1, n2, n3, ex, ex1, ex2 As Boolean
                ' The branch always runs, so the loop body below is never skipped by this test.
                If True Then 'условия пока не проверяем.
                    'ищем соседние с 27-ой постоянные 24ки
                    For i = 0 To vNumPozicIgrok24 - 1
                        ' The first 24-row must have the same centre as the 27-row.
                        vPos0_4 = vPozicIgrok24(i, 0)
                        ' In VB, the first = assigns and the second compares, so n0 receives the
                        ' Boolean result of the comparison.
                        n0 = vPos0_4 = vPos0_3
                        If n0 = True Then
                            vPos1_4 = vPozicIgrok24(i, 1)
                            vPos4_4 = vPozicIgrok24(i, 4)
                            vPos5_4 = vPozicIgrok24(i, 5)

                            vPos2_4 = vPozicIgrok24(i, 2)
                            vPos3_4 = vPozicIgrok24(i, 3)
                            vPosCenter_4 = vPozicIgrok24(i, 0)
                            vPos6_4 = vPozicIgrok24(i, 6)

                            ' Same precedence as before: with Igrok "0", fCheck_2F6 and column 6
                            ' are ignored. The 27's columns 3 and 4 must differ from this 24-row's
                            ' X and Y.
                            ex = (Igrok = "0" Or Igrok = "+" And f2.fCheck_2F6(vPos1_4, vPosCenter_4) = False And vPos6_4 = 0) _
                                 And vPos3_3 <> vPos2_4 And vPos3_3 <> vPos3_4 _
                                 And vPos4_3 <> vPos2_4 And vPos4_3 <> vPos3_4

                            If ex = True Then
                                'ищём вторую 24ку, соседствующую с 27-кой двойки
                                For ii = 0 To vNumPozicIgrok24 - 1
                                    ' vPos0_4 is reused as the key of the second 24-row. It keeps
                                    ' that value for the column tests at the step that decides
                                    ' which 27 position matched.
                                    vPos0_4 = vPozicIgrok24(ii, 0)
                                    ' n0 and n1 say whether the second 24 sits on the 27's column
                                    ' 1 or column 2 position. The same row as the first 24 can
                                    ' match only if its centre also equals one of these.
                                    n0 = vPos0_4 = vPos1_3
                                    n1 = vPos0_4 = vPos2_3
                                    n2 = n0 Or n1
                                    If n2 = True Then
                                        vPos1_4_2 = vPozicIgrok24(ii, 1)
                                        vPos4_4_2 = vPozicIgrok24(ii, 4)
                                        vPos5_4_2 = vPozicIgrok24(ii, 5)

                                        vPos2_4_2 = vPozicIgrok24(ii, 2)
                                        vPos3_4_2 = vPozicIgrok24(ii, 3)
                                        vPosCenter_4_2 = vPozicIgrok24(ii, 0)

                                        ' The first 24's landing position must not be one of the
                                        ' second 24's prize positions (columns 4 and 5). The 27's
                                        ' columns 3 and 4 must avoid the second 24's X and Y, and
                                        ' neither of its prize positions may give fAdvantage_loss.
                                        n3 = vPos1_4 <> vPos4_4_2 And vPos1_4 <> vPos5_4_2 _
                                             And vPos3_3 <> vPos2_4_2 And vPos3_3 <> vPos3_4_2 _
                                             And vPos4_3 <> vPos2_4_2 And vPos4_3 <> vPos3_4_2 _
                                             And f2.fAdvantage_loss(vPos4_4_2) = False And f2.fAdvantage_loss(vPos5_4_2) = False

                                        If n3 = True Then
                                            ' vPos1_30 becomes the 27 position that the second 24
                                            ' does not occupy. For example, with 27 columns 1 and
                                            ' 2 equal to 40 and 41 and a second 24 centred on 41,
                                            ' vPos1_30 = 40.
                                            vFlag1 = 0

                                            'Определяем, какая из позиций 27-ки соседствует со второй 24-кой
                                            If vFlag1 = 0 Then
                                                If vPos0_4 = vPos1_3 Then
                                                    vPos1_30 = vPos2_3
                                                    vFlag1 = 1
                                                End If
                                            End If

                                            If vFlag1 = 0 Then
                                                If vPos0_4 = vPos2_3 Then
                                                    vPos1_30 = vPos1_3
                                                    vFlag1 = 1
                                                End If
                                            End If

                                            If vFlag1 = 1 Then
                                                ' That free 27 position must not give
                                                ' fAdvantage_loss before either outcome is tried.
                                                If f2.fAdvantage_loss(vPos1_30) = False Then
                                                    ' First outcome: the second 24's landing position
                                                    ' and the first 24's landing and prize positions all
                                                    ' avoid fAdvantage_loss, fCourseIsResolved_2 accepts
                                                    ' the 27 centre with p, and, with Igrok "+",
                                                    ' fCheck_Mass33Dagger is false for the second 24's
                                                    ' centre.
                                                    ex1 = f2.fAdvantage_loss(vPos1_4_2) = False And f2.fAdvantage_loss(vPos1_4) = False _
                                                          And f2.fAdvantage_loss(vPos4_4) = False And f2.fAdvantage_loss(vPos5_4) = False _
                                                          And f2.fCourseIsResolved_2(vPos0_3, p) _
                                                          And (Igrok = "0" Or Igrok = "+" And f2.fCheck_Mass33Dagger(vPosCenter_4_2) = False)
                                                    If ex1 = True Then
                                                        vPozicIgrok = vPos0_3 '<-----------------вставляем курс
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If

                                                    ' Second outcome: fCheck_4Z pairs the second 24's
                                                    ' landing position with one of the first 24's
                                                    ' landing or prize positions, and the remaining two
                                                    ' of those three must avoid fAdvantage_loss. It has
                                                    ' the same course and Igrok tests as the first
                                                    ' outcome.
                                                    ex2 = (f2.fCheck_4Z(vPos1_4_2, vPos1_4) And f2.fAdvantage_loss(vPos4_4) = False And f2.fAdvantage_loss(vPos5_4) = False _
                                                          Or f2.fCheck_4Z(vPos1_4_2, vPos4_4) And f2.fAdvantage_loss(vPos1_4) = False And f2.fAdvantage_loss(vPos5_4) = False _
                                                          Or f2.fCheck_4Z(vPos1_4_2, vPos5_4) And f2.fAdvantage_loss(vPos1_4) = False And f2.fAdvantage_loss(vPos4_4) = False) _
                                                          And f2.fCourseIsResolved_2(vPos0_3, p) _
                                                          And (Igrok = "0" Or Igrok = "+" And f2.fCheck_Mass33Dagger(vPosCenter_4_2) = False)
                                                    'Заселяем, если слева от 27 лежит 24-ка, на которую только что получили приз
                                                    If ex2 = True Then
                                                        ' Although ex2 also allows Igrok "+", this outcome
                                                        ' is accepted only when Igrok is "0".
                                                        If Igrok = "0" Then
                                                            vPozicIgrok = vPos0_3
                                                            vFlag3 = 1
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
                    Next
                End If
            Next
        End If

        ' This mirrors the p = 2 branch on the opponent tables. It uses fAdvantage_prize_4Z =
        ' False where that branch uses fAdvantage_loss = False, fCheck_4ZIgrok in place of
        ' fCheck_4Z, and Protivnik in place of Igrok.
        If p = 1 Then 'фильтрация на тот случай, если происходит поиск позиции двойки-одиночки хищной.
            ' The 27 centre found here is still written to vPozicIgrok.
            For j = 0 To vNumPozicProtivnik27 - 1 'j - счетчик позиций 27-ек
                'Определяем заселённую 27-ку, с которой попытаемся получить приз:
                vPos0_3 = vPozicProtivnik27(j, 0)
                vPos1_3 = vPozicProtivnik27(j, 1)
                vPos2_3 = vPozicProtivnik27(j, 2)
                vPos3_3 = vPozicProtivnik27(j, 3)
                vPos4_3 = vPozicProtivnik27(j, 4)

                'Проверяем, есть ли приз с какой-либо 24еки двойки на 27 только что взятой. Определяем 24-ку, с
                'которой установится приз на только что взятую 27-ку.
                Dim In_x, In1_x, In2_x, In3_x, In4_x, In5_x, In6_x, In7_x As Boolean
                ' The branch always runs, as in the p = 2 case.
                If True Then 'условия пока не проверяем.
                    'ищем соседние с 27-ой постоянные 24ки
                    For i = 0 To vNumPozicProtivnik24 - 1
                        vPos0_4 = vPozicProtivnik24(i, 0)
                        ' In_x holds the comparison result, because the second = is a comparison.
                        In_x = vPos0_4 = vPos0_3
                        If In_x = True Then
                            vPos1_4 = vPozicProtivnik24(i, 1)
                            vPos4_4 = vPozicProtivnik24(i, 4)
                            vPos5_4 = vPozicProtivnik24(i, 5)
                            vPos2_4 = vPozicProtivnik24(i, 2)
                            vPos3_4 = vPozicProtivnik24(i, 3)
                            vPosCenter_4 = vPozicProtivnik24(i, 0)
                            vPos6_4 = vPozicProtivnik24(i, 6)

                            ' With Protivnik "0", the fCheck_2F6 and column 6 tests are ignored.
                            ' The 27's columns 3 and 4 must differ from the first 24's X and Y.
                            In1_x = (Protivnik = "0" Or Protivnik = "+" And f2.fCheck_2F6(vPos1_4, vPosCenter_4) = False And vPos6_4 = 0) _
                                    And vPos3_3 <> vPos2_4 And vPos3_3 <> vPos3_4 _
                                    And vPos4_3 <> vPos2_4 And vPos4_3 <> vPos3_4

                            If In1_x = True Then
                                'ищём вторую 24ку, соседствующую с 27-кой двойки
                                For ii = 0 To vNumPozicProtivnik24 - 1
                                    vPos0_4 = vPozicProtivnik24(ii, 0)
                                    In2_x = vPos0_4 = vPos1_3
                                    In3_x = vPos0_4 = vPos2_3
                                    In4_x = In2_x Or In3_x
                                    If In4_x = True Then
                                        vPos1_4_2 = vPozicProtivnik24(ii, 1)
                                        vPos4_4_2 = vPozicProtivnik24(ii, 4)
                                        vPos5_4_2 = vPozicProtivnik24(ii, 5)
                                        vPos2_4_2 = vPozicProtivnik24(ii, 2)
                                        vPos3_4_2 = vPozicProtivnik24(ii, 3)
                                        vPosCenter_4_2 = vPozicProtivnik24(ii, 0)


                                        ' The prize positions of the second 24 must fail
                                        ' fAdvantage_prize_4Z, together with the same
                                        ' position-inequality tests as in the p = 2 branch.
                                        In5_x = vPos1_4 <> vPos4_4_2 And vPos1_4 <> vPos5_4_2 _
                                                And vPos3_3 <> vPos2_4_2 And vPos3_3 <> vPos3_4_2 _
                                                And vPos4_3 <> vPos2_4_2 And vPos4_3 <> vPos3_4_2 _
                                                And f2.fAdvantage_prize_4Z(vPos4_4_2) = False And f2.fAdvantage_prize_4Z(vPos5_4_2) = False
                                        If In5_x = True Then
                                            vFlag1 = 0

                                            'Определяем, какая из позиций 27-ки соседствует со второй 24-кой
                                            If vFlag1 = 0 Then
                                                If vPos0_4 = vPos1_3 Then
                                                    vPos1_30 = vPos2_3
                                                    vFlag1 = 1
                                                End If
                                            End If

                                            If vFlag1 = 0 Then
                                                If vPos0_4 = vPos2_3 Then
                                                    vPos1_30 = vPos1_3
                                                    vFlag1 = 1
                                                End If
                                            End If

                                            If vFlag1 = 1 Then
                                                ' The free 27 position chosen by vFlag1 must also
                                                ' fail fAdvantage_prize_4Z.
                                                If f2.fAdvantage_prize_4Z(vPos1_30) = False Then
                                                    In6_x = f2.fAdvantage_prize_4Z(vPos1_4_2) = False And f2.fAdvantage_prize_4Z(vPos1_4) = False _
                                                            And f2.fAdvantage_prize_4Z(vPos4_4) = False And f2.fAdvantage_prize_4Z(vPos5_4) = False _
                                                            And f2.fCourseIsResolved_2(vPos0_3, p) _
                                                            And (Protivnik = "0" Or Protivnik = "+" And f2.fCheck_Mass33Dagger(vPosCenter_4_2) = False)
                                                    If In6_x = True Then
                                                        vPozicIgrok = vPos0_3
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If

                                                    ' The second 24's landing position must pair through
                                                    ' fCheck_4ZIgrok with one of the first 24's three
                                                    ' positions, and the other two must fail
                                                    ' fAdvantage_prize_4Z.
                                                    In7_x = (f2.fCheck_4ZIgrok(vPos1_4_2, vPos1_4) And f2.fAdvantage_prize_4Z(vPos4_4) = False And f2.fAdvantage_prize_4Z(vPos5_4) = False _
                                                            Or f2.fCheck_4ZIgrok(vPos1_4_2, vPos4_4) And f2.fAdvantage_prize_4Z(vPos1_4) = False And f2.fAdvantage_prize_4Z(vPos5_4) = False _
                                                            Or f2.fCheck_4ZIgrok(vPos1_4_2, vPos5_4) And f2.fAdvantage_prize_4Z(vPos1_4) = False And f2.fAdvantage_prize_4Z(vPos4_4) = False) _
                                                            And f2.fCourseIsResolved_2(vPos0_3, p) _
                                                            And (Protivnik = "0" Or Protivnik = "+" And f2.fCheck_Mass33Dagger(vPosCenter_4_2) = False)
                                                    'Заселяем, если слева от 27 лежит 24-ка, на которую только что получили приз
                                                    If In7_x = True Then
                                                        ' As in the p = 2 branch, this outcome is accepted
                                                        ' only when Protivnik is "0".
                                                        If Protivnik = "0" Then
                                                            vPozicIgrok = vPos0_3
                                                            vFlag3 = 1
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
                    Next

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' For each opponent 24-row that has an opponent 15-row on its centre, the routine needs two
    ''' player 15-rows on that same centre, with different column 3 values, that both pass the
    ''' fNotToLoseAdvantage tests. It returns the opponent 24 centre.
    ''' </summary>
    Private Sub f22_Overlapping()
        'Перехлест ударов3 в призовой группе - двойки, образующей вместе с 15-кой через
        '2-3 позиции 24-ку.
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim k1 As Integer
        Dim vPos2_4 As Integer
        Dim vPos2_3 As Integer
        Dim vPos3_3 As Integer
        Dim vPos4_3 As Integer
        Dim vPos5_3 As Integer
        Dim vPos2_2_3_3 As Integer
        Dim vPos3_2_3_3 As Integer
        Dim vPos4_2_3_3 As Integer
        Dim vPos5_2_3_3 As Integer
        Dim vPos6_2_3_3 As Integer
        Dim vPos7_2_3_3 As Integer
        Dim vPos8_3 As Integer
        Dim vPos3_2_3_4, vPos4_2_3_4, vPos5_2_3_4, vPos6_2_3_4, vPos7_2_3_4, vPos8_4 As Integer
        Dim vPos3_2_3_5, vPos4_2_3_5, vPos5_2_3_5, vPos6_2_3_5, vPos7_2_3_5, vPos8_5 As Integer
        Dim vPos6_3 As Integer

        ' Only columns 0 (the centre) and 1–5 of the opponent 24-row are read, and the tests below
        ' use the centre.
        For i = 0 To vNumPozicProtivnik24 - 1 'i - счетчик 24-ек
            vPos2_4 = vPozicProtivnik24(i, 1)
            vPos2_3 = vPozicProtivnik24(i, 4)
            vPos3_3 = vPozicProtivnik24(i, 5)
            vPos4_3 = vPozicProtivnik24(i, 2)
            vPos5_3 = vPozicProtivnik24(i, 3)
            vPos6_3 = vPozicProtivnik24(i, 0)
            Dim m As Boolean

            If True Then 'пропустить проверку
                'Условия уже проверены.
                For j = 0 To vNumPozicProtivnik15 - 1  'j - счетчик 15-ок.
                    ' vPos2_2_3_3 is a shared scratch key. It is reassigned as the key in each of
                    ' the three inner scans.
                    vPos2_2_3_3 = vPozicProtivnik15(j, 0)
                    ' The opponent 15-row only has to exist on this centre; the player scans below
                    ' compare against vPos6_3 alone.
                    If vPos2_2_3_3 = vPos6_3 Then 'Находим 15-ку, проверяемую в цикле, которая примыкает к 24-ке
                        vPos3_2_3_3 = vPozicProtivnik15(j, 0)
                        vPos4_2_3_3 = vPozicProtivnik15(j, 1)
                        vPos5_2_3_3 = vPozicProtivnik15(j, 2)
                        vPos6_2_3_3 = vPozicProtivnik15(j, 6)
                        vPos7_2_3_3 = vPozicProtivnik15(j, 7)
                        vPos8_3 = vPozicProtivnik15(j, 3)

                        If True Then 'пропустить проверку
                            'Осуществляем рассадку игрока, чтобы защитить призовые курсы хищной.
                            For k = 0 To vNumPozicIgrok15 - 1 'k - счетчик 15-ок игрока
                                ' A first player 15-row must sit on the same centre.
                                vPos2_2_3_3 = vPozicIgrok15(k, 0)
                                If vPos2_2_3_3 = vPos6_3 Then
                                    vPos3_2_3_4 = vPozicIgrok15(k, 0)
                                    vPos4_2_3_4 = vPozicIgrok15(k, 1)
                                    vPos5_2_3_4 = vPozicIgrok15(k, 2)
                                    vPos6_2_3_4 = vPozicIgrok15(k, 6)
                                    vPos7_2_3_4 = vPozicIgrok15(k, 7)
                                    vPos8_4 = vPozicIgrok15(k, 3)

                                    ' Either of columns 1 and 2 may pass, but columns 6 and 7 must
                                    ' both pass. Each fNotToLoseAdvantage call here gets -1, -1
                                    ' and 1 as its other arguments.
                                    m = (f2.fNotToLoseAdvantage(vPos4_2_3_4, -1, -1, 1) Or f2.fNotToLoseAdvantage(vPos5_2_3_4, -1, -1, 1)) _
                                        And f2.fNotToLoseAdvantage(vPos6_2_3_4, -1, -1, 1) And f2.fNotToLoseAdvantage(vPos7_2_3_4, -1, -1, 1)

                                    If m = True Then
                                        Dim z, n, o As Boolean
                                        ' The player 15-table is scanned again from its start, so
                                        ' the row k itself is seen again as k1.
                                        For k1 = 0 To vNumPozicIgrok15 - 1 'k1 - счетчик 15-ок игрока
                                            vPos2_2_3_3 = vPozicIgrok15(k1, 0)
                                            If vPos2_2_3_3 = vPos6_3 Then

                                                vPos3_2_3_5 = vPozicIgrok15(k1, 0)
                                                vPos4_2_3_5 = vPozicIgrok15(k1, 1)
                                                vPos5_2_3_5 = vPozicIgrok15(k1, 2)
                                                vPos6_2_3_5 = vPozicIgrok15(k1, 6)
                                                vPos7_2_3_5 = vPozicIgrok15(k1, 7)
                                                vPos8_5 = vPozicIgrok15(k1, 3)

                                                n = f2.fNotToLoseAdvantage(vPos4_2_3_5, -1, -1, 1) Or f2.fNotToLoseAdvantage(vPos5_2_3_5, -1, -1, 1)

                                                o = f2.fNotToLoseAdvantage(vPos6_2_3_5, -1, -1, 1) And f2.fNotToLoseAdvantage(vPos7_2_3_5, -1, -1, 1)


                                                ' Because column 3 must differ, k1 = k can never
                                                ' satisfy z, so two distinct rows on the centre are
                                                ' needed. For example, rows with column 3 values 7
                                                ' and 9 qualify, while two rows that both hold 7 do
                                                ' not.
                                                z = vPos8_5 <> vPos8_4 And n = True And o = True

                                                If z = True Then
                                                    ' The written value is the opponent 24 centre, which
                                                    ' equals the centre of both player 15-rows.
                                                    vPozicIgrok = vPos6_3 '<------------------------------------------
                                                    vFlag3 = 1
                                                    Exit Sub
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

    End Sub

End Class
