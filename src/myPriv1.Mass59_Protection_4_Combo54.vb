' Builds three-cell lists for both sides from position tables that share a cell, and searches the
' opponent's tables for a multi-step chain. fMass59 pairs entries whose column 0 is the same cell
' and passes each pair of cells, with that shared cell, to fIf59. fIf59 appends them as rows of
' vPozicIgrok59 or vPozicProtivnik59 under one capacity limit. fProtection_4_Combo54 walks the
' opponent's 13, 30, 27, 31, 24 and 15 tables in nested loops. Each level keeps only entries whose
' column 0 hits a cell left over from the level above, and it screens cells through
' fAdvantage_prize_4Z. When a full chain is found it writes the starting cell to
' myGlobalData.vPozicIgrok and returns at once.
Option Strict Off
Option Explicit On

Partial Public Class myPriv1

    ''' <summary>
    ''' Runs six passes: three table pairings, each done once for the player (gated by Igrok = "+",
    ''' n = 2) and once for the opponent (gated by Protivnik = "+", n = 1). Rows are appended after
    ''' whatever the 59-tables already hold, because nothing here resets their counters. Each pass
    ''' is a nested scan, so its cost grows with the product of the two table counts.
    ''' </summary>
    Private Sub fMass59()
        ' Plain names hold columns of the outer-loop entry, and j-suffixed names hold columns of
        ' the inner-loop entry.
        Dim f0, f0j, f1j, f1, f2j, f3, f3j, f4, f4j, f5, f5j, f7j As Integer

        ' Player pass one pairs table 27 with itself.
        If myGlobalData.Igrok = "+" Then
            ' A count of zero gives no iterations, so the pass adds nothing.
            For i = 0 To myGlobalData.vNumPozicIgrok27 - 1
                '0---1--
                '2---3--
                '4------
                '------5
                f0 = myGlobalData.vPozicIgrok27(i, 0)
                ' Columns 1 and 2 (f1, f3) are the cells that get paired. Columns 3 and 4 (f4, f5)
                ' feed only the overlap test below.
                f1 = myGlobalData.vPozicIgrok27(i, 1)
                f3 = myGlobalData.vPozicIgrok27(i, 2)
                f4 = myGlobalData.vPozicIgrok27(i, 3)
                f5 = myGlobalData.vPozicIgrok27(i, 4)
                If True Then
                    ' Rescans the whole table, so a matching pair is met twice, as (i, j) and as
                    ' (j, i). Because the test below is symmetric, both orders produce calls.
                    For j = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        f0j = myGlobalData.vPozicIgrok27(j, 0)
                        If f0j = f0 Then
                            f1j = myGlobalData.vPozicIgrok27(j, 0)
                            f2j = myGlobalData.vPozicIgrok27(j, 1)
                            f3j = myGlobalData.vPozicIgrok27(j, 2)
                            f4j = myGlobalData.vPozicIgrok27(j, 3)
                            f5j = myGlobalData.vPozicIgrok27(j, 4)
                            ' Columns 3 and 4 of the two entries must be four different cells.
                            ' This also drops an entry paired with itself, since f4j = f4 when j =
                            ' i. Example: f4 = 10, f5 = 11, f4j = 12, f5j = 11 fails on f5j = f5.
                            ' On success, nine calls cross {f1, f3} with {f2j, f3j} in both
                            ' orders, and every row ends with the shared cell f0.
                            If f4j <> f4 And f5j <> f4 _
                                       And f4j <> f5 And f5j <> f5 Then
                                'шаблон угрозы
                                Call fIf59(2, f1, f2j, f0)
                                Call fIf59(2, f3, f2j, f0)
                                Call fIf59(2, f1, f3j, f0)
                                Call fIf59(2, f3, f3j, f0)
                                Call fIf59(2, f2j, f1, f0)
                                Call fIf59(2, f2j, f3, f0)
                                Call fIf59(2, f3j, f1, f0)
                                Call fIf59(2, f3j, f3, f0)
                            End If
                        End If
                    Next 'j
                End If
            Next 'i
        End If


        ' Opponent mirror of pass one, writing through n = 1.
        If myGlobalData.Protivnik = "+" Then
            For i = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                '0---1--
                '2---3--
                '4------
                '------5
                f0 = myGlobalData.vPozicProtivnik27(i, 0)
                f1 = myGlobalData.vPozicProtivnik27(i, 1)
                f3 = myGlobalData.vPozicProtivnik27(i, 2)
                f4 = myGlobalData.vPozicProtivnik27(i, 3)
                f5 = myGlobalData.vPozicProtivnik27(i, 4)
                If True Then
                    For j = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        f0j = myGlobalData.vPozicProtivnik27(j, 0)
                        If f0j = f0 Then
                            f1j = myGlobalData.vPozicProtivnik27(j, 0)
                            f2j = myGlobalData.vPozicProtivnik27(j, 1)
                            f3j = myGlobalData.vPozicProtivnik27(j, 2)
                            f4j = myGlobalData.vPozicProtivnik27(j, 3)
                            f5j = myGlobalData.vPozicProtivnik27(j, 4)
                            ' Same disjointness test and the same eight cross pairings as the
                            ' player pass.
                            If f4j <> f4 And f5j <> f4 _
                                    And f4j <> f5 And f5j <> f5 Then
                                'шаблон угрозы
                                Call fIf59(1, f1, f2j, f0)
                                Call fIf59(1, f3, f2j, f0)
                                Call fIf59(1, f1, f3j, f0)
                                Call fIf59(1, f3, f3j, f0)
                                Call fIf59(1, f2j, f1, f0)
                                Call fIf59(1, f2j, f3, f0)
                                Call fIf59(1, f3j, f1, f0)
                                Call fIf59(1, f3j, f3, f0)
                            End If
                        End If
                    Next 'j
                End If
            Next 'i
        End If


        ' Player pass two matches table-20 entries to table-15 entries by column 0. Only f0 from
        ' the table-20 entry decides anything here.
        If myGlobalData.Igrok = "+" Then
            For i = 0 To myGlobalData.vNumPozicIgrok20 - 1
                '0---12---34---5
                f0 = myGlobalData.vPozicIgrok20(i, 0)
                f1 = myGlobalData.vPozicIgrok20(i, 1)
                f3 = myGlobalData.vPozicIgrok20(i, 3)
                f4 = myGlobalData.vPozicIgrok20(i, 4)
                f5 = myGlobalData.vPozicIgrok20(i, 5)
                If True Then
                    ' A table-20 entry with no matching table-15 entry adds nothing. Several
                    ' table-20 entries sharing one column-0 cell repeat the same appends, since
                    ' fIf59 does no duplicate check.
                    For j = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        f0j = myGlobalData.vPozicIgrok15(j, 0)
                        If f0j = f0 Then
                            f1j = myGlobalData.vPozicIgrok15(j, 0)
                            f2j = myGlobalData.vPozicIgrok15(j, 1)
                            f3j = myGlobalData.vPozicIgrok15(j, 2)
                            f4j = myGlobalData.vPozicIgrok15(j, 6)
                            f5j = myGlobalData.vPozicIgrok15(j, 7)
                            f7j = myGlobalData.vPozicIgrok15(j, 3)
                            If True Then
                                ' The ten calls pair columns 1 and 2 (f2j, f3j) with each other
                                ' and with columns 6 and 7 (f4j, f5j), in both orders. The pair
                                ' f4j/f5j is never formed, so each match adds up to ten rows.
                                Call fIf59(2, f2j, f3j, f0)
                                Call fIf59(2, f2j, f4j, f0)
                                Call fIf59(2, f2j, f5j, f0)
                                Call fIf59(2, f3j, f4j, f0)
                                Call fIf59(2, f3j, f5j, f0)
                                Call fIf59(2, f3j, f2j, f0)
                                Call fIf59(2, f4j, f2j, f0)
                                Call fIf59(2, f5j, f2j, f0)
                                Call fIf59(2, f4j, f3j, f0)
                                Call fIf59(2, f5j, f3j, f0)
                            End If


                        End If
                    Next 'j


                End If
            Next
        End If

        ' Opponent mirror of pass two with n = 1.
        If myGlobalData.Protivnik = "+" Then
            For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                '0---12---34---5
                f0 = myGlobalData.vPozicProtivnik20(i, 0)
                f1 = myGlobalData.vPozicProtivnik20(i, 1)
                f3 = myGlobalData.vPozicProtivnik20(i, 3)
                f4 = myGlobalData.vPozicProtivnik20(i, 4)
                f5 = myGlobalData.vPozicProtivnik20(i, 5)
                If True Then
                    For j = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        f0j = myGlobalData.vPozicProtivnik15(j, 0)
                        If f0j = f0 Then
                            f1j = myGlobalData.vPozicProtivnik15(j, 0)
                            f2j = myGlobalData.vPozicProtivnik15(j, 1)
                            f3j = myGlobalData.vPozicProtivnik15(j, 2)
                            f4j = myGlobalData.vPozicProtivnik15(j, 6)
                            f5j = myGlobalData.vPozicProtivnik15(j, 7)
                            f7j = myGlobalData.vPozicProtivnik15(j, 3)
                            If True Then
                                Call fIf59(1, f2j, f3j, f0)
                                Call fIf59(1, f2j, f4j, f0)
                                Call fIf59(1, f2j, f5j, f0)
                                Call fIf59(1, f3j, f4j, f0)
                                Call fIf59(1, f3j, f5j, f0)
                                Call fIf59(1, f3j, f2j, f0)
                                Call fIf59(1, f4j, f2j, f0)
                                Call fIf59(1, f5j, f2j, f0)
                                Call fIf59(1, f4j, f3j, f0)
                                Call fIf59(1, f5j, f3j, f0)
                            End If


                        End If
                    Next 'j


                End If
            Next
        End If

        'Насыщенный паркет
        If myGlobalData.Igrok = "+" Then
            ' Player pass three matches table 20 to table 31 by column 0 and uses columns 1 to 3
            ' of the table-31 entry.
            For i = 0 To myGlobalData.vNumPozicIgrok20 - 1
                '0---12---34---5
                f0 = myGlobalData.vPozicIgrok20(i, 0)
                f1 = myGlobalData.vPozicIgrok20(i, 1)
                f3 = myGlobalData.vPozicIgrok20(i, 3)
                f4 = myGlobalData.vPozicIgrok20(i, 4)
                f5 = myGlobalData.vPozicIgrok20(i, 5)
                If True Then
                    For j = 0 To myGlobalData.vNumPozicIgrok31 - 1
                        f0j = myGlobalData.vPozicIgrok31(j, 0)
                        If f0j = f0 Then
                            f1j = myGlobalData.vPozicIgrok31(j, 0)
                            f2j = myGlobalData.vPozicIgrok31(j, 1)
                            f3j = myGlobalData.vPozicIgrok31(j, 2)
                            f4j = myGlobalData.vPozicIgrok31(j, 3)
                            f5j = myGlobalData.vPozicIgrok31(j, 4)
                            If True Then
                                ' These six calls are every ordered pair of f2j, f3j and f4j, each
                                ' ending with f0.
                                Call fIf59(2, f2j, f3j, f0)
                                Call fIf59(2, f2j, f4j, f0)
                                Call fIf59(2, f3j, f4j, f0)
                                Call fIf59(2, f3j, f2j, f0)
                                Call fIf59(2, f4j, f2j, f0)
                                Call fIf59(2, f4j, f3j, f0)
                            End If
                        End If
                    Next 'j


                End If
            Next
        End If



        ' Opponent mirror of pass three with n = 1.
        If myGlobalData.Protivnik = "+" Then
            For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                '0---12---34---5
                f0 = myGlobalData.vPozicProtivnik20(i, 0)
                f1 = myGlobalData.vPozicProtivnik20(i, 1)
                f3 = myGlobalData.vPozicProtivnik20(i, 3)
                f4 = myGlobalData.vPozicProtivnik20(i, 4)
                f5 = myGlobalData.vPozicProtivnik20(i, 5)
                If True Then
                    For j = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                        f0j = myGlobalData.vPozicProtivnik31(j, 0)
                        If f0j = f0 Then
                            f1j = myGlobalData.vPozicProtivnik31(j, 0)
                            f2j = myGlobalData.vPozicProtivnik31(j, 1)
                            f3j = myGlobalData.vPozicProtivnik31(j, 2)
                            f4j = myGlobalData.vPozicProtivnik31(j, 3)
                            f5j = myGlobalData.vPozicProtivnik31(j, 4)
                            If True Then
                                Call fIf59(1, f2j, f3j, f0)
                                Call fIf59(1, f2j, f4j, f0)
                                Call fIf59(1, f3j, f4j, f0)
                                Call fIf59(1, f3j, f2j, f0)
                                Call fIf59(1, f4j, f2j, f0)
                                Call fIf59(1, f4j, f3j, f0)
                            End If
                        End If
                    Next 'j


                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Appends (k1, k2, k) as columns 0 to 2 of the next row of the chosen side's 59-table, then
    ''' increments that side's count. n = 1 selects the opponent table, n = 2 the player table, and
    ''' any other n leaves both untouched. The return value is never assigned, so it is 0, and every
    ''' caller discards it.
    ''' </summary>
    Private Function fIf59(ByVal n As Integer, ByVal k1 As Integer _
           , ByVal k2 As Integer, ByVal k As Integer) As Integer
        ' n =1 Противник n=2 Игрок

        If myGlobalData.vNumPozicIgrok59 > myGlobalData.BLOCK_SIZE5 Then Exit Function
        ' With the check above, appending stops for both sides once either count passes
        ' BLOCK_SIZE5. A full player table therefore also blocks opponent appends. A count equal
        ' to BLOCK_SIZE5 still passes, so the last row written has index BLOCK_SIZE5.
        If myGlobalData.vNumPozicProtivnik59 > myGlobalData.BLOCK_SIZE5 Then Exit Function

        ' The row index is the current count. Example: a count of 4 writes row 4 and leaves the
        ' count at 5.
        If n = 1 Then
            myGlobalData.vPozicProtivnik59(myGlobalData.vNumPozicProtivnik59, 0) = k1
            myGlobalData.vPozicProtivnik59(myGlobalData.vNumPozicProtivnik59, 1) = k2
            myGlobalData.vPozicProtivnik59(myGlobalData.vNumPozicProtivnik59, 2) = k
            myGlobalData.vNumPozicProtivnik59 = myGlobalData.vNumPozicProtivnik59 + 1
        End If
        If n = 2 Then
            myGlobalData.vPozicIgrok59(myGlobalData.vNumPozicIgrok59, 0) = k1
            myGlobalData.vPozicIgrok59(myGlobalData.vNumPozicIgrok59, 1) = k2
            myGlobalData.vPozicIgrok59(myGlobalData.vNumPozicIgrok59, 2) = k
            myGlobalData.vNumPozicIgrok59 = myGlobalData.vNumPozicIgrok59 + 1
        End If

        Exit Function
    End Function


    ''' <summary>
    ''' Six nested loops over the opponent's tables. Each level picks entries whose column 0 equals
    ''' one of the cells not yet consumed, and splits the rest into cells for the next level.
    ''' Reaching the innermost check with every screened cell failing fAdvantage_prize_4Z records
    ''' the table-30 cell for the player and ends the method. If no chain completes, no shared state
    ''' is changed.
    ''' </summary>
    Private Sub fProtection_4_Combo54()
        ' vFlag is shared by every nesting level as a "one branch was chosen" marker. Each level
        ' resets it to 0 before its own If chain, so a value left by a deeper loop does not leak
        ' into the next iteration of an outer loop.
        Dim f0, f1, f2, f3, f4, f5, f6, f7, f8, f9, f10, f11, f12, f13, _
        f14, f15, f16, f17, f18, f13j, f14j, f15j, f15t, f16j, _
        f17j, f18j, f19j, f20k, f21k, f22k, vFlag As Integer
        Dim f19, f20, f0_1, f13_1, f14_1, f15_1, f16_1, f17_1, f13_2, _
        f10_1, f12_1, f18_1 As Integer
        'защита при создании угроз ф54
        For n = 0 To myGlobalData.vNumPozicProtivnik13 - 1
            'контролируем все клетки угроз против 13 ! исключаем 
            ' сдвоенные угрозы. строим тупиковые ситуации (4) и (8)
            f0 = myGlobalData.vPozicProtivnik13(n, 0)
            ' Column 0 with columns 3, 4 and 5 gives four cells, f0 to f3, that the later tables
            ' must match. Columns 8 and 9 are screened before anything else.
            f1 = myGlobalData.vPozicProtivnik13(n, 3)
            f2 = myGlobalData.vPozicProtivnik13(n, 4)
            f3 = myGlobalData.vPozicProtivnik13(n, 5)
            f4 = myGlobalData.vPozicProtivnik13(n, 8)
            f5 = myGlobalData.vPozicProtivnik13(n, 9)
            ' If fAdvantage_prize_4Z holds for either f4 or f5, the whole table-13 entry is
            ' skipped.
            If Not myGlobalData.f2.fAdvantage_prize_4Z(f4) And Not myGlobalData.f2.fAdvantage_prize_4Z(f5) Then
                'конкуренты не являются выигрышными клетками
                For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    'контролирует клетку в пересечении
                    f6 = myGlobalData.vPozicProtivnik30(i, 0)
                    ' A Select Case with empty Case branches works here as a membership test. A
                    ' match falls through to the code after End Select, while Case Else moves on
                    ' to the next table-30 entry.
                    Select Case f6
                        Case f0
                        Case f1
                        Case f2
                        Case f3
                        Case Else : Continue For
                    End Select
                    'клетка 0 в комбинации
                    f7 = f6
                    ' f7 keeps the matched table-30 cell. It is the value written to vPozicIgrok
                    ' if the chain completes.
                    If True Then
                        ' The four blocks remove the matched cell and leave the other three, in
                        ' column order, in f8, f13j and f14j. Example: f6 = f2 gives f8 = f0, f13j
                        ' = f1, f14j = f3. If cells repeat, the earliest block wins because later
                        ' blocks need vFlag = 0.
                        vFlag = 0
                        If vFlag = 0 Then
                            'заглушки под угрозы
                            If f6 = f0 Then
                                f8 = f1
                                f13j = f2
                                f14j = f3
                                vFlag = 1
                            End If
                        End If
                        If vFlag = 0 Then
                            If f6 = f1 Then
                                f8 = f0
                                f13j = f2
                                f14j = f3
                                vFlag = 1
                            End If
                        End If


                        If vFlag = 0 Then
                            If f6 = f2 Then
                                '(4,8,13,15)
                                f8 = f0
                                f13j = f1
                                f14j = f3
                                vFlag = 1
                            End If
                        End If
                        If vFlag = 0 Then
                            If f6 = f3 Then
                                f8 = f0
                                f13j = f1
                                f14j = f2
                                vFlag = 1
                            End If
                        End If

                        ' The Select Case above ensures f6 equals one of the four cells, so some
                        ' block has set vFlag to 1 by now.
                        If vFlag = 1 Then
                            For j = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                'контролирует клетку в пересечении
                                f9 = myGlobalData.vPozicProtivnik27(j, 0)
                                ' The table-27 entry must start on one of the three cells still
                                ' unclaimed.
                                Select Case f9
                                    Case f8
                                    Case f13j
                                    Case f14j
                                    Case Else : Continue For
                                End Select
                                ' f10 repeats the matched cell and is compared with table-15
                                ' columns much deeper. f16j and f17j, from columns 1 and 2, are
                                ' linked later to the table-24 leftovers.
                                f10 = myGlobalData.vPozicProtivnik27(j, 0)
                                f16j = myGlobalData.vPozicProtivnik27(j, 1)
                                f17j = myGlobalData.vPozicProtivnik27(j, 2)
                                f18j = myGlobalData.vPozicProtivnik27(j, 3)
                                f19j = myGlobalData.vPozicProtivnik27(j, 4)
                                If True Then
                                    ' This does the same split one level down: the matched cell is
                                    ' removed and the other two go to f11 and f15j. Example: f9 =
                                    ' f13j gives f11 = f8, f15j = f14j.
                                    vFlag = 0
                                    If vFlag = 0 Then
                                        If f9 = f8 Then
                                            f11 = f13j
                                            f15j = f14j
                                            vFlag = 1
                                        End If
                                    End If
                                    If vFlag = 0 Then
                                        If f9 = f13j Then
                                            f11 = f8
                                            f15j = f14j
                                            vFlag = 1
                                        End If
                                    End If
                                    If vFlag = 0 Then
                                        If f9 = f14j Then
                                            f11 = f8
                                            f15j = f13j
                                            vFlag = 1
                                        End If
                                    End If

                                    If vFlag = 1 Then
                                        ' Table 31 must start on one of the two remaining cells.
                                        For g = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                                            'контролирует клетку в пересечении
                                            f12 = myGlobalData.vPozicProtivnik31(g, 0)
                                            Select Case f12
                                                Case f11
                                                Case f15j
                                                Case Else : Continue For
                                            End Select
                                            ' Columns 1 to 3 (f13, f14, f15) are the cells a
                                            ' table-24 entry must start on.
                                            f16 = myGlobalData.vPozicProtivnik31(g, 0)
                                            f13 = myGlobalData.vPozicProtivnik31(g, 1)
                                            f14 = myGlobalData.vPozicProtivnik31(g, 2)
                                            f15 = myGlobalData.vPozicProtivnik31(g, 3)
                                            f20k = myGlobalData.vPozicProtivnik31(g, 4)

                                            If True Then
                                                ' f17 becomes the last of the four table-13 cells
                                                ' that tables 30, 27 and 31 have not claimed.
                                                ' Example: with f11 and f15j as above, f12 = f11
                                                ' gives f17 = f15j.
                                                vFlag = 0
                                                If vFlag = 0 Then
                                                    If f12 = f11 Then
                                                        f17 = f15j
                                                        vFlag = 1
                                                    End If
                                                End If
                                                If vFlag = 0 Then
                                                    If f12 = f15j Then
                                                        f17 = f11
                                                        vFlag = 1
                                                    End If
                                                End If
                                                ' f17 must fail the fAdvantage_prize_4Z check before
                                                ' table 24 is searched.
                                                If vFlag = 1 Then
                                                    'ПРОВЕРИЛИ 3 хода уголРечьим
                                                    'следующие 3 клетки не являются выигрышными для защиты
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(f17) Then
                                                        'следующие 2 клетки не закрыты
                                                        For i19 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                            ' The table-24 entry must start on f13, f14 or f15.
                                                            f18 = myGlobalData.vPozicProtivnik24(i19, 0)
                                                            Select Case f18
                                                                Case f13
                                                                Case f14
                                                                Case f15
                                                                Case Else : Continue For
                                                            End Select
                                                            f0_1 = f18
                                                            ' Columns 1, 4 and 5 are needed only for the check
                                                            ' below. The same variables are later overwritten
                                                            ' with table-15 columns.
                                                            f13_1 = myGlobalData.vPozicProtivnik24(i19, 1)
                                                            f16_1 = myGlobalData.vPozicProtivnik24(i19, 4)
                                                            f17_1 = myGlobalData.vPozicProtivnik24(i19, 5)
                                                            f14_1 = myGlobalData.vPozicProtivnik24(i19, 2)
                                                            f15_1 = myGlobalData.vPozicProtivnik24(i19, 3)
                                                            f13_2 = myGlobalData.vPozicProtivnik24(i19, 0)

                                                            ' All three of these cells must fail the check, or
                                                            ' this table-24 entry is dropped.
                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(f13_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(f16_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(f17_1) Then
                                                                vFlag = 0

                                                                ' The matched table-31 cell is removed, and the
                                                                ' other two go to f19 and f20 in column order.
                                                                ' Example: f18 = f14 gives f19 = f13, f20 = f15.
                                                                If vFlag = 0 Then
                                                                    If f18 = f13 Then
                                                                        'угроза по верт.
                                                                        f19 = f14
                                                                        f20 = f15
                                                                        vFlag = 1
                                                                    End If
                                                                End If
                                                                If vFlag = 0 Then
                                                                    If f18 = f14 Then
                                                                        'угроза по верт.
                                                                        f19 = f13
                                                                        f20 = f15
                                                                        vFlag = 1
                                                                    End If
                                                                End If
                                                                If vFlag = 0 Then
                                                                    If f18 = f15 Then
                                                                        f19 = f13
                                                                        f20 = f14
                                                                        vFlag = 1
                                                                    End If
                                                                End If
                                                                If vFlag = 1 Then
                                                                    'три угроза не закрыты
                                                                    vFlag = 0
                                                                    ' Links the table-24 leftovers with table-27 columns
                                                                    ' 1 and 2. The tests run in order f19/f16j,
                                                                    ' f19/f17j, f20/f16j, f20/f17j, and the first hit
                                                                    ' wins. f21k takes the other of f19 and f20, and
                                                                    ' f22k the other of f16j and f17j. Example: f20 =
                                                                    ' f16j gives f21k = f19, f22k = f17j.
                                                                    If vFlag = 0 Then
                                                                        If f19 = f16j Then
                                                                            f21k = f20
                                                                            f22k = f17j
                                                                            vFlag = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag = 0 Then
                                                                        If f19 = f17j Then
                                                                            f21k = f20
                                                                            f22k = f16j
                                                                            vFlag = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag = 0 Then
                                                                        If f20 = f16j Then
                                                                            f21k = f19
                                                                            f22k = f17j
                                                                            vFlag = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag = 0 Then
                                                                        If f20 = f17j Then
                                                                            f21k = f19
                                                                            f22k = f16j
                                                                            vFlag = 1
                                                                        End If
                                                                    End If
                                                                    ' With no shared cell, vFlag stays 0 and this
                                                                    ' table-24 entry is dropped. Otherwise both f21k and
                                                                    ' f22k must fail the check.
                                                                    If vFlag = 1 Then
                                                                        'предполагаем 2 попытки выиграша
                                                                        'одновременно
                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(f21k) And Not myGlobalData.f2.fAdvantage_prize_4Z(f22k) Then
                                                                            'после первой угрозы следующие 3 клетки не закрыты
                                                                            For i9 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                'контролируем первое сделанные клетки в комбинации
                                                                                f15t = myGlobalData.vPozicProtivnik15(i9, 0)
                                                                                ' The table-15 entry must start on f18, the cell
                                                                                ' where the table-24 entry begins.
                                                                                Select Case f15t
                                                                                    Case f18
                                                                                    Case Else : Continue For
                                                                                End Select

                                                                                ' Columns 1 and 2 are compared with f10, the
                                                                                ' table-27 start cell. Columns 6 and 7 must fail the
                                                                                ' check below.
                                                                                f10_1 = myGlobalData.vPozicProtivnik15(i9, 0)
                                                                                f13_1 = myGlobalData.vPozicProtivnik15(i9, 1)
                                                                                f14_1 = myGlobalData.vPozicProtivnik15(i9, 2)

                                                                                'контролирует клетку  подкомбинации
                                                                                f16_1 = myGlobalData.vPozicProtivnik15(i9, 6)
                                                                                f17_1 = myGlobalData.vPozicProtivnik15(i9, 7)


                                                                                f12_1 = myGlobalData.vPozicProtivnik15(i9, 3)
                                                                                'отсекаем все выигрышные комбинации

                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(f16_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(f17_1) Then
                                                                                    ' If column 1 equals f10, f18_1 takes column 2.
                                                                                    ' Otherwise, if column 2 equals f10, f18_1 takes
                                                                                    ' column 1. If neither matches, this table-15 entry
                                                                                    ' is dropped.
                                                                                    vFlag = 0
                                                                                    If vFlag = 0 Then
                                                                                        If f13_1 = f10 Then
                                                                                            f18_1 = f14_1
                                                                                            vFlag = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vFlag = 0 Then
                                                                                        If f14_1 = f10 Then
                                                                                            f18_1 = f13_1
                                                                                            vFlag = 1
                                                                                        End If
                                                                                    End If

                                                                                    If vFlag = 1 Then
                                                                                        ' This is the final screen. On success, Exit Sub
                                                                                        ' leaves all six loops at once, so only the first
                                                                                        ' complete chain in table order is recorded.
                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(f18_1) Then
                                                                                            'если наступает выигрыш
                                                                                            'переходим к упрощению стратегии
                                                                                            'захватываем доминирующую клетку
                                                                                            myGlobalData.vPozicIgrok = f7
                                                                                            ' vFlag3 is not a local of this method, so the 1 set
                                                                                            ' here stays visible after the return.
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Next
                                                                        End If
                                                                    End If 'угроза ф54
                                                                End If
                                                            End If
                                                        Next

                                                    End If
                                                End If
                                            End If

                                        Next 'i31
                                    End If
                                End If

                            Next 'i27
                        End If
                    End If


                Next
            End If

        Next

    End Sub


End Class
