' Holds position-search routines that walk the global tables in myGlobalData through nested loops.
' Each table is read from index 0 to its vNum count minus one. Each level joins rows whose column
' 0 matches a cell carried down from the level above. At each level the candidates are screened
' with predicates on myGlobalData.f2, chiefly fAdvantage_prize_4Z, which must return False for
' every cell it checks. The first combination that passes every level writes its outer cell to
' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and leaves the routine at once, so loop order decides
' which cell is picked. When nothing passes, neither value is written.
Partial Public Class myPriv1
    '---------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------
    Private Sub fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_13()
        '14З -14-11(В)+11(В)24З+11(В)12+ 12-13-
        '14(13)-23(12)-22(21)-31(20)+13(14)-24(15)-23(22)-34(25)+12(11)-21(10)-22(21)-11(20)-
        Dim a1_, a2_, a3_, a4_, a5_, a6_ As Integer
        Dim d1, d2, d3, d4, d5, e1 As Integer
        ' Each s-flag records whether its Preparation block found which slot of the current row
        ' holds the cell from the level above. fc records whether the strict-position scan met a
        ' blocking cell.
        Dim s10_13, s11_12, s10_14, s10_11, fc As Integer
        Dim a1, a2, a3, a4, a5, a6, a7, a8, a9 As Integer   'описание Первой ячейки
        Dim b1, b2, b3, b4, b5, b6, b7, b8, b9 As Integer   'описание Второй ячейки
        Dim c1, c2, c3, c4, c5, c6, c7, c8, c9 As Integer   'описание Третей ячейки
        ' Chain searched here: a table-20 cell that is also in table 30 sits in a table-13 row.
        ' Another cell of that row is again in table 20. The two remaining row cells lead into
        ' table 15, and table 15 leads into table 24. a4, read here, is the cell written to
        ' vPozicIgrok on success.
        For a1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' Column 0 is the candidate cell. Column 1 is paired with it for fPosRoundPos and is
            ' screened by fAdvantage_prize_4Z.
            a4 = myGlobalData.vPozicProtivnik20(a1, 0) : a5 = myGlobalData.vPozicProtivnik20(a1, 1)
            a7 = myGlobalData.vPozicProtivnik20(a1, 3) : a8 = myGlobalData.vPozicProtivnik20(a1, 4)
            a9 = myGlobalData.vPozicProtivnik20(a1, 5)
            ' VB's And does not short-circuit, so fAdvantage_prize_4Z(a5) is called even when
            ' fPosRoundPos returns False; only the combined result gates the search.
            If myGlobalData.f2.fPosRoundPos(a4, a5) = True And myGlobalData.f2.fAdvantage_prize_4Z(a5) = False Then
                ' The deeper search runs once for every table-30 entry equal to a4, so a cell
                ' listed twice in table 30 is searched twice.
                For a2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    a3 = myGlobalData.vPozicProtivnik30(a2, 0)
                    If a3 = a4 Then
                        ' a3 is shared scratch: it is reset at the top of every loop iteration and
                        ' overwritten by each deeper loop. Each Preparation block reads it before
                        ' the next loop runs, so moving such a block below a nested loop would
                        ' compare against the wrong cell.
                        For b1 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            a3 = myGlobalData.vPozicProtivnik13(b1, 0)
                            b4 = myGlobalData.vPozicProtivnik13(b1, 3) : b5 = myGlobalData.vPozicProtivnik13(b1, 4)
                            b6 = myGlobalData.vPozicProtivnik13(b1, 5)
                            ' A table-13 row qualifies when a4 equals any of its four cells, held
                            ' in columns 0, 3, 4 and 5.
                            Select Case a4
                                Case a3, b4, b5, b6
                                    ' The four row cells are copied into a1_..a4_ for the
                                    ' Preparation block. Columns 8 and 9 go into b8 and b9 for
                                    ' screening.
                                    a1_ = myGlobalData.vPozicProtivnik13(b1, 0)
                                    a2_ = myGlobalData.vPozicProtivnik13(b1, 3) : a3_ = myGlobalData.vPozicProtivnik13(b1, 4)
                                    a4_ = myGlobalData.vPozicProtivnik13(b1, 5)
                                    b8 = myGlobalData.vPozicProtivnik13(b1, 8) : b9 = myGlobalData.vPozicProtivnik13(b1, 9)
                                    ' Both extra cells of the row must fail fAdvantage_prize_4Z
                                    ' before the row is used.
                                    If myGlobalData.f2.fAdvantage_prize_4Z(b8) = False And myGlobalData.f2.fAdvantage_prize_4Z(b9) = False Then
                                        '---------------------------------------------------------------------------------------
                                        's10 = 13, s11 = 24, s12 = 34 - красные
                                        s10_13 = 0                                          '---Preparation---
                                        ' Puts the three row cells other than a4 into c4, c8 and
                                        ' c9. Example: row cells 10, 20, 30, 40 with a4 = 30 match
                                        ' the third test, giving c4 = 10, c8 = 20, c9 = 40. The
                                        ' Select Case above guarantees that one test matches; if
                                        ' a4 fills several slots, the first matching test wins.
                                        If s10_13 = 0 Then If a4 = a3 Then c4 = a2_ : c8 = a3_ : c9 = a4_ : s10_13 = 1
                                        If s10_13 = 0 Then If a4 = a2_ Then c4 = a3 : c8 = a3_ : c9 = a4_ : s10_13 = 1
                                        If s10_13 = 0 Then If a4 = a3_ Then c4 = a3 : c8 = a2_ : c9 = a4_ : s10_13 = 1
                                        If s10_13 = 0 Then If a4 = a4_ Then c4 = a3 : c8 = a2_ : c9 = a3_ : s10_13 = 1
                                        If s10_13 = 1 Then
                                            If True Then
                                                ' Looks in table 20 for any entry whose column 0 is
                                                ' one of the three remaining row cells.
                                                For c1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                    a3 = myGlobalData.vPozicProtivnik20(c1, 0)
                                                    Select Case a3
                                                        Case c4, c8, c9
                                                            ' Of these values, only column 1 (d2) takes part in
                                                            ' the check that follows.
                                                            d1 = myGlobalData.vPozicProtivnik20(c1, 0) : d2 = myGlobalData.vPozicProtivnik20(c1, 1)
                                                            d3 = myGlobalData.vPozicProtivnik20(c1, 3) : d4 = myGlobalData.vPozicProtivnik20(c1, 4)
                                                            d5 = myGlobalData.vPozicProtivnik20(c1, 5)
                                                            ' The second table-20 cell is accepted only when its
                                                            ' paired column-1 cell fails fAdvantage_prize_4Z.
                                                            If myGlobalData.f2.fAdvantage_prize_4Z(d2) = False Then
                                                                '---------------------------------------------------------------------------------------
                                                                's10 = 12, s11 = 23, s12 = 34 - красные
                                                                s11_12 = 0                                          '---Preparation---
                                                                ' Drops the matched cell from c4, c8 and c9, leaving
                                                                ' two cells in c5 and c6. Continuing the example, a
                                                                ' table-20 hit on 20 gives c5 = 10 and c6 = 40.
                                                                If s11_12 = 0 Then If a3 = c4 Then c5 = c8 : c6 = c9 : s11_12 = 1
                                                                If s11_12 = 0 Then If a3 = c8 Then c5 = c4 : c6 = c9 : s11_12 = 1
                                                                If s11_12 = 0 Then If a3 = c9 Then c5 = c4 : c6 = c8 : s11_12 = 1
                                                                If s11_12 = 1 Then
                                                                    If True Then
                                                                        ' Table 15 is searched for a row whose column 0 is
                                                                        ' either leftover cell.
                                                                        For c2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                            a3 = myGlobalData.vPozicProtivnik15(c2, 0)
                                                                            Select Case a3
                                                                                Case c5, c6
                                                                                    ' Columns 1 and 2 (b2, b3) become the cells matched
                                                                                    ' in table 24. Columns 6 and 7 are screened. Column
                                                                                    ' 3 (b4) is a cell that the table-24 row must not
                                                                                    ' contain, and column 8 (b9) is a flag. These reuse
                                                                                    ' b-variables from the table-13 level, which are
                                                                                    ' read again on the next outer pass.
                                                                                    e1 = myGlobalData.vPozicProtivnik15(c2, 0) : b2 = myGlobalData.vPozicProtivnik15(c2, 1)
                                                                                    b3 = myGlobalData.vPozicProtivnik15(c2, 2) : b7 = myGlobalData.vPozicProtivnik15(c2, 6)
                                                                                    b8 = myGlobalData.vPozicProtivnik15(c2, 7) : b4 = myGlobalData.vPozicProtivnik15(c2, 3)
                                                                                    b9 = myGlobalData.vPozicProtivnik15(c2, 8)
                                                                                    ' And binds tighter than Or, so this accepts
                                                                                    ' Protivnik = "0", or Protivnik = "+" with b9 = 0.
                                                                                    ' For example, Protivnik "+" with b9 = 2 is
                                                                                    ' rejected.
                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(b7) = False And myGlobalData.f2.fAdvantage_prize_4Z(b8) = False And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And b9 = 0) Then
                                                                                        '---------------------------------------------------------------------------------------
                                                                                        's10 = 14, s11 = 25, s12 = не надо - белые
                                                                                        s10_14 = 0                                          '---Preparation---
                                                                                        ' c7 takes whichever of c5 and c6 the table-15 row
                                                                                        ' did not match, and that cell must also fail
                                                                                        ' fAdvantage_prize_4Z.
                                                                                        If s10_14 = 0 Then If a3 = c5 Then c7 = c6 : s10_14 = 1
                                                                                        If s10_14 = 0 Then If a3 = c6 Then c7 = c5 : s10_14 = 1
                                                                                        If s10_14 = 1 Then
                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(c7) = False Then
                                                                                                ' Table 24 is searched for a row whose column 0 is
                                                                                                ' b2 or b3.
                                                                                                For c3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                    a3 = myGlobalData.vPozicProtivnik24(c3, 0)
                                                                                                    Select Case a3
                                                                                                        Case b2, b3
                                                                                                            ' Reuses a1_..a6_, which the table-13 level reloads
                                                                                                            ' on its next pass. Columns 1, 4 and 5 are screened
                                                                                                            ' and later used in the strict-position check.
                                                                                                            ' Columns 2 and 3 are compared with b4.
                                                                                                            a1_ = myGlobalData.vPozicProtivnik24(c3, 1)
                                                                                                            a2_ = myGlobalData.vPozicProtivnik24(c3, 4)
                                                                                                            a3_ = myGlobalData.vPozicProtivnik24(c3, 5)
                                                                                                            a4_ = myGlobalData.vPozicProtivnik24(c3, 2)
                                                                                                            a5_ = myGlobalData.vPozicProtivnik24(c3, 3)
                                                                                                            a6_ = myGlobalData.vPozicProtivnik24(c3, 0)
                                                                                                            ' Rejects table-24 rows whose column 2 or 3 is the
                                                                                                            ' table-15 column-3 cell. All three listed cells
                                                                                                            ' must fail fAdvantage_prize_4Z.
                                                                                                            If a4_ <> b4 And a5_ <> b4 And myGlobalData.f2.fAdvantage_prize_4Z(a1_) = False And myGlobalData.f2.fAdvantage_prize_4Z(a2_) = False And myGlobalData.f2.fAdvantage_prize_4Z(a3_) = False Then
                                                                                                                s10_11 = 0                                          '---Preparation---
                                                                                                                ' b5 takes whichever of b2 and b3 the table-24 row
                                                                                                                ' did not match.
                                                                                                                If s10_11 = 0 Then If a3 = b2 Then b5 = b3 : s10_11 = 1
                                                                                                                If s10_11 = 0 Then If a3 = b3 Then b5 = b2 : s10_11 = 1
                                                                                                                If s10_11 = 1 Then
                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(b5) = False Then
                                                                                                                        ' Strict-position check: any table-30 cell other
                                                                                                                        ' than a4 for which fCheck_2 with mode 1 holds
                                                                                                                        ' against a1_, a2_ or a3_ blocks this combination.
                                                                                                                        ' Or does not short-circuit, so all three calls run
                                                                                                                        ' for each cell.
                                                                                                                        fc = 0                                          '---IF_ STRICT_POSITION---
                                                                                                                        For a6 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                                                                                                                            a3 = myGlobalData.vPozicProtivnik30(a6, 0)
                                                                                                                            If a3 <> a4 Then
                                                                                                                                If myGlobalData.f2.fCheck_2(a3, a1_, 1) Or myGlobalData.f2.fCheck_2(a3, a2_, 1) Or myGlobalData.f2.fCheck_2(a3, a3_, 1) Then
                                                                                                                                    fc = 1
                                                                                                                                    ' One blocking cell is enough, so the scan stops
                                                                                                                                    ' early.
                                                                                                                                    Exit For
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        Next
                                                                                                                        ' Success ends the whole search through Exit Sub, so
                                                                                                                        ' the first passing combination in loop order
                                                                                                                        ' decides the result.
                                                                                                                        If fc = 0 Then
                                                                                                                            myGlobalData.vPozicIgrok = a4
                                                                                                                            vFlag3 = 1
                                                                                                                            Exit Sub
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                    End Select
                                                                                                Next
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If
        Next

    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_34Z()
        'fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_34Z
        '- 14З -14+14З 11(В)+11(В)24З+11(В)34З
        '14(13)-23(12)-22(21)-31(20)+14(13)-25(14)-24(23)-33(22)+11(10)-21(11)-22(32)-31(30)+12(11)-23(22)-33(32)-21(20)-
        Dim a1_, a2_, a3_, a4_ As Integer
        Dim d1, d2, d3, d4, d5 As Integer
        Dim e1, e2, e3, e4, e5 As Integer
        ' The s-flags play the same role as in the routine above: each marks which slot of the
        ' current row matched the cell carried down.
        Dim s10_13, s11_12, s10_14 As Integer
        Dim a1, a2, a3 As Integer
        Dim b1, b2, b3, b4, b5, b6, b7, b8, b9 As Integer   'описание Первой ячейки
        Dim c1, c2, c3, c4, c5, c6, c7, c8, c9 As Integer   'описание Второй ячейки
        ' Same chain as the routine above up to the second table-20 level. Here the table-13 row
        ' is joined on column 1 (b5) of the outer entry rather than on the returned cell b4. The
        ' third lookup is again in table 20 instead of table 15, and tables 15 and 24 are not
        ' used.
        For a1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' b4 (column 0) is the cell written on success. b5 (column 1) is the cell carried into
            ' the table-13 match. b8 and b9 are overwritten at the table-13 level.
            b4 = myGlobalData.vPozicProtivnik20(a1, 0) : b5 = myGlobalData.vPozicProtivnik20(a1, 1)
            b7 = myGlobalData.vPozicProtivnik20(a1, 3) : b8 = myGlobalData.vPozicProtivnik20(a1, 4)
            b9 = myGlobalData.vPozicProtivnik20(a1, 5)
            ' Unlike the routine above, the paired cell b5 is not screened with
            ' fAdvantage_prize_4Z at this level.
            If myGlobalData.f2.fPosRoundPos(b4, b5) = True Then
                For a2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    a3 = myGlobalData.vPozicProtivnik30(a2, 0)
                    ' The outer cell b4 must also appear in column 0 of table 30.
                    If a3 = b4 Then
                        For b1 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            a3 = myGlobalData.vPozicProtivnik13(b1, 0)
                            b2 = myGlobalData.vPozicProtivnik13(b1, 3) : b3 = myGlobalData.vPozicProtivnik13(b1, 4)
                            b6 = myGlobalData.vPozicProtivnik13(b1, 5)
                            ' A table-13 row qualifies when b5 equals any of columns 0, 3, 4 or 5.
                            Select Case b5
                                Case a3, b2, b3, b6
                                    a1_ = myGlobalData.vPozicProtivnik13(b1, 0)
                                    a2_ = myGlobalData.vPozicProtivnik13(b1, 3) : a3_ = myGlobalData.vPozicProtivnik13(b1, 4)
                                    a4_ = myGlobalData.vPozicProtivnik13(b1, 5)
                                    b8 = myGlobalData.vPozicProtivnik13(b1, 8) : b9 = myGlobalData.vPozicProtivnik13(b1, 9)
                                    ' Both extra cells of the table-13 row, columns 8 and 9, must
                                    ' fail fAdvantage_prize_4Z.
                                    If myGlobalData.f2.fAdvantage_prize_4Z(b8) = False And myGlobalData.f2.fAdvantage_prize_4Z(b9) = False Then
                                        '---------------------------------------------------------------------------------------
                                        's10 = 13, s11 = 24, s12 = 34 - красные
                                        s10_13 = 0                                          '---Preparation---
                                        ' Puts the three row cells other than b5 into c4, c8 and
                                        ' c9, with the first matching slot winning; the Select
                                        ' Case guarantees a match.
                                        If s10_13 = 0 Then If b5 = a3 Then c4 = a2_ : c8 = a3_ : c9 = a4_ : s10_13 = 1
                                        If s10_13 = 0 Then If b5 = a2_ Then c4 = a3 : c8 = a3_ : c9 = a4_ : s10_13 = 1
                                        If s10_13 = 0 Then If b5 = a3_ Then c4 = a3 : c8 = a2_ : c9 = a4_ : s10_13 = 1
                                        If s10_13 = 0 Then If b5 = a4_ Then c4 = a3 : c8 = a2_ : c9 = a3_ : s10_13 = 1
                                        If s10_13 = 1 Then
                                            If True Then
                                                ' The table-20 entry found here must have column 0
                                                ' equal to one of the three remaining row cells.
                                                For c1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                    a3 = myGlobalData.vPozicProtivnik20(c1, 0)
                                                    Select Case a3
                                                        Case c4, c8, c9
                                                            d1 = myGlobalData.vPozicProtivnik20(c1, 0) : d2 = myGlobalData.vPozicProtivnik20(c1, 1)
                                                            d3 = myGlobalData.vPozicProtivnik20(c1, 3) : d4 = myGlobalData.vPozicProtivnik20(c1, 4)
                                                            d5 = myGlobalData.vPozicProtivnik20(c1, 5)
                                                            ' Only the paired column-1 cell (d2) is screened; d1
                                                            ' and d3..d5 take no part in the tests.
                                                            If myGlobalData.f2.fAdvantage_prize_4Z(d2) = False Then
                                                                '---------------------------------------------------------------------------------------
                                                                's10 = 12, s11 = 23, s12 = 34 - красные
                                                                s11_12 = 0                                          '---Preparation---
                                                                ' Removes the matched cell, leaving the other two
                                                                ' row cells in c5 and c6.
                                                                If s11_12 = 0 Then If a3 = c4 Then c5 = c8 : c6 = c9 : s11_12 = 1
                                                                If s11_12 = 0 Then If a3 = c8 Then c5 = c4 : c6 = c9 : s11_12 = 1
                                                                If s11_12 = 0 Then If a3 = c9 Then c5 = c4 : c6 = c8 : s11_12 = 1
                                                                If s11_12 = 1 Then
                                                                    If True Then
                                                                        ' A third table-20 entry must start with c5 or c6,
                                                                        ' and its column-1 cell (e2) must fail
                                                                        ' fAdvantage_prize_4Z.
                                                                        For c2 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                            a3 = myGlobalData.vPozicProtivnik20(c2, 0)
                                                                            Select Case a3
                                                                                Case c5, c6
                                                                                    e1 = myGlobalData.vPozicProtivnik20(c2, 0) : e2 = myGlobalData.vPozicProtivnik20(c2, 1)
                                                                                    e3 = myGlobalData.vPozicProtivnik20(c2, 3) : e4 = myGlobalData.vPozicProtivnik20(c2, 4)
                                                                                    e5 = myGlobalData.vPozicProtivnik20(c2, 5)
                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(e2) = False Then
                                                                                        '---------------------------------------------------------------------------------------
                                                                                        's10 = 14, s11 = 25, s12 = 35 - Красные
                                                                                        s10_14 = 0                                          '---Preparation---
                                                                                        ' c7 is the last row cell not yet matched, and it
                                                                                        ' must fail fAdvantage_prize_4Z for the chain to
                                                                                        ' succeed.
                                                                                        If s10_14 = 0 Then If a3 = c5 Then c7 = c6 : s10_14 = 1
                                                                                        If s10_14 = 0 Then If a3 = c6 Then c7 = c5 : s10_14 = 1
                                                                                        If s10_14 = 1 Then
                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(c7) = False Then
                                                                                                ' The returned cell is b4, the outer table-20 cell,
                                                                                                ' not b5, the cell that joined the table-13 row.
                                                                                                myGlobalData.vPozicIgrok = b4
                                                                                                vFlag3 = 1
                                                                                                Exit Sub
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If
        Next

    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub fProtection_4_4Z_13Z_Plus_2_13Z_23Z_Plus_23Z_3()
        ' fProtection_4_4Z_13Z_Plus_2_13Z_23Z_Plus_23Z_3
        '- 4-4З-13(З)-22(20)+2-13(З)-23(З)+23(З)-3-
        '13(11)-22(20)-31(40)-40(30)+14(12)-24(23)-33(32)-42(41)+13(11)-24(23)-34(43)-43(42)-
        Dim a1_, a2_, a3_, a4_, a5_, a6_, a7_ As Integer
        Dim a1_1, a2_1, a3_1, a4_1, a5_1, a6_1 As Integer
        Dim b1_, b2_, b3_, b4_, b5_ As Integer
        Dim a2_2, a5_2 As Integer
        Dim a1_2__, a2_2__, a3_2__, a4_2__, a5_2__, a6_2__ As Integer
        ' Each flag marks that its Preparation block picked the other cell of a two-cell pair.
        Dim s10_23, s10_13, s10_12 As Integer
        Dim a1, a2 As Integer   'описание Первой ячейки
        Dim b1, b2, b3, b4 As Integer   'описание Второй ячейки
        Dim c1, c2, c9 As Integer   'описание Чертвертой ячейки
        Dim d1 As Integer   'описание Пятой ячейки
        ' Chain searched here: a table-20 cell b1 that is also in table 30 starts a table-27 row.
        ' The row's columns 1 and 2 lead to a table-15 row. That row's columns 1 and 2 lead to a
        ' second table-27 row, whose columns 1 and 2 lead to a table-24 row. Each unmatched
        ' partner cell must fail fAdvantage_prize_4Z.
        For a1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' b1 (column 0) is the cell written on success. b2 (column 1) is its paired cell and
            ' is the only one screened here.
            b1 = myGlobalData.vPozicProtivnik20(a1, 0) : b2 = myGlobalData.vPozicProtivnik20(a1, 1)
            b3 = myGlobalData.vPozicProtivnik20(a1, 3) : b4 = myGlobalData.vPozicProtivnik20(a1, 4)
            c1 = myGlobalData.vPozicProtivnik20(a1, 5)
            ' This routine applies no fPosRoundPos test; the only entry screen is on b2.
            If myGlobalData.f2.fAdvantage_prize_4Z(b2) = False Then
                ' a1_ is scratch for column-0 matches and is overwritten by each deeper loop
                ' before being read again.
                For a2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    a1_ = myGlobalData.vPozicProtivnik30(a2, 0)
                    If a1_ = b1 Then
                        ' Only table-27 rows that start with b1 are followed, and each such row is
                        ' tried in turn.
                        For c2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                            a1_ = myGlobalData.vPozicProtivnik27(c2, 0)
                            If a1_ = b1 Then
                                ' a4_ and a5_ (columns 1 and 2) form the pair that the table-15
                                ' row must start with.
                                a3_ = myGlobalData.vPozicProtivnik27(c2, 0) : a4_ = myGlobalData.vPozicProtivnik27(c2, 1)
                                a5_ = myGlobalData.vPozicProtivnik27(c2, 2) : a6_ = myGlobalData.vPozicProtivnik27(c2, 3)
                                a7_ = myGlobalData.vPozicProtivnik27(c2, 4)
                                If True Then
                                    ' c1 serves here as the table-15 loop index.
                                    For c1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        a1_ = myGlobalData.vPozicProtivnik15(c1, 0)
                                        Select Case a1_
                                            Case a4_, a5_
                                                ' a2_1 and a3_1 (columns 1 and 2) are carried into
                                                ' the second table-27 match. Columns 6 and 7 are the
                                                ' cells screened next.
                                                a1_1 = myGlobalData.vPozicProtivnik15(c1, 0) : a2_1 = myGlobalData.vPozicProtivnik15(c1, 1)
                                                a3_1 = myGlobalData.vPozicProtivnik15(c1, 2) : a4_1 = myGlobalData.vPozicProtivnik15(c1, 6)
                                                a5_1 = myGlobalData.vPozicProtivnik15(c1, 7) : a6_1 = myGlobalData.vPozicProtivnik15(c1, 3)
                                                If myGlobalData.f2.fAdvantage_prize_4Z(a4_1) = False And myGlobalData.f2.fAdvantage_prize_4Z(a5_1) = False Then
                                                    '---------------------------------------------------------------------------------------
                                                    's10 = 23, s11 = 13, s12 = 22 - Белые
                                                    s10_23 = 0                                          '---Preparation---
                                                    ' d1 is the partner that the table-15 row did not
                                                    ' match. Example: a4_ = 5, a5_ = 9 and a table-15
                                                    ' column 0 of 9 give d1 = 5.
                                                    If s10_23 = 0 Then If a1_ = a4_ Then d1 = a5_ : s10_23 = 1
                                                    If s10_23 = 0 Then If a1_ = a5_ Then d1 = a4_ : s10_23 = 1
                                                    If s10_23 = 1 Then
                                                        ' The unmatched partner must fail
                                                        ' fAdvantage_prize_4Z.
                                                        If myGlobalData.f2.fAdvantage_prize_4Z(d1) = False Then
                                                            ' a2_ serves as the loop index over table 27. a3_
                                                            ' becomes scratch, since the column-0 value read
                                                            ' from the outer table-27 row is not needed beyond
                                                            ' this point.
                                                            For a2_ = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                a3_ = myGlobalData.vPozicProtivnik27(a2_, 0)
                                                                Select Case a3_
                                                                    Case a2_1, a3_1
                                                                        ' b2_ and b3_ (columns 1 and 2) form the pair that
                                                                        ' the table-24 row must start with.
                                                                        b1_ = myGlobalData.vPozicProtivnik27(a2_, 0) : b2_ = myGlobalData.vPozicProtivnik27(a2_, 1)
                                                                        b3_ = myGlobalData.vPozicProtivnik27(a2_, 2) : b4_ = myGlobalData.vPozicProtivnik27(a2_, 3)
                                                                        b5_ = myGlobalData.vPozicProtivnik27(a2_, 4)
                                                                        If True Then
                                                                            '---------------------------------------------------------------------------------------
                                                                            's10 = 13, s11 = 24, s12 = 34 - Белые
                                                                            s10_13 = 0                                          '---Preparation---
                                                                            ' c9 is whichever of a2_1 and a3_1 the second
                                                                            ' table-27 row did not start with.
                                                                            If s10_13 = 0 Then If a3_ = a2_1 Then c9 = a3_1 : s10_13 = 1
                                                                            If s10_13 = 0 Then If a3_ = a3_1 Then c9 = a2_1 : s10_13 = 1
                                                                            If s10_13 = 1 Then
                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(c9) = False Then
                                                                                    ' Table 24 is searched for a row whose column 0 is
                                                                                    ' b2_ or b3_.
                                                                                    For a2_2 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                        a3_ = myGlobalData.vPozicProtivnik24(a2_2, 0)
                                                                                        Select Case a3_
                                                                                            Case b2_, b3_
                                                                                                ' Columns 1, 4 and 5 are screened by the test that
                                                                                                ' follows.
                                                                                                a1_2__ = myGlobalData.vPozicProtivnik24(a2_2, 1)
                                                                                                a2_2__ = myGlobalData.vPozicProtivnik24(a2_2, 4)
                                                                                                a3_2__ = myGlobalData.vPozicProtivnik24(a2_2, 5)
                                                                                                a4_2__ = myGlobalData.vPozicProtivnik24(a2_2, 2)
                                                                                                a5_2__ = myGlobalData.vPozicProtivnik24(a2_2, 3)
                                                                                                a6_2__ = myGlobalData.vPozicProtivnik24(a2_2, 0)
                                                                                                ' All three cells from columns 1, 4 and 5 must fail
                                                                                                ' fAdvantage_prize_4Z, and VB's And evaluates all
                                                                                                ' three calls.
                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(a1_2__) = False And myGlobalData.f2.fAdvantage_prize_4Z(a2_2__) = False And myGlobalData.f2.fAdvantage_prize_4Z(a3_2__) = False Then
                                                                                                    '---------------------------------------------------------------------------------------
                                                                                                    's10 = 12, s11 = 23, s12 = 34 - Белые
                                                                                                    s10_12 = 0                                          '---Preparation---
                                                                                                    ' a5_2 is whichever of b2_ and b3_ the table-24 row
                                                                                                    ' did not start with.
                                                                                                    If s10_12 = 0 Then If a3_ = b2_ Then a5_2 = b3_ : s10_12 = 1
                                                                                                    If s10_12 = 0 Then If a3_ = b3_ Then a5_2 = b2_ : s10_12 = 1
                                                                                                    If s10_12 = 1 Then
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(a5_2) = False Then
                                                                                                            ' Success writes b1, the outer table-20 cell, and
                                                                                                            ' Exit Sub stops every remaining loop.
                                                                                                            myGlobalData.vPozicIgrok = b1
                                                                                                            vFlag3 = 1
                                                                                                            Exit Sub
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next
                                                        End If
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
        Next
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub fProtection_ClosedCageCrosses_Zero4Z_Plus_Mass40_4()
        ' Цепь из 4-х клеток (24-5-45)
        Dim a1, a2, a3, a4, a5, a6, a7 As Integer
        ' Does nothing unless Igrok is "+". There are no other branches.
        If myGlobalData.Igrok = "+" Then
            ' Each vPozicIgrok40 entry contributes a pair: a2 (column 0) is the candidate cell and
            ' a3 (column 1) is its partner.
            For a1 = 0 To myGlobalData.vNumPozicIgrok40 - 1
                a2 = myGlobalData.vPozicIgrok40(a1, 0) : a3 = myGlobalData.vPozicIgrok40(a1, 1)
                ' The partner must fail fCourseIsResolved_2 with mode 2 before the tables of the
                ' other side are consulted.
                If myGlobalData.f2.fCourseIsResolved_2(a3, 2) = False Then
                    ' a2 must appear in column 0 of vPozicProtivnik30.
                    For a4 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        a5 = myGlobalData.vPozicProtivnik30(a4, 0)
                        If a5 = a2 Then
                            ' a3 must appear in column 0 of vPozicProtivnik20. The first such
                            ' entry completes the match with no further test.
                            For a6 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                a5 = myGlobalData.vPozicProtivnik20(a6, 0)
                                If a5 = a3 Then
                                    a7 = myGlobalData.vPozicProtivnik20(a6, 1)
                                    If True Then
                                        ' The cell returned is a2 from the Igrok40 entry, not its
                                        ' partner a3.
                                        myGlobalData.vPozicIgrok = a2
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub fMass29_Mass26_Type_C_F4_C_F5(ByVal n As Integer)
        Dim a1, a2, a3 As Integer
        ' n selects the table: 2 scans vPozicIgrok29, 1 scans vPozicProtivnik29, and any other
        ' value leaves the routine without writing anything. n is also passed through to every f2
        ' check.
        If n = 2 Then
            For a1 = 0 To myGlobalData.vNumPozicIgrok29 - 1
                ' Only column 0 (a2) takes part in the test. a3 is read from column 1 but never
                ' tested.
                a2 = myGlobalData.vPozicIgrok29(a1, 0) : a3 = myGlobalData.vPozicIgrok29(a1, 1)
                ' A cell is taken when fCourseIsResolved holds and fine-tuning with C_F4 or C_F5
                ' holds. And and Or do not short-circuit, so all three calls run for every entry.
                If myGlobalData.f2.fCourseIsResolved(a2, n) = True And (myGlobalData.f2.fCheck_FineTuning(a2, C_F4, n) = True Or myGlobalData.f2.fCheck_FineTuning(a2, C_F5, n) = True) Then
                    myGlobalData.vPozicIgrok = a2
                    vFlag3 = 1
                    Exit Sub
                End If
            Next
        End If
        ' n cannot be both 1 and 2, so at most one of the two scans runs on any call.
        If n = 1 Then
            For a1 = 0 To myGlobalData.vNumPozicProtivnik29 - 1
                a2 = myGlobalData.vPozicProtivnik29(a1, 0) : a3 = myGlobalData.vPozicProtivnik29(a1, 1)
                ' Same test as for n = 2, applied to the other side's table-29 cells.
                If myGlobalData.f2.fCourseIsResolved(a2, n) = True And (myGlobalData.f2.fCheck_FineTuning(a2, C_F4, n) = True Or myGlobalData.f2.fCheck_FineTuning(a2, C_F5, n) = True) Then
                    ' Even in this branch the found cell is written to vPozicIgrok, so the
                    ' opponent's cell is the one returned.
                    myGlobalData.vPozicIgrok = a2
                    vFlag3 = 1
                    Exit Sub
                End If
            Next
        End If
    End Sub
End Class
