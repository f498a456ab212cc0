' Searches the opponent position tables in myGlobalData for a chain of linked entries. When a
' chain is found, it chooses the cell x5 of the type-20 entry the chain starts from. Each
' procedure starts from a type-20 row (x5, y5) and requires a type-30 row whose column 0 is x5. It
' then walks through type-15, type-13, type-24 or type-27 rows whose column 0 equals a cell left
' over from the previous row; at each step it solves a small equation that drops the matched cell
' and carries the rest forward. Every carried cell and every side cell must fail
' fAdvantage_prize_4Z, and x5 itself must pass fCourseIsResolved_2(x5, 2). On success x5 is
' written to myGlobalData.vPozicIgrok, vFlag3 is set to 1 and the procedure returns at once;
' otherwise it runs through every combination without assigning either.
Partial Public Class myPriv1

    ''' <summary>
    ''' Starts from each type-20 row that passes fPosRoundPos and whose y5 fails
    ''' fAdvantage_prize_4Z. It then needs a type-30 row and a type-15 row on x5, a second type-15
    ''' row hanging off one of the first one's cells, and a type-20 row hanging off one of the
    ''' second one's cells. Loops run in table order, so the first complete chain met in that order
    ''' decides the move.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_Plus_12_22_Plus_22_24Z()
        ' Holds the cell of the first type-15 row left over after the second type-15 row matches.
        ' It is procedure-level, but it is read only after flag2 shows it was assigned in the same
        ' pass, so a value from an earlier iteration is never used.
        Dim z_t1 As Integer
        'найдем положение фигуры типа 14 или 14Z
        For r5 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' Column 0 of a type-20 row is the cell that becomes the answer and column 1 is its
            ' partner. If vNumPozicProtivnik20 is 0 the loop body never runs and nothing is
            ' chosen.
            Dim x5 As Integer = myGlobalData.vPozicProtivnik20(r5, 0)
            Dim y5 As Integer = myGlobalData.vPozicProtivnik20(r5, 1)
            Dim xxB3 As Integer = myGlobalData.vPozicProtivnik20(r5, 3)
            Dim xxB4 As Integer = myGlobalData.vPozicProtivnik20(r5, 4)
            Dim xxC5 As Integer = myGlobalData.vPozicProtivnik20(r5, 5)
            ' VB's And does not short-circuit, so fAdvantage_prize_4Z(y5) is called even when
            ' fPosRoundPos returns False; both results must agree before the deeper search starts.
            If myGlobalData.f2.fPosRoundPos(x5, y5) And _
             Not myGlobalData.f2.fAdvantage_prize_4Z(y5) Then
                'перебор фигур типа 30
                For r1 As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' Only column 0 of the type-30 row is compared, and nothing deeper depends on
                    ' which type-30 row matched. The type-30 table therefore acts purely as a
                    ' check that some row starts at x5.
                    Dim new_x1 As Integer = myGlobalData.vPozicProtivnik30(r1, 0)
                    If new_x1 = x5 Then
                        'если совпадение фигуры по координате x
                        'перебор фигур типа 15
                        For r2 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            ' The first type-15 row must also start at x5; its columns 1 and 2
                            ' become the two cells the next row can attach to.
                            Dim new_x2 As Integer = myGlobalData.vPozicProtivnik15(r2, 0)
                            If new_x2 = x5 Then
                                'если совпадение по координате x
                                Dim x2 As Integer = myGlobalData.vPozicProtivnik15(r2, 0)
                                ' Columns 1 and 2 (y2, z2) are the candidate join cells. Columns 6
                                ' and 7 are side cells that must fail fAdvantage_prize_4Z, and
                                ' column 3 (w2) lets the next loop reject rows that share it.
                                Dim y2 As Integer = myGlobalData.vPozicProtivnik15(r2, 1)
                                Dim z2 As Integer = myGlobalData.vPozicProtivnik15(r2, 2)
                                Dim xxB1 As Integer = myGlobalData.vPozicProtivnik15(r2, 6)
                                Dim xxC1 As Integer = myGlobalData.vPozicProtivnik15(r2, 7)
                                Dim w2 As Integer = myGlobalData.vPozicProtivnik15(r2, 3)
                                'здесь защита от also, z2 w2 B1 C1
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(xxB1) And Not myGlobalData.f2.fAdvantage_prize_4Z(xxC1) Then
                                    'перебор фигур типа 15 для получения угрозы
                                    For r3 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        ' Scans the same type-15 table again; a row qualifies when
                                        ' its column 0 equals y2 or z2 of the first type-15 row.
                                        Dim new_z3 As Integer = myGlobalData.vPozicProtivnik15(r3, 0)
                                        If new_z3 = y2 Or new_z3 = z2 Then
                                            'если совпадение по z
                                            Dim x3 As Integer = myGlobalData.vPozicProtivnik15(r3, 0)
                                            ' In the second type-15 row, y3 and z3 are where the
                                            ' final type-20 row attaches, and columns 6 and 7 are
                                            ' its side cells.
                                            Dim y3 As Integer = myGlobalData.vPozicProtivnik15(r3, 1)
                                            Dim z3 As Integer = myGlobalData.vPozicProtivnik15(r3, 2)
                                            Dim xxB2 As Integer = myGlobalData.vPozicProtivnik15(r3, 6)
                                            Dim xxC2 As Integer = myGlobalData.vPozicProtivnik15(r3, 7)
                                            ' The test w3 <> w2 rejects a second row that shares
                                            ' column 3 with the first, which in particular stops
                                            ' the first row from matching itself when r3 equals
                                            ' r2.
                                            Dim w3 As Integer = myGlobalData.vPozicProtivnik15(r3, 3)
                                            'защита от also xxB2 xxC2
                                            If w3 <> w2 And _
                                                Not myGlobalData.f2.fAdvantage_prize_4Z(xxB2) And _
                                                Not myGlobalData.f2.fAdvantage_prize_4Z(xxC2) Then
                                                ' flag2 makes the two tests exclusive, so if y2 and
                                                ' z2 were equal the y2 branch wins. Example: y2 = 7,
                                                ' z2 = 9, new_z3 = 9: the first test fails and the
                                                ' second sets z_t1 = 7.
                                                Dim flag2 As Integer = 0
                                                'ур-е совпадения по z
                                                If flag2 = 0 Then
                                                    If new_z3 = y2 Then
                                                        z_t1 = z2
                                                        flag2 = 1
                                                    End If
                                                End If
                                                If flag2 = 0 Then
                                                    If new_z3 = z2 Then
                                                        z_t1 = y2
                                                        flag2 = 1
                                                    End If
                                                End If
                                                ' flag2 is always 1 here, because new_z3 was already
                                                ' required to equal y2 or z2. What actually filters
                                                ' is the fAdvantage_prize_4Z test on the leftover
                                                ' cell z_t1.
                                                If flag2 = 1 Then
                                                    'защита от выигр клетки z_t1
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(z_t1) Then
                                                        'перебор фигур типа 20 для получения угрозы 
                                                        For r4 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                            ' A type-20 row qualifies as the last link when its
                                                            ' column 0 equals y3 or z3 of the second type-15
                                                            ' row.
                                                            Dim new_z4 As Integer = myGlobalData.vPozicProtivnik20(r4, 0)
                                                            If new_z4 = y3 Or new_z4 = z3 Then
                                                                'если совпадение по z
                                                                Dim x4 As Integer = myGlobalData.vPozicProtivnik20(r4, 0)
                                                                ' y4 (column 1) is the only value of this row that
                                                                ' is tested further: it must fail
                                                                ' fAdvantage_prize_4Z.
                                                                Dim y4 As Integer = myGlobalData.vPozicProtivnik20(r4, 1)
                                                                Dim z4 As Integer = myGlobalData.vPozicProtivnik20(r4, 3)
                                                                Dim xxB5 As Integer = myGlobalData.vPozicProtivnik20(r4, 4)
                                                                ' The empty Then branch below skips a type-20 row
                                                                ' that is the starting pair (x5, y5) in either
                                                                ' order, so the chain cannot close on the row it
                                                                ' began from.
                                                                Dim xxC6 As Integer = myGlobalData.vPozicProtivnik20(r4, 5)
                                                                'или фигуры совпадают или их координаты не совпадают
                                                                If (x4 = x5 And y4 = y5) Or _
                                                                (x4 = y5 And y4 = x5) Then
                                                                Else
                                                                    'защита от выигрышной клетки y4
                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(y4) Then
                                                                        ' flag records which of y3 or z3 the row matched.
                                                                        ' Because new_z4 was required to equal one of them,
                                                                        ' one branch always sets flag to 1.
                                                                        Dim flag As Integer = 0
                                                                        'получение уравнения
                                                                        If flag = 0 Then
                                                                            If new_z4 = y3 Then
                                                                                Dim p As Integer = z3
                                                                                flag = 1
                                                                            End If
                                                                        End If
                                                                        If flag = 0 Then
                                                                            If new_z4 = z3 Then
                                                                                Dim p As Integer = y3
                                                                                flag = 1
                                                                            End If
                                                                        End If
                                                                        ' Reaching this point means all four links were
                                                                        ' found and every tested cell failed
                                                                        ' fAdvantage_prize_4Z. x5 still has to pass
                                                                        ' fCourseIsResolved_2 with argument 2; a False
                                                                        ' result lets the search continue with the next row.
                                                                        If flag = 1 Then
                                                                            'условия выполнены и совпадение получено
                                                                            If True Then
                                                                                'после предохранения, делаем вывод
                                                                                'Если сравнение состоялось, завершаем
                                                                                If myGlobalData.f2.fCourseIsResolved_2(x5, 2) Then
                                                                                    ' The answer goes into the shared
                                                                                    ' myGlobalData.vPozicIgrok before vFlag3 is set.
                                                                                    ' Exit Sub then leaves every nested loop at once, so
                                                                                    ' only the first qualifying chain counts.
                                                                                    myGlobalData.vPozicIgrok = x5
                                                                                    vFlag3 = 1 'установка флага выхода из процедур
                                                                                    Exit Sub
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
                                    Next
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Searches type-20 rows that fail fPosRoundPos, with no fAdvantage_prize_4Z test on y5. It
    ''' needs a type-30 row on x5, a type-15 row starting at y5 rather than x5, and one type-24 row
    ''' hanging off that type-15 row. The chain is one link shorter than in
    ''' fProtection_14Z_14_12_Plus_12_22_Plus_22_24Z.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_12_Plus_12_13()
        ' Leftover cell of the type-15 row. Like z_t1 above, it is only read after flag4 confirms
        ' it was assigned in the current pass.
        Dim x_t1 As Integer
        ' Each type-20 row is tried in index order, and the first row that completes the chain and
        ' passes fCourseIsResolved_2 wins.
        For r5 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            Dim x5 As Integer = myGlobalData.vPozicProtivnik20(r5, 0)
            Dim y5 As Integer = myGlobalData.vPozicProtivnik20(r5, 1)
            Dim xxB3 As Integer = myGlobalData.vPozicProtivnik20(r5, 3)
            Dim xxB4 As Integer = myGlobalData.vPozicProtivnik20(r5, 4)
            Dim xxC5 As Integer = myGlobalData.vPozicProtivnik20(r5, 5)
            ' This is the opposite fPosRoundPos condition to the other two procedures here. A
            ' type-20 row accepted there is rejected here, and the reverse.
            If Not myGlobalData.f2.fPosRoundPos(x5, y5) Then
                'перебор фигур типа 30
                For r1 As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' As before, only a type-30 row with column 0 equal to x5 is required; none of
                    ' its other columns are consulted.
                    Dim new_x1 As Integer = myGlobalData.vPozicProtivnik30(r1, 0)
                    If new_x1 = x5 Then
                        'если совпадение фигуры по координате x
                        'перебор фигур типа 15
                        For r2 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            Dim new_x2 As Integer = myGlobalData.vPozicProtivnik15(r2, 0)
                            ' The type-15 row is anchored on y5, the partner cell of the type-20
                            ' row, not on x5 as in the first procedure.
                            If new_x2 = y5 Then
                                Dim x2 As Integer = myGlobalData.vPozicProtivnik15(r2, 0)
                                Dim y2 As Integer = myGlobalData.vPozicProtivnik15(r2, 1)
                                Dim z2 As Integer = myGlobalData.vPozicProtivnik15(r2, 2)
                                ' The side cells in columns 6 and 7 must both fail
                                ' fAdvantage_prize_4Z. w2 from column 3 is compared below with
                                ' columns 2 and 3 of the type-24 row.
                                Dim xxB1 As Integer = myGlobalData.vPozicProtivnik15(r2, 6)
                                Dim xxC1 As Integer = myGlobalData.vPozicProtivnik15(r2, 7)
                                Dim w2 As Integer = myGlobalData.vPozicProtivnik15(r2, 3)
                                'здесь защита от also, qq1 w2 B1 C1
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(xxB1) And Not myGlobalData.f2.fAdvantage_prize_4Z(xxC1) Then
                                    'перебор фигур типа 24 для получения угрозы
                                    For r3 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        ' A type-24 row qualifies when its column 0 equals y2 or
                                        ' z2 of the type-15 row.
                                        Dim new_z3 As Integer = myGlobalData.vPozicProtivnik24(r3, 0)
                                        If new_z3 = y2 Or new_z3 = z2 Then
                                            ' In a type-24 row, the cells in columns 1, 4 and 5
                                            ' must all fail fAdvantage_prize_4Z, and the values in
                                            ' columns 2 and 3 must both differ from w2.
                                            Dim qq1 As Integer = myGlobalData.vPozicProtivnik24(r3, 1)
                                            Dim zz1 As Integer = myGlobalData.vPozicProtivnik24(r3, 4)
                                            Dim xxAX1 As Integer = myGlobalData.vPozicProtivnik24(r3, 5)
                                            Dim vv1 As Integer = myGlobalData.vPozicProtivnik24(r3, 2)
                                            Dim ww1 As Integer = myGlobalData.vPozicProtivnik24(r3, 3)
                                            Dim u1 As Integer = myGlobalData.vPozicProtivnik24(r3, 0)

                                            ' All five conditions are evaluated without
                                            ' short-circuit. One True from fAdvantage_prize_4Z, or
                                            ' either column equal to w2, rejects the row.
                                            If (vv1 <> w2 And ww1 <> w2) _
                                            And Not myGlobalData.f2.fAdvantage_prize_4Z(qq1) _
                                            And Not myGlobalData.f2.fAdvantage_prize_4Z(zz1) _
                                            And Not myGlobalData.f2.fAdvantage_prize_4Z(xxAX1) Then
                                                ' Same exclusive choice as in the first procedure:
                                                ' x_t1 becomes whichever of y2 and z2 the type-24
                                                ' row did not match. Example: y2 = 4, z2 = 11,
                                                ' new_z3 = 4 gives x_t1 = 11.
                                                Dim flag4 As Integer = 0
                                                If flag4 = 0 Then
                                                    If new_z3 = y2 Then
                                                        x_t1 = z2
                                                        flag4 = 1
                                                    End If
                                                End If
                                                If flag4 = 0 Then
                                                    If new_z3 = z2 Then
                                                        x_t1 = y2
                                                        flag4 = 1
                                                    End If
                                                End If
                                                ' flag4 is always 1 at this point because of the
                                                ' match test on new_z3; the remaining filter is the
                                                ' check on the leftover cell x_t1.
                                                If flag4 = 1 Then
                                                    'защита от выигрышной клетки
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(x_t1) Then
                                                        ' The success path is the same as in the first
                                                        ' procedure: x5 must pass fCourseIsResolved_2(x5,
                                                        ' 2), then it becomes vPozicIgrok, vFlag3 is set and
                                                        ' the procedure returns.
                                                        If myGlobalData.f2.fCourseIsResolved_2(x5, 2) Then
                                                            myGlobalData.vPozicIgrok = x5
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
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Longest chain of the three. It accepts a type-20 row (x5, y5) as in the first procedure,
    ''' then needs a type-30 row on x5 and a type-13 row containing x5 among four cells. Next come a
    ''' type-27 row on one of the other three cells and a type-15 row on one of the remaining two.
    ''' Last are a second type-15 row sharing its column 0 and a type-24 row on one of the first
    ''' type-15 row's cells.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_13Z_Plus_11B_12_22_Plus_12_13_Plus_13Z_22()
        ' The three cells of the type-13 row that are left after removing x5.
        Dim y_t1, y_t2, y_t3 As Integer
        ' The two cells left after the type-27 row consumes one of y_t1, y_t2 and y_t3.
        Dim z_t1, z_t2 As Integer
        ' The cell left after the first type-15 row consumes one of z_t1 and z_t2.
        Dim x_t2 As Integer
        ' fin_t1 is the type-27 side cell that the second type-15 row did not share, and fin_t2 is
        ' that row's cell that the type-27 row did not share.
        Dim fin_t1, fin_t2 As Integer
        ' The cell of the first type-15 row not matched by the type-24 row. Each of these
        ' procedure-level variables is read only after its flag shows it was assigned in the
        ' current pass.
        Dim last_t1 As Integer
        For r5 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            Dim x5 As Integer = myGlobalData.vPozicProtivnik20(r5, 0)
            Dim y5 As Integer = myGlobalData.vPozicProtivnik20(r5, 1)
            Dim xxB3 As Integer = myGlobalData.vPozicProtivnik20(r5, 3)
            Dim xxB4 As Integer = myGlobalData.vPozicProtivnik20(r5, 4)
            Dim xxC5 As Integer = myGlobalData.vPozicProtivnik20(r5, 5)
            ' Same entry test as the first procedure: fPosRoundPos must hold for (x5, y5), and y5
            ' must fail fAdvantage_prize_4Z.
            If myGlobalData.f2.fPosRoundPos(x5, y5) And Not myGlobalData.f2.fAdvantage_prize_4Z(y5) Then
                'перебор фигур типа 30
                For r1 As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' new_x1 always equals x5 below this test, and the flag1 equation relies on
                    ' that.
                    Dim new_x1 As Integer = myGlobalData.vPozicProtivnik30(r1, 0)
                    If new_x1 = x5 Then
                        'если совпадение фигуры по координате x
                        'перебор фигур типа 13
                        For r2 As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            ' A type-13 row holds four cells, in columns 0, 3, 4 and 5; the row
                            ' qualifies when any of them is x5.
                            Dim new_z2 As Integer = myGlobalData.vPozicProtivnik13(r2, 0)
                            Dim new_y2 As Integer = myGlobalData.vPozicProtivnik13(r2, 3)
                            Dim new_B1 As Integer = myGlobalData.vPozicProtivnik13(r2, 4)
                            Dim new_C1 As Integer = myGlobalData.vPozicProtivnik13(r2, 5)
                            If x5 = new_z2 Or x5 = new_y2 Or x5 = new_B1 Or x5 = new_C1 Then
                                'если первая s1 или закреплена и имеет 3 в одном из направлений
                                '11B будет первой в линию 11-B
                                Dim x2 As Integer = myGlobalData.vPozicProtivnik13(r2, 0)
                                Dim y2 As Integer = myGlobalData.vPozicProtivnik13(r2, 3)
                                Dim xxB1 As Integer = myGlobalData.vPozicProtivnik13(r2, 4)
                                Dim xxC1 As Integer = myGlobalData.vPozicProtivnik13(r2, 5)
                                ' Columns 8 and 9 are side cells that must both fail
                                ' fAdvantage_prize_4Z before the row is used.
                                Dim xxA1 As Integer = myGlobalData.vPozicProtivnik13(r2, 8)
                                Dim xxA2 As Integer = myGlobalData.vPozicProtivnik13(r2, 9)
                                'защита от also
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(xxA1) And Not myGlobalData.f2.fAdvantage_prize_4Z(xxA2) Then
                                    'возможные уравнения
                                    Dim flag1 As Integer = 0
                                    'ур-я совпадения по x1
                                    If flag1 = 0 Then
                                        ' flag1 removes x5 (equal to new_x1) from the four cells
                                        ' and keeps the other three, testing in column order 0, 3,
                                        ' 4, 5. Example: x2 = 5, y2 = 12, xxB1 = 19, xxC1 = 26 and
                                        ' x5 = 19 take the third branch, giving y_t1 = 5, y_t2 =
                                        ' 12, y_t3 = 26. The match test above guarantees that one
                                        ' branch fires.
                                        If new_x1 = x2 Then
                                            y_t1 = y2
                                            y_t2 = xxB1
                                            y_t3 = xxC1
                                            flag1 = 1
                                        End If
                                    End If
                                    If flag1 = 0 Then
                                        If new_x1 = y2 Then
                                            y_t1 = x2
                                            y_t2 = xxB1
                                            y_t3 = xxC1
                                            flag1 = 1
                                        End If
                                    End If
                                    If flag1 = 0 Then
                                        If new_x1 = xxB1 Then
                                            y_t1 = x2
                                            y_t2 = y2
                                            y_t3 = xxC1
                                            flag1 = 1
                                        End If
                                    End If
                                    If flag1 = 0 Then
                                        If new_x1 = xxC1 Then
                                            y_t1 = x2
                                            y_t2 = y2
                                            y_t3 = xxB1
                                            flag1 = 1
                                        End If
                                    End If
                                    ' flag1 is always 1 here, and the If True wrapper below adds
                                    ' no further condition.
                                    If flag1 = 1 Then
                                        'после выполнения уравнения
                                        If True Then
                                            'перебор фигур типа 27
                                            For r3 As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                ' A type-27 row qualifies when its column 0 equals
                                                ' any of the three leftover cells.
                                                Dim new_z3 As Integer = myGlobalData.vPozicProtivnik27(r3, 0)
                                                If new_z3 = y_t1 Or new_z3 = y_t2 Or new_z3 = y_t3 Then
                                                    'если одна из полученных в первом ур-ии
                                                    Dim x3 As Integer = myGlobalData.vPozicProtivnik27(r3, 0)
                                                    ' xxB2 and xxC2 are not tested here. They are only
                                                    ' compared with the second type-15 row's cells at
                                                    ' flag5, and the unshared one must then fail
                                                    ' fAdvantage_prize_4Z.
                                                    Dim xxB2 As Integer = myGlobalData.vPozicProtivnik27(r3, 1)
                                                    Dim xxC2 As Integer = myGlobalData.vPozicProtivnik27(r3, 2)
                                                    Dim w1 As Integer = myGlobalData.vPozicProtivnik27(r3, 3)
                                                    ' w1 and u1 are carried down to the type-24 step,
                                                    ' where a row whose columns 2 and 3 hold exactly
                                                    ' this pair is skipped.
                                                    Dim u1 As Integer = myGlobalData.vPozicProtivnik27(r3, 4)
                                                    'начинаем получение второго ур-я
                                                    If True Then
                                                        ' Same scheme one level down: drop whichever of
                                                        ' y_t1, y_t2 and y_t3 equals new_z3, and keep the
                                                        ' other two in order. Example: y_t1 = 5, y_t2 = 12,
                                                        ' y_t3 = 26 and new_z3 = 12 give z_t1 = 5, z_t2 =
                                                        ' 26.
                                                        Dim flag2 As Integer = 0
                                                        'получение второго ур-я
                                                        If flag2 = 0 Then
                                                            If new_z3 = y_t1 Then
                                                                z_t1 = y_t2
                                                                z_t2 = y_t3
                                                                flag2 = 1
                                                            End If
                                                        End If
                                                        If flag2 = 0 Then
                                                            If new_z3 = y_t2 Then
                                                                z_t1 = y_t1
                                                                z_t2 = y_t3
                                                                flag2 = 1
                                                            End If
                                                        End If
                                                        If flag2 = 0 Then
                                                            If new_z3 = y_t3 Then
                                                                z_t1 = y_t1
                                                                z_t2 = y_t2
                                                                flag2 = 1
                                                            End If
                                                        End If
                                                        ' flag2 is always 1 here, because new_z3 was
                                                        ' required to match one of the three cells.
                                                        If flag2 = 1 Then
                                                            'после выполнения ур-я
                                                            If True Then
                                                                'перебор фигур типа 15 для получения угрозы
                                                                For r4 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                    ' First type-15 row: its column 0 must equal z_t1 or
                                                                    ' z_t2. Its columns 1 and 2 (y4, z4) are where the
                                                                    ' final type-24 row attaches, and w4 from column 3
                                                                    ' is used to reject rows later.
                                                                    Dim new_z4 As Integer = myGlobalData.vPozicProtivnik15(r4, 0)
                                                                    If new_z4 = z_t1 Or new_z4 = z_t2 Then
                                                                        'если совпадает любая из точек ур-я
                                                                        Dim x4 As Integer = myGlobalData.vPozicProtivnik15(r4, 0)
                                                                        ' y4 and z4 are not tested here; the type-24 row at
                                                                        ' the last step consumes one of them, and the other
                                                                        ' must fail fAdvantage_prize_4Z.
                                                                        Dim y4 As Integer = myGlobalData.vPozicProtivnik15(r4, 1)
                                                                        Dim z4 As Integer = myGlobalData.vPozicProtivnik15(r4, 2)
                                                                        ' The x suffix is needed because VB does not allow a
                                                                        ' nested block to redeclare a local, such as xxB4,
                                                                        ' that an enclosing block already declares.
                                                                        Dim xxB4x As Integer = myGlobalData.vPozicProtivnik15(r4, 6)
                                                                        Dim xxC4 As Integer = myGlobalData.vPozicProtivnik15(r4, 7)
                                                                        Dim w4 As Integer = myGlobalData.vPozicProtivnik15(r4, 3)
                                                                        'защита от выигрышной клетки
                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(xxB4x) And _
                                                                        Not myGlobalData.f2.fAdvantage_prize_4Z(xxC4) Then
                                                                            ' x_t2 becomes whichever of z_t1 and z_t2 this row
                                                                            ' did not match; flag4 is always set, given the test
                                                                            ' on new_z4. Example: z_t1 = 5, z_t2 = 26, new_z4 =
                                                                            ' 26 give x_t2 = 5.
                                                                            Dim flag4 As Integer = 0
                                                                            'получение уравнения
                                                                            If flag4 = 0 Then
                                                                                If new_z4 = z_t1 Then
                                                                                    x_t2 = z_t2
                                                                                    flag4 = 1
                                                                                End If
                                                                            End If
                                                                            If flag4 = 0 Then
                                                                                If new_z4 = z_t2 Then
                                                                                    x_t2 = z_t1
                                                                                    flag4 = 1
                                                                                End If
                                                                            End If
                                                                            If flag4 = 1 Then
                                                                                'если уравнение разрешилось
                                                                                'защита от выигрышной клетки
                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(x_t2) Then
                                                                                    'перебор фигур типа 15 для получения угрозы
                                                                                    For r6 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                        ' Second type-15 row: its column 0 must equal x4, so
                                                                                        ' both type-15 rows start from the same cell.
                                                                                        Dim new_z5 As Integer = myGlobalData.vPozicProtivnik15(r6, 0)
                                                                                        If new_z5 = x4 Then
                                                                                            Dim x5x As Integer = myGlobalData.vPozicProtivnik15(r6, 0)
                                                                                            ' y5x and z5x are not tested against
                                                                                            ' fAdvantage_prize_4Z directly; they are compared
                                                                                            ' with xxB2 and xxC2 at flag5.
                                                                                            Dim y5x As Integer = myGlobalData.vPozicProtivnik15(r6, 1)
                                                                                            Dim z5x As Integer = myGlobalData.vPozicProtivnik15(r6, 2)
                                                                                            Dim xxB5x As Integer = myGlobalData.vPozicProtivnik15(r6, 6)
                                                                                            Dim xxC5x As Integer = myGlobalData.vPozicProtivnik15(r6, 7)
                                                                                            ' The test w5x <> w4 stops this loop from picking
                                                                                            ' the first type-15 row again, since that row has
                                                                                            ' the same column 3.
                                                                                            Dim w5x As Integer = myGlobalData.vPozicProtivnik15(r6, 3)
                                                                                            'защита от выигрышной клетки
                                                                                            If w5x <> w4 And _
                                                                                            Not myGlobalData.f2.fAdvantage_prize_4Z(xxB5x) And _
                                                                                            Not myGlobalData.f2.fAdvantage_prize_4Z(xxC5x) Then
                                                                                                ' flag5 looks for a cell shared by the type-27 pair
                                                                                                ' (xxB2, xxC2) and this row's pair (y5x, z5x),
                                                                                                ' testing xxB2 before xxC2 and y5x before z5x.
                                                                                                ' Example: xxB2 = 8, xxC2 = 15, y5x = 3, z5x = 8
                                                                                                ' take the second branch, giving fin_t1 = 15 and
                                                                                                ' fin_t2 = 3. Unlike the earlier flags this one can
                                                                                                ' stay 0, which drops the row.
                                                                                                Dim flag5 As Integer = 0
                                                                                                'ур-е совпадения xxB2 или xxC2 с точками y5x, z5x
                                                                                                If flag5 = 0 Then
                                                                                                    If xxB2 = y5x Then
                                                                                                        fin_t1 = xxC2
                                                                                                        fin_t2 = z5x
                                                                                                        flag5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If flag5 = 0 Then
                                                                                                    If xxB2 = z5x Then
                                                                                                        fin_t1 = xxC2
                                                                                                        fin_t2 = y5x
                                                                                                        flag5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If flag5 = 0 Then
                                                                                                    If xxC2 = y5x Then
                                                                                                        fin_t1 = xxB2
                                                                                                        fin_t2 = z5x
                                                                                                        flag5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If flag5 = 0 Then
                                                                                                    If xxC2 = z5x Then
                                                                                                        fin_t1 = xxB2
                                                                                                        fin_t2 = y5x
                                                                                                        flag5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If flag5 = 1 Then
                                                                                                    ' Both unshared cells must fail fAdvantage_prize_4Z
                                                                                                    ' before the last scan.
                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(fin_t1) And Not myGlobalData.f2.fAdvantage_prize_4Z(fin_t2) Then
                                                                                                        'перебор фигур типа 24 для получения угрозы
                                                                                                        For r7 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                            ' Final type-24 row: its column 0 must equal y4 or
                                                                                                            ' z4 from the first type-15 row.
                                                                                                            Dim new_z6 As Integer = myGlobalData.vPozicProtivnik24(r7, 0)
                                                                                                            If new_z6 = y4 Or new_z6 = z4 Then
                                                                                                                Dim qq1 As Integer = myGlobalData.vPozicProtivnik24(r7, 1)
                                                                                                                Dim zz1 As Integer = myGlobalData.vPozicProtivnik24(r7, 4)
                                                                                                                Dim xxAX1 As Integer = myGlobalData.vPozicProtivnik24(r7, 5)
                                                                                                                Dim vv1 As Integer = myGlobalData.vPozicProtivnik24(r7, 2)
                                                                                                                Dim ww1 As Integer = myGlobalData.vPozicProtivnik24(r7, 3)
                                                                                                                Dim u2 As Integer = myGlobalData.vPozicProtivnik24(r7, 0)
                                                                                                                ' The empty Then branch skips a type-24 row whose
                                                                                                                ' columns 2 and 3 equal the type-27 row's w1 and u1,
                                                                                                                ' in either order.
                                                                                                                If (vv1 = w1 And ww1 = u1) Or _
                                                                                                                (vv1 = u1 And ww1 = w1) Then
                                                                                                                Else
                                                                                                                    ' Otherwise, columns 2 and 3 must both differ from
                                                                                                                    ' w4, and the cells in columns 1, 4 and 5 must fail
                                                                                                                    ' fAdvantage_prize_4Z, as in
                                                                                                                    ' fProtection_14Z_14_Plus_14Z_12_Plus_12_13.
                                                                                                                    If (vv1 <> w4 And ww1 <> w4) _
                                                                                                                    And Not myGlobalData.f2.fAdvantage_prize_4Z(qq1) _
                                                                                                                    And Not myGlobalData.f2.fAdvantage_prize_4Z(zz1) _
                                                                                                                    And Not myGlobalData.f2.fAdvantage_prize_4Z(xxAX1) Then
                                                                                                                        ' last_t1 is whichever of y4 and z4 the type-24 row
                                                                                                                        ' did not match; flag6 is always set, because new_z6
                                                                                                                        ' equals one of them. Example: y4 = 14, z4 = 21,
                                                                                                                        ' new_z6 = 14 give last_t1 = 21.
                                                                                                                        Dim flag6 As Integer = 0
                                                                                                                        If flag6 = 0 Then
                                                                                                                            If new_z6 = y4 Then
                                                                                                                                last_t1 = z4
                                                                                                                                flag6 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If flag6 = 0 Then
                                                                                                                            If new_z6 = z4 Then
                                                                                                                                last_t1 = y4
                                                                                                                                flag6 = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If flag6 = 1 Then
                                                                                                                            'защита от выигрышной клетки
                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(last_t1) Then
                                                                                                                                ' Only after the whole seven-row chain holds is x5
                                                                                                                                ' passed to fCourseIsResolved_2(x5, 2). If that
                                                                                                                                ' returns False, the loops continue with later rows.
                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(x5, 2) Then
                                                                                                                                    ' Same success path as the other procedures; Exit
                                                                                                                                    ' Sub leaves all seven nested loops at once, so
                                                                                                                                    ' later rows are never examined.
                                                                                                                                    myGlobalData.vPozicIgrok = x5
                                                                                                                                    vFlag3 = 1
                                                                                                                                    Exit Sub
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
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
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
        Next
    End Sub

End Class
