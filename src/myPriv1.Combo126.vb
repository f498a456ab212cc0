Partial Public Class myPriv1

    ''' <summary>
    ''' fCombo126 looks for one fixed chain of table rows. The chain is a row of 20, then a row
    ''' of 13 containing that row's cell, then two rows of 24 keyed by one of the remaining 13
    ''' cells, then rows of 31, 15 (three times) and 12. Each row is keyed by cells taken from
    ''' rows found earlier. With n = 2 it walks the vPozicIgrok tables and rejects a cell when
    ''' f2.fAdvantage_loss is true. With n = 1 it walks the vPozicProtivnik tables and rejects a
    ''' cell when f2.fAdvantage_prize_4Z is true. Any other n leaves everything untouched. The
    ''' first full chain whose final cell v24z passes the move test is written to vPozicIgrok,
    ''' vFlag3 is set to 1, and the method returns at once. Table order therefore decides which
    ''' chain wins. When no chain passes, vPozicIgrok and vFlag3 keep whatever values they had
    ''' before the call, so a caller that reads vFlag3 afterwards must clear it first.
    ''' </summary>
    Private Sub fCombo126(ByVal n As Integer)

        'неволя 3-го типа, 4Z MB из 24

        'Хватаем ферзя
        '//Подфункция3 - хватаем пленников-1 из 24

        Dim vMemo1_x As Integer
        Dim vMemo1_y, vMemo1_z As Integer

        ' vMemo2_x, vMemo2_y and vMemo2_z hold the three 13 cells that remain once the cell equal
        ' to the 20 key is taken out. They are set once for each qualifying 13 row and then serve
        ' as the keys of the first 24 scan. Nothing below writes them, so they stay fixed while
        ' every deeper loop runs for that 13 row.
        Dim vMemo2_x As Integer
        Dim vMemo2_y, vMemo2_z As Integer

        ' vMemo3_x, vMemo3_y and vMemo3_z come from columns 1, 4 and 5 of the first 24 row. The y
        ' and z cells are tested at once and then compared with the second 24 row. vMemo3_x is not
        ' used until the k7 step, several loops deeper, where it is paired with v24z.
        Dim vMemo3_x As Integer
        Dim vMemo3_y, vMemo3_z As Integer

        ' vMemo4_x and vMemo4_y are the two 13 cells left after the first 24 key is removed, and
        ' they key the second 15 row. vMemo4_z4 does not come from that selection: it holds column
        ' 4 of the 31 row, the cell that v15 and v15c must avoid.
        Dim vMemo4_x As Integer
        Dim vMemo4_y, vMemo4_z4 As Integer

        ' vMemo5_y is written only by the 20 loop, so it keeps column 1 of the current 20 row
        ' through every nested scan until the k9 step reads it. vMemo5_x, by contrast, is
        ' rewritten by each nested loop.
        Dim vMemo5_x As Integer
        Dim vMemo5_y, vMemo5_z As Integer

        Dim vMemo51_x As Integer
        Dim vMemo51_y, vMemo51_z As Integer

        ' vMemo5_xx is read by the 13 Select Case and by the k3 blocks on every j pass, and no
        ' inner loop writes it. After a full 24 scan returns, it therefore still holds the 20 key.
        ' If the key lived in vMemo5_x instead, the next 13 row would be compared with whatever 12
        ' or 15 key the deepest loop left there.
        Dim vMemo5_xx As Integer

        ' vMemo6_x is whichever of vMemo4_x and vMemo4_y did not key the second 15 row. It is the
        ' last of the three 13 cells still unused, and it is only tested, never used as a key.
        Dim vMemo6_x As Integer
        ' vMemo7_x and vMemo7_y are the two 31 cells left once the third 15 row's key is removed.
        ' Either one may key the 12 row.
        Dim vMemo7_x, vMemo7_y As Integer
        ' vMemo8_x is the 31 cell that did not key the 12 row, so each of v31x, v31y and v31z ends
        ' up either as a key or as a tested cell.
        Dim vMemo8_x As Integer
        ' vMemo9_x and vMemo9_y are produced by the k7 step from the second 15 row and the first
        ' 24 row. Both must pass the rejection test.
        Dim vMemo9_x, vMemo9_y As Integer
        ' vMemo10_x and vMemo10_y are the two 12 cells, taken from columns 1 to 3, that are not
        ' vMemo24_z1.
        Dim vMemo10_x, vMemo10_y As Integer
        ' vMemo11_x is the third 15 row's column 1 or 2 cell that does not equal vMemo5_y. It is
        ' the last cell tested before the final acceptance check.
        Dim vMemo11_x As Integer

        ' vMemo23_x holds column 8 of the current 13 row and is one of the two cells that decide
        ' whether that row is used at all.
        Dim vMemo23_x As Integer

        ' vMemo24_z1 is set from the second 24 row and held until the k8 step. There it must
        ' reappear in columns 1 to 3 of a 12 row, which ties the 12 row to that particular second
        ' 24 row.
        Dim vMemo24_z1 As Integer

        ' vMemo25_x holds column 9 of the 13 row and is tested alongside vMemo23_x.
        Dim vMemo25_x As Integer

        '04.11.08
        Dim vMemo30_x As Integer


        ' vMemo31_x and vMemo30_x carry columns 5 and 4 of the second 24 row. They are compared
        ' with vMemo3_y and vMemo3_z to skip a repeat of the first row's pair, and they must then
        ' pass the rejection test.
        Dim vMemo31_x As Integer

        '*****************************************
        Dim i, j, k6, k3, k2 As Integer
        ' k2 to k9 are one-shot flags for the selection blocks. Each is set to 0 right before its
        ' own blocks, so a flag left at 1 by an earlier candidate never lets a later candidate
        ' skip its match. Like every other local here, they start at 0 on each call.
        Dim k4, k5, k7, k8, k9 As Integer
        ' Each nesting level has its own loop index, because an inner For that reused an outer
        ' index would restart or end the outer scan. The only value shared across levels is
        ' vMemo5_x, described at the first 24 scan.
        Dim i24, i24b, i31, i15, i15b, i15c, i12 As Integer
        ' v13_x, v13x, v13y and v13z hold columns 0, 3, 4 and 5 of the current 13 row. They are
        ' reloaded for every j, including rows that do not match the 20 key.
        Dim v13_x As Integer
        ' v24_z, v24_t and v24_u are columns 2, 3 and 0 of the second 24 row. v24_z and v24_t form
        ' the pair that must match the first row, and v24_u keys the 31 scan.
        Dim v24_z, v24_t, v24_u As Integer

        ' v24x, v24y and v24z are columns 2, 3 and 0 of the first 24 row. They survive all inner
        ' loops because only the i24 loop assigns them.
        Dim v24x, v24y, v24z As Integer
        ' These hold columns 3, 4 and 5 of the 13 row. With v13_x, they are the four candidates
        ' for the 20 key and the source of vMemo2.
        Dim v13x, v13y, v13z As Integer

        ' v31 is the 31 row's key, and v31x, v31y and v31z are its columns 1 to 3. Any one of the
        ' three may key the third 15 row, and the k4 and k5 steps account for the other two.
        Dim v31, v31x, v31y, v31z As Integer

        ' v15_1 is column 1 of the first 15 row. Unlike column 1 of the second and third 15 rows,
        ' which are matched against earlier cells, it is sent straight to the rejection test.
        Dim v15_0, v15_1 As Integer
        ' v15 is column 3 of the first 15 row and is checked for distinctness, not tested. v15x,
        ' v15y and v15z are columns 2, 6 and 7, which are tested.
        Dim v15, v15x, v15y, v15z As Integer
        ' These variables give the second 15 row the same column layout as the first: _1 and _x
        ' are columns 1 and 2, _y and _z are columns 6 and 7, and the bare name is column 3.
        Dim v15b_0, v15b_1, v15b, v15b_x, v15b_y, v15b_z As Integer
        ' The third 15 row uses the same layout. Its columns 1 and 2 are kept for the k9 match
        ' against vMemo5_y.
        Dim v15c_0, v15c_1, v15c, v15c_x, v15c_y, v15c_z As Integer
        ' v12_1, v12x and v12y are columns 1 to 3 of the 12 row, searched for vMemo24_z1. v12z and
        ' v12 are columns 4 and 5, which are tested.
        Dim v12_0, v12_1, v12, v12x, v12y, v12z As Integer

        ' The n = 2 and n = 1 blocks build the same chain over different tables with a
        ' different rejection test. Any change to the chain has to be made in both blocks, or
        ' the two sides will stop matching the same pattern.
        If n = 2 Then 't
            '//1прайс-берем  e6 e7
            '//2прайс-берем f7 f6

            For i = 0 To vNumPozicIgrok20 - 1
                ' Each vNumPozic count is used as the row count of its vPozic array. A count
                ' larger than the array's first dimension makes the indexing throw. A count of
                ' 0 makes the loop run zero times, so an empty table simply yields no move.
                ' Column 0 of this row selects the 13 row. Column 1 (vMemo5_y) is matched
                ' against the third 15 row at the k9 step.
                vMemo5_xx = vPozicIgrok20(i, 0)
                ' vMemo5_y is read only at the k9 step, seven loops further down. It is still
                ' valid there because only the i loop writes it.
                vMemo5_y = vPozicIgrok20(i, 1)
                vMemo5_z = vPozicIgrok20(i, 3)
                vMemo51_y = vPozicIgrok20(i, 4)
                vMemo51_z = vPozicIgrok20(i, 5)


                '//'//Подфункция2 - хватаем пленника-1 из 20

                '// 13
                For j = 0 To vNumPozicIgrok13 - 1
                    ' Columns 0, 3, 4 and 5 of a 13 row are four cells, and the row qualifies
                    ' when any of them equals column 0 of the 20 row. Columns 8 and 9 are the
                    ' two cells tested before the row is used.
                    v13_x = vPozicIgrok13(j, 0)
                    v13x = vPozicIgrok13(j, 3)
                    v13y = vPozicIgrok13(j, 4)
                    v13z = vPozicIgrok13(j, 5)


                    ' A Case list of Is = tests is taken when vMemo5_xx equals any of the four
                    ' cells. Which column matched does not matter at this point, because the k3
                    ' blocks below work it out again.
                    Select Case vMemo5_xx
                        Case Is = v13_x, Is = v13x, Is = v13y, Is = v13z

                            vMemo1_x = vPozicIgrok13(j, 0)
                            vMemo1_y = vPozicIgrok13(j, 3)
                            vMemo1_z = vPozicIgrok13(j, 4)
                            vMemo51_x = vPozicIgrok13(j, 5)
                            ' Columns 8 and 9 are the only 13 columns given to the rejection test.
                            ' Because VB's And evaluates both operands, f2.fAdvantage_loss runs
                            ' for both cells even when the first one already fails.
                            vMemo23_x = vPozicIgrok13(j, 8)
                            vMemo25_x = vPozicIgrok13(j, 9)


                            ' The 13 row is dropped when either of its columns 8 or 9 is a
                            ' rejected cell.
                            If (Not f2.fAdvantage_loss(vMemo23_x)) And (Not f2.fAdvantage_loss(vMemo25_x)) Then
                                '20
                                '13
                                '24
                                '31
                                '15
                                '15
                                '12
                                '12

                                k3 = 0

                                ' These four blocks find which of the four 13 cells equals
                                ' vMemo5_xx and copy the other three, in column order, into
                                ' vMemo2_x, vMemo2_y and vMemo2_z. For example, a 13 row
                                ' holding 10, 11, 12 and 13 in columns 0, 3, 4 and 5, with
                                ' vMemo5_xx = 12, gives vMemo2 = 10, 11, 13. Once a block has
                                ' matched, the k3 flag stops the later blocks, so if the same
                                ' cell sits in two columns the earlier column wins. The Select
                                ' Case above already guarantees a match, so k3 always ends as
                                ' 1 here.
                                If k3 = 0 Then
                                    ' In this case the key sits in column 0, so vMemo2 takes
                                    ' columns 3, 4 and 5 unchanged. For example, cells 10, 11, 12,
                                    ' 13 with key 10 give vMemo2 = 11, 12, 13.
                                    If vMemo5_xx = v13_x Then
                                        vMemo2_x = v13x
                                        vMemo2_y = v13y
                                        vMemo2_z = v13z
                                        k3 = 1
                                    End If
                                End If

                                If k3 = 0 Then
                                    ' In this case the key sits in column 3. Cells 10, 10, 12, 13
                                    ' with key 10 never reach this block, because the column 0
                                    ' block matched first. That row gives vMemo2 = 10, 12, 13, so
                                    ' the key cell is still present among the 24 keys.
                                    If vMemo5_xx = v13x Then
                                        vMemo2_x = v13_x
                                        vMemo2_y = v13y
                                        vMemo2_z = v13z
                                        k3 = 1
                                    End If
                                End If

                                If k3 = 0 Then
                                    ' In this case the key sits in column 4, and vMemo2 keeps
                                    ' columns 0, 3 and 5 in that order.
                                    If vMemo5_xx = v13y Then
                                        vMemo2_x = v13_x
                                        vMemo2_y = v13x
                                        vMemo2_z = v13z
                                        k3 = 1
                                    End If
                                End If

                                If k3 = 0 Then
                                    ' In this case the key sits in column 5. Cells 10, 11, 12, 13
                                    ' with key 13 give vMemo2 = 10, 11, 12.
                                    If vMemo5_xx = v13z Then
                                        vMemo2_x = v13_x
                                        vMemo2_y = v13x
                                        vMemo2_z = v13y
                                        k3 = 1
                                    End If
                                End If

                                ' Everything from here down to the Return runs inside this guard,
                                ' so each qualifying 13 row starts exactly one full scan of the 24
                                ' table.
                                If k3 = 1 Then

                                    '//Подфункция3 - хватаем пленников-1 из 24///

                                    ' '24

                                    For i24 = 0 To vNumPozicIgrok24 - 1
                                        ' vMemo5_x is the key of every scan from here on: each
                                        ' loop overwrites it, and each k-selection block reads
                                        ' it right after its own loop has set it. A block
                                        ' moved below an inner loop would see the inner row's
                                        ' key instead of its own. Every i24 row restarts full
                                        ' scans of 24, 31, 15, 15, 15 and 12, so run time
                                        ' grows with the product of those table sizes.
                                        vMemo5_x = vPozicIgrok24(i24, 0)

                                        ' A 24 row qualifies when its column 0 equals any of the
                                        ' three vMemo2 cells. The 20 key is among them only if it
                                        ' appeared twice in the 13 row.
                                        Select Case vMemo5_x
                                            Case Is = vMemo2_x, Is = vMemo2_y, Is = vMemo2_z

                                                ' This is a 24 row keyed by one of the three
                                                ' remaining 13 cells. Column 0 (v24z) is the cell
                                                ' the method finally plays. Column 1 (vMemo3_x) is
                                                ' used again at the k7 step. Columns 2 and 3 (v24x,
                                                ' v24y) are a pair that the second 24 row must
                                                ' repeat. Columns 4 and 5 (vMemo3_y, vMemo3_z) must
                                                ' both pass the test and must not be repeated by the
                                                ' second row.
                                                vMemo3_x = vPozicIgrok24(i24, 1)
                                                vMemo3_y = vPozicIgrok24(i24, 4)
                                                vMemo3_z = vPozicIgrok24(i24, 5)
                                                v24x = vPozicIgrok24(i24, 2)
                                                v24y = vPozicIgrok24(i24, 3)
                                                ' v24z is a copy of the value vMemo5_x holds at this
                                                ' moment. The copy is needed because the i24b loop
                                                ' overwrites vMemo5_x, while v24z must last until
                                                ' the final check and the write to vPozicIgrok.
                                                v24z = vPozicIgrok24(i24, 0)

                                                ' A first 24 row that fails here skips its whole
                                                ' subtree, including the second 24 scan. Both f2
                                                ' calls still run, since And does not short-circuit.
                                                If (Not f2.fAdvantage_loss(vMemo3_y)) And (Not f2.fAdvantage_loss(vMemo3_z)) Then

                                                    ' k2 is cleared for each qualifying i24 row, so
                                                    ' vMemo4 is always rebuilt from this row's key.
                                                    k2 = 0

                                                    ' This is the same selection as before, one level
                                                    ' down. The 13 cell used as the 24 key is removed,
                                                    ' and the other two go to vMemo4_x and vMemo4_y in
                                                    ' their original order. For example, vMemo2 = 10,
                                                    ' 11, 13 with key 11 gives vMemo4 = 10, 13. These
                                                    ' two cells later key the second 15 row.
                                                    If k2 = 0 Then
                                                        ' In this case the key was vMemo2_x. vMemo2 = 10,
                                                        ' 10, 13 with key 10 stops here and gives vMemo4 =
                                                        ' 10, 13, keeping the duplicate.
                                                        If vMemo5_x = vMemo2_x Then
                                                            vMemo4_x = vMemo2_y
                                                            vMemo4_y = vMemo2_z
                                                            k2 = 1
                                                        End If
                                                    End If

                                                    If k2 = 0 Then
                                                        ' In this case the key was vMemo2_y, and the x and z
                                                        ' cells are kept.
                                                        If vMemo5_x = vMemo2_y Then
                                                            vMemo4_x = vMemo2_x
                                                            vMemo4_y = vMemo2_z
                                                            k2 = 1
                                                        End If
                                                    End If

                                                    If k2 = 0 Then
                                                        ' In this case the key was vMemo2_z. vMemo2 = 10,
                                                        ' 11, 13 with key 13 gives vMemo4 = 10, 11.
                                                        If vMemo5_x = vMemo2_z Then
                                                            vMemo4_x = vMemo2_x
                                                            vMemo4_y = vMemo2_y
                                                            k2 = 1
                                                        End If
                                                    End If

                                                    ' The Select Case above has already put vMemo5_x
                                                    ' equal to one of the vMemo2 cells, and these blocks
                                                    ' test the same equalities, so this guard always
                                                    ' passes when reached.
                                                    If k2 = 1 Then

                                                        '//Подфункция4 - хватаем пленников-1 из 24

                                                        For i24b = 0 To vNumPozicIgrok24 - 1
                                                            ' This scan looks for a second 24 row with the same
                                                            ' column 0 as the first. It also reaches row i24
                                                            ' itself, since that row carries the same key.
                                                            vMemo5_x = vPozicIgrok24(i24b, 0)

                                                            ' Every 24 row sharing the key v24z is visited in
                                                            ' table order. Several may pass the checks below,
                                                            ' and each one starts its own 31 scan.
                                                            Select Case vMemo5_x
                                                                Case Is = v24z
                                                                    ' vMemo24_z1, column 1 of the second row, is the
                                                                    ' cell the 12 row must contain at the k8 step. v24_u
                                                                    ' repeats the key, so it always equals v24z.
                                                                    vMemo24_z1 = vPozicIgrok24(i24b, 1)
                                                                    ' In the skip test below, And binds tighter than Or,
                                                                    ' so it reads as one pair match or the swapped pair
                                                                    ' match. With first-row cells 7 and 9, a second row
                                                                    ' holding 9, 7 is skipped, while one holding 7, 8
                                                                    ' goes on.
                                                                    vMemo30_x = vPozicIgrok24(i24b, 4)
                                                                    vMemo31_x = vPozicIgrok24(i24b, 5)
                                                                    ' v24_z and v24_t are compared with v24x and v24y
                                                                    ' below. Once that test passes, they hold the same
                                                                    ' two cells, possibly swapped.
                                                                    v24_z = vPozicIgrok24(i24b, 2)
                                                                    v24_t = vPozicIgrok24(i24b, 3)
                                                                    v24_u = vPozicIgrok24(i24b, 0)


                                                                    ' A row whose columns 4 and 5 hold the same two
                                                                    ' cells as the first row, in either order, falls
                                                                    ' into the empty Then branch and is passed over.
                                                                    ' This excludes row i24 itself and any duplicate of
                                                                    ' it, so only a row with a different pair goes on.
                                                                    If (vMemo30_x = vMemo3_y) And (vMemo31_x = vMemo3_z) Or (vMemo30_x = vMemo3_z) And (vMemo31_x = vMemo3_y) Then

                                                                    Else

                                                                        ' The second row must hold the first row's column 2
                                                                        ' and 3 cells in one of the two orders.
                                                                        If ((v24_z = v24x) And (v24_t = v24y) _
                                                                        Or (v24_z = v24y) And (v24_t = v24x)) _
                                                                        And (Not f2.fAdvantage_loss(vMemo30_x)) _
                                                                        And (Not f2.fAdvantage_loss(vMemo31_x)) Then

                                                                            '31
                                                                            '//Хватаем 15 из 31

                                                                            For i31 = 0 To vNumPozicIgrok31 - 1
                                                                                ' Each 31 row's column 0 goes into vMemo5_x and is
                                                                                ' compared with v24_u.
                                                                                vMemo5_x = vPozicIgrok31(i31, 0)

                                                                                Select Case vMemo5_x
                                                                                    ' Because v24_u equals v24z, the 31 row, and through
                                                                                    ' v31 the first 15 row, are keyed by the same cell
                                                                                    ' the method plays.
                                                                                    Case Is = v24_u

                                                                                        ' v31 is copied out of vMemo5_x before the i15 loop
                                                                                        ' overwrites it. It keys the first 15 scan.
                                                                                        v31 = vPozicIgrok31(i31, 0)
                                                                                        ' Columns 1 to 3 of the 31 row are three cells that
                                                                                        ' key the third 15 row. Column 4 (vMemo4_z4) must
                                                                                        ' differ from the shared pair.
                                                                                        v31x = vPozicIgrok31(i31, 1)
                                                                                        v31y = vPozicIgrok31(i31, 2)
                                                                                        v31z = vPozicIgrok31(i31, 3)
                                                                                        vMemo4_z4 = vPozicIgrok31(i31, 4)

                                                                                        ' Once the pair check above has passed, v24_z and
                                                                                        ' v24_t are the same two cells as v24x and v24y. In
                                                                                        ' practice this four-way test therefore turns away
                                                                                        ' just those two cells.
                                                                                        If (vMemo4_z4 <> v24x) And (vMemo4_z4 <> v24y) And (vMemo4_z4 <> v24_z) And (vMemo4_z4 <> v24_t) Then

                                                                                            '////хватаем переважение из 15
                                                                                            ' '15

                                                                                            For i15 = 0 To vNumPozicIgrok15 - 1
                                                                                                ' The three 15 scans all walk vPozicIgrok15 with
                                                                                                ' separate indexes. With 40 rows and every key
                                                                                                ' matching, one 31 row could lead to 40 × 40 × 40 =
                                                                                                ' 64,000 visits at the third 15 level.
                                                                                                vMemo5_x = vPozicIgrok15(i15, 0)

                                                                                                Select Case vMemo5_x
                                                                                                    Case Is = v31

                                                                                                        ' This is the first 15 row, keyed by v31 (which
                                                                                                        ' equals v24z). Column 3 is compared with earlier
                                                                                                        ' cells, and columns 1, 2, 6 and 7 must all pass the
                                                                                                        ' test.
                                                                                                        v15_0 = vPozicIgrok15(i15, 0)
                                                                                                        v15_1 = vPozicIgrok15(i15, 1)
                                                                                                        v15x = vPozicIgrok15(i15, 2)
                                                                                                        v15y = vPozicIgrok15(i15, 6)
                                                                                                        v15z = vPozicIgrok15(i15, 7)
                                                                                                        ' Besides being checked here, v15 is carried down as
                                                                                                        ' the value that v15b must differ from.
                                                                                                        v15 = vPozicIgrok15(i15, 3)

                                                                                                        ' v15 must not repeat the shared pair or vMemo4_z4,
                                                                                                        ' which keeps the pattern's cells distinct.
                                                                                                        If (v15 <> v24x) And (v15 <> v24y) And (v15 <> v24_z) And (v15 <> v24_t) And (v15 <> vMemo4_z4) _
                                                                                                        And (Not f2.fAdvantage_loss(v15x)) _
                                                                                                        And (Not f2.fAdvantage_loss(v15_1)) _
                                                                                                        And (Not f2.fAdvantage_loss(v15y)) _
                                                                                                        And (Not f2.fAdvantage_loss(v15z)) Then

                                                                                                            ' This scan restarts at row 0, so it can reach the
                                                                                                            ' i15 row itself if that row's key is vMemo4_x or
                                                                                                            ' vMemo4_y. Such a row then fails, because its
                                                                                                            ' column 3 equals v15.
                                                                                                            For i15b = 0 To vNumPozicIgrok15 - 1
                                                                                                                ' This is the second 15 row, keyed by vMemo4_x or
                                                                                                                ' vMemo4_y. Its column 3 must differ from the shared
                                                                                                                ' pair and from v15. Only columns 6 and 7 are tested
                                                                                                                ' here. Columns 1 and 2 feed the k7 step, where the
                                                                                                                ' unmatched one is tested through vMemo9_y.
                                                                                                                vMemo5_x = vPozicIgrok15(i15b, 0)

                                                                                                                Select Case vMemo5_x
                                                                                                                    Case Is = vMemo4_x, Is = vMemo4_y

                                                                                                                        v15b_0 = vPozicIgrok15(i15b, 0)
                                                                                                                        v15b_1 = vPozicIgrok15(i15b, 1)
                                                                                                                        v15b_x = vPozicIgrok15(i15b, 2)
                                                                                                                        v15b_y = vPozicIgrok15(i15b, 6)
                                                                                                                        v15b_z = vPozicIgrok15(i15b, 7)
                                                                                                                        ' v15b is column 3. It must be new here and is later
                                                                                                                        ' one of the values v15c must avoid.
                                                                                                                        v15b = vPozicIgrok15(i15b, 3)

                                                                                                                        ' v15b is compared with the shared pair and with
                                                                                                                        ' v15, but not with vMemo4_z4, so a v15b equal to
                                                                                                                        ' vMemo4_z4 still passes. Columns 6 and 7 are the
                                                                                                                        ' only ones tested.
                                                                                                                        If (v15b <> v24x) And (v15b <> v24y) And (v15b <> v24_z) And (v15b <> v24_t) And (v15b <> v15) _
                                                                                                                        And (Not f2.fAdvantage_loss(v15b_y)) _
                                                                                                                        And (Not f2.fAdvantage_loss(v15b_z)) Then
                                                                                                                            '//Хватаем 15 из 31

                                                                                                                            k6 = 0

                                                                                                                            ' The key that matched is dropped, and the other of
                                                                                                                            ' vMemo4_x and vMemo4_y goes to vMemo6_x. If both
                                                                                                                            ' hold the same cell, the vMemo4_x branch wins. For
                                                                                                                            ' example, vMemo4 = 10, 13 with key 13 gives
                                                                                                                            ' vMemo6_x = 10.
                                                                                                                            If k6 = 0 Then
                                                                                                                                ' In this case the row was keyed by vMemo4_x, so
                                                                                                                                ' vMemo4_y becomes vMemo6_x. vMemo4 = 10, 10 with
                                                                                                                                ' key 10 stops here and gives vMemo6_x = 10.
                                                                                                                                If vMemo5_x = vMemo4_x Then
                                                                                                                                    vMemo6_x = vMemo4_y
                                                                                                                                    k6 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If k6 = 0 Then
                                                                                                                                ' In this case the row was keyed by vMemo4_y, so
                                                                                                                                ' vMemo4_x is the cell carried on.
                                                                                                                                If vMemo5_x = vMemo4_y Then
                                                                                                                                    vMemo6_x = vMemo4_x
                                                                                                                                    k6 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' The Select Case guarantees that vMemo5_x matches
                                                                                                                            ' vMemo4_x or vMemo4_y, so k6 is always 1 here.
                                                                                                                            If k6 = 1 Then

                                                                                                                                ' vMemo6_x must pass before the third 15 scan
                                                                                                                                ' starts. A failure abandons only this i15b row, and
                                                                                                                                ' the scan goes on.
                                                                                                                                If Not f2.fAdvantage_loss(vMemo6_x) Then

                                                                                                                                    '//Подфункция3 -нападение 'другой пленник

                                                                                                                                    ' '15
                                                                                                                                    For i15c = 0 To vNumPozicIgrok15 - 1
                                                                                                                                        ' This is the third 15 row, keyed by one of the
                                                                                                                                        ' three 31 cells. Its column 3 must be new compared
                                                                                                                                        ' with the shared pair, vMemo4_z4 and v15b, and its
                                                                                                                                        ' columns 6 and 7 must pass.
                                                                                                                                        vMemo5_x = vPozicIgrok15(i15c, 0)

                                                                                                                                        ' The third 15 row may be keyed by any of v31x, v31y
                                                                                                                                        ' and v31z. All three are fixed for the current i31
                                                                                                                                        ' row.
                                                                                                                                        Select Case vMemo5_x
                                                                                                                                            Case Is = v31x, Is = v31y, Is = v31z

                                                                                                                                                v15c_0 = vPozicIgrok15(i15c, 0)
                                                                                                                                                ' v15c_1 and v15c_x, columns 1 and 2, are not tested
                                                                                                                                                ' here. They are held for the k9 match against
                                                                                                                                                ' vMemo5_y.
                                                                                                                                                v15c_1 = vPozicIgrok15(i15c, 1)
                                                                                                                                                v15c_x = vPozicIgrok15(i15c, 2)
                                                                                                                                                v15c_y = vPozicIgrok15(i15c, 6)
                                                                                                                                                v15c_z = vPozicIgrok15(i15c, 7)
                                                                                                                                                v15c = vPozicIgrok15(i15c, 3)

                                                                                                                                                ' v15 is not in this list, so a v15c equal to v15
                                                                                                                                                ' passes. The f2 calls for columns 6 and 7 both run
                                                                                                                                                ' on every qualifying row.
                                                                                                                                                If (v15c <> v24x) And (v15c <> v24y) And (v15c <> v24_z) And (v15c <> v24_t) And (v15c <> vMemo4_z4) And (v15c <> v15b) _
                                                                                                                                                    And (Not f2.fAdvantage_loss(v15c_y)) _
                                                                                                                                                    And (Not f2.fAdvantage_loss(v15c_z)) Then

                                                                                                                                                    ' k4 is cleared for each third 15 row that passes,
                                                                                                                                                    ' so vMemo7 always reflects this row's key.
                                                                                                                                                    k4 = 0

                                                                                                                                                    ' The matching 31 cell is dropped, and the remaining
                                                                                                                                                    ' two go to vMemo7_x and vMemo7_y. For example,
                                                                                                                                                    ' v31x, v31y, v31z = 20, 21, 22 with key 21 gives
                                                                                                                                                    ' vMemo7 = 20, 22.
                                                                                                                                                    If k4 = 0 Then
                                                                                                                                                        ' In this case the key was v31x. Cells 20, 21, 22
                                                                                                                                                        ' with key 20 give vMemo7 = 21, 22.
                                                                                                                                                        If vMemo5_x = v31x Then
                                                                                                                                                            vMemo7_x = v31y
                                                                                                                                                            vMemo7_y = v31z
                                                                                                                                                            k4 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    If k4 = 0 Then
                                                                                                                                                        ' In this case the key was v31y, and the first and
                                                                                                                                                        ' third 31 cells are kept.
                                                                                                                                                        If vMemo5_x = v31y Then
                                                                                                                                                            vMemo7_x = v31x
                                                                                                                                                            vMemo7_y = v31z
                                                                                                                                                            k4 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    If k4 = 0 Then
                                                                                                                                                        ' In this case the key was v31z. Cells 20, 21, 22
                                                                                                                                                        ' with key 22 give vMemo7 = 20, 21.
                                                                                                                                                        If vMemo5_x = v31z Then
                                                                                                                                                            vMemo7_x = v31x
                                                                                                                                                            vMemo7_y = v31y
                                                                                                                                                            k4 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    ' The Select Case ensures that the key is one of the
                                                                                                                                                    ' three 31 cells, so this guard always passes when
                                                                                                                                                    ' reached.
                                                                                                                                                    If k4 = 1 Then

                                                                                                                                                        '////Подфункция5-нап.
                                                                                                                                                        '' '//Подфункция4 - другой пленник
                                                                                                                                                        ' '12

                                                                                                                                                        For i12 = 0 To vNumPozicIgrok12 - 1
                                                                                                                                                            ' This is a 12 row keyed by either remaining 31
                                                                                                                                                            ' cell. Columns 4 and 5 must pass the test. Columns
                                                                                                                                                            ' 1 to 3 feed the k8 step.
                                                                                                                                                            vMemo5_x = vPozicIgrok12(i12, 0)

                                                                                                                                                            ' A 12 row qualifies when its column 0 equals either
                                                                                                                                                            ' leftover 31 cell.
                                                                                                                                                            Select Case vMemo5_x
                                                                                                                                                                Case Is = vMemo7_x, Is = vMemo7_y

                                                                                                                                                                    v12_0 = vPozicIgrok12(i12, 0)
                                                                                                                                                                    ' These three cells are kept only for the k8 search
                                                                                                                                                                    ' for vMemo24_z1. None of them is tested unless it
                                                                                                                                                                    ' ends up in vMemo10.
                                                                                                                                                                    v12_1 = vPozicIgrok12(i12, 1)
                                                                                                                                                                    v12x = vPozicIgrok12(i12, 2)
                                                                                                                                                                    v12y = vPozicIgrok12(i12, 3)
                                                                                                                                                                    v12z = vPozicIgrok12(i12, 4)
                                                                                                                                                                    v12 = vPozicIgrok12(i12, 5)

                                                                                                                                                                    ' A 12 row that fails here is passed over before k5
                                                                                                                                                                    ' to k9 are touched, and the next i12 row is tried.
                                                                                                                                                                    If (Not f2.fAdvantage_loss(v12z)) And (Not f2.fAdvantage_loss(v12)) Then

                                                                                                                                                                        ' k5 is cleared for each 12 row that passes its own
                                                                                                                                                                        ' test.
                                                                                                                                                                        k5 = 0

                                                                                                                                                                        ' The other of the two 31 cells goes to vMemo8_x,
                                                                                                                                                                        ' and that cell must pass the test as well.
                                                                                                                                                                        If k5 = 0 Then
                                                                                                                                                                            ' In this case the 12 row was keyed by vMemo7_x.
                                                                                                                                                                            ' vMemo7 = 20, 22 with key 20 gives vMemo8_x = 22.
                                                                                                                                                                            If vMemo5_x = vMemo7_x Then
                                                                                                                                                                                vMemo8_x = vMemo7_y
                                                                                                                                                                                k5 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If

                                                                                                                                                                        If k5 = 0 Then
                                                                                                                                                                            ' In this case the key was vMemo7_y, so vMemo7_x is
                                                                                                                                                                            ' the cell tested next.
                                                                                                                                                                            If vMemo5_x = vMemo7_y Then
                                                                                                                                                                                vMemo8_x = vMemo7_x
                                                                                                                                                                                k5 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If

                                                                                                                                                                        ' The Select Case ensures that the key is vMemo7_x
                                                                                                                                                                        ' or vMemo7_y, so k5 is always 1 here.
                                                                                                                                                                        If k5 = 1 Then

                                                                                                                                                                            ' vMemo8_x must pass before the k7 step. If it
                                                                                                                                                                            ' fails, only this 12 row is abandoned.
                                                                                                                                                                            If Not f2.fAdvantage_loss(vMemo8_x) Then

                                                                                                                                                                                ' k7, k8 and k9 are reset for every 12 row because
                                                                                                                                                                                ' vMemo9, vMemo10 and vMemo11 keep the values from
                                                                                                                                                                                ' the previous row. Only the flags tell whether
                                                                                                                                                                                ' those values were set for this row.
                                                                                                                                                                                k7 = 0

                                                                                                                                                                                ' Column 1 or 2 of the second 15 row must hold v24z
                                                                                                                                                                                ' or vMemo3_x, which are columns 0 and 1 of the
                                                                                                                                                                                ' first 24 row. Whichever of that pair was not found
                                                                                                                                                                                ' becomes vMemo9_x, and the 15 row's other column
                                                                                                                                                                                ' becomes vMemo9_y. The tests run in a fixed order:
                                                                                                                                                                                ' column 1 against v24z, column 1 against vMemo3_x,
                                                                                                                                                                                ' column 2 against v24z, then column 2 against
                                                                                                                                                                                ' vMemo3_x. The first hit wins. For example, v15b_1
                                                                                                                                                                                ' = 40, v15b_x = 41, v24z = 40 and vMemo3_x = 50
                                                                                                                                                                                ' give vMemo9 = 50, 41. With no hit, k7 stays 0 and
                                                                                                                                                                                ' this 12 row yields nothing.
                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    ' In this case column 1 is v24z. v15b_1 = 40, v15b_x
                                                                                                                                                                                    ' = 50, v24z = 40 and vMemo3_x = 50 stop here with
                                                                                                                                                                                    ' vMemo9 = 50, 50, so the same cell is tested twice.
                                                                                                                                                                                    If v15b_1 = v24z Then
                                                                                                                                                                                        vMemo9_x = vMemo3_x
                                                                                                                                                                                        vMemo9_y = v15b_x
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    ' In this case column 1 is vMemo3_x. v15b_1 = 50,
                                                                                                                                                                                    ' v15b_x = 41, v24z = 40 and vMemo3_x = 50 give
                                                                                                                                                                                    ' vMemo9 = 40, 41.
                                                                                                                                                                                    If v15b_1 = vMemo3_x Then
                                                                                                                                                                                        vMemo9_x = v24z
                                                                                                                                                                                        vMemo9_y = v15b_x
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    ' In this case column 2 is v24z. v15b_1 = 33, v15b_x
                                                                                                                                                                                    ' = 40, v24z = 40 and vMemo3_x = 50 miss both column
                                                                                                                                                                                    ' 1 tests and give vMemo9 = 50, 33.
                                                                                                                                                                                    If v15b_x = v24z Then
                                                                                                                                                                                        vMemo9_x = vMemo3_x
                                                                                                                                                                                        vMemo9_y = v15b_1
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    ' In this case column 2 is vMemo3_x. v15b_1 = 33 and
                                                                                                                                                                                    ' v15b_x = 50 with vMemo3_x = 50 give vMemo9 = 40,
                                                                                                                                                                                    ' 33 when v24z is 40.
                                                                                                                                                                                    If v15b_x = vMemo3_x Then
                                                                                                                                                                                        vMemo9_x = v24z
                                                                                                                                                                                        vMemo9_y = v15b_1
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                ' Whether k7 reaches 1 depends only on the i15b row
                                                                                                                                                                                ' and the first 24 row. When it stays 0, every 12
                                                                                                                                                                                ' row under that i15b row fails here in the same
                                                                                                                                                                                ' way.
                                                                                                                                                                                If k7 = 1 Then

                                                                                                                                                                                    ' Both k7 cells must pass. Since k7 ignores the 12
                                                                                                                                                                                    ' row, this test gives the same result for every 12
                                                                                                                                                                                    ' row under one i15b row.
                                                                                                                                                                                    If (Not f2.fAdvantage_loss(vMemo9_x)) And (Not f2.fAdvantage_loss(vMemo9_y)) Then

                                                                                                                                                                                        ' k8 is cleared for each 12 row that reaches this
                                                                                                                                                                                        ' point.
                                                                                                                                                                                        k8 = 0

                                                                                                                                                                                        ' One of columns 1, 2 or 3 of the 12 row must be
                                                                                                                                                                                        ' vMemo24_z1, and the other two become vMemo10_x and
                                                                                                                                                                                        ' vMemo10_y in column order. For example, v12_1,
                                                                                                                                                                                        ' v12x, v12y = 60, 61, 62 with vMemo24_z1 = 61 give
                                                                                                                                                                                        ' vMemo10 = 60, 62.
                                                                                                                                                                                        If k8 = 0 Then
                                                                                                                                                                                            ' In this case vMemo24_z1 is in column 1. v12_1,
                                                                                                                                                                                            ' v12x, v12y = 60, 61, 62 with vMemo24_z1 = 60 give
                                                                                                                                                                                            ' vMemo10 = 61, 62.
                                                                                                                                                                                            If v12_1 = vMemo24_z1 Then
                                                                                                                                                                                                vMemo10_x = v12x
                                                                                                                                                                                                vMemo10_y = v12y
                                                                                                                                                                                                k8 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        If k8 = 0 Then
                                                                                                                                                                                            ' In this case vMemo24_z1 is in column 2, and
                                                                                                                                                                                            ' columns 1 and 3 are kept.
                                                                                                                                                                                            If v12x = vMemo24_z1 Then
                                                                                                                                                                                                vMemo10_x = v12_1
                                                                                                                                                                                                vMemo10_y = v12y
                                                                                                                                                                                                k8 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        If k8 = 0 Then
                                                                                                                                                                                            ' In this case vMemo24_z1 is in column 3. Cells 60,
                                                                                                                                                                                            ' 61, 62 with vMemo24_z1 = 62 give vMemo10 = 60, 61.
                                                                                                                                                                                            If v12y = vMemo24_z1 Then
                                                                                                                                                                                                vMemo10_x = v12_1
                                                                                                                                                                                                vMemo10_y = v12x
                                                                                                                                                                                                k8 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        ' If none of columns 1 to 3 is vMemo24_z1, k8 stays
                                                                                                                                                                                        ' 0 and this 12 row produces nothing.
                                                                                                                                                                                        If k8 = 1 Then

                                                                                                                                                                                            ' Both remaining 12 cells must pass before the last
                                                                                                                                                                                            ' match against the 20 row.
                                                                                                                                                                                            If (Not f2.fAdvantage_loss(vMemo10_x)) And (Not f2.fAdvantage_loss(vMemo10_y)) Then

                                                                                                                                                                                                ' k9 is cleared for each 12 row that gets this far.
                                                                                                                                                                                                k9 = 0

                                                                                                                                                                                                ' Column 1 or 2 of the third 15 row must be
                                                                                                                                                                                                ' vMemo5_y, column 1 of the 20 row taken at the
                                                                                                                                                                                                ' start. The other column becomes vMemo11_x, and
                                                                                                                                                                                                ' column 1 is tried first.
                                                                                                                                                                                                If k9 = 0 Then
                                                                                                                                                                                                    ' In this case column 1 of the third 15 row is
                                                                                                                                                                                                    ' vMemo5_y, so column 2 becomes vMemo11_x. If both
                                                                                                                                                                                                    ' columns equal vMemo5_y, this branch still wins.
                                                                                                                                                                                                    If v15c_1 = vMemo5_y Then
                                                                                                                                                                                                        vMemo11_x = v15c_x
                                                                                                                                                                                                        k9 = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                If k9 = 0 Then
                                                                                                                                                                                                    ' In this case only column 2 matches vMemo5_y, so
                                                                                                                                                                                                    ' column 1 becomes vMemo11_x.
                                                                                                                                                                                                    If v15c_x = vMemo5_y Then
                                                                                                                                                                                                        vMemo11_x = v15c_1
                                                                                                                                                                                                        k9 = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                ' With no match, k9 stays 0 and the scan moves to
                                                                                                                                                                                                ' the next 12 row.
                                                                                                                                                                                                If k9 = 1 Then

                                                                                                                                                                                                    ' Only when vMemo11_x passes is the acceptance test
                                                                                                                                                                                                    ' reached. That test uses And and Or without
                                                                                                                                                                                                    ' short-circuiting, so f2.fCourseIsResolved_2 and
                                                                                                                                                                                                    ' f2.fCheck_DangerousCagesAtDagger are both called
                                                                                                                                                                                                    ' for v24z whatever Igrok holds.
                                                                                                                                                                                                    If Not f2.fAdvantage_loss(vMemo11_x) Then
                                                                                                                                                                                                        '24
                                                                                                                                                                                                        '12
                                                                                                                                                                                                        '12

                                                                                                                                                                                                        If (f2.fCourseIsResolved_2(v24z, n) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(v24z)) Or (Igrok = "0"))) Then
                                                                                                                                                                                                            ' v24z is recorded only if f2.fCourseIsResolved_2
                                                                                                                                                                                                            ' accepts it for side n. When Igrok is "+",
                                                                                                                                                                                                            ' f2.fCheck_DangerousCagesAtDagger must also not
                                                                                                                                                                                                            ' flag it. When Igrok is "0", the danger test is not
                                                                                                                                                                                                            ' applied. With any other Igrok value nothing is
                                                                                                                                                                                                            ' recorded. Failing this test does not end the
                                                                                                                                                                                                            ' search: the loops go on to the next candidate.
                                                                                                                                                                                                            vPozicIgrok = v24z
                                                                                                                                                                                                            ' vPozicIgrok and vFlag3 are written together, right
                                                                                                                                                                                                            ' before Return, and only on this path. No other
                                                                                                                                                                                                            ' assignment in the n = 2 block touches them.
                                                                                                                                                                                                            vFlag3 = 1

                                                                                                                                                                                                            ' Return leaves every loop at once, so the first
                                                                                                                                                                                                            ' accepted chain is the one kept and later rows are
                                                                                                                                                                                                            ' never examined.
                                                                                                                                                                                                            Return
                                                                                                                                                                                                        End If

                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If 'k9 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If 'k8 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If 'k7 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If 'k5 = 1
                                                                                                                                                                    End If ' (f2.fAdvantage_loss(v12z)) And (f2.fAdvantage_loss(v12))

                                                                                                                                                            End Select
                                                                                                                                                        Next i12
                                                                                                                                                    End If 'k4 = 1
                                                                                                                                                End If

                                                                                                                                        End Select
                                                                                                                                    Next i15c
                                                                                                                                End If
                                                                                                                            End If 'k6 = 1
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            Next i15b
                                                                                                        End If

                                                                                                End Select
                                                                                            Next i15
                                                                                        End If

                                                                                End Select
                                                                            Next i31
                                                                        End If

                                                                    End If ' (vMemo30_x = vMemo3_y) And (vMemo31_x = vMemo3_z)
                                                            End Select
                                                        Next i24b

                                                    End If 'k2 = 1

                                                End If 'If (f2.fAdvantage_loss(vMemo3_y)) And (f2.fAdvantage_loss(vMemo3_z))
                                        End Select
                                    Next i24

                                End If 'k3 = 1
                            End If 'If (f2.fAdvantage_loss(vMemo23_x)) And (f2.fAdvantage_loss(vMemo25_x)) Then

                        ' A 13 row that does not contain the 20 cell is passed over.
                        Case Else
                    End Select



                Next j

            Next i
        End If 'n = 2 Then 

        ' The n = 1 block repeats the n = 2 chain over the vPozicProtivnik tables and rejects
        ' cells with f2.fAdvantage_prize_4Z. At the end it also requires
        ' fCourseIsResolved_2(v24z, 2). The chosen cell still goes to vPozicIgrok.
        If n = 1 Then 't
            '//1прайс-берем  e6 e7
            '//2прайс-берем f7 f6

            For i = 0 To vNumPozicProtivnik20 - 1
                ' The 20 row uses the same columns as in the n = 2 block: column 0 keys the 13
                ' row, and column 1 (vMemo5_y) is checked at the k9 step.
                vMemo5_xx = vPozicProtivnik20(i, 0)
                ' A zero or negative vNumPozicProtivnik20 makes this loop run zero times, and then
                ' nothing in the n = 1 block runs.
                vMemo5_y = vPozicProtivnik20(i, 1)
                vMemo5_z = vPozicProtivnik20(i, 3)
                vMemo51_y = vPozicProtivnik20(i, 4)
                vMemo51_z = vPozicProtivnik20(i, 5)


                '//'//Подфункция2 - хватаем пленника-1 из 20

                '// 13
                For j = 0 To vNumPozicProtivnik13 - 1
                    ' The 13 row layout is the same as for n = 2: columns 0, 3, 4 and 5 are
                    ' the four cells, and columns 8 and 9 are tested.
                    v13_x = vPozicProtivnik13(j, 0)
                    ' The 13 columns load exactly as in the n = 2 block. Because only one of the
                    ' two blocks runs per call, reusing the same locals here does not clash.
                    v13x = vPozicProtivnik13(j, 3)
                    v13y = vPozicProtivnik13(j, 4)
                    v13z = vPozicProtivnik13(j, 5)


                    ' vMemo5_xx keeps the 20 key across all j rows, because the nested Protivnik
                    ' scans write only vMemo5_x.
                    Select Case vMemo5_xx
                        Case Is = v13_x, Is = v13x, Is = v13y, Is = v13z

                            vMemo1_x = vPozicProtivnik13(j, 0)
                            vMemo1_y = vPozicProtivnik13(j, 3)
                            vMemo1_z = vPozicProtivnik13(j, 4)
                            vMemo51_x = vPozicProtivnik13(j, 5)
                            vMemo23_x = vPozicProtivnik13(j, 8)
                            ' vMemo23_x and vMemo25_x are the 13 cells passed to
                            ' f2.fAdvantage_prize_4Z. Both calls run even if the first already
                            ' rejects.
                            vMemo25_x = vPozicProtivnik13(j, 9)


                            ' The 13 row is dropped when either of its columns 8 or 9 is
                            ' rejected by f2.fAdvantage_prize_4Z.
                            If (Not f2.fAdvantage_prize_4Z(vMemo23_x)) And (Not f2.fAdvantage_prize_4Z(vMemo25_x)) Then
                                '20
                                '13
                                '24
                                '31
                                '15
                                '15
                                '12
                                '12

                                k3 = 0

                                ' The same four-way selection applies here: the 13 cell equal
                                ' to vMemo5_xx is removed, the other three go to vMemo2 in
                                ' column order, and the earlier column wins on a tie.
                                If k3 = 0 Then
                                    ' In this case the key is in column 0, and columns 3, 4 and 5
                                    ' become vMemo2.
                                    If vMemo5_xx = v13_x Then
                                        vMemo2_x = v13x
                                        vMemo2_y = v13y
                                        vMemo2_z = v13z
                                        k3 = 1
                                    End If
                                End If

                                If k3 = 0 Then
                                    ' In this case the key is in column 3. Cells 30, 31, 32, 33
                                    ' with key 31 give vMemo2 = 30, 32, 33.
                                    If vMemo5_xx = v13x Then
                                        vMemo2_x = v13_x
                                        vMemo2_y = v13y
                                        vMemo2_z = v13z
                                        k3 = 1
                                    End If
                                End If

                                If k3 = 0 Then
                                    ' In this case the key is in column 4, and vMemo2 gets columns
                                    ' 0, 3 and 5.
                                    If vMemo5_xx = v13y Then
                                        vMemo2_x = v13_x
                                        vMemo2_y = v13x
                                        vMemo2_z = v13z
                                        k3 = 1
                                    End If
                                End If

                                If k3 = 0 Then
                                    ' In this case the key is in column 5, and vMemo2 gets columns
                                    ' 0, 3 and 4.
                                    If vMemo5_xx = v13z Then
                                        vMemo2_x = v13_x
                                        vMemo2_y = v13x
                                        vMemo2_z = v13y
                                        k3 = 1
                                    End If
                                End If

                                ' The Select Case guarantees one of the four blocks matched, so
                                ' the i24 scan always starts for a 13 row that passed its test.
                                If k3 = 1 Then

                                    '//Подфункция3 - хватаем пленников-1 из 24///

                                    ' '24

                                    For i24 = 0 To vNumPozicProtivnik24 - 1
                                        ' vMemo5_x is again the shared key for every nested
                                        ' scan. Each selection block has to read it before any
                                        ' inner loop overwrites it.
                                        vMemo5_x = vPozicProtivnik24(i24, 0)

                                        ' A Protivnik 24 row qualifies when its key equals any
                                        ' vMemo2 cell.
                                        Select Case vMemo5_x
                                            Case Is = vMemo2_x, Is = vMemo2_y, Is = vMemo2_z

                                                ' The 24 row layout matches the n = 2 block: column
                                                ' 0 is the cell to play, column 1 is used at k7,
                                                ' columns 2 and 3 form the shared pair, and columns
                                                ' 4 and 5 are tested and must not reappear in the
                                                ' second row.
                                                vMemo3_x = vPozicProtivnik24(i24, 1)
                                                vMemo3_y = vPozicProtivnik24(i24, 4)
                                                vMemo3_z = vPozicProtivnik24(i24, 5)
                                                v24x = vPozicProtivnik24(i24, 2)
                                                v24y = vPozicProtivnik24(i24, 3)
                                                ' v24z is copied out of vMemo5_x here. It is the
                                                ' cell written to vPozicIgrok if this chain is
                                                ' accepted.
                                                v24z = vPozicProtivnik24(i24, 0)

                                                ' A first 24 row failing f2.fAdvantage_prize_4Z on
                                                ' columns 4 or 5 skips its second 24 scan and
                                                ' everything under it.
                                                If (Not f2.fAdvantage_prize_4Z(vMemo3_y)) And (Not f2.fAdvantage_prize_4Z(vMemo3_z)) Then

                                                    ' k2 is reset per qualifying i24 row, so vMemo4
                                                    ' always comes from this row's key.
                                                    k2 = 0

                                                    ' The 13 cell used as the 24 key is removed, and the
                                                    ' other two go to vMemo4_x and vMemo4_y in order.
                                                    If k2 = 0 Then
                                                        ' In this case the key was vMemo2_x. vMemo2 = 30,
                                                        ' 32, 33 with key 30 gives vMemo4 = 32, 33.
                                                        If vMemo5_x = vMemo2_x Then
                                                            vMemo4_x = vMemo2_y
                                                            vMemo4_y = vMemo2_z
                                                            k2 = 1
                                                        End If
                                                    End If

                                                    If k2 = 0 Then
                                                        ' In this case the key was vMemo2_y, so vMemo2_x and
                                                        ' vMemo2_z move on.
                                                        If vMemo5_x = vMemo2_y Then
                                                            vMemo4_x = vMemo2_x
                                                            vMemo4_y = vMemo2_z
                                                            k2 = 1
                                                        End If
                                                    End If

                                                    If k2 = 0 Then
                                                        ' In this case the key was vMemo2_z. vMemo2 = 30,
                                                        ' 32, 33 with key 33 gives vMemo4 = 30, 32.
                                                        If vMemo5_x = vMemo2_z Then
                                                            vMemo4_x = vMemo2_x
                                                            vMemo4_y = vMemo2_y
                                                            k2 = 1
                                                        End If
                                                    End If

                                                    ' As in the n = 2 block, k2 is always 1 here,
                                                    ' because the Select Case already matched one vMemo2
                                                    ' cell.
                                                    If k2 = 1 Then

                                                        '//Подфункция4 - хватаем пленников-1 из 24

                                                        For i24b = 0 To vNumPozicProtivnik24 - 1
                                                            ' This second 24 scan also reaches row i24 itself,
                                                            ' which carries the same key.
                                                            vMemo5_x = vPozicProtivnik24(i24b, 0)

                                                            ' Only rows whose key equals v24z reach the pair
                                                            ' checks, and several of them may each start a 31
                                                            ' scan.
                                                            Select Case vMemo5_x
                                                                Case Is = v24z
                                                                    vMemo24_z1 = vPozicProtivnik24(i24b, 1)
                                                                    ' vMemo30_x and vMemo31_x are columns 4 and 5 of the
                                                                    ' second row. And binds before Or in the skip test
                                                                    ' below, so either order of the first row's pair is
                                                                    ' caught.
                                                                    vMemo30_x = vPozicProtivnik24(i24b, 4)
                                                                    vMemo31_x = vPozicProtivnik24(i24b, 5)
                                                                    ' v24_z and v24_t must repeat v24x and v24y in some
                                                                    ' order. After that test they are the same two
                                                                    ' cells.
                                                                    v24_z = vPozicProtivnik24(i24b, 2)
                                                                    v24_t = vPozicProtivnik24(i24b, 3)
                                                                    v24_u = vPozicProtivnik24(i24b, 0)


                                                                    ' The empty Then branch skips any row whose columns
                                                                    ' 4 and 5 equal the first row's pair in either
                                                                    ' order, including row i24 itself.
                                                                    If (vMemo30_x = vMemo3_y) And (vMemo31_x = vMemo3_z) Or (vMemo30_x = vMemo3_z) And (vMemo31_x = vMemo3_y) Then

                                                                    Else

                                                                        ' The second row must hold the first row's column 2
                                                                        ' and 3 cells in one of the two orders.
                                                                        If ((v24_z = v24x) And (v24_t = v24y) _
                                                                        Or (v24_z = v24y) And (v24_t = v24x)) _
                                                                        And (Not f2.fAdvantage_prize_4Z(vMemo30_x)) _
                                                                        And (Not f2.fAdvantage_prize_4Z(vMemo31_x)) Then

                                                                            '31
                                                                            '//Хватаем 15 из 31

                                                                            For i31 = 0 To vNumPozicProtivnik31 - 1
                                                                                ' The 31 key is compared with v24_u, which equals
                                                                                ' v24z.
                                                                                vMemo5_x = vPozicProtivnik31(i31, 0)

                                                                                Select Case vMemo5_x
                                                                                    ' v24_u equals v24z here as well, so the 31 row and
                                                                                    ' the first 15 row are keyed by the cell to be
                                                                                    ' played.
                                                                                    Case Is = v24_u

                                                                                        ' v31 is saved before the i15 loop reuses vMemo5_x,
                                                                                        ' and it keys the first 15 row.
                                                                                        v31 = vPozicProtivnik31(i31, 0)
                                                                                        v31x = vPozicProtivnik31(i31, 1)
                                                                                        v31y = vPozicProtivnik31(i31, 2)
                                                                                        v31z = vPozicProtivnik31(i31, 3)
                                                                                        ' vMemo4_z4 is column 4 of the 31 row. It must not
                                                                                        ' be either shared cell, and it is carried down to
                                                                                        ' the v15 and v15c checks.
                                                                                        vMemo4_z4 = vPozicProtivnik31(i31, 4)

                                                                                        ' A 31 row whose column 4 repeats v24x or v24y is
                                                                                        ' passed over without scanning any 15 row.
                                                                                        If (vMemo4_z4 <> v24x) And (vMemo4_z4 <> v24y) And (vMemo4_z4 <> v24_z) And (vMemo4_z4 <> v24_t) Then

                                                                                            '////хватаем переважение из 15
                                                                                            ' '15

                                                                                            For i15 = 0 To vNumPozicProtivnik15 - 1
                                                                                                ' This is the first of three nested scans over
                                                                                                ' vPozicProtivnik15, each starting again at row 0.
                                                                                                vMemo5_x = vPozicProtivnik15(i15, 0)

                                                                                                Select Case vMemo5_x
                                                                                                    Case Is = v31

                                                                                                        ' The first 15 row's column 3 must be new, and its
                                                                                                        ' columns 1, 2, 6 and 7 must pass
                                                                                                        ' f2.fAdvantage_prize_4Z.
                                                                                                        v15_0 = vPozicProtivnik15(i15, 0)
                                                                                                        v15_1 = vPozicProtivnik15(i15, 1)
                                                                                                        v15x = vPozicProtivnik15(i15, 2)
                                                                                                        v15y = vPozicProtivnik15(i15, 6)
                                                                                                        v15z = vPozicProtivnik15(i15, 7)
                                                                                                        ' v15 is column 3. It must be new against the shared
                                                                                                        ' pair and vMemo4_z4, and v15b is later checked
                                                                                                        ' against it.
                                                                                                        v15 = vPozicProtivnik15(i15, 3)

                                                                                                        ' All four tested cells, columns 1, 2, 6 and 7, are
                                                                                                        ' passed to f2.fAdvantage_prize_4Z on every
                                                                                                        ' qualifying row, since And evaluates every operand.
                                                                                                        If (v15 <> v24x) And (v15 <> v24y) And (v15 <> v24_z) And (v15 <> v24_t) And (v15 <> vMemo4_z4) _
                                                                                                        And (Not f2.fAdvantage_prize_4Z(v15x)) _
                                                                                                        And (Not f2.fAdvantage_prize_4Z(v15_1)) _
                                                                                                        And (Not f2.fAdvantage_prize_4Z(v15y)) _
                                                                                                        And (Not f2.fAdvantage_prize_4Z(v15z)) Then

                                                                                                            ' The bound vNumPozicProtivnik15 - 1 is evaluated
                                                                                                            ' once when each i15b loop starts.
                                                                                                            For i15b = 0 To vNumPozicProtivnik15 - 1
                                                                                                                vMemo5_x = vPozicProtivnik15(i15b, 0)

                                                                                                                ' The second 15 row is keyed by either 13 cell left
                                                                                                                ' in vMemo4.
                                                                                                                Select Case vMemo5_x
                                                                                                                    Case Is = vMemo4_x, Is = vMemo4_y

                                                                                                                        ' The second 15 row is keyed by vMemo4_x or
                                                                                                                        ' vMemo4_y. Its columns 1 and 2 are used at k7.
                                                                                                                        v15b_0 = vPozicProtivnik15(i15b, 0)
                                                                                                                        v15b_1 = vPozicProtivnik15(i15b, 1)
                                                                                                                        v15b_x = vPozicProtivnik15(i15b, 2)
                                                                                                                        v15b_y = vPozicProtivnik15(i15b, 6)
                                                                                                                        v15b_z = vPozicProtivnik15(i15b, 7)
                                                                                                                        ' v15b is column 3 of the second 15 row. It must
                                                                                                                        ' avoid the shared pair and v15, and it is later a
                                                                                                                        ' value v15c must avoid.
                                                                                                                        v15b = vPozicProtivnik15(i15b, 3)

                                                                                                                        ' Only columns 6 and 7 are tested here. Columns 1
                                                                                                                        ' and 2 wait for the k7 match.
                                                                                                                        If (v15b <> v24x) And (v15b <> v24y) And (v15b <> v24_z) And (v15b <> v24_t) And (v15b <> v15) _
                                                                                                                        And (Not f2.fAdvantage_prize_4Z(v15b_y)) _
                                                                                                                        And (Not f2.fAdvantage_prize_4Z(v15b_z)) Then
                                                                                                                            '//Хватаем 15 из 31

                                                                                                                            k6 = 0

                                                                                                                            ' The unmatched one of vMemo4_x and vMemo4_y goes to
                                                                                                                            ' vMemo6_x, with the vMemo4_x branch winning a tie.
                                                                                                                            If k6 = 0 Then
                                                                                                                                ' In this case the key was vMemo4_x. vMemo4 = 32, 33
                                                                                                                                ' with key 32 gives vMemo6_x = 33.
                                                                                                                                If vMemo5_x = vMemo4_x Then
                                                                                                                                    vMemo6_x = vMemo4_y
                                                                                                                                    k6 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If k6 = 0 Then
                                                                                                                                ' In this case the key was vMemo4_y, so vMemo4_x is
                                                                                                                                ' the cell carried on.
                                                                                                                                If vMemo5_x = vMemo4_y Then
                                                                                                                                    vMemo6_x = vMemo4_x
                                                                                                                                    k6 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' k6 is always 1 here, because the Select Case
                                                                                                                            ' guarantees a match with vMemo4_x or vMemo4_y.
                                                                                                                            If k6 = 1 Then

                                                                                                                                ' The last unused 13 cell must pass before the third
                                                                                                                                ' 15 scan. A failure moves on to the next i15b row.
                                                                                                                                If Not f2.fAdvantage_prize_4Z(vMemo6_x) Then

                                                                                                                                    '//Подфункция3 -нападение 'другой пленник

                                                                                                                                    ' '15
                                                                                                                                    For i15c = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                        ' Each third-level row's key is loaded into
                                                                                                                                        ' vMemo5_x, and the k4 blocks read it before the i12
                                                                                                                                        ' loop replaces it.
                                                                                                                                        vMemo5_x = vPozicProtivnik15(i15c, 0)

                                                                                                                                        ' Any of the three 31 cells may key the third 15
                                                                                                                                        ' row.
                                                                                                                                        Select Case vMemo5_x
                                                                                                                                            Case Is = v31x, Is = v31y, Is = v31z

                                                                                                                                                ' The third 15 row is keyed by a 31 cell, and its
                                                                                                                                                ' column 3 must differ from the shared pair,
                                                                                                                                                ' vMemo4_z4 and v15b.
                                                                                                                                                v15c_0 = vPozicProtivnik15(i15c, 0)
                                                                                                                                                v15c_1 = vPozicProtivnik15(i15c, 1)
                                                                                                                                                v15c_x = vPozicProtivnik15(i15c, 2)
                                                                                                                                                v15c_y = vPozicProtivnik15(i15c, 6)
                                                                                                                                                v15c_z = vPozicProtivnik15(i15c, 7)
                                                                                                                                                ' v15c is column 3. It must differ from the shared
                                                                                                                                                ' pair, vMemo4_z4 and v15b, but is not compared with
                                                                                                                                                ' v15.
                                                                                                                                                v15c = vPozicProtivnik15(i15c, 3)

                                                                                                                                                ' Columns 6 and 7 of the third 15 row are the only
                                                                                                                                                ' ones tested. Columns 1 and 2 are matched against
                                                                                                                                                ' vMemo5_y at k9.
                                                                                                                                                If (v15c <> v24x) And (v15c <> v24y) And (v15c <> v24_z) And (v15c <> v24_t) And (v15c <> vMemo4_z4) And (v15c <> v15b) _
                                                                                                                                                    And (Not f2.fAdvantage_prize_4Z(v15c_y)) _
                                                                                                                                                    And (Not f2.fAdvantage_prize_4Z(v15c_z)) Then

                                                                                                                                                    ' k4 is reset for each third 15 row that passes.
                                                                                                                                                    k4 = 0

                                                                                                                                                    ' The remaining two 31 cells go to vMemo7_x and
                                                                                                                                                    ' vMemo7_y in column order.
                                                                                                                                                    If k4 = 0 Then
                                                                                                                                                        ' In this case the key was v31x. Cells 50, 51, 52
                                                                                                                                                        ' with key 50 give vMemo7 = 51, 52.
                                                                                                                                                        If vMemo5_x = v31x Then
                                                                                                                                                            vMemo7_x = v31y
                                                                                                                                                            vMemo7_y = v31z
                                                                                                                                                            k4 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    If k4 = 0 Then
                                                                                                                                                        ' In this case the key was v31y, and v31x and v31z
                                                                                                                                                        ' are kept in that order.
                                                                                                                                                        If vMemo5_x = v31y Then
                                                                                                                                                            vMemo7_x = v31x
                                                                                                                                                            vMemo7_y = v31z
                                                                                                                                                            k4 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    If k4 = 0 Then
                                                                                                                                                        ' In this case the key was v31z, so vMemo7 = v31x,
                                                                                                                                                        ' v31y.
                                                                                                                                                        If vMemo5_x = v31z Then
                                                                                                                                                            vMemo7_x = v31x
                                                                                                                                                            vMemo7_y = v31y
                                                                                                                                                            k4 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    ' The Select Case ensures that one of the three k4
                                                                                                                                                    ' blocks matched, so this guard always passes.
                                                                                                                                                    If k4 = 1 Then

                                                                                                                                                        '////Подфункция5-нап.
                                                                                                                                                        '' '//Подфункция4 - другой пленник
                                                                                                                                                        ' '12

                                                                                                                                                        For i12 = 0 To vNumPozicProtivnik12 - 1
                                                                                                                                                            ' Each 12 row's key is loaded into vMemo5_x. The k5
                                                                                                                                                            ' blocks read it directly, since no loop runs below
                                                                                                                                                            ' this one.
                                                                                                                                                            vMemo5_x = vPozicProtivnik12(i12, 0)

                                                                                                                                                            ' A 12 row is keyed by either leftover 31 cell.
                                                                                                                                                            Select Case vMemo5_x
                                                                                                                                                                Case Is = vMemo7_x, Is = vMemo7_y

                                                                                                                                                                    ' The 12 row's columns 4 and 5 must pass the test.
                                                                                                                                                                    ' Its columns 1 to 3 are used at k8.
                                                                                                                                                                    v12_0 = vPozicProtivnik12(i12, 0)
                                                                                                                                                                    v12_1 = vPozicProtivnik12(i12, 1)
                                                                                                                                                                    v12x = vPozicProtivnik12(i12, 2)
                                                                                                                                                                    v12y = vPozicProtivnik12(i12, 3)
                                                                                                                                                                    v12z = vPozicProtivnik12(i12, 4)
                                                                                                                                                                    v12 = vPozicProtivnik12(i12, 5)

                                                                                                                                                                    ' Columns 4 and 5 of the 12 row must pass
                                                                                                                                                                    ' f2.fAdvantage_prize_4Z. Otherwise the next 12 row
                                                                                                                                                                    ' is tried.
                                                                                                                                                                    If (Not f2.fAdvantage_prize_4Z(v12z)) And (Not f2.fAdvantage_prize_4Z(v12)) Then

                                                                                                                                                                        ' k5 is reset for every 12 row that passes its own
                                                                                                                                                                        ' test.
                                                                                                                                                                        k5 = 0

                                                                                                                                                                        ' The other of the two 31 cells goes to vMemo8_x.
                                                                                                                                                                        If k5 = 0 Then
                                                                                                                                                                            ' In this case the key was vMemo7_x. vMemo7 = 51, 52
                                                                                                                                                                            ' with key 51 gives vMemo8_x = 52.
                                                                                                                                                                            If vMemo5_x = vMemo7_x Then
                                                                                                                                                                                vMemo8_x = vMemo7_y
                                                                                                                                                                                k5 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If

                                                                                                                                                                        If k5 = 0 Then
                                                                                                                                                                            ' In this case the key was vMemo7_y, so vMemo7_x is
                                                                                                                                                                            ' tested next.
                                                                                                                                                                            If vMemo5_x = vMemo7_y Then
                                                                                                                                                                                vMemo8_x = vMemo7_x
                                                                                                                                                                                k5 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If

                                                                                                                                                                        ' The Select Case guarantees a match, so k5 is
                                                                                                                                                                        ' always 1 here.
                                                                                                                                                                        If k5 = 1 Then

                                                                                                                                                                            ' The 31 cell that keyed nothing must pass before
                                                                                                                                                                            ' the k7 match.
                                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(vMemo8_x) Then

                                                                                                                                                                                ' This is the same ordered match of v15b_1 and
                                                                                                                                                                                ' v15b_x against v24z and vMemo3_x as in the n = 2
                                                                                                                                                                                ' block, with the first hit winning.
                                                                                                                                                                                k7 = 0

                                                                                                                                                                                ' In this case column 1 is v24z, so vMemo3_x and
                                                                                                                                                                                ' column 2 become vMemo9. If v24z equals vMemo3_x,
                                                                                                                                                                                ' this case wins and vMemo9_x is that shared value.
                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    If v15b_1 = v24z Then
                                                                                                                                                                                        vMemo9_x = vMemo3_x
                                                                                                                                                                                        vMemo9_y = v15b_x
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                ' In this case column 1 is vMemo3_x. v15b_1 = 70,
                                                                                                                                                                                ' v15b_x = 71, vMemo3_x = 70 and v24z = 80 give
                                                                                                                                                                                ' vMemo9 = 80, 71.
                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    If v15b_1 = vMemo3_x Then
                                                                                                                                                                                        vMemo9_x = v24z
                                                                                                                                                                                        vMemo9_y = v15b_x
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                ' In this case column 2 is v24z, and column 1
                                                                                                                                                                                ' becomes vMemo9_y.
                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    If v15b_x = v24z Then
                                                                                                                                                                                        vMemo9_x = vMemo3_x
                                                                                                                                                                                        vMemo9_y = v15b_1
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                ' In this case column 2 is vMemo3_x. v15b_1 = 71,
                                                                                                                                                                                ' v15b_x = 70, vMemo3_x = 70 and v24z = 80 give
                                                                                                                                                                                ' vMemo9 = 80, 71.
                                                                                                                                                                                If k7 = 0 Then
                                                                                                                                                                                    If v15b_x = vMemo3_x Then
                                                                                                                                                                                        vMemo9_x = v24z
                                                                                                                                                                                        vMemo9_y = v15b_1
                                                                                                                                                                                        k7 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                ' If neither column of the second 15 row matches
                                                                                                                                                                                ' v24z or vMemo3_x, this 12 row stops here, and so
                                                                                                                                                                                ' does every other 12 row under the same i15b row.
                                                                                                                                                                                If k7 = 1 Then

                                                                                                                                                                                    ' Both k7 cells go to f2.fAdvantage_prize_4Z, and
                                                                                                                                                                                    ' both calls always run.
                                                                                                                                                                                    If (Not f2.fAdvantage_prize_4Z(vMemo9_x)) And (Not f2.fAdvantage_prize_4Z(vMemo9_y)) Then

                                                                                                                                                                                        ' k8 is reset for each 12 row reaching this step.
                                                                                                                                                                                        k8 = 0

                                                                                                                                                                                        ' One of columns 1 to 3 of the 12 row must be
                                                                                                                                                                                        ' vMemo24_z1, and the other two go to vMemo10 in
                                                                                                                                                                                        ' column order.
                                                                                                                                                                                        If k8 = 0 Then
                                                                                                                                                                                            ' In this case vMemo24_z1 is column 1, so vMemo10 =
                                                                                                                                                                                            ' v12x, v12y.
                                                                                                                                                                                            If v12_1 = vMemo24_z1 Then
                                                                                                                                                                                                vMemo10_x = v12x
                                                                                                                                                                                                vMemo10_y = v12y
                                                                                                                                                                                                k8 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        If k8 = 0 Then
                                                                                                                                                                                            ' In this case vMemo24_z1 is column 2. v12_1, v12x,
                                                                                                                                                                                            ' v12y = 90, 91, 92 with vMemo24_z1 = 91 give
                                                                                                                                                                                            ' vMemo10 = 90, 92.
                                                                                                                                                                                            If v12x = vMemo24_z1 Then
                                                                                                                                                                                                vMemo10_x = v12_1
                                                                                                                                                                                                vMemo10_y = v12y
                                                                                                                                                                                                k8 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        If k8 = 0 Then
                                                                                                                                                                                            ' In this case vMemo24_z1 is column 3, so vMemo10 =
                                                                                                                                                                                            ' v12_1, v12x.
                                                                                                                                                                                            If v12y = vMemo24_z1 Then
                                                                                                                                                                                                vMemo10_x = v12_1
                                                                                                                                                                                                vMemo10_y = v12x
                                                                                                                                                                                                k8 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        ' With vMemo24_z1 absent from columns 1 to 3, k8
                                                                                                                                                                                        ' stays 0 and the 12 row yields nothing.
                                                                                                                                                                                        If k8 = 1 Then

                                                                                                                                                                                            ' Both vMemo10 cells must pass before the 20 row's
                                                                                                                                                                                            ' column 1 is matched.
                                                                                                                                                                                            If (Not f2.fAdvantage_prize_4Z(vMemo10_x)) And (Not f2.fAdvantage_prize_4Z(vMemo10_y)) Then

                                                                                                                                                                                                ' k9 is reset for each 12 row reaching this step.
                                                                                                                                                                                                k9 = 0

                                                                                                                                                                                                ' Column 1 or 2 of the third 15 row must be
                                                                                                                                                                                                ' vMemo5_y, with column 1 tried first.
                                                                                                                                                                                                If k9 = 0 Then
                                                                                                                                                                                                    ' In this case column 1 is vMemo5_y, so column 2
                                                                                                                                                                                                    ' becomes vMemo11_x. When both columns match, this
                                                                                                                                                                                                    ' branch wins.
                                                                                                                                                                                                    If v15c_1 = vMemo5_y Then
                                                                                                                                                                                                        vMemo11_x = v15c_x
                                                                                                                                                                                                        k9 = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                If k9 = 0 Then
                                                                                                                                                                                                    ' In this case only column 2 is vMemo5_y, so column
                                                                                                                                                                                                    ' 1 becomes vMemo11_x.
                                                                                                                                                                                                    If v15c_x = vMemo5_y Then
                                                                                                                                                                                                        vMemo11_x = v15c_1
                                                                                                                                                                                                        k9 = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                ' If neither column is vMemo5_y, the next 12 row is
                                                                                                                                                                                                ' tried.
                                                                                                                                                                                                If k9 = 1 Then

                                                                                                                                                                                                    ' Only a passing vMemo11_x reaches acceptance.
                                                                                                                                                                                                    ' There, f2.fCourseIsResolved_2 is called twice and
                                                                                                                                                                                                    ' f2.fCheck_DangerousCagesAtDagger once, whatever
                                                                                                                                                                                                    ' Igrok holds, since And and Or evaluate every
                                                                                                                                                                                                    ' operand.
                                                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(vMemo11_x) Then
                                                                                                                                                                                                        '24
                                                                                                                                                                                                        '12
                                                                                                                                                                                                        '12

                                                                                                                                                                                                        If (f2.fCourseIsResolved_2(v24z, n) And f2.fCourseIsResolved_2(v24z, 2) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(v24z)) Or (Igrok = "0"))) Then
                                                                                                                                                                                                            ' For this side, v24z must be accepted by
                                                                                                                                                                                                            ' f2.fCourseIsResolved_2 for both n (1) and 2, on
                                                                                                                                                                                                            ' top of the same Igrok and danger rules as the n =
                                                                                                                                                                                                            ' 2 block. A rejection lets the scan continue.
                                                                                                                                                                                                            vPozicIgrok = v24z
                                                                                                                                                                                                            ' The chosen v24z comes from the vPozicProtivnik24
                                                                                                                                                                                                            ' table, yet it lands in vPozicIgrok, and vFlag3 is
                                                                                                                                                                                                            ' set only on this path.
                                                                                                                                                                                                            vFlag3 = 1

                                                                                                                                                                                                            ' The first accepted chain ends the whole search.
                                                                                                                                                                                                            Return
                                                                                                                                                                                                        End If

                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If 'k9 = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If 'k8 = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If 'k7 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If 'k5 = 1
                                                                                                                                                                    End If ' (f2.fAdvantage_prize_4Z(v12z)) And (f2.fAdvantage_prize_4Z(v12))

                                                                                                                                                            End Select
                                                                                                                                                        Next i12
                                                                                                                                                    End If 'k4 = 1
                                                                                                                                                End If

                                                                                                                                        End Select
                                                                                                                                    Next i15c
                                                                                                                                End If
                                                                                                                            End If 'k6 = 1
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            Next i15b
                                                                                                        End If

                                                                                                End Select
                                                                                            Next i15
                                                                                        End If

                                                                                End Select
                                                                            Next i31
                                                                        End If

                                                                    End If ' (vMemo30_x = vMemo3_y) And (vMemo31_x = vMemo3_z)
                                                            End Select
                                                        Next i24b

                                                    End If 'k2 = 1

                                                End If 'If (f2.fAdvantage_prize_4Z(vMemo3_y)) And (f2.fAdvantage_prize_4Z(vMemo3_z))
                                        End Select
                                    Next i24

                                End If 'k3 = 1
                            End If 'If (f2.fAdvantage_prize_4Z(vMemo23_x)) And (f2.fAdvantage_prize_4Z(vMemo25_x)) Then

                        ' A 13 row that does not contain the 20 cell is passed over.
                        Case Else
                    End Select

                Next j

            Next i
        End If 'n = 1 Then 

    End Sub


End Class
