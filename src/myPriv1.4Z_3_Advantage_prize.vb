' Move-selection heuristics that scan the class's row tables vPozicIgrok20, vPozicIgrok24 and
' vPozicProtivnik24, whose columns are read as board positions, and pick one position for the
' player. Each method walks rows in index order and tests candidates through the f2 predicates. On
' the first candidate that passes, it writes that candidate to vPozicIgrok, sets vFlag3 to 1 and
' returns at once. If nothing passes, both fields stay as they were. The vNumPozic* counts bound
' every loop, so a count of zero makes a method do nothing.
Partial Public Class myPriv1


    ''' <summary>
    ''' Pairs each opponent row with each vPozicIgrok20 row that shares its column 0 position, and
    ''' takes that shared position once the player row's column 1 passes fNotToLoseAdvantage in mode
    ''' 0. Outer-then-inner loop order decides which pair wins when several qualify.
    ''' </summary>
    Private Sub f4Z_Overlapping()
        Dim i, j, x, x1, y1, x2, y2, x3, y3, vPosOveri As Integer

        ' Надо искать вокруг соперников фишки, которые в одну линию.
        ' Рассматриваем ситуацию в упор. Может вылезти за радиус 2. (Если вылезла за радиус 2 напрямую, то игнорируем это).

        For i = 0 To vNumPozicProtivnik24 - 1
            x1 = vPozicProtivnik24(i, 1)
            x2 = vPozicProtivnik24(i, 4)
            x3 = vPozicProtivnik24(i, 5)
            y1 = vPozicProtivnik24(i, 2)
            y2 = vPozicProtivnik24(i, 3)
            vPosOveri = vPozicProtivnik24(i, 0)

            For j = 0 To vNumPozicIgrok20 - 1
                ' vPos1_1 is not declared locally, so this overwrites a class field as scratch,
                ' and it keeps the last compared value after the method returns.
                vPos1_1 = vPozicIgrok20(j, 0)

                If vPos1_1 = vPosOveri Then
                    x = vPozicIgrok20(j, 1)

                    If f2.fNotToLoseAdvantage(x, -1, -1, 0) Then
                        vPozicIgrok = vPosOveri
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Same pairing as f4Z_Overlapping but against vPozicIgrok24. The check passes the player row's
    ''' column 2 (y4) as the second argument and uses mode 1.
    ''' </summary>
    Private Sub f3_Overlapping_3()
        Dim i, j, x As Integer

        Dim x1, y1, x2, y2, x3, y3, vPosOveri, vPosOveri2 As Integer
        Dim x4, y4, x5, y5, x6, y6 As Integer

        ' Надо искать вокруг соперников фишки, которые в одну линию.
        ' Рассматриваем ситуацию в упор. Может вылезти за радиус 2. (Если вылезла за радиус 2 напрямую, то игнорируем это).

        For i = 0 To vNumPozicProtivnik24 - 1
            x1 = vPozicProtivnik24(i, 1)
            x2 = vPozicProtivnik24(i, 4)
            x3 = vPozicProtivnik24(i, 5)
            y1 = vPozicProtivnik24(i, 2)
            y2 = vPozicProtivnik24(i, 3)
            vPosOveri = vPozicProtivnik24(i, 0)

            For j = 0 To vNumPozicIgrok24 - 1
                vPos1_1 = vPozicIgrok24(j, 0)

                If vPos1_1 = vPosOveri Then
                    x = vPozicIgrok24(j, 1)
                    x4 = vPozicIgrok24(j, 4)
                    x5 = vPozicIgrok24(j, 5)
                    y4 = vPozicIgrok24(j, 2)
                    y5 = vPozicIgrok24(j, 3)
                    vPosOveri2 = vPozicIgrok24(j, 0)

                    If f2.fNotToLoseAdvantage(x, y4, -1, 1) Then
                        vPozicIgrok = vPosOveri
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Pairs opponent and vPozicIgrok24 rows on column 0 as the other methods do, but only for
    ''' opponent rows that pass the Protivnik/column 6 gate. A row qualifies only when all three
    ''' player positions (columns 1, 4, 5) pass fNotToLoseAdvantage and none passes
    ''' fCheck_FineTuning_3_Protivnik.
    ''' </summary>
    Private Sub f3_Overlapping()
        Dim i, j, x As Integer

        Dim x1, y1, x2, y2, x3, y3, vPosOveri, vPosOveri2 As Integer
        Dim x4, y4, x5, y5, x6, y6 As Integer
        Dim vWrong, vWrong2 As Integer

        ' Надо искать вокруг соперников фишки, которые в одну линию.
        ' Рассматриваем ситуацию в упор. Может вылезти за радиус 2. (Если вылезла за радиус 2 напрямую, то игнорируем это).

        For i = 0 To vNumPozicProtivnik24 - 1
            x = vPozicProtivnik24(i, 1)
            x1 = vPozicProtivnik24(i, 4)
            x2 = vPozicProtivnik24(i, 5)
            y1 = vPozicProtivnik24(i, 2)
            y2 = vPozicProtivnik24(i, 3)
            vPosOveri = vPozicProtivnik24(i, 0)
            vPosOveri2 = vPozicProtivnik24(i, 6)

            ' And binds tighter than Or, so this reads Protivnik = "0" Or (Protivnik = "+" And
            ' vPosOveri2 = 0). When Protivnik is "0", column 6 is ignored.
            If Protivnik = "0" Or Protivnik = "+" And vPosOveri2 = 0 Then
                GoTo x11
            Else
                ' Jumping to x22, which sits just before Next, skips the player scan and moves on
                ' to the next opponent row.
                GoTo x22
            End If

x11:
            For j = 0 To vNumPozicIgrok24 - 1
                vPos1_1 = vPozicIgrok24(j, 0)

                If vPos1_1 = vPosOveri Then
                    x3 = vPozicIgrok24(j, 1)
                    x4 = vPozicIgrok24(j, 4)
                    x5 = vPozicIgrok24(j, 5)
                    y3 = vPozicIgrok24(j, 2)
                    y4 = vPozicIgrok24(j, 3)
                    y5 = vPozicIgrok24(j, 0)

                    ' VB's And does not short-circuit, so all six predicate calls run for every
                    ' matching row even after one has failed.
                    If f2.fNotToLoseAdvantage(x3, y3, -1, 1) And f2.fNotToLoseAdvantage(x4, y3, -1, 1) And f2.fNotToLoseAdvantage(x5, y3, -1, 1) And Not f2.fCheck_FineTuning_3_Protivnik(x3) And Not f2.fCheck_FineTuning_3_Protivnik(x4) And Not f2.fCheck_FineTuning_3_Protivnik(x5) Then
                        vPozicIgrok = vPosOveri
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
            Next

x22:

        Next
    End Sub

    ''' <summary>
    ''' Looks at each vPozicIgrok20 row whose column 1 position passes fNotToLoseAdvantage and does
    ''' not appear in column 4 or 5 of any opponent row. Such a row's column 0 position is taken
    ''' either when it lies around at least two of columns 3, 4 and 5, or when it lies around
    ''' exactly one or two of them and the sparse-neighbourhood test below also holds.
    ''' </summary>
    Private Sub f4Z_Advantage_prize()
        Dim i, j, x, x1, y1, x2, y2, x3, y3, x4, y4, vPosOveri, vPosOveri2, vPosOveri3, vPosOveri4 As Integer
        Dim vOk, vc1, vc2, vc3, vCount As Integer

        ' Рассматриваем ситуацию, когда есть серии фишек. Если наш игрок, стоит между нами, 
        ' то он, выигрывает. Если видим, что он или выигрывает, или не проигрывает, то через него рационально
        ' получать преимущество.
        ' Находим такую серию, и собираем точки, у которых в радиуса 2 кол-во фишек Протовника больше, чем у нас.


        For i = 0 To vNumPozicIgrok20 - 1
            vPosOveri = vPozicIgrok20(i, 0)
            x = vPozicIgrok20(i, 1)
            x2 = vPozicIgrok20(i, 3)
            x3 = vPozicIgrok20(i, 4)
            y3 = vPozicIgrok20(i, 5)

            If f2.fNotToLoseAdvantage(x, -1, -1, 0) Then
                vOk = 0

                For j = 0 To vNumPozicProtivnik24 - 1
                    x4 = vPozicProtivnik24(j, 4)
                    y4 = vPozicProtivnik24(j, 5)

                    Select Case x

                        ' A Case with two values matches when x equals either one, so a match
                        ' against column 4 or column 5 rules the row out.
                        Case x4, y4
                            vOk = 1
                            Exit For

                    End Select
                Next

                If vOk = 0 Then

                    vc1 = f2.fCountSymbolsInRadius(vPosOveri, 1, Protivnik)
                    vc2 = f2.fCountSymbolsInRadius(vPosOveri, 1, Igrok)
                    vc3 = f2.fCountSymbolsInRadius(vPosOveri, 1, ".")

                    ' Example: if fPosRoundPos is true for x2 and y3 but false for x3, vCount
                    ' becomes 2 and the position is taken without the radius counts being
                    ' consulted.
                    vCount = 0

                    ' сразу подключаем проверку на 1 шаг дальше
                    If f2.fPosRoundPos(vPosOveri, x2) = True Then vCount = vCount + 1
                    If f2.fPosRoundPos(vPosOveri, x3) = True Then vCount = vCount + 1
                    If f2.fPosRoundPos(vPosOveri, y3) = True Then vCount = vCount + 1

                    If vCount >= 2 Then
                        vPozicIgrok = vPosOveri
                        vFlag3 = 1
                        Exit Sub
                    End If

                    ' This branch is reached only when vCount is 0 or 1, so it fires exactly when
                    ' vCount is 1. It also needs x to lie around none of the three positions and
                    ' fCheck_2(x) to be false.
                    If (f2.fPosRoundPos(vPosOveri, x2) = True Or f2.fPosRoundPos(vPosOveri, x3) = True Or f2.fPosRoundPos(vPosOveri, y3) = True) And (f2.fPosRoundPos(x, x2) = False And f2.fPosRoundPos(x, x3) = False And f2.fPosRoundPos(x, y3) = False) And f2.fCheck_2(x) = False Then

                        ' Example: with at most 2 opponent symbols (vc1 = 2) and at least 3 "."
                        ' symbols (vc3 = 4) within radius 1, the position is taken. With vc1 = 3
                        ' it is rejected.
                        If vc1 <= 2 And vc3 >= 3 Then
                            vPozicIgrok = vPosOveri
                            vFlag3 = 1
                            Exit Sub
                        End If

                    End If

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each vPozicIgrok24 row that passes the geometric and fNotToLoseAdvantage gate, chooses
    ''' between x1 (column 1) and vPosOveri (column 0). Any candidate it returns has passed
    ''' fCourseIsResolved at depth 2 and failed fCheck_DangerousCagesAtDagger, and the other
    ''' position of the pair has passed fNotToLoseAdvantage.
    ''' </summary>
    Private Sub f3_Advantage_prize()
        Dim i, x1, y1, x2, y2, x3, y3, vPosOveri, vPosOveri2, vPosOveri3 As Integer
        Dim x, y, xx, yy As Integer

        ' Ищем 2 фишки, которые между собой нейтральные. Собираем множество окружения этих 2 фишек. 
        ' Если в окружении наибольшей фишки соперника меньше, чем в окружении меньшей, то "режутся" через меньшую.
        ' Или наоборот.
        ' При этом. Первая фишка не проигрывает. Ее 2 окружения не проигрывают. Либо 1 в радиусе 1 и 2 в радиусе 2.

        For i = 0 To vNumPozicIgrok24 - 1
            x1 = vPozicIgrok24(i, 1)
            x2 = vPozicIgrok24(i, 4)
            x3 = vPozicIgrok24(i, 5)
            y1 = vPozicIgrok24(i, 2)
            y2 = vPozicIgrok24(i, 3)
            vPosOveri = vPozicIgrok24(i, 0)


            If (f2.fPosRoundPos(vPosOveri, y1) = True Or f2.fPosRoundPos(vPosOveri, y2) = True) And f2.fPosRoundPos(y1, y2) = True And (f2.fPosRoundPos(x1, y1) = True Or f2.fPosRoundPos(x1, y2) = True) And (f2.fNotToLoseAdvantage(x2, y1, -1, 1) And f2.fNotToLoseAdvantage(x3, y1, -1, 1)) Then

                x = f2.fCountSymbolsInRadius(x1, 5, Protivnik)
                y = f2.fCountSymbolsInRadius(vPosOveri, 5, Protivnik)

                xx = f2.fCountSymbolsInRadius(x1, 1, Igrok)
                yy = f2.fCountSymbolsInRadius(vPosOveri, 1, Igrok)

                ' The side with more of the player's own symbols within radius 1 is tried first.
                ' When xx = yy >= 2, x1 is tried before vPosOveri.
                If xx >= 2 And xx >= yy Then
                    If f2.fNotToLoseAdvantage(vPosOveri, y1, -1, 1) And f2.fCourseIsResolved(x1, 2) And Not f2.fCheck_DangerousCagesAtDagger(x1) Then
                        vPozicIgrok = x1
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If

                If yy >= 2 And yy >= xx Then
                    If f2.fNotToLoseAdvantage(x1, y1, -1, 1) And f2.fCourseIsResolved(vPosOveri, 2) And Not f2.fCheck_DangerousCagesAtDagger(vPosOveri) Then
                        vPozicIgrok = vPosOveri
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If

                ' Fallback when neither neighbour-count branch returned. Example: x = 4 opponent
                ' symbols around x1 in radius 5 and y = 2 around vPosOveri gives x > y, so
                ' vPosOveri is tried. On a tie, x1 is tried.
                If x > y Then
                    If f2.fNotToLoseAdvantage(x1, y1, -1, 1) And Not f2.fCheck_DangerousCagesAtDagger(vPosOveri) And f2.fCourseIsResolved(vPosOveri, 2) Then
                        vPozicIgrok = vPosOveri
                        vFlag3 = 1
                        Exit Sub 'выходим из функции
                    End If
                Else
                    If f2.fNotToLoseAdvantage(vPosOveri, y1, -1, 1) And f2.fCourseIsResolved(x1, 2) And Not f2.fCheck_DangerousCagesAtDagger(x1) Then
                        vPozicIgrok = x1
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If


            End If

        Next

    End Sub

    ''' <summary>
    ''' Tries both positions in columns 0 and 1 of each vPozicIgrok20 row. When one position passes
    ''' fNotToLoseAdvantage and matches no opponent row's column 4 or 5, it considers the other
    ''' position as the move.
    ''' </summary>
    Private Sub f4Z_Without_advantage_loss_2()
        Dim i, j, a, x, x1, y1, x2, y2, x3, z As Integer
        Dim vOk As Integer

        ' Если только одна фишка может выиграть преимущество в таком случае проверяем.

        For i = 0 To vNumPozicIgrok20 - 1
            x1 = vPozicIgrok20(i, 3)
            x2 = vPozicIgrok20(i, 4)
            x3 = vPozicIgrok20(i, 5)

            For j = 0 To 1
                x = vPozicIgrok20(i, j)
                vOk = 0

                If f2.fNotToLoseAdvantage(x, -1, -1, 0) = False Then vOk = 1

                ' The jump skips the opponent scan, because vOk is already 1 and the If below will
                ' reject this position anyway.
                If vOk = 1 Then GoTo LoseAdvNo

                For a = 0 To vNumPozicProtivnik24 - 1
                    y1 = vPozicProtivnik24(a, 4)
                    y2 = vPozicProtivnik24(a, 5)

                    Select Case x

                        Case y1, y2
                            vOk = 1
                            Exit For

                    End Select

                Next

LoseAdvNo:

                If vOk = 0 Then

                    ' The move is the partner of the position just checked. Example: when column 0
                    ' passes at j = 0, column 1's position becomes z.
                    If j = 0 Then z = vPozicIgrok20(i, 1)
                    If j = 1 Then z = vPozicIgrok20(i, 0)

                    ' z is taken only if it lies around at least one of columns 3 to 5 and
                    ' fCountSymbols reports at least 3 of the player's symbols for it.
                    If (f2.fPosRoundPos(z, x1) = True Or f2.fPosRoundPos(z, x2) = True Or f2.fPosRoundPos(z, x3) = True) And fCountSymbols(z, Igrok) >= 3 Then
                        vPozicIgrok = z
                        vFlag3 = 1
                        Exit Sub
                    End If

                End If

            Next

        Next

    End Sub


End Class
