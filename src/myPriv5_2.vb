Public Class myPriv5_2
    Public vFlag As Integer
    Private vFlagError As Integer


    ''' <summary>
    ''' fIf5Z only appends, so vPozicCross3 is filled with -1 and its count zeroed before the scan.
    ''' </summary>
    Sub fPriv5_Main()
        'Крестики в центре

        'Сбрасываем массив для записи номеров ячеек сорных шаров
        For z = 0 To BLOCK_SIZE2
            vPozicCross3(z) = -1
        Next

        vNumPozicCross3 = 0

        fPriv5_M()

    End Sub

    ''' <summary>
    ''' Records the gap of every 5-cell window on vpole2_2 that holds four simvol and one "." or "B"
    ''' cell, e.g. "+ + . + +". At most 1001 cells are stored, and duplicates are possible.
    ''' </summary>
    Private Sub fShablon5Z(ByVal simvol As Char)
        'Крестики в центре
        For vvj = 0 To vSizePole2_2 - 1
            For vvi = 0 To vSizePole2_2 - 1
                vvG = vvj * vSizePole2_2 + vvi

                s = ""
                vKol = 0
                v1 = -1

                'Проверяем одинаковые символы 5-ти шаров в ряд
                For z = 0 To 4
                    vvL = vvG + (z * vFStep)
                    f.fRez_N(vSizePole2_2, vvL)

                    Dim vFlag As Boolean = f2.fZonaPole2(f.j, f.i, vFStep, z, 4)    'Проверка только, что не выходит за пределы массива
                    If vFlag = True Then Exit For

                    s = vpole2_2(f.j, f.i)

                    'Точка - это ячейка на которую нужно будет определить ход игрока
                    'Сначала проверяем загорождающий символ В конце ряда должен идти
                    If ((s = ".") Or (s = "B")) And (v1 = -1) Then v1 = vvL : vKol += 1

                    If s = simvol Then vKol += 1 'Количество символов

                    If vKol = 0 Then Exit For

                Next


                If (vKol = 5) And (v1 >= 0) Then
                    fIf5Z(v1)
                End If


            Next
        Next

    End Sub


    Private Sub fIf5Z(ByVal k As Integer)

        If vNumPozicCross3 > BLOCK_SIZE2 Then Exit Sub

        vPozicCross3(vNumPozicCross3) = k
        vNumPozicCross3 += 1

    End Sub


    Private Sub fPriv5_M()

        For vj = -1 To 1
            For vi = -1 To 1
                If (vj = 0) And (vi = 0) Then Continue For
                vFStep = vSizePole2 * vj + vi

                fShablon5Z("+")

            Next
        Next

    End Sub

End Class
