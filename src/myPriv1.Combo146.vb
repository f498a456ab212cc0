' Searches the 20x, 13x and 27x row tables for a chain that links values level by level, and
' reports the key of the first 27x row in that chain. Control goes down through scans of the 20x,
' 13x, 27x, 20x, 27x and 20x tables, in that order. Each lower scan keeps only rows that share a
' value with what the level above handed down, and it passes on the values the match left over. f2
' checks prune rows and leftover values at most levels, so the first chain to survive every check,
' in table order, wins. The n = 1 search runs in up to two passes, and the second pass drops the
' fCheck_3Igrok requirement.
Partial Public Class myPriv1
    '20х-27х-13х ЗАМЫКАНИЕ
    ''' <summary>
    ''' Searches for a 20x-13x-27x closing chain. With n = 2 it walks the vPozicIgrok lists and
    ''' tests values with fAdvantage_loss. With n = 1 it walks the vPozicProtivnik lists and tests
    ''' values with fAdvantage_prize_4Z. Any other n does nothing. On a hit, the first-level 27x key
    ''' vA27 goes to vPozicIgrok and vFlag3 becomes 1. This method only ever sets vFlag3 to 1 and
    ''' never clears it, and it leaves vPozicIgrok untouched when nothing is found. Every list is
    ''' walked from index 0 to its count minus 1, so an empty list ends that branch with no move.
    ''' The search is nested six loops deep, so the work grows with the product of the list sizes.
    ''' </summary>
    Private Sub fCombo146(ByVal n As Integer)
        ' All locals are Integer and start at 0 on entry. v3 and f1 are shared by every nesting
        ' level. Each loop overwrites them at the top of its body, and each level reads them
        ' before it enters the next loop. A read moved after an inner loop would therefore see a
        ' key from a deeper table instead of this level's key.
        Dim v1, v2, v3, v20, v20УП, v20ПрУП, v20ЯБ, v20ТУП, v13, v13ЯБ, v13УП, v13ТУП, v13ЯБ2, v13УП2, v13ТУП2, v27, v27ТУП, i, u As Integer
        ' The vA group describes the first-level 27x row. u2 and v27ТУП2 are the two chain values
        ' left once that row's key is taken out, and i2 marks that they were found.
        Dim vA27, vA20, vA20УП, vA20ЯБ, vA20ТУП, i2, u2, v27ТУП2 As Integer
        ' The vB group holds the 20x row that answers vA20 or vA20УП. u3 is the other member of
        ' that pair, and it must also pass the f2 test.
        Dim vB20, vB20УП, vB20ПрУП, vB20ЯБ, vB20ТУП, i3, u3 As Integer
        ' The vC group holds the second 27x row, keyed by u2 or v27ТУП2. u4 is whichever of those
        ' two it did not match.
        Dim vC27, vC20, vC20УП, vC20ЯБ, vC20ТУП, i4, u4 As Integer
        ' The vD group holds the last 20x row, keyed by vC20 or vC20УП. u5 is the member of that
        ' pair it did not match, and it is the final value tested before a result is written.
        Dim vD20, vD20УП, vD20ПрУП, vD20ЯБ, vD20ТУП, i5, u5 As Integer
        ' Every Select Case uses f1 as a match flag. q counts passes of the n = 1 search and stays
        ' 0 when n = 2.
        Dim f1, q As Integer
        ' i20, i13 and i27 drive the first three scans, j20 and j27 the next two, and k20 the
        ' innermost one. None of them is read after its own loop.
        Dim i20, i13, i27, j20, j27, k20 As Integer
        'ЗАМЫКАНИЕ В СВОЙ
        If n = 2 Then
            '20х
            For i20 = 0 To vNumPozicIgrok20 - 1
                ' A 20x row gives its key in column 0 and further values in columns 1, 3, 4 and 5,
                ' and column 2 is not read. Only v20 and v20УП take part in the tests that follow.
                v20 = vPozicIgrok20(i20, 0) 'масть 20-й
                v20УП = vPozicIgrok20(i20, 1) 'УП 20-й
                v20ПрУП = vPozicIgrok20(i20, 3) 'пропущенное УП на 20-й
                v20ЯБ = vPozicIgrok20(i20, 4) 'цена ящика на 20-й
                v20ТУП = vPozicIgrok20(i20, 5) 'туз УП на 20-й
                ' The row is kept only when fAdvantage_loss(v20УП) is false and the Igrok flag
                ' lets it through. "0" ignores the 2F6 result, "+" needs fCheck_2F6 to be false,
                ' and any other Igrok value lets no row through. VB And and Or do not
                ' short-circuit, so fCheck_2F6 is called for each such row even when Igrok is "0".
                If Not (f2.fAdvantage_loss(v20УП)) And _
                (Igrok = "0" Or (Igrok = "+" And Not (f2.fCheck_2F6(v20УП, v20)))) Then
                    'сигнатура 13х
                    For i13 = 0 To vNumPozicIgrok13 - 1
                        'Перебираем позиции
                        v3 = vPozicIgrok13(i13, 0) 'масть 13x-й
                        ' A 13x row offers four values to link with: its key in column 0 and the
                        ' values in columns 3, 4 and 5. Each is compared against the 20x key just
                        ' below.
                        v13ЯБ = vPozicIgrok13(i13, 3) 'цена ящика на 13x-й
                        v13УП = vPozicIgrok13(i13, 4) 'УП 13x-й
                        v13ТУП = vPozicIgrok13(i13, 5) 'Прошедший туз УП 13x-й
                        ' The two Case lines together test v20 against all four 13x values, and
                        ' splitting them does not change the result. For v20 = 9 and a 13x row (5,
                        ' 9, 12, 17), the first Case matches through v13ЯБ and f1 becomes 1. A row
                        ' (5, 8, 12, 17) falls to Case Else.
                        Select Case v20
                            Case v3, v13ЯБ
                                f1 = 1
                            Case v13УП, v13ТУП
                                f1 = 1
                            Case Else
                                f1 = 0
                        End Select
                        ' f1 is an Integer, so any nonzero value counts as True here. Only 1 and 0
                        ' are ever assigned to it.
                        If f1 Then
                            '13х
                            v13 = vPozicIgrok13(i13, 0) 'масть 13x-й
                            v13ЯБ2 = vPozicIgrok13(i13, 3) 'цена ящика на 13x-й
                            v13УП2 = vPozicIgrok13(i13, 4) 'УП 13x-й
                            v13ТУП2 = vPozicIgrok13(i13, 5) 'Прошедший туз УП 13x-й
                            '13х-й в первый ящик или во второй
                            v1 = vPozicIgrok13(i13, 8) 'куда засылаем 13x-й в первый ящик
                            v2 = vPozicIgrok13(i13, 9) 'куда засылаем 13x-й во второй ящик
                            ' Both destinations must have fAdvantage_loss false. A row that fails
                            ' either one is skipped, which cuts off all deeper loops for it.
                            If Not (f2.fAdvantage_loss(v1)) And Not (f2.fAdvantage_loss(v2)) Then
                                'сигнатура 27х
                                i = 0
                                ' The four guarded blocks remove the 13x value equal to v20 and
                                ' keep the other three, in column order, as u, v27 and v27ТУП. i
                                ' starts at 0 for each row and the first equal column wins. So v20
                                ' = 9 with row (9, 9, 12, 17) gives u = 9, v27 = 12 and v27ТУП =
                                ' 17 from the first block, and the second block is never tried.
                                If i = 0 Then
                                    If v20 = v3 Then
                                        u = v13ЯБ
                                        v27 = v13УП
                                        v27ТУП = v13ТУП
                                        i = 1
                                    End If
                                End If
                                If i = 0 Then
                                    ' This block is reached only when v20 differs from the key.
                                    ' Row (5, 9, 12, 17) with v20 = 9 gives u = 5, v27 = 12 and
                                    ' v27ТУП = 17.
                                    If v20 = v13ЯБ Then
                                        u = v3
                                        v27 = v13УП
                                        v27ТУП = v13ТУП
                                        i = 1
                                    End If
                                End If
                                If i = 0 Then
                                    ' When v20 matches column 4, u keeps the key and v27 takes
                                    ' column 3. Row (5, 9, 12, 17) with v20 = 12 gives u = 5, v27
                                    ' = 9 and v27ТУП = 17.
                                    If v20 = v13УП Then
                                        u = v3
                                        v27 = v13ЯБ
                                        v27ТУП = v13ТУП
                                        i = 1
                                    End If
                                End If
                                If i = 0 Then
                                    ' Here the remaining order shifts: v27 takes column 3 and
                                    ' v27ТУП takes column 4. Row (5, 9, 12, 17) with v20 = 17
                                    ' gives u = 5, v27 = 9 and v27ТУП = 12.
                                    If v20 = v13ТУП Then
                                        u = v3
                                        v27 = v13ЯБ
                                        v27ТУП = v13УП
                                        i = 1
                                    End If
                                End If
                                ' i is always 1 at this point, because f1 was set by the same four
                                ' comparisons and has not changed since. The 27x scan therefore
                                ' runs for every row that passed the destination test.
                                If i = 1 Then
                                    If True Then
                                        '27-й должен попадать в ящик
                                        For i27 = 0 To vNumPozicIgrok27 - 1
                                            ' v3 now holds a 27x key instead of the 13x key. The
                                            ' 13x key is no longer needed because u, v27 and
                                            ' v27ТУП were fixed above.
                                            v3 = vPozicIgrok27(i27, 0)
                                            ' Case u, v27 and Case v27ТУП together accept a 27x
                                            ' key equal to any of the three carried values. Any
                                            ' other key leaves f1 at 0 and the row is passed over.
                                            Select Case v3
                                                Case u, v27
                                                    f1 = 1
                                                Case v27ТУП
                                                    f1 = 1
                                                Case Else
                                                    f1 = 0
                                            End Select
                                            If f1 Then
                                                'перебираем 27х
                                                vA27 = vPozicIgrok27(i27, 0)
                                                ' A 27x row carries a 20x pair in columns 1 and 2,
                                                ' which picks the next 20x rows. It also carries a
                                                ' pair in columns 3 and 4, which is used later to
                                                ' tell two 27x rows apart. vA27 is the value
                                                ' returned if the whole chain closes.
                                                vA20 = vPozicIgrok27(i27, 1)
                                                vA20УП = vPozicIgrok27(i27, 2)
                                                vA20ЯБ = vPozicIgrok27(i27, 3)
                                                vA20ТУП = vPozicIgrok27(i27, 4)
                                                'Будем перебирать 27 в сбрасывание и не в сбрасывание--------------------------------------
                                                If True Then
                                                    'Перебираем сигнатуру 20х
                                                    'Ищем 27х, которые не могут попасть
                                                    'сигнатура 20х
                                                    i2 = 0
                                                    ' These blocks take the 27x key out of the three
                                                    ' carried values and keep the other two, in order,
                                                    ' as u2 and v27ТУП2. With u = 5, v27 = 12, v27ТУП =
                                                    ' 17 and a 27x key of 12, the second block gives u2
                                                    ' = 5 and v27ТУП2 = 17.
                                                    If i2 = 0 Then
                                                        If v3 = u Then
                                                            u2 = v27
                                                            v27ТУП2 = v27ТУП
                                                            i2 = 1
                                                        End If
                                                    End If
                                                    If i2 = 0 Then
                                                        If v3 = v27 Then
                                                            u2 = u
                                                            v27ТУП2 = v27ТУП
                                                            i2 = 1
                                                        End If
                                                    End If
                                                    ' When the key equals v27ТУП, the leftovers are u
                                                    ' and v27. So key 17 with the values above gives u2
                                                    ' = 5 and v27ТУП2 = 12.
                                                    If i2 = 0 Then
                                                        If v3 = v27ТУП Then
                                                            u2 = u
                                                            v27ТУП2 = v27
                                                            i2 = 1
                                                        End If
                                                    End If
                                                    ' i2 is always 1 here, because the 27x row was
                                                    ' admitted by a Case on the same three values.
                                                    If i2 = 1 Then
                                                        If True Then
                                                            'перебираем 20х
                                                            For j20 = 0 To vNumPozicIgrok20 - 1
                                                                ' The whole 20x table is scanned again from the
                                                                ' start, independent of the outer i20 position. The
                                                                ' row used at the top level can be picked again if
                                                                ' its key matches vA20 or vA20УП.
                                                                v3 = vPozicIgrok20(j20, 0)
                                                                ' The 20x key must equal one member of the first 27x
                                                                ' row's 20x pair. The order of the two values in the
                                                                ' Case only matters for which partner is chosen
                                                                ' below.
                                                                Select Case v3
                                                                    Case vA20, vA20УП
                                                                        f1 = 1
                                                                    Case Else
                                                                        f1 = 0
                                                                End Select
                                                                If f1 Then
                                                                    '20х
                                                                    vB20 = vPozicIgrok20(j20, 0)
                                                                    ' Only vB20УП is tested from this row, and the other
                                                                    ' columns are copied alongside it.
                                                                    vB20УП = vPozicIgrok20(j20, 1)
                                                                    vB20ПрУП = vPozicIgrok20(j20, 3)
                                                                    vB20ЯБ = vPozicIgrok20(j20, 4)
                                                                    vB20ТУП = vPozicIgrok20(j20, 5)
                                                                    ' A 20x row whose УП value has fAdvantage_loss true
                                                                    ' ends this branch before any 27x row beneath it is
                                                                    ' tried.
                                                                    If Not (f2.fAdvantage_loss(vB20УП)) Then
                                                                        'парируем 20x
                                                                        'сигнатура 20х'------------------------------------------------
                                                                        i3 = 0
                                                                        ' u3 becomes the member of the vA20/vA20УП pair that
                                                                        ' the 20x key did not match. If both members are
                                                                        ' equal, the first block wins and u3 is that same
                                                                        ' value, so vA20 = vA20УП = 6 gives u3 = 6.
                                                                        If i3 = 0 Then
                                                                            If v3 = vA20 Then
                                                                                u3 = vA20УП
                                                                                i3 = 1
                                                                            End If
                                                                        End If
                                                                        If i3 = 0 Then
                                                                            If v3 = vA20УП Then
                                                                                u3 = vA20
                                                                                i3 = 1
                                                                            End If
                                                                        End If
                                                                        If i3 = 1 Then
                                                                            ' The partner u3 must also have fAdvantage_loss
                                                                            ' false. Only then does the second 27x scan start,
                                                                            ' so a failing pair costs one call per matching 20x
                                                                            ' row.
                                                                            If Not (f2.fAdvantage_loss(u3)) Then
                                                                                'Будем перебирать 27 во вторую сигнатуру 20 и за борт--------------------------------------
                                                                                'Ищем 27х, которые не могут попасть во вторую сигнатуру 20 И ЗА БОРТ
                                                                                'перебираем 27х
                                                                                For j27 = 0 To vNumPozicIgrok27 - 1
                                                                                    ' A second 27x row is sought whose key is one of the
                                                                                    ' two chain values left after vA27, u2 or v27ТУП2.
                                                                                    ' The vA27 row itself can match only if its key also
                                                                                    ' equals one of them. Even then, the box test below
                                                                                    ' rejects it because its pair equals itself.
                                                                                    v3 = vPozicIgrok27(j27, 0)
                                                                                    Select Case v3
                                                                                        Case u2, v27ТУП2
                                                                                            f1 = 1
                                                                                        Case Else
                                                                                            f1 = 0
                                                                                    End Select
                                                                                    If f1 Then
                                                                                        'за борт
                                                                                        vC27 = vPozicIgrok27(j27, 0)
                                                                                        ' From this row, the pair in columns 3 and 4 is
                                                                                        ' compared with the vA pair. The 20x pair in columns
                                                                                        ' 1 and 2 drives the innermost scan.
                                                                                        vC20 = vPozicIgrok27(j27, 1)
                                                                                        vC20УП = vPozicIgrok27(j27, 2)
                                                                                        vC20ЯБ = vPozicIgrok27(j27, 3)
                                                                                        vC20ТУП = vPozicIgrok27(j27, 4)
                                                                                        ' A row is skipped when its pair in columns 3 and 4
                                                                                        ' equals the first 27x row's pair in either order. A
                                                                                        ' vA pair (4, 7) rejects vC pairs (4, 7) and (7, 4)
                                                                                        ' but keeps (4, 8). The empty Then branch is what
                                                                                        ' does the skipping.
                                                                                        If (vC20ЯБ = vA20ЯБ And vC20ТУП = vA20ТУП) Or (vC20ЯБ = vA20ТУП And vC20ТУП = vA20ЯБ) Then
                                                                                            'Не рассматриваем 27х с тем же ящиком, что и у первой 27х
                                                                                        Else
                                                                                            If True Then
                                                                                                'сигнатура 27х'------------------------------------------------
                                                                                                i4 = 0
                                                                                                ' u4 is whichever of u2 and v27ТУП2 the second 27x
                                                                                                ' key did not match. With u2 = 5, v27ТУП2 = 17 and
                                                                                                ' key 17, u4 = 5. When u2 and v27ТУП2 are equal, the
                                                                                                ' first block sets u4 to that shared value.
                                                                                                If i4 = 0 Then
                                                                                                    If v3 = u2 Then
                                                                                                        u4 = v27ТУП2
                                                                                                        i4 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i4 = 0 Then
                                                                                                    If v3 = v27ТУП2 Then
                                                                                                        u4 = u2
                                                                                                        i4 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i4 = 1 Then
                                                                                                    ' The leftover chain value must have fAdvantage_loss
                                                                                                    ' false before the final 20x scan is tried.
                                                                                                    If Not (f2.fAdvantage_loss(u4)) Then
                                                                                                        'Будем перебирать 20 с цена ящика за борт
                                                                                                        'Ищем 20x, которые не могут попасть во вторую сигнатуру 27 И В ЦЕНУ ЯЩИКА
                                                                                                        For k20 = 0 To vNumPozicIgrok20 - 1
                                                                                                            ' The innermost scan looks for a 20x row keyed by
                                                                                                            ' either member of the second 27x row's 20x pair. It
                                                                                                            ' mirrors the j20 scan done for the first 27x row.
                                                                                                            v3 = vPozicIgrok20(k20, 0)
                                                                                                            Select Case v3
                                                                                                                Case vC20, vC20УП
                                                                                                                    f1 = 1
                                                                                                                Case Else
                                                                                                                    f1 = 0
                                                                                                            End Select
                                                                                                            If f1 Then
                                                                                                                'в ЦЕНУ ЯЩИКА
                                                                                                                'сигнатура 20х'------------------------------------------------
                                                                                                                vD20 = vPozicIgrok20(k20, 0)
                                                                                                                ' As with the vB row, only the УП value in column 1
                                                                                                                ' is tested from this row.
                                                                                                                vD20УП = vPozicIgrok20(k20, 1)
                                                                                                                vD20ПрУП = vPozicIgrok20(k20, 3)
                                                                                                                vD20ЯБ = vPozicIgrok20(k20, 4)
                                                                                                                vD20ТУП = vPozicIgrok20(k20, 5)
                                                                                                                ' Both vD20УП and the pair partner u5 must have
                                                                                                                ' fAdvantage_loss false. If either is true, this k20
                                                                                                                ' row is dropped and the scan moves on.
                                                                                                                If Not (f2.fAdvantage_loss(vD20УП)) Then
                                                                                                                    i5 = 0
                                                                                                                    ' u5 is the member of vC20/vC20УП that the key did
                                                                                                                    ' not match, chosen the same way as u3.
                                                                                                                    If i5 = 0 Then
                                                                                                                        If v3 = vC20 Then
                                                                                                                            u5 = vC20УП
                                                                                                                            i5 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If i5 = 0 Then
                                                                                                                        If v3 = vC20УП Then
                                                                                                                            u5 = vC20
                                                                                                                            i5 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' i5 is always 1 here, since the k20 row was
                                                                                                                    ' admitted only on a key equal to vC20 or vC20УП.
                                                                                                                    If i5 = 1 Then
                                                                                                                        'парируем27 вставляем 20x
                                                                                                                        If Not (f2.fAdvantage_loss(u5)) Then
                                                                                                                            ' This is the final gate on the first 27x key.
                                                                                                                            ' fCourseIsResolved_2 must be true for n = 2, and
                                                                                                                            ' either Igrok is "0" or Igrok is "+" with
                                                                                                                            ' fCheck_DangerousCagesAtDagger false. And binds
                                                                                                                            ' tighter than Or, so the grouping is (Igrok = "+"
                                                                                                                            ' And Not ...) Or Igrok = "0". Without
                                                                                                                            ' short-circuiting, both functions run every time
                                                                                                                            ' this point is reached. A failure here only moves
                                                                                                                            ' on to the next k20 row.
                                                                                                                            If f2.fCourseIsResolved_2(vA27, n) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(vA27)) Or Igrok = "0") Then
                                                                                                                                ' The stored value is vA27 from the first 27x level,
                                                                                                                                ' not vC27. Exit Sub leaves all six loops at once,
                                                                                                                                ' so the first chain that closes, in table order,
                                                                                                                                ' decides the result.
                                                                                                                                vPozicIgrok = vA27
                                                                                                                                vFlag3 = 1
                                                                                                                                Exit Sub
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
                                                                                '-------------------------------------------------------------------------------------------------------------------------------------------------
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                    '----------------------------------------------------------------------------------------------------------------------------------------------------------
                                                    '----------------------------------------------------------------------------------------------------------------------------------------------------------
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        'ЗАМЫКАНИЕ В СВОЙ-ЧУЖОЙ
        If n = 1 Then
            'сигнатура 27x
            q = 0
            ' The Do loop runs the whole search at most twice. On the first pass (q = 0), a
            ' closing chain is accepted only if fCheck_3Igrok also approves vA27. If that pass
            ' accepts nothing, q becomes 1 and the same scan repeats without that extra test, so
            ' the work can double.
            Do

                '20x УП-1 Edvanta ящик-1 туз УП
                'сигнатура 20x
                For i20 = 0 To vNumPozicProtivnik20 - 1
                    ' vPozicProtivnik20 rows are read with the same column layout as the n = 2
                    ' branch uses: key in column 0 and УП in column 1.
                    v20 = vPozicProtivnik20(i20, 0)   'масть 20х
                    v20УП = vPozicProtivnik20(i20, 1)   'УП 20х
                    v20ПрУП = vPozicProtivnik20(i20, 3)   'пропущенное УП 20х
                    v20ЯБ = vPozicProtivnik20(i20, 4)   'ящик 20х
                    v20ТУП = vPozicProtivnik20(i20, 5)   'пропущенный туз УП 20х
                    ' This is the same entry test as in the n = 2 branch, with fAdvantage_prize_4Z
                    ' in place of fAdvantage_loss and the Protivnik flag in place of Igrok. A
                    ' Protivnik value other than "0" or "+" lets no row through, and fCheck_2F6 is
                    ' still called when the flag is "0".
                    If Not (f2.fAdvantage_prize_4Z(v20УП)) And _
                    (Protivnik = "0" Or (Protivnik = "+" And Not (f2.fCheck_2F6(v20УП, v20)))) Then
                        'сигнатура 13x
                        For i13 = 0 To vNumPozicProtivnik13 - 1    'перебираем позиции
                            v3 = vPozicProtivnik13(i13, 0)   '13x
                            v13ЯБ = vPozicProtivnik13(i13, 3) 'ЯБ 13x-й
                            v13УП = vPozicProtivnik13(i13, 4) 'УП-1 13х
                            v13ТУП = vPozicProtivnik13(i13, 5)   'прошедший туз УП 13x-й
                            ' v20 must equal the 13x key or one of columns 3, 4 and 5 for the
                            ' chain to continue. The two Case lines act as a single four-value
                            ' list.
                            Select Case v20
                                Case v3, v13ЯБ
                                    f1 = 1
                                Case v13УП, v13ТУП
                                    f1 = 1
                                Case Else
                                    f1 = 0
                            End Select
                            ' Any 13x row that shares no value with v20 is skipped here, before
                            ' its destinations are checked.
                            If f1 Then
                                v13 = vPozicProtivnik13(i13, 0)   'масть 13x-й
                                v13ЯБ2 = vPozicProtivnik13(i13, 3) 'ЯБ
                                v13УП2 = vPozicProtivnik13(i13, 4) 'УП
                                v13ТУП2 = vPozicProtivnik13(i13, 5) 'туз УП
                                ' Columns 8 and 9 give the 13x row's two destinations, and both
                                ' must have fAdvantage_prize_4Z false.
                                v1 = vPozicProtivnik13(i13, 8)   'куда засылаем 13х-й-й в 1-й ящик
                                v2 = vPozicProtivnik13(i13, 9)   'куда засылаем 13х-й-й во 2-й ящик
                                If Not (f2.fAdvantage_prize_4Z(v1)) And Not (f2.fAdvantage_prize_4Z(v2)) Then
                                    ' This is the same selection as before: the 13x value equal to
                                    ' v20 is dropped and the rest, in column order, become u, v27
                                    ' and v27ТУП, with the first equal column winning on
                                    ' duplicates. For example, v20 = 12 with row (5, 9, 12, 17)
                                    ' gives u = 5, v27 = 9 and v27ТУП = 17.
                                    i = 0
                                    If i = 0 Then
                                        If v20 = v3 Then
                                            u = v13ЯБ
                                            v27 = v13УП
                                            v27ТУП = v13ТУП
                                            i = 1
                                        End If
                                    End If
                                    If i = 0 Then
                                        If v20 = v13ЯБ Then
                                            u = v3
                                            v27 = v13УП
                                            v27ТУП = v13ТУП
                                            i = 1
                                        End If
                                    End If
                                    If i = 0 Then
                                        If v20 = v13УП Then
                                            u = v3
                                            v27 = v13ЯБ
                                            v27ТУП = v13ТУП
                                            i = 1
                                        End If
                                    End If
                                    ' As in the n = 2 branch, a match on column 5 puts column 3 in
                                    ' v27 and column 4 in v27ТУП.
                                    If i = 0 Then
                                        If v20 = v13ТУП Then
                                            u = v3
                                            v27 = v13ЯБ
                                            v27ТУП = v13УП
                                            i = 1
                                        End If
                                    End If
                                    ' i is always 1 here, because f1 was set by the same four
                                    ' comparisons.
                                    If i = 1 Then
                                        If True Then
                                            'сигнатура 27x
                                            For i27 = 0 To vNumPozicProtivnik27 - 1
                                                ' v3 is reused for the 27x key. A row is kept if
                                                ' that key equals u, v27 or v27ТУП.
                                                v3 = vPozicProtivnik27(i27, 0)
                                                Select Case v3
                                                    Case u, v27
                                                        f1 = 1
                                                    Case v27ТУП
                                                        f1 = 1
                                                    Case Else
                                                        f1 = 0
                                                End Select
                                                If f1 Then
                                                    '27x
                                                    vA27 = vPozicProtivnik27(i27, 0)   '27x
                                                    ' vA27 is kept as the candidate result. The 20x pair
                                                    ' drives the j20 scan, and the pair in columns 3 and
                                                    ' 4 is later compared with the second 27x row.
                                                    vA20 = vPozicProtivnik27(i27, 1)   'масть 20x
                                                    vA20УП = vPozicProtivnik27(i27, 2)   'УП-1 20х
                                                    vA20ЯБ = vPozicProtivnik27(i27, 3)   'ЯБ 20х
                                                    vA20ТУП = vPozicProtivnik27(i27, 4)  'прошедший туз УП 20х
                                                    'Будем перебирать 27 в сбрасывание и не в сбрасывание--------------------------------------
                                                    If True Then
                                                        'Перебираем сигнатуру 20x
                                                        'Ищем 27x которые не могут попасть
                                                        'сигнатура 20x
                                                        i2 = 0
                                                        ' These blocks remove the 27x key from the three
                                                        ' carried values. The two left, in order, become u2
                                                        ' and v27ТУП2, following the same rules as the n = 2
                                                        ' branch.
                                                        If i2 = 0 Then
                                                            If v3 = u Then
                                                                u2 = v27
                                                                v27ТУП2 = v27ТУП
                                                                i2 = 1
                                                            End If
                                                        End If
                                                        If i2 = 0 Then
                                                            If v3 = v27 Then
                                                                u2 = u
                                                                v27ТУП2 = v27ТУП
                                                                i2 = 1
                                                            End If
                                                        End If
                                                        If i2 = 0 Then
                                                            If v3 = v27ТУП Then
                                                                u2 = u
                                                                v27ТУП2 = v27
                                                                i2 = 1
                                                            End If
                                                        End If
                                                        ' i2 is always 1 here, because the 27x row was
                                                        ' admitted on one of the same three values.
                                                        If i2 = 1 Then
                                                            If True Then
                                                                'перебираем 20x
                                                                For j20 = 0 To vNumPozicProtivnik20 - 1
                                                                    ' The full vPozicProtivnik20 table is rescanned for
                                                                    ' a key equal to vA20 or vA20УП.
                                                                    v3 = vPozicProtivnik20(j20, 0)   '20x
                                                                    Select Case v3
                                                                        Case vA20, vA20УП
                                                                            f1 = 1
                                                                        Case Else
                                                                            f1 = 0
                                                                    End Select
                                                                    If f1 Then
                                                                        vB20 = vPozicProtivnik20(j20, 0)   'масть 20x
                                                                        vB20УП = vPozicProtivnik20(j20, 1)   'УП-1 20x
                                                                        vB20ПрУП = vPozicProtivnik20(j20, 3)   'пропущенное УП 20х
                                                                        vB20ЯБ = vPozicProtivnik20(j20, 4)   'ЯБ 20х
                                                                        vB20ТУП = vPozicProtivnik20(j20, 5)  'прошедший туз УП 20х
                                                                        ' The matched row's УП value must have
                                                                        ' fAdvantage_prize_4Z false before its partner is
                                                                        ' worked out.
                                                                        If Not (f2.fAdvantage_prize_4Z(vB20УП)) Then
                                                                            'сигнатура 20x'------------------------------------------------
                                                                            i3 = 0
                                                                            ' u3 is the pair member the key did not match, so
                                                                            ' vA20 = 3, vA20УП = 8 and key 8 give u3 = 3.
                                                                            If i3 = 0 Then
                                                                                If v3 = vA20 Then
                                                                                    u3 = vA20УП
                                                                                    i3 = 1
                                                                                End If
                                                                            End If
                                                                            If i3 = 0 Then
                                                                                If v3 = vA20УП Then
                                                                                    u3 = vA20
                                                                                    i3 = 1
                                                                                End If
                                                                            End If
                                                                            If i3 = 1 Then
                                                                                ' The partner must also have fAdvantage_prize_4Z
                                                                                ' false before a second 27x row is sought.
                                                                                If Not (f2.fAdvantage_prize_4Z(u3)) Then
                                                                                    'Будем перебирать 27 во вторую сигнатуру 20 за борт--------------------------------------
                                                                                    'перебираем 27х
                                                                                    For j27 = 0 To vNumPozicProtivnik27 - 1
                                                                                        ' The second 27x row needs a key equal to u2 or
                                                                                        ' v27ТУП2, the chain values left after vA27's key
                                                                                        ' was removed.
                                                                                        v3 = vPozicProtivnik27(j27, 0)
                                                                                        Select Case v3
                                                                                            Case u2, v27ТУП2
                                                                                                f1 = 1
                                                                                            Case Else
                                                                                                f1 = 0
                                                                                        End Select
                                                                                        If f1 Then
                                                                                            'за борт
                                                                                            vC27 = vPozicProtivnik27(j27, 0)   'масть 27х
                                                                                            vC20 = vPozicProtivnik27(j27, 1) 'масть 20х
                                                                                            vC20УП = vPozicProtivnik27(j27, 2)   'УП-1 20х
                                                                                            vC20ЯБ = vPozicProtivnik27(j27, 3)   'ЯБ 20х
                                                                                            vC20ТУП = vPozicProtivnik27(j27, 4)  'прошедший туз УП 20х
                                                                                            ' A second 27x row with the same pair in columns 3
                                                                                            ' and 4 as the vA row, in either order, is skipped
                                                                                            ' by the empty Then branch.
                                                                                            If (vC20ЯБ = vA20ЯБ And vC20ТУП = vA20ТУП) Or (vC20ЯБ = vA20ТУП And vC20ТУП = vA20ЯБ) Then
                                                                                                'Не рассматриваем 27х с тем же ящиком, что и у первой 27х
                                                                                            Else
                                                                                                If True Then
                                                                                                    'сигнатура 27х'------------------------------------------------
                                                                                                    i4 = 0
                                                                                                    ' u4 is the one of u2 and v27ТУП2 not matched by
                                                                                                    ' this key. It must pass fAdvantage_prize_4Z for the
                                                                                                    ' chain to go on.
                                                                                                    If i4 = 0 Then
                                                                                                        If v3 = u2 Then
                                                                                                            u4 = v27ТУП2
                                                                                                            i4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If i4 = 0 Then
                                                                                                        If v3 = v27ТУП2 Then
                                                                                                            u4 = u2
                                                                                                            i4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If i4 = 1 Then
                                                                                                        If Not (f2.fAdvantage_prize_4Z(u4)) Then
                                                                                                            'Будем перебирать 20 с цена ящика за борт
                                                                                                            'Ищем 20x, которые не могут попасть во вторую сигнатуру 27 И В ЦЕНУ ЯЩИКА
                                                                                                            For k20 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                ' The innermost scan looks for a vPozicProtivnik20
                                                                                                                ' row keyed by vC20 or vC20УП.
                                                                                                                v3 = vPozicProtivnik20(k20, 0)
                                                                                                                Select Case v3
                                                                                                                    Case vC20, vC20УП
                                                                                                                        f1 = 1
                                                                                                                    Case Else
                                                                                                                        f1 = 0
                                                                                                                End Select
                                                                                                                If f1 Then
                                                                                                                    'в ЦЕНУ ЯЩИКА
                                                                                                                    'сигнатура 20х'------------------------------------------------
                                                                                                                    vD20 = vPozicProtivnik20(k20, 0)
                                                                                                                    vD20УП = vPozicProtivnik20(k20, 1)
                                                                                                                    vD20ПрУП = vPozicProtivnik20(k20, 3)
                                                                                                                    vD20ЯБ = vPozicProtivnik20(k20, 4)
                                                                                                                    vD20ТУП = vPozicProtivnik20(k20, 5)
                                                                                                                    ' vD20УП must have fAdvantage_prize_4Z false, or
                                                                                                                    ' this k20 row is dropped.
                                                                                                                    If Not (f2.fAdvantage_prize_4Z(vD20УП)) Then
                                                                                                                        ' u5 is the other member of the vC20/vC20УП pair,
                                                                                                                        ' and it is the last value tested before the gate
                                                                                                                        ' below.
                                                                                                                        i5 = 0
                                                                                                                        If i5 = 0 Then
                                                                                                                            If v3 = vC20 Then
                                                                                                                                u5 = vC20УП
                                                                                                                                i5 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If i5 = 0 Then
                                                                                                                            If v3 = vC20УП Then
                                                                                                                                u5 = vC20
                                                                                                                                i5 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If i5 = 1 Then
                                                                                                                            'парируем27 вставляем 20x
                                                                                                                            If Not (f2.fAdvantage_prize_4Z(u5)) Then
                                                                                                                                ' The gate here is stricter than in the n = 2
                                                                                                                                ' branch: fCourseIsResolved_2 must hold for both n,
                                                                                                                                ' which is 1 here, and for 2. The dagger test then
                                                                                                                                ' depends on the Igrok flag, not Protivnik, with the
                                                                                                                                ' same And-before-Or grouping as before. All three
                                                                                                                                ' calls are made whenever this point is reached.
                                                                                                                                If f2.fCourseIsResolved_2(vA27, n) And f2.fCourseIsResolved_2(vA27, 2) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(vA27)) Or Igrok = "0") Then
                                                                                                                                    ' On the first pass, fCheck_3Igrok must also approve
                                                                                                                                    ' vA27. If it does not, the If q = 1 test below is
                                                                                                                                    ' false too, so the scan moves on to the next k20
                                                                                                                                    ' row and may still find a later chain that passes.
                                                                                                                                    If q = 0 Then
                                                                                                                                        If f2.fCheck_3Igrok(vA27) Then
                                                                                                                                            vPozicIgrok = vA27
                                                                                                                                            vFlag3 = 1
                                                                                                                                            ' Exit Do skips the pass counter, and nothing
                                                                                                                                            ' follows the loop, so the method returns with
                                                                                                                                            ' vPozicIgrok set.
                                                                                                                                            Exit Do
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' On the second pass, the first chain that passes
                                                                                                                                    ' the gate is accepted without fCheck_3Igrok. The
                                                                                                                                    ' scan order is unchanged, so this is the earliest
                                                                                                                                    ' such chain in table order.
                                                                                                                                    If q = 1 Then
                                                                                                                                        vPozicIgrok = vA27
                                                                                                                                        vFlag3 = 1
                                                                                                                                        Exit Do
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            Next
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next
                                                                                    '-------------------------------------------------------------------------------------------------------------------------------------------------

                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                        '----------------------------------------------------------------------------------------------------------------------------------------------------------
                                                        '----------------------------------------------------------------------------------------------------------------------------------------------------------

                                                    End If
                                                End If
                                            Next
                                        End If
                                        '----------------------------------------------------------------------------------------------------------------------------------------------------------
                                        '----------------------------------------------------------------------------------------------------------------------------------------------------------
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                ' This point is reached only when a whole pass ends without Exit Do. After the
                ' first pass q goes to 1 and the Do repeats. If the only closing chain has vA27 =
                ' 12 and fCheck_3Igrok(12) is false, pass one stores nothing and pass two stores
                ' 12.
                If q = 0 Then
                    q = q + 1
                Else
                    ' A second pass with no accepted chain ends the Do here.
                    Exit Do
                End If
            Loop
        End If
    End Sub
End Class
