' Searches six tables (vPozicProtivnik20, 30, 13, 27, 15 and 24, each with its own row count) for
' one row of vPozicProtivnik20 that passes a nested chain of value matches and f2 checks, and
' reports that row through the fields vPozicIgrok and vFlag3. Control moves strictly inward: each
' table is scanned only for rows whose key column equals a value taken from the current row of the
' enclosing table. The values left over at one level become the match keys for the next level. The
' tables and their counts must be filled before the call, and the method only reads them. The
' first chain that clears every level, in table order, wins and ends the method at once; if no
' chain does, the two result fields are left untouched.
Partial Public Class myPriv1

#Region "Защита - в неф-2014" 'описание процедур в mu_Protection.txt

    ''' <summary>
    ''' Takes no arguments and returns nothing, so its only effects are the two field writes just
    ''' before its single early exit. Every condition here uses And, not AndAlso, so all the f2
    ''' calls in one condition run even when an earlier operand is already False.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_13Z_12_Plus_12_13()
        ' The three vZamenya0 values hold the positions of the vPozicProtivnik13 row that remain
        ' after the one equal to vPoleProtivnika20 is removed. vZamenya1a and vZamenya1b hold the
        ' two that remain after the vPozicProtivnik27 match removes one more.
        Dim vZamenya0a, vZamenya0b, vZamenya0c As Integer
        Dim vZamenya1a, vZamenya1b As Integer
        Dim tv_vFiguraProtivnik15 As Integer
        ' Each vFlagZamena flag is reset to 0 before its selection block and set to 1 by the first
        ' branch that matches, so later branches in the same block are skipped and only one choice
        ' is made per row.
        Dim vFlagZamena0, vFlagZamena1, vFlagZamena2 As Integer
        Dim vPoleProtivnika20, vFiguraProtivnika20, vFrom_vPoleProtivnika20, vTo_vPoleProtivnika20, vHod_vPoleProtivnika20 As Integer
        Dim vPoleProtivnika30 As Integer
        Dim vPoleProtivnika13, vPoleProtivnika13a, vPoleProtivnika13b, vPoleProtivnika13c As Integer
        Dim tvFiguraProtivnik13, tvFiguraProtivnik13a, tvFiguraProtivnik13b, tvFiguraProtivnik13c As Integer
        Dim tvFrom_vFiguraProtivnik13, tvFrom_vFiguraProtivnik13a As Integer
        Dim vPoleProtivnika27, tvFiguraProtivnik27, tvFiguraProtivnik27a, tvFiguraProtivnik27b As Integer
        Dim tvFrom_vFiguraProtivnik27, tvTo_vFiguraProtivnik27 As Integer
        Dim vPoleProtivnika15, tvFiguraProtivnik15, tvFiguraProtivnik15a, tvFiguraProtivnik15b As Integer
        Dim tvFrom_vFiguraProtivnik15, tvTo_vFiguraProtivnik15, tvHod_vFiguraProtivnik15 As Integer
        Dim vPoleProtivnika24, tvFiguraProtivnik24, tvFiguraProtivnik24a, tvFiguraProtivnik24b As Integer
        Dim tvFrom_vFiguraProtivnik24a, tvFrom_vFiguraProtivnik24b, tvHod_vFiguraProtivnik24 As Integer

        ' Outer candidate loop. With a count of 0 or less nothing runs, and vPozicIgrok and vFlag3
        ' stay as they were. Rows are tried in index order, so a lower i6 wins over a higher one
        ' that would also qualify.
        For i6 As Integer = 0 To vNumPozicProtivnik20 - 1
            ' Column 0 is the value finally written to vPozicIgrok, and it is also the key
            ' searched for in vPozicProtivnik30 and vPozicProtivnik13.
            vPoleProtivnika20 = vPozicProtivnik20(i6, 0)
            vFiguraProtivnika20 = vPozicProtivnik20(i6, 1)
            vFrom_vPoleProtivnika20 = vPozicProtivnik20(i6, 3)
            vTo_vPoleProtivnika20 = vPozicProtivnik20(i6, 4)
            vHod_vPoleProtivnika20 = vPozicProtivnik20(i6, 5)
            ' Only rows that pass fPosRoundPos and fail fAdvantage_prize_4Z on the column-1 value
            ' go on to the deeper search.
            If f2.fPosRoundPos(vPoleProtivnika20, vFiguraProtivnika20) And Not f2.fAdvantage_prize_4Z(vFiguraProtivnika20) Then 'если есть возможность выиграть фигуру

                ' Only column 0 of vPozicProtivnik30 is read, so this loop acts as an existence
                ' check. If several rows match vPoleProtivnika20, the same inner search simply
                ' repeats; because success exits at once, the result is the same as with a single
                ' match.
                For i3 As Integer = 0 To vNumPozicProtivnik30 - 1 'есть ли  слон11   C 'Есть ли оборотня на вертикали, диагонали или ходе коня
                    vPoleProtivnika30 = vPozicProtivnik30(i3, 0)
                    Select Case vPoleProtivnika30
                        ' A Case value here need not be a constant. This branch is taken when the
                        ' vPozicProtivnik30 row holds the same value as the current candidate.
                        Case vPoleProtivnika20
                            ' Looks for rows of vPozicProtivnik13 whose column 0, 3, 4 or 5
                            ' contains the candidate value; those four columns are treated as one
                            ' group of four positions.
                            For i As Integer = 0 To vNumPozicProtivnik13 - 1
                                vPoleProtivnika13 = vPozicProtivnik13(i, 0)
                                vPoleProtivnika13a = vPozicProtivnik13(i, 3)
                                vPoleProtivnika13b = vPozicProtivnik13(i, 4)
                                vPoleProtivnika13c = vPozicProtivnik13(i, 5)
                                Select Case vPoleProtivnika20
                                    ' The row matches if any of its four positions equals
                                    ' vPoleProtivnika20. Which of the four matched is worked out
                                    ' below.
                                    Case vPoleProtivnika13, vPoleProtivnika13a, vPoleProtivnika13b, vPoleProtivnika13c
                                        tvFiguraProtivnik13 = vPozicProtivnik13(i, 0)
                                        tvFiguraProtivnik13a = vPozicProtivnik13(i, 3)
                                        tvFiguraProtivnik13b = vPozicProtivnik13(i, 4)
                                        tvFiguraProtivnik13c = vPozicProtivnik13(i, 5)
                                        ' Columns 8 and 9 of the matched row are the only values
                                        ' tested at this level. The row is dropped when either of
                                        ' them passes fAdvantage_prize_4Z.
                                        tvFrom_vFiguraProtivnik13 = vPozicProtivnik13(i, 8)
                                        tvFrom_vFiguraProtivnik13a = vPozicProtivnik13(i, 9)
                                        If Not f2.fAdvantage_prize_4Z(tvFrom_vFiguraProtivnik13) _
                                            And Not f2.fAdvantage_prize_4Z(tvFrom_vFiguraProtivnik13a) Then
                                            ' Picks the three positions of the row other than the
                                            ' one equal to vPoleProtivnika20, checking columns 0,
                                            ' 3, 4 and 5 in that order.
                                            vFlagZamena0 = 0
                                            If vFlagZamena0 = 0 Then
                                                ' Example: columns 0, 3, 4 and 5 hold 10, 20, 30 and
                                                ' 40, and vPoleProtivnika20 is 30. The first two
                                                ' checks fail and the third matches, so
                                                ' vZamenya0a/b/c become 10, 20 and 40.
                                                If vPoleProtivnika20 = vPoleProtivnika13 Then
                                                    'определяем новые координаты для cлона
                                                    vZamenya0a = vPoleProtivnika13a 'пешка
                                                    vZamenya0b = vPoleProtivnika13b 'пешка
                                                    vZamenya0c = vPoleProtivnika13c 'пешка
                                                    vFlagZamena0 = 1
                                                End If
                                            End If
                                            ' If the candidate value appears in two columns, the
                                            ' earlier column wins and the later duplicate stays
                                            ' among the leftovers. Example: columns 30, 30, 20, 40
                                            ' with candidate 30 match on column 0 and give
                                            ' leftovers 30, 20 and 40.
                                            If vFlagZamena0 = 0 Then
                                                If vPoleProtivnika20 = vPoleProtivnika13a Then
                                                    'определяем новые координаты для cлона
                                                    vZamenya0a = vPoleProtivnika13
                                                    vZamenya0b = vPoleProtivnika13b
                                                    vZamenya0c = vPoleProtivnika13c
                                                    vFlagZamena0 = 1
                                                End If
                                            End If
                                            If vFlagZamena0 = 0 Then
                                                If vPoleProtivnika20 = vPoleProtivnika13b Then
                                                    'определяем новые координаты для cлона
                                                    vZamenya0a = vPoleProtivnika13
                                                    vZamenya0b = vPoleProtivnika13a
                                                    vZamenya0c = vPoleProtivnika13c
                                                    vFlagZamena0 = 1
                                                End If
                                            End If
                                            If vFlagZamena0 = 0 Then
                                                If vPoleProtivnika20 = vPoleProtivnika13c Then
                                                    'определяем новые координаты для cлона
                                                    vZamenya0a = vPoleProtivnika13
                                                    vZamenya0b = vPoleProtivnika13a
                                                    vZamenya0c = vPoleProtivnika13b
                                                    vFlagZamena0 = 1
                                                End If
                                            End If

                                            ' vFlagZamena0 is always 1 at this point, because the
                                            ' Case above admits only rows where one of the four
                                            ' checks matches.
                                            If vFlagZamena0 = 1 Then
                                                'если поля освобождаемy слону ,после перехода  пустые
                                                If True Then
                                                    ' Second level: scans vPozicProtivnik27 for rows
                                                    ' whose column 0 equals one of the three leftover
                                                    ' positions. Every such row is tried, not just the
                                                    ' first.
                                                    For i1 As Integer = 0 To vNumPozicProtivnik27 - 1 'есть ли пешка 12    A 'Есть ли оборотня на линии хода пешки 12
                                                        vPoleProtivnika27 = vPozicProtivnik27(i1, 0)
                                                        Select Case vPoleProtivnika27
                                                            Case vZamenya0a, vZamenya0b, vZamenya0c
                                                                tvFiguraProtivnik27 = vPozicProtivnik27(i1, 0)
                                                                tvFiguraProtivnik27a = vPozicProtivnik27(i1, 1)
                                                                tvFiguraProtivnik27b = vPozicProtivnik27(i1, 2)
                                                                tvFrom_vFiguraProtivnik27 = vPozicProtivnik27(i1, 3)
                                                                tvTo_vFiguraProtivnik27 = vPozicProtivnik27(i1, 4)
                                                                ' Columns 1 and 2 of the vPozicProtivnik27 row must
                                                                ' both fail fAdvantage_prize_4Z. Columns 3 and 4 are
                                                                ' kept for comparison with the vPozicProtivnik15 and
                                                                ' vPozicProtivnik24 rows further in.
                                                                If Not f2.fAdvantage_prize_4Z(tvFiguraProtivnik27b) _
                                                                    And Not f2.fAdvantage_prize_4Z(tvFiguraProtivnik27a) Then
                                                                    ' Same first-match selection as before, now over
                                                                    ' three values: the one equal to column 0 is
                                                                    ' removed, and the other two go to vZamenya1a and
                                                                    ' vZamenya1b. Example: leftovers 10, 20 and 40 with
                                                                    ' column 0 equal to 20 give vZamenya1a = 10 and
                                                                    ' vZamenya1b = 40.
                                                                    vFlagZamena1 = 0
                                                                    If vFlagZamena1 = 0 Then
                                                                        If vPoleProtivnika27 = vZamenya0a Then
                                                                            'определяем новые координаты для пешки
                                                                            vZamenya1a = vZamenya0b 'пешка
                                                                            vZamenya1b = vZamenya0c 'пешка
                                                                            vFlagZamena1 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlagZamena1 = 0 Then
                                                                        If vPoleProtivnika27 = vZamenya0b Then
                                                                            'определяем новые координаты для пешки
                                                                            vZamenya1a = vZamenya0a 'пешка
                                                                            vZamenya1b = vZamenya0c 'пешка
                                                                            vFlagZamena1 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlagZamena1 = 0 Then
                                                                        If vPoleProtivnika27 = vZamenya0c Then
                                                                            'определяем новые координаты для пешки
                                                                            vZamenya1a = vZamenya0a 'пешка
                                                                            vZamenya1b = vZamenya0b 'пешка
                                                                            vFlagZamena1 = 1
                                                                        End If
                                                                    End If

                                                                    If vFlagZamena1 = 1 Then
                                                                        ' Both remaining positions must fail
                                                                        ' fAdvantage_prize_4Z before the third level is
                                                                        ' searched.
                                                                        If Not f2.fAdvantage_prize_4Z(vZamenya1a) _
                                                                        And Not f2.fAdvantage_prize_4Z(vZamenya1b) Then
                                                                            ' Third level: finds rows of vPozicProtivnik15 keyed
                                                                            ' on the same column-0 value as the
                                                                            ' vPozicProtivnik27 row, since tvFiguraProtivnik27
                                                                            ' was read from that column.
                                                                            For i2 As Integer = 0 To vNumPozicProtivnik15 - 1 'есть ли ферзь 24   B 'Есть ли ферзь в одной линии с пешкой 26
                                                                                vPoleProtivnika15 = vPozicProtivnik15(i2, 0)
                                                                                Select Case vPoleProtivnika15
                                                                                    Case tvFiguraProtivnik27
                                                                                        tvFiguraProtivnik15 = vPozicProtivnik15(i2, 0)
                                                                                        ' Columns 1 and 2 become the two keys for the last
                                                                                        ' table. Column 3 is compared with columns 3 and 4
                                                                                        ' of the vPozicProtivnik27 row, and columns 6 and 7
                                                                                        ' go through fAdvantage_prize_4Z.
                                                                                        tvFiguraProtivnik15a = vPozicProtivnik15(i2, 1)
                                                                                        tvFiguraProtivnik15b = vPozicProtivnik15(i2, 2)
                                                                                        tvFrom_vFiguraProtivnik15 = vPozicProtivnik15(i2, 6)
                                                                                        tvTo_vFiguraProtivnik15 = vPozicProtivnik15(i2, 7)
                                                                                        tvHod_vFiguraProtivnik15 = vPozicProtivnik15(i2, 3)
                                                                                        ' The row is rejected if its column 3 equals
                                                                                        ' tvFrom_vFiguraProtivnik27 or
                                                                                        ' tvTo_vFiguraProtivnik27, or if column 6 or 7
                                                                                        ' passes fAdvantage_prize_4Z.
                                                                                        If Not (tvHod_vFiguraProtivnik15 = tvFrom_vFiguraProtivnik27) _
                                                                                            And Not (tvHod_vFiguraProtivnik15 = tvTo_vFiguraProtivnik27) _
                                                                                            And Not f2.fAdvantage_prize_4Z(tvFrom_vFiguraProtivnik15) _
                                                                                          And Not f2.fAdvantage_prize_4Z(tvTo_vFiguraProtivnik15) _
                                                                                            Then

                                                                                            ' Last level: finds rows of vPozicProtivnik24 whose
                                                                                            ' column 0 equals column 1 or column 2 of the
                                                                                            ' vPozicProtivnik15 row.
                                                                                            For i3a As Integer = 0 To vNumPozicProtivnik24 - 1 'есть ли пешка 17   D - защищающая 'Есть ли пешка на защите
                                                                                                vPoleProtivnika24 = vPozicProtivnik24(i3a, 0)
                                                                                                Select Case vPoleProtivnika24
                                                                                                    Case tvFiguraProtivnik15a, tvFiguraProtivnik15b
                                                                                                        tvFiguraProtivnik24 = vPozicProtivnik24(i3a, 1)
                                                                                                        tvFiguraProtivnik24a = vPozicProtivnik24(i3a, 4)
                                                                                                        tvFiguraProtivnik24b = vPozicProtivnik24(i3a, 5)
                                                                                                        ' Columns 2 and 3 form a pair that is compared with
                                                                                                        ' the vPozicProtivnik27 pair below. Columns 1, 4 and
                                                                                                        ' 5 are used only as inputs to fAdvantage_prize_4Z.
                                                                                                        tvFrom_vFiguraProtivnik24a = vPozicProtivnik24(i3a, 2)
                                                                                                        tvFrom_vFiguraProtivnik24b = vPozicProtivnik24(i3a, 3)
                                                                                                        ' In the next test, And binds tighter than Or, so it
                                                                                                        ' reads as (column 2 = from27 And column 3 = to27)
                                                                                                        ' Or (column 2 = to27 And column 3 = from27). The
                                                                                                        ' row is passed over when its pair equals the
                                                                                                        ' vPozicProtivnik27 pair in either order; for
                                                                                                        ' example, 5,9 and 9,5 both match a pair of 5,9.
                                                                                                        tvHod_vFiguraProtivnik24 = vPozicProtivnik24(i3a, 0)
                                                                                                        'если пешки на защите
                                                                                                        If tvFrom_vFiguraProtivnik24a = tvFrom_vFiguraProtivnik27 _
                                                                                                            And tvFrom_vFiguraProtivnik24b = tvTo_vFiguraProtivnik27 _
                                                                                                            Or tvFrom_vFiguraProtivnik24a = tvTo_vFiguraProtivnik27 _
                                                                                                            And tvFrom_vFiguraProtivnik24b = tvFrom_vFiguraProtivnik27 _
                                                                                                            Then

                                                                                                        Else
                                                                                                            ' Reached only when the pair differs from the
                                                                                                            ' vPozicProtivnik27 pair. Neither column 2 nor
                                                                                                            ' column 3 may equal column 3 of the
                                                                                                            ' vPozicProtivnik15 row, and columns 1, 4 and 5 must
                                                                                                            ' all fail fAdvantage_prize_4Z.
                                                                                                            If Not (tvFrom_vFiguraProtivnik24a = tvHod_vFiguraProtivnik15) _
                                                                                                                And Not (tvFrom_vFiguraProtivnik24b = tvHod_vFiguraProtivnik15) _
                                                                                                                And Not f2.fAdvantage_prize_4Z(tvFiguraProtivnik24) _
                                                                                                                And Not f2.fAdvantage_prize_4Z(tvFiguraProtivnik24a) _
                                                                                                                And Not f2.fAdvantage_prize_4Z(tvFiguraProtivnik24b) _
                                                                                                                    Then

                                                                                                                ' Keeps whichever of columns 1 and 2 of the
                                                                                                                ' vPozicProtivnik15 row this row was not keyed on.
                                                                                                                ' If both columns hold the same value, column 1
                                                                                                                ' matches first and that same value is kept.
                                                                                                                vFlagZamena2 = 0
                                                                                                                If vFlagZamena2 = 0 Then
                                                                                                                    If vPoleProtivnika24 = tvFiguraProtivnik15a Then
                                                                                                                        'определяем новые координаты для пешки
                                                                                                                        tv_vFiguraProtivnik15 = tvFiguraProtivnik15b 'пешка
                                                                                                                        vFlagZamena2 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vFlagZamena2 = 0 Then
                                                                                                                    If vPoleProtivnika24 = tvFiguraProtivnik15b Then
                                                                                                                        'определяем новые координаты для пешки
                                                                                                                        tv_vFiguraProtivnik15 = tvFiguraProtivnik15a 'пешка
                                                                                                                        vFlagZamena2 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vFlagZamena2 = 1 Then
                                                                                                                    ' The value that was not used as the key must also
                                                                                                                    ' fail fAdvantage_prize_4Z.
                                                                                                                    If Not f2.fAdvantage_prize_4Z(tv_vFiguraProtivnik15) Then
                                                                                                                        ' fCourseIsResolved_2 is the last gate and the only
                                                                                                                        ' call given the candidate value itself, together
                                                                                                                        ' with the constant 2. It runs only after every
                                                                                                                        ' table level has matched.
                                                                                                                        If f2.fCourseIsResolved_2(vPoleProtivnika20, 2) Then 'ресурсы и простые условия
                                                                                                                            ' The result is the column-0 value of the
                                                                                                                            ' vPozicProtivnik20 row, not any value from the
                                                                                                                            ' inner tables. vFlag3 is set to 1 alongside it, and
                                                                                                                            ' neither field is written on any other path.
                                                                                                                            vPozicIgrok = vPoleProtivnika20
                                                                                                                            vFlag3 = 1
                                                                                                                            ' Leaves all six loops at once, so no later row of
                                                                                                                            ' any table is examined once one chain succeeds.
                                                                                                                            Exit Sub
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    Case Else
                                                                                                End Select
                                                                                            Next i3a

                                                                                        End If
                                                                                    Case Else
                                                                                End Select
                                                                            Next i2

                                                                        End If
                                                                    End If
                                                                End If
                                                            Case Else
                                                        End Select
                                                    Next i1
                                                End If 'если поля освобождаемy слону ,после перехода  пустые
                                            End If
                                        End If

                                    ' Rows of vPozicProtivnik13 that contain the candidate in none
                                    ' of their four columns are passed over.
                                    Case Else
                                End Select
                            Next i


                        ' When the vPozicProtivnik30 row holds a different value, nothing is done
                        ' for that row and the scan moves to the next one.
                        Case Else

                    End Select


                Next i3 'есть ли  слон11 

            End If
        Next i6

    End Sub

#End Region

End Class
