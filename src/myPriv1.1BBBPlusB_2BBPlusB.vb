' Chooses a board position for the player from precomputed groups of candidate cells in
' myGlobalData. The pick goes to myGlobalData.vPozicIgrok and vFlag3 is set to 1; when nothing
' qualifies, both are left untouched. f1BBBPlusB works on four-cell groups (the ...28 tables) and
' f2BBPlusB on three-cell groups (the ...19 tables). Both look up each cell in a two-column ...20
' table, where column 0 holds a cell and column 1 a paired position, and test that paired position
' with f2 predicates to flag cells. Argument n selects the player's tables with loss tests (2) or
' the opponent's tables with prize tests (1), and both methods overwrite shared fields such as
' vPos1_1 and vPos1..vPos3 as scratch.
Partial Public Class myPriv1


    ''' <summary>
    ''' Scans four-cell groups row by row and returns as soon as one group offers three usable
    ''' cells. Only n = 1 or n = 2 does anything; any other value leaves all output untouched.
    ''' </summary>
    Private Sub f1BBBPlusB(ByVal n As Integer) 'BBB+B (1=BBB+B, 2=BBBLOSS+B)
        Dim i, x, y, a, cc As Integer
        Dim v0 As Integer
        ' b0..b3 flag the columns whose paired position passed the branch's test. a holds the
        ' first column matched by the secondary test, or -1.
        Dim b0, b1, b2, b3 As Integer
        Dim k0, k1, k2, k3 As Integer
        ' In the n = 2 branch i0..i3 hold the row's own cells; in the n = 1 branch they hold
        ' paired positions, and k0..k3 hold the cells.
        Dim i0, i1, i2, i3 As Integer
        Dim v1_1, v2_1 As Integer

        If n = 2 Then
            ' Flags and a are reset for every row, so a result from one group never carries into
            ' the next; a negative cell is skipped entirely.
            For i = 0 To myGlobalData.vNumPozicIgrok28 - 1
                b0 = 0
                b1 = 0
                b2 = 0
                b3 = 0

                a = -1
                For x = 0 To 3
                    v0 = myGlobalData.vPozicIgrok28(i, x)
                    If v0 >= 0 Then
                        ' Linear scan of the whole vPozicIgrok20 table, because a cell may appear
                        ' in column 0 of several rows.
                        For y = 0 To myGlobalData.vNumPozicIgrok20 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(y, 0)
                            v1_1 = myGlobalData.vPos1_1
                            If v1_1 = v0 Then
                                v2_1 = myGlobalData.vPozicIgrok20(y, 1)
                                ' A loss on any matching pair flags the column and stops the scan
                                ' for that cell. A cell with no matching row stays unflagged.
                                If myGlobalData.f2.fAdvantage_loss(v2_1) = True Then
                                    If x = 0 Then b0 = 1
                                    If x = 1 Then b1 = 1
                                    If x = 2 Then b2 = 1
                                    If x = 3 Then b3 = 1
                                    Exit For
                                Else
                                    ' Only the lowest column with a pair for which
                                    ' fNotToLoseAdvantage returns False sets a, and later columns
                                    ' never replace it. A non-loss pair seen before a loss pair of
                                    ' the same cell can set a even though that column ends up
                                    ' flagged.
                                    If a = -1 And myGlobalData.f2.fNotToLoseAdvantage(v2_1, -1, -1, 1) = False Then
                                        a = x
                                    End If
                                End If
                            End If
                        Next y
                    End If
                Next x

                i0 = myGlobalData.vPozicIgrok28(i, 0)
                i1 = myGlobalData.vPozicIgrok28(i, 1)
                i2 = myGlobalData.vPozicIgrok28(i, 2)
                i3 = myGlobalData.vPozicIgrok28(i, 3)
                ' Triples are tried in the fixed order {0,1,2}, {1,2,3}, {0,2,3}, {0,1,3}, and the
                ' first whose three cells are non-negative and unflagged decides the result for
                ' the whole method. For example, cells (5, -1, 8, 9) with no flags fail the first
                ' two triples and match {0,2,3}. If no triple fits, the next row is tried.
                If i0 >= 0 And i1 >= 0 And i2 >= 0 And b0 = 0 And b1 = 0 And b2 = 0 Then
                    ' The triple has three distinct columns and a excludes at most one of them, so
                    ' this loop always returns the lowest column of the triple other than a. For
                    ' example, a = 0 gives i1, and a = 3 gives i0.
                    If a > -1 Then
                        For x = 0 To 3
                            If a <> x Then
                                If x = 0 Then
                                    myGlobalData.vPozicIgrok = i0
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 1 Then
                                    myGlobalData.vPozicIgrok = i1
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 2 Then
                                    myGlobalData.vPozicIgrok = i2
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        Next x
                    End If
                    ' Reached only when a is -1, so the triple's lowest column is taken.
                    myGlobalData.vPozicIgrok = i0
                    vFlag3 = 1
                    Exit Sub

                ElseIf i1 >= 0 And i2 >= 0 And i3 >= 0 And b1 = 0 And b2 = 0 And b3 = 0 Then
                    If a > -1 Then
                        For x = 0 To 3
                            If a <> x Then
                                If x = 1 Then
                                    myGlobalData.vPozicIgrok = i1
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 2 Then
                                    myGlobalData.vPozicIgrok = i2
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 3 Then
                                    myGlobalData.vPozicIgrok = i3
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        Next x
                    End If
                    ' For {1,2,3} the lowest column, and so the fallback, is i1.
                    myGlobalData.vPozicIgrok = i1
                    vFlag3 = 1
                    Exit Sub

                ElseIf i0 >= 0 And i2 >= 0 And i3 >= 0 And b0 = 0 And b2 = 0 And b3 = 0 Then
                    If a > -1 Then
                        For x = 0 To 3
                            If a <> x Then
                                If x = 0 Then
                                    myGlobalData.vPozicIgrok = i0
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 2 Then
                                    myGlobalData.vPozicIgrok = i2
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 3 Then
                                    myGlobalData.vPozicIgrok = i3
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        Next x
                    End If
                    myGlobalData.vPozicIgrok = i0
                    vFlag3 = 1
                    Exit Sub

                ElseIf i0 >= 0 And i1 >= 0 And i3 >= 0 And b0 = 0 And b1 = 0 And b3 = 0 Then
                    If a > -1 Then
                        For x = 0 To 3
                            If a <> x Then
                                If x = 0 Then
                                    myGlobalData.vPozicIgrok = i0
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 1 Then
                                    myGlobalData.vPozicIgrok = i1
                                    vFlag3 = 1
                                    Exit Sub
                                ElseIf x = 3 Then
                                    myGlobalData.vPozicIgrok = i3
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        Next x
                    End If
                    myGlobalData.vPozicIgrok = i0
                    vFlag3 = 1
                    Exit Sub

                End If
            Next i
        End If


        ' Opponent branch with up to three passes over all rows, where cc = 0, 1, 2 selects a rule
        ' of falling priority. A hit in any pass ends the method, since nothing follows the loop.
        ' Flags and a are recomputed on every pass.
        If n = 1 Then
            cc = 0
            Do
                For i = 0 To myGlobalData.vNumPozicProtivnik28 - 1
                    b0 = 0
                    b1 = 0
                    b2 = 0
                    b3 = 0

                    ' Here i0..i3 start at -1 and receive the paired position of a flagged column,
                    ' not the cell itself.
                    i0 = -1
                    i1 = -1
                    i2 = -1
                    i3 = -1
                    a = -1
                    For x = 0 To 3
                        v0 = myGlobalData.vPozicProtivnik28(i, x)
                        If v0 >= 0 Then
                            For y = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(y, 0)
                                v1_1 = myGlobalData.vPos1_1
                                If v1_1 = v0 Then
                                    v2_1 = myGlobalData.vPozicProtivnik20(y, 1)
                                    ' A prize_4Z match records the paired position and stops the
                                    ' scan for that cell. Otherwise the first column whose pair
                                    ' makes fAdvantage_prize True sets a, which is the opposite
                                    ' sense of the test in the n = 2 branch.
                                    If myGlobalData.f2.fAdvantage_prize_4Z(v2_1) = True Then
                                        If x = 0 Then
                                            b0 = 1
                                            i0 = v2_1
                                        End If
                                        If x = 1 Then
                                            b1 = 1
                                            i1 = v2_1
                                        End If
                                        If x = 2 Then
                                            b2 = 1
                                            i2 = v2_1
                                        End If
                                        If x = 3 Then
                                            b3 = 1
                                            i3 = v2_1
                                        End If
                                        Exit For
                                    ElseIf a = -1 And myGlobalData.f2.fAdvantage_prize(v2_1, -1, -1, 1) Then
                                        a = x
                                    End If
                                End If
                            Next y
                        End If
                    Next x

                    ' k0..k3 are the row's own cells and drive the three pass rules below.
                    k0 = myGlobalData.vPozicProtivnik28(i, 0)
                    k1 = myGlobalData.vPozicProtivnik28(i, 1)
                    k2 = myGlobalData.vPozicProtivnik28(i, 2)
                    k3 = myGlobalData.vPozicProtivnik28(i, 3)

                    ' Pass 0: the first row anywhere whose k0, k1 or k2 passes fCheck_3Z_Protivnik
                    ' wins, tested in that column order. k3 is not tested, and this pass outranks
                    ' every row's triple rule.
                    If cc = 0 Then
                        If myGlobalData.f2.fCheck_3Z_Protivnik(k0) = True Then
                            myGlobalData.vPozicIgrok = k0
                            vFlag3 = 1
                            Exit Do
                        ElseIf myGlobalData.f2.fCheck_3Z_Protivnik(k1) = True Then
                            myGlobalData.vPozicIgrok = k1
                            vFlag3 = 1
                            Exit Do
                        ElseIf myGlobalData.f2.fCheck_3Z_Protivnik(k2) = True Then
                            myGlobalData.vPozicIgrok = k2
                            vFlag3 = 1
                            Exit Do
                        End If
                    End If

                    ' Pass 2: And binds tighter than Or, so the condition holds when any three of
                    ' the four cells are non-negative, whatever the flags. The result is the
                    ' paired position of the lowest flagged column. For example, cells (4, 7, -1,
                    ' 2) with b1 = 1 and i1 = 11 give 11. A row with no flagged column is skipped.
                    If cc = 2 Then
                        If k0 >= 0 And k1 >= 0 And k2 >= 0 Or _
                           k1 >= 0 And k2 >= 0 And k3 >= 0 Or _
                           k0 >= 0 And k1 >= 0 And k3 >= 0 Or _
                           k0 >= 0 And k2 >= 0 And k3 >= 0 Then
                            If b0 = 1 Then
                                If i0 >= 0 Then
                                    myGlobalData.vPozicIgrok = i0
                                    vFlag3 = 1
                                    Exit Do
                                End If
                            End If
                            If b1 = 1 Then
                                If i1 >= 0 Then
                                    myGlobalData.vPozicIgrok = i1
                                    vFlag3 = 1
                                    Exit Do
                                End If
                            End If
                            If b2 = 1 Then
                                If i2 >= 0 Then
                                    myGlobalData.vPozicIgrok = i2
                                    vFlag3 = 1
                                    Exit Do
                                End If
                            End If
                            If b3 = 1 Then
                                If i3 >= 0 Then
                                    myGlobalData.vPozicIgrok = i3
                                    vFlag3 = 1
                                    Exit Do
                                End If
                            End If
                        End If
                    End If

                    ' Pass 1 applies the same triple rule as the n = 2 branch, using prize flags
                    ' and a. Exit Sub and Exit Do both end the method here.
                    If cc = 1 Then

                        If k0 >= 0 And k1 >= 0 And k2 >= 0 And b0 = 0 And b1 = 0 And b2 = 0 Then
                            If a > -1 Then
                                For x = 0 To 3
                                    If a <> x Then
                                        If x = 0 Then
                                            myGlobalData.vPozicIgrok = k0
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 1 Then
                                            myGlobalData.vPozicIgrok = k1
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 2 Then
                                            myGlobalData.vPozicIgrok = k2
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                Next x
                            End If
                            myGlobalData.vPozicIgrok = k0
                            vFlag3 = 1
                            Exit Do

                        ElseIf k1 >= 0 And k2 >= 0 And k3 >= 0 And b1 = 0 And b2 = 0 And b3 = 0 Then
                            If a > -1 Then
                                For x = 0 To 3
                                    If a <> x Then
                                        If x = 1 Then
                                            myGlobalData.vPozicIgrok = k1
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 2 Then
                                            myGlobalData.vPozicIgrok = k2
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 3 Then
                                            myGlobalData.vPozicIgrok = k3
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                Next x
                            End If
                            myGlobalData.vPozicIgrok = k1
                            vFlag3 = 1
                            Exit Do

                        ElseIf k0 >= 0 And k2 >= 0 And k3 >= 0 And b0 = 0 And b2 = 0 And b3 = 0 Then
                            If a > -1 Then
                                For x = 0 To 3
                                    If a <> x Then
                                        If x = 0 Then
                                            myGlobalData.vPozicIgrok = k0
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 2 Then
                                            myGlobalData.vPozicIgrok = k2
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 3 Then
                                            myGlobalData.vPozicIgrok = k3
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                Next x
                            End If
                            myGlobalData.vPozicIgrok = k0
                            vFlag3 = 1
                            Exit Do

                        ElseIf k0 >= 0 And k1 >= 0 And k3 >= 0 And b0 = 0 And b1 = 0 And b3 = 0 Then
                            If a > -1 Then
                                For x = 0 To 3
                                    If a <> x Then
                                        If x = 0 Then
                                            myGlobalData.vPozicIgrok = k0
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 1 Then
                                            myGlobalData.vPozicIgrok = k1
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf x = 3 Then
                                            myGlobalData.vPozicIgrok = k3
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                Next x
                            End If
                            myGlobalData.vPozicIgrok = k0
                            vFlag3 = 1
                            Exit Do
                        End If
                    End If
                Next i
                ' After pass 2 the loop stops, so cc runs 0, 1, 2 and there are at most three
                ' passes. If no rule fits, vPozicIgrok and vFlag3 keep their previous values.
                If cc = 0 Or cc = 1 Then
                Else
                    Exit Do
                End If
                cc = cc + 1
            Loop
        End If

    End Sub


    ''' <summary>
    ''' Works on three-cell groups and returns the first cell of the first pair of cells that are
    ''' both present and unflagged, trying pairs (0,1), (1,2), (0,2) in each row. Only n = 1 or n =
    ''' 2 does anything.
    ''' </summary>
    Private Sub f2BBPlusB(ByVal n As Integer) 'BB+B (1=BB+B, 2=BBLOSS+B), B ýòî øàáë BB
        Dim i, j, y As Integer
        Dim b0, b1, b2 As Integer
        ' q0..q2 hold the paired position found for each column, or -1 when the cell has no match
        ' in vPozicIgrok20.
        Dim q0, q1, q2 As Integer
        Dim v1_1, v2_1 As Integer

        If n = 2 Then
            ' Each row of vPozicIgrok19 is one three-cell group, and flags and q values are reset
            ' for every row.
            For i = 0 To myGlobalData.vNumPozicIgrok19 - 1
                'óñòàíàâëèâàåì ôëàãèâ íà êàæäîì íàáîðå ïîçèöèé
                b0 = 0
                b1 = 0
                b2 = 0

                q0 = -1
                q1 = -1
                q2 = -1

                For j = 0 To 2
                    ' vPos1 serves as scratch for the current cell here and is reassigned to
                    ' column 0 after the scan.
                    myGlobalData.vPos1 = myGlobalData.vPozicIgrok19(i, j)
                    If myGlobalData.vPos1 >= 0 Then
                        For y = 0 To myGlobalData.vNumPozicIgrok20 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(y, 0)
                            v1_1 = myGlobalData.vPos1_1
                            If v1_1 = myGlobalData.vPos1 Then
                                v2_1 = myGlobalData.vPozicIgrok20(y, 1)
                                ' A loss match flags the column, stores its pair in q and stops
                                ' the scan for that cell.
                                If myGlobalData.f2.fAdvantage_loss(v2_1) = True Then
                                    If j = 0 Then
                                        b0 = 1
                                        q0 = v2_1
                                    End If
                                    If j = 1 Then
                                        b1 = 1
                                        q1 = v2_1
                                    End If
                                    If j = 2 Then
                                        b2 = 1
                                        q2 = v2_1
                                    End If
                                    Exit For
                                Else
                                    'ýëåìåíò ñòðàõîâêè
                                    If j = 0 Then
                                        ' A non-loss match stores its pair but the scan goes on,
                                        ' so a later match overwrites it. q ends as the loss pair
                                        ' if there is one, else the last matching pair; for
                                        ' example, matches with pairs 12 then 15, neither a loss,
                                        ' leave q = 15.
                                        q0 = v2_1
                                    End If
                                    If j = 1 Then
                                        q1 = v2_1
                                    End If
                                    If j = 2 Then
                                        q2 = v2_1
                                    End If

                                End If
                            End If
                        Next y
                    End If
                Next j
                ' vPos1..vPos3 are shared fields and keep the cells of the last examined row after
                ' the method returns.
                myGlobalData.vPos1 = myGlobalData.vPozicIgrok19(i, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicIgrok19(i, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicIgrok19(i, 2)
                ' fCheck_3Z gets the pair's two q values (either may be -1) and n, and the pair is
                ' accepted only when it returns False. Pair (0,2) also returns vPos1, so the
                ' result is always the pair's first cell.
                If myGlobalData.vPos1 >= 0 And myGlobalData.vPos2 >= 0 And b0 = 0 And b1 = 0 And _
                   myGlobalData.f2.fCheck_3Z(q0, q1, n) = False Then

                    myGlobalData.vPozicIgrok = myGlobalData.vPos1
                    vFlag3 = 1
                    Exit Sub

                ElseIf myGlobalData.vPos2 >= 0 And myGlobalData.vPos3 >= 0 And b1 = 0 And b2 = 0 And _
                   myGlobalData.f2.fCheck_3Z(q1, q2, n) = False Then

                    myGlobalData.vPozicIgrok = myGlobalData.vPos2
                    vFlag3 = 1
                    Exit Sub

                ElseIf myGlobalData.vPos1 >= 0 And myGlobalData.vPos3 >= 0 And b0 = 0 And b2 = 0 And _
                   myGlobalData.f2.fCheck_3Z(q0, q2, n) = False Then

                    myGlobalData.vPozicIgrok = myGlobalData.vPos1
                    vFlag3 = 1
                    Exit Sub
                End If

            Next i
        End If


        ' Opponent branch: flags come only from fAdvantage_prize_4Z, with no q values and no
        ' fCheck_3Z test, and the pair order is the same.
        If n = 1 Then
            For i = 0 To myGlobalData.vNumPozicProtivnik19 - 1
                b0 = 0
                b1 = 0
                b2 = 0

                For j = 0 To 2
                    myGlobalData.vPos1 = myGlobalData.vPozicProtivnik19(i, j)
                    If myGlobalData.vPos1 >= 0 Then
                        For y = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(y, 0)
                            v1_1 = myGlobalData.vPos1_1
                            If v1_1 = myGlobalData.vPos1 Then
                                v2_1 = myGlobalData.vPozicProtivnik20(y, 1)
                                ' Only prize_4Z matches matter here, and other matching pairs are
                                ' ignored.
                                If myGlobalData.f2.fAdvantage_prize_4Z(v2_1) = True Then
                                    If j = 0 Then b0 = 1
                                    If j = 1 Then b1 = 1
                                    If j = 2 Then b2 = 1
                                    Exit For
                                End If
                            End If
                        Next y
                    End If
                Next j

                myGlobalData.vPos1 = myGlobalData.vPozicProtivnik19(i, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicProtivnik19(i, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicProtivnik19(i, 2)
                ' For example, unflagged cells (3, -1, 6) fail pairs (0,1) and (1,2) on the -1 and
                ' match (0,2), giving 3.
                If myGlobalData.vPos1 >= 0 And myGlobalData.vPos2 >= 0 And b0 = 0 And b1 = 0 Then

                    myGlobalData.vPozicIgrok = myGlobalData.vPos1
                    vFlag3 = 1
                    Exit Sub

                ElseIf myGlobalData.vPos2 >= 0 And myGlobalData.vPos3 >= 0 And b1 = 0 And b2 = 0 Then

                    myGlobalData.vPozicIgrok = myGlobalData.vPos2
                    vFlag3 = 1
                    Exit Sub

                ElseIf myGlobalData.vPos1 >= 0 And myGlobalData.vPos3 >= 0 And b0 = 0 And b2 = 0 Then

                    myGlobalData.vPozicIgrok = myGlobalData.vPos1
                    vFlag3 = 1
                    Exit Sub
                End If
            Next i
        End If


    End Sub


End Class
