Partial Public Class myPriv1

#Region "Защита по фигуре"

    ''' <summary>
    ''' Searches for a chain vPozicProtivnik20 → vPozicProtivnik30 → vPozicProtivnik15 →
    ''' vPozicProtivnik20 → vPozicProtivnik15 → vPozicProtivnik20, with each link joined by shared
    ''' column values. On the first chain that passes every check, it stores column 0 of the outer
    ''' vPozicProtivnik20 row in vPozicIgrok, sets vFlag3 to 1 and returns. If no chain fits,
    ''' neither is touched. Every level rescans a whole table, so the work grows with the product of
    ''' the table counts.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_Plus_12_24Z_Plus_12_22_Plus_22_34Z()

        ' vI1 walks the outer vPozicProtivnik20 rows. Each deeper level declares its own counter
        ' (i2, i20, i21, i22, i23) inside the body of the loop above it, so every level starts
        ' again from row 0 for each row of the level above.
        Dim vI1 As Integer

        ' vTmp0 and vTmp2 are the flags of the two partner rules. Each is set to 0 just before its
        ' tests and becomes 1 when a partner is found, and it is read only after that reset.
        Dim vTmp0 As Integer
        Dim vTmp2 As Integer

        Dim vFigureId1 As Integer
        Dim vPozicId1 As Integer

        ' vPozicId2 and vFigureId4 hold columns 1 and 2 of the current vPozicProtivnik30 row.
        ' vFigureId2 holds its column 0 only until the first inner loop starts reusing it as
        ' scratch.
        Dim vFigureId2 As Integer
        Dim vPozicId2 As Integer

        Dim vFigureId3 As Integer
        Dim vPozicId3 As Integer

        Dim vFigureId4 As Integer
        Dim vPozicId4 As Integer

        ' The "a" group describes the first vPozicProtivnik15 row of the chain: columns 0, 1, 2,
        ' 6, 7 and 3 (vFigureId5a). vFigureId2a2 holds whichever of its columns 1 and 2 the middle
        ' vPozicProtivnik20 row did not start with.
        Dim vFigureId2a As Integer
        Dim vPozicId2a As Integer
        Dim vFigureId3a As Integer
        Dim vPozicId2aa As Integer
        Dim vPozicId3aa As Integer
        Dim vFigureId5a As Integer
        Dim vFigureId2a2 As Integer

        ' The "b" group takes columns 0, 1, 3, 4 and 5 of the middle vPozicProtivnik20 row, the
        ' one whose column 0 equals column 1 or 2 of the first vPozicProtivnik15 row.
        Dim vFigureId2b As Integer
        Dim vPozicId2b As Integer
        Dim vFigureId3b As Integer
        Dim vPozicId2bb As Integer
        Dim vPozicId3bb As Integer

        ' The "bb" group describes the second vPozicProtivnik15 row, the one whose column 0 equals
        ' vFigureId2a2. Its column 3, vFigureId5b, is compared with vFigureId5a from the first
        ' vPozicProtivnik15 row.
        Dim vFigureId2bb As Integer
        Dim vPozicId2bbb As Integer
        Dim vFigureId3bb As Integer
        Dim vPozicId2bb2 As Integer
        Dim vPozicId3bb2 As Integer
        Dim vFigureId5b As Integer

        ' The "c" group takes columns 0, 1, 3, 4 and 5 of the last vPozicProtivnik20 row.
        ' vFigureId2c2 is the partner value drawn from the second vPozicProtivnik15 row once that
        ' last row is matched.
        Dim vFigureId2c As Integer
        Dim vPozicId2c As Integer
        Dim vFigureId3c As Integer
        Dim vPozicId2cc As Integer
        Dim vPozicId3cc As Integer
        Dim vFigureId2c2 As Integer


        ' Bounds come from vNumPozicProtivnik20, not from the array size. With a count of 0 the
        ' body never runs and nothing is recorded, and rows past the count are never read.
        For vI1 = 0 To vNumPozicProtivnik20 - 1
            ' Column 0 of the outer row becomes vFigureId1. That value is compared at the first
            ' links, passed to fCourseIsResolved_2 at the end, and is the only value this method
            ' can store. Column 1 is the one tested right below.
            vFigureId1 = vPozicProtivnik20(vI1, 0)
            vPozicId1 = vPozicProtivnik20(vI1, 1)
            vFigureId3 = vPozicProtivnik20(vI1, 3)
            vPozicId3 = vPozicProtivnik20(vI1, 4)
            vPozicId4 = vPozicProtivnik20(vI1, 5)

            ' The search for this outer row runs only when fAdvantage_prize_4Z gives False for
            ' column 1. Any other result moves straight on to the next outer row, and nothing
            ' below runs for it.
            If f2.fAdvantage_prize_4Z(vPozicId1) = False Then

                Dim i2 As Integer
                ' Every vPozicProtivnik30 row is tried, but the row acts only as a gate. With
                ' vNumPozicProtivnik30 at 0, the search below never runs for any outer row, and
                ' the method returns without storing anything.
                For i2 = 0 To vNumPozicProtivnik30 - 1
                    ' vFigureId2 is scratch: every loop level overwrites it with column 0 of its
                    ' own row. Only the test right after each assignment may rely on it.
                    vFigureId2 = vPozicProtivnik30(i2, 0)
                    ' Columns 0, 1 and 2 of the vPozicProtivnik30 row are the three values the
                    ' Select Case below compares with vFigureId1.
                    vPozicId2 = vPozicProtivnik30(i2, 1)
                    vFigureId4 = vPozicProtivnik30(i2, 2)

                    ' Select Case tests the listed expressions in order and takes the empty first
                    ' branch on any equality. A match therefore falls through End Select into the
                    ' search. Case Else is the only route to m_next22.
                    Select Case vFigureId1
                        Case vFigureId2, vPozicId2, vFigureId4
                        Case Else
                            ' vFigureId1 must appear in column 0, 1 or 2 of this vPozicProtivnik30
                            ' row. Otherwise the GoTo jumps to m_next22, which sits just before
                            ' this loop's Next, and the next row is tried. The search below
                            ' depends only on vFigureId1, so it runs once for each matching
                            ' vPozicProtivnik30 row.
                            GoTo m_next22
                    End Select

#Region "vFigureId2=12"

                    ' i20 is declared inside the vPozicProtivnik30 loop body, but For sets it to 0
                    ' each time the loop is entered. So every matching vPozicProtivnik30 row
                    ' restarts the scan from the first vPozicProtivnik15 row.
                    Dim i20 As Integer
                    For i20 = 0 To vNumPozicProtivnik15 - 1
                        ' This overwrites the copy of vPozicProtivnik30 column 0 held in
                        ' vFigureId2. Nothing after the gate above reads that copy, so the search
                        ' depends only on vFigureId1.
                        vFigureId2 = vPozicProtivnik15(i20, 0)

                        ' Every vPozicProtivnik15 row whose column 0 equals vFigureId1 is tried,
                        ' in row order.
                        If vFigureId2 = vFigureId1 Then
                            ' Here vFigureId2a equals vFigureId1. Columns 1 and 2 (vPozicId2a,
                            ' vFigureId3a) are the two values the middle vPozicProtivnik20 row is
                            ' allowed to start with.
                            vFigureId2a = vPozicProtivnik15(i20, 0)
                            vPozicId2a = vPozicProtivnik15(i20, 1)
                            vFigureId3a = vPozicProtivnik15(i20, 2)

                            vPozicId2aa = vPozicProtivnik15(i20, 6)
                            vPozicId3aa = vPozicProtivnik15(i20, 7)

                            ' Column 3 goes into vFigureId5a only so that it can be compared with
                            ' column 3 of the second vPozicProtivnik15 row. It is not passed to
                            ' any check method.
                            vFigureId5a = vPozicProtivnik15(i20, 3)

                            ' Columns 6 and 7 of this vPozicProtivnik15 row must both give False
                            ' before its partners are searched.
                            If f2.fAdvantage_prize_4Z(vPozicId2aa) = False And _
                               f2.fAdvantage_prize_4Z(vPozicId3aa) = False Then

                                ' The middle scan goes over the same vPozicProtivnik20 table as
                                ' the outer loop, with its own counter i21. The outer row itself
                                ' can therefore be picked here whenever its column 0 equals
                                ' vPozicId2a or vFigureId3a.
                                Dim i21 As Integer
                                For i21 = 0 To vNumPozicProtivnik20 - 1
                                    vFigureId2 = vPozicProtivnik20(i21, 0)

                                    ' Rows whose column 0 matches neither vPozicId2a nor
                                    ' vFigureId3a take no branch. They reach End Select and then
                                    ' Next without any GoTo.
                                    Select Case vFigureId2
                                        Case vPozicId2a, vFigureId3a

                                            ' vFigureId2b repeats column 0, which at this point is
                                            ' vPozicId2a or vFigureId3a. Of the columns read here,
                                            ' only column 1 is tested, right below.
                                            vFigureId2b = vPozicProtivnik20(i21, 0)
                                            vPozicId2b = vPozicProtivnik20(i21, 1)
                                            vFigureId3b = vPozicProtivnik20(i21, 3)

                                            vPozicId2bb = vPozicProtivnik20(i21, 4)
                                            vPozicId3bb = vPozicProtivnik20(i21, 5)

                                            ' Only column 1 of the middle row goes to
                                            ' fAdvantage_prize_4Z. If it does not give False, the
                                            ' row is dropped and the scan moves to the next
                                            ' vPozicProtivnik20 row.
                                            If f2.fAdvantage_prize_4Z(vPozicId2b) = False Then

#Region " Меняем местами фиг-ты 12 и 20"

                                                ' Column 0 of this vPozicProtivnik20 row matched
                                                ' column 1 or column 2 of the first
                                                ' vPozicProtivnik15 row, and vFigureId2a2 takes the
                                                ' other one. Example: columns 1 and 2 hold 7 and 9
                                                ' and this row starts with 9, so vFigureId2a2 = 7.
                                                ' When both columns hold the same value, the first
                                                ' test wins and the partner equals the match. vTmp0
                                                ' is reset here because it lives for the whole
                                                ' method, and a leftover 1 would keep the previous
                                                ' partner.
                                                vTmp0 = 0

                                                ' The Select Case above let this row in only if
                                                ' vFigureId2 equals vPozicId2a or vFigureId3a. One
                                                ' of the two tests therefore always succeeds, and
                                                ' vTmp0 is 1 by the time the guard after them is
                                                ' reached.
                                                If vTmp0 = 0 Then
                                                    If vFigureId2 = vPozicId2a Then
                                                        vFigureId2a2 = vFigureId3a
                                                        vTmp0 = 1
                                                    End If
                                                End If
                                                If vTmp0 = 0 Then
                                                    If vFigureId2 = vFigureId3a Then
                                                        vFigureId2a2 = vPozicId2a
                                                        vTmp0 = 1
                                                    End If
                                                End If

#End Region

                                                ' On every path that gets this far, vTmp0 is 1, and
                                                ' 1 = 1 always holds. Both guards pass, and they
                                                ' serve only to nest the block.
                                                If vTmp0 = 1 Then
                                                    If 1 = 1 Then

#Region " Если позиция фиг. 15 с координатами (2b,3b)  еще не пустая "

                                                        ' Example chain: outer column 0 = 4; first
                                                        ' vPozicProtivnik15 row (4, 6, 8, col3 = 3); middle
                                                        ' vPozicProtivnik20 row starting 8, so vFigureId2a2
                                                        ' = 6. A vPozicProtivnik15 row (6, 10, 12, col3 = 5)
                                                        ' then qualifies here, since 5 differs from 3. A
                                                        ' last vPozicProtivnik20 row starting 12 then gives
                                                        ' vFigureId2c2 = 10.
                                                        Dim i22 As Integer
                                                        For i22 = 0 To vNumPozicProtivnik15 - 1
                                                            vFigureId2 = vPozicProtivnik15(i22, 0)

                                                            ' Only Case vFigureId2a2 acts. The empty Case Else
                                                            ' further down lets every other row pass on to Next.
                                                            Select Case vFigureId2
                                                                Case vFigureId2a2
                                                                    vFigureId2bb = vPozicProtivnik15(i22, 0)
                                                                    vPozicId2bbb = vPozicProtivnik15(i22, 1)
                                                                    vFigureId3bb = vPozicProtivnik15(i22, 2)

                                                                    ' Columns 6 and 7 go to fAdvantage_prize_4Z in the
                                                                    ' test below. VB's And evaluates every operand, so
                                                                    ' both calls are made for every row that reaches the
                                                                    ' test, even when column 3 already equals
                                                                    ' vFigureId5a.
                                                                    vPozicId2bb2 = vPozicProtivnik15(i22, 6)
                                                                    vPozicId3bb2 = vPozicProtivnik15(i22, 7)

                                                                    ' A row always has the same column 3 as itself. The
                                                                    ' vFigureId5a <> vFigureId5b test therefore means
                                                                    ' the first vPozicProtivnik15 row can never be taken
                                                                    ' again as the second one, even when vFigureId2a2
                                                                    ' equals vFigureId1.
                                                                    vFigureId5b = vPozicProtivnik15(i22, 3)


                                                                    ' The second vPozicProtivnik15 row needs a column 3
                                                                    ' different from the first row's vFigureId5a, and
                                                                    ' columns 6 and 7 must both give False.
                                                                    If vFigureId5a <> vFigureId5b And _
                                                                       f2.fAdvantage_prize_4Z(vPozicId2bb2) = False And _
                                                                       f2.fAdvantage_prize_4Z(vPozicId3bb2) = False Then

                                                                        ' i23 scans vPozicProtivnik20 for the last link. It
                                                                        ' admits rows starting with vPozicId2bbb or
                                                                        ' vFigureId3bb, which are columns 1 and 2 of the
                                                                        ' second vPozicProtivnik15 row; in the example, a
                                                                        ' row starting 12.
                                                                        Dim i23 As Integer
                                                                        For i23 = 0 To vNumPozicProtivnik20 - 1
                                                                            vFigureId2 = vPozicProtivnik20(i23, 0)

                                                                            ' As in the middle scan, rows matching neither value
                                                                            ' fall through End Select to Next without a GoTo.
                                                                            Select Case vFigureId2
                                                                                Case vPozicId2bbb, vFigureId3bb

                                                                                    ' vFigureId2c equals vFigureId2 here. fPosRoundPos
                                                                                    ' and fAdvantage_prize_4Z are both called for every
                                                                                    ' admitted row, because And evaluates all of its
                                                                                    ' operands.
                                                                                    vFigureId2c = vPozicProtivnik20(i23, 0)
                                                                                    vPozicId2c = vPozicProtivnik20(i23, 1)
                                                                                    vFigureId3c = vPozicProtivnik20(i23, 3)

                                                                                    vPozicId2cc = vPozicProtivnik20(i23, 4)
                                                                                    vPozicId3cc = vPozicProtivnik20(i23, 5)

                                                                                    ' Only this last vPozicProtivnik20 row must pass
                                                                                    ' fPosRoundPos on columns 0 and 1. The earlier rows
                                                                                    ' of this table need only the fAdvantage_prize_4Z
                                                                                    ' check.
                                                                                    If f2.fPosRoundPos(vFigureId2c, vPozicId2c) = True And _
                                                                                       f2.fAdvantage_prize_4Z(vPozicId2c) = False Then

                                                                                        ' Partner rule for the second vPozicProtivnik15 row:
                                                                                        ' of columns 1 and 2, the one not matched by column
                                                                                        ' 0 of this row becomes vFigureId2c2, and it must
                                                                                        ' pass the check below as well.
                                                                                        vTmp2 = 0
                                                                                        ' The Select Case admitted this row only on a match
                                                                                        ' with vPozicId2bbb or vFigureId3bb. One of the two
                                                                                        ' tests always fires, so vTmp2 is 1 whenever the
                                                                                        ' guard after them is reached.
                                                                                        If vTmp2 = 0 Then
                                                                                            If vFigureId2 = vPozicId2bbb Then
                                                                                                vFigureId2c2 = vFigureId3bb
                                                                                                vTmp2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vTmp2 = 0 Then
                                                                                            If vFigureId2 = vFigureId3bb Then
                                                                                                vFigureId2c2 = vPozicId2bbb
                                                                                                vTmp2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vTmp2 = 1 Then
                                                                                            ' vFigureId2c2 comes from the second
                                                                                            ' vPozicProtivnik15 row, not from any column of the
                                                                                            ' last vPozicProtivnik20 row. In the example, 10 is
                                                                                            ' what gets tested here.
                                                                                            If f2.fAdvantage_prize_4Z(vFigureId2c2) = False Then
                                                                                                ' fCourseIsResolved_2 is asked about vFigureId1 only
                                                                                                ' after every link has passed. The stored move is
                                                                                                ' always column 0 of the outer vPozicProtivnik20 row
                                                                                                ' and never a value found deeper; the deeper rows
                                                                                                ' only decide whether that move qualifies. Return
                                                                                                ' leaves all loops at once, so the first qualifying
                                                                                                ' chain in table row order wins.
                                                                                                If f2.fCourseIsResolved_2(vFigureId1, 2) = True Then
                                                                                                    ' vPozicIgrok and vFlag3 are set together, right
                                                                                                    ' before Return. This method therefore either
                                                                                                    ' changes both fields or changes neither.
                                                                                                    vPozicIgrok = vFigureId1
                                                                                                    vFlag3 = 1
                                                                                                    ' Return leaves the Sub from inside five nested
                                                                                                    ' loops at once. No later row of any table is
                                                                                                    ' examined after the first accepted chain.
                                                                                                    Return
                                                                                                End If
                                                                                            End If
                                                                                        End If

                                                                                    End If
                                                                            End Select
                                                                        Next

                                                                    End If

                                                                ' This empty branch lets vPozicProtivnik15 rows
                                                                ' whose column 0 differs from vFigureId2a2 go on to
                                                                ' Next without any action.
                                                                Case Else
                                                            End Select
                                                        Next

#End Region

                                                    End If
                                                End If

                                            End If
                                    End Select
                                Next

                            End If

                        End If

                    Next

#End Region
' m_next22 belongs to the vPozicProtivnik30 loop, and a jump here skips the whole search for that
' row. Any statement placed between this label and Next would also run for skipped rows.
m_next22:
                Next

            End If
        Next


    End Sub

    ''' <summary>
    ''' Searches for a chain vPozicProtivnik20 → vPozicProtivnik30 → vPozicProtivnik13 →
    ''' vPozicProtivnik24 → three vPozicProtivnik27 rows → vPozicProtivnik24. The values left over
    ''' at one link decide which rows the next link may use, and no pair taken along the way may
    ''' repeat. On the first chain that passes every check, it stores vFigureId1 in vPozicIgrok,
    ''' sets vFlag3 to 1 and returns. Otherwise neither of them is touched.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_13Z_Plus_13Z_23Z_Plus_23Z_33Z_Plus_33Z_23()

        ' vI1 walks the outer vPozicProtivnik20 rows. Each deeper scan declares its own counter
        ' (i2, i30, i4, i5, i6, i7, i8) inside the loop above it, and For restarts each counter at
        ' 0.
        Dim vI1 As Integer

        ' vTmp1 to vTmp6 are the flags of the six partner rules along the chain. Each is set to 0
        ' right before its tests and is read only after that reset.
        Dim vTmp1 As Integer
        Dim vTmp2 As Integer
        Dim vTmp3 As Integer
        Dim vTmp4 As Integer
        Dim vTmp5 As Integer
        Dim vTmp6 As Integer

        ' vFigureId1 and vPozicId1 are columns 0 and 1 of the outer row. vFigureId1 is compared at
        ' the first two links, passed to fCourseIsResolved_2 and stored on success.
        Dim vFigureId1 As Integer
        Dim vPozicId1 As Integer

        ' vFigureId2 always holds column 0 of the row being scanned at the current level. Every
        ' partner rule compares against it, so each rule must run before the next inner loop
        ' overwrites it.
        Dim vFigureId2 As Integer

        ' These locals first take columns 0, 3, 4 and 5 of each vPozicProtivnik13 row. The
        ' vPozicProtivnik24 scan then reuses vFigureId4, vPozicId4 and vPozicId5 for its columns
        ' 1, 4 and 5, and vFigureId5 and vPozicId6 for its columns 2 and 3.
        Dim vFigureId3 As Integer
        Dim vPozicId3 As Integer

        Dim vFigureId4 As Integer
        Dim vPozicId4 As Integer

        Dim vFigureId5 As Integer
        Dim vPozicId5 As Integer

        ' vFigureId6 and vPozicId6b are columns 1 and 2 of the first vPozicProtivnik27 row, the
        ' values the next row must start with. vFigureId7 is its column 3, half of that row's
        ' pair.
        Dim vFigureId6 As Integer
        Dim vPozicId6 As Integer
        Dim vFigureId7 As Integer

        ' vFigureId31, vPozicId41 and vPozicId51 are read from the outer row and then read again
        ' from each vPozicProtivnik13 row. vPozicId32 and vPozicId33 are that row's columns 8 and
        ' 9.
        Dim vFigureId31 As Integer
        Dim vPozicId41 As Integer
        Dim vPozicId51 As Integer
        Dim vPozicId32 As Integer
        Dim vPozicId33 As Integer

        ' vFigureId1a, vFigureId41 and vFigureId51 are the three values the vPozicProtivnik13 row
        ' leaves once vFigureId1 is matched. vFigureId1b and vFigureId42 are the two left after
        ' the first vPozicProtivnik24 row matches one of those three.
        Dim vFigureId1a As Integer
        Dim vFigureId41 As Integer
        Dim vFigureId51 As Integer
        Dim vFigureId2day As Integer

        Dim vFigureId1b As Integer
        Dim vFigureId42 As Integer

        ' vPozicId6a1 is column 4 of the first vPozicProtivnik27 row and pairs with vFigureId7.
        ' vFigureId1c is whichever of vFigureId1b and vFigureId42 that row did not start with.
        Dim vFigureId5day As Integer
        Dim vPozicId6b As Integer
        Dim vPozicId6a1 As Integer
        Dim vFigureId1c As Integer

        ' These come from the second vPozicProtivnik27 row. vPozicId7 and vFigureId7b1 are its
        ' columns 1 and 2, and vFigureId8 with vPozMelkayaFig8 form its pair. vFigureId1d is the
        ' unmatched column 1 or 2 of the first vPozicProtivnik27 row.
        Dim vFigureId6day As Integer
        Dim vPozicId7 As Integer
        Dim vFigureId7b1 As Integer
        Dim vFigureId8 As Integer
        Dim vPozMelkayaFig8 As Integer
        Dim vFigureId1d As Integer

        ' These come from the third vPozicProtivnik27 row. vPozicId8 and vFigureId8b1 are its
        ' columns 1 and 2, and vFigureId9 with vPozMelkayaFig9 form its pair. vFigureId1e is the
        ' unmatched column 1 or 2 of the second vPozicProtivnik27 row.
        Dim vFigureId7day As Integer
        Dim vPozicId8 As Integer
        Dim vFigureId8b1 As Integer
        Dim vFigureId9 As Integer
        Dim vPozMelkayaFig9 As Integer
        Dim vFigureId1e As Integer

        ' These come from the closing vPozicProtivnik24 row. vFigureId10, vPozicId10 and
        ' vPozicId11 are its columns 1, 4 and 5, and vFigureId11 with vPozicId12 form its pair.
        ' vX2 is the unmatched column 1 or 2 of the third vPozicProtivnik27 row.
        Dim vFigureId10 As Integer
        Dim vPozicId10 As Integer
        Dim vPozicId11 As Integer
        Dim vFigureId11 As Integer
        Dim vPozicId12 As Integer
        Dim vFigureId8day As Integer
        Dim vX2 As Integer

        ' With vNumPozicProtivnik20 at 0 the body never runs and the fields stay as they were.
        ' Rows at or past that count are never read, whatever the array size.
        For vI1 = 0 To vNumPozicProtivnik20 - 1
            vFigureId1 = vPozicProtivnik20(vI1, 0)
            vPozicId1 = vPozicProtivnik20(vI1, 1)

            ' The vPozicProtivnik13 scan reassigns these three from its own rows before any test
            ' reads them. Both calls in the test below always run, because And evaluates both
            ' operands.
            vFigureId31 = vPozicProtivnik20(vI1, 3)
            vPozicId41 = vPozicProtivnik20(vI1, 4)
            vPozicId51 = vPozicProtivnik20(vI1, 5)

            ' Unlike the first method, the outer row must pass fPosRoundPos on columns 0 and 1 as
            ' well as the fAdvantage_prize_4Z check on column 1.
            If f2.fPosRoundPos(vFigureId1, vPozicId1) = True And _
                f2.fAdvantage_prize_4Z(vPozicId1) = False Then

                ' Each vPozicProtivnik30 row only gates the search. The search itself depends on
                ' vFigureId1 alone, so it runs once per vPozicProtivnik30 row whose column 0
                ' equals vFigureId1.
                Dim i2 As Integer
                For i2 = 0 To vNumPozicProtivnik30 - 1
                    ' The Select Case has a single case and no Case Else. A row whose column 0 is
                    ' not vFigureId1 skips the whole search and reaches Next.
                    vFigureId2 = vPozicProtivnik30(i2, 0)

                    Select Case vFigureId2
                        ' Only vPozicProtivnik30 rows whose column 0 equals vFigureId1 start the
                        ' search. A duplicate row of that kind repeats the same search.
                        Case vFigureId1

                            Dim i30 As Integer
                            ' i30 scans every vPozicProtivnik13 row for each gated
                            ' vPozicProtivnik30 row. A vPozicProtivnik13 row qualifies when
                            ' vFigureId1 appears in any one of its columns 0, 3, 4 and 5.
                            For i30 = 0 To vNumPozicProtivnik13 - 1
                                ' Columns 0, 3, 4 and 5 go into vFigureId2, vFigureId31,
                                ' vPozicId41 and vPozicId51. The gate below and the first partner
                                ' rule compare only these four.
                                vFigureId2 = vPozicProtivnik13(i30, 0)

                                vFigureId31 = vPozicProtivnik13(i30, 3)
                                vPozicId41 = vPozicProtivnik13(i30, 4)
                                vPozicId51 = vPozicProtivnik13(i30, 5)

                                ' The empty first branch accepts the row on any of the four
                                ' equalities. Only Case Else leaves, through m_next, to the next
                                ' vPozicProtivnik13 row.
                                Select Case vFigureId1
                                    Case vFigureId2, vFigureId31, vPozicId41, vPozicId51
                                    Case Else
                                        ' Skip this vPozicProtivnik13 row unless vFigureId1
                                        ' appears in column 0, 3, 4 or 5. Each m_next label must
                                        ' stay directly before the Next of its own loop; moved
                                        ' elsewhere, the GoTo would skip rows of a different loop.
                                        GoTo m_next
                                End Select

                                ' These read the same columns 0, 3, 4 and 5 again. vPozicId4 and
                                ' vPozicId5 are overwritten by the vPozicProtivnik24 scan before
                                ' they are next read.
                                vFigureId3 = vPozicProtivnik13(i30, 0)
                                vPozicId3 = vPozicProtivnik13(i30, 3)
                                vPozicId4 = vPozicProtivnik13(i30, 4)
                                vPozicId5 = vPozicProtivnik13(i30, 5)

                                ' Columns 8 and 9 of this row are the only values of the
                                ' vPozicProtivnik13 link that go to fAdvantage_prize_4Z.
                                vPozicId32 = vPozicProtivnik13(i30, 8)
                                vPozicId33 = vPozicProtivnik13(i30, 9)

                                ' Columns 8 and 9 of the matched vPozicProtivnik13 row must both
                                ' give False.
                                If f2.fAdvantage_prize_4Z(vPozicId32) = False And _
                                   f2.fAdvantage_prize_4Z(vPozicId33) = False Then


                                    ' vTmp1 lives for the whole method. It is reset for each row
                                    ' so that a 1 from an earlier row cannot skip the four tests
                                    ' below and leave that row's values in place.
                                    vTmp1 = 0

#Region "vFigureId2=24"

                                    ' vFigureId1 matched column 0, 3, 4 or 5 of this
                                    ' vPozicProtivnik13 row. These tests store the other three
                                    ' columns, in column order, in vFigureId1a, vFigureId41 and
                                    ' vFigureId51. Example: columns (A, B, C, D) with vFigureId1 =
                                    ' C give A, B, D. If vFigureId1 appears in more than one
                                    ' column, the earliest column wins.
                                    If vTmp1 = 0 Then
                                        ' The gate admitted this row only when vFigureId1 equals
                                        ' one of these four columns. One of the four tests
                                        ' therefore always sets vTmp1 to 1, and the guard after
                                        ' them passes.
                                        If vFigureId1 = vFigureId2 Then
                                            vFigureId1a = vFigureId31
                                            vFigureId41 = vPozicId41
                                            vFigureId51 = vPozicId51
                                            vTmp1 = 1
                                        End If
                                    End If

                                    If vTmp1 = 0 Then
                                        If vFigureId1 = vFigureId31 Then
                                            vFigureId1a = vFigureId2
                                            vFigureId41 = vPozicId41
                                            vFigureId51 = vPozicId51
                                            vTmp1 = 1
                                        End If
                                    End If

                                    If vTmp1 = 0 Then
                                        If vFigureId1 = vPozicId41 Then
                                            vFigureId1a = vFigureId2
                                            vFigureId41 = vFigureId31
                                            vFigureId51 = vPozicId51
                                            vTmp1 = 1
                                        End If
                                    End If


                                    If vTmp1 = 0 Then
                                        If vFigureId1 = vPozicId51 Then
                                            vFigureId1a = vFigureId2
                                            vFigureId41 = vFigureId31
                                            vFigureId51 = vPozicId41
                                            vTmp1 = 1
                                        End If
                                    End If

#End Region

                                    ' vTmp1 is 1 on every path that gets here, and 1 = 1 always
                                    ' holds, so these guards only nest the vPozicProtivnik24 scan.
                                    If vTmp1 = 1 Then

                                        If 1 = 1 Then

                                            Dim i4 As Integer
                                            ' Example: vPozicProtivnik13 columns 0, 3, 4, 5 = (20,
                                            ' 4, 21, 22) with vFigureId1 = 4 give vFigureId1a =
                                            ' 20, vFigureId41 = 21 and vFigureId51 = 22. A
                                            ' vPozicProtivnik24 row starting 21 is then admitted
                                            ' and leaves vFigureId1b = 20 and vFigureId42 = 22.
                                            For i4 = 0 To vNumPozicProtivnik24 - 1
                                                vFigureId2 = vPozicProtivnik24(i4, 0)

                                                Select Case vFigureId2
                                                    Case vFigureId1a, vFigureId41, vFigureId51
                                                    Case Else
                                                        ' Keep only vPozicProtivnik24 rows whose column 0 is
                                                        ' one of the three values left from the
                                                        ' vPozicProtivnik13 row.
                                                        GoTo m_next1
                                                End Select

                                                ' vFigureId4, vPozicId4 and vPozicId5 are reused for
                                                ' columns 1, 4 and 5 of this vPozicProtivnik24 row.
                                                ' Their earlier values are not read again.
                                                vFigureId4 = vPozicProtivnik24(i4, 1)
                                                vPozicId4 = vPozicProtivnik24(i4, 4)
                                                vPozicId5 = vPozicProtivnik24(i4, 5)

                                                vFigureId5 = vPozicProtivnik24(i4, 2)
                                                vPozicId6 = vPozicProtivnik24(i4, 3)

                                                vFigureId2day = vPozicProtivnik24(i4, 0)

                                                ' Columns 1, 4 and 5 must all give False from
                                                ' fAdvantage_prize_4Z. Columns 2 and 3 are not
                                                ' checked here; they are kept as vFigureId5 and
                                                ' vPozicId6 only to reject later rows that repeat
                                                ' that pair.
                                                If f2.fAdvantage_prize_4Z(vFigureId4) = False And _
                                                   f2.fAdvantage_prize_4Z(vPozicId4) = False And _
                                                   f2.fAdvantage_prize_4Z(vPozicId5) = False Then

#Region "vFigureId2=27"

                                                    ' Column 0 of this vPozicProtivnik24 row equals one
                                                    ' of the three values kept above, and the other two
                                                    ' go to vFigureId1b and vFigureId42. Example: kept
                                                    ' A, B, D with column 0 = B gives A and D. vTmp2 is
                                                    ' reset to 0 because it keeps its value from the
                                                    ' previous row.
                                                    vTmp2 = 0
                                                    ' The Select Case let this row in only when column 0
                                                    ' equals one of the three kept values. One test
                                                    ' always succeeds, and vTmp2 ends at 1.
                                                    If vTmp2 = 0 Then
                                                        If vFigureId2 = vFigureId1a Then
                                                            vFigureId1b = vFigureId41
                                                            vFigureId42 = vFigureId51
                                                            vTmp2 = 1
                                                        End If
                                                    End If
                                                    If vTmp2 = 0 Then
                                                        If vFigureId2 = vFigureId41 Then
                                                            vFigureId1b = vFigureId1a
                                                            vFigureId42 = vFigureId51
                                                            vTmp2 = 1
                                                        End If
                                                    End If

                                                    If vTmp2 = 0 Then
                                                        If vFigureId2 = vFigureId51 Then
                                                            vFigureId1b = vFigureId1a
                                                            vFigureId42 = vFigureId41
                                                            vTmp2 = 1
                                                        End If
                                                    End If

#End Region

#Region "vFigureId1=15/54"

                                                    ' On every path that reaches this point vTmp2 is 1,
                                                    ' and 1 = 1 always holds. Both guards pass.
                                                    If vTmp2 = 1 Then
                                                        If 1 = 1 Then

                                                            Dim i5 As Integer
                                                            ' Three nested scans of vPozicProtivnik27 follow.
                                                            ' For each admitted vPozicProtivnik24 row, the work
                                                            ' can grow with the cube of vNumPozicProtivnik27.
                                                            For i5 = 0 To vNumPozicProtivnik27 - 1
                                                                vFigureId2 = vPozicProtivnik27(i5, 0)

                                                                Select Case vFigureId2
                                                                    Case vFigureId1b, vFigureId42
                                                                    Case Else
                                                                        ' Column 0 must be vFigureId1b or vFigureId42.
                                                                        GoTo m_next2
                                                                End Select

                                                                ' Columns 1 and 2 (vFigureId6, vPozicId6b) are the
                                                                ' values the next vPozicProtivnik27 row must start
                                                                ' with. Columns 3 and 4 form this row's pair for the
                                                                ' repeat tests.
                                                                vFigureId5day = vPozicProtivnik27(i5, 0)

                                                                vFigureId6 = vPozicProtivnik27(i5, 1)
                                                                vPozicId6b = vPozicProtivnik27(i5, 2)

                                                                vFigureId7 = vPozicProtivnik27(i5, 3)
                                                                vPozicId6a1 = vPozicProtivnik27(i5, 4)

                                                                ' First pair test. Columns 3 and 4 of this
                                                                ' vPozicProtivnik27 row must not form the same
                                                                ' unordered pair as columns 2 and 3 of the
                                                                ' vPozicProtivnik24 row chosen above. The Then
                                                                ' branch is empty, so a match skips the row; only
                                                                ' the Else branch continues the search.
                                                                If (vFigureId7 = vFigureId5 And vPozicId6a1 = vPozicId6) _
                                                                    Or (vFigureId7 = vPozicId6 And vPozicId6a1 = vFigureId5) Then

                                                                Else

#Region "vFigureId1=14"

                                                                    If 1 = 1 Then
                                                                        ' Of vFigureId1b and vFigureId42, the one not
                                                                        ' matched by column 0 of this row becomes
                                                                        ' vFigureId1c. This block must stay before the next
                                                                        ' inner loop, because that loop overwrites
                                                                        ' vFigureId2.
                                                                        vTmp3 = 0
                                                                        ' The Select Case above admitted only rows starting
                                                                        ' with vFigureId1b or vFigureId42, so one test
                                                                        ' always fires. In the example, a row starting 20
                                                                        ' gives vFigureId1c = 22.
                                                                        If vTmp3 = 0 Then
                                                                            If vFigureId2 = vFigureId1b Then
                                                                                vFigureId1c = vFigureId42
                                                                                vTmp3 = 1
                                                                            End If
                                                                        End If
                                                                        If vTmp3 = 0 Then
                                                                            If vFigureId2 = vFigureId42 Then
                                                                                vFigureId1c = vFigureId1b
                                                                                vTmp3 = 1
                                                                            End If
                                                                        End If


                                                                        If vTmp3 = 1 Then
                                                                            ' vFigureId1c is checked before the second
                                                                            ' vPozicProtivnik27 scan. If it does not give False,
                                                                            ' nothing deeper is searched for this row.
                                                                            If f2.fAdvantage_prize_4Z(vFigureId1c) = False Then

                                                                                Dim i6 As Integer
                                                                                ' This second scan covers the same table with
                                                                                ' counter i6. It can never reuse the first
                                                                                ' vPozicProtivnik27 row, because that row's columns
                                                                                ' 3 and 4 equal (vFigureId7, vPozicId6a1) and the
                                                                                ' pair test rejects them.
                                                                                For i6 = 0 To vNumPozicProtivnik27 - 1
                                                                                    vFigureId2 = vPozicProtivnik27(i6, 0)

                                                                                    Select Case vFigureId2
                                                                                        Case vFigureId6, vPozicId6b
                                                                                        Case Else
                                                                                            ' Column 0 must equal column 1 or 2 of the previous
                                                                                            ' vPozicProtivnik27 row.
                                                                                            GoTo m_next3
                                                                                    End Select


                                                                                    ' Columns 1 and 2 (vPozicId7, vFigureId7b1) lead to
                                                                                    ' the third vPozicProtivnik27 row. Columns 3 and 4
                                                                                    ' (vFigureId8, vPozMelkayaFig8) form this row's
                                                                                    ' pair.
                                                                                    vFigureId6day = vPozicProtivnik27(i6, 0)
                                                                                    vPozicId7 = vPozicProtivnik27(i6, 1)
                                                                                    vFigureId7b1 = vPozicProtivnik27(i6, 2)
                                                                                    vFigureId8 = vPozicProtivnik27(i6, 3)
                                                                                    vPozMelkayaFig8 = vPozicProtivnik27(i6, 4)

                                                                                    ' Each link brings a pair of values: columns 3 and 4
                                                                                    ' of vPozicProtivnik27, or columns 2 and 3 of
                                                                                    ' vPozicProtivnik24. A row is rejected when its pair
                                                                                    ' equals, in either order, a pair already taken
                                                                                    ' earlier in the chain. Here the earlier pairs are
                                                                                    ' (vFigureId5, vPozicId6) from vPozicProtivnik24 and
                                                                                    ' (vFigureId7, vPozicId6a1) from the first
                                                                                    ' vPozicProtivnik27 row. For example, with the
                                                                                    ' earlier pair (5, 6), a row holding (6, 5) is
                                                                                    ' skipped just as (5, 6) is. A link added later must
                                                                                    ' also be added to the pair tests of every link
                                                                                    ' after it.
                                                                                    If (vFigureId8 = vFigureId5 And vPozMelkayaFig8 = vPozicId6) _
                                                                                        Or (vFigureId8 = vPozicId6 And vPozMelkayaFig8 = vFigureId5) _
                                                                                        Or (vFigureId8 = vFigureId7 And vPozMelkayaFig8 = vPozicId6a1) _
                                                                                        Or (vFigureId8 = vPozicId6a1 And vPozMelkayaFig8 = vFigureId7) _
                                                                                        Or (vFigureId8 = vFigureId7 And vPozMelkayaFig8 = vPozicId6a1) _
                                                                                        Or (vFigureId8 = vPozicId6a1 And vPozMelkayaFig8 = vFigureId7) Then

                                                                                    Else
                                                                                        ' 1 = 1 always holds, so only the pair test decides
                                                                                        ' whether this row is used.
                                                                                        If 1 = 1 Then
                                                                                            ' Partner rule for columns 1 and 2 of the previous
                                                                                            ' vPozicProtivnik27 row: the one not matched by
                                                                                            ' column 0 of this row goes to vFigureId1d.
                                                                                            vTmp4 = 0
                                                                                            ' The Select Case admitted this row only when it
                                                                                            ' starts with vFigureId6 or vPozicId6b, so vTmp4
                                                                                            ' always becomes 1 here.
                                                                                            If vTmp4 = 0 Then
                                                                                                If vFigureId2 = vFigureId6 Then
                                                                                                    vFigureId1d = vPozicId6b
                                                                                                    vTmp4 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vTmp4 = 0 Then
                                                                                                If vFigureId2 = vPozicId6b Then
                                                                                                    vFigureId1d = vFigureId6
                                                                                                    vTmp4 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If vTmp4 = 1 Then
                                                                                                ' vFigureId1d is the unmatched column 1 or 2 of the
                                                                                                ' first vPozicProtivnik27 row. It is checked before
                                                                                                ' the third scan begins.
                                                                                                If f2.fAdvantage_prize_4Z(vFigureId1d) = False Then

                                                                                                    Dim i7 As Integer
                                                                                                    ' The pair tests in this third scan reject any row
                                                                                                    ' whose columns 3 and 4 repeat the first or second
                                                                                                    ' vPozicProtivnik27 row's pair. So neither of those
                                                                                                    ' rows can serve here.
                                                                                                    For i7 = 0 To vNumPozicProtivnik27 - 1
                                                                                                        vFigureId2 = vPozicProtivnik27(i7, 0)

                                                                                                        Select Case vFigureId2
                                                                                                            Case vPozicId7, vFigureId7b1
                                                                                                            Case Else
                                                                                                                ' Column 0 must be vPozicId7 or vFigureId7b1, which
                                                                                                                ' are columns 1 and 2 of the previous
                                                                                                                ' vPozicProtivnik27 row.
                                                                                                                GoTo m_next4
                                                                                                        End Select

                                                                                                        ' Columns 1 and 2 (vPozicId8, vFigureId8b1) are the
                                                                                                        ' values the closing vPozicProtivnik24 row must
                                                                                                        ' start with. Columns 3 and 4 form the fourth pair.
                                                                                                        vFigureId7day = vPozicProtivnik27(i7, 0)
                                                                                                        vPozicId8 = vPozicProtivnik27(i7, 1)
                                                                                                        vFigureId8b1 = vPozicProtivnik27(i7, 2)
                                                                                                        vFigureId9 = vPozicProtivnik27(i7, 3)
                                                                                                        vPozMelkayaFig9 = vPozicProtivnik27(i7, 4)

                                                                                                        ' Same rejection as above, now against three earlier
                                                                                                        ' pairs. The new one is (vFigureId8,
                                                                                                        ' vPozMelkayaFig8) from the previous
                                                                                                        ' vPozicProtivnik27 row.
                                                                                                        If (vFigureId9 = vFigureId5 And vPozMelkayaFig9 = vPozicId6) _
                                                                                                            Or (vFigureId9 = vPozicId6 And vPozMelkayaFig9 = vFigureId5) _
                                                                                                            Or (vFigureId9 = vFigureId7 And vPozMelkayaFig9 = vPozicId6a1) _
                                                                                                            Or (vFigureId9 = vPozicId6a1 And vPozMelkayaFig9 = vFigureId7) _
                                                                                                            Or (vFigureId9 = vFigureId7 And vPozMelkayaFig9 = vPozicId6a1) _
                                                                                                            Or (vFigureId9 = vPozicId6a1 And vPozMelkayaFig9 = vFigureId7) _
                                                                                                            Or (vFigureId9 = vFigureId8 And vPozMelkayaFig9 = vPozMelkayaFig8) _
                                                                                                            Or (vFigureId9 = vPozMelkayaFig8 And vPozMelkayaFig9 = vFigureId8) _
                                                                                                            Or (vFigureId9 = vFigureId8 And vPozMelkayaFig9 = vPozMelkayaFig8) _
                                                                                                            Or (vFigureId9 = vPozMelkayaFig8 And vPozMelkayaFig9 = vFigureId8) Then

                                                                                                        Else
                                                                                                            If 1 = 1 Then
                                                                                                                ' Partner rule for columns 1 and 2 of the previous
                                                                                                                ' vPozicProtivnik27 row: the one not matched goes to
                                                                                                                ' vFigureId1e.
                                                                                                                vTmp5 = 0
                                                                                                                ' The Select Case admitted this row only when it
                                                                                                                ' starts with vPozicId7 or vFigureId7b1, so one test
                                                                                                                ' always fires and vTmp5 becomes 1.
                                                                                                                If vTmp5 = 0 Then
                                                                                                                    If vFigureId2 = vPozicId7 Then
                                                                                                                        vFigureId1e = vFigureId7b1
                                                                                                                        vTmp5 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vTmp5 = 0 Then
                                                                                                                    If vFigureId2 = vFigureId7b1 Then
                                                                                                                        vFigureId1e = vPozicId7
                                                                                                                        vTmp5 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If vTmp5 = 1 Then
                                                                                                                    ' Only when vFigureId1e gives False does the closing
                                                                                                                    ' vPozicProtivnik24 scan run.
                                                                                                                    If f2.fAdvantage_prize_4Z(vFigureId1e) = False Then

                                                                                                                        Dim i8 As Integer
                                                                                                                        ' The closing scan has its own counter, i8. The
                                                                                                                        ' first vPozicProtivnik24 row cannot be used again
                                                                                                                        ' here, because its columns 2 and 3 equal
                                                                                                                        ' (vFigureId5, vPozicId6) and the pair test below
                                                                                                                        ' rejects them.
                                                                                                                        For i8 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                            vFigureId2 = vPozicProtivnik24(i8, 0)

                                                                                                                            Select Case vFigureId2
                                                                                                                                Case vPozicId8, vFigureId8b1
                                                                                                                                Case Else
                                                                                                                                    ' Column 0 must be vPozicId8 or vFigureId8b1,
                                                                                                                                    ' closing the chain back in vPozicProtivnik24.
                                                                                                                                    GoTo m_next5
                                                                                                                            End Select

                                                                                                                            ' Columns 1, 4 and 5 here are the same columns
                                                                                                                            ' tested on the first vPozicProtivnik24 row. They
                                                                                                                            ' are checked only after the row's pair has passed.
                                                                                                                            vFigureId10 = vPozicProtivnik24(i8, 1)
                                                                                                                            vPozicId10 = vPozicProtivnik24(i8, 4)
                                                                                                                            vPozicId11 = vPozicProtivnik24(i8, 5)

                                                                                                                            ' Example: if the pairs so far are (5, 6), (8, 9),
                                                                                                                            ' (10, 11) and (12, 13), a closing row with columns
                                                                                                                            ' 2 and 3 = (11, 10) is rejected. A row with (11,
                                                                                                                            ' 12) goes on to the column checks, because only
                                                                                                                            ' whole pairs count, in either order, not single
                                                                                                                            ' shared values.
                                                                                                                            vFigureId11 = vPozicProtivnik24(i8, 2)
                                                                                                                            vPozicId12 = vPozicProtivnik24(i8, 3)

                                                                                                                            vFigureId8day = vPozicProtivnik24(i8, 0)

                                                                                                                            ' Closing link. Its pair comes from columns 2 and 3
                                                                                                                            ' of vPozicProtivnik24 and must differ, order
                                                                                                                            ' ignored, from all four pairs gathered so far,
                                                                                                                            ' including (vFigureId9, vPozMelkayaFig9).
                                                                                                                            If (vFigureId11 = vFigureId5 And vPozicId12 = vPozicId6) _
                                                                                                                                Or (vFigureId11 = vPozicId6 And vPozicId12 = vFigureId5) _
                                                                                                                                Or (vFigureId11 = vFigureId7 And vPozicId12 = vPozicId6a1) _
                                                                                                                                Or (vFigureId11 = vPozicId6a1 And vPozicId12 = vFigureId7) _
                                                                                                                                Or (vFigureId11 = vFigureId7 And vPozicId12 = vPozicId6a1) _
                                                                                                                                Or (vFigureId11 = vPozicId6a1 And vPozicId12 = vFigureId7) _
                                                                                                                                Or (vFigureId11 = vFigureId8 And vPozicId12 = vPozMelkayaFig8) _
                                                                                                                                Or (vFigureId11 = vPozMelkayaFig8 And vPozicId12 = vFigureId8) _
                                                                                                                                Or (vFigureId11 = vFigureId8 And vPozicId12 = vPozMelkayaFig8) _
                                                                                                                                Or (vFigureId11 = vPozMelkayaFig8 And vPozicId12 = vFigureId8) _
                                                                                                                                Or (vFigureId11 = vFigureId9 And vPozicId12 = vPozMelkayaFig9) _
                                                                                                                                Or (vFigureId11 = vPozMelkayaFig9 And vPozicId12 = vFigureId9) _
                                                                                                                                Or (vFigureId11 = vFigureId9 And vPozicId12 = vPozMelkayaFig9) _
                                                                                                                                Or (vFigureId11 = vPozMelkayaFig9 And vPozicId12 = vFigureId9) Then

                                                                                                                            Else
                                                                                                                                ' The pair test runs first, then columns 1, 4 and 5
                                                                                                                                ' of the closing row must all give False.
                                                                                                                                If f2.fAdvantage_prize_4Z(vFigureId10) = False And _
                                                                                                                                   f2.fAdvantage_prize_4Z(vPozicId10) = False And _
                                                                                                                                   f2.fAdvantage_prize_4Z(vPozicId11) = False Then
#Region "fig25"

                                                                                                                                    ' Partner rule for columns 1 and 2 of the last
                                                                                                                                    ' vPozicProtivnik27 row. The unmatched one goes to
                                                                                                                                    ' vX2, the final value checked before the move is
                                                                                                                                    ' accepted.
                                                                                                                                    vTmp6 = 0
                                                                                                                                    ' vFigureId2 now holds column 0 of the closing
                                                                                                                                    ' vPozicProtivnik24 row. Its Select Case required
                                                                                                                                    ' that value to be vPozicId8 or vFigureId8b1, so vX2
                                                                                                                                    ' is always set and vTmp6 becomes 1.
                                                                                                                                    If vTmp6 = 0 Then
                                                                                                                                        If vFigureId2 = vPozicId8 Then
                                                                                                                                            vX2 = vFigureId8b1
                                                                                                                                            vTmp6 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vTmp6 = 0 Then
                                                                                                                                        If vFigureId2 = vFigureId8b1 Then
                                                                                                                                            vX2 = vPozicId8
                                                                                                                                            vTmp6 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    If vTmp6 = 1 Then
                                                                                                                                        ' vX2 is the last value sent to fAdvantage_prize_4Z.
                                                                                                                                        ' Only when it gives False is fCourseIsResolved_2
                                                                                                                                        ' consulted.
                                                                                                                                        If f2.fAdvantage_prize_4Z(vX2) = False Then
                                                                                                                                            ' Same acceptance as in the first method. vFigureId1
                                                                                                                                            ' is recorded and the first chain in row order wins.
                                                                                                                                            If f2.fCourseIsResolved_2(vFigureId1, 2) = True Then
                                                                                                                                                vPozicIgrok = vFigureId1
                                                                                                                                                vFlag3 = 1
                                                                                                                                                ' Return leaves all eight nested loops at once, so
                                                                                                                                                ' later rows of every table are never examined.
                                                                                                                                                Return
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If

#End Region
                                                                                                                                End If
                                                                                                                            End If
' m_next5 sits inside the closing vPozicProtivnik24 loop. A row whose column 0 fails the test
' jumps here and goes on to the next i8.
m_next5:
                                                                                                                        Next
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
' m_next4 belongs to the third vPozicProtivnik27 scan (i7). Its GoTo skips that row's pair tests
' and everything nested under them.
m_next4:
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
' m_next3 belongs to the second vPozicProtivnik27 scan (i6). Any statement inserted between it and
' Next would also run for rows the gate rejected.
m_next3:
                                                                                Next
                                                                            End If
                                                                        End If
                                                                    End If

#End Region

                                                                End If
' m_next2 belongs to the first vPozicProtivnik27 scan (i5). Rows not starting with vFigureId1b or
' vFigureId42 jump here.
m_next2:
                                                            Next
                                                        End If

                                                    End If

#End Region

                                                End If
' m_next1 belongs to the first vPozicProtivnik24 scan (i4). Rows starting with none of the three
' kept values jump here.
m_next1:
                                            Next

                                        End If
                                    End If

                                End If
' m_next belongs to the vPozicProtivnik13 scan (i30). A row that does not contain vFigureId1 in
' columns 0, 3, 4 or 5 jumps here and the next row is tried.
m_next:
                            Next


                    End Select

                Next

            End If

        Next

    End Sub

#End Region


End Class
