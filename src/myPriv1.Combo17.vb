' Looks through tables of rows holding cells and numbers for a chain of six rows that link to one
' another, and on the first complete chain writes one cell to vPozicIgrok, sets vFlag3 to 1 and
' returns. When n is 2, fCombo17 searches the vPozicIgrok15/20/24 tables with the Igrok mark and
' the f2.fAdvantage_loss and f2.fNotToLoseAdvantage tests. When n is 1, it searches the
' vPozicProtivnik15/20/24 tables with the Protivnik mark and the f2.fAdvantage_prize_4Z and
' f2.fAdvantage_prize tests. It exchanges state with the rest of the class through the fields
' vPos1_1, vPos2_1, vPos3_1, vPozicIgrok and vFlag3. The tables and their row counts must be
' filled before the call.
Partial Public Class myPriv1

#Region "4Z"
    ''' <summary>
    ''' Each level keeps a row only when its cells or numbers match values from the levels above. A
    ''' chain joins a ...20 row (m), a ...24 row (c), a ...15 row (n_point1), a second ...24 row
    ''' (n_point4), a second ...15 row (n_point3) and a third ...15 row (n_point5). Every loop
    ''' counts up from row 0, so the first qualifying chain in table order decides the result. For n
    ''' other than 1 or 2, an empty table or no complete chain, vPozicIgrok and vFlag3 keep their
    ''' old values. vFlag3 is only ever set to 1 here, so a 1 left from an earlier call looks the
    ''' same as a hit.
    ''' </summary>
    Private Sub fCombo17(ByVal n As Integer)
        Dim n_point1 As Integer, n_point2 As Integer, n_point3 As Integer, n_point4 As Integer, n_point5 As Integer
        ' Each of these holds a cell or number copied from one level's current row.
        ' flag_pos1_4Z_avantage, n_16_17, pozic1_1_16_14, n_point2, n_4Z_3, n_4Z_6 and n_4Z_7 are
        ' 0/1 match results that are reset before every test. n_point2 is used as one of these
        ' flags, not as a loop index.
        Dim pozic1_3, pozic1_4Z_3, pozic1_4Z_4, pozic1_4Z_5, pozic1_4Z_6, pozic1_4Z_7, pozic1_4Z_8, pozic1_4Z_9, pozic1_4Z_10, pozic1_6_5, pozic1_6_7, pozic1_16_6, pozic1_16_8, pozic1_1_4Z_4, pozic1_1_4Z_5, pozic1_1_4Z_6, pozic1_1_4Z_7, pozic1_6_1, pozic1_6_2, pozic1_1_16_4, pozic1_1_16_6, pozic1_16_17, pozic1_16_18, pozic1_16_19, pozic1_1_16_19, pozic1_1_16_20, pozic1_1_16_21, pozic1_1_16_22, flag_pos1_4Z_avantage, pozic1_1_16, pozic2_16, point2_16, n_16_17, n_4Z_3, n_4Z_6, n_4Z_7, pozic1_1_16_14, pozic1_1_16_avant, pozic1_1_16_avant_1, pozic3_6, pozic1_16_y1, pozic1_16_y2, pozic1_6_y, pozic1_6_y2, pozic1_16_5_y1, pozic1_16_5_y2 As Integer
        Dim m As Integer 'счетчик
        Dim c As Integer 'счетчик
        ' The n = 1 branch further down repeats this search step for step on the vPozicProtivnik
        ' tables.
        If n = 2 Then 'для второго игрока
            ' Level 1. With a count of 0 the body never runs. Columns 0 and 1 are the two cells
            ' that level 6 looks up again, and columns 3, 4 and 5 are the three numbers that
            ' levels 2 and 3 must hit.
            For m = 0 To vNumPozicIgrok20 - 1 'перебор по всем позициям из массива vPozicIgrok20()
                pozic1_4Z_3 = vPozicIgrok20(m, 0) 'поле
                pozic1_4Z_7 = vPozicIgrok20(m, 1) 'поле
                pozic1_4Z_9 = vPozicIgrok20(m, 3) 'поле
                pozic1_4Z_10 = vPozicIgrok20(m, 4) 'поле
                pozic1_16_5_y1 = vPozicIgrok20(m, 5) 'поле

                ' Both level-1 cells must make f2.fAdvantage_loss return False before any deeper
                ' table is scanned, so one failing cell skips every deeper search for this row.
                If Not (f2.fAdvantage_loss(pozic1_4Z_3)) And Not (f2.fAdvantage_loss(pozic1_4Z_7)) Then 'пустые поля
                    ' Level 2. Each row gives two cells (columns 0 and 1) that level 3 looks up,
                    ' two cells (columns 4 and 5) that are tested right after, and two numbers
                    ' (columns 2 and 3) that are compared with the level-1 numbers.
                    For c = 0 To vNumPozicIgrok24 - 1 'перебор по всем позициям из массива vPozicIgrok24()
                        pozic1_6_5 = vPozicIgrok24(c, 0) 'поле
                        pozic1_6_7 = vPozicIgrok24(c, 1) 'поле
                        pozic1_16_6 = vPozicIgrok24(c, 4) 'поле
                        pozic1_16_8 = vPozicIgrok24(c, 5) 'поле
                        pozic1_1_4Z_6 = vPozicIgrok24(c, 2) 'номер
                        pozic1_1_4Z_7 = vPozicIgrok24(c, 3) 'номер

                        flag_pos1_4Z_avantage = 0 'наличие преимущества
                        If flag_pos1_4Z_avantage = 0 Then
                            ' Column 2 is tried first. If it equals any of the three level-1
                            ' numbers, it becomes pozic1_1_16 and column 3 becomes pozic2_16.
                            Select Case pozic1_1_4Z_6
                                Case pozic1_4Z_9, pozic1_4Z_10, pozic1_16_5_y1 : flag_pos1_4Z_avantage = 1
                                    pozic1_1_16 = pozic1_1_4Z_6 : pozic2_16 = pozic1_1_4Z_7
                            End Select
                        End If

                        ' Column 3 is tried, with the roles swapped, only when column 2 missed.
                        ' Example: level-1 numbers 7, 12 and 15 with row numbers 4 and 12 give
                        ' pozic1_1_16 = 12 and pozic2_16 = 4. If neither number is in the set, the
                        ' flag stays 0 and the row is skipped. Level 5 must meet pozic1_1_16
                        ' again, and level 6 must meet pozic2_16.
                        If flag_pos1_4Z_avantage = 0 Then
                            Select Case pozic1_1_4Z_7
                                Case pozic1_4Z_9, pozic1_4Z_10, pozic1_16_5_y1 : flag_pos1_4Z_avantage = 1
                                    pozic1_1_16 = pozic1_1_4Z_7 : pozic2_16 = pozic1_1_4Z_6
                            End Select
                        End If

                        If flag_pos1_4Z_avantage = 1 Then 'если есть преимущество
                            ' Both extra cells of the level-2 row must make f2.fNotToLoseAdvantage
                            ' return True. The second argument is the column-2 number whichever
                            ' column matched, followed by -1 and 2.
                            If f2.fNotToLoseAdvantage(pozic1_16_6, pozic1_1_4Z_6, -1, 2) = True And f2.fNotToLoseAdvantage(pozic1_16_8, pozic1_1_4Z_6, -1, 2) Then

                                ' Level 3 uses only the rows of vPozicIgrok15 whose column 0 is
                                ' one of the two level-2 cells. Columns 1, 2, 6 and 7 give four
                                ' cells to test, and column 3 gives a number.
                                For n_point1 = 0 To vNumPozicIgrok15 - 1 'перебор по всем позициям из массива vPozicIgrok15()
                                    ' vPos1_1 is a shared field that the deeper loops overwrite.
                                    ' The Select below has already been decided for this row, and
                                    ' the next iteration reloads the field, so this scan is not
                                    ' disturbed.
                                    vPos1_1 = vPozicIgrok15(n_point1, 0) 'поле
                                    Select Case vPos1_1
                                        Case pozic1_6_5, pozic1_6_7 'поле из pozic1_6_5, pozic1_6_7
                                            pozic1_3 = vPozicIgrok15(n_point1, 3) 'номер
                                            pozic1_4Z_4 = vPozicIgrok15(n_point1, 1) 'поле
                                            pozic1_4Z_5 = vPozicIgrok15(n_point1, 2) 'поле
                                            pozic1_4Z_8 = vPozicIgrok15(n_point1, 6) 'поле
                                            pozic1_4Z_6 = vPozicIgrok15(n_point1, 7) 'поле
                                            pozic1_16_17 = vPozicIgrok15(n_point1, 0) 'поле
                                            ' point2_16 becomes the other cell of the level-2
                                            ' pair, the one this row did not match. If both pair
                                            ' cells are equal, both lines assign that same value.
                                            If vPos1_1 = pozic1_6_5 Then point2_16 = pozic1_6_7
                                            If vPos1_1 = pozic1_6_7 Then point2_16 = pozic1_6_5

                                            ' The row's number must be one of the three level-1
                                            ' numbers other than pozic1_1_16. With level-1 numbers
                                            ' 7, 12 and 15 and pozic1_1_16 = 12, only 7 or 15
                                            ' pass. This makes the level-2 and level-3 numbers
                                            ' cover two different level-1 numbers.
                                            n_16_17 = 0
                                            If n_16_17 = 0 Then
                                                If Not (pozic1_3 = pozic1_1_16) Then
                                                    Select Case pozic1_3
                                                        Case pozic1_4Z_9, pozic1_4Z_10, pozic1_16_5_y1
                                                            n_16_17 = 1
                                                    End Select
                                                End If
                                            End If

                                            If n_16_17 = 1 Then
                                                ' The unmatched pair cell gets the same
                                                ' f2.fNotToLoseAdvantage test as the extra level-2
                                                ' cells, and all four cells of this row must make
                                                ' f2.fAdvantage_loss return False.
                                                If f2.fNotToLoseAdvantage(point2_16, pozic1_1_4Z_6, -1, 2) And Not (f2.fAdvantage_loss(pozic1_4Z_4)) And Not (f2.fAdvantage_loss(pozic1_4Z_5)) And Not (f2.fAdvantage_loss(pozic1_4Z_8)) And Not (f2.fAdvantage_loss(pozic1_4Z_6)) Then
                                                    ' The level-3 cell is saved in vPos2_1 because the
                                                    ' loops below reuse vPos1_1. vPos2_1 is the value
                                                    ' the method finally reports.
                                                    vPos2_1 = vPos1_1

                                                    ' Level 4 makes a second pass over vPozicIgrok24
                                                    ' that is not tied to the level-2 row. Column 6 is
                                                    ' kept as pozic1_1_16_avant for the mark test at
                                                    ' level 5.
                                                    For n_point4 = 0 To vNumPozicIgrok24 - 1 'перебор по всем позициям из массива vPozicIgrok24()
                                                        pozic1_1_4Z_4 = vPozicIgrok24(n_point4, 0) 'поле
                                                        pozic1_1_4Z_5 = vPozicIgrok24(n_point4, 1) 'поле
                                                        pozic1_6_1 = vPozicIgrok24(n_point4, 4) 'поле
                                                        pozic1_6_2 = vPozicIgrok24(n_point4, 5) 'поле
                                                        pozic1_1_16_4 = vPozicIgrok24(n_point4, 2) 'номер
                                                        pozic1_1_16_6 = vPozicIgrok24(n_point4, 3) 'номер
                                                        pozic1_1_16_avant = vPozicIgrok24(n_point4, 6) 'номер

                                                        ' The row qualifies only when the level-3 number
                                                        ' pozic1_3 appears in its column 2 or column 3. With
                                                        ' pozic1_3 = 7, a row numbered 7 and 20 passes, and
                                                        ' one numbered 4 and 20 does not.
                                                        pozic1_1_16_14 = 0
                                                        If pozic1_1_16_14 = 0 Then
                                                            Select Case pozic1_3
                                                                Case pozic1_1_16_4, pozic1_1_16_6 : pozic1_1_16_14 = 1
                                                            End Select
                                                        End If

                                                        If pozic1_1_16_14 = 1 Then 'если позиция крайняя
                                                            ' All four cells of the level-4 row (columns 0, 1, 4
                                                            ' and 5) must make f2.fAdvantage_loss return False.
                                                            ' Columns 4 and 5 are kept for the link at level 6.
                                                            If Not (f2.fAdvantage_loss(pozic1_1_4Z_4)) And Not (f2.fAdvantage_loss(pozic1_1_4Z_5)) And Not (f2.fAdvantage_loss(pozic1_6_1)) And Not (f2.fAdvantage_loss(pozic1_6_2)) Then
                                                                ' Level 5 takes the rows of vPozicIgrok15 whose
                                                                ' column 0 is one of the two level-4 pair cells.
                                                                ' Column 8 supplies the second flag for the mark
                                                                ' test.
                                                                For n_point3 = 0 To vNumPozicIgrok15 - 1 'перебор по всем позициям из массива vPozicIgrok15()
                                                                    vPos1_1 = vPozicIgrok15(n_point3, 0) 'поле 1
                                                                    Select Case vPos1_1
                                                                        Case pozic1_1_4Z_4, pozic1_1_4Z_5 'поле 1 из pozic1_1_4Z_4, pozic1_1_4Z_5
                                                                            pozic3_6 = vPozicIgrok15(n_point3, 3) 'номер 1
                                                                            pozic1_16_y1 = vPozicIgrok15(n_point3, 1) 'поле 2
                                                                            pozic1_16_y2 = vPozicIgrok15(n_point3, 2) 'поле 3
                                                                            pozic1_6_y = vPozicIgrok15(n_point3, 6) 'поле 4
                                                                            pozic1_6_y2 = vPozicIgrok15(n_point3, 7) 'поле 5
                                                                            pozic1_16_5_y2 = vPozicIgrok15(n_point3, 0) 'поле
                                                                            pozic1_1_16_avant_1 = vPozicIgrok15(n_point3, 8) 'номер
                                                                            ' n_point2 becomes 1 when this row's column 1 or
                                                                            ' column 2 equals the level-3 row's column 1 or
                                                                            ' column 2, which links levels 3 and 5. pozic1_16_y2
                                                                            ' is checked only if pozic1_16_y1 missed.
                                                                            n_point2 = 0
                                                                            If n_point2 = 0 Then
                                                                                Select Case pozic1_16_y1
                                                                                    Case pozic1_4Z_4, pozic1_4Z_5 : n_point2 = 1
                                                                                End Select
                                                                            End If
                                                                            If n_point2 = 0 Then
                                                                                Select Case pozic1_16_y2
                                                                                    Case pozic1_4Z_4, pozic1_4Z_5 : n_point2 = 1
                                                                                End Select
                                                                            End If

                                                                            ' The row's number must equal pozic1_1_16, the
                                                                            ' level-1 number already matched at level 2, so
                                                                            ' levels 2 and 5 close on the same number. With
                                                                            ' pozic1_1_16 = 12, only a row numbered 12 goes on.
                                                                            n_4Z_3 = 0
                                                                            If n_4Z_3 = 0 Then
                                                                                Select Case pozic3_6 'номер
                                                                                    Case pozic1_1_16
                                                                                        n_4Z_3 = 1
                                                                                End Select
                                                                            End If

                                                                            ' In VB And binds tighter than Or, so the mark test
                                                                            ' reads Igrok = "0" Or (Igrok = "+" And (...)). With
                                                                            ' "0" the column-6 and column-8 flags are ignored.
                                                                            ' With "+" at least one of them must be 1. Any other
                                                                            ' Igrok value rejects the chain.
                                                                            If n_point2 = 1 And n_4Z_3 = 1 And (Igrok = "0" Or Igrok = "+" And (pozic1_1_16_avant = 1 Or pozic1_1_16_avant_1 = 1)) Then
                                                                                ' The four cells of the level-5 row must also make
                                                                                ' f2.fAdvantage_loss return False before vPos3_1
                                                                                ' records this row's cell.
                                                                                If Not (f2.fAdvantage_loss(pozic1_16_y1)) And Not (f2.fAdvantage_loss(pozic1_16_y2)) And Not (f2.fAdvantage_loss(pozic1_6_y)) And Not (f2.fAdvantage_loss(pozic1_6_y2)) Then
                                                                                    vPos3_1 = vPos1_1

                                                                                    ' Level 6 takes the rows of vPozicIgrok15 whose
                                                                                    ' column 0 is one of the two level-1 cells, bringing
                                                                                    ' the chain back to where it started.
                                                                                    For n_point5 = 0 To vNumPozicIgrok15 - 1 'перебор по всем позициям из массива vPozicIgrok15()
                                                                                        vPos1_1 = vPozicIgrok15(n_point5, 0) 'поле
                                                                                        Select Case vPos1_1
                                                                                            Case pozic1_4Z_3, pozic1_4Z_7 'поле из pozic1_4Z_3, pozic1_4Z_7
                                                                                                pozic1_16_19 = vPozicIgrok15(n_point5, 3) 'номер
                                                                                                pozic1_1_16_19 = vPozicIgrok15(n_point5, 1) 'поле
                                                                                                pozic1_1_16_20 = vPozicIgrok15(n_point5, 2) 'поле
                                                                                                pozic1_1_16_21 = vPozicIgrok15(n_point5, 6) 'поле
                                                                                                pozic1_1_16_22 = vPozicIgrok15(n_point5, 7) 'поле
                                                                                                pozic1_16_18 = vPozicIgrok15(n_point5, 0) 'поле

                                                                                                ' The row's number must equal pozic2_16, the level-2
                                                                                                ' number left over at the start. In the earlier
                                                                                                ' example pozic2_16 = 4, so only a row numbered 4
                                                                                                ' matches.
                                                                                                n_4Z_6 = 0
                                                                                                If n_4Z_6 = 0 Then
                                                                                                    Select Case pozic1_16_19 'номер
                                                                                                        Case pozic2_16
                                                                                                            n_4Z_6 = 1
                                                                                                    End Select
                                                                                                End If

                                                                                                ' n_4Z_7 becomes 1 when this row's column 6 or
                                                                                                ' column 7 equals one of the level-4 row's cells in
                                                                                                ' columns 4 and 5. Column 6 is checked first.
                                                                                                n_4Z_7 = 0
                                                                                                If n_4Z_7 = 0 Then
                                                                                                    Select Case pozic1_1_16_21
                                                                                                        Case pozic1_6_1, pozic1_6_2 : n_4Z_7 = 1
                                                                                                    End Select
                                                                                                End If
                                                                                                If n_4Z_7 = 0 Then
                                                                                                    Select Case pozic1_1_16_22
                                                                                                        Case pozic1_6_1, pozic1_6_2 : n_4Z_7 = 1
                                                                                                    End Select
                                                                                                End If

                                                                                                ' Both links must hold and all four cells of the
                                                                                                ' level-6 row must pass. The method then returns at
                                                                                                ' once, so later rows in every loop are never
                                                                                                ' examined.
                                                                                                If n_4Z_6 = 1 And n_4Z_7 = 1 Then
                                                                                                    If Not (f2.fAdvantage_loss(pozic1_1_16_19)) And Not (f2.fAdvantage_loss(pozic1_1_16_20)) And Not (f2.fAdvantage_loss(pozic1_1_16_21)) And Not (f2.fAdvantage_loss(pozic1_1_16_22)) Then
                                                                                                        ' vPozicIgrok receives the level-3 cell held in
                                                                                                        ' vPos2_1, not the level-5 or level-6 cell. vFlag3 =
                                                                                                        ' 1 is the only success signal, and Exit Sub leaves
                                                                                                        ' all the nested loops together.
                                                                                                        vPozicIgrok = vPos2_1
                                                                                                        vFlag3 = 1 : Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                    End Select
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' This branch runs the same six levels on the vPozicProtivnik tables. It uses
        ' f2.fAdvantage_prize_4Z in place of f2.fAdvantage_loss, Not f2.fAdvantage_prize in place
        ' of f2.fNotToLoseAdvantage, and Protivnik in place of Igrok. The result is still written
        ' to vPozicIgrok.
        If n = 1 Then 'для первого игрока
            ' Level 1. Columns 0 and 1 are the cells that level 6 returns to, and columns 3 to 5
            ' are the numbers that levels 2 and 3 must hit. A count of 0 skips the whole branch.
            For m = 0 To vNumPozicProtivnik20 - 1 'перебор по всем позициям из массива vPozicProtivnik20()
                pozic1_4Z_3 = vPozicProtivnik20(m, 0) 'поле
                pozic1_4Z_7 = vPozicProtivnik20(m, 1) 'поле
                pozic1_4Z_9 = vPozicProtivnik20(m, 3) 'поле
                pozic1_4Z_10 = vPozicProtivnik20(m, 4) 'поле
                pozic1_16_5_y1 = vPozicProtivnik20(m, 5) 'поле

                ' Here a cell passes when f2.fAdvantage_prize_4Z returns False for it. Every
                ' single-cell test in this branch uses that same rule.
                If Not (f2.fAdvantage_prize_4Z(pozic1_4Z_3)) And Not (f2.fAdvantage_prize_4Z(pozic1_4Z_7)) Then 'пустые поля
                    ' Level 2 reads the same six columns as the n = 2 search: two pair cells, two
                    ' extra cells and two numbers.
                    For c = 0 To vNumPozicProtivnik24 - 1 'перебор по всем позициям из массива vPozicProtivnik24()
                        pozic1_6_5 = vPozicProtivnik24(c, 0) 'поле
                        pozic1_6_7 = vPozicProtivnik24(c, 1) 'поле
                        pozic1_16_6 = vPozicProtivnik24(c, 4) 'поле
                        pozic1_16_8 = vPozicProtivnik24(c, 5) 'поле
                        pozic1_1_4Z_6 = vPozicProtivnik24(c, 2) 'номер
                        pozic1_1_4Z_7 = vPozicProtivnik24(c, 3) 'номер

                        ' The number is chosen as in the n = 2 branch. Column 2 wins when both
                        ' numbers are in the level-1 set, and the row is dropped when neither is.
                        flag_pos1_4Z_avantage = 0 'наличие преимущества
                        If flag_pos1_4Z_avantage = 0 Then
                            Select Case pozic1_1_4Z_6
                                Case pozic1_4Z_9, pozic1_4Z_10, pozic1_16_5_y1 : flag_pos1_4Z_avantage = 1
                                    pozic1_1_16 = pozic1_1_4Z_6 : pozic2_16 = pozic1_1_4Z_7
                            End Select
                        End If

                        If flag_pos1_4Z_avantage = 0 Then
                            Select Case pozic1_1_4Z_7
                                Case pozic1_4Z_9, pozic1_4Z_10, pozic1_16_5_y1 : flag_pos1_4Z_avantage = 1
                                    pozic1_1_16 = pozic1_1_4Z_7 : pozic2_16 = pozic1_1_4Z_6
                            End Select
                        End If

                        If flag_pos1_4Z_avantage = 1 Then 'если есть преимущество
                            ' The two extra cells pass when f2.fAdvantage_prize returns False for
                            ' each, rather than when a call returns True as in the n = 2 branch.
                            ' The arguments are the column-2 number, -1 and 2.
                            If Not (f2.fAdvantage_prize(pozic1_16_6, pozic1_1_4Z_6, -1, 2)) And Not (f2.fAdvantage_prize(pozic1_16_8, pozic1_1_4Z_6, -1, 2)) Then

                                ' Level 3 scans vPozicProtivnik15, keyed on the two level-2 cells.
                                ' It writes the same shared vPos1_1 field that deeper loops reuse.
                                For n_point1 = 0 To vNumPozicProtivnik15 - 1 'перебор по всем позициям из массива vPozicProtivnik15()
                                    vPos1_1 = vPozicProtivnik15(n_point1, 0) 'поле
                                    Select Case vPos1_1
                                        Case pozic1_6_5, pozic1_6_7 'поле из pozic1_6_5, pozic1_6_7
                                            pozic1_3 = vPozicProtivnik15(n_point1, 3) 'номер
                                            pozic1_4Z_4 = vPozicProtivnik15(n_point1, 1) 'поле
                                            pozic1_4Z_5 = vPozicProtivnik15(n_point1, 2) 'поле
                                            pozic1_4Z_8 = vPozicProtivnik15(n_point1, 6) 'поле
                                            pozic1_4Z_6 = vPozicProtivnik15(n_point1, 7) 'поле
                                            pozic1_16_17 = vPozicProtivnik15(n_point1, 0) 'поле
                                            ' point2_16 takes whichever level-2 pair cell this row
                                            ' did not match.
                                            If vPos1_1 = pozic1_6_5 Then point2_16 = pozic1_6_7
                                            If vPos1_1 = pozic1_6_7 Then point2_16 = pozic1_6_5

                                            ' Example: with level-1 numbers 3, 9 and 11 and
                                            ' pozic1_1_16 = 9, only 3 or 11 are accepted as this
                                            ' row's number.
                                            n_16_17 = 0
                                            If n_16_17 = 0 Then
                                                If Not (pozic1_3 = pozic1_1_16) Then
                                                    Select Case pozic1_3
                                                        Case pozic1_4Z_9, pozic1_4Z_10, pozic1_16_5_y1
                                                            n_16_17 = 1
                                                    End Select
                                                End If
                                            End If

                                            If n_16_17 = 1 Then
                                                ' vPos2_1 is set only after the unmatched pair cell
                                                ' fails f2.fAdvantage_prize and all four row cells
                                                ' fail f2.fAdvantage_prize_4Z.
                                                If Not (f2.fAdvantage_prize(point2_16, pozic1_1_4Z_6, -1, 2)) And Not (f2.fAdvantage_prize_4Z(pozic1_4Z_4)) And Not (f2.fAdvantage_prize_4Z(pozic1_4Z_5)) And Not (f2.fAdvantage_prize_4Z(pozic1_4Z_8)) And Not (f2.fAdvantage_prize_4Z(pozic1_4Z_6)) Then
                                                    ' The cell is saved before the loops below overwrite
                                                    ' vPos1_1. It is the value reported on success.
                                                    vPos2_1 = vPos1_1

                                                    ' Level 4 makes a second pass over
                                                    ' vPozicProtivnik24. Column 6 supplies the first
                                                    ' flag for the Protivnik test.
                                                    For n_point4 = 0 To vNumPozicProtivnik24 - 1 'перебор по всем позициям из массива vPozicProtivnik24()
                                                        pozic1_1_4Z_4 = vPozicProtivnik24(n_point4, 0) 'поле
                                                        pozic1_1_4Z_5 = vPozicProtivnik24(n_point4, 1) 'поле
                                                        pozic1_6_1 = vPozicProtivnik24(n_point4, 4) 'поле
                                                        pozic1_6_2 = vPozicProtivnik24(n_point4, 5) 'поле
                                                        pozic1_1_16_4 = vPozicProtivnik24(n_point4, 2) 'номер
                                                        pozic1_1_16_6 = vPozicProtivnik24(n_point4, 3) 'номер
                                                        pozic1_1_16_avant = vPozicProtivnik24(n_point4, 6) 'номер

                                                        ' Only rows that carry the level-3 number in column
                                                        ' 2 or column 3 go on.
                                                        pozic1_1_16_14 = 0
                                                        If pozic1_1_16_14 = 0 Then
                                                            Select Case pozic1_3
                                                                Case pozic1_1_16_4, pozic1_1_16_6 : pozic1_1_16_14 = 1
                                                            End Select
                                                        End If

                                                        If pozic1_1_16_14 = 1 Then 'если позиция крайняя
                                                            ' The row's two pair cells and two extra cells must
                                                            ' all fail f2.fAdvantage_prize_4Z.
                                                            If Not (f2.fAdvantage_prize_4Z(pozic1_1_4Z_4)) And Not (f2.fAdvantage_prize_4Z(pozic1_1_4Z_5)) And Not (f2.fAdvantage_prize_4Z(pozic1_6_1)) And Not (f2.fAdvantage_prize_4Z(pozic1_6_2)) Then
                                                                ' Level 5 takes the rows of vPozicProtivnik15 keyed
                                                                ' on the level-4 pair cells. Column 8 supplies the
                                                                ' second flag.
                                                                For n_point3 = 0 To vNumPozicProtivnik15 - 1 'перебор по всем позициям из массива vPozicProtivnik15()
                                                                    vPos1_1 = vPozicProtivnik15(n_point3, 0) 'поле 1
                                                                    Select Case vPos1_1
                                                                        Case pozic1_1_4Z_4, pozic1_1_4Z_5 'поле 1 из pozic1_1_4Z_4, pozic1_1_4Z_5
                                                                            pozic3_6 = vPozicProtivnik15(n_point3, 3) 'номер 1
                                                                            pozic1_16_y1 = vPozicProtivnik15(n_point3, 1) 'поле 2
                                                                            pozic1_16_y2 = vPozicProtivnik15(n_point3, 2) 'поле 3
                                                                            pozic1_6_y = vPozicProtivnik15(n_point3, 6) 'поле 4
                                                                            pozic1_6_y2 = vPozicProtivnik15(n_point3, 7) 'поле 5
                                                                            pozic1_16_5_y2 = vPozicProtivnik15(n_point3, 0) 'поле
                                                                            pozic1_1_16_avant_1 = vPozicProtivnik15(n_point3, 8) 'номер
                                                                            ' This link to level 3 requires this row's column 1
                                                                            ' or column 2 to equal the level-3 row's column 1 or
                                                                            ' column 2.
                                                                            n_point2 = 0
                                                                            If n_point2 = 0 Then
                                                                                Select Case pozic1_16_y1
                                                                                    Case pozic1_4Z_4, pozic1_4Z_5 : n_point2 = 1
                                                                                End Select
                                                                            End If
                                                                            If n_point2 = 0 Then
                                                                                Select Case pozic1_16_y2
                                                                                    Case pozic1_4Z_4, pozic1_4Z_5 : n_point2 = 1
                                                                                End Select
                                                                            End If

                                                                            ' The row's number must equal pozic1_1_16, closing
                                                                            ' the loop on the number matched at level 2.
                                                                            n_4Z_3 = 0
                                                                            If n_4Z_3 = 0 Then
                                                                                Select Case pozic3_6 'номер
                                                                                    Case pozic1_1_16
                                                                                        n_4Z_3 = 1
                                                                                End Select
                                                                            End If

                                                                            ' The test groups as Protivnik = "0" Or (Protivnik =
                                                                            ' "+" And (...)). With "+", a column-6 flag of 0 and
                                                                            ' a column-8 flag of 1 pass, but both 0 fail. Any
                                                                            ' other mark fails.
                                                                            If n_point2 = 1 And n_4Z_3 = 1 And (Protivnik = "0" Or Protivnik = "+" And (pozic1_1_16_avant = 1 Or pozic1_1_16_avant_1 = 1)) Then
                                                                                ' All four cells of the level-5 row must fail
                                                                                ' f2.fAdvantage_prize_4Z before vPos3_1 is recorded.
                                                                                If Not (f2.fAdvantage_prize_4Z(pozic1_16_y1)) And Not (f2.fAdvantage_prize_4Z(pozic1_16_y2)) And Not (f2.fAdvantage_prize_4Z(pozic1_6_y)) And Not (f2.fAdvantage_prize_4Z(pozic1_6_y2)) Then
                                                                                    vPos3_1 = vPos1_1

                                                                                    ' Level 6 looks up the two level-1 cells again in
                                                                                    ' vPozicProtivnik15.
                                                                                    For n_point5 = 0 To vNumPozicProtivnik15 - 1 'перебор по всем позициям из массива vPozicProtivnik15()
                                                                                        vPos1_1 = vPozicProtivnik15(n_point5, 0) 'поле
                                                                                        Select Case vPos1_1
                                                                                            Case pozic1_4Z_3, pozic1_4Z_7 'поле из pozic1_4Z_3, pozic1_4Z_7
                                                                                                pozic1_16_19 = vPozicProtivnik15(n_point5, 3) 'номер
                                                                                                pozic1_1_16_19 = vPozicProtivnik15(n_point5, 1) 'поле
                                                                                                pozic1_1_16_20 = vPozicProtivnik15(n_point5, 2) 'поле
                                                                                                pozic1_1_16_21 = vPozicProtivnik15(n_point5, 6) 'поле
                                                                                                pozic1_1_16_22 = vPozicProtivnik15(n_point5, 7) 'поле
                                                                                                pozic1_16_18 = vPozicProtivnik15(n_point5, 0) 'поле

                                                                                                ' The row's number must equal pozic2_16, the level-2
                                                                                                ' number not used as pozic1_1_16.
                                                                                                n_4Z_6 = 0
                                                                                                If n_4Z_6 = 0 Then
                                                                                                    Select Case pozic1_16_19 'номер
                                                                                                        Case pozic2_16
                                                                                                            n_4Z_6 = 1
                                                                                                    End Select
                                                                                                End If

                                                                                                ' Column 6 or column 7 must equal one of the level-4
                                                                                                ' extra cells, with column 6 tried first.
                                                                                                n_4Z_7 = 0
                                                                                                If n_4Z_7 = 0 Then
                                                                                                    Select Case pozic1_1_16_21
                                                                                                        Case pozic1_6_1, pozic1_6_2 : n_4Z_7 = 1
                                                                                                    End Select
                                                                                                End If
                                                                                                If n_4Z_7 = 0 Then
                                                                                                    Select Case pozic1_1_16_22
                                                                                                        Case pozic1_6_1, pozic1_6_2 : n_4Z_7 = 1
                                                                                                    End Select
                                                                                                End If

                                                                                                ' Only when both links hold and all four cells pass
                                                                                                ' does the search stop. Otherwise the next row at
                                                                                                ' this level is tried.
                                                                                                If n_4Z_6 = 1 And n_4Z_7 = 1 Then
                                                                                                    If Not (f2.fAdvantage_prize_4Z(pozic1_1_16_19)) And Not (f2.fAdvantage_prize_4Z(pozic1_1_16_20)) And Not (f2.fAdvantage_prize_4Z(pozic1_1_16_21)) And Not (f2.fAdvantage_prize_4Z(pozic1_1_16_22)) Then
                                                                                                        ' Even for n = 1 the level-3 cell goes to
                                                                                                        ' vPozicIgrok, and vFlag3 is set before returning.
                                                                                                        vPozicIgrok = vPos2_1
                                                                                                        vFlag3 = 1 : Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                    End Select
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
#End Region

End Class
