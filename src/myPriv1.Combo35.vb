' Three move-picking routines scan tables of positions in which column 0 of each row is the row's
' key position. fCombo35 looks for one pattern on either side, f2Igrok_3Protivnik matches player
' rows with opponent rows, and f3_Advantage_prize_2 chooses between a row's key and its column-1
' position. Candidates are filtered with f2 checks and symbol counts from
' f2.fCountSymbolsInRadius. On success, each routine writes the chosen position to the shared
' field vPozicIgrok and sets vFlag3 to 1. None of them ever resets either field, so a caller that
' reads vFlag3 to detect a move must clear it before the call.
Partial Public Class myPriv1
    ' >>>>>>>>>>>>>>>>>     F35    <<<<<<<<<<<<<<<<<<<<<<<<
    Private Sub fCombo35(ByVal n As Integer)
        ' Вилка; "6" и "1" пристыкованы к позиции игрока "k", но одного цвета
        Dim vPos1_1, vPos1_2, vPos2_1, vPos2_2, vColor As Integer
        ' For n = 2 the player tables are searched and each check must return True from
        ' fNotToLoseAdvantage; for n = 1 the opponent tables are searched and each check must
        ' return False from fAdvantage_prize; any other n does nothing. The loops nest as j over
        ' the 27-table, k over the 24-table, and m then b over the 15-table, and the first full
        ' match in that order wins.
        Dim vFlag As Integer : Dim vPos11, vPos12, vPos21, vPos22, vColorP11 As Integer
        Dim vPos3, vPos4, vPos5, vPosBest, vColor2, va_1, va_2, va_3, va_4, va_5, va_6, va_7, va_8 As Integer
        Dim vPosFirst, vColor1, h, vFlag1, vFlag2, vPos1_3, vPos2_3, vPos3_1 As Integer
        ' ищем: на расстоянии 1 от позиции k в соседнем квадранте - 6 ("k1"и "k2"), а на расстоянии 2 - 1.
        If n = 2 Then
            ' Columns 0 to 2 of row j are the three positions vPosFirst may equal; columns 3 and 4
            ' (vPos5, vPos3) are used only to reject a row k whose column 2 equals one of them.
            For j = 0 To (vNumPozicIgrok27 - 1)
                vPos1_2 = vPozicIgrok27(j, 0) : vPos2_2 = vPozicIgrok27(j, 1) : vPos4 = vPozicIgrok27(j, 2) : vPos5 = vPozicIgrok27(j, 3)
                vPos3 = vPozicIgrok27(j, 4)
                For k = 0 To (vNumPozicIgrok24 - 1)
                    vPosFirst = vPozicIgrok24(k, 0)
                    ' Row k is kept only when its key equals column 0, 1 or 2 of row j, so a key
                    ' that matches only columns 3 or 4 of row j never qualifies.
                    Select Case vPosFirst
                        Case vPos1_2, vPos2_2, vPos4
                            vColor1 = 1
                        Case Else
                            vColor1 = 0
                    End Select
                    If vColor1 = 1 Then
                        ' vColor keeps the row-k key for matching against the 15-table below.
                        ' vPos11, vPos12, vPos21 and vPos22 are taken from columns 1, 4, 5 and 2
                        ' of row k.
                        vColor = vPosFirst : vPos11 = vPozicIgrok24(k, 1) : vPos12 = vPozicIgrok24(k, 4) : vPos21 = vPozicIgrok24(k, 5)
                        ' The test that follows also requires column 2 of row k to differ from
                        ' columns 3 and 4 of row j. VB And does not short-circuit, so all three f2
                        ' calls run even when an earlier part is already false.
                        vPos22 = vPozicIgrok24(k, 2) : va_2 = vPozicIgrok24(k, 3) : va_1 = vPozicIgrok24(k, 0)
                        ' проверяем, что вокруг квадранта нет "3", ни "4" второго по порядку цвета и на позиции "1" нет цвета в массиве.
                        If vPos3 <> vPos22 And vPos5 <> vPos22 And f2.fNotToLoseAdvantage(vPos11, vPos22, -1, 0) = True _
                         And f2.fNotToLoseAdvantage(vPos12, vPos22, -1, 0) = True And f2.fNotToLoseAdvantage(vPos21, vPos22, -1, 0) = True Then
                            ' The Select Case above ensures that vPosFirst equals one of the three
                            ' row-j entries, so one branch below sets vFlag. vPos1_1 and vPos2_1
                            ' become the other two in column order. Example: row j begins 10, 11,
                            ' 12 and vPosFirst = 11, giving vPos1_1 = 10 and vPos2_1 = 12. If
                            ' entries repeat, the earliest branch wins.
                            vFlag = 0
                            If vFlag = 0 Then
                                If vPosFirst = vPos1_2 Then : vPos1_1 = vPos2_2 : vPos2_1 = vPos4 : vFlag = 1 : End If
                            End If
                            If vFlag = 0 Then
                                If vPosFirst = vPos2_2 Then : vPos1_1 = vPos1_2 : vPos2_1 = vPos4 : vFlag = 1 : End If
                            End If
                            If vFlag = 0 Then
                                If vPosFirst = vPos4 Then : vPos1_1 = vPos1_2 : vPos2_1 = vPos2_2 : vFlag = 1 : End If
                            End If
                            ' ****************      Ищем "6"    *************
                            If vFlag = 1 Then
                                For m = 0 To (vNumPozicIgrok15 - 1)
                                    ' Only rows m whose key equals vColor, the row-k key, are
                                    ' used. From here on, vPos11, vPos12, vPos21 and vPos22 hold
                                    ' columns 1, 2, 6 and 7 of row m, and the row-k values are
                                    ' gone.
                                    va_1 = vPozicIgrok15(m, 0)
                                    If va_1 = vColor Then
                                        ' вокруг позиции "1 найденного цвета нет "2" и "3"
                                        vPosBest = vPozicIgrok15(m, 0) : vPos11 = vPozicIgrok15(m, 1) : vPos12 = vPozicIgrok15(m, 2)
                                        ' va_3 keeps column 3 of row m so that the second row
                                        ' found below can be required to differ in that column.
                                        vPos21 = vPozicIgrok15(m, 6) : vPos22 = vPozicIgrok15(m, 7) : va_3 = vPozicIgrok15(m, 3)
                                        If f2.fNotToLoseAdvantage(vPos21, -1, -1, 0) = True And f2.fNotToLoseAdvantage(vPos22, -1, -1, 0) = True Then
                                            ' A second pass over the same table looks for a row b
                                            ' whose key equals column 1 or column 2 of row m.
                                            For b = 0 To (vNumPozicIgrok15 - 1)
                                                va_1 = vPozicIgrok15(b, 0)
                                                If va_1 = vPos11 Or va_1 = vPos12 Then
                                                    vColor2 = vPozicIgrok15(b, 0) : vPos1_3 = vPozicIgrok15(b, 1) : vPos2_3 = vPozicIgrok15(b, 2)
                                                    vPos21 = vPozicIgrok15(b, 6) : vPos22 = vPozicIgrok15(b, 7) : va_4 = vPozicIgrok15(b, 3)
                                                    ' Row b's columns 6 and 7 get the same check as row
                                                    ' m's, and column 3 of row b must differ from column
                                                    ' 3 of row m.
                                                    If va_4 <> va_3 And f2.fNotToLoseAdvantage(vPos21, -1, -1, 0) = True And f2.fNotToLoseAdvantage(vPos22, -1, -1, 0) = True Then
                                                        vFlag1 = 0
                                                        If vFlag1 = 0 Then
                                                            If va_1 = vPos11 Then : vColorP11 = vPos12 : vFlag1 = 1 : End If
                                                        End If
                                                        If vFlag1 = 0 Then
                                                            If va_1 = vPos12 Then : vColorP11 = vPos11 : vFlag1 = 1 : End If
                                                        End If
                                                        If vFlag1 = 1 Then
                                                            ' вокруг найденного цвета нет цвета в массивах
                                                            If f2.fNotToLoseAdvantage(vColorP11, -1, -1, 0) = True Then
                                                                ' vColorP11 is now reused. The four tests look for a
                                                                ' position shared by {vPos1_1, vPos2_1} (the
                                                                ' leftovers of row j) and {vPos1_3, vPos2_3}
                                                                ' (columns 1 and 2 of row b). vColorP11 becomes the
                                                                ' unshared row-b position and vPos3_1 the unshared
                                                                ' row-j one. Example: vPos1_1 = 10, vPos2_1 = 12,
                                                                ' vPos1_3 = 12 and vPos2_3 = 20 match on the third
                                                                ' test, giving vColorP11 = 20 and vPos3_1 = 10. With
                                                                ' no shared position, vFlag2 stays 0 and row b is
                                                                ' skipped.
                                                                vFlag2 = 0
                                                                If vFlag2 = 0 Then
                                                                    ' если второй цвет "1" в массиве, то ставить на втором шаге его аналог.
                                                                    If vPos1_1 = vPos1_3 Then : vColorP11 = vPos2_3 : vPos3_1 = vPos2_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 0 Then
                                                                    If vPos1_1 = vPos2_3 Then : vColorP11 = vPos1_3 : vPos3_1 = vPos2_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 0 Then
                                                                    If vPos2_1 = vPos1_3 Then : vColorP11 = vPos2_3 : vPos3_1 = vPos1_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 0 Then
                                                                    If vPos2_1 = vPos2_3 Then : vColorP11 = vPos1_3 : vPos3_1 = vPos1_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 1 Then
                                                                    ' проверяем условия по приоритету хода и отсутствия цветов в массивах вокруг найденных цветов №1 и №2
                                                                    If f2.fCourseIsResolved_2(vPosFirst, n) = True And f2.fNotToLoseAdvantage(vColorP11, -1, -1, 0) = True _
                                                                    And f2.fNotToLoseAdvantage(vPos3_1, -1, -1, 0) = True Then
                                                                        ' The move stored is vPosFirst, the key shared by
                                                                        ' rows k and m, not vPosBest or either unshared
                                                                        ' position. Exit Sub leaves all four loops at once.
                                                                        vPozicIgrok = vPosFirst : vFlag3 = 1 : Exit Sub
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
                        End If
                    End If
                Next
            Next
            ' ********************            **************   ***************
            ' **********            очередность ходов у Соперника   **********************
        ElseIf n = 1 Then
            'вместо f2.fNotToLoseAdvantage(vPos11, vPos22) - f2.fAdvantage_prize(vPos11, vPos22, -1, 0)
            ' вместо f2.f2.fNotToLoseAdvantage(vPosNext1) - f2.f2.fAdvantage_prize(vPosNext1)
            For j = 0 To (vNumPozicProtivnik27 - 1)
                ' This branch mirrors the n = 2 branch step for step with the same column layout.
                ' Each fNotToLoseAdvantage(...) = True becomes fAdvantage_prize(...) = False with
                ' the same arguments, so a change to one branch needs the matching change in the
                ' other.
                vPos1_2 = vPozicProtivnik27(j, 0) : vPos2_2 = vPozicProtivnik27(j, 1) : vPos4 = vPozicProtivnik27(j, 2) : vPos5 = vPozicProtivnik27(j, 3)
                vPos3 = vPozicProtivnik27(j, 4)
                For k = 0 To (vNumPozicProtivnik24 - 1)
                    vPosFirst = vPozicProtivnik24(k, 0)
                    Select Case vPosFirst
                        Case vPos1_2, vPos2_2, vPos4
                            vColor1 = 1
                        Case Else
                            vColor1 = 0
                    End Select
                    If vColor1 = 1 Then
                        vColor = vPosFirst : vPos11 = vPozicProtivnik24(k, 1) : vPos12 = vPozicProtivnik24(k, 4) : vPos21 = vPozicProtivnik24(k, 5)
                        vPos22 = vPozicProtivnik24(k, 2) : va_2 = vPozicProtivnik24(k, 3) : va_1 = vPozicProtivnik24(k, 0)
                        ' проверяем, что вокруг квадранта нет "3", ни "4" второго по порядку цвета и на позиции "1" нет цвета в массиве.
                        If vPos3 <> vPos22 And vPos5 <> vPos22 And f2.fAdvantage_prize(vPos11, vPos22, -1, 0) = False _
                         And f2.fAdvantage_prize(vPos12, vPos22, -1, 0) = False And f2.fAdvantage_prize(vPos21, vPos22, -1, 0) = False Then
                            vFlag = 0
                            If vFlag = 0 Then
                                If vPosFirst = vPos1_2 Then : vPos1_1 = vPos2_2 : vPos2_1 = vPos4 : vFlag = 1 : End If
                            End If
                            If vFlag = 0 Then
                                If vPosFirst = vPos2_2 Then : vPos1_1 = vPos1_2 : vPos2_1 = vPos4 : vFlag = 1 : End If
                            End If
                            If vFlag = 0 Then
                                If vPosFirst = vPos4 Then : vPos1_1 = vPos1_2 : vPos2_1 = vPos2_2 : vFlag = 1 : End If
                            End If
                            ' ****************      Ищем "6"    *************
                            If vFlag = 1 Then
                                For m = 0 To (vNumPozicProtivnik15 - 1)
                                    va_1 = vPozicProtivnik15(m, 0)
                                    ' Only opponent rows m whose key equals vColor, the key of the
                                    ' opponent row k, are used, exactly as in the player branch.
                                    If va_1 = vColor Then
                                        ' вокруг позиции "1" найденного цвета нет "2" и "3"
                                        vPosBest = vPozicProtivnik15(m, 0) : vPos11 = vPozicProtivnik15(m, 1) : vPos12 = vPozicProtivnik15(m, 2)
                                        vPos21 = vPozicProtivnik15(m, 6) : vPos22 = vPozicProtivnik15(m, 7) : va_3 = vPozicProtivnik15(m, 3)
                                        If f2.fAdvantage_prize(vPos21, -1, -1, 0) = False And f2.fAdvantage_prize(vPos22, -1, -1, 0) = False Then
                                            For b = 0 To (vNumPozicProtivnik15 - 1)
                                                va_1 = vPozicProtivnik15(b, 0)
                                                If va_1 = vPos11 Or va_1 = vPos12 Then
                                                    vColor2 = vPozicProtivnik15(b, 0) : vPos1_3 = vPozicProtivnik15(b, 1) : vPos2_3 = vPozicProtivnik15(b, 2)
                                                    vPos21 = vPozicProtivnik15(b, 6) : vPos22 = vPozicProtivnik15(b, 7) : va_4 = vPozicProtivnik15(b, 3)
                                                    If va_4 <> va_3 And f2.fAdvantage_prize(vPos21, -1, -1, 0) = False And f2.fAdvantage_prize(vPos22, -1, -1, 0) = False Then
                                                        vFlag1 = 0
                                                        If vFlag1 = 0 Then
                                                            If va_1 = vPos11 Then : vColorP11 = vPos12 : vFlag1 = 1 : End If
                                                        End If
                                                        If vFlag1 = 0 Then
                                                            If va_1 = vPos12 Then : vColorP11 = vPos11 : vFlag1 = 1 : End If
                                                        End If
                                                        If vFlag1 = 1 Then
                                                            ' вокруг найденного цвета нет цвета в массивах
                                                            If f2.fAdvantage_prize(vColorP11, -1, -1, 0) = False Then
                                                                vFlag2 = 0
                                                                If vFlag2 = 0 Then
                                                                    ' если второй цвет "1" в массиве, то ставить на втором шаге его аналог.
                                                                    If vPos1_1 = vPos1_3 Then : vColorP11 = vPos2_3 : vPos3_1 = vPos2_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 0 Then
                                                                    If vPos1_1 = vPos2_3 Then : vColorP11 = vPos1_3 : vPos3_1 = vPos2_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 0 Then
                                                                    If vPos2_1 = vPos1_3 Then : vColorP11 = vPos2_3 : vPos3_1 = vPos1_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 0 Then
                                                                    ' Same shared-position search as in the player
                                                                    ' branch: vColorP11 ends as the unshared row-b
                                                                    ' position and vPos3_1 as the unshared row-j one.
                                                                    If vPos2_1 = vPos2_3 Then : vColorP11 = vPos1_3 : vPos3_1 = vPos1_1 : vFlag2 = 1 : End If
                                                                End If
                                                                If vFlag2 = 1 Then
                                                                    ' проверяем условия по приоритету хода и отсутствия цветов в массивах вокруг найденных цветов №1 и №2
                                                                    If f2.fCourseIsResolved_2(vPosFirst, n) = True And f2.fAdvantage_prize(vColorP11, -1, -1, 0) = False _
                                                                    And f2.fAdvantage_prize(vPos3_1, -1, -1, 0) = False Then
                                                                        ' The opponent-side result is written to vPozicIgrok
                                                                        ' too, the same field the player branch sets.
                                                                        vPozicIgrok = vPosFirst : vFlag3 = 1 : Exit Sub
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
                        End If
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Scans the player's 15-table for rows whose columns 1, 2, 6 and 7 all pass
    ''' fNotToLoseAdvantage. For each, it scans the opponent 24-table for rows with the same key.
    ''' When Igrok is "+", the first accepted key is taken at once. When Igrok is "0", the accepted
    ''' key with the most Protivnik symbols within radius 2 is kept and applied after the loops. For
    ''' any other Igrok value, nothing is set.
    ''' </summary>
    Private Sub f2Igrok_3Protivnik()
        ' vPosAdvantage = -1 marks "nothing found"; the final >= 0 test treats any non-negative
        ' position as a result. vMaxAmount starts at 0 and the comparison is >=, so a candidate
        ' with zero symbols is still recorded and later ties replace earlier ones. Example: counts
        ' 3, 5, 5 at positions 7, 9, 4 in loop order end with 4.
        Dim vPosAdvantage, vMaxAmount, vAmount As Integer : vMaxAmount = 0 : vAmount = 0 : vPosAdvantage = -1
        Dim vPosAdvantageP, vPosFirst As Integer
        Dim vPosNext1, vPosNext2, vPosNext3, vPosNext4, vPosN_5, vPosN_6, vPosN_7, vPosN_8, vPosN_9 As Integer
        ' после выполнения события без преимущества - ставим на последний вколоток с максимумом символов соперника на расстоянии 2
        ' и с проверкой приоритета обоих игроков. Если последнему не хватает одно хода, чтобы выполнить условия ПА, то ПА есть у П.
        ' <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<               >>>>>>>>>      >>>>
        For i = 0 To (vNumPozicIgrok15 - 1) : vPosFirst = vPozicIgrok15(i, 0) : vPosNext1 = vPozicIgrok15(i, 1) : vPosNext2 = vPozicIgrok15(i, 2)
            ' vPosN_8, column 3 of the player row, survives for the fPosRoundPos test. vPosN_6 and
            ' vPosN_7 hold columns 6 and 7 only for the check below; they are overwritten from the
            ' opponent row before fPosRoundPos uses them.
            vPosN_6 = vPozicIgrok15(i, 6) : vPosN_7 = vPozicIgrok15(i, 7) : vPosN_8 = vPozicIgrok15(i, 3)
            If f2.fNotToLoseAdvantage(vPosNext1, -1, -1, 0) = True And f2.fNotToLoseAdvantage(vPosNext2, -1, -1, 0) = True And f2.fNotToLoseAdvantage(vPosN_6, -1, -1, 0) = True And f2.fNotToLoseAdvantage(vPosN_7, -1, -1, 0) = True Then
                ' вокруг квадранта нет перворазрядных позиций соперника
                For k = 0 To (vNumPozicProtivnik24 - 1)
                    ' Each scanned opponent key is written into the shared myGlobalData.vPos1_1.
                    ' After this routine it holds either the matched key, on Exit Sub, or the last
                    ' key examined.
                    myGlobalData.vPos1_1 = vPozicProtivnik24(k, 0)
                    If myGlobalData.vPos1_1 = vPosFirst Then
                        vPosNext3 = vPozicProtivnik24(k, 1) : vPosNext4 = vPozicProtivnik24(k, 4) : vPosN_5 = vPozicProtivnik24(k, 5)
                        vPosN_6 = vPozicProtivnik24(k, 2) : vPosN_7 = vPozicProtivnik24(k, 3) : vPosN_9 = vPozicProtivnik24(k, 0)
                        ' The parentheses matter because VB And binds tighter than Or. Column 2 or
                        ' column 3 of the opponent row must pass fPosRoundPos against vPosFirst,
                        ' and column 3 of the player row must always pass.
                        If (f2.fPosRoundPos(vPosN_6, vPosFirst) = True Or f2.fPosRoundPos(vPosN_7, vPosFirst) = True) And f2.fPosRoundPos(vPosN_8, vPosFirst) = True Then
                            ' позиция, вокруг которой нет зон игрока и соперника, противоположных друг другу на расстоянии 2.
                            If Igrok = "+" Then
                                ' если проверяет П, то ставит на лучшую позицию, если таковая есть на этот ход.
                                vPozicIgrok = vPosFirst : vFlag3 = 1 : Exit Sub
                            Else
                                ' A key that appears in several accepted opponent rows is counted
                                ' again for each of them and competes with itself.
                                vAmount = f2.fCountSymbolsInRadius(vPosFirst, 2, Protivnik)
                                If vAmount >= vMaxAmount Then : vMaxAmount = vAmount : vPosAdvantage = vPosFirst
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next
        ' If Igrok is "+", a match has already exited the routine, so this line only serves Igrok
        ' = "0". With no candidate, vPozicIgrok and vFlag3 keep whatever they held before.
        If vPosAdvantage >= 0 And Igrok = "0" Then : vPozicIgrok = vPosAdvantage : vFlag3 = 1 : Else : End If
    End Sub
    ''' <summary>
    ''' For each row of the player's 24-table whose four tested positions pass fNotToLoseAdvantage
    ''' against column 2, up to three rules choose between the key (column 0) and column 1. Every
    ''' accepted move also needs fCourseIsResolved on the chosen position plus fNotToLoseAdvantage
    ''' on the other one. The first rule accepted in the first qualifying row ends the routine;
    ''' otherwise the shared fields stay as they were.
    ''' </summary>
    Private Sub f3_Advantage_prize_2()
        Dim vMaxSymbProtivnik_D3, vMaxSymbProtivnik_D2, vMaxSymbIgrok_D3, vMaxSymbIgrok_D2 As Integer
        Dim vMaxSymbIgrok_D3_1, vMaxSymbIgrok_D2_1, vPosNext1, vPosNext2, vPosNext3, vPosNext4, vPosN_5, vPosN_6, vPosN_7, vPos2_1, vPosFirst As Integer
        ' ********************************************************************************************************************************************************
        '   отбираем позицию игрока, где у игрока на расстоянии 2 символов больше, чем у соперника на расстоянии 3 и на вколотки на расстоянии 2 вокруг.
        For i = 0 To (vNumPozicIgrok24 - 1)
            vPosNext1 = vPozicIgrok24(i, 1) : vPosNext2 = vPozicIgrok24(i, 4)
            ' Columns used: 1 is vPosNext1, 4 is vPosNext2, 5 is vPosN_5 and 2 is vPos2_1, the
            ' position every check below is made against.
            vPosN_5 = vPozicIgrok24(i, 5) : vPos2_1 = vPozicIgrok24(i, 2) : vPosN_7 = vPozicIgrok24(i, 3) : vPosFirst = vPozicIgrok24(i, 0)
            ' The last argument is 1 for the checks on columns 4 and 5 and 2 for the checks on
            ' columns 0 and 1; the later per-rule checks on vPosFirst and vPosNext1 also pass 2.
            If f2.fNotToLoseAdvantage(vPosNext2, vPos2_1, -1, 1) = True And f2.fNotToLoseAdvantage(vPosN_5, vPos2_1, -1, 1) = True And f2.fNotToLoseAdvantage(vPosFirst, vPos2_1, -1, 2) = True _
            And f2.fNotToLoseAdvantage(vPosNext1, vPos2_1, -1, 2) = True Then
                ' Both Protivnik counts use radius 3, around vPosNext1 and around vPosFirst. Both
                ' Igrok counts use radius 2, around the same two positions.
                vMaxSymbProtivnik_D3 = f2.fCountSymbolsInRadius(vPosNext1, 3, Protivnik) : vMaxSymbProtivnik_D2 = f2.fCountSymbolsInRadius(vPosFirst, 3, Protivnik)
                vMaxSymbIgrok_D3_1 = f2.fCountSymbolsInRadius(vPosNext1, 2, Igrok) : vMaxSymbIgrok_D2_1 = f2.fCountSymbolsInRadius(vPosFirst, 2, Igrok)
                ' выбираем из вариантов
                ' 1) максимум символов №1-го игрока не менее чем у №2-го и при условии приоритета №1
                If vMaxSymbIgrok_D3_1 >= 4 Then
                    If f2.fCourseIsResolved(vPosNext1, 2) = True And f2.fNotToLoseAdvantage(vPosFirst, vPos2_1, -1, 2) = True Then
                        vPozicIgrok = vPosNext1 : vFlag3 = 1 : Exit Sub
                    End If
                End If
                ' 2) максимум символов №2-го, при условиии приоритета №1
                If vMaxSymbIgrok_D2_1 >= 4 Then
                    If f2.fCourseIsResolved(vPosFirst, 2) = True And f2.fNotToLoseAdvantage(vPosNext1, vPos2_1, -1, 2) = True Then
                        vPozicIgrok = vPosFirst : vFlag3 = 1 : Exit Sub
                    End If
                End If
                ' 3): №1 имеет больше максимума и приоритет №2. №2 имеет приоритет №1
                If vMaxSymbProtivnik_D3 > vMaxSymbProtivnik_D2 Then
                    If f2.fCourseIsResolved(vPosFirst, 2) = True And f2.fNotToLoseAdvantage(vPosNext1, vPos2_1, -1, 2) = True Then
                        vPozicIgrok = vPosFirst : vFlag3 = 1 : Exit Sub
                    End If
                Else
                    ' If the side picked by rule 3 fails its checks, the other side is not tried
                    ' for this row, and the loop moves on to the next row.
                    If f2.fCourseIsResolved(vPosNext1, 2) = True And f2.fNotToLoseAdvantage(vPosFirst, vPos2_1, -1, 2) = True Then
                        vPozicIgrok = vPosNext1 : vFlag3 = 1 : Exit Sub
                    End If
                End If
            End If
        Next
    End Sub

End Class
