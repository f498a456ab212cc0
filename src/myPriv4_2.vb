''' <summary>
''' Scans the small board vpole2_2 in four directions for two shapes. The first is a 7-cell row "+ .
''' ? ? ? . +" where one of positions 2 to 4 is an empty cell that also accepts "B". The second is a
''' 5-cell row of three pieces with two gaps. The gap cells found are stored as candidate moves.
''' </summary>
Public Class myPriv4_2
    'Обнаружение попытки противника выиграть восьмым и седьмым ходом в ряд из  семи шаров одного цвета.

    Private e As New myShablons_1_2

    Public vFlag As Integer
    Private vFlagError As Integer

    ''' <summary>
    ''' Both scans start from an empty list: vPozicCross2 is filled with -1 and its count is zeroed,
    ''' because fIf4Z only appends. Each fValues call must run right before its scan, since it sets
    ''' vNumZ and resizes vData1 to the window length (7, then 5).
    ''' </summary>
    Sub fPriv4_Main(ByRef vpole12(,) As Char)
        For z = 0 To BLOCK_SIZE2
            vPozicCross2(z) = -1
        Next

        vNumPozicCross2 = 0

        'Ряд из семи шаров одного цвета
        fValues1_4_7()
        fPriv4_M_7_1(vpole12)


        'Крестики в центре
        fValues2_4_Z()
        fPriv4_M_Z_1()


        'Сортируем массив с номерами ячеек подходящих для вставки крестиков в центре
        Array.Sort(vPozicCross2, 0, vNumPozicCross2)
        ' This runs only after the sort, so the first vNumPozicCross2 entries are in ascending
        ' order and the -1 fillers stay after them.
        e.fLoadShablon44(vpole12)

    End Sub


    ''' <summary>
    ''' The window is 7 cells and the symbol sits at offset 0, so cell z lies at vvG + z*vFStep.
    ''' </summary>
    Private Sub fValues1_4_7()

        'Позиционируем символ('+') на нулевой позиции
        'Количество позиций из которых вычитается номер позиции
        'Позиция символа на линии от 0 до 6
        'Количество комбинаций из которых вычитается

        vNumZ = 7
        vData1.fInit2(vNumZ)
        vNumPosInLine = vNumZ   'Для функции CheckSymbolsOnOneLine передаём количество позиций на линии
        vNumCastAwayPosFromALine = 0 'Количество позиций выбрасываемых для поиска конца комбинации
        vPosSymbolInLine = 0    'Позиция символа на линии
        vNumCombinations1 = 6   'Количество комбинаций из которых вычитается


    End Sub
    ''' <summary>
    ''' Matches the 7-cell pattern held in vData against vpole2_2, starting at vvG. A cell matches
    ''' when it equals either the first or the second pattern char of its slot. A full match sends
    ''' the cell of the "B" slot to fIf4_7. If fGetSymbol fails, vFlagError2 is set to 1 and the
    ''' method returns without recording anything.
    ''' </summary>
    Sub fCombination4_7(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByRef vFlagError2 As Integer, ByRef vpole12(,) As Char)
        Dim vFlagS As Boolean

        vFlagError = 0
        vKol = 0
        s = ""
        v1 = -1
        v2 = -1

        For z = 0 To 6

            ' vPosSymbolInLine2 is 0 here. For example, with vvG 30 and vFStep -1, z = 3 gives
            ' cell 27.
            vvL = vvG + ((z - vPosSymbolInLine2) * vFStep)
            f.fRez_N(vSizePole2_2, vvL)

            'Функция проверяет координаты и подходят они или нет
            'для проверки символы на линии всей вправо или влево от позиции символа
            'Входные величины:
            'I - Координата line1 i
            'J - Координата line1 j 
            'vFStep - Шаг от символа к символу
            'vPosSymbolInLine - Позиция символа на линии
            'n - Количество всех символов с учётом символа
            Dim vFlag As Boolean = f2.fZonaPole2(f.j, f.i, vFStep, z, 6)

            If vFlag = True Then Exit For

            s = vpole2_2(f.j, f.i)

            'Получаем символы в массиве
            'Входные величины:
            'z - Количество позиций
            'Line - Строка символов
            'vPosSymbolInLine - Позиция символа на линии
            'WorkChar, WorkChar2 - Рабочая переменная (выходная величина)
            'vFlagError - проверочная переменная: 0 - без ошибок, 1 - ошибки
            Dim vFlagError1 As Boolean = vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2)
            If vFlagError1 = True Then vFlagError2 = 1 : Exit Sub

            vFlagS = (s = vWorkChar) Or (s = vWorkChar2)
            If vFlagS = True Then

                ' Every slot of these patterns holds ".", "+" or "0", so vKol counts matched
                ' cells. A board edge or a mismatch at z = 0 stops the count early.
                If (vWorkChar = ".") Or ((vWorkChar = "+") Or (vWorkChar = "0")) Then vKol += 1 'Количество символов

                If z >= 0 And z <= 6 Then
                    If (vWorkChar = ".") And (vWorkChar2 = "B") Then v1 = vvL

                End If


            End If

            If vKol = 0 Then Exit For

        Next

        ' v1 stays -1 when the pattern has no "B" slot (vPosB 0 or 6), so those passes never
        ' record a cell.
        If (vKol = 7) And (v1 >= 0) Then
            fIf4_7(v1, vpole12)
        End If

    End Sub


    ''' <summary>
    ''' Builds one pattern for each start cell and for each vPosB from 0 to 6 except 1 and 5.
    ''' Positions 1 and 5 are plain gaps, position vPosB (only 2 to 4 take effect) is a gap that
    ''' also accepts "B", and the rest hold simvol. Example for vPosB 3: "+ . + [./B] + . +". The
    ''' whole scan stops as soon as vFlag turns positive.
    ''' </summary>
    Private Sub fShablon4_7(ByVal simvol As Char, ByRef vpole12(,) As Char)

        For vvj = 0 To vSizePole2_2 - 1
            For vvi = 0 To vSizePole2_2 - 1
                vvG = vvj * vSizePole2_2 + vvi

                vPosB = 0
                Do While vPosB <= 6

                    vFlagB = 1

                    ' Positions 1 and 5 are always the plain gaps, so they never carry the "B"
                    ' mark.
                    If Not (vPosB = 1) And Not (vPosB = 5) Then

                        vData1.fClearArray(vNumZ)

                        For vvp = 0 To 6

                            vFlagS = 1

                            'Точка ожидается для момента (0 - j = 4)
                            If (vPosB = vvp) And (vFlagB = 1) And (Not (vvp = 1) And Not (vvp = 5) And Not (vvp = 0) And Not (vvp = 6)) Then
                                If vData1.fSetSymbol(".", vvp, 0, vFlagError) = True Then Exit Sub
                                If vData1.fSetSymbol("B", vvp, 1, vFlagError) = True Then Exit Sub

                                vFlagS = 0
                                vFlagB = 1

                            End If

                            'Если символ ещё не определён
                            If vFlagS = 1 Then

                                If (vFlagB = 1) And (Not (vvp = 1) And Not (vvp = 5)) Then
                                    If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) = True Then Exit Sub
                                    vFlagS = 0
                                End If

                                'Ставим на нужное место блокирующий шар
                                If (vFlagS = 1) And ((vvp = 1) Or (vvp = 5)) Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) = True Then Exit Sub
                                    vFlagS = 0
                                End If

                            End If

                        Next
                        fCombination4_7(vData1, vPosSymbolInLine, vFlag, vpole12)
                        ' vFlag is positive only after a pattern read failure, which ends the scan
                        ' for this direction.
                        If vFlag > 0 Then Exit Sub

                    End If

                    vPosB = vPosB + 1
                Loop


            Next
        Next

    End Sub


    ''' <summary>
    ''' The window is 5 cells. vNumCombinations1 = 4 gives one pass for each cell that does not hold
    ''' the "B" gap.
    ''' </summary>
    Private Sub fValues2_4_Z()

        'Позиционируем символ('+') на нулевой позиции
        'Количество позиций из которых вычитается номер позиции
        'Позиция символа на линии от 0 до 6
        'Количество комбинаций из которых вычитается

        vNumZ = 5
        vData1.fInit2(vNumZ)
        vNumPosInLine = vNumZ   'Для функции CheckSymbolsOnOneLine передаём количество позиций на линии
        vNumCastAwayPosFromALine = 0 'Количество позиций выбрасываемых для поиска конца комбинации
        vNumCombinations1 = 4   'Количество комбинаций из которых вычитается
        vPosSymbolInLine = 0    'Позиция символа на линии

    End Sub
    ''' <summary>
    ''' Matches a 5-cell pattern of three pieces, one gap that also accepts "B" and one plain gap.
    ''' When all five cells match, both gap cells go to vPozicCross2, so filling both would give
    ''' five in a row.
    ''' </summary>
    Sub fCombination4_Z(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        vKol = 0
        s = ""
        v1 = -1
        v2 = -1
        v3 = -1
        v4 = -1
        v5 = -1

        For z = 0 To 4

            vvL = vvG + ((z - vPosSymbolInLine2) * vFStep)
            f.fRez_N(vSizePole2_2, vvL)

            'Функция проверяет координаты и подходят они или нет
            'для проверки символы на линии всей вправо или влево от позиции символа
            'Входные величины:
            'I - Координата line1 i
            'J - Координата line1 j 
            'vFStep - Шаг от символа к символу
            'vPosSymbolInLine - Позиция символа на линии
            'n - Количество всех символов с учётом символа
            Dim vFlag As Boolean = f2.fZonaPole2(f.j, f.i, vFStep, z, 4)

            If vFlag = True Then Exit For

            s = vpole2_2(f.j, f.i)

            'Получаем символы в массиве
            'Входные величины:
            'z - Количество позиций
            'Line - Строка символов
            'vPosSymbolInLine - Позиция символа на линии
            'WorkChar, WorkChar2 - Рабочая переменная (выходная величина)
            'vFlagError - проверочная переменная: 0 - без ошибок, 1 - ошибки
            Dim vFlagError1 As Boolean = vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2)
            If vFlagError1 = True Then vFlagError2 = 1 : Exit Sub

            If (s = vWorkChar) Or (s = vWorkChar2) Then

                If (vWorkChar = ".") Or (vWorkChar = "+") Or (vWorkChar = "0") Then vKol += 1 'Количество символов

                If z >= 0 And z <= 4 Then
                    If (vWorkChar = ".") And (vWorkChar2 = "B") Then v1 = vvL
                    ' The plain gap is the slot whose second char is vbNullChar. fShablon4_Z
                    ' writes a second char only for the "B" slot.
                    If (vWorkChar = ".") And (vWorkChar2 = vbNullChar) Then v2 = vvL

                    If ((vWorkChar = "+") Or (vWorkChar = "0")) And (vWorkChar2 = vbNullChar) Then
                        If v3 = -1 Then
                            v3 = vvL
                        ElseIf v4 = -1 Then
                            v4 = vvL
                        ElseIf v5 = -1 Then
                            v5 = vvL
                        End If
                    End If

                End If


            End If

            If vKol = 0 Then Exit For

        Next


        If (vKol = 5) And (v1 >= 0) And (v2 >= 0) Then
            fIf4Z(v1)
            fIf4Z(v2)
        End If

    End Sub


    ''' <summary>
    ''' For each start cell, vPosB (0 to 4) fixes the "B" gap, and the four vvk passes move the
    ''' plain gap across the remaining cells from left to right. Example for vPosB 2: ". + B + +",
    ''' "+ . B + +", "+ + B . +", "+ + B + .".
    ''' </summary>
    Private Sub fShablon4_Z(ByVal simvol As Char)

        For vvj = 0 To vSizePole2_2 - 1
            For vvi = 0 To vSizePole2_2 - 1
                vvG = vvj * vSizePole2_2 + vvi

                vFlagB = 0 : vPosB = 0
                vFlagS = 0 : vPosS = 0

                vFlagP = 0 : vPosP = 0
                vFlagP3 = 0 : vPosP3 = 0

                vPosB = 0
                Do While vPosB <= 4
                    vPosP = 0
                    vFlagP3 = 0 : vPosP3 = 0

                    For vvk = 0 To vNumCombinations1 - 1

                        vFlagP = 0
                        vFlagB = 0
                        vData1.fClearArray(vNumZ)

                        For vvp = 0 To 4

                            vFlagS = 1

                            'Точка ожидается для момента (0 - j = 4)
                            If (vPosB = vvp) And (vFlagB = 0) Then
                                If vData1.fSetSymbol(".", vvp, 0, vFlagError) = True Then Exit Sub
                                If vData1.fSetSymbol("B", vvp, 1, vFlagError) = True Then Exit Sub

                                vFlagS = 0
                                vFlagB = 1

                            End If

                            'Если символ ещё не определён
                            If vFlagS = 1 Then

                                'Ставим на нужное место блокирующий шар в начале ряда
                                If (vFlagP = 0) And ((vFlagP3 = 0 And (vPosP < vvp Or vPosP = 0)) Or (vFlagP3 = 1 And vPosP3 < vvp)) Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) = True Then Exit Sub
                                    vFlagP = 1
                                    vPosP = vvp
                                    vFlagS = 0

                                    'Для крестиков в центре
                                    vFlagP3 = 1
                                    vPosP3 = vvp

                                End If

                                If vFlagS = 1 Then
                                    If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) = True Then Exit Sub
                                    vFlagS = 0
                                End If

                            End If

                        Next
                        fCombination4_Z(vData1, vPosSymbolInLine, vFlag)
                        If vFlag > 0 Then Exit Sub

                    Next

                    vPosB = vPosB + 1
                Loop


            Next
        Next

    End Sub

    ''' <summary>
    ''' Stores at most 1001 cells, indices 0 to 1000, the range cleared in fPriv4_Main; further hits
    ''' are dropped. Overlapping windows can store the same cell twice.
    ''' </summary>
    Private Sub fIf4Z(ByVal k1 As Integer)
        'vNumPozicCross2 - Количество ячеек в которых можно поставить крестики в центре
        If vNumPozicCross2 > BLOCK_SIZE2 Then Exit Sub

        vPozicCross2(vNumPozicCross2) = k1
        vNumPozicCross2 += 1

    End Sub


    ''' <summary>
    ''' k1 is a linear index, row * vSizePole2_2 + column, as built at vvG. It is recorded even when
    ''' vpole12 is Nothing; only the "4" mark is skipped then. The list has the same 1001-entry cap.
    ''' </summary>
    Private Sub fIf4_7(ByVal k1 As Integer, ByRef vpole12(,) As Char)

        'vSizePole2_2 - Размер поля где мы сначала ставим один крестик, а потом смотрим можно ли выиграть при помощи 2-ух крестиков

        'vNumPozicClosedCages - Количество ячеек в которых можно поставить крестики
        If vNumPozicClosedCages > BLOCK_SIZE2 Then Exit Sub

        'Функция вычисляет значения и заполняет массив в котором будут лежать номера ячеек
        'в которых можно поставить крестики для похищения шаров
        'k1 - Номер ячейки на малом поле
        vPozicClosedCages(vNumPozicClosedCages) = k1     'Массив в который попадают номера ячеек в которых можно обрывать ряд из шаров одного цвета
        vNumPozicClosedCages += 1

        f.fRez_N(vSizePole2_2, k1)

        If vpole12 Is Nothing Then Exit Sub

        vpole12(f.j, f.i) = "4"

    End Sub

    ''' <summary>
    ''' Only steps of 0 or less are used (left, up-left, up, up-right). Both pattern sets are
    ''' mirror-symmetric, so the opposite four directions would find the same rows.
    ''' </summary>
    Private Sub fPriv4_M_7_1(ByRef vpole12(,) As Char)

        For vj = -1 To 1
            For vi = -1 To 1
                If (vj = 0) And (vi = 0) Then Continue For
                vFStep = vSizePole2_2 * vj + vi
                If vFStep > 0 Then Continue For

                fShablon4_7("+", vpole12)
            Next
        Next

    End Sub

    Private Sub fPriv4_M_Z_1()

        For vj = -1 To 1
            For vi = -1 To 1
                If (vj = 0) And (vi = 0) Then Continue For
                vFStep = vSizePole2_2 * vj + vi
                If vFStep > 0 Then Continue For

                fShablon4_Z("+")
            Next
        Next

    End Sub


End Class
