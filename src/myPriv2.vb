''' <summary>
''' Searches the board for short line patterns for both sides and stores candidate cells in shared
''' position tables. fPriv2_Main clears the table counters, then configures a six-cell template
''' (fValues1_2D) and scans eight directions with dShablon2D, then configures a five-cell template
''' (fValues2_2_Z) and scans again with dShablon2_Z. Each dShablon routine writes a pattern into
''' vData1 for every cell and direction and calls the matching fCombination routine, which walks the
''' board line, keeps matched cells in v1..v11 and hands them to an fIf* routine that appends a row
''' to a vPozic* table. vvG, vFStep, vData1 and the v-fields are written by the outer loops and read
''' by the inner routines, so the calls must run in this order and must not be interleaved.
''' </summary>
Public Class myPriv2
    ''' <summary>
    ''' Passed ByRef as the error flag to both fCombination routines, so a failed symbol read or
    ''' write sets it above 0 and ends the whole template scan at once.
    ''' </summary>
    Public vFlag As Integer
    ''' <summary>
    ''' vFlag1 and vFlag2 are set to 1 by fIf2, fIf2BBPlusB and fIf2SL when a row is stored for side
    ''' 1 (Protivnik) or side 2 (Igrok).
    ''' </summary>
    Dim vFlag1 As Integer
    Dim vFlag2 As Integer
    Dim vFlag3 As Integer '0 - У нас нет потенциальных позиций для хода, 1 - есть потенциальные позиции для хода
    ''' <summary>
    ''' Reset at the start of each fCombination call and passed to vData1.fSetSymbol while templates
    ''' are built; a True return from fSetSymbol aborts the builder.
    ''' </summary>
    Dim vFlagError As Integer
    ''' <summary>
    ''' vF1 and vF2 count the Protivnik and Igrok cells, and vT1 and vD1 hold the row-major index of
    ''' the first of each; fKolvoX0 fills all four, leaving -1 when a side has no cell.
    ''' </summary>
    Dim vF1 As Integer
    Dim vF2 As Integer
    Dim vT1 As Integer
    Dim vD1 As Integer

    'Основная процедура
    Public Sub fPriv2_Main()
        ' Counters start at zero so each run rebuilds the tables; rows left from an earlier run
        ' stay in the arrays but fall beyond the counts.
        vFlag = 0
        vFlag1 = 0
        vFlag2 = 0
        vFlag3 = 0
        vNumPozicProtivnik10 = 0
        vNumPozicIgrok10 = 0
        vNumPozicProtivnik11 = 0
        vNumPozicIgrok11 = 0
        vNumPozicProtivnik5 = 0
        vNumPozicIgrok5 = 0
        vNumPozicProtivnik19 = 0
        vNumPozicIgrok19 = 0
        vNumPozicProtivnik15 = 0
        vNumPozicIgrok15 = 0
        vNumPozicProtivnik18 = 0
        vNumPozicIgrok18 = 0
        vNumPozicProtivnik31 = 0
        vNumPozicIgrok31 = 0

        ' fValues1_2D must precede fPriv2_M_1 because it sets vNumZ, vNumCombinations1 and
        ' vHalfNumPosInLine, which dShablon2D reads; fValues2_2_Z then resets them to the
        ' five-cell values before the second pass.
        fValues1_2D()
        fPriv2_M_1()

        fValues2_2_Z()
        fPriv2_M_2()

        ' Only the filled prefix of each list (0 to count-1) is sorted ascending; with a count of
        ' 0 nothing moves.
        System.Array.Sort(vPozicProtivnik5, 0, vNumPozicProtivnik5)
        System.Array.Sort(vPozicIgrok5, 0, vNumPozicIgrok5)

        If vFlag3 = 0 Then
            vPozicIgrok = -1 'Это случай, если потенциальных ходов нет
            vFlag = 0
        End If

    End Sub

    ''' <summary>
    ''' Scans every cell row by row, counting cells equal to Protivnik and Igrok. It overwrites the
    ''' shared vvG, vvj and vvi, so it must not run inside a template scan.
    ''' </summary>
    Private Sub fKolvoX0()
        vF1 = 0
        vF2 = 0
        vT1 = -1
        vD1 = -1
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi
                f.fRez_N(vSizePole2, vvG)
                If vpole2(f.j, f.i) = Protivnik Then
                    vF1 = vF1 + 1
                End If
                ' Tested after the increment, so vT1 takes the index of the cell where the count
                ' first reaches 1, i.e. the first Protivnik cell in row-major order; vD1 does the
                ' same for Igrok.
                If vF1 = 1 And vT1 = -1 Then
                    vT1 = vvG
                End If
                If vpole2(f.j, f.i) = Igrok Then
                    vF2 = vF2 + 1
                End If
                If vF2 = 1 And vD1 = -1 Then
                    vD1 = vvG
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns a cell index for an early reply, or -1. It works only with at most two stones per
    ''' side and with the first Igrok stone inside rows and columns vSa-4..vSa+3. With vSa = 7 that
    ''' square is 3..10.
    ''' </summary>
    Private Function fSecond() As Integer
        Dim vri As Integer
        Dim vrj As Integer
        fKolvoX0()
        ' More than two stones of either side ends this opening logic.
        If (vF1 > 2 Or vF2 > 2) Then
            Return -1
        End If
        f.fRez_N(vSizePole2, vD1)
        vrj = f.j
        vri = f.i
        If vrj >= vSa - 4 And vrj <= vSa + 3 And vri >= vSa - 4 And vri <= vSa + 3 Then
            If vF1 = 2 And vF2 = 1 Then
                Return -1
            End If
            ' Two or more Protivnik stones with more than one Igrok stone hand the choice to
            ' f2.fComposition1 over the vPozicProtivnik5 list.
            If vF1 >= 2 And vF2 > 1 Then
                Return f2.fComposition1(vPozicProtivnik5, vPozicProtivnik5, 1, 0)
            End If
            ' With one stone each and the Igrok stone in the 2x2 block at rows and columns
            ' vSa-1..vSa, the diagonally opposite block cell is returned if it holds "."; for
            ' vSizePole2 = 15, vSa = 7 and a stone at (6,6), the result is 7*15+7 = 112.
            If vF1 = 1 And vF2 = 1 Then
                f.fRez_N(vSizePole2, vD1)
                If f.j = vSa - 1 And f.i = vSa - 1 And vpole2(vSa, vSa) = "." Then
                    Return vSa * vSizePole2 + vSa
                End If
                If f.j = vSa - 1 And f.i = vSa And vpole2(vSa, vSa - 1) = "." Then
                    Return vSa * vSizePole2 + vSa - 1
                End If
                If f.j = vSa And f.i = vSa - 1 And vpole2(f.j - 1, vSa) = "." Then
                    Return (vSa - 1) * vSizePole2 + vSa
                End If
                If f.j = vSa And f.i = vSa And vpole2(vSa - 1, vSa - 1) = "." Then
                    Return (vSa - 1) * vSizePole2 + vSa - 1
                End If
                Return f2.fComposition1(vPozicProtivnik5, vPozicProtivnik5, 1, 0)
            End If
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Returns a reply to a lone Protivnik stone when Igrok has none, otherwise -1; the answer
    ''' depends only on where the first Protivnik stone vT1 lies relative to the central 2x2 block.
    ''' </summary>
    Private Function fFirst() As Integer
        Dim vri As Integer
        Dim vrj As Integer
        Dim i2 As Integer
        fKolvoX0()
        If (vF1 > 1 Or vF2 >= 1) Then
            Return -1
        End If
        f.fRez_N(vSizePole2, vT1)
        vrj = f.j
        vri = f.i
        ' Inside the block the four branches cover all four cells, each returning a neighbour in
        ' the block: (vSa-1,vSa-1) gives (vSa-1,vSa), (vSa-1,vSa) gives (vSa,vSa), (vSa,vSa-1)
        ' gives (vSa-1,vSa-1) and (vSa,vSa) gives (vSa,vSa-1).
        If vrj >= vSa - 1 And vrj <= vSa And vri >= vSa - 1 And vri <= vSa Then
            If vrj = vSa - 1 And vri <= vSa - 1 Then
                Return (vSa - 1) * vSizePole2 + vSa
            End If
            If vrj = vSa - 1 And vri <= vSa Then
                Return vSa * vSizePole2 + vSa
            End If
            If vrj = vSa And vri <= vSa - 1 Then
                Return (vSa - 1) * vSizePole2 + vSa - 1
            End If
            If vrj = vSa And vri <= vSa Then
                Return vSa * vSizePole2 + vSa - 1
            End If
        End If
        ' Grows a square around the block by i2 each pass; for the first square holding the stone,
        ' the cell one step toward the centre is returned, with the row checked before the column.
        ' With vSa = 7 and size 15, a stone at (3,10) gives (4,10) = 70.
        For i2 = 0 To vSa - 1
            If (vrj >= vSa - 1 - i2 And vrj <= vSa + i2 And vri >= vSa - 1 - i2 And vri <= vSa + i2) Then
                If vrj >= 0 And vrj <= vSa - 2 Then
                    Return (vrj + 1) * vSizePole2 + vri
                End If
                If vrj >= vSa + 1 And vrj <= vSizePole2 - 1 Then
                    Return (vrj - 1) * vSizePole2 + vri
                End If
                If vri >= 0 And vri <= vSa - 2 Then
                    Return vrj * vSizePole2 + vri + 1
                End If
                If vri >= vSa + 1 And vri <= vSizePole2 - 1 Then
                    Return vrj * vSizePole2 + vri - 1
                End If
            End If
        Next i2
        Return -1
    End Function


#Region "Свойства по работе с шаблонами 2D (Служебные шаблоны)"
    '____________________2D____________________

    Private Sub fValues1_2D()
        ' Configures the six-cell template: positions 0..5, three symbol placements per blank
        ' position, symbol slot 0.
        vNumZ = 6 'Общее количество позиций на позиц.прямых
        vData1.fInit2(vNumZ)
        vNumPosInLine = vNumZ
        ' With vNumPosInLine = 6 this gives 3, so the test vPosB < 2 in dShablon2D holds for both
        ' blank positions 0 and 1.
        vHalfNumPosInLine = vNumPosInLine / 2
        vNumCastAwayPosFromALine = 2
        vNumCombinations1 = 3
        vPosSymbolInLine = 0 'Позиция символа из прямой (Символ с которым работает процедура fCombination... (полное имя перем. vPosSymbolInLine позже))
    End Sub

    'Шаблон для поиска комбинаций для 2D-варианта
    Public Sub fCombination2D(ByRef vData As myData1, vPosSymbolInLine2 As Integer, n As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        vFlagC = 0
        vKol = 0
        s = Nothing
        s2 = Nothing
        v1 = -1
        v2 = -1
        v3 = -1
        v4 = -1
        v7 = -1
        v8 = -1
        v9 = -1
        v10 = -1
        v11 = -1
        vFlagZona = 1
        vFlagZ = 0
        vFlagIgrok = 0
        vNumB = 0
        vFlagNL3 = 0
        vNumL_2_1 = -1
        vFlagSymbol = 0
        vCountNL3 = 0
        vFlagSymbol4Z = 0
        vFlagClose = 0
        vNumL1 = -1
        vNumL2 = -1
        vNumL3 = -1
        vNumL4 = -1
        vNumL5 = -1
        z = -1
        Do
            vFlagZona = 1
            ' Board index of template cell z; e.g. vvG = 100, vPosSymbolInLine2 = 0 and vFStep =
            ' 16 give cells 84, 100, 116 … for z = -1, 0, 1 ….
            vvL = vvG + (z - vPosSymbolInLine2) * vFStep
            f.fRez_N(vSizePole2, vvL)
            ' A True result marks the cell out of bounds: within the template (z 0..5) the match
            ' is dropped, while at z = -1 or 6 only vFlagZ is raised and the walk goes on.
            If f2.fZonaPole(f.j, f.i, vFStep, z, 5) = True Then
                vFlagZona = 0 '0 - В этой позиции выходим за границы поля
                vFlagZ = 1
                If z >= 0 And z <= 5 Then
                    Exit Do
                End If
            End If
            ' v9 and v10 hold the in-bounds cells just outside the template, later stored by fIf2.
            If z = -1 And vFlagZona = 1 And vvL >= 0 Then
                v9 = vvL
            End If
            If z = 6 And vFlagZona = 1 And vvL >= 0 Then
                v10 = vvL
            End If
            If vFlagZona = 1 And vvL >= 0 Then
                s = Nothing
                s2 = Nothing
                vWorkChar = Nothing
                vWorkChar2 = Nothing
                s = vpole2(f.j, f.i)
                s2 = Nothing
                ' n picks the marker board (vpole4_*), the value compared among "B" cells
                ' (vpole6_*) and the value counted by vCountNL3 (vpole9_*).
                If n = 1 Then
                    s2 = vpole4_1(f.j, f.i)
                End If
                If n = 2 Then
                    s2 = vpole4_2(f.j, f.i)
                End If
                vNumL = -1
                If n = 1 Then
                    vNumL = vpole6_1(f.j, f.i)
                End If
                If n = 2 Then
                    vNumL = vpole6_2(f.j, f.i)
                End If
                vNumL_2 = -1
                If n = 1 Then
                    vNumL_2 = vpole9_1(f.j, f.i)
                End If
                If n = 2 Then
                    vNumL_2 = vpole9_2(f.j, f.i)
                End If
                ' Counts cells at z = -1..2 whose vpole9 value is 0 or more; all four must count
                ' for vFlagNL3 to be set after the loop.
                If vNumL_2 >= 0 And z >= -1 And z <= 2 Then
                    vCountNL3 = vCountNL3 + 1
                End If
                If z >= 0 And z <= 5 Then
                    ' Or does not short-circuit, so both slots are always read; either call
                    ' returning True sets the error flag and leaves with no table rows written.
                    If vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2) Then
                        vFlagError2 = 1
                        Exit Sub
                    End If
                    If s = vWorkChar Or s = vWorkChar2 Then
                        If vWorkChar = "." Or vWorkChar = "+" Or vWorkChar = "0" Then
                            vKol = vKol + 1
                            ' Board cells with marker "B" where the template has no marker, in
                            ' inner positions 1..4, are kept in order as v5, v6 and v11 (up to
                            ' three) with their vpole6 values in vNumL1..vNumL3.
                            If s2 = "B" And vWorkChar2 <> "B" And z >= 1 And z <= 4 Then
                                vFlagC = 1
                                If vNumB = 0 Then
                                    v5 = vvL
                                    vNumL1 = vNumL
                                End If
                                If vNumB = 1 Then
                                    v6 = vvL
                                    vNumL2 = vNumL
                                End If
                                If vNumB = 2 Then
                                    v11 = vvL
                                    vNumL3 = vNumL
                                End If
                                vNumB = vNumB + 1
                            End If
                        End If
                        ' Template "." at the two end positions stores those board cells as v3 and
                        ' v4, with their vpole6 values for the distinctness test.
                        If (z = 0 Or z = 5) And vWorkChar = "." Then
                            If z = 0 Then
                                v3 = vvL
                                vNumL4 = vNumL
                            End If
                            If z = 5 Then
                                v4 = vvL
                                vNumL5 = vNumL
                            End If
                        End If
                        If z > 0 And z < 5 Then
                            ' vFlagSymbol needs the template symbol at position 1 on a cell with a
                            ' vpole9 value of 0 or more.
                            If vNumL_2 >= 0 And (vWorkChar = "+" Or vWorkChar = "0") And z > 0 And z <= 1 Then
                                vFlagSymbol = 1
                            End If
                            'Определение свойств звезд для дальнейшей сортировки комбинаций фигур
                            If vWorkChar = "." And vWorkChar2 = "B" Then v1 = vvL
                            ' The first and second plain "." cells (no marker) become v2 and v7;
                            ' the marked blank is recorded as v1 just above.
                            If v2 = -1 And vWorkChar = "." And vWorkChar2 = Nothing Then
                                v2 = vvL
                            Else
                                If v7 = -1 And vWorkChar = "." And vWorkChar2 = Nothing Then
                                    v7 = vvL
                                End If
                            End If
                            ' The first symbol cell becomes v8; a positive vpole6 value there sets
                            ' vFlagSymbol4Z, which later blocks fIf2_4Z.
                            If v8 = -1 And (vWorkChar = "+" Or vWorkChar = "0") And vWorkChar2 = Nothing Then
                                v8 = vvL
                                If vNumL > 0 Then
                                    vFlagSymbol4Z = 1
                                End If
                            End If
                        End If
                    End If
                    ' If the first template cell fails to match, vKol is still 0 and the walk
                    ' stops early; later mismatches only leave vKol below 6.
                    If vKol = 0 Then
                        Exit Do
                    End If
                Else
                    ' Outer cells (z = -1 or 6): vFlagClose marks a "+" there when the scanned
                    ' side plays "+", and vFlagIgrok marks a stone of the scanned side itself.
                    If (n = 2 And Igrok = "+" Or n = 1 And Protivnik = "+") And s = "+" Then
                        vFlagClose = 1
                    End If
                    If n = 1 And s = Protivnik Then
                        vFlagIgrok = 1
                    End If
                    If n = 2 And s = Igrok Then
                        vFlagIgrok = 1
                    End If
                End If
            End If
            z = z + 1
        Loop While z <= 6
        If vCountNL3 = 4 And vFlagSymbol = 1 Then
            vFlagNL3 = 1
        End If
        ' All six template cells must have matched; each fIf* call below then runs independently
        ' when its own conditions hold.
        If vKol = 6 Then
            ' fIf2BBPlusB needs the blank, at least two "B" cells with pairwise different vpole6
            ' values, and, when the side plays "+", no "+" outside and f2.fCheck_2F6 False for v1
            ' with v5 and with v6.
            If v1 >= 0 And v5 >= 0 And v6 >= 0 And vFlagC = 1 And vNumB > 1 And vNumL1 <> vNumL2 And vNumL1 <> vNumL3 And vNumL2 <> vNumL3 And ((n = 2 And (Igrok = "0" Or (Igrok = "+" And vFlagClose = 0 And f2.fCheck_2F6(v1, v5) = False And f2.fCheck_2F6(v1, v6) = False))) Or (n = 1 And (Protivnik = "0" Or (Protivnik = "+" And vFlagClose = 0 And f2.fCheck_2F6(v1, v5) = False And f2.fCheck_2F6(v1, v6) = False)))) Then
                If vNumL1 <> vNumL4 And vNumL2 <> vNumL4 And vNumL3 <> vNumL4 And vNumL1 <> vNumL5 And vNumL2 <> vNumL5 And vNumL3 <> vNumL5 Then
                    Call fIf2BBPlusB(n)
                End If
            End If
            If v1 >= 0 Then
                Call fIf2(n, v1)
            End If
            ' fIf2SL needs at least one "B" cell and either an own stone just outside the template
            ' or a board edge there.
            If v1 >= 0 And v5 >= 0 And vFlagC = 1 And (vFlagIgrok = 1 Or vFlagZ = 1) Then
                Call fIf2SL(n, v1)
            End If
            If vFlagC = 1 And v1 >= 0 And v5 >= 0 And vFlagNL3 = 0 And vFlagSymbol4Z = 0 Then
                Call fIf2_4Z(n, v1, v5)
            End If
        End If
    End Sub

    'Процедура-шаблон для 2D
    Private Sub dShablon2D(simvol As Char, n As Integer)
        ' Stops before scanning when a list is already past BLOCK_SIZE, because fIf2 would refuse
        ' new rows anyway.
        If vNumPozicIgrok5 > BLOCK_SIZE Then
            Exit Sub
        End If
        If vNumPozicProtivnik5 > BLOCK_SIZE Then
            Exit Sub
        End If
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi 'Получаем номер позиции из двум. массива
                vPosB = 0 'Добавляем позицию, чтобы переставлять фигуры
                Do While vPosB <= 1 'НАЧАЛО: ЦИКЛ при котором переставляем позицию ФИГУРЫ
                    vPosP = 0
                    vPosS3 = 0
                    For vvk = 0 To vNumCombinations1 - 1
                        'Сбрасываем основные переменные на начальные позиции
                        vFlagB = 0
                        vFlagP = 0
                        vFlagS3 = 0
                        vData1.fClearArray(vNumZ)
                        vvp = 1

                        'НАЧАЛО: ЦИКЛ, в котором записываем в массив комбинацию
                        Do
                            vFlagS = 1
                            ' vPosB 0 or 1 puts the blank at position vPosB+1; vFlagB keeps it to
                            ' one cell per pattern.
                            If vPosB < vHalfNumPosInLine - 1 And vPosB = vvp - 1 And vFlagB = 0 Then
                                'И если вместо того, чтобы вписать фигуру, все таки сотрем позицию фигуры и впишем Х для 2-х сторон сразу
                                'То вместо введенного кста, вводим пробел '.'
                                If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then
                                    Exit Sub
                                End If
                                'И вторая потенциальная фигура в случае такой расстановки позиции фигур тоже изменяется на пробел
                                If vData1.fSetSymbol("B", vvp, 1, vFlagError) Then
                                    Exit Sub
                                End If
                                vFlagS = 0
                                vFlagB = 1
                            End If
                            'Записываем входной символ и пробел
                            If vFlagS = 1 Then
                                ' vPosS3 carries over between vvk passes, so each pass puts simvol
                                ' on the next free position after the last one. For vPosB = 0 the
                                ' passes place it at 2, 3, 4; for vPosB = 1 at 1, 3, 4.
                                If vFlagS3 = 0 And (vPosS3 < vvp Or vPosS3 = 0) Then
                                    If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) Then
                                        Exit Sub
                                    End If
                                    vFlagS3 = 1
                                    vPosS3 = vvp
                                    vFlagS = 0
                                End If
                                If vFlagS = 1 Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then
                                        Exit Sub
                                    End If
                                    vFlagS = 0
                                End If
                            End If
                            vvp = vvp + 1
                        Loop While vvp <= 4
                        'КОНЕЦ: ЦИКЛ, в котором записываем в массив комбинацию
                        If vData1.fSetSymbol(".", 0, 0, vFlagError) Then
                            Exit Sub
                        End If
                        If vData1.fSetSymbol(".", 5, 0, vFlagError) Then
                            Exit Sub
                        End If
                        'Вызываем процедура
                        Call fCombination2D(vData1, vPosSymbolInLine, n, vFlag)
                        If vFlag > 0 Then
                            Exit Sub
                        End If
                    Next vvk

                    vPosB = vPosB + 1
                Loop 'КОНЕЦ: ЦИКЛ при котором переставляем позицию ФИГУРЫ
            Next vvi
        Next vvj
    End Sub

#End Region

#Region "Свойства по работе с шаблонами 2_Z (Служебные шаблоны)"
    '____________________2_Z____________________

    Private Sub fValues2_2_Z()
        ' Configures the five-cell template: positions 0..4 with four symbol placements per blank
        ' position.
        vNumZ = 5 'Общее количество позиций на позиц.прямых
        vData1.fInit2(vNumZ)
        vNumPosInLine = vNumZ
        vHalfNumPosInLine = vNumPosInLine / 2
        vNumCastAwayPosFromALine = 2
        vNumCombinations1 = 4
        vPosSymbolInLine = 0 'Позиция символа из прямой (Символ с которым работает процедура fCombination... (полное имя перем. vPosSymbolInLine позже))
    End Sub

    ''' <summary>
    ''' Matches a five-cell template (z 0..4) and also checks the cells at z = -1 and 5. Unlike
    ''' fCombination2D, its outer check looks for the opposing side: Igrok when n = 1, Protivnik
    ''' when n = 2. A full match with the blank v1, the symbol v5, the three plain cells v2..v4, and
    ''' an opposing stone or edge outside, is stored by fIf2Z.
    ''' </summary>
    Public Sub fCombination2_Z(ByRef vData As myData1, vPosSymbolInLine2 As Integer, n As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        vKol = 0
        s = Nothing
        v1 = -1
        v2 = -1
        v3 = -1
        v4 = -1
        v5 = -1
        vFlagZona = 1
        vFlagZ = 0
        vFlagProtivnik = 0
        z = -1
        Do
            vFlagZona = 1
            vvL = vvG + (z - vPosSymbolInLine2) * vFStep
            f.fRez_N(vSizePole2, vvL)
            ' An off-board template cell ends the walk; an off-board outer cell only sets vFlagZ.
            If f2.fZonaPole(f.j, f.i, vFStep, z, 5) = True Then
                vFlagZona = 0 '0 - В этой позиции выходим за границы поля
                vFlagZ = 1
                If z >= 0 And z <= 5 Then
                    Exit Do
                End If
            End If
            If vFlagZona = 1 And vvL >= 0 Then
                s = Nothing
                vWorkChar = Nothing
                vWorkChar2 = Nothing
                s = vpole2(f.j, f.i)
                If z >= 0 And z <= 4 Then
                    If vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2) Then
                        vFlagError2 = 1
                        Exit Sub
                    End If
                    ' vKol counts matched cells whose template symbol is ".", "+" or "0"; a full
                    ' match gives 5.
                    If s = vWorkChar Or s = vWorkChar2 Then
                        If vWorkChar = "." Or vWorkChar = "+" Or vWorkChar = "0" Then
                            vKol = vKol + 1
                        End If
                        If z >= 0 And z <= 4 Then
                            If vWorkChar = "." And vWorkChar2 = "B" Then v1 = vvL
                            If v5 = -1 And (vWorkChar = "+" Or vWorkChar = "0") And vWorkChar2 = Nothing Then
                                v5 = vvL
                            End If
                            ' The three plain "." cells of the pattern fill v2, v3 and v4 in line
                            ' order.
                            If v2 = -1 And vWorkChar = "." And vWorkChar2 = Nothing Then
                                v2 = vvL
                            Else
                                If v3 = -1 And vWorkChar = "." And vWorkChar2 = Nothing Then
                                    v3 = vvL
                                Else
                                    If v4 = -1 And vWorkChar = "." And vWorkChar2 = Nothing Then
                                        v4 = vvL
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' A mismatch at z = 0 leaves vKol at 0 and ends the walk at once.
                    If vKol = 0 Then
                        Exit Do
                    End If
                Else
                    If n = 1 And s = Igrok Then
                        vFlagProtivnik = 1
                    End If
                    If n = 2 And s = Protivnik Then
                        vFlagProtivnik = 1
                    End If
                End If
            End If
            z = z + 1
        Loop While z <= 5
        If vKol = 5 Then
            If v1 >= 0 And v2 >= 0 And v3 >= 0 And v4 >= 0 And (vFlagProtivnik = 1 Or vFlagZ = 1) Then  'Если звезда не может заблокировать полностью фигуру
                Call fIf2Z(n, v1)
            End If
        End If
    End Sub

    'Процедура-шаблон для 2_Z
    Private Sub dShablon2_Z(simvol As Char, n As Integer)

        ' Builds every five-cell pattern for simvol and runs fCombination2_Z at each cell: vPosB
        ' 0..4 picks the blank and the four vvk passes put simvol on each other position in turn,
        ' giving 20 patterns per cell and direction. The scan is skipped once a *31 counter passes
        ' BLOCK_SIZE5.
        If vNumPozicIgrok31 > BLOCK_SIZE5 Then
            Exit Sub
        End If
        If vNumPozicProtivnik31 > BLOCK_SIZE5 Then
            Exit Sub
        End If
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi 'Получаем номер позиции из двум. массива
                vPosB = 0 'Добавляем позицию, чтобы переставлять фигуры
                Do While vPosB <= 4 'НАЧАЛО: ЦИКЛ при котором переставляем позицию ФИГУРЫ
                    vPosP = 0
                    vPosS3 = 0
                    vFlagP = 0
                    For vvk = 0 To vNumCombinations1 - 1
                        'Сбрасываем основные переменные на начальные позиции
                        vFlagB = 0
                        vFlagS3 = 0
                        vData1.fClearArray(vNumZ)
                        vvp = 0

                        'НАЧАЛО: ЦИКЛ, в котором записываем в массив комбинацию
                        Do
                            vFlagS = 1
                            If vPosB = vvp And vFlagB = 0 Then
                                If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then
                                    Exit Sub
                                End If
                                'И вторая потенциальная фигура в случае такой расстановки позиции фигур тоже изменяется на пробел
                                If vData1.fSetSymbol("B", vvp, 1, vFlagError) Then
                                    Exit Sub
                                End If
                                vFlagS = 0
                                vFlagB = 1
                            End If
                            'Записываем входной символ и пробел
                            If vFlagS = 1 Then
                                ' vPosS3 = 0 can mean either nothing placed yet or simvol at
                                ' position 0, so vFlagP marks that position 0 was used; for vPosB
                                ' = 1 the passes place simvol at 0, 2, 3, 4.
                                If vFlagS3 = 0 And (vPosS3 < vvp Or vvp = 0 And vFlagP = 0) Then
                                    If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) Then
                                        Exit Sub
                                    End If
                                    vFlagS3 = 1
                                    vPosS3 = vvp
                                    vFlagS = 0
                                    If vvp = 0 Then
                                        vFlagP = 1
                                    End If
                                End If
                                If vFlagS = 1 Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then
                                        Exit Sub
                                    End If
                                    vFlagS = 0
                                End If
                            End If
                            vvp = vvp + 1
                        Loop While vvp <= 4
                        'КОНЕЦ: ЦИКЛ, в котором записываем в массив комбинацию
                        'Вызываем процедура
                        Call fCombination2_Z(vData1, vPosSymbolInLine, n, vFlag)
                        If vFlag > 0 Then
                            Exit Sub
                        End If
                    Next vvk

                    vPosB = vPosB + 1
                Loop 'КОНЕЦ: ЦИКЛ при котором переставляем позицию ФИГУРЫ
            Next vvi
        Next vvj
    End Sub

#End Region

    ''' <summary>
    ''' Adds k to the *5 list and a nine-value row to the *15 table for side n: k, v2, v7, v8, v9,
    ''' v10, v3, v4, vFlagClose. The values are read from the fields fCombination2D has just filled.
    ''' It returns no value.
    ''' </summary>
    Private Function fIf2(ByVal n As Integer, ByVal k As Integer) As Integer
        ' The cap tests use >, so a row can still be written at index BLOCK_SIZE.
        If vNumPozicIgrok5 > BLOCK_SIZE Then
            Exit Function
        End If
        If vNumPozicProtivnik5 > BLOCK_SIZE Then
            Exit Function
        End If
        If vNumPozicIgrok15 > BLOCK_SIZE Then
            Exit Function
        End If
        If vNumPozicProtivnik15 > BLOCK_SIZE Then
            Exit Function
        End If
        If n = 1 Then
            vPozicProtivnik5(vNumPozicProtivnik5) = k
            vPozicProtivnik15(vNumPozicProtivnik15, 0) = k
            vPozicProtivnik15(vNumPozicProtivnik15, 1) = v2
            vPozicProtivnik15(vNumPozicProtivnik15, 2) = v7
            vPozicProtivnik15(vNumPozicProtivnik15, 3) = v8
            vPozicProtivnik15(vNumPozicProtivnik15, 4) = v9
            vPozicProtivnik15(vNumPozicProtivnik15, 5) = v10
            vPozicProtivnik15(vNumPozicProtivnik15, 6) = v3
            vPozicProtivnik15(vNumPozicProtivnik15, 7) = v4
            vPozicProtivnik15(vNumPozicProtivnik15, 8) = vFlagClose
            vNumPozicProtivnik5 = vNumPozicProtivnik5 + 1
            vNumPozicProtivnik15 = vNumPozicProtivnik15 + 1
            vFlag1 = 1
        End If
        If n = 2 Then
            vPozicIgrok5(vNumPozicIgrok5) = k
            vPozicIgrok15(vNumPozicIgrok15, 0) = k
            vPozicIgrok15(vNumPozicIgrok15, 1) = v2
            vPozicIgrok15(vNumPozicIgrok15, 2) = v7
            vPozicIgrok15(vNumPozicIgrok15, 3) = v8
            vPozicIgrok15(vNumPozicIgrok15, 4) = v9
            vPozicIgrok15(vNumPozicIgrok15, 5) = v10
            vPozicIgrok15(vNumPozicIgrok15, 6) = v3
            vPozicIgrok15(vNumPozicIgrok15, 7) = v4
            vPozicIgrok15(vNumPozicIgrok15, 8) = vFlagClose
            vNumPozicIgrok5 = vNumPozicIgrok5 + 1
            vNumPozicIgrok15 = vNumPozicIgrok15 + 1
            vFlag2 = 1
        End If
    End Function

    ''' <summary>
    ''' Stores the "B" cells v5, v6 and v11 as a *19 row and adds them to the *4 list, skipping v11
    ''' when it is negative. Only side 1 also passes them to f2.fAddElMass37 and sets
    ''' vFlagProtection and vFlagProtection2.
    ''' </summary>
    Private Function fIf2BBPlusB(n As Integer) As Integer
        If vNumPozicIgrok19 > BLOCK_SIZE Then
            Exit Function
        End If
        If vNumPozicProtivnik19 > BLOCK_SIZE Then
            Exit Function
        End If
        If n = 1 Then
            vPozicProtivnik19(vNumPozicProtivnik19, 0) = v5
            vPozicProtivnik19(vNumPozicProtivnik19, 1) = v6
            vPozicProtivnik19(vNumPozicProtivnik19, 2) = v11
            vNumPozicProtivnik19 = vNumPozicProtivnik19 + 1
            vPozicProtivnik4(vNumPozicProtivnik4) = v5
            vNumPozicProtivnik4 = vNumPozicProtivnik4 + 1
            vPozicProtivnik4(vNumPozicProtivnik4) = v6
            vNumPozicProtivnik4 = vNumPozicProtivnik4 + 1
            If v11 >= 0 Then
                vPozicProtivnik4(vNumPozicProtivnik4) = v11
                vNumPozicProtivnik4 = vNumPozicProtivnik4 + 1
            End If
            f2.fAddElMass37(v5, 1)
            f2.fAddElMass37(v6, 1)
            If v11 >= 0 Then
                f2.fAddElMass37(v11, 1)
            End If
            vFlagProtection = 1
            vFlagProtection2 = 1
            vFlag1 = 1
        End If
        If n = 2 Then
            vPozicIgrok19(vNumPozicIgrok19, 0) = v5
            vPozicIgrok19(vNumPozicIgrok19, 1) = v6
            vPozicIgrok19(vNumPozicIgrok19, 2) = v11
            vNumPozicIgrok19 = vNumPozicIgrok19 + 1
            vPozicIgrok4(vNumPozicIgrok4) = v5
            vNumPozicIgrok4 = vNumPozicIgrok4 + 1
            vPozicIgrok4(vNumPozicIgrok4) = v6
            vNumPozicIgrok4 = vNumPozicIgrok4 + 1
            If v11 >= 0 Then
                vPozicIgrok4(vNumPozicIgrok4) = v11
                vNumPozicIgrok4 = vNumPozicIgrok4 + 1
            End If
            vFlag2 = 1
        End If
    End Function

    ''' <summary>
    ''' Stores the blank k, the first "B" cell v5 and the first plain cell v2 as a *18 row for side
    ''' n.
    ''' </summary>
    Private Function fIf2SL(n As Integer, k As Integer) As Integer
        If vNumPozicIgrok18 > BLOCK_SIZE Then
            Exit Function
        End If
        If vNumPozicProtivnik18 > BLOCK_SIZE Then
            Exit Function
        End If
        If n = 1 Then
            vPozicProtivnik18(vNumPozicProtivnik18, 0) = k
            vPozicProtivnik18(vNumPozicProtivnik18, 1) = v5
            vPozicProtivnik18(vNumPozicProtivnik18, 2) = v2
            vNumPozicProtivnik18 = vNumPozicProtivnik18 + 1
            vFlag1 = 1
        End If
        If n = 2 Then
            vPozicIgrok18(vNumPozicIgrok18, 0) = k
            vPozicIgrok18(vNumPozicIgrok18, 1) = v5
            vPozicIgrok18(vNumPozicIgrok18, 2) = v2
            vNumPozicIgrok18 = vNumPozicIgrok18 + 1
            vFlag2 = 1
        End If
    End Function

    'k1,k2 - 1-ая и 2-ая позиция 'полу-звезд'
    Private Function fIf2_4Z(n As Integer, k As Integer, k2 As Integer) As Integer
        ' Stores a six-value *10 row: blank, first "B" cell, v2, v7, the symbol cell v8 and
        ' vFlagClose. Unlike fIf2, it leaves vFlag1 and vFlag2 unchanged.
        If vNumPozicIgrok10 > BLOCK_SIZE Then
            Exit Function
        End If
        If vNumPozicProtivnik10 > BLOCK_SIZE Then
            Exit Function
        End If
        If n = 1 Then
            vPozicProtivnik10(vNumPozicProtivnik10, 0) = k
            vPozicProtivnik10(vNumPozicProtivnik10, 1) = k2 'Позиция 'полу-звезд(ы)'
            vPozicProtivnik10(vNumPozicProtivnik10, 2) = v2
            vPozicProtivnik10(vNumPozicProtivnik10, 3) = v7
            vPozicProtivnik10(vNumPozicProtivnik10, 4) = v8 'Позиция символа '+'
            vPozicProtivnik10(vNumPozicProtivnik10, 5) = vFlagClose
            vNumPozicProtivnik10 = vNumPozicProtivnik10 + 1
        End If
        If n = 2 Then
            vPozicIgrok10(vNumPozicIgrok10, 0) = k
            vPozicIgrok10(vNumPozicIgrok10, 1) = k2 'Позиция 'полу-звезд(ы)'
            vPozicIgrok10(vNumPozicIgrok10, 2) = v2
            vPozicIgrok10(vNumPozicIgrok10, 3) = v7
            vPozicIgrok10(vNumPozicIgrok10, 4) = v8 'Позиция символа '+'
            vPozicIgrok10(vNumPozicIgrok10, 5) = vFlagClose
            vNumPozicIgrok10 = vNumPozicIgrok10 + 1
        End If
    End Function

    'Типы ходов 31:
    '1 свертка + - не закрыта
    Private Sub fIf2Z(n As Integer, k1 As Integer)
        ' Stores a *31 row (k1, v2, v3, v4, v5) from fCombination2_Z's fields, capped by
        ' BLOCK_SIZE5 rather than BLOCK_SIZE.
        If vNumPozicIgrok31 > BLOCK_SIZE5 Then
            Exit Sub
        End If
        If vNumPozicProtivnik31 > BLOCK_SIZE5 Then
            Exit Sub
        End If
        If n = 1 Then
            vPozicProtivnik31(vNumPozicProtivnik31, 0) = k1
            vPozicProtivnik31(vNumPozicProtivnik31, 1) = v2
            vPozicProtivnik31(vNumPozicProtivnik31, 2) = v3
            vPozicProtivnik31(vNumPozicProtivnik31, 3) = v4
            vPozicProtivnik31(vNumPozicProtivnik31, 4) = v5
            vNumPozicProtivnik31 = vNumPozicProtivnik31 + 1
        End If
        If n = 2 Then
            vPozicIgrok31(vNumPozicIgrok31, 0) = k1
            vPozicIgrok31(vNumPozicIgrok31, 1) = v2
            vPozicIgrok31(vNumPozicIgrok31, 2) = v3
            vPozicIgrok31(vNumPozicIgrok31, 3) = v4
            vPozicIgrok31(vNumPozicIgrok31, 4) = v5
            vNumPozicIgrok31 = vNumPozicIgrok31 + 1
        End If
    End Sub

    ''' <summary>
    ''' Runs the six-cell scan in all eight directions, first for Protivnik and then for Igrok;
    ''' opposite directions are both visited, so each line is also matched from its other end.
    ''' </summary>
    Private Sub fPriv2_M_1()
        For vj = -1 To 1
            For vi = -1 To 1
                If (vj = 0 And vi = 0) Then
                Else
                    ' Board step for one move in direction (vj, vi); with vSizePole2 = 15, (1,1)
                    ' gives 16 and (0,-1) gives -1. The pair (0,0) is skipped because a zero step
                    ' would not move.
                    vFStep = vSizePole2 * vj + vi
                    Call dShablon2D(Protivnik, 1)
                    Call dShablon2D(Igrok, 2)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Repeats the eight-direction scan with the five-cell template, so fValues2_2_Z must have set
    ''' vNumZ to 5 before this runs.
    ''' </summary>
    Private Sub fPriv2_M_2()
        For vj = -1 To 1
            For vi = -1 To 1
                If (vj = 0 And vi = 0) Then
                Else
                    vFStep = vSizePole2 * vj + vi
                    Call dShablon2_Z(Protivnik, 1)
                    Call dShablon2_Z(Igrok, 2)
                End If
            Next
        Next
    End Sub

End Class
