Public Class myPriv5

    Public vFlag As Integer

    Private vFlag1, vFlag2, vFlag3, vFlag4 As Integer

    ''' <summary>
    ''' The result goes to vFlag, checked in this order: 4 for five own pieces in a row, 3 for five
    ''' opponent pieces (both move cells cleared), 1 for an opponent four to break while no own four
    ''' exists, 2 for an own four to complete, otherwise 0. Completing an own row is preferred over
    ''' blocking.
    ''' </summary>
    Public Sub fPriv5()
        'Сбрасываем что нет четвёрок на линии ни одной из фигур
        vFlag = 0
        ' These flags are reset here because the scan only ever sets them to 1.
        vFlag1 = 0 : vFlag2 = 0 : vFlag3 = 0 : vFlag4 = 0

        'Проходим по всему массиву, чтобы найти четвёрки
        fPriv5_M()

        'Обнаружена четвёрка на линии
        If vFlag4 = 1 Then vFlag = 4 : Exit Sub

        If vFlag3 = 1 Then
            vPozicProtivnik = -1 : vPozicIgrok = -1

            'Нужно заблокировать линию из 4-ёх шаров
            'Если в следствии получаем комбинацию из 3-ёх шаров с которой можно сделать ряд из 5 шаров
            'И ставим ещё один рядом шар, чтобы был ход на выигрыш

            vFlag = 3 : Exit Sub
        End If


        'Если фигура противника обнаружится нужно её разбить
        If ((vFlag1 = 1) And (vFlag2 = 0)) Then vFlag = 1 : Exit Sub


        'Если обнаружится наша фигура, тогда сделаем ряд из пяти шаров
        If vFlag2 = 1 Then
            vPozicProtivnik = -1
            vFlag = 2 : Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Slides a 5-cell window over vpole2 from every cell along vFStep. In the first loop, vKol = 5
    ''' means four simvol and exactly one "." or "B" cell, whose index v1 becomes the move, e.g. "X
    ''' X . X X". A later hit overwrites an earlier one in fIf5.
    ''' </summary>
    Private Sub fShablon5(ByVal simvol As Char, ByVal n As Integer)
        'На линии находяться четыре шара противника, задача срочно блокировать и если это возможно создать уже свою комбинацию

        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi

                s = ""
                vKol = 0
                v1 = -1

                'Проверяем одинаковые символы 5-ти шаров в ряд
                For z = 0 To 4

                    vvL = vvG + (z * vFStep)
                    f.fRez_N(vSizePole2, vvL)

                    Dim vFlag As Boolean = f2.fZonaPole(f.j, f.i, vFStep, z, 4)    'Проверка только, что не выходит за пределы массива
                    If vFlag = True Then Exit For

                    s = vpole2(f.j, f.i)

                    'Сначала проверяем загорождающий символ В конце ряда должен идти
                    If ((s = ".") Or (s = "B")) And (v1 = -1) Then v1 = vvL : vKol += 1

                    If s = simvol Then vKol += 1 'Количество символов

                    If vKol = 0 Then Exit For

                Next

                'Обрываем комбинацию из четырёх, если ход на место разрыва разрешён
                If (vKol = 5) And (v1 >= 0) Then
                    Dim vFlag As Boolean = f2.fCourseIsResolved_2(v1, n)
                    If vFlag = True Then fIf5(n, v1)
                End If


                'Проверяем одинаковость символов 5-ти шаров в ряд
                s = "" : vKol = 0
                For z = 0 To 4

                    vvL = vvG + (z * vFStep)
                    f.fRez_N(vSizePole2, vvL)

                    Dim vFlag As Boolean = f2.fZonaPole(f.j, f.i, vFStep, z, 4)    'Проверка только, что не выходит за пределы массива
                    If vFlag = True Then Exit For

                    s = vpole2(f.j, f.i)

                    If s = simvol Then vKol += 1 'Количество символов

                Next

                If (vKol = 5) And (n = 1) Then vFlag3 = 1       'там шар занимается на ходу в этом ряду, блокируем
                If (vKol = 5) And (n = 2) Then vFlag4 = 1       'Проверяем, если этот ряд уже занят нашими шарами, там ставить уже не надо

            Next
        Next

    End Sub

    Private Sub fIf5(ByVal n As Integer, ByVal k As Integer)

        If n = 1 Then
            'Номер ячейки по которой делаем ход
            vPozicProtivnik = k

            'Фигура противника обнаружена, можно переходить к следующему шаблону
            vFlag1 = 1
        End If

        If n = 2 Then
            'Номер ячейки по которой делаем ход
            vPozicIgrok = k

            'Фигура игрока обнаружена, можно переходить к следующему шаблону
            vFlag2 = 1
        End If

    End Sub

    Private Sub fPriv5_M()

        'Идём по 8-ми направлениям
        'Вертикаль, горизонталь, диагонали
        For vj = -1 To 1
            For vi = -1 To 1
                If (vj = 0) And (vi = 0) Then Continue For
                ' All eight directions are used, so each line is scanned from both ends.
                vFStep = vSizePole2 * vj + vi

                'Шаблон Х, X, X, X в начале строки, в конце или на промежуточной позиции
                fShablon5(Protivnik, 1) 'Если противник ставит 4-ый шар, то перехватываем его и создаём свою комбинацию
                fShablon5(Igrok, 2)     'Если мы ставим 4-ый шар, то блокируем ряд, чтобы противник не перехватил нашу комбинацию и сам не выиграл

            Next
        Next

    End Sub

End Class
