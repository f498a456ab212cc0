Partial Public Class myPriv1

    ''' <summary>
    ''' This searches for one chain: a vPozicProtivnik20 row; a vPozicProtivnik13 row containing its
    ''' column 0; three vPozicProtivnik15 rows starting at different columns of that
    ''' vPozicProtivnik13 row; two more vPozicProtivnik20 rows linked to the second and third
    ''' vPozicProtivnik15 rows; and a vPozicProtivnik12 row that closes the chain. On success it
    ''' stores column 0 of the vPozicProtivnik12 row in myGlobalData.vPozicIgrok and sets vFlag3 to
    ''' 1. The loops nest seven deep, so the cost grows with the product of the list counts.
    ''' </summary>
    Private Sub fProtection_14Z_11B_12_Plus_11B_22_Plus_11B_32_Plus_12_22_24Z_Plus_32_34Z_Plus_34Z_11_Plus_11B_11_Plus_12_11_Plus_32_11()

        ' Protivnik is compared as a string. For any value other than "0" the method does nothing
        ' and leaves vFlag3 and vPozicIgrok unchanged.
        If myGlobalData.Protivnik = "0" Then

            ' Each list is read only up to its count variable, not to the array bounds. A count of
            ' 0 skips the loop, so an empty list ends the search with no move.
            For vFl1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' vX1 is the value the chain is built around. It must be one of the four
                ' vPozicProtivnik13 values, it is the first one removed from them, and it must
                ' also be column 0 of the first vPozicProtivnik15 row. Column 5 is the highest
                ' column read from vPozicProtivnik20 anywhere in this method, both here and in the
                ' two later scans of the same list, so every row below vNumPozicProtivnik20 has to
                ' supply columns 0 through 5.
                Dim vX1 As Integer = myGlobalData.vPozicProtivnik20(vFl1, 0)
                ' vY1 is read only by the two tests just below. No later step compares it with
                ' another row, so the start row links to the rest of the chain through vX1 alone.
                Dim vY1 As Integer = myGlobalData.vPozicProtivnik20(vFl1, 1)
                Dim vType1 As Integer = myGlobalData.vPozicProtivnik20(vFl1, 3)
                Dim vTakeOut1 As Integer = myGlobalData.vPozicProtivnik20(vFl1, 4)
                Dim vLast20 As Integer = myGlobalData.vPozicProtivnik20(vFl1, 5)
                ' The start row needs fPosRoundPos to be True for its columns 0 and 1 and
                ' fAdvantage_prize_4Z to be False for column 1. The same fPosRoundPos test is
                ' applied to the second vPozicProtivnik20 row further in.
                If myGlobalData.f2.fPosRoundPos(vX1, vY1) = True And myGlobalData.f2.fAdvantage_prize_4Z(vY1) = False Then
                    ' This loop restarts from row 0 for every start row that passes its tests. One
                    ' vPozicProtivnik13 row can therefore be tried with several start rows, and
                    ' one start row with several vPozicProtivnik13 rows.
                    For vFl2 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                        ' The four values read here, columns 0, 3, 4 and 5, are shared out along
                        ' the chain. Three of them become column 0 of the three vPozicProtivnik15
                        ' rows, in the order vX1, then vX1_4, then vX1_10. The fourth, vxGld_4_3,
                        ' must reappear in the vPozicProtivnik12 row. Columns 1 and 2 of
                        ' vPozicProtivnik13 are never read, and column 9, read below, is the
                        ' highest column this method takes from the list.
                        Dim vX_2_1 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 0)
                        Dim vX_2_2 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 3)
                        Dim vX_2_3 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 4)
                        Dim vLast13 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 5)
                        ' Only vPozicProtivnik13 rows where vX1 appears in column 0, 3, 4 or 5 go
                        ' on.
                        Select Case vX1
                            ' A Case with several expressions matches when any one of them equals
                            ' vX1. The body runs once per row even if vX1 equals two or more of
                            ' the columns; the vA steps below decide which column counts as used.
                            Case vX_2_1, vX_2_2, vX_2_3, vLast13
                                Dim vX12_2_1 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 0)
                                Dim vX12_2_2 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 3)
                                Dim vX12_2_3 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 4)
                                Dim vX12_2_4 As Integer = myGlobalData.vPozicProtivnik13(vFl2, 5)

                                ' Columns 8 and 9 are read only after the row has matched, so rows
                                ' that do not contain vX1 are never passed to fAdvantage_prize_4Z.
                                ' These two values play no other part in the chain.
                                Dim vLast_X12_1X As Integer = myGlobalData.vPozicProtivnik13(vFl2, 8)
                                Dim vLast_X12_2X As Integer = myGlobalData.vPozicProtivnik13(vFl2, 9)

                                ' Columns 8 and 9 of the matched vPozicProtivnik13 row must both
                                ' make fAdvantage_prize_4Z return False.
                                If myGlobalData.f2.fAdvantage_prize_4Z(vLast_X12_1X) = False And myGlobalData.f2.fAdvantage_prize_4Z(vLast_X12_2X) = False Then

                                    ' vGld_2, vGld_2_2 and vGld_2_3 are set in the same branch
                                    ' that sets vA to 1. Whenever vA is 1 they therefore hold the
                                    ' three leftover values of this row, never values carried over
                                    ' from an earlier pass.
                                    Dim vGld_2 As Integer
                                    Dim vGld_2_2 As Integer
                                    Dim vGld_2_3 As Integer
                                    ' This removes vX1 from the four vPozicProtivnik13 values and
                                    ' keeps the other three in column order. Example: columns 0,
                                    ' 3, 4, 5 = 7, 9, 12, 15 and vX1 = 9 give 7, 12, 15. The Case
                                    ' above guarantees that one branch matches, so vA is always 1
                                    ' afterwards. If vX1 appears in more than one column, the
                                    ' earliest column is the one removed. The explicit = 0 on each
                                    ' flag matters, because a VB local declared inside a loop
                                    ' without an initializer keeps its value from the previous
                                    ' pass.
                                    Dim vA As Integer = 0
                                    ' Each test is guarded by vA = 0, so once a branch has
                                    ' matched, none of the later branches can overwrite the three
                                    ' leftovers.
                                    If vA = 0 Then
                                        ' A duplicate among the four values survives the removal.
                                        ' Example: columns 0, 3, 4, 5 = 9, 9, 12, 15 with vX1 = 9
                                        ' take this branch and keep 9, 12, 15, so a second
                                        ' vPozicProtivnik15 row may still start at 9.
                                        If vX1 = vX_2_1 Then
                                            vGld_2 = vX_2_2
                                            vGld_2_2 = vX_2_3
                                            vGld_2_3 = vLast13
                                            vA = 1
                                        End If
                                    End If
                                    If vA = 0 Then
                                        ' This branch is reached only when column 0 is not vX1.
                                        ' The leftovers are then columns 0, 4 and 5, in that
                                        ' order.
                                        If vX1 = vX_2_2 Then
                                            vGld_2 = vX_2_1
                                            vGld_2_2 = vX_2_3
                                            vGld_2_3 = vLast13
                                            vA = 1
                                        End If
                                    End If
                                    If vA = 0 Then
                                        ' This branch is reached only when neither column 0 nor
                                        ' column 3 equals vX1. The leftovers are columns 0, 3 and
                                        ' 5.
                                        If vX1 = vX_2_3 Then
                                            vGld_2 = vX_2_1
                                            vGld_2_2 = vX_2_2
                                            vGld_2_3 = vLast13
                                            vA = 1
                                        End If
                                    End If
                                    If vA = 0 Then
                                        ' This last branch covers vX1 found only in column 5,
                                        ' which the Case guarantees at this point. It leaves
                                        ' columns 0, 3 and 4.
                                        If vX1 = vLast13 Then
                                            vGld_2 = vX_2_1
                                            vGld_2_2 = vX_2_2
                                            vGld_2_3 = vX_2_3
                                            vA = 1
                                        End If
                                    End If
                                    If vA = 1 Then
                                        If True Then
                                            ' Every vPozicProtivnik15 row whose column 0 equals
                                            ' vX1 is tried as the first row of the chain, not only
                                            ' the first one found.
                                            For vFl_3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                ' The first vPozicProtivnik15 row is picked only by
                                                ' column 0 = vX1. Column 7 is the highest column
                                                ' read from vPozicProtivnik15 in this method, both
                                                ' here and in the two later scans of the same list,
                                                ' so every row below vNumPozicProtivnik15 has to
                                                ' supply columns 0 through 7.
                                                Dim vX1_3 As Integer = myGlobalData.vPozicProtivnik15(vFl_3, 0)
                                                ' Rows whose column 0 differs from vX1 are skipped
                                                ' after reading only that column. This row gets no
                                                ' column 6 or 7 test here. Its columns 6 and 7 are
                                                ' checked only at the vPozicProtivnik12 stage: one
                                                ' through aaX2_13 and the other through vxGld_8_19.
                                                If vX1_3 = vX1 Then
                                                    Dim vX2_3 As Integer = myGlobalData.vPozicProtivnik15(vFl_3, 0)
                                                    ' Columns 1 and 2 of the first row are kept for the
                                                    ' vPozicProtivnik12 stage. One of them must equal
                                                    ' vRes_xGld_4_13, the end of the second row that met
                                                    ' the first vPozicProtivnik20 row, so the first and
                                                    ' second rows share an end. The other becomes
                                                    ' vxGld_5_19 and must appear in columns 1 to 3 of
                                                    ' the vPozicProtivnik12 row.
                                                    Dim vY_3 As Integer = myGlobalData.vPozicProtivnik15(vFl_3, 1)
                                                    Dim vXX_3 As Integer = myGlobalData.vPozicProtivnik15(vFl_3, 2)
                                                    ' Columns 6 and 7 of this first row are compared
                                                    ' with the first vPozicProtivnik20 row near the end.
                                                    ' Column 3 is the key that the later rows must not
                                                    ' repeat.
                                                    Dim vX_3_4 As Integer = myGlobalData.vPozicProtivnik15(vFl_3, 6)
                                                    Dim vX_3_5 As Integer = myGlobalData.vPozicProtivnik15(vFl_3, 7)
                                                    ' The later rows are rejected by an equal column 3,
                                                    ' not by row index. Two distinct rows that share a
                                                    ' column 3 value can therefore never appear together
                                                    ' in one chain.
                                                    Dim vLast15 As Integer = myGlobalData.vPozicProtivnik15(vFl_3, 3)
                                                    If True Then
                                                        ' This scans the whole of vPozicProtivnik15 again
                                                        ' from row 0. It looks for a row whose column 0 is
                                                        ' one of the three remaining vPozicProtivnik13
                                                        ' values.
                                                        For vFl_4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                            ' vX1 was removed from the leftovers, so a row
                                                            ' starting at vX1 passes this Case only when vX1
                                                            ' also filled another of the four vPozicProtivnik13
                                                            ' columns, as in the 9, 9, 12, 15 example. Even
                                                            ' then, the first row itself is rejected by the
                                                            ' column 3 test below.
                                                            Dim vX1_4 As Integer = myGlobalData.vPozicProtivnik15(vFl_4, 0)

                                                            Select Case vX1_4
                                                                Case vGld_2, vGld_2_2, vGld_2_3
                                                                    Dim vX1_42 As Integer = myGlobalData.vPozicProtivnik15(vFl_4, 0)
                                                                    ' Columns 1 and 2 of the second row are the two ends
                                                                    ' that the first vPozicProtivnik20 scan tries to
                                                                    ' meet. Whichever end is met must also be column 1
                                                                    ' or 2 of the first vPozicProtivnik15 row, which
                                                                    ' ties the first and second rows together.
                                                                    Dim vY_42 As Integer = myGlobalData.vPozicProtivnik15(vFl_4, 1)
                                                                    Dim vXX_42 As Integer = myGlobalData.vPozicProtivnik15(vFl_4, 2)
                                                                    ' Columns 6 and 7 of the second row are used only in
                                                                    ' the If below. Unlike the first row's columns 6 and
                                                                    ' 7, they are never compared with a
                                                                    ' vPozicProtivnik20 value.
                                                                    Dim vType_42 As Integer = myGlobalData.vPozicProtivnik15(vFl_4, 6)
                                                                    Dim vX_3_52 As Integer = myGlobalData.vPozicProtivnik15(vFl_4, 7)
                                                                    Dim vLast15_2 As Integer = myGlobalData.vPozicProtivnik15(vFl_4, 3)

                                                                    ' The second row is told apart from the first by
                                                                    ' column 3, not by row index. Any row whose column 3
                                                                    ' equals the first row's is rejected, including the
                                                                    ' first row itself. This level calls
                                                                    ' fAdvantage_prize_4Z_2, while every other check
                                                                    ' calls fAdvantage_prize_4Z. VB And does not
                                                                    ' short-circuit, so all three operands are evaluated
                                                                    ' for every candidate row.
                                                                    If vLast15_2 <> vLast15 And myGlobalData.f2.fAdvantage_prize_4Z_2(vType_42) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(vX_3_52) = False Then
                                                                        ' vxGld_3 and vxyGld_3 are assigned in the same
                                                                        ' branch that sets vB to 1, so they always hold this
                                                                        ' pass's values whenever the vB = 1 block runs.
                                                                        Dim vxGld_3 As Integer
                                                                        Dim vxyGld_3 As Integer
                                                                        ' This removes vX1_4 from the three remaining values
                                                                        ' and leaves two. Continuing the example, 7, 12, 15
                                                                        ' with vX1_4 = 12 give vxGld_3 = 7 and vxyGld_3 =
                                                                        ' 15. The Case above again guarantees vB = 1.
                                                                        Dim vB As Integer = 0
                                                                        If vB = 0 Then
                                                                            ' With a duplicate among the three leftovers, the
                                                                            ' earlier one is removed. Example: 12, 12, 15 with
                                                                            ' vX1_4 = 12 give vxGld_3 = 12 and vxyGld_3 = 15, so
                                                                            ' the third row may also start at 12.
                                                                            If vX1_4 = vGld_2 Then
                                                                                vxGld_3 = vGld_2_2
                                                                                vxyGld_3 = vGld_2_3
                                                                                vB = 1
                                                                            End If
                                                                        End If
                                                                        If vB = 0 Then
                                                                            ' This branch is reached only when vX1_4 differs
                                                                            ' from vGld_2. The two kept values stay in their
                                                                            ' original order.
                                                                            If vX1_4 = vGld_2_2 Then
                                                                                vxGld_3 = vGld_2
                                                                                vxyGld_3 = vGld_2_3
                                                                                vB = 1
                                                                            End If
                                                                        End If
                                                                        If vB = 0 Then
                                                                            ' The last branch covers vX1_4 equal only to
                                                                            ' vGld_2_3 and keeps vGld_2 and vGld_2_2.
                                                                            If vX1_4 = vGld_2_3 Then
                                                                                vxGld_3 = vGld_2
                                                                                vxyGld_3 = vGld_2_2
                                                                                vB = 1
                                                                            End If
                                                                        End If
                                                                        If vB = 1 Then
                                                                            If True Then
                                                                                ' This third scan again covers every
                                                                                ' vPozicProtivnik15 row from row 0, including the
                                                                                ' first and second rows. They are excluded only by
                                                                                ' the column 3 tests below, not by their positions.
                                                                                For vFl10 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                    Dim vX1_10 As Integer = myGlobalData.vPozicProtivnik15(vFl10, 0)
                                                                                    Select Case vX1_10
                                                                                        ' Matching either kept value is enough. Which one
                                                                                        ' matched decides, in the vC steps, the fourth value
                                                                                        ' that the vPozicProtivnik12 row must contain.
                                                                                        Case vxGld_3, vxyGld_3
                                                                                            Dim vX1_11 As Integer = myGlobalData.vPozicProtivnik15(vFl10, 0)
                                                                                            ' Columns 1 and 2 of the third row are the ends that
                                                                                            ' the second vPozicProtivnik20 scan must meet. The
                                                                                            ' end it does not meet becomes vxGld_4_16, which
                                                                                            ' must equal vxGld_9_19 when the chain closes.
                                                                                            Dim vY_11 As Integer = myGlobalData.vPozicProtivnik15(vFl10, 1)
                                                                                            Dim vXX_11 As Integer = myGlobalData.vPozicProtivnik15(vFl10, 2)
                                                                                            ' Columns 6 and 7 of the third row are used only in
                                                                                            ' the If below and are never compared with other
                                                                                            ' rows.
                                                                                            Dim vType_11 As Integer = myGlobalData.vPozicProtivnik15(vFl10, 6)
                                                                                            Dim vX_3_11 As Integer = myGlobalData.vPozicProtivnik15(vFl10, 7)
                                                                                            Dim vLast15_11 As Integer = myGlobalData.vPozicProtivnik15(vFl10, 3)

                                                                                            ' Column 3 must differ from both earlier
                                                                                            ' vPozicProtivnik15 rows, which makes the three rows
                                                                                            ' pairwise distinct by column 3.
                                                                                            If vLast15_11 <> vLast15 And vLast15_11 <> vLast15_2 And myGlobalData.f2.fAdvantage_prize_4Z(vType_11) = False And myGlobalData.f2.fAdvantage_prize_4Z(vX_3_11) = False Then
                                                                                                ' vxGld_4_3 is set in the same branch that sets vC
                                                                                                ' to 1. It is read only in the vI steps, after vC =
                                                                                                ' 1 has been checked.
                                                                                                Dim vxGld_4_3 As Integer
                                                                                                ' This finds the one vPozicProtivnik13 value left
                                                                                                ' after removing vX1, vX1_4 and vX1_10. With 7 and
                                                                                                ' 15 and vX1_10 = 7 it is 15. That value must
                                                                                                ' reappear in the vPozicProtivnik12 row near the
                                                                                                ' end.
                                                                                                Dim vC As Integer = 0
                                                                                                If vC = 0 Then
                                                                                                    ' If both kept values are equal, this first branch
                                                                                                    ' wins and vxGld_4_3 takes that same value. The
                                                                                                    ' outcome therefore does not depend on which of the
                                                                                                    ' two matched.
                                                                                                    If vX1_10 = vxGld_3 Then
                                                                                                        vxGld_4_3 = vxyGld_3
                                                                                                        vC = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vC = 0 Then
                                                                                                    If vX1_10 = vxyGld_3 Then
                                                                                                        vxGld_4_3 = vxGld_3
                                                                                                        vC = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vC = 1 Then
                                                                                                    If True Then
                                                                                                        ' This scans vPozicProtivnik20 for rows whose column
                                                                                                        ' 0 is column 1 or 2 of the second vPozicProtivnik15
                                                                                                        ' row.
                                                                                                        For vFl13 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                            ' This scan, nested inside the third
                                                                                                            ' vPozicProtivnik15 row, reads vPozicProtivnik20
                                                                                                            ' again from row 0. The start row itself can be
                                                                                                            ' matched here when its column 0 is an end of the
                                                                                                            ' second row.
                                                                                                            Dim vX1_13 As Integer = myGlobalData.vPozicProtivnik20(vFl13, 0)

                                                                                                            Select Case vX1_13
                                                                                                                ' The body runs once per matching row, even when
                                                                                                                ' vY_42 and vXX_42 are equal.
                                                                                                                Case vY_42, vXX_42

                                                                                                                    Dim aaX1_13 As Integer = myGlobalData.vPozicProtivnik20(vFl13, 0)
                                                                                                                    ' aaX2_13, column 1 of this row, is the only value
                                                                                                                    ' of the row used beyond column 0. It is tested just
                                                                                                                    ' below and must equal column 6 or 7 of the first
                                                                                                                    ' vPozicProtivnik15 row at the vPozicProtivnik12
                                                                                                                    ' stage.
                                                                                                                    Dim aaX2_13 As Integer = myGlobalData.vPozicProtivnik20(vFl13, 1)
                                                                                                                    Dim aaL_13 As Integer = myGlobalData.vPozicProtivnik20(vFl13, 3)
                                                                                                                    Dim aaY_13 As Integer = myGlobalData.vPozicProtivnik20(vFl13, 4)
                                                                                                                    Dim aaH_13 As Integer = myGlobalData.vPozicProtivnik20(vFl13, 5)

                                                                                                                    ' Unlike the start row and the second
                                                                                                                    ' vPozicProtivnik20 row, this row is not passed to
                                                                                                                    ' fPosRoundPos. The check on column 1 is its only
                                                                                                                    ' test here.
                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(aaX2_13) = False Then

                                                                                                                        ' Both locals are set in the branch that sets vD to
                                                                                                                        ' 1. When set, vRes_xGld_4_13 always equals vX1_13,
                                                                                                                        ' and it is the value later compared with columns 1
                                                                                                                        ' and 2 of the first vPozicProtivnik15 row.
                                                                                                                        Dim vxGld_4_13 As Integer
                                                                                                                        Dim vRes_xGld_4_13 As Integer
                                                                                                                        ' vRes_xGld_4_13 records which column of the second
                                                                                                                        ' vPozicProtivnik15 row matched, and vxGld_4_13 is
                                                                                                                        ' the other column. Example: vY_42 = 21, vXX_42 = 26
                                                                                                                        ' and vX1_13 = 21 give vRes_xGld_4_13 = 21 and
                                                                                                                        ' vxGld_4_13 = 26.
                                                                                                                        Dim vD As Integer = 0
                                                                                                                        If vD = 0 Then
                                                                                                                            ' If vY_42 and vXX_42 are equal, this branch wins
                                                                                                                            ' and both locals hold the same value.
                                                                                                                            If vX1_13 = vY_42 Then
                                                                                                                                vxGld_4_13 = vXX_42
                                                                                                                                vRes_xGld_4_13 = vX1_13
                                                                                                                                vD = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If vD = 0 Then
                                                                                                                            If vX1_13 = vXX_42 Then
                                                                                                                                vxGld_4_13 = vY_42
                                                                                                                                vRes_xGld_4_13 = vX1_13
                                                                                                                                vD = 1
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                        If vD = 1 Then
                                                                                                                            ' The column of the second vPozicProtivnik15 row
                                                                                                                            ' that was not matched must also make
                                                                                                                            ' fAdvantage_prize_4Z return False.
                                                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(vxGld_4_13) = False Then
                                                                                                                                ' This is the second vPozicProtivnik20 scan. It
                                                                                                                                ' wants rows whose column 0 is column 1 or 2 of the
                                                                                                                                ' third vPozicProtivnik15 row and whose columns 0
                                                                                                                                ' and 1 pass fPosRoundPos.
                                                                                                                                For vFl16 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                                                    ' This is the seventh of eight nested For loops. The
                                                                                                                                    ' whole list is scanned again for each passing row
                                                                                                                                    ' of the first vPozicProtivnik20 scan. Nothing keeps
                                                                                                                                    ' this row from being the start row or the first
                                                                                                                                    ' vPozicProtivnik20 row.
                                                                                                                                    Dim vX1_16 As Integer = myGlobalData.vPozicProtivnik20(vFl16, 0)
                                                                                                                                    Select Case vX1_16
                                                                                                                                        Case vY_11, vXX_11
                                                                                                                                            ' vaaX1_16 equals vX1_16. It is read again only to
                                                                                                                                            ' pass column 0, together with column 1, to
                                                                                                                                            ' fPosRoundPos.
                                                                                                                                            Dim vaaX1_16 As Integer = myGlobalData.vPozicProtivnik20(vFl16, 0)
                                                                                                                                            ' Column 1 of this row is tested by fPosRoundPos
                                                                                                                                            ' together with column 0. Unlike aaX2_13 in the
                                                                                                                                            ' first vPozicProtivnik20 row, it is never passed to
                                                                                                                                            ' fAdvantage_prize_4Z.
                                                                                                                                            Dim vaaX2_16 As Integer = myGlobalData.vPozicProtivnik20(vFl16, 1)
                                                                                                                                            Dim vaaa_16 As Integer = myGlobalData.vPozicProtivnik20(vFl16, 3)
                                                                                                                                            Dim vaay_16 As Integer = myGlobalData.vPozicProtivnik20(vFl16, 4)
                                                                                                                                            Dim vaaH_16 As Integer = myGlobalData.vPozicProtivnik20(vFl16, 5)

                                                                                                                                            ' Both uses of fPosRoundPos, here and on the start
                                                                                                                                            ' row, pass column 0 first and column 1 second. A
                                                                                                                                            ' row that fails is skipped and the scan continues.
                                                                                                                                            If myGlobalData.f2.fPosRoundPos(vaaX1_16, vaaX2_16) = True Then

                                                                                                                                                ' vxGld_4_16 is the column of the third
                                                                                                                                                ' vPozicProtivnik15 row that this vPozicProtivnik20
                                                                                                                                                ' row did not match. It must equal vxGld_9_19 at the
                                                                                                                                                ' end.
                                                                                                                                                Dim vxGld_4_16 As Integer
                                                                                                                                                Dim vE As Integer = 0
                                                                                                                                                If vE = 0 Then
                                                                                                                                                    ' If vY_11 and vXX_11 are equal, this branch wins
                                                                                                                                                    ' and vxGld_4_16 equals vX1_16, which is column 0 of
                                                                                                                                                    ' the second vPozicProtivnik20 row.
                                                                                                                                                    If vX1_16 = vY_11 Then
                                                                                                                                                        vxGld_4_16 = vXX_11
                                                                                                                                                        vE = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                If vE = 0 Then
                                                                                                                                                    If vX1_16 = vXX_11 Then
                                                                                                                                                        vxGld_4_16 = vY_11
                                                                                                                                                        vE = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                If vE = 1 Then
                                                                                                                                                    If True Then
                                                                                                                                                        ' This looks up vPozicProtivnik12 rows keyed by
                                                                                                                                                        ' column 1 of the second vPozicProtivnik20 row, and
                                                                                                                                                        ' that key becomes the chosen move.
                                                                                                                                                        For vFl19 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                                                                                                            ' This innermost of the eight nested loops runs once
                                                                                                                                                            ' per passing second vPozicProtivnik20 row. The
                                                                                                                                                            ' number of passes is bounded by the product of the
                                                                                                                                                            ' loop lengths: with ten rows in every list, up to
                                                                                                                                                            ' 10^8 passes can reach this line. Column 5 is the
                                                                                                                                                            ' highest column read from vPozicProtivnik12, so
                                                                                                                                                            ' each row below vNumPozicProtivnik12 has to supply
                                                                                                                                                            ' columns 0 through 5.
                                                                                                                                                            Dim vX1_19 As Integer = myGlobalData.vPozicProtivnik12(vFl19, 0)

                                                                                                                                                            Select Case vX1_19
                                                                                                                                                                ' This Case has a single value, so only rows whose
                                                                                                                                                                ' column 0 equals vaaX2_16 go on. Column 0 of every
                                                                                                                                                                ' row that reaches the final test is therefore that
                                                                                                                                                                ' value.
                                                                                                                                                                Case vaaX2_16

                                                                                                                                                                    Dim aaaX1_19 As Integer = myGlobalData.vPozicProtivnik12(vFl19, 0)
                                                                                                                                                                    ' Columns 1, 2 and 3 are the three values from which
                                                                                                                                                                    ' vxGld_5_19 removes one. Of the two left, one must
                                                                                                                                                                    ' be vxGld_4_3, and the other, vxGld_9_19, must
                                                                                                                                                                    ' equal vxGld_4_16.
                                                                                                                                                                    Dim aaaX2_19 As Integer = myGlobalData.vPozicProtivnik12(vFl19, 1)
                                                                                                                                                                    Dim aaaX3_19 As Integer = myGlobalData.vPozicProtivnik12(vFl19, 2)
                                                                                                                                                                    Dim aaaY_19 As Integer = myGlobalData.vPozicProtivnik12(vFl19, 3)
                                                                                                                                                                    ' Columns 4 and 5 are used only by the If just
                                                                                                                                                                    ' below.
                                                                                                                                                                    Dim aaaX4_19 As Integer = myGlobalData.vPozicProtivnik12(vFl19, 4)
                                                                                                                                                                    Dim aaaH_19 As Integer = myGlobalData.vPozicProtivnik12(vFl19, 5)

                                                                                                                                                                    ' Columns 4 and 5 of the vPozicProtivnik12 row must
                                                                                                                                                                    ' both make fAdvantage_prize_4Z return False.
                                                                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(aaaX4_19) = False And myGlobalData.f2.fAdvantage_prize_4Z(aaaH_19) = False Then

                                                                                                                                                                        ' vxGld_5_19 is set in the branch that sets vF to 1
                                                                                                                                                                        ' and is read only inside the vF = 1 block.
                                                                                                                                                                        Dim vxGld_5_19 As Integer
                                                                                                                                                                        ' vRes_xGld_4_13 and the first vPozicProtivnik15 row
                                                                                                                                                                        ' are fixed before this loop starts. This test
                                                                                                                                                                        ' therefore gives the same result for every
                                                                                                                                                                        ' vPozicProtivnik12 row, and if it fails no row of
                                                                                                                                                                        ' this scan can succeed. The column of the second
                                                                                                                                                                        ' vPozicProtivnik15 row that met the first
                                                                                                                                                                        ' vPozicProtivnik20 row must also be column 1 or 2
                                                                                                                                                                        ' of the first vPozicProtivnik15 row; the other of
                                                                                                                                                                        ' those two is kept. Example: vY_3 = 18, vXX_3 = 21
                                                                                                                                                                        ' and vRes_xGld_4_13 = 21 give vxGld_5_19 = 18.
                                                                                                                                                                        Dim vF As Integer = 0
                                                                                                                                                                        If vF = 0 Then
                                                                                                                                                                            ' If vY_3 and vXX_3 are equal and match, this branch
                                                                                                                                                                            ' wins and vxGld_5_19 equals vRes_xGld_4_13 itself.
                                                                                                                                                                            If vRes_xGld_4_13 = vY_3 Then
                                                                                                                                                                                vxGld_5_19 = vXX_3
                                                                                                                                                                                vF = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        If vF = 0 Then
                                                                                                                                                                            If vRes_xGld_4_13 = vXX_3 Then
                                                                                                                                                                                vxGld_5_19 = vY_3
                                                                                                                                                                                vF = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        If vF = 1 Then
                                                                                                                                                                            If True Then
                                                                                                                                                                                ' These locals keep their values between passes.
                                                                                                                                                                                ' They are read only after the combined test
                                                                                                                                                                                ' confirms vG = 1, which means a branch in this pass
                                                                                                                                                                                ' has just set both of them.
                                                                                                                                                                                Dim vxGld_6_19 As Integer
                                                                                                                                                                                Dim vxGld_7_19 As Integer
                                                                                                                                                                                Dim vG As Integer = 0
                                                                                                                                                                                ' vxGld_5_19 must be one of columns 1, 2 or 3 of the
                                                                                                                                                                                ' vPozicProtivnik12 row, and the other two go to
                                                                                                                                                                                ' vxGld_6_19 and vxGld_7_19. If none matches, vG
                                                                                                                                                                                ' stays 0 and the combined test below fails.
                                                                                                                                                                                ' Example: columns 15, 18, 33 with vxGld_5_19 = 18
                                                                                                                                                                                ' give 15 and 33.
                                                                                                                                                                                If vG = 0 Then
                                                                                                                                                                                    ' Columns are tried in the order 1, 2, 3. When
                                                                                                                                                                                    ' vxGld_5_19 appears in two of them, the earliest is
                                                                                                                                                                                    ' removed and the duplicate stays among the two kept
                                                                                                                                                                                    ' values.
                                                                                                                                                                                    If vxGld_5_19 = aaaX2_19 Then
                                                                                                                                                                                        vxGld_6_19 = aaaX3_19
                                                                                                                                                                                        vxGld_7_19 = aaaY_19
                                                                                                                                                                                        vG = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                If vG = 0 Then
                                                                                                                                                                                    ' This branch is reached only when column 1 did not
                                                                                                                                                                                    ' match, and it keeps columns 1 and 3.
                                                                                                                                                                                    If vxGld_5_19 = aaaX3_19 Then
                                                                                                                                                                                        vxGld_6_19 = aaaX2_19
                                                                                                                                                                                        vxGld_7_19 = aaaY_19
                                                                                                                                                                                        vG = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                If vG = 0 Then
                                                                                                                                                                                    ' This branch is reached only when neither column 1
                                                                                                                                                                                    ' nor column 2 matched, and it keeps columns 1 and
                                                                                                                                                                                    ' 2.
                                                                                                                                                                                    If vxGld_5_19 = aaaY_19 Then
                                                                                                                                                                                        vxGld_6_19 = aaaX2_19
                                                                                                                                                                                        vxGld_7_19 = aaaX3_19
                                                                                                                                                                                        vG = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                ' vxGld_8_19 is read only once vH is 1 in this pass,
                                                                                                                                                                                ' which means one of the two branches below has just
                                                                                                                                                                                ' set it.
                                                                                                                                                                                Dim vxGld_8_19 As Integer
                                                                                                                                                                                Dim vH As Integer = 0
                                                                                                                                                                                ' Column 1 of the first vPozicProtivnik20 row
                                                                                                                                                                                ' (aaX2_13) must equal column 6 or 7 of the first
                                                                                                                                                                                ' vPozicProtivnik15 row; vxGld_8_19 is the other of
                                                                                                                                                                                ' the two. Example: columns 6 and 7 = 50 and 52 with
                                                                                                                                                                                ' aaX2_13 = 52 give vxGld_8_19 = 50.
                                                                                                                                                                                If vH = 0 Then
                                                                                                                                                                                    ' Like vF, this pairing reads only the first
                                                                                                                                                                                    ' vPozicProtivnik15 row and aaX2_13, both fixed
                                                                                                                                                                                    ' before the vPozicProtivnik12 scan. vH and
                                                                                                                                                                                    ' vxGld_8_19 therefore come out the same for every
                                                                                                                                                                                    ' row of that scan.
                                                                                                                                                                                    If vX_3_4 = aaX2_13 Then
                                                                                                                                                                                        vxGld_8_19 = vX_3_5
                                                                                                                                                                                        vH = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                                If vH = 0 Then
                                                                                                                                                                                    ' If columns 6 and 7 are equal, the first branch has
                                                                                                                                                                                    ' already matched, and vxGld_8_19 is the same value
                                                                                                                                                                                    ' that passed fAdvantage_prize_4Z as aaX2_13.
                                                                                                                                                                                    If vX_3_5 = aaX2_13 Then
                                                                                                                                                                                        vxGld_8_19 = vX_3_4
                                                                                                                                                                                        vH = 1
                                                                                                                                                                                    End If
                                                                                                                                                                                End If

                                                                                                                                                                                ' Both pairings above must hold. vG and vH restart
                                                                                                                                                                                ' at 0 for every vPozicProtivnik12 row, so a match
                                                                                                                                                                                ' from an earlier row never carries over.
                                                                                                                                                                                If vH = 1 And vG = 1 Then
                                                                                                                                                                                    ' vxGld_8_19 is the column 6 or 7 of the first row
                                                                                                                                                                                    ' that aaX2_13 did not match. With this test, both
                                                                                                                                                                                    ' columns 6 and 7 of the first row have now been
                                                                                                                                                                                    ' passed to fAdvantage_prize_4Z.
                                                                                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(vxGld_8_19) = False Then
                                                                                                                                                                                        ' vxGld_9_19 is set together with vI = 1 and is read
                                                                                                                                                                                        ' only after that check.
                                                                                                                                                                                        Dim vxGld_9_19 As Integer
                                                                                                                                                                                        Dim vI As Integer = 0
                                                                                                                                                                                        ' vxGld_4_3, the vPozicProtivnik13 value not used to
                                                                                                                                                                                        ' start any of the three vPozicProtivnik15 rows,
                                                                                                                                                                                        ' must equal vxGld_6_19 or vxGld_7_19; vxGld_9_19
                                                                                                                                                                                        ' takes the other one. Example: vxGld_4_3 = 15 with
                                                                                                                                                                                        ' 15 and 33 gives vxGld_9_19 = 33.
                                                                                                                                                                                        If vI = 0 Then
                                                                                                                                                                                            ' If vxGld_6_19 and vxGld_7_19 are equal and both
                                                                                                                                                                                            ' match vxGld_4_3, this branch wins and vxGld_9_19
                                                                                                                                                                                            ' is that same value.
                                                                                                                                                                                            If vxGld_6_19 = vxGld_4_3 Then
                                                                                                                                                                                                vxGld_9_19 = vxGld_7_19
                                                                                                                                                                                                vI = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        If vI = 0 Then
                                                                                                                                                                                            If vxGld_7_19 = vxGld_4_3 Then
                                                                                                                                                                                                vxGld_9_19 = vxGld_6_19
                                                                                                                                                                                                vI = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        ' Reaching this point means all four
                                                                                                                                                                                        ' vPozicProtivnik13 values are accounted for.
                                                                                                                                                                                        ' Running example: vX1 = 9 starts the first row,
                                                                                                                                                                                        ' whose ends are 18 and 21. The second row starts at
                                                                                                                                                                                        ' 12, has ends 21 and 26, and the first
                                                                                                                                                                                        ' vPozicProtivnik20 row meets it at 21 with column 1
                                                                                                                                                                                        ' = 52. The third row starts at 7, so vxGld_4_3 =
                                                                                                                                                                                        ' 15. vxGld_5_19 = 18, and a vPozicProtivnik12 row
                                                                                                                                                                                        ' holding 15, 18, 33 gives vxGld_9_19 = 33. A third
                                                                                                                                                                                        ' row with ends 40 and 33, met at 40 by the second
                                                                                                                                                                                        ' vPozicProtivnik20 row, then gives vxGld_4_16 = 33.
                                                                                                                                                                                        If vI = 1 Then
                                                                                                                                                                                            Dim vJ As Integer = 0
                                                                                                                                                                                            If vJ = 0 Then
                                                                                                                                                                                                ' This is the test that closes the chain. The end of
                                                                                                                                                                                                ' the third vPozicProtivnik15 row left unmatched
                                                                                                                                                                                                ' (vxGld_4_16) must equal the value of the
                                                                                                                                                                                                ' vPozicProtivnik12 row left unmatched (vxGld_9_19).
                                                                                                                                                                                                ' In the running example vxGld_9_19 is 33, so only a
                                                                                                                                                                                                ' third row whose other end is 33 passes.
                                                                                                                                                                                                If vxGld_4_16 = vxGld_9_19 Then vJ = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                            ' fCourseIsResolved_2 is called only when this last
                                                                                                                                                                                            ' equality holds. It is therefore called at most
                                                                                                                                                                                            ' once for each vPozicProtivnik12 row that survives
                                                                                                                                                                                            ' every earlier test.
                                                                                                                                                                                            If vJ = 1 Then
                                                                                                                                                                                                ' The move is recorded only if fCourseIsResolved_2
                                                                                                                                                                                                ' accepts column 0 of the vPozicProtivnik12 row with
                                                                                                                                                                                                ' argument 2. If it refuses, the scan goes on with
                                                                                                                                                                                                ' the next vPozicProtivnik12 row and then every
                                                                                                                                                                                                ' enclosing loop, so a later combination can still
                                                                                                                                                                                                ' win.
                                                                                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(aaaX1_19, 2) Then
                                                                                                                                                                                                    ' By the Case above, column 0 of this
                                                                                                                                                                                                    ' vPozicProtivnik12 row equals vaaX2_16, so the
                                                                                                                                                                                                    ' stored move is also column 1 of the second
                                                                                                                                                                                                    ' vPozicProtivnik20 row.
                                                                                                                                                                                                    myGlobalData.vPozicIgrok = aaaX1_19
                                                                                                                                                                                                    ' vFlag3 is written only here. A run that finds
                                                                                                                                                                                                    ' nothing leaves both vFlag3 and vPozicIgrok as they
                                                                                                                                                                                                    ' were.
                                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                                    ' Exit Sub leaves all seven loops at once, so the
                                                                                                                                                                                                    ' first combination in scan order wins. Changing the
                                                                                                                                                                                                    ' order of any loop or of any list can change which
                                                                                                                                                                                                    ' move is chosen.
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
                                                End If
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
