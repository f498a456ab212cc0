' Scans row tables in myGlobalData (vPozicIgrokNN and vPozicProtivnikNN, each with a vNumPozic...
' row count), matches rows of one table against the cells of another table's row through column 0,
' and passes the cells that clear f2 checks to fMass3_Mass26. Every procedure has an Igrok pass,
' using fAdvantage_loss or fNotToLoseAdvantage and 2 as the fourth argument, then a mirrored
' Protivnik pass, using fAdvantage_prize_4Z or fAdvantage_prize and 1. None of the procedures
' calls another, and each needs its tables filled beforehand. fF3Z_3_2 leaves vCountS and vPos2_1
' holding values from its last loop iteration, and fF1_4Z_3_2 does the same with vPos2_1 and
' vPos3_1.
Partial Public Class myPriv1

    ''' <summary>
    ''' For each 27 row it takes the three cells in columns 0 to 2 and works in two stages. First,
    ''' at least one 24 row sitting on one of those cells must pass its checks. Then each 15 row on
    ''' another of those cells whose columns 3 to 5 avoid the 27 row's columns 3 and 4 yields up to
    ''' two fMass3_Mass26 calls, with third argument 5 and that 15 row's cell as fifth argument.
    ''' </summary>
    Private Sub fF3Z_3_2()
        'Условие разрешения
        ' Если на поле есть фишки, поймав которые можно захватить вражескую фишку.
        Dim L As Integer = 0
        Dim i3 As Integer, e1 As Integer, i4 As Integer, e2 As Integer, k1 As Integer, k2 As Integer
        Dim b As Integer
        Dim v As Integer
        Dim pos1 As Integer

        ' vNumPozicIgrok27 is the number of used rows; a count of zero skips this half entirely.
        For L = 0 To myGlobalData.vNumPozicIgrok27 - 1
            'Клетка где стоит наша фишка
            i3 = myGlobalData.vPozicIgrok27(L, 0)
            e1 = myGlobalData.vPozicIgrok27(L, 1)
            k1 = myGlobalData.vPozicIgrok27(L, 2)
            'Определяем клетки с нашими фишками, которые перекрываются, кроме тех,
            'на которых стоят фишки типа 27, то есть из уже сданных комбинаций
            myGlobalData.vCountS = 0 'Счетчик
            ' vCountS and vPos2_1 are shared fields, reset for every 27 row so that a match found
            ' for one row does not open the second stage for the next.
            myGlobalData.vPos2_1 = -1

            For v = 0 To myGlobalData.vNumPozicIgrok24 - 1 'Поиск перекрывающихся нашим проходом фишек
                pos1 = myGlobalData.vPozicIgrok24(v, 0)
                'Условие, что перекрывается и не является фишками прохода
                If pos1 = i3 Or pos1 = e1 Or pos1 = k1 Then
                    i4 = myGlobalData.vPozicIgrok24(v, 4)
                    e2 = myGlobalData.vPozicIgrok24(v, 5)
                    k2 = myGlobalData.vPozicIgrok24(v, 2)
                    b = myGlobalData.vPozicIgrok24(v, 1)
                    ' VB And and Or do not short-circuit, so every f2.fAdvantage_loss call here
                    ' runs even after one returns True. Not a = b parses as Not (a = b), that is a
                    ' <> b. Example: with a 27 row of (10, 11, 12, 40, 41), a 24 row on cell 11
                    ' whose column 2 is 40 is rejected because 40 equals the 27 row's column 3;
                    ' with column 2 = 55 and all four checks False it counts.
                    If Not f2.fAdvantage_loss(i4) And Not f2.fAdvantage_loss(e2) And Not f2.fAdvantage_loss(pos1) And Not f2.fAdvantage_loss(b) And
                            Not myGlobalData.vPozicIgrok27(L, 3) = myGlobalData.vPozicIgrok24(v, 2) And Not myGlobalData.vPozicIgrok27(L, 4) = myGlobalData.vPozicIgrok24(v, 2) Then
                        myGlobalData.vCountS = myGlobalData.vCountS + 1
                        ' Only the last qualifying cell is kept, so when several 24 rows qualify
                        ' only that last one is excluded in the second stage.
                        myGlobalData.vPos2_1 = pos1
                    End If
                End If
            Next v

            ' Nonzero means at least one 24 row qualified; only then are the 15 rows scanned.
            If myGlobalData.vCountS <> 0 Then    'Если первая клетка в PozicIgrok24

                For v = 0 To myGlobalData.vNumPozicIgrok15 - 1  'Поиск всех перекрывающихся нашим проходом
                    'Вторая клетка не должна быть равна первой
                    If Not myGlobalData.vPozicIgrok15(v, 0) = myGlobalData.vPos2_1 Then
                        pos1 = myGlobalData.vPozicIgrok15(v, 0)
                        'Условие, что перекрывается и не является фишками прохода
                        If pos1 = i3 Or pos1 = e1 Or pos1 = k1 Then
                            'Те же три клетки, но данные из вражеского расчерка
                            'И условие, что второй ход не приводит к захвату нашей фишки
                            If Not myGlobalData.vPozicIgrok27(L, 3) = myGlobalData.vPozicIgrok15(v, 3) And Not myGlobalData.vPozicIgrok27(L, 4) = myGlobalData.vPozicIgrok15(v, 3) And
                                    Not myGlobalData.vPozicIgrok27(L, 3) = myGlobalData.vPozicIgrok15(v, 4) And Not myGlobalData.vPozicIgrok27(L, 4) = myGlobalData.vPozicIgrok15(v, 4) And
                                    Not myGlobalData.vPozicIgrok27(L, 3) = myGlobalData.vPozicIgrok15(v, 5) And Not myGlobalData.vPozicIgrok27(L, 4) = myGlobalData.vPozicIgrok15(v, 5) Then
                                ' This increment cannot change the gate above, which has already
                                ' been passed for this row; the counter is reset at the next 27
                                ' row.
                                myGlobalData.vCountS = myGlobalData.vCountS + 1 'Счетчик
                                i4 = myGlobalData.vPozicIgrok15(v, 1)
                                e2 = myGlobalData.vPozicIgrok15(v, 2)
                                'Клетка 2 и 3, берем из того расчерка
                                If Not f2.fAdvantage_loss(i4) Then
                                    fMass3_Mass26(e2, -1, 5, 2, pos1, -1, -1, -1)
                                End If
                                If Not f2.fAdvantage_loss(e2) Then
                                    fMass3_Mass26(i4, -1, 5, 2, pos1, -1, -1, -1)
                                End If
                            End If
                        End If
                    End If
                Next v
            End If
        Next L

        ' Mirror of the loop above on the Protivnik tables, differing only in the check,
        ' f2.fAdvantage_prize_4Z, and in passing 1 instead of 2 to fMass3_Mass26.
        For L = 0 To myGlobalData.vNumPozicProtivnik27 - 1
            'Клетка где стоит вражеская фишка
            i3 = myGlobalData.vPozicProtivnik27(L, 0)
            e1 = myGlobalData.vPozicProtivnik27(L, 1)
            k1 = myGlobalData.vPozicProtivnik27(L, 2)
            myGlobalData.vCountS = 0 'Счетчик
            myGlobalData.vPos2_1 = -1
            'Определяем клетки с вражескими фишками, которые перекрываются, кроме тех,
            'на которых стоят фишки типа 27, то есть из уже сданных комбинаций
            For v = 0 To myGlobalData.vNumPozicProtivnik24 - 1 'Поиск перекрывающихся
                pos1 = myGlobalData.vPozicProtivnik24(v, 0)
                If pos1 = i3 Or pos1 = e1 Or pos1 = k1 Then
                    i4 = myGlobalData.vPozicProtivnik24(v, 4)
                    e2 = myGlobalData.vPozicProtivnik24(v, 5)
                    k2 = myGlobalData.vPozicProtivnik24(v, 2)
                    b = myGlobalData.vPozicProtivnik24(v, 1)
                    'Условие, что перекрывается и не является фишками прохода
                    If Not f2.fAdvantage_prize_4Z(i4) And Not f2.fAdvantage_prize_4Z(e2) And Not f2.fAdvantage_prize_4Z(pos1) And
                            Not f2.fAdvantage_prize_4Z(b) And Not myGlobalData.vPozicProtivnik27(L, 3) = myGlobalData.vPozicProtivnik24(v, 2) And
                            Not myGlobalData.vPozicProtivnik27(L, 4) = myGlobalData.vPozicProtivnik24(v, 2) Then
                        myGlobalData.vCountS = myGlobalData.vCountS + 1
                        myGlobalData.vPos2_1 = pos1
                    End If
                End If
            Next v

            If myGlobalData.vCountS <> 0 Then    'Если первая клетка в PozicProtivnik24

                For v = 0 To myGlobalData.vNumPozicProtivnik15 - 1  'Поиск всех перекрывающихся
                    'Вторая клетка не должна быть равна первой
                    If Not myGlobalData.vPozicProtivnik15(v, 0) = myGlobalData.vPos2_1 Then
                        pos1 = myGlobalData.vPozicProtivnik15(v, 0)
                        'Условие, что перекрывается и не является фишками прохода
                        If pos1 = i3 Or pos1 = e1 Or pos1 = k1 Then
                            'Те же три клетки, но данные из своего расчерка
                            'И условие, что второй ход не приводит к захвату вражеской фишки
                            If Not myGlobalData.vPozicProtivnik27(L, 3) = myGlobalData.vPozicProtivnik15(v, 3) And
                                    Not myGlobalData.vPozicProtivnik27(L, 4) = myGlobalData.vPozicProtivnik15(v, 3) And
                                    Not myGlobalData.vPozicProtivnik27(L, 3) = myGlobalData.vPozicProtivnik15(v, 4) And
                                    Not myGlobalData.vPozicProtivnik27(L, 4) = myGlobalData.vPozicProtivnik15(v, 4) And
                                    Not myGlobalData.vPozicProtivnik27(L, 3) = myGlobalData.vPozicProtivnik15(v, 5) And
                                    Not myGlobalData.vPozicProtivnik27(L, 4) = myGlobalData.vPozicProtivnik15(v, 5) Then
                                myGlobalData.vCountS = myGlobalData.vCountS + 1 'Счетчик
                                i4 = myGlobalData.vPozicProtivnik15(v, 1)
                                e2 = myGlobalData.vPozicProtivnik15(v, 2)
                                'Клетка 2 и 3 , берем из того расчерка
                                If Not f2.fAdvantage_prize_4Z(i4) Then
                                    fMass3_Mass26(e2, -1, 5, 1, pos1, -1, -1, -1)
                                End If
                                If Not f2.fAdvantage_prize_4Z(e2) Then
                                    fMass3_Mass26(i4, -1, 5, 1, pos1, -1, -1, -1)
                                End If
                            End If
                        End If
                    End If
                Next v
            End If
        Next L
    End Sub

    ''' <summary>
    ''' Works over four cells of each 13 row (columns 0, 3, 4 and 5) and needs three distinct ones
    ''' among them: one from a 20 row, a different one from a 24 row, and a third from a 15 row that
    ''' differs from both. For each such chain that passes its checks, the 15 row's columns 1 and 2
    ''' both go to fMass3_Mass26 with third argument 10 and the two earlier cells as fifth and sixth
    ''' arguments. The loops nest four deep, so work can reach the product of the four table sizes.
    ''' </summary>
    Private Sub fF1_4Z_3_2()
        Dim L As Integer = 0
        Dim b1 As Integer, i4 As Integer, e2 As Integer, k2 As Integer, b4 As Integer, v1 As Integer, b2 As Integer, i3 As Integer, k1 As Integer, b5 As Integer, b3 As Integer, v As Integer, pos1 As Integer
        Dim b00 As Integer, pos01 As Integer, countS0 As Integer
        Dim pos2_10 As Integer, pos3_10 As Integer, v0 As Integer
        Dim t As Integer, v00 As Integer, i5 As Integer, e5 As Integer
        For L = 0 To myGlobalData.vNumPozicIgrok13 - 1 ' Определяем наши клетки
            b1 = myGlobalData.vPozicIgrok13(L, 0) 'точка первая
            i4 = myGlobalData.vPozicIgrok13(L, 3) 'точка вторая
            e2 = myGlobalData.vPozicIgrok13(L, 4) 'точка третья
            k2 = myGlobalData.vPozicIgrok13(L, 5) 'точка четвертая
            b4 = myGlobalData.vPozicIgrok13(L, 8)
            v1 = myGlobalData.vPozicIgrok13(L, 9)
            ' All six cells, columns 8 and 9 included, must clear fAdvantage_loss before any 20
            ' row is scanned; b4 and v1 are reused further down, but only after this check has
            ' been made.
            If Not f2.fAdvantage_loss(b1) And Not f2.fAdvantage_loss(i4) And Not f2.fAdvantage_loss(e2) And Not f2.fAdvantage_loss(k2) And Not f2.fAdvantage_loss(b4) And Not f2.fAdvantage_loss(v1) Then
                ' vPos2_1 is reset to -1 at the top of every 20 row, so it holds a cell only while
                ' the nested loops for a matching row run.
                For v = 0 To myGlobalData.vNumPozicIgrok20 - 1 'Определяем клетки с нашими фишками, которые перекрываются, кроме тех,
                    'на которых стоят фишки типа 26
                    myGlobalData.vPos2_1 = -1
                    'Клетка в противника c нашей фишкой
                    b2 = myGlobalData.vPozicIgrok20(v, 0)
                    ' b2 must be one of the 13 row's four cells; a Select Case with a comma list
                    ' matches any of them.
                    Select Case b2
                        Case b1, i4, e2, k2
                            b5 = myGlobalData.vPozicIgrok20(v, 1)
                            If Not f2.fAdvantage_loss(b5) Then
                                myGlobalData.vPos2_1 = b2
                                For t = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                    ' b2 is reused for the 24 row's cell. The outer Select Case
                                    ' has already been evaluated, and vPos2_1 still holds the 20
                                    ' row's cell.
                                    b2 = myGlobalData.vPozicIgrok24(t, 0)
                                    If Not b2 = myGlobalData.vPos2_1 Then
                                        i3 = b2
                                        Select Case i3
                                            Case b1, i4, e2, k2
                                                k1 = myGlobalData.vPozicIgrok24(t, 1)
                                                b5 = myGlobalData.vPozicIgrok24(t, 4)
                                                b3 = myGlobalData.vPozicIgrok24(t, 5)
                                                ' v1 is reassigned from column 2 of this 24 row
                                                ' before the check below reads it, so neither the 13
                                                ' row's column 9 nor the value left by the innermost
                                                ' loop reaches that check.
                                                v1 = myGlobalData.vPozicIgrok24(t, 2)
                                                ' Unlike the negated checks elsewhere,
                                                ' fNotToLoseAdvantage must return True for all three
                                                ' cells, each tested with this row's column 2 as the
                                                ' second argument.
                                                If f2.fNotToLoseAdvantage(k1, v1, -1, 0) And f2.fNotToLoseAdvantage(b5, v1, -1, 0) And f2.fNotToLoseAdvantage(b3, v1, -1, 0) Then
                                                    myGlobalData.vPos3_1 = b2
                                                    For v00 = 0 To myGlobalData.vNumPozicIgrok15 - 1 'Поиск перекрывающихся нашим проходом фишек
                                                        ' Excluding both stored cells makes the 20, 24 and
                                                        ' 15 cells three different members of the 13 row's
                                                        ' four.
                                                        If Not myGlobalData.vPozicIgrok15(v00, 0) = myGlobalData.vPos2_1 And Not myGlobalData.vPozicIgrok15(v00, 0) = myGlobalData.vPos3_1 Then
                                                            pos1 = myGlobalData.vPozicIgrok15(v00, 0)
                                                            Select Case pos1
                                                                Case b1, i4, e2, k2
                                                                    i5 = myGlobalData.vPozicIgrok15(v00, 1)
                                                                    e5 = myGlobalData.vPozicIgrok15(v00, 2)
                                                                    b4 = myGlobalData.vPozicIgrok15(v00, 6)
                                                                    v1 = myGlobalData.vPozicIgrok15(v00, 7)
                                                                    If f2.fNotToLoseAdvantage(i5, -1, -1, 0) And f2.fNotToLoseAdvantage(e5, -1, -1, 0) And f2.fNotToLoseAdvantage(b4, -1, -1, 0) And f2.fNotToLoseAdvantage(v1, -1, -1, 0) Then
                                                                        ' Once all four checks pass, both cells go out, with
                                                                        ' no cross-pairing as in fF3Z_3_2. Each qualifying
                                                                        ' 20/24/15 combination issues its own pair of calls,
                                                                        ' so the same cell can be passed several times.
                                                                        ' Example: for 13 row cells 5, 6, 7 and 8, a 20 row
                                                                        ' on 5, a 24 row on 6 and a 15 row on 7 with columns
                                                                        ' 1 and 2 = 30 and 31 give calls for 30 and 31 with
                                                                        ' 5 and 6 as fifth and sixth arguments.
                                                                        fMass3_Mass26(i5, -1, 10, 2, myGlobalData.vPos2_1, myGlobalData.vPos3_1, -1, -1)
                                                                        fMass3_Mass26(e5, -1, 10, 2, myGlobalData.vPos2_1, myGlobalData.vPos3_1, -1, -1) 'Клетка 2, 3
                                                                    End If
                                                            End Select
                                                        End If
                                                    Next v00 'Конец поиска перекрывающихся нашим проходом
                                                End If
                                        End Select
                                    End If
                                Next t
                            End If
                    End Select
                Next v
            End If
        Next L 'Конец поиска наших координат 4Z

        ' The Protivnik half reads only columns 0, 3, 4 and 5 of the 13 row and, unlike the Igrok
        ' half, makes no up-front check on them; all filtering uses Not f2.fAdvantage_prize_4Z.
        For L = 0 To myGlobalData.vNumPozicProtivnik13 - 1
            b00 = myGlobalData.vPozicProtivnik13(L, 0)
            pos01 = myGlobalData.vPozicProtivnik13(L, 3) 'точка вторая
            k1 = myGlobalData.vPozicProtivnik13(L, 4) 'точка третья
            b4 = myGlobalData.vPozicProtivnik13(L, 5) 'точка четвертая
            For v0 = 0 To myGlobalData.vNumPozicProtivnik20 - 1 'Определяем клетки с вражескими 4Z фишками, которые перекрываются
                myGlobalData.vPos2_1 = -1
                b2 = myGlobalData.vPozicProtivnik20(v0, 0)
                Select Case b2
                    Case b00, pos01, k1, b4
                        v1 = myGlobalData.vPozicProtivnik20(v0, 1)
                        ' Only column 1 of the 20 row is checked at this level.
                        If Not f2.fAdvantage_prize_4Z(v1) Then
                            myGlobalData.vPos2_1 = b2
                            For t = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                b2 = myGlobalData.vPozicProtivnik24(t, 0)
                                If Not b2 = myGlobalData.vPos2_1 Then
                                    i3 = b2
                                    Select Case i3
                                        Case b00, pos01, k1, b4
                                            k2 = myGlobalData.vPozicProtivnik24(t, 1)
                                            i4 = myGlobalData.vPozicProtivnik24(t, 4)
                                            e2 = myGlobalData.vPozicProtivnik24(t, 5)
                                            b5 = myGlobalData.vPozicProtivnik24(t, 2)
                                            ' All three cells must return False from
                                            ' fAdvantage_prize_4Z; the 24 row's cell then becomes
                                            ' vPos3_1.
                                            If Not f2.fAdvantage_prize_4Z(k2) And Not f2.fAdvantage_prize_4Z(i4) And Not f2.fAdvantage_prize_4Z(e2) Then
                                                myGlobalData.vPos3_1 = b2
                                                ' b3 serves here as the row index into the
                                                ' Protivnik15 table, and countS0, v, pos1, pos2_10
                                                ' and pos3_10 hold that row's cells.
                                                For b3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                    If Not myGlobalData.vPozicProtivnik15(b3, 0) = myGlobalData.vPos2_1 And Not myGlobalData.vPozicProtivnik15(b3, 0) = myGlobalData.vPos3_1 Then
                                                        countS0 = myGlobalData.vPozicProtivnik15(b3, 0)
                                                        Select Case countS0
                                                            Case b00, pos01, k1, b4
                                                                v = myGlobalData.vPozicProtivnik15(b3, 1)
                                                                pos1 = myGlobalData.vPozicProtivnik15(b3, 2)
                                                                pos2_10 = myGlobalData.vPozicProtivnik15(b3, 6)
                                                                pos3_10 = myGlobalData.vPozicProtivnik15(b3, 7)
                                                                'Клетка 2 и 3 , берем из того расчерка
                                                                If Not f2.fAdvantage_prize_4Z(v) And Not f2.fAdvantage_prize_4Z(pos1) And Not f2.fAdvantage_prize_4Z(pos2_10) And Not f2.fAdvantage_prize_4Z(pos3_10) Then
                                                                    ' As in the Igrok half, both cells are passed
                                                                    ' together, with 1 as the side argument and the 20
                                                                    ' and 24 cells as fifth and sixth arguments.
                                                                    fMass3_Mass26(v, -1, 10, 1, myGlobalData.vPos2_1, myGlobalData.vPos3_1, -1, -1)
                                                                    fMass3_Mass26(pos1, -1, 10, 1, myGlobalData.vPos2_1, myGlobalData.vPos3_1, -1, -1)
                                                                End If
                                                        End Select
                                                    End If
                                                Next b3
                                            End If
                                    End Select
                                End If
                            Next t
                        End If
                End Select
            Next v0
        Next L

    End Sub

    ''' <summary>
    ''' For each 29 row cell that passes its check, finds every 15 row that starts on that same
    ''' cell. If that row's columns 1, 2, 6 and 7 all pass, it passes columns 1 and 2 to
    ''' fMass3_Mass26 with third argument 5 and -1 for every extra cell.
    ''' </summary>
    Private Sub fFContinuationOfPlugs_2()
        Dim L As Integer = 0
        Dim i As Integer, k As Integer, b As Integer, a1 As Integer, i1 As Integer, i2 As Integer, e2 As Integer, b1 As Integer

        For L = 0 To myGlobalData.vNumPozicIgrok29 - 1
            b1 = myGlobalData.vPozicIgrok29(L, 0) 'точка понаты
            ' Igrok checks here require fNotToLoseAdvantage to return True, with -1, -1 and 0 as
            ' the remaining arguments.
            If f2.fNotToLoseAdvantage(b1, -1, -1, 0) Then
                For k = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    a1 = myGlobalData.vPozicIgrok15(k, 0)
                    ' A 29 cell can match several 15 rows, and each one yields its own pair of
                    ' calls; a cell with no 15 row yields none.
                    If a1 = b1 Then
                        i2 = myGlobalData.vPozicIgrok15(k, 0)
                        i = myGlobalData.vPozicIgrok15(k, 1)
                        i1 = myGlobalData.vPozicIgrok15(k, 2)
                        b = myGlobalData.vPozicIgrok15(k, 6) 'берем из расчерка 15
                        e2 = myGlobalData.vPozicIgrok15(k, 7) ' это 7-яч
                        ' When all four pass, both cells are passed together rather than
                        ' cross-paired.
                        If f2.fNotToLoseAdvantage(b, -1, -1, 0) And f2.fNotToLoseAdvantage(e2, -1, -1, 0) And f2.fNotToLoseAdvantage(i, -1, -1, 0) And f2.fNotToLoseAdvantage(i1, -1, -1, 0) Then
                            fMass3_Mass26(i, -1, 5, 2, -1, -1, -1, -1)
                            fMass3_Mass26(i1, -1, 5, 2, -1, -1, -1, -1)
                        End If
                    End If
                Next k
            End If
        Next L
        For L = 0 To myGlobalData.vNumPozicProtivnik29 - 1
            b1 = myGlobalData.vPozicProtivnik29(L, 0) 'точка понаты
            ' This Protivnik half uses f2.fAdvantage_prize with four arguments, not
            ' fAdvantage_prize_4Z as in the other Protivnik passes here, and requires it to return
            ' False.
            If Not f2.fAdvantage_prize(b1, -1, -1, 0) Then
                For k = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    a1 = myGlobalData.vPozicProtivnik15(k, 0)
                    If a1 = b1 Then
                        i2 = myGlobalData.vPozicProtivnik15(k, 0)
                        i = myGlobalData.vPozicProtivnik15(k, 1)
                        i1 = myGlobalData.vPozicProtivnik15(k, 2)
                        b = myGlobalData.vPozicProtivnik15(k, 6) 'берем из расчерка 15
                        e2 = myGlobalData.vPozicProtivnik15(k, 7) ' это 7-яч
                        If Not f2.fAdvantage_prize(b, -1, -1, 0) And Not f2.fAdvantage_prize(e2, -1, -1, 0) And Not f2.fAdvantage_prize(i, -1, -1, 0) And Not f2.fAdvantage_prize(i1, -1, -1, 0) Then
                            fMass3_Mass26(i, -1, 5, 1, -1, -1, -1, -1)
                            fMass3_Mass26(i1, -1, 5, 1, -1, -1, -1, -1)
                        End If
                    End If
                Next k
            End If
        Next L
    End Sub

    ''' <summary>
    ''' Runs each half only when Igrok, or Protivnik, equals the string "0". It walks every cell of
    ''' a vSizePole2 by vSizePole2 grid and skips cells for which f2.fCourseIsResolved_2 returns
    ''' True. For the rest it looks up the 15 and 27 rows that start on that cell and passes their
    ''' column 1 and 2 cells to fMass3_Mass26 with third argument 13, cross-paired so that each goes
    ''' only when its partner passes.
    ''' </summary>
    Private Sub fFCrossingOfClosedCagesOfDagger_2Zero()
        ' In VB.NET the As Integer applies to both si and sj.
        Dim si, sj As Integer, b As Integer, i As Integer, j As Integer, k As Integer, b1 As Integer
        Dim b2 As Integer, b3 As Integer, b4 As Integer, v As Integer
        ' The two halves are independent, so both run in one call when both fields equal "0".
        If Igrok = "0" Then
            For si = 0 To myGlobalData.vSizePole2 - 1
                For sj = 0 To myGlobalData.vSizePole2 - 1
                    ' Row-major cell index: with vSizePole2 = 10, si = 3 and sj = 4 give b = 34.
                    ' Every cell scans the full 15 and 27 lists, so cost grows with board area
                    ' times list length, and a row whose column 0 lies outside 0 to vSizePole2² -
                    ' 1 is never matched.
                    b = si * myGlobalData.vSizePole2 + sj
                    ' fCourseIsResolved_2 gets 1 in the Igrok half and 2 in the Protivnik half,
                    ' the reverse of the side codes passed to fMass3_Mass26.
                    If Not f2.fCourseIsResolved_2(b, 1) Then
                        For v = 0 To myGlobalData.vNumPozicIgrok15 - 1
                            b1 = myGlobalData.vPozicIgrok15(v, 0)
                            If b1 = b Then
                                b2 = myGlobalData.vPozicIgrok15(v, 1) 'точка первая
                                b3 = myGlobalData.vPozicIgrok15(v, 2) 'точка вторая
                                i = myGlobalData.vPozicIgrok15(v, 6) 'точки расчерка
                                j = myGlobalData.vPozicIgrok15(v, 7)
                                k = myGlobalData.vPozicIgrok15(v, 3) 'точка обеих фишек
                                ' Columns 6 and 7 must both pass before either cell is considered,
                                ' and column 3 is passed as the fifth argument.
                                If Not f2.fAdvantage_loss(i) And Not f2.fAdvantage_loss(j) Then
                                    If Not f2.fAdvantage_loss(b2) Then
                                        fMass3_Mass26(b3, -1, 13, 2, k, -1, -1, -1)
                                    End If
                                    If Not f2.fAdvantage_loss(b3) Then
                                        fMass3_Mass26(b2, -1, 13, 2, k, -1, -1, -1)
                                    End If
                                End If
                            End If
                        Next v

                        For v = 0 To myGlobalData.vNumPozicIgrok27 - 1
                            b1 = myGlobalData.vPozicIgrok27(v, 0)
                            If b1 = b Then
                                b4 = myGlobalData.vPozicIgrok27(v, 0) 'точка первая
                                b2 = myGlobalData.vPozicIgrok27(v, 1) 'точка первая
                                b3 = myGlobalData.vPozicIgrok27(v, 2) 'точка вторая
                                i = myGlobalData.vPozicIgrok27(v, 3) 'точки расчерка
                                j = myGlobalData.vPozicIgrok27(v, 4)
                                ' 27 rows get no test like the one on columns 6 and 7: only the
                                ' cross-paired check on columns 1 and 2 applies, and the fifth
                                ' argument is -1 instead of a cell.
                                If True Then
                                    If Not f2.fAdvantage_loss(b2) Then
                                        fMass3_Mass26(b3, -1, 13, 2, -1, -1, -1, -1)
                                    End If
                                    If Not f2.fAdvantage_loss(b3) Then
                                        fMass3_Mass26(b2, -1, 13, 2, -1, -1, -1, -1)
                                    End If
                                End If
                            End If
                        Next v

                    End If
                Next sj
            Next si
        End If


        ' The Protivnik half makes the same walk with fAdvantage_prize_4Z in place of
        ' fAdvantage_loss and 1 as the side argument.
        If Protivnik = "0" Then
            For si = 0 To myGlobalData.vSizePole2 - 1
                For sj = 0 To myGlobalData.vSizePole2 - 1
                    b = si * myGlobalData.vSizePole2 + sj
                    If Not f2.fCourseIsResolved_2(b, 2) Then
                        For v = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            b1 = myGlobalData.vPozicProtivnik15(v, 0)
                            If b1 = b Then
                                b2 = myGlobalData.vPozicProtivnik15(v, 1) 'точка первая
                                b3 = myGlobalData.vPozicProtivnik15(v, 2) 'точка вторая
                                i = myGlobalData.vPozicProtivnik15(v, 6) 'точки расчерка
                                j = myGlobalData.vPozicProtivnik15(v, 7)
                                k = myGlobalData.vPozicProtivnik15(v, 3) 'точка обеих фишек
                                If Not f2.fAdvantage_prize_4Z(i) And Not f2.fAdvantage_prize_4Z(j) Then
                                    If Not f2.fAdvantage_prize_4Z(b2) Then
                                        fMass3_Mass26(b3, -1, 13, 1, k, -1, -1, -1)
                                    End If
                                    If Not f2.fAdvantage_prize_4Z(b3) Then
                                        fMass3_Mass26(b2, -1, 13, 1, k, -1, -1, -1)
                                    End If
                                End If
                            End If
                        Next v

                        For v = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                            b1 = myGlobalData.vPozicProtivnik27(v, 0)
                            If b1 = b Then
                                b4 = myGlobalData.vPozicProtivnik27(v, 0) 'точка первая
                                b2 = myGlobalData.vPozicProtivnik27(v, 1) 'точка первая
                                b3 = myGlobalData.vPozicProtivnik27(v, 2) 'точка вторая
                                i = myGlobalData.vPozicProtivnik27(v, 3) 'точки расчерка
                                j = myGlobalData.vPozicProtivnik27(v, 4)
                                If True Then
                                    If Not f2.fAdvantage_prize_4Z(b2) Then
                                        fMass3_Mass26(b3, -1, 13, 1, -1, -1, -1, -1)
                                    End If
                                    If Not f2.fAdvantage_prize_4Z(b3) Then
                                        fMass3_Mass26(b2, -1, 13, 1, -1, -1, -1, -1)
                                    End If
                                End If
                            End If
                        Next v

                    End If
                Next sj
            Next si
        End If

    End Sub

End Class
