Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for one chain of steps through the position tables. The chain is a vPozicIgrok20
    ''' row, then a vPozicIgrok13 row holding its start cell, then three vPozicIgrok15 rows,
    ''' then a vPozicIgrok24 row and a last vPozicIgrok15 row, each linked to the one before by
    ''' shared cells. n = 2 scans the Igrok tables and n = 1 the Protivnik tables. Any other n
    ''' does nothing.
    ''' </summary>
    Private Sub fCombo120(ByVal n As Integer)
        'AT - AT4 - AT15 - AT15' ver.1
        If n = 2 Then
            ' vmyPozicIgrok20 walks the vPozicIgrok20 rows and vmyPozicIgrok24 walks the
            ' vPozicIgrok24 rows. These locals, like all the others below, are declared inside the
            ' If block. They exist only in the n = 2 branch and start at 0 on every call of the
            ' routine.
            Dim vmyPozicIgrok20 As Integer, vmyPozicIgrok24 As Integer
            ' vpz_Dag1 holds the start cell taken from the 20 row. The names with Dag1 and Dag2
            ' suffixes receive copies of the 13 row's columns once that row matches the start
            ' cell.
            Dim vpz_Dag1 As Integer, vpz_Dag1pon As Integer, vpz_Dag1chet As Integer, vpz_Dag1pyat As Integer, vpz_Dag1six As Integer
            Dim vpz_Dag2 As Integer, vpz_Dag2pon As Integer, vpz_Dag2pyat As Integer
            ' vd1 to vd4 are reused scratch. They first hold the four candidate columns of a 13
            ' row, and later vd1 alone holds column 0 of each 15 or 24 row being scanned. vFlagKr3
            ' guards the removal of the start cell from the 13 row.
            Dim vpz_Kr3 As Integer, vd1 As Integer, vd2 As Integer, vd3 As Integer, vd4 As Integer, vFlagKr3 As Integer
            Dim vpz_Dag4 As Integer, vk1 As Integer
            ' vk2 and vk3, together with vk1 declared above, are the three 13-row cells left once
            ' the start cell is removed. vFlagDag3 guards the choice of which two of them carry on
            ' to the third step.
            Dim vpz_Dag3 As Integer, vk2 As Integer, vk3 As Integer, vFlagDag3 As Integer
            Dim vpz_Dag5 As Integer, vpz_Dag5pon As Integer, vpz_Dag5chet As Integer, vpz_Dag5pyat As Integer, vpz_Dag5six As Integer
            ' vs1 to vs5 hold columns 1 to 5 of the matching vPozicIgrok24 row, in that order.
            ' vFlagKr1 guards the choice of vm1 in the fourth step.
            Dim vpz_Kr1 As Integer, vs1 As Integer, vs2 As Integer, vs3 As Integer, vs4 As Integer, vs5 As Integer, vFlagKr1 As Integer
            ' vm1, vm4 and vm5 are leftover cells from the fourth step, the fifth step and the
            ' closing link check, and each must avoid losing advantage. vk5 is the last 13-row
            ' cell that no step has used.
            Dim vpz_Kr2 As Integer, vm1 As Integer, vm2 As Integer, vm3 As Integer, vm4 As Integer, vm5 As Integer, vFlagKr2 As Integer, vk5 As Integer
            ' vk1pohod and vk4pohod carry the two 13-row cells still unused after the second step.
            Dim vpz_Dag4pohod As Integer, vk1pohod As Integer, vk4pohod As Integer
            ' vpz_Dag6 is the third row's start cell and vpz_Dag7 is the candidate move. vn2 to
            ' vn6 hold the third row's Ipb, Ipc, Ipe, Ipf and Magic columns (1, 2, 6, 7 and 3).
            Dim vpz_Dag6 As Integer, vpz_Dag7 As Integer, vn2 As Integer, vn3 As Integer, vn4 As Integer, vn5 As Integer, vn6 As Integer
            ' vpz_Kr4 is the fourth row's start cell. vp1 to vp5 hold that row's Magic, Ipb, Ipc,
            ' Ipe and Ipf columns (3, 1, 2, 6 and 7).
            Dim vpz_Kr4 As Integer, vp1 As Integer, vp2 As Integer, vp3 As Integer, vp4 As Integer, vp5 As Integer, vFlagKr4 As Integer
            Dim vpz_Dag3dagger As Integer
            ' vc1 to vc6 hold the fifth 15 row. vFlagKr5 and vFlagKr6 guard the two closing link
            ' checks, which, unlike the earlier flag chains, may find no match.
            Dim vpz_Kr5 As Integer, vc1 As Integer, vc2 As Integer, vc3 As Integer, vc4 As Integer, vc5 As Integer, vc6 As Integer, vFlagKr5 As Integer, vFlagKr6 As Integer
            ' With vNumPozicIgrok20 = 0 this loop runs zero times. The routine then returns
            ' with vPozicIgrok and vFlag3 unchanged.
            For vmyPozicIgrok20 = 0 To vNumPozicIgrok20 - 1
                ' Every later step chains from column 0. The 13 row must contain this cell in one
                ' of four columns, and the cell is removed from that row's cells before the next
                ' step.
                vpz_Dag1 = vPozicIgrok20(vmyPozicIgrok20, 0) 'Ia
                ' Column 1 is read only for the test just below, through fPosRoundPos together
                ' with column 0 and through fAdvantage_loss on its own.
                vpz_Dag5 = vPozicIgrok20(vmyPozicIgrok20, 1) 'Ib
                vpz_Dag4pohod = vPozicIgrok20(vmyPozicIgrok20, 3) 'Magia cage
                vpz_Dag2 = vPozicIgrok20(vmyPozicIgrok20, 4) 'Ippc
                vpz_Dag3 = vPozicIgrok20(vmyPozicIgrok20, 5) 'Ipsc
                ' And does not short-circuit, so fAdvantage_loss is called even when
                ' fPosRoundPos is False. The row is used only when Ia and Ib pass fPosRoundPos
                ' and Ib does not lose advantage.
                If f2.fPosRoundPos(vpz_Dag1, vpz_Dag5) And f2.fAdvantage_loss(vpz_Dag5) = False Then
                    ' vd1 is scratch shared by every nested loop below, and each inner For
                    ' overwrites it. The flag chains that read vd1 must therefore stay above
                    ' the inner loop that follows them.
                    For vpz_Kr3 = 0 To vNumPozicIgrok13 - 1 '94-th
                        ' vd1 to vd4 are read afresh at the top of each 13-row pass. This restores
                        ' the values that the deeper loops replaced while handling the previous
                        ' row.
                        vd1 = vPozicIgrok13(vpz_Kr3, 0) 'Ia
                        vd2 = vPozicIgrok13(vpz_Kr3, 3) 'Magic
                        vd3 = vPozicIgrok13(vpz_Kr3, 4) 'Uneven
                        vd4 = vPozicIgrok13(vpz_Kr3, 5) 'Even
                        ' The 13 row applies when the start cell appears in any of its columns
                        ' 0, 3, 4 or 5.
                        Select Case vpz_Dag1
                            ' A row that holds the start cell in none of its four columns falls
                            ' out of the Select Case, and the loop moves on to the next 13 row
                            ' without any advantage calls.
                            Case vd1, vd2, vd3, vd4
                                vpz_Dag1pon = vPozicIgrok13(vpz_Kr3, 0) 'Ia
                                vpz_Dag1chet = vPozicIgrok13(vpz_Kr3, 3) 'Magic
                                vpz_Dag1pyat = vPozicIgrok13(vpz_Kr3, 4) 'Uneven
                                vpz_Dag1six = vPozicIgrok13(vpz_Kr3, 5) 'Even
                                ' Columns 8 and 9 link to no later step. They only decide, through
                                ' the advantage test below, whether this 13 row may go on.
                                vpz_Dag2pon = vPozicIgrok13(vpz_Kr3, 8) 'Uneven-dagger
                                vpz_Dag2pyat = vPozicIgrok13(vpz_Kr3, 9) 'Even-dagger
                                ' Both dagger columns, 8 and 9, must avoid losing advantage;
                                ' otherwise the whole 13 row is skipped.
                                If f2.fAdvantage_loss(vpz_Dag2pon) = False And f2.fAdvantage_loss(vpz_Dag2pyat) = False Then
                                    ' Reset for every row so that a match from an earlier row
                                    ' cannot carry over. The flags are declared once per
                                    ' branch, not once per loop pass.
                                    vFlagKr3 = 0
                                    ' The column that matched vpz_Dag1 is dropped and the
                                    ' other three become vk1..vk3. Example: columns (10, 20,
                                    ' 30, 40) with vpz_Dag1 = 30 give vk1 = 10, vk2 = 20, vk3
                                    ' = 40. The first matching line wins, so with (10, 10, 30,
                                    ' 40) and vpz_Dag1 = 10, vk1 is 10 again. Select Case has
                                    ' already matched one of the four, so vFlagKr3 always ends
                                    ' as 1.
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd1 Then vk1 = vd2 : vk2 = vd3 : vk3 = vd4 : vFlagKr3 = 1
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd2 Then vk1 = vd1 : vk2 = vd3 : vk3 = vd4 : vFlagKr3 = 1
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd3 Then vk1 = vd1 : vk2 = vd2 : vk3 = vd4 : vFlagKr3 = 1
                                    ' This line fires only when vpz_Dag1 equals none of vd1, vd2
                                    ' and vd3. In that case vk1 to vk3 are columns 0, 3 and 4 of
                                    ' the 13 row.
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd4 Then vk1 = vd1 : vk2 = vd2 : vk3 = vd3 : vFlagKr3 = 1
                                    If vFlagKr3 = 1 Then
                                        If True Then
                                            ' The passes over vPozicIgrok15 are nested four
                                            ' deep. Worst-case run time grows with the fourth
                                            ' power of vNumPozicIgrok15, multiplied by the sizes
                                            ' of the other three tables.
                                            For vpz_Dag3 = 0 To vNumPozicIgrok15 - 1
                                                ' vd1 now takes a new role as column 0 (Ipa) of the
                                                ' candidate second row. The 13-row values still in
                                                ' vd2 to vd4 are not compared again.
                                                vd1 = vPozicIgrok15(vpz_Dag3, 0) 'Ipa
                                                ' A 15 row whose Ipa is none of vk1, vk2 or vk3 is
                                                ' passed over without any advantage calls.
                                                Select Case vd1
                                                    ' The second step must start (Ipa) on one of the
                                                    ' three cells left over from the 13 row.
                                                    Case vk1, vk2, vk3
                                                        vpz_Dag4 = vPozicIgrok15(vpz_Dag3, 0) 'Ipa
                                                        ' vpz_Dag5pon and vpz_Dag5chet are set only here and
                                                        ' are read again in the innermost step. They must
                                                        ' keep their values through the three loops in
                                                        ' between.
                                                        vpz_Dag5pon = vPozicIgrok15(vpz_Dag3, 1) 'Ipb
                                                        vpz_Dag5chet = vPozicIgrok15(vpz_Dag3, 2) 'Ipc
                                                        ' Columns 6 and 7 of the second row are only tested.
                                                        ' They do not link to any later row.
                                                        vpz_Dag5pyat = vPozicIgrok15(vpz_Dag3, 6) 'Ipe
                                                        vpz_Dag5six = vPozicIgrok15(vpz_Dag3, 7) 'Ipf
                                                        ' vpz_Dag3dagger is the Magic cell this step
                                                        ' occupies. Every later Magic cell (vn6, vp1, vc6)
                                                        ' must differ from it.
                                                        vpz_Dag3dagger = vPozicIgrok15(vpz_Dag3, 3) 'Magic-dagger
                                                        ' Both Ipe and Ipf (columns 6 and 7) must avoid
                                                        ' losing advantage.
                                                        If f2.fAdvantage_loss(vpz_Dag5pyat) = False And f2.fAdvantage_loss(vpz_Dag5six) = False Then
                                                            ' vd1 still holds this row's Ipa, which the Select
                                                            ' Case matched to one of vk1 to vk3, so one of the
                                                            ' three lines below always fires. With a repeated
                                                            ' cell the first line wins. Example: vk1 = vk2 = 20
                                                            ' and Ipa = 20 give vk1pohod = 20 and vk4pohod =
                                                            ' vk3.
                                                            vFlagDag3 = 0
                                                            ' Drops the cell just used and keeps the other two
                                                            ' for the next step. Example: vk1..vk3 = (10, 20,
                                                            ' 40) with Ipa = 20 give vk1pohod = 10, vk4pohod =
                                                            ' 40.
                                                            If vFlagDag3 = 0 Then If vd1 = vk1 Then vk1pohod = vk2 : vk4pohod = vk3 : vFlagDag3 = 1
                                                            ' This line is tried only when Ipa differs from vk1.
                                                            ' vk2 is then removed, and vk1 and vk3 go on.
                                                            If vFlagDag3 = 0 Then If vd1 = vk2 Then vk1pohod = vk1 : vk4pohod = vk3 : vFlagDag3 = 1
                                                            If vFlagDag3 = 0 Then If vd1 = vk3 Then vk1pohod = vk1 : vk4pohod = vk2 : vFlagDag3 = 1
                                                            If vFlagDag3 = 1 Then
                                                                If True Then
                                                                    ' The same vPozicIgrok15 table is scanned again from
                                                                    ' row 0. When vk1 to vk3 are distinct, the third
                                                                    ' row's Ipa cannot equal the second row's Ipa,
                                                                    ' because that cell was removed. With repeated cells
                                                                    ' the same row can be picked for both steps.
                                                                    For vpz_Kr1 = 0 To vNumPozicIgrok15 - 1 '99-th
                                                                        ' Overwriting vd1 here does not affect the second
                                                                        ' step, whose vk1pohod and vk4pohod were already
                                                                        ' chosen. Everything below in this step reads only
                                                                        ' the new value.
                                                                        vd1 = vPozicIgrok15(vpz_Kr1, 0) 'Ipa
                                                                        Select Case vd1
                                                                            ' The third step must start on one of those two
                                                                            ' remaining cells.
                                                                            Case vk1pohod, vk4pohod
                                                                                ' vpz_Dag6 is kept for the final check, where one of
                                                                                ' the fourth row's Ipe or Ipf must equal it.
                                                                                vpz_Dag6 = vPozicIgrok15(vpz_Kr1, 0) 'Ipa
                                                                                ' vn2 and vn3 are the cells the fourth row must
                                                                                ' start from. vn4 and vn5 feed the pair comparison
                                                                                ' in that step, and vn6 is the Magic cell the fourth
                                                                                ' row must share.
                                                                                vn2 = vPozicIgrok15(vpz_Kr1, 1) 'Ipb
                                                                                vn3 = vPozicIgrok15(vpz_Kr1, 2) 'Ipc
                                                                                vn4 = vPozicIgrok15(vpz_Kr1, 6) 'Ipe
                                                                                vn5 = vPozicIgrok15(vpz_Kr1, 7) 'Ipf
                                                                                vn6 = vPozicIgrok15(vpz_Kr1, 3) 'Magic
                                                                                ' The Magic cell here must not repeat
                                                                                ' vpz_Dag3dagger, and this row's Ipe and Ipf must
                                                                                ' avoid losing advantage.
                                                                                If vn6 <> vpz_Dag3dagger And _
                                                                                   f2.fAdvantage_loss(vn4) = False And f2.fAdvantage_loss(vn5) = False Then
                                                                                    ' The vd1 matched here is vk1pohod or vk4pohod, so
                                                                                    ' one of the two lines below always sets vFlagKr4.
                                                                                    vFlagKr4 = 0
                                                                                    ' The last unused cell from the 13 row ends up in
                                                                                    ' vk5, which must itself avoid losing advantage. If
                                                                                    ' vk1pohod = vk4pohod, the first line wins and vk5
                                                                                    ' is that same cell.
                                                                                    If vFlagKr4 = 0 Then If vd1 = vk1pohod Then vk5 = vk4pohod : vFlagKr4 = 1
                                                                                    If vFlagKr4 = 0 Then If vd1 = vk4pohod Then vk5 = vk1pohod : vFlagKr4 = 1
                                                                                    If vFlagKr4 = 1 Then
                                                                                        ' If the leftover cell vk5 loses advantage, this
                                                                                        ' whole third row is dropped and the loop moves on
                                                                                        ' to the next candidate row.
                                                                                        If f2.fAdvantage_loss(vk5) = False Then
                                                                                            ' Fourth pass over the 15 table. Its loop variable
                                                                                            ' vpz_Kr2 is independent of the loops above, so
                                                                                            ' every row is again a candidate, including rows
                                                                                            ' already used in earlier steps.
                                                                                            For vpz_Kr2 = 0 To vNumPozicIgrok15 - 1 '99-th
                                                                                                vd1 = vPozicIgrok15(vpz_Kr2, 0) 'Ipa
                                                                                                Select Case vd1
                                                                                                    ' The fourth step links through the third row's Ipb
                                                                                                    ' or Ipc, not through the leftover cells.
                                                                                                    Case vn2, vn3
                                                                                                        ' vpz_Kr4 fixes the move candidate. Only
                                                                                                        ' vPozicIgrok24 rows with this cell in column 0 are
                                                                                                        ' considered, and vpz_Dag7 later copies it.
                                                                                                        vpz_Kr4 = vPozicIgrok15(vpz_Kr2, 0) 'Ipa
                                                                                                        ' vp2 and vp3 are where the fifth row must start.
                                                                                                        ' vp4 and vp5 go to the pair test just below and to
                                                                                                        ' the closing check against vpz_Dag6.
                                                                                                        vp2 = vPozicIgrok15(vpz_Kr2, 1) 'Ipb
                                                                                                        vp3 = vPozicIgrok15(vpz_Kr2, 2) 'Ipc
                                                                                                        vp4 = vPozicIgrok15(vpz_Kr2, 6) 'Ipe
                                                                                                        vp5 = vPozicIgrok15(vpz_Kr2, 7) 'Ipf
                                                                                                        ' vp1 must equal vn6, so the third and fourth rows
                                                                                                        ' share one Magic cell. vn6 already had to differ
                                                                                                        ' from vpz_Dag3dagger, so whenever vp1 = vn6 the
                                                                                                        ' test vp1 <> vpz_Dag3dagger below also holds.
                                                                                                        ' Example: vn6 = vp1 = 14 with vpz_Dag3dagger = 9
                                                                                                        ' passes.
                                                                                                        vp1 = vPozicIgrok15(vpz_Kr2, 3) 'Magic-pohod
                                                                                                        ' And binds tighter than Or, so this skips the row
                                                                                                        ' when its Ipe and Ipf hold the same two cells as
                                                                                                        ' the previous row's, in either order. Example: (5,
                                                                                                        ' 8) after (8, 5) is skipped. The empty Then branch
                                                                                                        ' is the rejecting path.
                                                                                                        If vp4 = vn4 And vp5 = vn5 Or vp4 = vn5 And vp5 = vn4 Then
                                                                                                        Else
                                                                                                            ' This row must share the previous row's Magic cell
                                                                                                            ' (vp1 = vn6), and that cell must still differ from
                                                                                                            ' vpz_Dag3dagger.
                                                                                                            If vp1 = vn6 And vp1 <> vpz_Dag3dagger And 1 Then
                                                                                                                ' vd1 matched vn2 or vn3, so one of the two lines
                                                                                                                ' below always sets vm1. If vn2 = vn3, the first
                                                                                                                ' line wins and vm1 equals that same cell.
                                                                                                                vFlagKr1 = 0
                                                                                                                ' vm1 is whichever of vn2 and vn3 did not start this
                                                                                                                ' row. It must avoid losing advantage.
                                                                                                                If vFlagKr1 = 0 Then If vd1 = vn2 Then vm1 = vn3 : vFlagKr1 = 1
                                                                                                                If vFlagKr1 = 0 Then If vd1 = vn3 Then vm1 = vn2 : vFlagKr1 = 1
                                                                                                                If vFlagKr1 = 1 Then
                                                                                                                    ' If vm1 loses advantage, only this fourth row is
                                                                                                                    ' dropped, and the 24 table is not scanned for it.
                                                                                                                    If f2.fAdvantage_loss(vm1) = False Then
                                                                                                                        ' Several vPozicIgrok24 rows may start at vpz_Kr4,
                                                                                                                        ' and each one is tried in turn.
                                                                                                                        For vmyPozicIgrok24 = 0 To vNumPozicIgrok24 - 1
                                                                                                                            ' vd1 now takes column 0 of each 24 row. Only rows
                                                                                                                            ' that start at vpz_Kr4 go further.
                                                                                                                            vd1 = vPozicIgrok24(vmyPozicIgrok24, 0)
                                                                                                                            Select Case vd1
                                                                                                                                Case vpz_Kr4
                                                                                                                                    ' The columns are read out of order, but each lands
                                                                                                                                    ' in its own vs variable. Columns 1, 4 and 5 are
                                                                                                                                    ' tested for advantage against column 2, while
                                                                                                                                    ' columns 2 and 3 are compared with the Magic cells.
                                                                                                                                    ' And evaluates every operand, so all three
                                                                                                                                    ' fNotToLoseAdvantage calls run for each 24 row that
                                                                                                                                    ' starts at vpz_Kr4.
                                                                                                                                    vs1 = vPozicIgrok24(vmyPozicIgrok24, 1)
                                                                                                                                    vs4 = vPozicIgrok24(vmyPozicIgrok24, 4)
                                                                                                                                    vs5 = vPozicIgrok24(vmyPozicIgrok24, 5)
                                                                                                                                    vs2 = vPozicIgrok24(vmyPozicIgrok24, 2)
                                                                                                                                    vs3 = vPozicIgrok24(vmyPozicIgrok24, 3)
                                                                                                                                    ' Because of the Select Case above, vpz_Dag7 always
                                                                                                                                    ' equals vpz_Kr4, the start cell of the fourth row.
                                                                                                                                    ' This is the cell returned as the move.
                                                                                                                                    vpz_Dag7 = vPozicIgrok24(vmyPozicIgrok24, 0)
                                                                                                                                    ' Columns 2 and 3 must not reuse the Magic cells vn6
                                                                                                                                    ' or vp1. Columns 1, 4 and 5 must each pass
                                                                                                                                    ' fNotToLoseAdvantage against column 2.
                                                                                                                                    If vs2 <> vn6 And vs3 <> vn6 And vs2 <> vp1 And vs3 <> vp1 _
                                                                                                                                    And f2.fNotToLoseAdvantage(vs1, vs2, -1, 0) = True And f2.fNotToLoseAdvantage(vs4, vs2, -1, 0) = True And f2.fNotToLoseAdvantage(vs5, vs2, -1, 0) = True Then
                                                                                                                                        ' Last step: a 15 row that starts on vp2 or vp3 of
                                                                                                                                        ' the fourth row.
                                                                                                                                        For vpz_Kr5 = 0 To vNumPozicIgrok15 - 1 '99-th
                                                                                                                                            ' vd1 becomes scratch again, now holding column 0 of
                                                                                                                                            ' the candidate fifth row. The 24 row's start is
                                                                                                                                            ' already kept in vpz_Dag7.
                                                                                                                                            vd1 = vPozicIgrok15(vpz_Kr5, 0) 'Ipa
                                                                                                                                            Select Case vd1
                                                                                                                                                Case vp2, vp3
                                                                                                                                                    ' vc2 and vc3 are compared with the second row's Ipb
                                                                                                                                                    ' and Ipc in the closing link. vc4 and vc5 must both
                                                                                                                                                    ' avoid losing advantage, and vc6 is the fifth row's
                                                                                                                                                    ' Magic cell.
                                                                                                                                                    vc1 = vPozicIgrok15(vpz_Kr5, 0) 'Ipa
                                                                                                                                                    vc2 = vPozicIgrok15(vpz_Kr5, 1) 'Ipb
                                                                                                                                                    vc3 = vPozicIgrok15(vpz_Kr5, 2) 'Ipc
                                                                                                                                                    vc4 = vPozicIgrok15(vpz_Kr5, 6) 'Ipe
                                                                                                                                                    vc5 = vPozicIgrok15(vpz_Kr5, 7) 'Ipf
                                                                                                                                                    vc6 = vPozicIgrok15(vpz_Kr5, 3) 'Magic
                                                                                                                                                    ' Its Magic cell must differ from every Magic cell
                                                                                                                                                    ' taken so far (vpz_Dag3dagger, vn6, vp1) and from
                                                                                                                                                    ' columns 2 and 3 of the 24 row.
                                                                                                                                                    If vc6 <> vpz_Dag3dagger And vc6 <> vn6 And vc6 <> vp1 And vc6 <> vs2 And vc6 <> vs3 _
                                                                                                                                                    And f2.fAdvantage_loss(vc4) = False And f2.fAdvantage_loss(vc5) = False Then
                                                                                                                                                        ' Reset for each fifth row, so a flag set while
                                                                                                                                                        ' checking an earlier row does not let this one
                                                                                                                                                        ' through.
                                                                                                                                                        vFlagKr2 = 0
                                                                                                                                                        ' Select Case matched vp2 or vp3, so vFlagKr2 is
                                                                                                                                                        ' always set here, and vm2 holds the other of the
                                                                                                                                                        ' two.
                                                                                                                                                        If vFlagKr2 = 0 Then If vd1 = vp2 Then vm2 = vp3 : vFlagKr2 = 1
                                                                                                                                                        If vFlagKr2 = 0 Then If vd1 = vp3 Then vm2 = vp2 : vFlagKr2 = 1
                                                                                                                                                        If vFlagKr2 = 1 Then
                                                                                                                                                            If True Then
                                                                                                                                                                ' Unlike the earlier chains, this one can fail. One
                                                                                                                                                                ' of this row's Ipb or Ipc must equal vpz_Dag5pon or
                                                                                                                                                                ' vpz_Dag5chet from the second step, or the row is
                                                                                                                                                                ' skipped. On ties the order decides: vc2 is tested
                                                                                                                                                                ' before vc3, and vpz_Dag5pon before vpz_Dag5chet.
                                                                                                                                                                vFlagKr5 = 0
                                                                                                                                                                ' vm4 is the other of vc2 and vc3. Example: vc2 =
                                                                                                                                                                ' 12, vc3 = 17 and vpz_Dag5chet = 17 give vm4 = 12,
                                                                                                                                                                ' which must then avoid losing advantage.
                                                                                                                                                                If vFlagKr5 = 0 Then If vc2 = vpz_Dag5pon Then vm3 = vpz_Dag5chet : vm4 = vc3 : vFlagKr5 = 1
                                                                                                                                                                ' This line is reached only when vc2 did not equal
                                                                                                                                                                ' vpz_Dag5pon. Example: vc2 = 21 = vpz_Dag5chet
                                                                                                                                                                ' gives vm3 = vpz_Dag5pon and vm4 = vc3.
                                                                                                                                                                If vFlagKr5 = 0 Then If vc2 = vpz_Dag5chet Then vm3 = vpz_Dag5pon : vm4 = vc3 : vFlagKr5 = 1
                                                                                                                                                                ' vc3 is tried only when vc2 matched neither of the
                                                                                                                                                                ' second row's cells.
                                                                                                                                                                If vFlagKr5 = 0 Then If vc3 = vpz_Dag5pon Then vm3 = vpz_Dag5chet : vm4 = vc2 : vFlagKr5 = 1
                                                                                                                                                                ' If none of the four lines fires, vFlagKr5 stays 0
                                                                                                                                                                ' and this fifth row is skipped.
                                                                                                                                                                If vFlagKr5 = 0 Then If vc3 = vpz_Dag5chet Then vm3 = vpz_Dag5pon : vm4 = vc2 : vFlagKr5 = 1
                                                                                                                                                                If vFlagKr5 = 1 Then
                                                                                                                                                                    ' If vm4 loses advantage, only this fifth row is
                                                                                                                                                                    ' dropped, and the loop tries the next vpz_Kr5.
                                                                                                                                                                    If f2.fAdvantage_loss(vm4) = False Then
                                                                                                                                                                        ' Also a real filter. One of the fourth row's Ipe or
                                                                                                                                                                        ' Ipf must equal vpz_Dag6, the start of the third
                                                                                                                                                                        ' row. The other one, vm5, must avoid losing
                                                                                                                                                                        ' advantage.
                                                                                                                                                                        vFlagKr6 = 0
                                                                                                                                                                        ' Example: vp4 = 7, vp5 = 9 and vpz_Dag6 = 7 give
                                                                                                                                                                        ' vm5 = 9. With vp4 = vp5 = 7, the first line wins
                                                                                                                                                                        ' and vm5 = 7.
                                                                                                                                                                        If vFlagKr6 = 0 Then If vp4 = vpz_Dag6 Then vm5 = vp5 : vFlagKr6 = 1
                                                                                                                                                                        If vFlagKr6 = 0 Then If vp5 = vpz_Dag6 Then vm5 = vp4 : vFlagKr6 = 1
                                                                                                                                                                        ' If neither vp4 nor vp5 equals vpz_Dag6, vFlagKr6
                                                                                                                                                                        ' stays 0 and the row is dropped. vp4, vp5 and
                                                                                                                                                                        ' vpz_Dag6 do not depend on the fifth row, so the
                                                                                                                                                                        ' same outcome repeats for every fifth row tried
                                                                                                                                                                        ' under this fourth row.
                                                                                                                                                                        If vFlagKr6 = 1 Then
                                                                                                                                                                            ' vm5 comes from the fourth row alone, so this
                                                                                                                                                                            ' advantage test gives the same result for each
                                                                                                                                                                            ' fifth row tried under it.
                                                                                                                                                                            If f2.fAdvantage_loss(vm5) = False Then
                                                                                                                                                                                ' This is the only place a move is accepted. And
                                                                                                                                                                                ' binds tighter than Or, so the second part reads
                                                                                                                                                                                ' (Igrok = "+" And not a dangerous cage) Or Igrok =
                                                                                                                                                                                ' "0". With "+" the start cell must not be a
                                                                                                                                                                                ' dangerous cage, with "0" that check is skipped,
                                                                                                                                                                                ' and any other Igrok value rejects every
                                                                                                                                                                                ' combination.
                                                                                                                                                                                If f2.fCourseIsResolved_2(vpz_Dag7, n) = True And _
                                                                                                                                                                                (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vpz_Dag7) = False Or Igrok = "0") Then
                                                                                                                                                                                    ' Exit Sub leaves all seven loops at once. The first
                                                                                                                                                                                    ' combination met in table order wins and later rows
                                                                                                                                                                                    ' are never tried, so reordering any table can
                                                                                                                                                                                    ' change the chosen move.
                                                                                                                                                                                    vPozicIgrok = vpz_Dag7
                                                                                                                                                                                    ' vPozicIgrok receives column 0 of the accepted 24
                                                                                                                                                                                    ' row. vFlag3 is set here and nowhere else in this
                                                                                                                                                                                    ' routine, so a 1 left from before the call stays if
                                                                                                                                                                                    ' no chain is found.
                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                    ' Without this exit the loops would keep running,
                                                                                                                                                                                    ' and a later matching chain would overwrite
                                                                                                                                                                                    ' vPozicIgrok.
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
                                                                                                                                        Next
                                                                                                                                    End If
                                                                                                                            End Select
                                                                                                                        Next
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
        'BT - BT4 - BT15 - BT15' ver.1
        If n = 1 Then
            ' Mirror of the n = 2 branch, run on the Protivnik tables. Every step matches
            ' except the tests: fAdvantage_prize_4Z(x) = False replaces fAdvantage_loss(x) =
            ' False, and fAdvantage_prize(...) = False replaces fNotToLoseAdvantage(...) =
            ' True. Keep both branches in step when changing either one.
            Dim vmyPozicProtivnik20 As Integer, vmyPozicProtivnik24 As Integer
            ' These declarations repeat the n = 2 ones because each set lives only in its own If
            ' block. n holds a single value, so at most one of the two branches runs per call.
            Dim vpz_Dag1 As Integer, vpz_Dag1pon As Integer, vpz_Dag1chet As Integer, vpz_Dag1pyat As Integer, vpz_Dag1six As Integer
            Dim vpz_Dag2 As Integer, vpz_Dag2pon As Integer, vpz_Dag2pyat As Integer
            Dim vpz_Kr3 As Integer, vd1 As Integer, vd2 As Integer, vd3 As Integer, vd4 As Integer, vFlagKr3 As Integer
            Dim vpz_Dag4 As Integer, vk1 As Integer
            Dim vpz_Dag3 As Integer, vk2 As Integer, vk3 As Integer, vFlagDag3 As Integer
            Dim vpz_Dag5 As Integer, vpz_Dag5pon As Integer, vpz_Dag5chet As Integer, vpz_Dag5pyat As Integer, vpz_Dag5six As Integer
            Dim vpz_Kr1 As Integer, vs1 As Integer, vs2 As Integer, vs3 As Integer, vs4 As Integer, vs5 As Integer, vFlagKr1 As Integer
            Dim vpz_Kr2 As Integer, vm1 As Integer, vm2 As Integer, vm3 As Integer, vm4 As Integer, vm5 As Integer, vFlagKr2 As Integer, vk5 As Integer
            Dim vpz_Dag4pohod As Integer, vk1pohod As Integer, vk4pohod As Integer
            Dim vpz_Dag6 As Integer, vpz_Dag7 As Integer, vn2 As Integer, vn3 As Integer, vn4 As Integer, vn5 As Integer, vn6 As Integer
            Dim vpz_Kr4 As Integer, vp1 As Integer, vp2 As Integer, vp3 As Integer, vp4 As Integer, vp5 As Integer, vFlagKr4 As Integer
            Dim vpz_Dag3dagger As Integer
            Dim vpz_Kr5 As Integer, vc1 As Integer, vc2 As Integer, vc3 As Integer, vc4 As Integer, vc5 As Integer, vc6 As Integer, vFlagKr5 As Integer, vFlagKr6 As Integer
            ' With vNumPozicProtivnik20 = 0 nothing is searched, and vPozicIgrok and vFlag3
            ' are left unchanged.
            For vmyPozicProtivnik20 = 0 To vNumPozicProtivnik20 - 1
                ' Column 0 is again the start cell. The 13 row must contain it, and it is removed
                ' before the second step.
                vpz_Dag1 = vPozicProtivnik20(vmyPozicProtivnik20, 0) 'Ia
                ' Column 1 is read only for the fPosRoundPos and fAdvantage_prize_4Z test just
                ' below.
                vpz_Dag5 = vPozicProtivnik20(vmyPozicProtivnik20, 1) 'Ib
                vpz_Dag4pohod = vPozicProtivnik20(vmyPozicProtivnik20, 3) 'Magia cage
                vpz_Dag2 = vPozicProtivnik20(vmyPozicProtivnik20, 4) 'Ippc
                vpz_Dag3 = vPozicProtivnik20(vmyPozicProtivnik20, 5) 'Ipsc
                ' Both calls are always made because And does not short-circuit. Ib must not
                ' give fAdvantage_prize_4Z.
                If f2.fPosRoundPos(vpz_Dag1, vpz_Dag5) And f2.fAdvantage_prize_4Z(vpz_Dag5) = False Then
                    ' vd1 plays the same scratch role here as in the n = 2 branch, so vd1 to vd4
                    ' are refilled at the top of every 13-row pass.
                    For vpz_Kr3 = 0 To vNumPozicProtivnik13 - 1 '94-th
                        vd1 = vPozicProtivnik13(vpz_Kr3, 0) 'Ia
                        vd2 = vPozicProtivnik13(vpz_Kr3, 3) 'Magic
                        vd3 = vPozicProtivnik13(vpz_Kr3, 4) 'Uneven
                        vd4 = vPozicProtivnik13(vpz_Kr3, 5) 'Even
                        Select Case vpz_Dag1
                            ' A row that holds the start cell in none of columns 0, 3, 4 and 5 is
                            ' skipped.
                            Case vd1, vd2, vd3, vd4
                                vpz_Dag1pon = vPozicProtivnik13(vpz_Kr3, 0) 'Ia
                                vpz_Dag1chet = vPozicProtivnik13(vpz_Kr3, 3) 'Magic
                                vpz_Dag1pyat = vPozicProtivnik13(vpz_Kr3, 4) 'Uneven
                                vpz_Dag1six = vPozicProtivnik13(vpz_Kr3, 5) 'Even
                                vpz_Dag2pon = vPozicProtivnik13(vpz_Kr3, 8) 'Uneven-dagger
                                vpz_Dag2pyat = vPozicProtivnik13(vpz_Kr3, 9) 'Even-dagger
                                ' Both dagger columns must fail fAdvantage_prize_4Z for the row to
                                ' proceed. Both calls are made, because And evaluates both sides.
                                If f2.fAdvantage_prize_4Z(vpz_Dag2pon) = False And f2.fAdvantage_prize_4Z(vpz_Dag2pyat) = False Then
                                    vFlagKr3 = 0
                                    ' Same removal as in the n = 2 branch. Select Case
                                    ' guarantees a match, and on duplicate cells the first
                                    ' line wins.
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd1 Then vk1 = vd2 : vk2 = vd3 : vk3 = vd4 : vFlagKr3 = 1
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd2 Then vk1 = vd1 : vk2 = vd3 : vk3 = vd4 : vFlagKr3 = 1
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd3 Then vk1 = vd1 : vk2 = vd2 : vk3 = vd4 : vFlagKr3 = 1
                                    If vFlagKr3 = 0 Then If vpz_Dag1 = vd4 Then vk1 = vd1 : vk2 = vd2 : vk3 = vd3 : vFlagKr3 = 1
                                    If vFlagKr3 = 1 Then
                                        If True Then
                                            ' Second step: a 15 row whose Ipa is one of vk1, vk2
                                            ' or vk3.
                                            For vpz_Dag3 = 0 To vNumPozicProtivnik15 - 1
                                                vd1 = vPozicProtivnik15(vpz_Dag3, 0) 'Ipa
                                                Select Case vd1
                                                    Case vk1, vk2, vk3
                                                        vpz_Dag4 = vPozicProtivnik15(vpz_Dag3, 0) 'Ipa
                                                        ' vpz_Dag5pon and vpz_Dag5chet must keep their
                                                        ' values through the three inner loops, because the
                                                        ' closing link check compares the fifth row's Ipb
                                                        ' and Ipc with them.
                                                        vpz_Dag5pon = vPozicProtivnik15(vpz_Dag3, 1) 'Ipb
                                                        vpz_Dag5chet = vPozicProtivnik15(vpz_Dag3, 2) 'Ipc
                                                        vpz_Dag5pyat = vPozicProtivnik15(vpz_Dag3, 6) 'Ipe
                                                        vpz_Dag5six = vPozicProtivnik15(vpz_Dag3, 7) 'Ipf
                                                        ' Every later Magic cell (vn6, vp1 and vc6) must
                                                        ' differ from vpz_Dag3dagger.
                                                        vpz_Dag3dagger = vPozicProtivnik15(vpz_Dag3, 3) 'Magic-dagger
                                                        ' Columns 6 and 7 of the second row must both fail
                                                        ' fAdvantage_prize_4Z.
                                                        If f2.fAdvantage_prize_4Z(vpz_Dag5pyat) = False And f2.fAdvantage_prize_4Z(vpz_Dag5six) = False Then
                                                            ' Ipa matched one of vk1 to vk3, so one line below
                                                            ' always sets the two remaining cells. On duplicate
                                                            ' cells the first line wins.
                                                            vFlagDag3 = 0
                                                            If vFlagDag3 = 0 Then If vd1 = vk1 Then vk1pohod = vk2 : vk4pohod = vk3 : vFlagDag3 = 1
                                                            If vFlagDag3 = 0 Then If vd1 = vk2 Then vk1pohod = vk1 : vk4pohod = vk3 : vFlagDag3 = 1
                                                            If vFlagDag3 = 0 Then If vd1 = vk3 Then vk1pohod = vk1 : vk4pohod = vk2 : vFlagDag3 = 1
                                                            If vFlagDag3 = 1 Then
                                                                If True Then
                                                                    ' Third step: a row that starts on vk1pohod or
                                                                    ' vk4pohod.
                                                                    For vpz_Kr1 = 0 To vNumPozicProtivnik15 - 1 '99-th
                                                                        vd1 = vPozicProtivnik15(vpz_Kr1, 0) 'Ipa
                                                                        Select Case vd1
                                                                            Case vk1pohod, vk4pohod
                                                                                ' vpz_Dag6 is kept for the closing check, where one
                                                                                ' of the fourth row's Ipe or Ipf must equal it.
                                                                                vpz_Dag6 = vPozicProtivnik15(vpz_Kr1, 0) 'Ipa
                                                                                vn2 = vPozicProtivnik15(vpz_Kr1, 1) 'Ipb
                                                                                vn3 = vPozicProtivnik15(vpz_Kr1, 2) 'Ipc
                                                                                vn4 = vPozicProtivnik15(vpz_Kr1, 6) 'Ipe
                                                                                vn5 = vPozicProtivnik15(vpz_Kr1, 7) 'Ipf
                                                                                vn6 = vPozicProtivnik15(vpz_Kr1, 3) 'Magic
                                                                                ' The Magic cell must not repeat vpz_Dag3dagger, and
                                                                                ' Ipe and Ipf must not give fAdvantage_prize_4Z.
                                                                                If vn6 <> vpz_Dag3dagger And _
                                                                                   f2.fAdvantage_prize_4Z(vn4) = False And f2.fAdvantage_prize_4Z(vn5) = False Then
                                                                                    ' vk5 takes whichever of vk1pohod and vk4pohod the
                                                                                    ' third row did not start on. One line below always
                                                                                    ' fires, since the Select Case matched one of them.
                                                                                    vFlagKr4 = 0
                                                                                    If vFlagKr4 = 0 Then If vd1 = vk1pohod Then vk5 = vk4pohod : vFlagKr4 = 1
                                                                                    If vFlagKr4 = 0 Then If vd1 = vk4pohod Then vk5 = vk1pohod : vFlagKr4 = 1
                                                                                    If vFlagKr4 = 1 Then
                                                                                        ' If vk5 gives fAdvantage_prize_4Z, the whole third
                                                                                        ' row is dropped.
                                                                                        If f2.fAdvantage_prize_4Z(vk5) = False Then
                                                                                            ' Fourth step: a row that starts on the third row's
                                                                                            ' Ipb or Ipc.
                                                                                            For vpz_Kr2 = 0 To vNumPozicProtivnik15 - 1 '99-th
                                                                                                vd1 = vPozicProtivnik15(vpz_Kr2, 0) 'Ipa
                                                                                                Select Case vd1
                                                                                                    Case vn2, vn3
                                                                                                        ' vpz_Kr4 is the candidate move. It is later matched
                                                                                                        ' against column 0 of vPozicProtivnik24.
                                                                                                        vpz_Kr4 = vPozicProtivnik15(vpz_Kr2, 0) 'Ipa
                                                                                                        vp2 = vPozicProtivnik15(vpz_Kr2, 1) 'Ipb
                                                                                                        vp3 = vPozicProtivnik15(vpz_Kr2, 2) 'Ipc
                                                                                                        vp4 = vPozicProtivnik15(vpz_Kr2, 6) 'Ipe
                                                                                                        vp5 = vPozicProtivnik15(vpz_Kr2, 7) 'Ipf
                                                                                                        vp1 = vPozicProtivnik15(vpz_Kr2, 3) 'Magic-pohod
                                                                                                        ' Skips a row whose Ipe and Ipf pair equals the
                                                                                                        ' third row's pair in either order, because And is
                                                                                                        ' evaluated before Or.
                                                                                                        If vp4 = vn4 And vp5 = vn5 Or vp4 = vn5 And vp5 = vn4 Then
                                                                                                        Else
                                                                                                            ' The fourth row must share vn6 as its Magic cell.
                                                                                                            ' Because vn6 already differs from vpz_Dag3dagger,
                                                                                                            ' the second comparison holds whenever the first
                                                                                                            ' does.
                                                                                                            If vp1 = vn6 And vp1 <> vpz_Dag3dagger And 1 Then
                                                                                                                ' vm1 takes whichever of vn2 and vn3 this row did
                                                                                                                ' not start on. If the two are equal, the first line
                                                                                                                ' wins.
                                                                                                                vFlagKr1 = 0
                                                                                                                If vFlagKr1 = 0 Then If vd1 = vn2 Then vm1 = vn3 : vFlagKr1 = 1
                                                                                                                If vFlagKr1 = 0 Then If vd1 = vn3 Then vm1 = vn2 : vFlagKr1 = 1
                                                                                                                If vFlagKr1 = 1 Then
                                                                                                                    ' If vm1 gives fAdvantage_prize_4Z, this fourth row
                                                                                                                    ' is dropped without scanning the 24 table.
                                                                                                                    If f2.fAdvantage_prize_4Z(vm1) = False Then
                                                                                                                        ' Each 24 row that starts at vpz_Kr4 is tried in
                                                                                                                        ' table order.
                                                                                                                        For vmyPozicProtivnik24 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                            vd1 = vPozicProtivnik24(vmyPozicProtivnik24, 0)
                                                                                                                            Select Case vd1
                                                                                                                                Case vpz_Kr4
                                                                                                                                    vs1 = vPozicProtivnik24(vmyPozicProtivnik24, 1)
                                                                                                                                    vs4 = vPozicProtivnik24(vmyPozicProtivnik24, 4)
                                                                                                                                    vs5 = vPozicProtivnik24(vmyPozicProtivnik24, 5)
                                                                                                                                    vs2 = vPozicProtivnik24(vmyPozicProtivnik24, 2)
                                                                                                                                    vs3 = vPozicProtivnik24(vmyPozicProtivnik24, 3)
                                                                                                                                    ' Because of the Select Case, vpz_Dag7 equals
                                                                                                                                    ' vpz_Kr4 here. It is the cell written to
                                                                                                                                    ' vPozicIgrok on success.
                                                                                                                                    vpz_Dag7 = vPozicProtivnik24(vmyPozicProtivnik24, 0)
                                                                                                                                    ' Columns 2 and 3 must avoid vn6 and vp1.
                                                                                                                                    ' fAdvantage_prize must return False for each of
                                                                                                                                    ' columns 1, 4 and 5 checked against column 2, and
                                                                                                                                    ' all three calls run even when an earlier
                                                                                                                                    ' comparison fails.
                                                                                                                                    If vs2 <> vn6 And vs3 <> vn6 And vs2 <> vp1 And vs3 <> vp1 _
                                                                                                                                    And f2.fAdvantage_prize(vs1, vs2, -1, 0) = False And f2.fAdvantage_prize(vs4, vs2, -1, 0) = False And f2.fAdvantage_prize(vs5, vs2, -1, 0) = False Then
                                                                                                                                        ' Last step: a 15 row that starts on vp2 or vp3.
                                                                                                                                        For vpz_Kr5 = 0 To vNumPozicProtivnik15 - 1 '99-th
                                                                                                                                            vd1 = vPozicProtivnik15(vpz_Kr5, 0) 'Ipa
                                                                                                                                            Select Case vd1
                                                                                                                                                Case vp2, vp3
                                                                                                                                                    vc1 = vPozicProtivnik15(vpz_Kr5, 0) 'Ipa
                                                                                                                                                    vc2 = vPozicProtivnik15(vpz_Kr5, 1) 'Ipb
                                                                                                                                                    vc3 = vPozicProtivnik15(vpz_Kr5, 2) 'Ipc
                                                                                                                                                    vc4 = vPozicProtivnik15(vpz_Kr5, 6) 'Ipe
                                                                                                                                                    vc5 = vPozicProtivnik15(vpz_Kr5, 7) 'Ipf
                                                                                                                                                    vc6 = vPozicProtivnik15(vpz_Kr5, 3) 'Magic
                                                                                                                                                    ' vc6 must differ from vpz_Dag3dagger, vn6, vp1, vs2
                                                                                                                                                    ' and vs3, and this row's Ipe and Ipf must not give
                                                                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                                                                    If vc6 <> vpz_Dag3dagger And vc6 <> vn6 And vc6 <> vp1 And vc6 <> vs2 And vc6 <> vs3 _
                                                                                                                                                    And f2.fAdvantage_prize_4Z(vc4) = False And f2.fAdvantage_prize_4Z(vc5) = False Then
                                                                                                                                                        ' vm2 takes the other of vp2 and vp3. The Select
                                                                                                                                                        ' Case match means one of the two lines below always
                                                                                                                                                        ' fires.
                                                                                                                                                        vFlagKr2 = 0
                                                                                                                                                        If vFlagKr2 = 0 Then If vd1 = vp2 Then vm2 = vp3 : vFlagKr2 = 1
                                                                                                                                                        If vFlagKr2 = 0 Then If vd1 = vp3 Then vm2 = vp2 : vFlagKr2 = 1
                                                                                                                                                        If vFlagKr2 = 1 Then
                                                                                                                                                            If True Then
                                                                                                                                                                ' Can fail: a shared cell with vpz_Dag5pon or
                                                                                                                                                                ' vpz_Dag5chet is required, vc2 is tested before
                                                                                                                                                                ' vc3, and vm4 takes the other cell.
                                                                                                                                                                vFlagKr5 = 0
                                                                                                                                                                If vFlagKr5 = 0 Then If vc2 = vpz_Dag5pon Then vm3 = vpz_Dag5chet : vm4 = vc3 : vFlagKr5 = 1
                                                                                                                                                                If vFlagKr5 = 0 Then If vc2 = vpz_Dag5chet Then vm3 = vpz_Dag5pon : vm4 = vc3 : vFlagKr5 = 1
                                                                                                                                                                If vFlagKr5 = 0 Then If vc3 = vpz_Dag5pon Then vm3 = vpz_Dag5chet : vm4 = vc2 : vFlagKr5 = 1
                                                                                                                                                                If vFlagKr5 = 0 Then If vc3 = vpz_Dag5chet Then vm3 = vpz_Dag5pon : vm4 = vc2 : vFlagKr5 = 1
                                                                                                                                                                If vFlagKr5 = 1 Then
                                                                                                                                                                    ' If vm4 gives fAdvantage_prize_4Z, only this fifth
                                                                                                                                                                    ' row is dropped.
                                                                                                                                                                    If f2.fAdvantage_prize_4Z(vm4) = False Then
                                                                                                                                                                        vFlagKr6 = 0
                                                                                                                                                                        ' One of vp4 or vp5 must equal vpz_Dag6. The other
                                                                                                                                                                        ' becomes vm5 and is tested.
                                                                                                                                                                        If vFlagKr6 = 0 Then If vp4 = vpz_Dag6 Then vm5 = vp5 : vFlagKr6 = 1
                                                                                                                                                                        If vFlagKr6 = 0 Then If vp5 = vpz_Dag6 Then vm5 = vp4 : vFlagKr6 = 1
                                                                                                                                                                        ' When neither vp4 nor vp5 equals vpz_Dag6, the flag
                                                                                                                                                                        ' stays 0 and the row is dropped. That outcome
                                                                                                                                                                        ' repeats for every fifth row under the same fourth
                                                                                                                                                                        ' row.
                                                                                                                                                                        If vFlagKr6 = 1 Then
                                                                                                                                                                            ' vm5 must not give fAdvantage_prize_4Z. It depends
                                                                                                                                                                            ' only on the fourth row, so the result repeats for
                                                                                                                                                                            ' each fifth row tried under it.
                                                                                                                                                                            If f2.fAdvantage_prize_4Z(vm5) = False Then
                                                                                                                                                                                ' Same acceptance rule as the n = 2 branch, plus
                                                                                                                                                                                ' fCourseIsResolved_2 must also hold for side 2. A
                                                                                                                                                                                ' move found here is kept only when it is resolved
                                                                                                                                                                                ' for both n = 1 and n = 2.
                                                                                                                                                                                If f2.fCourseIsResolved_2(vpz_Dag7, n) = True And f2.fCourseIsResolved_2(vpz_Dag7, 2) = True And _
                                                                                                                                                                                (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vpz_Dag7) = False Or Igrok = "0") Then
                                                                                                                                                                                    ' This branch also writes its result into
                                                                                                                                                                                    ' vPozicIgrok and sets vFlag3, and the first match
                                                                                                                                                                                    ' ends the routine.
                                                                                                                                                                                    vPozicIgrok = vpz_Dag7
                                                                                                                                                                                    ' This routine only ever sets vFlag3 to 1. When no
                                                                                                                                                                                    ' chain qualifies, vFlag3 keeps whatever value it
                                                                                                                                                                                    ' had before the call.
                                                                                                                                                                                    vFlag3 = 1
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
                                                                                                                                        Next
                                                                                                                                    End If
                                                                                                                            End Select
                                                                                                                        Next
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
    End Sub
End Class
