' Search routines over integer-coded cell tables: each scans the vPozicIgrok* / vPozicProtivnik*
' arrays up to their vNum* counts, looking for one specific arrangement of cells. On the first
' hit, a routine writes the chosen cell to vPozicIgrok, sets vFlag3 to 1 and leaves at once. A
' call that finds nothing leaves both unchanged, and vFlag3 is never cleared here. Where a routine
' takes n, n = 2 selects the vPozicIgrok* tables and n = 1 the vPozicProtivnik* tables; any other
' n does nothing. fCheckPlug and fPos4Z only return a Boolean and never write vPozicIgrok. Each
' table and its count must be filled before any of these are called, because only the first vNum*
' rows are read.
Partial Public Class myPriv1

    ''' <summary>
    ''' Takes each three-cell row of vPozicProtivnik27 and looks for two different cells of that
    ''' row. The first comes from a vPozicProtivnik10 row whose column 4 differs from the 27 row's
    ''' columns 3 and 4. The second comes from vPozicProtivnik2, or failing that from
    ''' vPozicProtivnik3. The answer is the first vPozicProtivnik4 entry for which f2.fPosRoundPos
    ''' with column 1 of that 10 row returns True.
    ''' </summary>
    Private Sub fProtection_3Z_2B_3_or_FineTuning()
        For vvi = 0 To vNumPozicProtivnik27 - 1

            vPos1 = vPozicProtivnik27(vvi, 0)
            vPos2 = vPozicProtivnik27(vvi, 1)
            vPos3 = vPozicProtivnik27(vvi, 2)

            For vvj = 0 To vNumPozicProtivnik10 - 1
                ' Resetting to -1 per 10 row clears the cell matched by the previous 10 row, so it
                ' cannot block a match here.
                vPos2_1 = -1
                vPos1_1 = vPozicProtivnik10(vvj, 0)
                If (((vPos1_1 = vPos1 Or vPos1_1 = vPos2) Or vPos1_1 = vPos3) = True) Then
                    ' Remembering this cell in vPos2_1 lets the scans below insist on a second,
                    ' different cell of the same three.
                    If (vPozicProtivnik27(vvi, 3) <> vPozicProtivnik10(vvj, 4)) And (vPozicProtivnik27(vvi, 4) <> vPozicProtivnik10(vvj, 4)) Then
                        vPos2_1 = vPos1_1
                        For i As Integer = 0 To vNumPozicProtivnik2 - 1
                            vPos1_1 = vPozicProtivnik2(i)
                            If (vPos1_1 <> vPos2_1) Then
                                If (((vPos1_1 = vPos1 Or vPos1_1 = vPos2) Or vPos1_1 = vPos3) = True) Then
                                    For j As Integer = 0 To vNumPozicProtivnik4 - 1
                                        ' Example: 27 row (5,6,7) with columns 3,4 = (1,2), and 10
                                        ' row (6,20,_,_,3). Cell 6 matches and 3 differs from both
                                        ' 1 and 2. If 7 is in vPozicProtivnik2, the first
                                        ' vPozicProtivnik4 entry p with f2.fPosRoundPos(p, 20)
                                        ' True becomes vPozicIgrok.
                                        If (f2.fPosRoundPos(vPozicProtivnik4(j), vPozicProtivnik10(vvj, 1)) = True) Then
                                            vPozicIgrok = vPozicProtivnik4(j)
                                            vFlag3 = 1
                                            Exit Sub
                                        End If

                                    Next j
                                End If
                            End If
                        Next i
                        ' Reached only when the vPozicProtivnik2 scan produced no answer; the same
                        ' test is then tried with vPozicProtivnik3 as the source of the second
                        ' cell.
                        For i As Integer = 0 To vNumPozicProtivnik3 - 1
                            vPos1_1 = vPozicProtivnik3(i)
                            If (vPos1_1 <> vPos2_1) Then
                                If (((vPos1_1 = vPos1 Or vPos1_1 = vPos2) Or vPos1_1 = vPos3) = True) Then
                                    For j As Integer = 0 To vNumPozicProtivnik4 - 1
                                        If (f2.fPosRoundPos(vPozicProtivnik4(j), vPozicProtivnik10(vvj, 1)) = True) Then
                                            vPozicIgrok = vPozicProtivnik4(j)
                                            vFlag3 = 1
                                            Exit Sub
                                        End If

                                    Next j
                                End If
                            End If
                        Next i
                    End If
                End If
            Next vvj
        Next vvi
    End Sub


    ''' <summary>
    ''' For each three-cell row of the 27 table, counts rows of the 24 table whose column 0 is one
    ''' of those cells and that pass every test below. When a second row with a different column 0
    ''' passes, that column 0 cell becomes vPozicIgrok.
    ''' </summary>
    Private Sub f3Z_2_3(ByVal n As Integer)
        ' These locals shadow the same-named variables used by the other routines, so this routine
        ' neither reads nor disturbs their values.
        Dim vCountS, vPos1, vPos1_1, vPos2_1, vPos3_1, vPos4_1, vPos5, vPos6, vPos7 As Integer
        If (n = 2) Then
            For i As Integer = 0 To vNumPozicIgrok27 - 1
                vPos1_1 = vPozicIgrok27(i, 0)
                vPos2_1 = vPozicIgrok27(i, 1)
                vPos3_1 = vPozicIgrok27(i, 2)
                vCountS = 0
                vPos4_1 = -1
                For j As Integer = 0 To vNumPozicIgrok24 - 1
                    vPos1 = vPozicIgrok24(j, 0)
                    ' Once a cell has been counted, later 24 rows with the same column 0 are
                    ' skipped, so the count of 2 always means two distinct cells.
                    If (vPos1 <> vPos4_1) Then
                        If (((vPos1 = vPos1_1 Or vPos1 = vPos2_1) Or vPos1 = vPos3_1) = True) Then
                            vPos5 = vPozicIgrok24(j, 4)
                            vPos6 = vPozicIgrok24(j, 5)
                            vPos7 = vPozicIgrok24(j, 1)
                            ' Columns 2 and 3 of the 24 row must both differ from columns 3 and 4
                            ' of the 27 row. The f2 checks must return False for columns 4, 5 and
                            ' 1, and f2.fNotToLoseAdvantage must return True for the cell itself.
                            If (((((((((vPozicIgrok24(j, 2) <> vPozicIgrok27(i, 3)) And (vPozicIgrok24(j, 2) <> vPozicIgrok27(i, 4))) And (vPozicIgrok24(j, 3) <> vPozicIgrok27(i, 3))) And (vPozicIgrok24(j, 3) <> vPozicIgrok27(i, 4))) And (f2.fAdvantage_loss(vPos5) = False)) And (f2.fAdvantage_loss(vPos6) = False)) And (f2.fAdvantage_loss(vPos7) = False)) And (f2.fNotToLoseAdvantage(vPos1, -1, -1, 0) = True)) = True) Then
                                vCountS += 1
                                If (vCountS = 1) Then
                                    vPos4_1 = vPos1
                                End If
                                ' Example: 27 row (10,11,12) with columns 3,4 = (0,1). A passing
                                ' 24 row with column 0 = 11 sets vPos4_1 = 11, and a second row
                                ' for 11 is skipped. A passing row for 12 then makes vPozicIgrok =
                                ' 12.
                                If (vCountS = 2) Then
                                    vPozicIgrok = vPos1
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Next j
            Next i
        End If
        If (n = 1) Then
            For i As Integer = 0 To vNumPozicProtivnik27 - 1
                vPos1_1 = vPozicProtivnik27(i, 0)
                vPos2_1 = vPozicProtivnik27(i, 1)
                vPos3_1 = vPozicProtivnik27(i, 2)
                vCountS = 0
                vPos4_1 = -1
                For j As Integer = 0 To vNumPozicProtivnik24 - 1
                    vPos1 = vPozicProtivnik24(j, 0)
                    If (vPos1 <> vPos4_1) Then
                        If (((vPos1 = vPos1_1 Or vPos1 = vPos2_1) Or vPos1 = vPos3_1) = True) Then
                            vPos5 = vPozicProtivnik24(j, 4)
                            vPos6 = vPozicProtivnik24(j, 5)
                            vPos7 = vPozicProtivnik24(j, 1)
                            ' Same shape as the n = 2 branch on the vPozicProtivnik tables, but
                            ' every f2 test here, including the one on the cell itself, must
                            ' return False.
                            If (((((((((vPozicProtivnik24(j, 2) <> vPozicProtivnik27(i, 3)) And (vPozicProtivnik24(j, 2) <> vPozicProtivnik27(i, 4))) And (vPozicProtivnik24(j, 3) <> vPozicProtivnik27(i, 3))) And (vPozicProtivnik24(j, 3) <> vPozicProtivnik27(i, 4))) And (f2.fAdvantage_prize_4Z(vPos5) = False)) And (f2.fAdvantage_prize_4Z(vPos6) = False)) And (f2.fAdvantage_prize_4Z(vPos7) = False)) And (f2.fAdvantage_prize(vPos1, -1, -1, 0) = False)) = True) Then
                                vCountS += 1
                                If (vCountS = 1) Then
                                    vPos4_1 = vPos1
                                End If
                                If (vCountS = 2) Then
                                    ' Even in the n = 1 branch the chosen cell goes to
                                    ' vPozicIgrok.
                                    vPozicIgrok = vPos1
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Next j
            Next i
        End If
    End Sub


    ''' <summary>
    ''' Returns True when vPos equals column 0 or column 1 of any 24 row whose column 0 also appears
    ''' in the matching 33 list. The cost grows with the 33 count times the 24 count.
    ''' </summary>
    Private Function fCheckPlug(ByVal vPos As Integer, ByVal n As Integer) As Boolean
        Dim vPos1, vPos1_2, vPos2, vPos3 As Integer
        If (n = 2) Then
            For i As Integer = 0 To vNumPozicIgrok33 - 1
                vPos1_2 = vPozicIgrok33(i)
                For j As Integer = 0 To vNumPozicIgrok24 - 1
                    vPos1 = vPozicIgrok24(j, 0)
                    If (vPos1 = vPos1_2) Then
                        ' vPos2 holds the same value as vPos1, so the test compares vPos with both
                        ' cells of the row.
                        vPos2 = vPozicIgrok24(j, 0)
                        vPos3 = vPozicIgrok24(j, 1)
                        If ((vPos = vPos2 Or vPos = vPos3) = True) Then
                            Return True
                        End If
                    End If
                Next j
            Next i
        End If
        If (n = 1) Then
            For i As Integer = 0 To vNumPozicProtivnik33 - 1
                vPos1_2 = vPozicProtivnik33(i)
                For j As Integer = 0 To vNumPozicProtivnik24 - 1
                    vPos1 = vPozicProtivnik24(j, 0)
                    If (vPos1 = vPos1_2) Then
                        vPos2 = vPozicProtivnik24(j, 0)
                        vPos3 = vPozicProtivnik24(j, 1)
                        If ((vPos = vPos2 Or vPos = vPos3) = True) Then
                            Return True
                        End If
                    End If
                Next j
            Next i
        End If
        ' Also reached for any n other than 1 or 2.
        Return False
    End Function

    '''' Method Protection Fine-Tuning
    Private Sub fProtection_FineTuning()
        ' Picks the first vPozicProtivnik3 cell, in that array's order, that also appears anywhere
        ' in vPozicProtivnik4. The order of vPozicProtivnik3, not of vPozicProtivnik4, decides
        ' which common cell wins.
        For vvi = 0 To vNumPozicProtivnik3 - 1
            vPos1 = vPozicProtivnik3(vvi)

            For vvj = 0 To vNumPozicProtivnik4 - 1

                vPos1_1 = vPozicProtivnik4(vvj)
                If (vPos1_1 = vPos1) Then
                    vPozicIgrok = vPos1_1
                    vFlag3 = 1
                    Exit Sub
                End If

            Next vvj

        Next vvi
    End Sub

    '''' Method Protection 1_3B
    Private Sub fProtection_1_3B()
        ' For each three-cell row of vPozicProtivnik28 in order, the first vPozicProtivnik4 entry
        ' equal to any of its cells is chosen.
        For vvi = 0 To vNumPozicProtivnik28 - 1

            vPos1 = vPozicProtivnik28(vvi, 0)
            vPos2 = vPozicProtivnik28(vvi, 1)
            vPos3 = vPozicProtivnik28(vvi, 2)

            For vvj = 0 To vNumPozicProtivnik4 - 1

                vPos1_1 = vPozicProtivnik4(vvj)
                If (((vPos1_1 = vPos1 Or vPos1_1 = vPos2) Or vPos1_1 = vPos3) = True) Then
                    vPozicIgrok = vPos1_1
                    vFlag3 = 1
                    Exit Sub
                End If

            Next vvj

        Next vvi
    End Sub


    '''' Method 4Z_Without_advantage_loss
    Private Sub f4Z_Without_advantage_loss()
        Dim vF As Integer
        ' Tries both cells of each vPozicIgrok20 pair in turn. A cell qualifies when
        ' f2.fNotToLoseAdvantage returns True for it and it matches neither column 4 nor column 5
        ' of any vPozicProtivnik24 row.
        For i As Integer = 0 To vNumPozicIgrok20 - 1
            For j As Integer = 0 To 1
                vPos1 = vPozicIgrok20(i, j)

                vF = 0
                ' vPos1 не должен быть опасен «непотеря лидерства»
                If f2.fNotToLoseAdvantage(vPos1, -1, -1, 0) = False Then vF = 1
                If vF <> 1 Then
                    ' vPos1 не должен быть ділом
                    For jj As Integer = 0 To vNumPozicProtivnik24 - 1
                        vPos2 = vPozicProtivnik24(jj, 4)
                        vPos3 = vPozicProtivnik24(jj, 5)

                        ' One match is enough to disqualify the cell, so the scan stops at the
                        ' first.
                        If vPos1 = vPos2 Or vPos1 = vPos3 Then
                            vF = 1
                            Exit For
                        End If
                    Next jj
                End If
                If vF = 0 Then
                    ' The answer is the other cell of the pair. Example: for pair (8,9), if 8
                    ' qualifies the result is 9. If 8 fails and 9 qualifies, the result is 8.
                    If j = 0 Then vPozicIgrok = vPozicIgrok20(i, 1)
                    If j = 1 Then vPozicIgrok = vPozicIgrok20(i, 0)
                    vFlag3 = 1
                    Exit Sub
                End If
            Next j
        Next i
    End Sub


    ''' <summary>
    ''' Returns True when the vpole6 grid for side n (vpole6_1 for n = 1, vpole6_2 for n = 2) holds
    ''' 1 or more at the indexes read from f after f.fRez_N runs on vPos.
    ''' </summary>
    Private Function fPos4Z(ByVal n As Integer, ByVal vPos As Integer) As Boolean
        ' f.j and f.i are read only after this call, so the call must come first.
        f.fRez_N(vSizePole2, vPos)
        ' The shared vNumL is left holding the grid value, or 0 for any other n, which then gives
        ' False.
        vNumL = 0
        If (n = 1) Then
            vNumL = vpole6_1(f.j, f.i)
        End If
        If (n = 2) Then
            vNumL = vpole6_2(f.j, f.i)
        End If
        If (vNumL >= 1) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' For each three-cell row of the 15 table, gathers three other 15 rows whose column 0 cells
    ''' are distinct members of that row and whose column 3 differs from the row's columns 3, 4 and
    ''' 5. If any cell from columns 1 or 2 of those three rows is in the matching 2 list, column 1
    ''' of the outer row is chosen. The vPozicIgrok tables are searched fully before the
    ''' vPozicProtivnik tables.
    ''' </summary>
    Private Sub f2_3_2_and_2_3()
        Dim vPos4, vPos5, vPos6, vPos7, vPos8, vPos9 As Integer

        For vvi = 0 To vNumPozicIgrok15 - 1
            Dim vF As Integer
            vPos1 = vPozicIgrok15(vvi, 0)
            vPos2 = vPozicIgrok15(vvi, 1)
            vPos3 = vPozicIgrok15(vvi, 2)
            vF = 0
            vCountS = 0
            vPos2_1 = (-1)
            vPos3_1 = (-1)
            For vvj = 0 To vNumPozicIgrok15 - 1
                vPos1_1 = vPozicIgrok15(vvj, 0)
                ' vPos2_1 and vPos3_1 hold the cells already counted, so each counted row must
                ' start on a new cell.
                If ((vPos1_1 <> vPos2_1) And (vPos1_1 <> vPos3_1)) Then
                    If (((vPos1_1 = vPos1 Or vPos1_1 = vPos2) Or vPos1_1 = vPos3) = True) Then
                        ' A row's column 3 always equals itself, so the outer row is never counted
                        ' against itself.
                        If (((vPozicIgrok15(vvi, 3) <> vPozicIgrok15(vvj, 3)) And (vPozicIgrok15(vvi, 4) <> vPozicIgrok15(vvj, 3))) And (vPozicIgrok15(vvi, 5) <> vPozicIgrok15(vvj, 3))) Then
                            vCountS += 1
                            If (vCountS = 1) Then
                                vPos2_1 = vPos1_1
                                vPos4 = vPozicIgrok15(vvj, 1)
                                vPos5 = vPozicIgrok15(vvj, 2)
                            End If
                            If (vCountS = 2) Then
                                vPos3_1 = vPos1_1
                                vPos6 = vPozicIgrok15(vvj, 1)
                                vPos7 = vPozicIgrok15(vvj, 2)
                            End If
                            ' The third cell is not recorded, because the scan stops here.
                            If (vCountS = 3) Then
                                vF = 1
                                vPos8 = vPozicIgrok15(vvj, 1)
                                vPos9 = vPozicIgrok15(vvj, 2)
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next vvj
            ' vPos4 to vPos9 keep values from earlier outer rows. They are read only when vF = 1,
            ' and by then all six have been written for this row.
            If (vF = 0) Then Continue For
            ' vPos1 and vPos2 are reused here for each gathered pair; the outer row's cells are no
            ' longer needed.
            For j1 As Integer = 0 To 2
                If (j1 = 0) Then
                    vPos1 = vPos4
                    vPos2 = vPos5
                End If
                If (j1 = 1) Then
                    vPos1 = vPos6
                    vPos2 = vPos7
                End If
                If (j1 = 2) Then
                    vPos1 = vPos8
                    vPos2 = vPos9
                End If
                For vvj = 0 To vNumPozicIgrok2 - 1
                    vPos1_1 = vPozicIgrok2(vvj)
                    If ((vPos1_1 = vPos1 Or vPos1_1 = vPos2) = True) Then
                        ' Whichever pair matched, the answer is column 1 of the outer row.
                        vPozicIgrok = vPozicIgrok15(vvi, 1)
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next vvj
            Next j1
        Next vvi
        '''''''''''''''''''''''''''''''''''''
        For vvi = 0 To vNumPozicProtivnik15 - 1
            Dim vF As Integer
            ' Same search on the vPozicProtivnik15 table and vPozicProtivnik2 list, reached only
            ' when the loop above found nothing.
            vPos1 = vPozicProtivnik15(vvi, 0)
            vPos2 = vPozicProtivnik15(vvi, 1)
            vPos3 = vPozicProtivnik15(vvi, 2)
            vF = 0
            vCountS = 0
            vPos2_1 = (-1)
            vPos3_1 = (-1)
            For vvj = 0 To vNumPozicProtivnik15 - 1
                vPos1_1 = vPozicProtivnik15(vvj, 0)
                If ((vPos1_1 <> vPos2_1) And (vPos1_1 <> vPos3_1)) Then
                    If (((vPos1_1 = vPos1 Or vPos1_1 = vPos2) Or vPos1_1 = vPos3) = True) Then
                        If (((vPozicProtivnik15(vvi, 3) <> vPozicProtivnik15(vvj, 3)) And (vPozicProtivnik15(vvi, 4) <> vPozicProtivnik15(vvj, 3))) And (vPozicProtivnik15(vvi, 5) <> vPozicProtivnik15(vvj, 3))) Then
                            vCountS += 1
                            If (vCountS = 1) Then
                                vPos2_1 = vPos1_1
                                vPos4 = vPozicProtivnik15(vvj, 1)
                                vPos5 = vPozicProtivnik15(vvj, 2)
                            End If
                            If (vCountS = 2) Then
                                vPos3_1 = vPos1_1
                                vPos6 = vPozicProtivnik15(vvj, 1)
                                vPos7 = vPozicProtivnik15(vvj, 2)
                            End If
                            If (vCountS = 3) Then
                                vF = 1
                                vPos8 = vPozicProtivnik15(vvj, 1)
                                vPos9 = vPozicProtivnik15(vvj, 2)
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next vvj
            If (vF = 0) Then Continue For
            For j1 As Integer = 0 To 2
                If (j1 = 0) Then
                    vPos1 = vPos4
                    vPos2 = vPos5
                End If
                If (j1 = 1) Then
                    vPos1 = vPos6
                    vPos2 = vPos7
                End If
                If (j1 = 2) Then
                    vPos1 = vPos8
                    vPos2 = vPos9
                End If
                For vvj = 0 To vNumPozicProtivnik2 - 1
                    vPos1_1 = vPozicProtivnik2(vvj)
                    If ((vPos1_1 = vPos1 Or vPos1_1 = vPos2) = True) Then
                        ' The answer from the vPozicProtivnik table is still written to
                        ' vPozicIgrok.
                        vPozicIgrok = vPozicProtivnik15(vvi, 1)
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next vvj
            Next j1
        Next vvi
    End Sub

End Class
