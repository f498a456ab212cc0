' Searches precomputed position tables for a board cell to play, judging it through chains of
' linked cells and the predicates of f2. On the first chain that passes, it stores the cell in
' vPozicIgrok, sets vFlag3 to 1 and returns at once. Each procedure starts from a row of a table
' 20 and keeps it only if f2 accepts it. It then joins further tables by matching their column 0
' against cells taken from the row before, rejecting rows whose z-values clash or whose listed
' values f2 flags. fCombo185 takes a selector n: 2 searches the Igrok tables with the
' fAdvantage_loss family, and 1 searches the Protivnik tables with the fAdvantage_prize_4Z family;
' the two fProtection procedures search only Protivnik tables. When no chain passes, vPozicIgrok
' and vFlag3 keep whatever they held before, and when several pass, the earliest in loop order
' wins.
Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a cell DoskaX through four joined tables. Table 20 supplies the candidate, table
    ''' 27 its two linked cells and a z-pair, table 15 the row reached from either linked cell, and
    ''' table 24 the row reached from the 15 row's own pair of cells. n selects which side's tables
    ''' and which family of f2 predicates are used; any value other than 1 or 2 leaves the procedure
    ''' without doing anything.
    ''' </summary>
    Private Sub fCombo185(ByVal n As Integer)

        Dim x11, DoskaX, DoskaY, x12, x13, zX, zY As Integer
        Dim v11X, v11Y As Integer
        Dim v11uX, v11uY, v11rY As Integer
        Dim vFlag1, n2 As Integer
        Dim DoskaXenemy_1, DoskaYenemy_1, DoskaYenemy_2, zXenemy, zYenemy As Integer
        Dim DoskaXen_1, DoskaYen_1, DoskaYen_2, zZen1 As Integer
        Dim zXprotivnik, zYprotivnik, bufDoskaX, bufDoskaYen As Integer

        ' Only this block and the one for n = 1 do any work; both are plain Ifs on n, so at most
        ' one of them runs for a given call.
        If n = 2 Then

            ' Igrok must be "0"; otherwise the n = 2 search is skipped entirely and no result is
            ' written.
            If Igrok = "0" Then '###################################################################    

                ' With vNumPozicIgrok20 at 0 the loop runs from 0 to -1 and so not at all; the
                ' same holds for every table loop below, leaving vFlag3 untouched.
                For IndexIgrok20 = 0 To vNumPozicIgrok20 - 1

                    ' Table 20 row layout as read here: column 0 is the candidate cell, column 1
                    ' the cell paired with it, columns 3 and 4 its z-values, and column 5 a
                    ' further value.
                    DoskaX = vPozicIgrok20(IndexIgrok20, 0)
                    DoskaY = vPozicIgrok20(IndexIgrok20, 1)

                    zX = vPozicIgrok20(IndexIgrok20, 3)
                    zY = vPozicIgrok20(IndexIgrok20, 4)

                    x11 = vPozicIgrok20(IndexIgrok20, 5)

                    ' And evaluates both operands, so fAdvantage_loss(DoskaY) is called even when
                    ' fPosRoundPos rejects the pair; both calls run for every row of table 20.
                    If f2.fPosRoundPos(DoskaX, DoskaY) And Not (f2.fAdvantage_loss(DoskaY)) Then '; проверяем в той ли она позиции чтобы ставить защиту. проверяем чтобы из точки доски DoskaXY сразу не следовало взятие 

                        ' Table 27 acts as a lookup keyed by column 0; every row whose key equals
                        ' DoskaX is tried in turn, so a repeated key yields a repeated search.
                        For IndexIgrok27 = 0 To vNumPozicIgrok27 - 1

                            x12 = vPozicIgrok27(IndexIgrok27, 0)

                            ' Select Case evaluates x12 once, so the later reassignments of x12
                            ' inside the nested loops do not change which case this row took; the
                            ' next iteration reads x12 afresh from table 27.
                            Select Case x12

                                Case (DoskaX)

                                    ' Column 0 repeats DoskaX; columns 1 and 2 are the two cells
                                    ' linked to it, and columns 3 and 4 are the z-pair that later
                                    ' rows must not repeat.
                                    DoskaXenemy_1 = vPozicIgrok27(IndexIgrok27, 0)
                                    DoskaYenemy_1 = vPozicIgrok27(IndexIgrok27, 1)
                                    DoskaYenemy_2 = vPozicIgrok27(IndexIgrok27, 2)

                                    zXenemy = vPozicIgrok27(IndexIgrok27, 3)
                                    zYenemy = vPozicIgrok27(IndexIgrok27, 4)

                                    If True Then
                                        ' Joins table 15 on either linked cell, so 15 rows keyed
                                        ' by DoskaYenemy_1 and by DoskaYenemy_2 are both
                                        ' considered, in table order.
                                        For IndexIgrok15 = 0 To vNumPozicIgrok15 - 1
                                            x12 = vPozicIgrok15(IndexIgrok15, 0)
                                            Select Case x12

                                                Case (DoskaYenemy_1), (DoskaYenemy_2)
                                                    ' Columns 1 and 2 of the 15 row give the next pair
                                                    ' of cells to follow, columns 6 and 7 two values
                                                    ' screened with fAdvantage_loss_2, and column 3 its
                                                    ' own z-value.
                                                    DoskaXen_1 = vPozicIgrok15(IndexIgrok15, 0)
                                                    DoskaYen_1 = vPozicIgrok15(IndexIgrok15, 1)
                                                    DoskaYen_2 = vPozicIgrok15(IndexIgrok15, 2)

                                                    v11X = vPozicIgrok15(IndexIgrok15, 6)
                                                    v11Y = vPozicIgrok15(IndexIgrok15, 7)

                                                    ' zZen1 must differ from both enemy z-values in the
                                                    ' test below, and later from both z-values of the 24
                                                    ' row.
                                                    zZen1 = vPozicIgrok15(IndexIgrok15, 3)
                                                    'если не грозим взвтием контрударом то можно ходить на poleBuffX
                                                    If (zZen1 <> zXenemy) _
                                                    And (zZen1 <> zYenemy) _
                                                    And Not (f2.fAdvantage_loss_2(v11X)) _
                                                    And Not (f2.fAdvantage_loss_2(v11Y)) Then
                                                        ' The Case above already guarantees x12 equals one
                                                        ' of the two linked cells, so this chain always ends
                                                        ' with vFlag1 = 1 and x13 holding the other cell.
                                                        ' When both linked cells are equal, the first branch
                                                        ' wins and x13 is that same cell.
                                                        vFlag1 = 0

                                                        If (vFlag1 = 0) Then
                                                            If (x12 = DoskaYenemy_1) Then
                                                                x13 = DoskaYenemy_2
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        If (vFlag1 = 0) Then
                                                            If (x12 = DoskaYenemy_2) Then
                                                                x13 = DoskaYenemy_1
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        If (vFlag1 = 1) Then

                                                            If True Then

                                                                ' Joins table 24 on either cell of the 15 row's
                                                                ' pair; x12 keeps the key of the 24 row for the
                                                                ' partner choice below.
                                                                For IndexIgrok24 = 0 To vNumPozicIgrok24 - 1
                                                                    x12 = vPozicIgrok24(IndexIgrok24, 0)
                                                                    Select Case x12

                                                                        Case (DoskaYen_1), (DoskaYen_2)

                                                                            ' Columns 1, 4 and 5 are the three values screened
                                                                            ' with fAdvantage_loss_2; columns 2 and 3 are the
                                                                            ' row's z-pair.
                                                                            v11uX = vPozicIgrok24(IndexIgrok24, 1)
                                                                            v11uY = vPozicIgrok24(IndexIgrok24, 4)
                                                                            v11rY = vPozicIgrok24(IndexIgrok24, 5) 'groza

                                                                            zXprotivnik = vPozicIgrok24(IndexIgrok24, 2)
                                                                            zYprotivnik = vPozicIgrok24(IndexIgrok24, 3)

                                                                            bufDoskaX = vPozicIgrok24(IndexIgrok24, 0)

                                                                            ' Skips a 24 row whose z-pair is the enemy z-pair in
                                                                            ' either order. For example, with (zXenemy, zYenemy)
                                                                            ' = (3, 5), a 24 row with (3, 5) or (5, 3) is
                                                                            ' dropped and nothing further is checked for it.
                                                                            If (zXprotivnik = zXenemy And zYprotivnik = zYenemy) _
                                                                            Or (zXprotivnik = zYenemy And zYprotivnik = zXenemy) Then
                                                                                'нельзя ходить на ключевые позиции z
                                                                            Else
                                                                                ' Otherwise the 24 row must not reuse zZen1 in
                                                                                ' either z-value, and none of its three screened
                                                                                ' values may be flagged by fAdvantage_loss_2.
                                                                                If Not (zXprotivnik = zZen1) _
                                                                                And Not (zYprotivnik = zZen1) _
                                                                                And Not (f2.fAdvantage_loss_2(v11uX)) _
                                                                                And Not (f2.fAdvantage_loss_2(v11uY)) _
                                                                                And Not (f2.fAdvantage_loss_2(v11rY)) _
                                                                                Then

                                                                                    ' Picks bufDoskaYen as the partner of the cell this
                                                                                    ' 24 row was keyed by. For example, with DoskaYen_1
                                                                                    ' = 22 and DoskaYen_2 = 26, a row keyed by 26 gives
                                                                                    ' bufDoskaYen = 22. As in the x13 chain, n2 always
                                                                                    ' reaches 1 here.
                                                                                    n2 = 0
                                                                                    If (n2 = 0) Then
                                                                                        If (x12 = DoskaYen_1) Then
                                                                                            bufDoskaYen = DoskaYen_2
                                                                                            n2 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n2 = 0) Then
                                                                                        If (x12 = DoskaYen_2) Then
                                                                                            bufDoskaYen = DoskaYen_1
                                                                                            n2 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n2 = 1) Then

                                                                                        ' The partner cell is screened with fAdvantage_loss,
                                                                                        ' the single-cell check used on DoskaY at the top,
                                                                                        ' rather than the _2 variant used on row values.
                                                                                        If Not (f2.fAdvantage_loss(bufDoskaYen)) Then

                                                                                            ' Not binds tighter than And, and And tighter than
                                                                                            ' Or, so this reads fCourseIsResolved_2(DoskaX, n)
                                                                                            ' And ((Igrok = "+" And Not danger) Or Igrok = "0").
                                                                                            ' And does not short-circuit, so
                                                                                            ' fCheck_DangerousCagesAtDagger is called even when
                                                                                            ' Igrok is not "+". While Igrok is still "0", as
                                                                                            ' this branch required, the last term holds and
                                                                                            ' fCourseIsResolved_2 alone decides.
                                                                                            If (f2.fCourseIsResolved_2(DoskaX, n) And _
                                                                                                (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(DoskaX)) Or Igrok = "0")) Then
                                                                                                ' The first passing chain wins: DoskaX becomes the
                                                                                                ' chosen cell, vFlag3 is raised, and the procedure
                                                                                                ' returns without examining later rows of any table.
                                                                                                vPozicIgrok = DoskaX
                                                                                                vFlag3 = 1
                                                                                                Exit Sub
                                                                                            End If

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

                            End Select

                        Next

                    End If

                Next

            End If

        End If

        ' Mirror of the n = 2 search over the Protivnik tables. It uses fAdvantage_prize_4Z and
        ' fAdvantage_prize_4Z_2 in place of fAdvantage_loss and fAdvantage_loss_2, and adds one
        ' more condition to the final test.
        If n = 1 Then

            ' Here the gate is Protivnik = "0", yet the final test below still examines Igrok.
            If Protivnik = "0" Then '###################################################################    

                ' IndexIgrok20 and the other index names are reused for the Protivnik tables; the
                ' row layout read is the same as in the n = 2 block.
                For IndexIgrok20 = 0 To vNumPozicProtivnik20 - 1

                    DoskaX = vPozicProtivnik20(IndexIgrok20, 0)
                    DoskaY = vPozicProtivnik20(IndexIgrok20, 1)

                    zX = vPozicProtivnik20(IndexIgrok20, 3)
                    zY = vPozicProtivnik20(IndexIgrok20, 4)

                    x11 = vPozicProtivnik20(IndexIgrok20, 5)

                    ' Same gate as in the n = 2 block, with DoskaY screened by
                    ' fAdvantage_prize_4Z; both operands are evaluated for every row.
                    If f2.fPosRoundPos(DoskaX, DoskaY) And Not (f2.fAdvantage_prize_4Z(DoskaY)) Then '; проверяем в той ли она позиции чтобы ставить защиту. проверяем чтобы из точки доски DoskaXY сразу не следовало взятие 

                        ' Table 27 of the Protivnik side, keyed by DoskaX exactly as before.
                        For IndexIgrok27 = 0 To vNumPozicProtivnik27 - 1

                            x12 = vPozicProtivnik27(IndexIgrok27, 0)

                            Select Case x12

                                Case (DoskaX)

                                    DoskaXenemy_1 = vPozicProtivnik27(IndexIgrok27, 0)
                                    DoskaYenemy_1 = vPozicProtivnik27(IndexIgrok27, 1)
                                    DoskaYenemy_2 = vPozicProtivnik27(IndexIgrok27, 2)

                                    zXenemy = vPozicProtivnik27(IndexIgrok27, 3)
                                    zYenemy = vPozicProtivnik27(IndexIgrok27, 4)

                                    If True Then
                                        For IndexIgrok15 = 0 To vNumPozicProtivnik15 - 1
                                            x12 = vPozicProtivnik15(IndexIgrok15, 0)
                                            Select Case x12

                                                Case (DoskaYenemy_1), (DoskaYenemy_2)
                                                    DoskaXen_1 = vPozicProtivnik15(IndexIgrok15, 0)
                                                    DoskaYen_1 = vPozicProtivnik15(IndexIgrok15, 1)
                                                    DoskaYen_2 = vPozicProtivnik15(IndexIgrok15, 2)

                                                    v11X = vPozicProtivnik15(IndexIgrok15, 6)
                                                    v11Y = vPozicProtivnik15(IndexIgrok15, 7)

                                                    ' Column 3 again gives zZen1, and the two values in
                                                    ' columns 6 and 7 are screened with
                                                    ' fAdvantage_prize_4Z_2 in the test below.
                                                    zZen1 = vPozicProtivnik15(IndexIgrok15, 3)
                                                    'если не грозим взвтием контрударом то можно ходить на poleBuffX
                                                    If (zZen1 <> zXenemy) _
                                                    And (zZen1 <> zYenemy) _
                                                    And Not (f2.fAdvantage_prize_4Z_2(v11X)) _
                                                    And Not (f2.fAdvantage_prize_4Z_2(v11Y)) Then
                                                        ' Same partner selection as in the n = 2 block; it
                                                        ' always ends with vFlag1 = 1, since the Case
                                                        ' matched one of the two linked cells.
                                                        vFlag1 = 0

                                                        If (vFlag1 = 0) Then
                                                            If (x12 = DoskaYenemy_1) Then
                                                                x13 = DoskaYenemy_2
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        If (vFlag1 = 0) Then
                                                            If (x12 = DoskaYenemy_2) Then
                                                                x13 = DoskaYenemy_1
                                                                vFlag1 = 1
                                                            End If
                                                        End If

                                                        If (vFlag1 = 1) Then

                                                            If True Then

                                                                ' Table 24 of the Protivnik side, joined on either
                                                                ' cell of the 15 row's pair.
                                                                For IndexIgrok24 = 0 To vNumPozicProtivnik24 - 1
                                                                    x12 = vPozicProtivnik24(IndexIgrok24, 0)
                                                                    Select Case x12

                                                                        Case (DoskaYen_1), (DoskaYen_2)

                                                                            v11uX = vPozicProtivnik24(IndexIgrok24, 1)
                                                                            v11uY = vPozicProtivnik24(IndexIgrok24, 4)
                                                                            v11rY = vPozicProtivnik24(IndexIgrok24, 5) 'groza

                                                                            zXprotivnik = vPozicProtivnik24(IndexIgrok24, 2)
                                                                            zYprotivnik = vPozicProtivnik24(IndexIgrok24, 3)

                                                                            bufDoskaX = vPozicProtivnik24(IndexIgrok24, 0)

                                                                            ' Same either-order rejection of the enemy z-pair as
                                                                            ' in the n = 2 block.
                                                                            If (zXprotivnik = zXenemy And zYprotivnik = zYenemy) _
                                                                            Or (zXprotivnik = zYenemy And zYprotivnik = zXenemy) Then
                                                                                'нельзя ходить на ключевые позиции z
                                                                            Else
                                                                                If Not (zXprotivnik = zZen1) _
                                                                                And Not (zYprotivnik = zZen1) _
                                                                                And Not (f2.fAdvantage_prize_4Z_2(v11uX)) _
                                                                                And Not (f2.fAdvantage_prize_4Z_2(v11uY)) _
                                                                                And Not (f2.fAdvantage_prize_4Z_2(v11rY)) _
                                                                                Then

                                                                                    ' bufDoskaYen becomes the other cell of the 15 row's
                                                                                    ' pair, as in the n = 2 block.
                                                                                    n2 = 0
                                                                                    If (n2 = 0) Then
                                                                                        If (x12 = DoskaYen_1) Then
                                                                                            bufDoskaYen = DoskaYen_2
                                                                                            n2 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n2 = 0) Then
                                                                                        If (x12 = DoskaYen_2) Then
                                                                                            bufDoskaYen = DoskaYen_1
                                                                                            n2 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n2 = 1) Then

                                                                                        ' The partner cell must not be flagged by
                                                                                        ' fAdvantage_prize_4Z.
                                                                                        If Not (f2.fAdvantage_prize_4Z(bufDoskaYen)) Then

                                                                                            ' Requires fCourseIsResolved_2 to accept DoskaX for
                                                                                            ' both n (here 1) and 2. By precedence, the last
                                                                                            ' part is (Igrok = "+" And Not
                                                                                            ' fCheck_DangerousCagesAtDagger(DoskaX)) Or Igrok =
                                                                                            ' "0". Since this branch checked only Protivnik,
                                                                                            ' Igrok may be "+", and then a DoskaX flagged by
                                                                                            ' fCheck_DangerousCagesAtDagger is refused. If Igrok
                                                                                            ' is neither "+" nor "0", no cell is ever chosen
                                                                                            ' here.
                                                                                            If (f2.fCourseIsResolved_2(DoskaX, n) And _
                                                                                                f2.fCourseIsResolved_2(DoskaX, 2) And _
                                                                                                (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(DoskaX)) Or Igrok = "0")) Then

                                                                                                ' The result goes to vPozicIgrok even on the
                                                                                                ' Protivnik side; vFlag3 and the early return work
                                                                                                ' as in the n = 2 block.
                                                                                                vPozicIgrok = DoskaX
                                                                                                vFlag3 = 1
                                                                                                Exit Sub
                                                                                            End If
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

                            End Select

                        Next

                    End If

                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Searches the Protivnik tables only, with no side selector and no Igrok check. From a
    ''' candidate in table 20 that also appears in table 30, it follows the candidate's 15 row, then
    ''' a 31 row keyed by one of that row's linked cells. Next comes a second table 20 row keyed by
    ''' any of three cells of the 31 row, and finally a 24 row keyed by the remaining two of those
    ''' three cells.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_Plus_12_12Z_Plus_12Z_24Z_Plus_12Z_13()

        Dim DoskaX As Integer
        Dim DoskaY As Integer
        Dim x12 As Integer
        Dim x11 As Integer
        Dim vFlag1 As Integer
        Dim n, n0, nAngle, n2 As Integer
        Dim v11X, v11Y As Integer
        Dim v11uX, v11uY, v11rY As Integer
        Dim zX, zY As Integer
        Dim DoskaXenemy_1, DoskaYenemy_1, DoskaYenemy_2, zZen1 As Integer
        Dim DoskaXen_1, DoskaYen_1, DoskaYen_2, DoskaXen_2, DoskaY2, x13 As Integer
        Dim zXprotivnik, zYprotivnik, bufDoskaX, bufDoskaYen As Integer

        ' Candidate loop; DoskaX, DoskaY and the z-values are read as in fCombo185, though zX and
        ' x11 are overwritten deeper in before they are compared.
        For IndexIgrok20 = 0 To vNumPozicProtivnik20 - 1

            DoskaX = vPozicProtivnik20(IndexIgrok20, 0)
            DoskaY = vPozicProtivnik20(IndexIgrok20, 1)

            zX = vPozicProtivnik20(IndexIgrok20, 3)
            zY = vPozicProtivnik20(IndexIgrok20, 4)

            x11 = vPozicProtivnik20(IndexIgrok20, 5)

            ' The candidate's pair must pass fPosRoundPos, and DoskaY must not be flagged by
            ' fAdvantage_prize_4Z; And evaluates both calls.
            If f2.fPosRoundPos(DoskaX, DoskaY) And Not (f2.fAdvantage_prize_4Z(DoskaY)) Then '; проверяем в той ли она позиции чтобы ставить защиту. проверяем чтобы из точки доски DoskaXY сразу не следовало взятие 

                ' Table 30 only filters: no column other than 0 is read. The inner search
                ' therefore runs once for every table 30 row whose key equals DoskaX, repeating
                ' identically when the key occurs more than once.
                For IndexIgrok30 = 0 To vNumPozicProtivnik30 - 1

                    x12 = vPozicProtivnik30(IndexIgrok30, 0)

                    Select Case x12

                        Case (DoskaX)

                            ' Unlike in fCombo185, table 15 is keyed here by DoskaX itself, not by
                            ' its linked cells.
                            For IndexIgrok15 = 0 To vNumPozicProtivnik15 - 1
                                x12 = vPozicProtivnik15(IndexIgrok15, 0)
                                Select Case x12

                                    Case (DoskaX)
                                        'ПОСТАВИМ FЗАЩИТУ  12/12/12Z
                                        DoskaXenemy_1 = vPozicProtivnik15(IndexIgrok15, 0)
                                        DoskaYenemy_1 = vPozicProtivnik15(IndexIgrok15, 1)
                                        DoskaYenemy_2 = vPozicProtivnik15(IndexIgrok15, 2)

                                        v11X = vPozicProtivnik15(IndexIgrok15, 6)
                                        v11Y = vPozicProtivnik15(IndexIgrok15, 7)

                                        ' zX is replaced by the 15 row's column 3, so the
                                        ' comparison with zZen1 below uses this value, not the
                                        ' z-value from the table 20 row.
                                        zX = vPozicProtivnik15(IndexIgrok15, 3)
                                        ' Both values of the 15 row are screened with the _2
                                        ' variant, fAdvantage_prize_4Z_2.
                                        If (Not (f2.fAdvantage_prize_4Z_2(v11X)) And Not (f2.fAdvantage_prize_4Z_2(v11Y))) Then

                                            ' Table 31 is joined on either of the 15 row's linked
                                            ' cells. Its row supplies two further cells in columns
                                            ' 1 and 2, a third cell in column 3, and zZen1 in
                                            ' column 4.
                                            For IndexIgrok31 = 0 To vNumPozicProtivnik31 - 1
                                                x12 = vPozicProtivnik31(IndexIgrok31, 0)

                                                Select Case x12

                                                    Case (DoskaYenemy_1), (DoskaYenemy_2)

                                                        DoskaXen_1 = vPozicProtivnik31(IndexIgrok31, 0)
                                                        DoskaYen_1 = vPozicProtivnik31(IndexIgrok31, 1)
                                                        DoskaYen_2 = vPozicProtivnik31(IndexIgrok31, 2)
                                                        ' x11 now holds the 31 row's column 3, which becomes
                                                        ' the third key in the second pass over table 20.
                                                        x11 = vPozicProtivnik31(IndexIgrok31, 3)
                                                        zZen1 = vPozicProtivnik31(IndexIgrok31, 4) 'первый совпадающий угол 

                                                        ' The 31 row is kept only when its zZen1 differs
                                                        ' from the 15 row's z-value held in zX.
                                                        If (Not (zZen1 = zX)) Then

                                                            ' Same partner chain as in fCombo185; the Case
                                                            ' guarantees x12 is one of the two linked cells, so
                                                            ' vFlag1 always reaches 1.
                                                            vFlag1 = 0

                                                            If (vFlag1 = 0) Then
                                                                If (x12 = DoskaYenemy_1) Then
                                                                    x13 = DoskaYenemy_2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            If (vFlag1 = 0) Then
                                                                If (x12 = DoskaYenemy_2) Then
                                                                    x13 = DoskaYenemy_1
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            If (vFlag1 = 1) Then
                                                                If True Then
                                                                    ' The second pass over table 20 uses its own index,
                                                                    ' IndexIgrok20_2, so the outer candidate loop keeps
                                                                    ' its place. A row matches if its key is any of the
                                                                    ' three cells DoskaYen_1, DoskaYen_2 or x11.
                                                                    For IndexIgrok20_2 = 0 To vNumPozicProtivnik20 - 1
                                                                        x12 = vPozicProtivnik20(IndexIgrok20_2, 0)
                                                                        Select Case x12
                                                                            Case (DoskaYen_1), (DoskaYen_2), (x11)

                                                                                DoskaXen_2 = vPozicProtivnik20(IndexIgrok20_2, 0)
                                                                                DoskaY2 = vPozicProtivnik20(IndexIgrok20_2, 1)

                                                                                v11uX = vPozicProtivnik20(IndexIgrok20_2, 3)
                                                                                v11uY = vPozicProtivnik20(IndexIgrok20_2, 4)
                                                                                v11rY = vPozicProtivnik20(IndexIgrok20_2, 5) 'groza

                                                                                ' The matched row must pass the same gate as the
                                                                                ' outer candidate: fPosRoundPos on its own pair, and
                                                                                ' no fAdvantage_prize_4Z flag on its second cell.
                                                                                If (f2.fPosRoundPos(DoskaXen_2, DoskaY2) And Not (f2.fAdvantage_prize_4Z(DoskaY2))) Then
                                                                                    'Находим угол не Active2  и ставим защиту.(a ходить на other Z-Угол нельзя

                                                                                    n = 0

                                                                                    ' From the three cells {DoskaYen_1, DoskaYen_2,
                                                                                    ' x11}, keeps as nAngle and n0 the two other than
                                                                                    ' the one this row was keyed by. For example, with
                                                                                    ' cells 22, 26 and 30 and a row keyed by 30, nAngle
                                                                                    ' = 22 and n0 = 26. When cells repeat, the earliest
                                                                                    ' test wins.
                                                                                    If (n = 0) Then
                                                                                        If (x12 = DoskaYen_1) Then
                                                                                            nAngle = DoskaYen_2
                                                                                            n0 = x11 'запоминаем угол nAngleGroz
                                                                                            n = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n = 0) Then
                                                                                        If (x12 = DoskaYen_2) Then
                                                                                            nAngle = DoskaYen_1
                                                                                            n0 = x11
                                                                                            n = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n = 0) Then
                                                                                        If (x12 = x11) Then
                                                                                            nAngle = DoskaYen_1
                                                                                            n0 = DoskaYen_2 'запоминаем угол nAngleGroz
                                                                                            n = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n = 1) Then

                                                                                        If True Then

                                                                                            ' Table 24 is joined on either of the two remaining
                                                                                            ' cells, nAngle or n0.
                                                                                            For IndexIgrok24 = 0 To vNumPozicProtivnik24 - 1

                                                                                                x12 = vPozicProtivnik24(IndexIgrok24, 0)

                                                                                                Select Case x12

                                                                                                    Case (nAngle), (n0)

                                                                                                        ' The values tested below come from this 24 row:
                                                                                                        ' columns 1, 4 and 5 are screened, and columns 2 and
                                                                                                        ' 3 form its z-pair.
                                                                                                        v11uX = vPozicProtivnik24(IndexIgrok24, 1)
                                                                                                        v11uY = vPozicProtivnik24(IndexIgrok24, 4)
                                                                                                        v11rY = vPozicProtivnik24(IndexIgrok24, 5) 'groza

                                                                                                        zXprotivnik = vPozicProtivnik24(IndexIgrok24, 2)
                                                                                                        zYprotivnik = vPozicProtivnik24(IndexIgrok24, 3)

                                                                                                        bufDoskaX = vPozicProtivnik24(IndexIgrok24, 0)

                                                                                                        ' Unlike in fCombo185, there is no either-order
                                                                                                        ' z-pair rejection here. The row only has to avoid
                                                                                                        ' zZen1 and pass fAdvantage_prize_4Z, not the _2
                                                                                                        ' variant, on its three values.
                                                                                                        If Not (zXprotivnik = zZen1) _
                                                                                                        And Not (zYprotivnik = zZen1) _
                                                                                                        And Not (f2.fAdvantage_prize_4Z(v11uX)) _
                                                                                                        And Not (f2.fAdvantage_prize_4Z(v11uY)) _
                                                                                                        And Not (f2.fAdvantage_prize_4Z(v11rY)) _
                                                                                                        Then

                                                                                                            ' bufDoskaYen is the other of nAngle and n0; if both
                                                                                                            ' are equal, the first branch wins and bufDoskaYen
                                                                                                            ' equals the keyed cell.
                                                                                                            n2 = 0
                                                                                                            If (n2 = 0) Then
                                                                                                                If (x12 = nAngle) Then
                                                                                                                    bufDoskaYen = n0
                                                                                                                    n2 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If (n2 = 0) Then
                                                                                                                If (x12 = n0) Then
                                                                                                                    bufDoskaYen = nAngle
                                                                                                                    n2 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If (n2 = 1) Then

                                                                                                                ' After the partner is screened, fCourseIsResolved_2
                                                                                                                ' with 2 alone decides; no
                                                                                                                ' fCheck_DangerousCagesAtDagger or Igrok test is
                                                                                                                ' made in this procedure.
                                                                                                                If Not (f2.fAdvantage_prize_4Z(bufDoskaYen)) Then
                                                                                                                    If (f2.fCourseIsResolved_2(DoskaX, 2)) Then
                                                                                                                        ' Same result contract as fCombo185: the first
                                                                                                                        ' passing chain sets vPozicIgrok and vFlag3 and ends
                                                                                                                        ' every loop at once.
                                                                                                                        vPozicIgrok = DoskaX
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

                                End Select

                            Next

                    End Select

                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Searches the Protivnik tables for a DoskaX whose 15 row leads, through either linked cell,
    ''' to a second 15 row, and from that row's pair of cells to a 24 row. The z-values are chained
    ''' so that each step avoids the previous one's. Unlike the procedure above, the candidate
    ''' itself is not checked with fPosRoundPos.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_Plus_12_22_Plus_22_13()

        Dim zX, zY As Integer
        Dim DoskaX As Integer
        Dim DoskaY As Integer
        Dim x12 As Integer
        Dim x11 As Integer
        Dim x13 As Integer
        Dim vFlag1 As Integer
        Dim n2 As Integer
        Dim v11X, v11Y As Integer
        Dim v11uX, v11uY, v11rY As Integer
        Dim DoskaXenemy_1, DoskaYenemy_1, DoskaYenemy_2, zZen1 As Integer
        Dim DoskaXen_1, DoskaYen_1, DoskaYen_2 As Integer
        Dim zXprotivnik, zYprotivnik, bufDoskaX, bufDoskaYen As Integer

        For IndexIgrok20 = 0 To vNumPozicProtivnik20 - 1

            DoskaX = vPozicProtivnik20(IndexIgrok20, 0)
            DoskaY = vPozicProtivnik20(IndexIgrok20, 1)

            zX = vPozicProtivnik20(IndexIgrok20, 3)
            zY = vPozicProtivnik20(IndexIgrok20, 4)

            x11 = vPozicProtivnik20(IndexIgrok20, 5)

            ' Only DoskaY is screened here, with fAdvantage_prize_4Z; any table 20 row whose
            ' second cell passes goes on to the table 30 filter.
            If Not (f2.fAdvantage_prize_4Z(DoskaY)) Then

                ' Table 30 filters exactly as in the procedure above, reading only column 0.
                For IndexIgrok30 = 0 To vNumPozicProtivnik30 - 1

                    x12 = vPozicProtivnik30(IndexIgrok30, 0)

                    Select Case x12

                        Case (DoskaX)

                            ' Table 15 is keyed by DoskaX itself; its linked cells lead to the
                            ' second 15 row.
                            For IndexIgrok15 = 0 To vNumPozicProtivnik15 - 1
                                x12 = vPozicProtivnik15(IndexIgrok15, 0)
                                Select Case x12
                                    Case (DoskaX)

                                        DoskaXenemy_1 = vPozicProtivnik15(IndexIgrok15, 0)
                                        DoskaYenemy_1 = vPozicProtivnik15(IndexIgrok15, 1)
                                        DoskaYenemy_2 = vPozicProtivnik15(IndexIgrok15, 2)

                                        v11X = vPozicProtivnik15(IndexIgrok15, 6)
                                        v11Y = vPozicProtivnik15(IndexIgrok15, 7)

                                        ' zZen1 is column 3 of this first 15 row; the second 15
                                        ' row must carry a different column 3.
                                        zZen1 = vPozicProtivnik15(IndexIgrok15, 3)

                                        ' Screened with fAdvantage_prize_4Z, the variant without
                                        ' _2, unlike the matching step of the procedure above.
                                        If Not (f2.fAdvantage_prize_4Z(v11X)) _
                                                And Not (f2.fAdvantage_prize_4Z(v11Y)) Then

                                            ' A second pass over the same table 15 runs with its
                                            ' own index, IndexIgrok11. It can meet the outer 15
                                            ' row again if that row lists its own key among its
                                            ' linked cells.
                                            For IndexIgrok11 = 0 To vNumPozicProtivnik15 - 1

                                                x12 = vPozicProtivnik15(IndexIgrok11, 0)

                                                Select Case x12

                                                    Case (DoskaYenemy_1), (DoskaYenemy_2)

                                                        DoskaXen_1 = vPozicProtivnik15(IndexIgrok11, 0)
                                                        DoskaYen_1 = vPozicProtivnik15(IndexIgrok11, 1)
                                                        DoskaYen_2 = vPozicProtivnik15(IndexIgrok11, 2)

                                                        v11uX = vPozicProtivnik15(IndexIgrok11, 6)
                                                        v11uY = vPozicProtivnik15(IndexIgrok11, 7)
                                                        ' x11 takes column 3 of the second 15 row,
                                                        ' overwriting the table 20 value read for the
                                                        ' candidate. It must differ from zZen1, and it is
                                                        ' then the z-value the 24 row must avoid.
                                                        x11 = vPozicProtivnik15(IndexIgrok11, 3)

                                                        If (x11 <> zZen1) _
                                                        And Not (f2.fAdvantage_prize_4Z(v11uX)) _
                                                        And Not (f2.fAdvantage_prize_4Z(v11uY)) Then
                                                            ' Same partner chain as before; since the Case
                                                            ' matched one of the two linked cells, vFlag1 always
                                                            ' reaches 1.
                                                            vFlag1 = 0

                                                            If (vFlag1 = 0) Then
                                                                If (x12 = DoskaYenemy_1) Then
                                                                    x13 = DoskaYenemy_2
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            If (vFlag1 = 0) Then
                                                                If (x12 = DoskaYenemy_2) Then
                                                                    x13 = DoskaYenemy_1
                                                                    vFlag1 = 1
                                                                End If
                                                            End If

                                                            If (vFlag1 = 1) Then

                                                                If True Then

                                                                    ' Table 24 is joined on either cell of the second 15
                                                                    ' row's pair.
                                                                    For IndexIgrok24 = 0 To vNumPozicProtivnik24 - 1

                                                                        x12 = vPozicProtivnik24(IndexIgrok24, 0)

                                                                        Select Case x12

                                                                            Case (DoskaYen_1), (DoskaYen_2)

                                                                                ' These replace v11uX and v11uY from the second 15
                                                                                ' row, which were already screened above; each later
                                                                                ' matching 15 row assigns them again before they are
                                                                                ' tested.
                                                                                v11uX = vPozicProtivnik24(IndexIgrok24, 1)
                                                                                v11uY = vPozicProtivnik24(IndexIgrok24, 4)
                                                                                v11rY = vPozicProtivnik24(IndexIgrok24, 5) 'groza

                                                                                zXprotivnik = vPozicProtivnik24(IndexIgrok24, 2)
                                                                                zYprotivnik = vPozicProtivnik24(IndexIgrok24, 3)

                                                                                bufDoskaX = vPozicProtivnik24(IndexIgrok24, 0)

                                                                                ' The 24 row's z-values are compared with x11, the
                                                                                ' second 15 row's z-value, rather than with zZen1;
                                                                                ' there is no either-order pair test here.
                                                                                If Not (zXprotivnik = x11) _
                                                                                    And Not (zYprotivnik = x11) _
                                                                                    And Not (f2.fAdvantage_prize_4Z(v11uX)) _
                                                                                    And Not (f2.fAdvantage_prize_4Z(v11uY)) _
                                                                                    And Not (f2.fAdvantage_prize_4Z(v11rY)) _
                                                                                Then

                                                                                    ' bufDoskaYen becomes the other cell of the second
                                                                                    ' 15 row's pair; as above, n2 always reaches 1.
                                                                                    n2 = 0
                                                                                    If (n2 = 0) Then
                                                                                        If (x12 = DoskaYen_1) Then
                                                                                            bufDoskaYen = DoskaYen_2
                                                                                            n2 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n2 = 0) Then
                                                                                        If (x12 = DoskaYen_2) Then
                                                                                            bufDoskaYen = DoskaYen_1
                                                                                            n2 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If (n2 = 1) Then

                                                                                        If Not (f2.fAdvantage_prize_4Z(bufDoskaYen)) Then

                                                                                            ' Only fCourseIsResolved_2 with 2 is asked; the
                                                                                            ' partner cell has already passed
                                                                                            ' fAdvantage_prize_4Z.
                                                                                            If (f2.fCourseIsResolved_2(DoskaX, 2)) Then
                                                                                                ' The first passing chain sets the result and flag
                                                                                                ' and returns, leaving the remaining rows of every
                                                                                                ' table unexamined.
                                                                                                vPozicIgrok = DoskaX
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

                                End Select

                            Next

                    End Select

                Next

            End If

        Next

    End Sub

End Class
