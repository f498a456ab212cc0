Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a move by following a chain through three tables: a 20-row, then a 13-row that
    ''' contains its position, then five linked 15-rows, with an advantage test at each link. The
    ''' first chain where every test passes stores its 20-row position in vPozicIgrok and sets
    ''' vFlag3 to 1. n = 2 searches the player's tables with fAdvantage_loss, n = 1 searches the
    ''' opponent's tables with fAdvantage_prize_4Z, and any other n does nothing. When no chain
    ''' passes, vPozicIgrok and vFlag3 keep their previous values, so a caller has to clear vFlag3
    ''' first to tell a new result from an old one.
    ''' </summary>
    Private Sub fCombo190(ByVal n As Integer)
        'это 26-е комбо
        'Фигуры Игрока (11-12-13) с точной диагонали и 20 линии бьют СФ (15) на 20 линии.
        'Фигуры ИГРОКА (11-12-13) с точной диагонали и 20 линии бьют как: 
        '1) те же СФ (15), но на горизонталях 4 - 5
        'или
        '2) другие СФ (15), но дорога от них до ББ и до БФ не опасна
        'или
        '3) другие СФ (15), но - те же ББ в % 4-летии и те же БФ в % 4-летии
        'или
        '4) другие СФ (15), но – другие ББ в % 4-летии и (или) другие БФ в % 4-летии
        'и при этом их по горизонтали 4 - 5 приз защищены от фигур ИГРОКА (11-12-13)
        'или
        'цепочки от "той же СФ (15)" до ББ и до БФ не опасны. 

        If n = 2 Then
            ' With n = 2 the player search runs only while Igrok is the string "0". For any other
            ' Igrok the whole block is skipped, and since the n = 1 block below cannot run for n =
            ' 2, the method returns with vPozicIgrok and vFlag3 exactly as the caller left them.
            If Igrok = "0" Then
                ' vNumPozicIgrok20 sets how many rows are scanned. It must not exceed the first
                ' dimension of vPozicIgrok20, or indexing throws, and a count of zero skips the
                ' search. Rows are tried in table order, so reordering any table can change which
                ' move is chosen.
                For i20 = 0 To vNumPozicIgrok20 - 1
                    ' Column 0 is the candidate position returned as the move. Column 1 is the
                    ' value passed with it to fPosRoundPos and to the first advantage test.
                    Dim p20 As Integer = vPozicIgrok20(i20, 0)
                    ' D20A gates the row twice: fPosRoundPos(p20, D20A) must return True and
                    ' fAdvantage_loss(D20A) must return False. If either gate fails, the loop goes
                    ' straight to the next 20-row, and no 13-row or 15-row is looked at for this
                    ' p20.
                    Dim D20A As Integer = vPozicIgrok20(i20, 1)
                    ' Reading columns 3, 4 and 5 here means every scanned 20-row needs at least
                    ' six columns, or the read throws before any test runs for that row.
                    Dim B20A As Integer = vPozicIgrok20(i20, 3)
                    Dim A20A As Integer = vPozicIgrok20(i20, 4)
                    Dim E20A As Integer = vPozicIgrok20(i20, 5)
                    ' fPosRoundPos and the advantage test are joined with And, which evaluates
                    ' both calls even when the first is False. Switching to AndAlso would skip
                    ' calls, which matters only if these functions do more than return a value.
                    If f2.fPosRoundPos(p20, D20A) And f2.fAdvantage_loss(D20A) = False Then
                        ' Every 13-row is scanned, not just the first that contains p20, so a
                        ' later row can complete a chain after an earlier one fails.
                        ' vNumPozicIgrok13 must not exceed the rows of vPozicIgrok13.
                        For i13 = 0 To vNumPozicIgrok13 - 1
                            ' A 13-row holds four positions in columns 0, 3, 4 and 5. Columns 8
                            ' and 9 hold two values that must pass the advantage test before the
                            ' row is used, so the table needs at least 10 columns.
                            Dim p13 As Integer = vPozicIgrok13(i13, 0)
                            ' All four cells are loaded for every scanned 13-row, whether or not
                            ' it turns out to contain p20, because the Case below needs all four
                            ' to decide whether p20 is in the row.
                            Dim B13 As Integer = vPozicIgrok13(i13, 3)
                            Dim A13 As Integer = vPozicIgrok13(i13, 4)
                            Dim E13 As Integer = vPozicIgrok13(i13, 5)
                            ' The 13-row qualifies when p20 equals any of its four positions.
                            Select Case p20
                                ' A Case with a list matches when p20 equals at least one listed
                                ' value. A row holding p20 in two cells still matches only once
                                ' here, and the rotation below decides which cell is treated as
                                ' p20.
                                Case p13, B13, A13, E13
                                    ' These four lines reload the same cells read just above, so
                                    ' the values are unchanged and are exactly the ones the Case
                                    ' compared.
                                    p13 = vPozicIgrok13(i13, 0)
                                    B13 = vPozicIgrok13(i13, 3)
                                    A13 = vPozicIgrok13(i13, 4)
                                    E13 = vPozicIgrok13(i13, 5)
                                    ' D13C1 and D13B2 do not depend on which cell matched p20, so
                                    ' a row whose column 8 or 9 value fails is dropped whichever
                                    ' of its four cells equals p20.
                                    Dim D13C1 As Integer = vPozicIgrok13(i13, 8)
                                    Dim D13B2 As Integer = vPozicIgrok13(i13, 9)
                                    ' One failing value drops only this 13-row, and the scan
                                    ' continues with the next one.
                                    If f2.fAdvantage_loss(D13C1) = False And f2.fAdvantage_loss(D13B2) = False Then
                                        '1
                                        Dim flag As Integer = 0
                                        ' The three cells of the 13-row other than the one equal
                                        ' to p20 become the targets of the next stage, in their
                                        ' column order. Example: p13 = 10, B13 = 17, A13 = 24, E13
                                        ' = 31 and p20 = 24 give tgt1 = 10, tgt2 = 17 and tgt3
                                        ' = 31.
                                        Dim tgt1, tgt2, tgt3 As Integer
                                        ' The tests run in the order p13, B13, A13, E13, and flag
                                        ' skips the rest after the first hit. If p20 equals two
                                        ' cells of the row, the earlier cell is taken as p20, and
                                        ' the later one stays among the three targets with the
                                        ' same value as p20.
                                        If flag = 0 Then
                                            ' First test: p20 sits in column 0, so the targets are
                                            ' columns 3, 4 and 5 in that order. Example: p13 = 24,
                                            ' B13 = 10, A13 = 17, E13 = 31 and p20 = 24 give tgt1
                                            ' = 10, tgt2 = 17 and tgt3 = 31.
                                            If p20 = p13 Then
                                                tgt1 = B13
                                                tgt2 = A13
                                                tgt3 = E13
                                                flag = 1
                                            End If
                                        End If
                                        ' Reached only when p20 is not in column 0. When p20 sits
                                        ' in column 3, the targets are columns 0, 4 and 5.
                                        ' Example: p13 = 10, B13 = 24, A13 = 17, E13 = 31 and p20
                                        ' = 24 give 10, 17 and 31.
                                        If flag = 0 Then
                                            If p20 = B13 Then
                                                tgt1 = p13
                                                tgt2 = A13
                                                tgt3 = E13
                                                flag = 1
                                            End If
                                        End If
                                        ' Reached when p20 is in neither column 0 nor column 3.
                                        ' Column 4 holding p20 leaves columns 0, 3 and 5 as the
                                        ' targets, which is the case of the worked example above.
                                        If flag = 0 Then
                                            If p20 = A13 Then
                                                tgt1 = p13
                                                tgt2 = B13
                                                tgt3 = E13
                                                flag = 1
                                            End If
                                        End If
                                        ' Last possibility: p20 sits in column 5, so the targets
                                        ' are the first three cells in column order. Example: p13
                                        ' = 10, B13 = 17, A13 = 24, E13 = 31 and p20 = 31 give
                                        ' tgt1 = 10, tgt2 = 17 and tgt3 = 24.
                                        If flag = 0 Then
                                            If p20 = E13 Then
                                                tgt1 = p13
                                                tgt2 = B13
                                                tgt3 = A13
                                                ' tgt1, tgt2 and tgt3 are declared without an
                                                ' initializer inside the loop, and a VB local
                                                ' declared that way keeps its value from the
                                                ' previous iteration. Every branch that sets flag
                                                ' also sets all three targets, so a passed flag
                                                ' check means they hold this row's values and not an
                                                ' earlier row's.
                                                flag = 1
                                            End If
                                        End If
                                        '-------------------------------------- 
                                        If flag = 1 Then
                                            ' flag is always 1 here, because the Select Case above
                                            ' guaranteed that one of the four tests hit.
                                            If True Then
                                                ' A 15-row whose position is one of the three
                                                ' targets becomes the base row. Each of the five
                                                ' depths rescans the whole 15-table, so for each
                                                ' pair of a 20-row and a 13-row the worst-case work
                                                ' grows with the fifth power of vNumPozicIgrok15.
                                                For i15 = 0 To vNumPozicIgrok15 - 1
                                                    ' p15 is declared with an initializer inside the
                                                    ' loop, so each i15 iteration resets it to this
                                                    ' row's column 0. That undoes whatever the deeper
                                                    ' loops wrote into it during the previous iteration.
                                                    ' If vNumPozicIgrok15 is zero, this loop never runs,
                                                    ' and the search moves on to the next 13-row.
                                                    Dim p15 As Integer = vPozicIgrok15(i15, 0)
                                                    ' Only 15-rows whose column 0 equals one of the
                                                    ' three targets become a base row. With targets 10,
                                                    ' 17 and 31, a row at 24 is skipped without any
                                                    ' advantage test being called for it.
                                                    Select Case p15
                                                        Case tgt1, tgt2, tgt3
                                                            ' Rewrites p15 with the same cell it was just
                                                            ' initialised from, so it still holds the base row's
                                                            ' position for the flag2 tests below.
                                                            p15 = vPozicIgrok15(i15, 0)
                                                            ' In a 15-row, columns 1 and 2 are the two links
                                                            ' followed at later stages, columns 6 and 7 are the
                                                            ' values tested for advantage loss, and column 3 is
                                                            ' the chain tag. The table needs at least 8 columns.
                                                            Dim D15C1 As Integer = vPozicIgrok15(i15, 1)
                                                            ' D15C1 and D15C2 are read once per base row and
                                                            ' compared again at stage 4, long after p15 has been
                                                            ' overwritten. Together with D15D7, they are the
                                                            ' only record of the base row that the deeper stages
                                                            ' keep.
                                                            Dim D15C2 As Integer = vPozicIgrok15(i15, 2)
                                                            Dim D15C3 As Integer = vPozicIgrok15(i15, 6)
                                                            Dim D15B4 As Integer = vPozicIgrok15(i15, 7)
                                                            ' The base tag is held in its own local rather than
                                                            ' in p15, so it survives the deeper loops that
                                                            ' overwrite p15 and can be compared at every later
                                                            ' depth.
                                                            Dim D15D7 As Integer = vPozicIgrok15(i15, 3)
                                                            ' Only the base row's own column 6 and 7 values are
                                                            ' tested here. Its links in columns 1 and 2 are
                                                            ' checked at stage 4.
                                                            If f2.fAdvantage_loss(D15C3) = False And f2.fAdvantage_loss(D15B4) = False Then
                                                                '2
                                                                Dim flag2 As Integer = 0
                                                                ' Removes the base row's position from the three
                                                                ' targets and keeps the other two in order. With
                                                                ' targets 10, 17 and 31 and a base row at 17, tgtRest1
                                                                ' = 10 and tgtRest2 = 31. If two targets are equal,
                                                                ' the first matching test wins.
                                                                Dim tgtRest1, tgtRest2 As Integer
                                                                ' With targets 10, 17 and 31 and the base row at 10,
                                                                ' this first test hits and leaves tgtRest1 = 17 and
                                                                ' tgtRest2 = 31.
                                                                If flag2 = 0 Then
                                                                    If p15 = tgt1 Then
                                                                        tgtRest1 = tgt2
                                                                        tgtRest2 = tgt3
                                                                        flag2 = 1
                                                                    End If
                                                                End If
                                                                ' Reached when the base row is not at tgt1. A base
                                                                ' row at tgt2 keeps tgt1 and tgt3, in that order.
                                                                If flag2 = 0 Then
                                                                    If p15 = tgt2 Then
                                                                        tgtRest1 = tgt1
                                                                        tgtRest2 = tgt3
                                                                        flag2 = 1
                                                                    End If
                                                                End If
                                                                ' Base row at tgt3: tgt1 and tgt2 remain. With
                                                                ' targets 10, 17 and 31 and a base row at 31,
                                                                ' tgtRest1 = 10 and tgtRest2 = 17.
                                                                If flag2 = 0 Then
                                                                    If p15 = tgt3 Then
                                                                        tgtRest1 = tgt1
                                                                        tgtRest2 = tgt2
                                                                        ' Like the targets, tgtRest1 and tgtRest2 have no
                                                                        ' initializer and would keep the values of an
                                                                        ' earlier base row. The flag2 check below ensures
                                                                        ' that only values set for this base row are used.
                                                                        flag2 = 1
                                                                    End If
                                                                End If
                                                                '--------------------------------------------
                                                                If flag2 = 1 Then
                                                                    ' flag2 is always 1 here, because p15 matched one of
                                                                    ' the three targets.
                                                                    If True Then
                                                                        ' E2 must sit on one of the two targets that the
                                                                        ' base row did not use.
                                                                        For i15E2 = 0 To vNumPozicIgrok15 - 1
                                                                            ' E2 candidates are scanned from row 0 of the same
                                                                            ' 15-table as the base row, so a row that comes
                                                                            ' before the base row in the table can still serve
                                                                            ' as E2.
                                                                            Dim p15w1 As Integer = vPozicIgrok15(i15E2, 0)
                                                                            ' With tgtRest1 = 10 and tgtRest2 = 31, only rows at
                                                                            ' 10 or 31 go on. The base row's own position is no
                                                                            ' longer a target unless a duplicate in the 13-row
                                                                            ' put it there twice.
                                                                            Select Case p15w1
                                                                                Case tgtRest1, tgtRest2
                                                                                    ' p15 is shared by every depth and is overwritten
                                                                                    ' here. After an inner loop it holds the last row
                                                                                    ' examined there, not this depth's row. Each depth
                                                                                    ' assigns it before reading it, so code placed after
                                                                                    ' an inner loop must not rely on p15.
                                                                                    p15 = vPozicIgrok15(i15E2, 0)
                                                                                    ' The E2 links in columns 1 and 2 are kept for stage
                                                                                    ' 5, where E4 must sit on one of them and the other
                                                                                    ' becomes linkRestE2.
                                                                                    Dim D15C1E2 As Integer = vPozicIgrok15(i15E2, 1)
                                                                                    Dim D15C2E2 As Integer = vPozicIgrok15(i15E2, 2)
                                                                                    Dim D15C3E2 As Integer = vPozicIgrok15(i15E2, 6)
                                                                                    Dim D15B4E2 As Integer = vPozicIgrok15(i15E2, 7)
                                                                                    ' The E2 tag is compared only with the base tag at
                                                                                    ' this depth. E3, E4 and E5 each compare against it
                                                                                    ' again further in.
                                                                                    Dim D15D7E2 As Integer = vPozicIgrok15(i15E2, 3)
                                                                                    ' Column 3 is a tag that must differ between the
                                                                                    ' rows of one chain. Together with the tests at E3,
                                                                                    ' E4 and E5, this makes the five tags of base, E2,
                                                                                    ' E3, E4 and E5 pairwise different. It also rejects
                                                                                    ' the base row if duplicate targets let it match
                                                                                    ' here again, since its tag equals D15D7.
                                                                                    If D15D7E2 <> D15D7 And f2.fAdvantage_loss(D15C3E2) = False And f2.fAdvantage_loss(D15B4E2) = False Then
                                                                                        '3
                                                                                        Dim flag3 As Integer = 0
                                                                                        ' The target used by neither the base row nor E2 is
                                                                                        ' the last of the three, and it must not lose the
                                                                                        ' advantage. In the example, a base row at 17 and E2
                                                                                        ' at 31 leave tgtLast = 10.
                                                                                        Dim tgtLast As Integer
                                                                                        ' p15 holds the E2 position, set just above.
                                                                                        ' Example: tgtRest1 = 10, tgtRest2 = 31 and E2 at 10
                                                                                        ' give tgtLast = 31.
                                                                                        If flag3 = 0 Then
                                                                                            If p15 = tgtRest1 Then
                                                                                                tgtLast = tgtRest2
                                                                                                flag3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' E2 at tgtRest2 leaves tgtRest1 as the last target.
                                                                                        ' Because the Case admitted only these two values,
                                                                                        ' one of the two tests always sets flag3.
                                                                                        If flag3 = 0 Then
                                                                                            If p15 = tgtRest2 Then
                                                                                                tgtLast = tgtRest1
                                                                                                ' tgtLast has no initializer and could otherwise
                                                                                                ' carry an earlier E2 row's value. flag3 is set in
                                                                                                ' the same step as tgtLast, so the check below only
                                                                                                ' ever sees this row's value.
                                                                                                flag3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        '----------------
                                                                                        If flag3 = 1 Then
                                                                                            ' flag3 is always 1 here, since p15 matched tgtRest1 or
                                                                                            ' tgtRest2 in the Select Case. The value tested is a
                                                                                            ' position taken from the 13-row, not a column 6 or
                                                                                            ' 7 value.
                                                                                            If f2.fAdvantage_loss(tgtLast) = False Then
                                                                                                ' Stage 4 follows the base row's links: E3 must sit
                                                                                                ' on D15C1 or D15C2.
                                                                                                For i15E3 = 0 To vNumPozicIgrok15 - 1
                                                                                                    ' E3 candidates again come from the whole 15-table.
                                                                                                    ' A given row always carries the same tag, so the
                                                                                                    ' tag tests below, rather than the row index, keep
                                                                                                    ' E3 from being the base row or the E2 row.
                                                                                                    Dim p15w2 As Integer = vPozicIgrok15(i15E3, 0)
                                                                                                    ' Example: D15C1 = 40 and D15C2 = 47 admit only rows
                                                                                                    ' at 40 or 47 as E3. Rows at any other position are
                                                                                                    ' skipped without tag or advantage tests.
                                                                                                    Select Case p15w2
                                                                                                        Case D15C1, D15C2
                                                                                                            ' From here p15 holds the E3 position, and the E2
                                                                                                            ' position is no longer in p15. The only value
                                                                                                            ' carried forward from stage 3 is tgtLast, which has
                                                                                                            ' already passed its test.
                                                                                                            p15 = vPozicIgrok15(i15E3, 0)
                                                                                                            ' E3's own links are needed only at the flagX9 step
                                                                                                            ' deep inside, where one of them must equal the E4
                                                                                                            ' position and the other is tested as linkRestE3.
                                                                                                            Dim D15C1E3 As Integer = vPozicIgrok15(i15E3, 1)
                                                                                                            Dim D15C2E3 As Integer = vPozicIgrok15(i15E3, 2)
                                                                                                            Dim D15C3E3 As Integer = vPozicIgrok15(i15E3, 6)
                                                                                                            Dim D15B4E3 As Integer = vPozicIgrok15(i15E3, 7)
                                                                                                            ' Example: a base tag of 3 and an E2 tag of 5 reject
                                                                                                            ' any E3 row tagged 3 or 5. Because And does not
                                                                                                            ' short-circuit, the two fAdvantage_loss calls on
                                                                                                            ' columns 6 and 7 still run for such a row.
                                                                                                            Dim D15D7E3 As Integer = vPozicIgrok15(i15E3, 3)
                                                                                                            ' E3's tag must differ from both the base row's tag
                                                                                                            ' and E2's tag.
                                                                                                            If D15D7E3 <> D15D7 And D15D7E3 <> D15D7E2 And f2.fAdvantage_loss(D15C3E3) = False And f2.fAdvantage_loss(D15B4E3) = False Then
                                                                                                                '4
                                                                                                                Dim flag4 As Integer = 0
                                                                                                                ' The base-row link that E3 did not take must also
                                                                                                                ' pass the advantage test. Example: D15C1 = 40,
                                                                                                                ' D15C2 = 47 and E3 at 47 give linkRestBase = 40. If both
                                                                                                                ' links are equal, column 1 is tested first.
                                                                                                                Dim linkRestBase As Integer
                                                                                                                ' p15 is the E3 position here, so this test finds
                                                                                                                ' which of the base row's two links E3 took. The
                                                                                                                ' other link becomes linkRestBase.
                                                                                                                If flag4 = 0 Then
                                                                                                                    If p15 = D15C1 Then
                                                                                                                        linkRestBase = D15C2
                                                                                                                        flag4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' E3 sitting on the base row's column 2 link leaves
                                                                                                                ' the column 1 link as linkRestBase, which is then
                                                                                                                ' tested before any E4 row is searched.
                                                                                                                If flag4 = 0 Then
                                                                                                                    If p15 = D15C2 Then
                                                                                                                        linkRestBase = D15C1
                                                                                                                        flag4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                '-------------------
                                                                                                                If flag4 = 1 Then
                                                                                                                    ' flag4 is always 1 here, because p15 matched D15C1
                                                                                                                    ' or D15C2 in the Select Case.
                                                                                                                    If f2.fAdvantage_loss(linkRestBase) = False Then
                                                                                                                        ' Stage 5 follows the E2 row's links in the same way
                                                                                                                        ' as stage 4: E4 must sit on D15C1E2 or D15C2E2.
                                                                                                                        For i15E4 = 0 To vNumPozicIgrok15 - 1
                                                                                                                            ' E4 is searched from row 0 for each E3 row that
                                                                                                                            ' passed stage 4, so the same E4 row can be paired
                                                                                                                            ' in turn with several different E3 rows.
                                                                                                                            Dim p15w3 As Integer = vPozicIgrok15(i15E4, 0)
                                                                                                                            ' E4 is chosen by the E2 row's links only. Whether
                                                                                                                            ' E4 is also one of E3's links is checked later, at
                                                                                                                            ' the flagX9 step, after an E5 row has been found.
                                                                                                                            Select Case p15w3
                                                                                                                                Case D15C1E2, D15C2E2
                                                                                                                                    ' From here p15 is the E4 position. p15w3 keeps the
                                                                                                                                    ' same value until the next i15E4 iteration, which
                                                                                                                                    ' is why the flagX9 step can still read the E4
                                                                                                                                    ' position after p15 has moved on to E5.
                                                                                                                                    p15 = vPozicIgrok15(i15E4, 0)
                                                                                                                                    Dim D15C1E4 As Integer = vPozicIgrok15(i15E4, 1)
                                                                                                                                    Dim D15C2E4 As Integer = vPozicIgrok15(i15E4, 2)
                                                                                                                                    Dim D15C3E4 As Integer = vPozicIgrok15(i15E4, 6)
                                                                                                                                    Dim D15B4E4 As Integer = vPozicIgrok15(i15E4, 7)
                                                                                                                                    ' Example: tags 3, 5 and 8 on the base, E2 and E3
                                                                                                                                    ' rows leave E4 free to carry any other tag, such as
                                                                                                                                    ' 9. An E4 row tagged 3, 5 or 8 is rejected.
                                                                                                                                    Dim D15D7E4 As Integer = vPozicIgrok15(i15E4, 3)
                                                                                                                                    ' E4's tag must differ from the tags of the base
                                                                                                                                    ' row, E2 and E3.
                                                                                                                                    If D15D7E4 <> D15D7 And D15D7E4 <> D15D7E2 And D15D7E4 <> D15D7E3 And f2.fAdvantage_loss(D15C3E4) = False And f2.fAdvantage_loss(D15B4E4) = False Then
                                                                                                                                        '5
                                                                                                                                        Dim flag5 As Integer = 0
                                                                                                                                        ' The E2 link that E4 did not take is kept as
                                                                                                                                        ' linkRestE2 with no advantage test of its own. It is
                                                                                                                                        ' used at the flagX8 step as the value the E5 row
                                                                                                                                        ' must link back to.
                                                                                                                                        Dim linkRestE2 As Integer
                                                                                                                                        ' p15 is the E4 position here. Example: D15C1E2 =
                                                                                                                                        ' 55, D15C2E2 = 62 and E4 at 55 give linkRestE2 =
                                                                                                                                        ' 62, so E5 will later have to link back to 62.
                                                                                                                                        If flag5 = 0 Then
                                                                                                                                            If p15 = D15C1E2 Then
                                                                                                                                                linkRestE2 = D15C2E2
                                                                                                                                                flag5 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' E4 on the E2 row's column 2 leaves the column 1
                                                                                                                                        ' link as linkRestE2.
                                                                                                                                        If flag5 = 0 Then
                                                                                                                                            If p15 = D15C2E2 Then
                                                                                                                                                linkRestE2 = D15C1E2
                                                                                                                                                ' linkRestE2 has no initializer and keeps its value
                                                                                                                                                ' across iterations. flag5 = 1 is the proof that it
                                                                                                                                                ' was set from this E4 row and not from an earlier
                                                                                                                                                ' one.
                                                                                                                                                flag5 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        '----------
                                                                                                                                        If flag5 = 1 Then
                                                                                                                                            ' flag5 is always 1 here, because p15 matched one of
                                                                                                                                            ' the two E2 links.
                                                                                                                                            If True Then
                                                                                                                                                ' The E5 row must sit on one of the E4 row's links,
                                                                                                                                                ' D15C1E4 or D15C2E4.
                                                                                                                                                For i15E5 = 0 To vNumPozicIgrok15 - 1
                                                                                                                                                    ' E5 candidates also come from the whole 15-table.
                                                                                                                                                    ' They are filtered first by position, then by tag
                                                                                                                                                    ' and the column 6 and 7 tests, and last by the
                                                                                                                                                    ' three link steps below.
                                                                                                                                                    Dim p15w4 As Integer = vPozicIgrok15(i15E5, 0)
                                                                                                                                                    ' Example: D15C1E4 = 70 and D15C2E4 = 77 admit only
                                                                                                                                                    ' rows at 70 or 77 as E5.
                                                                                                                                                    Select Case p15w4
                                                                                                                                                        Case D15C1E4, D15C2E4
                                                                                                                                                            ' p15 becomes the E5 position, and the flagX7 tests
                                                                                                                                                            ' below read it to find which E4 link this row sits
                                                                                                                                                            ' on.
                                                                                                                                                            p15 = vPozicIgrok15(i15E5, 0)
                                                                                                                                                            Dim D15C1E5 As Integer = vPozicIgrok15(i15E5, 1)
                                                                                                                                                            Dim D15C2E5 As Integer = vPozicIgrok15(i15E5, 2)
                                                                                                                                                            Dim D15C3E5 As Integer = vPozicIgrok15(i15E5, 6)
                                                                                                                                                            Dim D15B4E5 As Integer = vPozicIgrok15(i15E5, 7)
                                                                                                                                                            ' Example: tags 3, 5, 8 and 9 on the base, E2, E3
                                                                                                                                                            ' and E4 rows mean E5 needs a fifth, different tag,
                                                                                                                                                            ' such as 11.
                                                                                                                                                            Dim D15D7E5 As Integer = vPozicIgrok15(i15E5, 3)
                                                                                                                                                            ' E5 must carry a tag different from all four
                                                                                                                                                            ' earlier rows and must pass its own column 6 and 7
                                                                                                                                                            ' tests.
                                                                                                                                                            If D15D7E5 <> D15D7 And D15D7E5 <> D15D7E2 And D15D7E5 <> D15D7E3 And D15D7E5 <> D15D7E4 And f2.fAdvantage_loss(D15C3E5) = False And f2.fAdvantage_loss(D15B4E5) = False Then
                                                                                                                                                                ' At this point the chain has a base row on one
                                                                                                                                                                ' target, E2 on another, E3 on a base link, E4 on an
                                                                                                                                                                ' E2 link and E5 on an E4 link. The steps below
                                                                                                                                                                ' close it: E5 must link to linkRestE2, and E3 must
                                                                                                                                                                ' link to the E4 position, with each leftover link
                                                                                                                                                                ' tested along the way.
                                                                                                                                                                Dim flagX7 As Integer = 0
                                                                                                                                                                ' The E4 link that E5 did not take must pass the
                                                                                                                                                                ' advantage test. flagX7 is always 1, because p15
                                                                                                                                                                ' matched one of the two links, and column 1 is
                                                                                                                                                                ' tested first.
                                                                                                                                                                Dim linkRestE4 As Integer
                                                                                                                                                                ' With E4 links 70 and 77 and E5 at 70, this first
                                                                                                                                                                ' test sets linkRestE4 = 77.
                                                                                                                                                                If flagX7 = 0 Then
                                                                                                                                                                    If p15 = D15C1E4 Then
                                                                                                                                                                        linkRestE4 = D15C2E4
                                                                                                                                                                        flagX7 = 1
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                                ' E5 on the E4 row's column 2 leaves the column 1
                                                                                                                                                                ' link as linkRestE4.
                                                                                                                                                                If flagX7 = 0 Then
                                                                                                                                                                    If p15 = D15C2E4 Then
                                                                                                                                                                        linkRestE4 = D15C1E4
                                                                                                                                                                        flagX7 = 1
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                                '----------------
                                                                                                                                                                If flagX7 = 1 Then
                                                                                                                                                                    ' A failing linkRestE4 drops only this E5 row. The
                                                                                                                                                                    ' loop then goes on to the next 15-row sitting at
                                                                                                                                                                    ' either E4 link.
                                                                                                                                                                    If f2.fAdvantage_loss(linkRestE4) = False Then
                                                                                                                                                                        ' This choice is a real filter, unlike the pair
                                                                                                                                                                        ' choices before it. The E5 row must point back
                                                                                                                                                                        ' through column 1 or column 2 to linkRestE2, the E2
                                                                                                                                                                        ' link that E4 did not take. If neither link
                                                                                                                                                                        ' matches, flagX8 stays 0, this E5 row is dropped
                                                                                                                                                                        ' and the loop goes on. Column 1 is tested first, so
                                                                                                                                                                        ' if both links equal linkRestE2, linkRestE5 becomes
                                                                                                                                                                        ' column 2, which is linkRestE2 itself. Example:
                                                                                                                                                                        ' D15C1E5 = 52, D15C2E5 = 59 and linkRestE2 = 59 give
                                                                                                                                                                        ' linkRestE5 = 52.
                                                                                                                                                                        Dim flagX8 As Integer = 0
                                                                                                                                                                        ' linkRestE5 has no initializer, and a VB local
                                                                                                                                                                        ' declared inside a loop keeps its value across
                                                                                                                                                                        ' iterations. Only flagX8 = 1 shows that it was set
                                                                                                                                                                        ' for this E5 row, which matters here because flagX8
                                                                                                                                                                        ' can stay 0.
                                                                                                                                                                        Dim linkRestE5 As Integer
                                                                                                                                                                        If flagX8 = 0 Then
                                                                                                                                                                            ' This compares E5's column 1 link with linkRestE2,
                                                                                                                                                                            ' a value taken from the E2 row, not with E5's own
                                                                                                                                                                            ' position.
                                                                                                                                                                            If D15C1E5 = linkRestE2 Then
                                                                                                                                                                                linkRestE5 = D15C2E5
                                                                                                                                                                                flagX8 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' Reached when E5's column 1 link is not linkRestE2.
                                                                                                                                                                        ' A match in column 2 makes the column 1 link the
                                                                                                                                                                        ' value to test.
                                                                                                                                                                        If flagX8 = 0 Then
                                                                                                                                                                            If D15C2E5 = linkRestE2 Then
                                                                                                                                                                                linkRestE5 = D15C1E5
                                                                                                                                                                                flagX8 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        '----------------
                                                                                                                                                                        If flagX8 = 1 Then
                                                                                                                                                                            ' Example: linkRestE5 = 52 from the case above is
                                                                                                                                                                            ' the value passed to fAdvantage_loss. A True result
                                                                                                                                                                            ' drops this E5 row, and the scan continues.
                                                                                                                                                                            If f2.fAdvantage_loss(linkRestE5) = False Then
                                                                                                                                                                                ' This is the second real filter. The E3 row,
                                                                                                                                                                                ' reached from the base row, must point through
                                                                                                                                                                                ' column 1 or 2 to the position of the E4 row, which
                                                                                                                                                                                ' was reached from E2. p15w3 is used because it
                                                                                                                                                                                ' still holds the E4 position, while p15 now holds
                                                                                                                                                                                ' the E5 position. The E3 link that is not E4 goes
                                                                                                                                                                                ' to linkRestE3 and must pass the advantage test. With
                                                                                                                                                                                ' no match, flagX9 stays 0 and this E5 row is
                                                                                                                                                                                ' dropped.
                                                                                                                                                                                Dim flagX9 As Integer = 0
                                                                                                                                                                                ' As with linkRestE5, flagX9 guards linkRestE3
                                                                                                                                                                                ' against a value left over from an earlier pass,
                                                                                                                                                                                ' because here too neither link may match.
                                                                                                                                                                                Dim linkRestE3 As Integer
                                                                                                                                                                                If flagX9 = 0 Then
                                                                                                                                                                                    ' Example: D15C1E3 = 55, D15C2E3 = 84 and E4 at 55
                                                                                                                                                                                    ' give linkRestE3 = 84. The match uses only the E3
                                                                                                                                                                                    ' and E4 rows, so every E5 row that reaches this
                                                                                                                                                                                    ' step for the same E3 and E4 gets the same outcome.
                                                                                                                                                                                    If D15C1E3 = p15w3 Then
                                                                                                                                                                                        linkRestE3 = D15C2E3
                                                                                                                                                                                        flagX9 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' E3 linking to the E4 position through column 2
                                                                                                                                                                                ' leaves its column 1 link as linkRestE3.
                                                                                                                                                                                If flagX9 = 0 Then
                                                                                                                                                                                    If D15C2E3 = p15w3 Then
                                                                                                                                                                                        linkRestE3 = D15C1E3
                                                                                                                                                                                        flagX9 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                '--------
                                                                                                                                                                                If flagX9 = 1 Then
                                                                                                                                                                                    ' An accepted chain has now had eighteen
                                                                                                                                                                                    ' fAdvantage_loss calls return False: D20A, the two
                                                                                                                                                                                    ' 13-row values, two for each of the five 15-rows,
                                                                                                                                                                                    ' tgtLast, linkRestBase, linkRestE4, linkRestE5 and
                                                                                                                                                                                    ' linkRestE3.
                                                                                                                                                                                    If f2.fAdvantage_loss(linkRestE3) = False Then
                                                                                                                                                                                        ' Igrok is always "0" inside this branch, so the
                                                                                                                                                                                        ' Igrok = "+" arm is never true and the move is
                                                                                                                                                                                        ' accepted exactly when fCourseIsResolved_2(p20, 2)
                                                                                                                                                                                        ' is True. And and Or do not short-circuit, so
                                                                                                                                                                                        ' fCheck_DangerousCagesAtDagger is still called for
                                                                                                                                                                                        ' every chain that reaches this line.
                                                                                                                                                                                        If f2.fCourseIsResolved_2(p20, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p20) = False) Or Igrok = "0") Then
                                                                                                                                                                                            ' Only the first chain that gets here wins, because
                                                                                                                                                                                            ' Exit Sub leaves all the nested loops and rows
                                                                                                                                                                                            ' later in any table are never tried. When the test
                                                                                                                                                                                            ' above fails, the search carries on with the next
                                                                                                                                                                                            ' E5 row, so the same p20 can still be chosen
                                                                                                                                                                                            ' through another chain.
                                                                                                                                                                                            vPozicIgrok = p20
                                                                                                                                                                                            ' vPozicIgrok receives p20, the 20-row's column 0,
                                                                                                                                                                                            ' and not any 13-row or 15-row position from the
                                                                                                                                                                                            ' chain.
                                                                                                                                                                                            vFlag3 = 1
                                                                                                                                                                                            ' Leaving here keeps vFlag3 = 1 paired with this
                                                                                                                                                                                            ' p20, so no later chain can overwrite vPozicIgrok
                                                                                                                                                                                            ' during this call.
                                                                                                                                                                                            Exit Sub
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                    End Select
                                                                                                                                                Next i15E5
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                            End Select
                                                                                                                        Next i15E4
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                    End Select
                                                                                                Next i15E3
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next i15E2
                                                                    End If
                                                                End If
                                                            End If
                                                    End Select
                                                Next i15
                                            End If
                                        End If
                                    End If
                            End Select
                        Next i13
                    End If
                Next i20
            End If
        End If
        ' Mirror of the n = 2 search over the opponent's tables, run only when Protivnik is "0".
        ' Every advantage test uses fAdvantage_prize_4Z instead of fAdvantage_loss, and the final
        ' acceptance test differs. The chain rules are otherwise the same.
        If n = 1 Then
            'ночью
            If Protivnik = "0" Then
                ' vNumPozicProtivnik20, vNumPozicProtivnik13 and vNumPozicProtivnik15 must not
                ' exceed the rows of their arrays, and a count of zero skips the search. Rows are
                ' tried in table order, and the first passing chain wins.
                For i20 = 0 To vNumPozicProtivnik20 - 1
                    ' The opponent's 20-table has the same layout: column 0 is the candidate
                    ' written to vPozicIgrok, and column 1 feeds fPosRoundPos and the first
                    ' fAdvantage_prize_4Z test. Columns 3 to 5 are also read, so each row needs at
                    ' least six columns.
                    Dim p20 As Integer = vPozicProtivnik20(i20, 0)
                    Dim D20A As Integer = vPozicProtivnik20(i20, 1)
                    Dim B20A As Integer = vPozicProtivnik20(i20, 3)
                    Dim A20A As Integer = vPozicProtivnik20(i20, 4)
                    Dim E20A As Integer = vPozicProtivnik20(i20, 5)
                    ' As in the n = 2 branch, And evaluates both calls even when the first is
                    ' False.
                    If f2.fPosRoundPos(p20, D20A) And f2.fAdvantage_prize_4Z(D20A) = False Then
                        ' Each 20-row that passes its gates rescans every row of the opponent's
                        ' 13-table. If vNumPozicProtivnik13 is zero, no 13-row is tried, and the
                        ' next 20-row follows.
                        For i13 = 0 To vNumPozicProtivnik13 - 1
                            Dim p13 As Integer = vPozicProtivnik13(i13, 0)
                            Dim B13 As Integer = vPozicProtivnik13(i13, 3)
                            Dim A13 As Integer = vPozicProtivnik13(i13, 4)
                            Dim E13 As Integer = vPozicProtivnik13(i13, 5)
                            ' A 13-row qualifies when p20 equals any of columns 0, 3, 4 or 5. The
                            ' match only decides yes or no; the rotation below picks the matching
                            ' cell.
                            Select Case p20
                                Case p13, B13, A13, E13
                                    ' Reloads the same four cells, so the values the Case compared
                                    ' stay in place for the rotation.
                                    p13 = vPozicProtivnik13(i13, 0)
                                    B13 = vPozicProtivnik13(i13, 3)
                                    A13 = vPozicProtivnik13(i13, 4)
                                    E13 = vPozicProtivnik13(i13, 5)
                                    ' Columns 8 and 9 must both make fAdvantage_prize_4Z return
                                    ' False, otherwise this 13-row is dropped and the next one is
                                    ' tried. The table therefore needs at least ten columns.
                                    Dim D13C1 As Integer = vPozicProtivnik13(i13, 8)
                                    Dim D13B2 As Integer = vPozicProtivnik13(i13, 9)
                                    If f2.fAdvantage_prize_4Z(D13C1) = False And f2.fAdvantage_prize_4Z(D13B2) = False Then
                                        '1
                                        Dim flag As Integer = 0
                                        ' Same rotation as in the n = 2 branch: the three cells
                                        ' other than p20 become targets in column order, and the
                                        ' first matching test wins if p20 appears twice.
                                        Dim tgt1, tgt2, tgt3 As Integer
                                        ' p20 in column 0: the targets are columns 3, 4 and 5, in
                                        ' that order.
                                        If flag = 0 Then
                                            If p20 = p13 Then
                                                tgt1 = B13
                                                tgt2 = A13
                                                tgt3 = E13
                                                flag = 1
                                            End If
                                        End If
                                        ' p20 in column 3: the targets are columns 0, 4 and 5.
                                        If flag = 0 Then
                                            If p20 = B13 Then
                                                tgt1 = p13
                                                tgt2 = A13
                                                tgt3 = E13
                                                flag = 1
                                            End If
                                        End If
                                        ' p20 in column 4: the targets are columns 0, 3 and 5.
                                        ' With cells 10, 17, 24 and 31 and p20 = 24, the targets
                                        ' are 10, 17 and 31.
                                        If flag = 0 Then
                                            If p20 = A13 Then
                                                tgt1 = p13
                                                tgt2 = B13
                                                tgt3 = E13
                                                flag = 1
                                            End If
                                        End If
                                        ' p20 in column 5: the targets are columns 0, 3 and 4. As
                                        ' in the n = 2 branch, the targets have no initializer,
                                        ' and only a set flag shows they belong to this row.
                                        If flag = 0 Then
                                            If p20 = E13 Then
                                                tgt1 = p13
                                                tgt2 = B13
                                                tgt3 = A13
                                                flag = 1
                                            End If
                                        End If
                                        '-------------------------------------- 
                                        If flag = 1 Then
                                            ' flag is always 1 here, because the Case match proved
                                            ' that p20 is in one of the four cells.
                                            If True Then
                                                ' Same five-depth scan of the opponent's 15-table.
                                                ' p15 is shared and overwritten at every depth.
                                                For i15 = 0 To vNumPozicProtivnik15 - 1
                                                    ' p15 is re-initialised from column 0 at the start
                                                    ' of each iteration and then overwritten by every
                                                    ' deeper stage. If vNumPozicProtivnik15 is zero, no
                                                    ' base row is ever found.
                                                    Dim p15 As Integer = vPozicProtivnik15(i15, 0)
                                                    Select Case p15
                                                        Case tgt1, tgt2, tgt3
                                                            p15 = vPozicProtivnik15(i15, 0)
                                                            ' Columns 1 and 2 are the base row's links, followed
                                                            ' at stage 4. Columns 6 and 7 are its two values for
                                                            ' fAdvantage_prize_4Z, and column 3 is its tag, so
                                                            ' the table needs at least eight columns.
                                                            Dim D15C1 As Integer = vPozicProtivnik15(i15, 1)
                                                            Dim D15C2 As Integer = vPozicProtivnik15(i15, 2)
                                                            Dim D15C3 As Integer = vPozicProtivnik15(i15, 6)
                                                            Dim D15B4 As Integer = vPozicProtivnik15(i15, 7)
                                                            Dim D15D7 As Integer = vPozicProtivnik15(i15, 3)
                                                            ' Both base values must make fAdvantage_prize_4Z
                                                            ' return False before the three targets are narrowed
                                                            ' to two.
                                                            If f2.fAdvantage_prize_4Z(D15C3) = False And f2.fAdvantage_prize_4Z(D15B4) = False Then
                                                                '2
                                                                Dim flag2 As Integer = 0
                                                                ' Removes the base row's position from the three
                                                                ' targets and keeps the other two in order, as in
                                                                ' the n = 2 branch.
                                                                Dim tgtRest1, tgtRest2 As Integer
                                                                ' A base row at tgt1 keeps tgt2 and tgt3. A base row
                                                                ' at tgt2 keeps tgt1 and tgt3, and one at tgt3 keeps
                                                                ' tgt1 and tgt2.
                                                                If flag2 = 0 Then
                                                                    If p15 = tgt1 Then
                                                                        tgtRest1 = tgt2
                                                                        tgtRest2 = tgt3
                                                                        flag2 = 1
                                                                    End If
                                                                End If
                                                                If flag2 = 0 Then
                                                                    If p15 = tgt2 Then
                                                                        tgtRest1 = tgt1
                                                                        tgtRest2 = tgt3
                                                                        flag2 = 1
                                                                    End If
                                                                End If
                                                                If flag2 = 0 Then
                                                                    If p15 = tgt3 Then
                                                                        tgtRest1 = tgt1
                                                                        tgtRest2 = tgt2
                                                                        flag2 = 1
                                                                    End If
                                                                End If
                                                                '--------------------------------------------
                                                                If flag2 = 1 Then
                                                                    ' flag2 is always 1 here, since p15 matched one of
                                                                    ' the three targets.
                                                                    If True Then
                                                                        ' E2 must sit on tgtRest1 or tgtRest2 and is
                                                                        ' searched over the whole opponent 15-table,
                                                                        ' starting again from row 0.
                                                                        For i15E2 = 0 To vNumPozicProtivnik15 - 1
                                                                            Dim p15w1 As Integer = vPozicProtivnik15(i15E2, 0)
                                                                            Select Case p15w1
                                                                                Case tgtRest1, tgtRest2
                                                                                    ' p15 becomes the E2 position, which the tgtLast
                                                                                    ' choice below reads.
                                                                                    p15 = vPozicProtivnik15(i15E2, 0)
                                                                                    Dim D15C1E2 As Integer = vPozicProtivnik15(i15E2, 1)
                                                                                    Dim D15C2E2 As Integer = vPozicProtivnik15(i15E2, 2)
                                                                                    Dim D15C3E2 As Integer = vPozicProtivnik15(i15E2, 6)
                                                                                    Dim D15B4E2 As Integer = vPozicProtivnik15(i15E2, 7)
                                                                                    ' The E2 row's links in columns 1 and 2 are kept for
                                                                                    ' stage 5, where E4 must sit on one of them.
                                                                                    Dim D15D7E2 As Integer = vPozicProtivnik15(i15E2, 3)
                                                                                    ' Column 3 tags must be pairwise different across
                                                                                    ' the five rows of the chain, as in the n = 2
                                                                                    ' branch.
                                                                                    If D15D7E2 <> D15D7 And f2.fAdvantage_prize_4Z(D15C3E2) = False And f2.fAdvantage_prize_4Z(D15B4E2) = False Then
                                                                                        '3
                                                                                        Dim flag3 As Integer = 0
                                                                                        ' tgtLast is the target that neither the base row
                                                                                        ' nor E2 took. With targets 10, 17 and 31, a base
                                                                                        ' row at 17 and E2 at 10, tgtLast = 31.
                                                                                        Dim tgtLast As Integer
                                                                                        If flag3 = 0 Then
                                                                                            If p15 = tgtRest1 Then
                                                                                                tgtLast = tgtRest2
                                                                                                flag3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If flag3 = 0 Then
                                                                                            If p15 = tgtRest2 Then
                                                                                                tgtLast = tgtRest1
                                                                                                flag3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        '----------------
                                                                                        If flag3 = 1 Then
                                                                                            ' tgtLast is a position from the 13-row, and it must
                                                                                            ' make fAdvantage_prize_4Z return False before any
                                                                                            ' E3 row is searched.
                                                                                            If f2.fAdvantage_prize_4Z(tgtLast) = False Then
                                                                                                ' E3 must sit on D15C1 or D15C2, the base row's
                                                                                                ' links.
                                                                                                For i15E3 = 0 To vNumPozicProtivnik15 - 1
                                                                                                    Dim p15w2 As Integer = vPozicProtivnik15(i15E3, 0)
                                                                                                    Select Case p15w2
                                                                                                        Case D15C1, D15C2
                                                                                                            ' p15 now holds the E3 position, which the flag4
                                                                                                            ' tests read.
                                                                                                            p15 = vPozicProtivnik15(i15E3, 0)
                                                                                                            Dim D15C1E3 As Integer = vPozicProtivnik15(i15E3, 1)
                                                                                                            Dim D15C2E3 As Integer = vPozicProtivnik15(i15E3, 2)
                                                                                                            Dim D15C3E3 As Integer = vPozicProtivnik15(i15E3, 6)
                                                                                                            Dim D15B4E3 As Integer = vPozicProtivnik15(i15E3, 7)
                                                                                                            Dim D15D7E3 As Integer = vPozicProtivnik15(i15E3, 3)
                                                                                                            ' E3's tag must differ from both the base tag and
                                                                                                            ' the E2 tag, and its columns 6 and 7 must both pass
                                                                                                            ' fAdvantage_prize_4Z.
                                                                                                            If D15D7E3 <> D15D7 And D15D7E3 <> D15D7E2 And f2.fAdvantage_prize_4Z(D15C3E3) = False And f2.fAdvantage_prize_4Z(D15B4E3) = False Then
                                                                                                                '4
                                                                                                                Dim flag4 As Integer = 0
                                                                                                                ' linkRestBase is the base link that E3 did not
                                                                                                                ' take. Example: base links 40 and 47 with E3 at 40
                                                                                                                ' give linkRestBase = 47.
                                                                                                                Dim linkRestBase As Integer
                                                                                                                If flag4 = 0 Then
                                                                                                                    If p15 = D15C1 Then
                                                                                                                        linkRestBase = D15C2
                                                                                                                        flag4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If flag4 = 0 Then
                                                                                                                    If p15 = D15C2 Then
                                                                                                                        linkRestBase = D15C1
                                                                                                                        flag4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                '-------------------
                                                                                                                If flag4 = 1 Then
                                                                                                                    ' E4 rows are searched only when linkRestBase makes
                                                                                                                    ' fAdvantage_prize_4Z return False. Otherwise the
                                                                                                                    ' next E3 row is tried.
                                                                                                                    If f2.fAdvantage_prize_4Z(linkRestBase) = False Then
                                                                                                                        ' E4 must sit on one of the E2 row's links, D15C1E2
                                                                                                                        ' or D15C2E2.
                                                                                                                        For i15E4 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                            Dim p15w3 As Integer = vPozicProtivnik15(i15E4, 0)
                                                                                                                            Select Case p15w3
                                                                                                                                Case D15C1E2, D15C2E2
                                                                                                                                    ' p15 and p15w3 both hold the E4 position here.
                                                                                                                                    ' p15w3 keeps it after p15 moves on to E5, which the
                                                                                                                                    ' flagX9 step relies on.
                                                                                                                                    p15 = vPozicProtivnik15(i15E4, 0)
                                                                                                                                    Dim D15C1E4 As Integer = vPozicProtivnik15(i15E4, 1)
                                                                                                                                    Dim D15C2E4 As Integer = vPozicProtivnik15(i15E4, 2)
                                                                                                                                    Dim D15C3E4 As Integer = vPozicProtivnik15(i15E4, 6)
                                                                                                                                    Dim D15B4E4 As Integer = vPozicProtivnik15(i15E4, 7)
                                                                                                                                    Dim D15D7E4 As Integer = vPozicProtivnik15(i15E4, 3)
                                                                                                                                    ' E4's tag must differ from the base, E2 and E3
                                                                                                                                    ' tags, and its columns 6 and 7 must pass.
                                                                                                                                    If D15D7E4 <> D15D7 And D15D7E4 <> D15D7E2 And D15D7E4 <> D15D7E3 And f2.fAdvantage_prize_4Z(D15C3E4) = False And f2.fAdvantage_prize_4Z(D15B4E4) = False Then
                                                                                                                                        '5
                                                                                                                                        Dim flag5 As Integer = 0
                                                                                                                                        ' linkRestE2 gets no test of its own here. It is the
                                                                                                                                        ' value that E5 must link back to.
                                                                                                                                        Dim linkRestE2 As Integer
                                                                                                                                        ' E4 on the E2 row's column 1 link leaves the column
                                                                                                                                        ' 2 link as linkRestE2, and the reverse. Example: E2
                                                                                                                                        ' links 55 and 62 with E4 at 55 give linkRestE2 =
                                                                                                                                        ' 62.
                                                                                                                                        If flag5 = 0 Then
                                                                                                                                            If p15 = D15C1E2 Then
                                                                                                                                                linkRestE2 = D15C2E2
                                                                                                                                                flag5 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If flag5 = 0 Then
                                                                                                                                            If p15 = D15C2E2 Then
                                                                                                                                                linkRestE2 = D15C1E2
                                                                                                                                                flag5 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        '----------
                                                                                                                                        If flag5 = 1 Then
                                                                                                                                            ' flag5 is always 1 here, because p15 matched one of
                                                                                                                                            ' the E2 links.
                                                                                                                                            If True Then
                                                                                                                                                ' E5 must sit on D15C1E4 or D15C2E4, the E4 row's
                                                                                                                                                ' links.
                                                                                                                                                For i15E5 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                                    Dim p15w4 As Integer = vPozicProtivnik15(i15E5, 0)
                                                                                                                                                    Select Case p15w4
                                                                                                                                                        Case D15C1E4, D15C2E4
                                                                                                                                                            ' p15 now holds the E5 position, which the flagX7
                                                                                                                                                            ' tests read.
                                                                                                                                                            p15 = vPozicProtivnik15(i15E5, 0)
                                                                                                                                                            Dim D15C1E5 As Integer = vPozicProtivnik15(i15E5, 1)
                                                                                                                                                            Dim D15C2E5 As Integer = vPozicProtivnik15(i15E5, 2)
                                                                                                                                                            Dim D15C3E5 As Integer = vPozicProtivnik15(i15E5, 6)
                                                                                                                                                            Dim D15B4E5 As Integer = vPozicProtivnik15(i15E5, 7)
                                                                                                                                                            Dim D15D7E5 As Integer = vPozicProtivnik15(i15E5, 3)
                                                                                                                                                            ' E5's tag must differ from all four earlier tags,
                                                                                                                                                            ' and its columns 6 and 7 must pass
                                                                                                                                                            ' fAdvantage_prize_4Z.
                                                                                                                                                            If D15D7E5 <> D15D7 And D15D7E5 <> D15D7E2 And D15D7E5 <> D15D7E3 And D15D7E5 <> D15D7E4 And f2.fAdvantage_prize_4Z(D15C3E5) = False And f2.fAdvantage_prize_4Z(D15B4E5) = False Then
                                                                                                                                                                ' flagX7 always becomes 1 once a row gets here,
                                                                                                                                                                ' because E5 matched one of E4's links, and
                                                                                                                                                                ' linkRestE4 is the other link. Example: E4 links 70
                                                                                                                                                                ' and 77 with E5 at 77 give linkRestE4 = 70.
                                                                                                                                                                Dim flagX7 As Integer = 0
                                                                                                                                                                Dim linkRestE4 As Integer
                                                                                                                                                                If flagX7 = 0 Then
                                                                                                                                                                    If p15 = D15C1E4 Then
                                                                                                                                                                        linkRestE4 = D15C2E4
                                                                                                                                                                        flagX7 = 1
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                                If flagX7 = 0 Then
                                                                                                                                                                    If p15 = D15C2E4 Then
                                                                                                                                                                        linkRestE4 = D15C1E4
                                                                                                                                                                        flagX7 = 1
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                                '----------------
                                                                                                                                                                If flagX7 = 1 Then
                                                                                                                                                                    ' A failing linkRestE4 drops only this E5 row, and
                                                                                                                                                                    ' the scan goes on with the next 15-row.
                                                                                                                                                                    If f2.fAdvantage_prize_4Z(linkRestE4) = False Then
                                                                                                                                                                        ' E5 must link back to linkRestE2 through column 1 or
                                                                                                                                                                        ' 2, or it is dropped. The other link must pass
                                                                                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                                                                                        Dim flagX8 As Integer = 0
                                                                                                                                                                        ' Only flagX8 = 1 shows that linkRestE5 was assigned
                                                                                                                                                                        ' for this E5 row. When neither E5 link equals
                                                                                                                                                                        ' linkRestE2, the row is dropped.
                                                                                                                                                                        Dim linkRestE5 As Integer
                                                                                                                                                                        If flagX8 = 0 Then
                                                                                                                                                                            If D15C1E5 = linkRestE2 Then
                                                                                                                                                                                linkRestE5 = D15C2E5
                                                                                                                                                                                flagX8 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        If flagX8 = 0 Then
                                                                                                                                                                            If D15C2E5 = linkRestE2 Then
                                                                                                                                                                                linkRestE5 = D15C1E5
                                                                                                                                                                                flagX8 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        '----------------
                                                                                                                                                                        If flagX8 = 1 Then
                                                                                                                                                                            ' The E5 link that is not linkRestE2 must make
                                                                                                                                                                            ' fAdvantage_prize_4Z return False before the
                                                                                                                                                                            ' E3-to-E4 link is checked.
                                                                                                                                                                            If f2.fAdvantage_prize_4Z(linkRestE5) = False Then
                                                                                                                                                                                ' E3 must link to the E4 position p15w3 through
                                                                                                                                                                                ' column 1 or 2. The other link must pass
                                                                                                                                                                                ' fAdvantage_prize_4Z.
                                                                                                                                                                                Dim flagX9 As Integer = 0
                                                                                                                                                                                ' Only flagX9 = 1 shows that linkRestE3 was assigned
                                                                                                                                                                                ' for this E3 and E4 pair. Without it, the row is
                                                                                                                                                                                ' dropped.
                                                                                                                                                                                Dim linkRestE3 As Integer
                                                                                                                                                                                If flagX9 = 0 Then
                                                                                                                                                                                    If D15C1E3 = p15w3 Then
                                                                                                                                                                                        linkRestE3 = D15C2E3
                                                                                                                                                                                        flagX9 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                If flagX9 = 0 Then
                                                                                                                                                                                    If D15C2E3 = p15w3 Then
                                                                                                                                                                                        linkRestE3 = D15C1E3
                                                                                                                                                                                        flagX9 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                '--------
                                                                                                                                                                                If flagX9 = 1 Then
                                                                                                                                                                                    ' An accepted chain has now had eighteen
                                                                                                                                                                                    ' fAdvantage_prize_4Z calls return False: D20A, the
                                                                                                                                                                                    ' two 13-row values, two for each of the five
                                                                                                                                                                                    ' 15-rows, tgtLast, linkRestBase, linkRestE4,
                                                                                                                                                                                    ' linkRestE5 and linkRestE3.
                                                                                                                                                                                    If f2.fAdvantage_prize_4Z(linkRestE3) = False Then
                                                                                                                                                                                        ' The opponent-side move must pass
                                                                                                                                                                                        ' fCourseIsResolved_2 both for n, which is 1 here,
                                                                                                                                                                                        ' and for 2. This branch does not fix Igrok, so the
                                                                                                                                                                                        ' dagger check applies when Igrok is "+", and an
                                                                                                                                                                                        ' Igrok other than "+" or "0" rejects every chain.
                                                                                                                                                                                        ' All operands are evaluated because And and Or do
                                                                                                                                                                                        ' not short-circuit.
                                                                                                                                                                                        If f2.fCourseIsResolved_2(p20, n) = True And f2.fCourseIsResolved_2(p20, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p20) = False) Or Igrok = "0") Then
                                                                                                                                                                                            ' The result goes into vPozicIgrok, the same field
                                                                                                                                                                                            ' the n = 2 search writes, and vFlag3 = 1 marks it
                                                                                                                                                                                            ' as found. The first passing chain ends the method.
                                                                                                                                                                                            vPozicIgrok = p20
                                                                                                                                                                                            ' Both searches write these same two fields, so a
                                                                                                                                                                                            ' caller can tell which search produced the result
                                                                                                                                                                                            ' only from the n it passed.
                                                                                                                                                                                            vFlag3 = 1
                                                                                                                                                                                            ' Leaving here ends every nested loop at once, so no
                                                                                                                                                                                            ' later opponent row in any table is tried.
                                                                                                                                                                                            Exit Sub
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                    End Select
                                                                                                                                                Next i15E5
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                            End Select
                                                                                                                        Next i15E4
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                    End Select
                                                                                                Next i15E3
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next i15E2
                                                                    End If
                                                                End If
                                                            End If
                                                    End Select
                                                Next i15
                                            End If
                                        End If
                                    End If
                            End Select
                        Next i13
                    End If
                Next i20
            End If
        End If
    End Sub
End Class
